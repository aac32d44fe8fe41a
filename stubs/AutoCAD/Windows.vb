' Stand-in for AutoCAD: Autodesk.AutoCAD.Windows (palette sets, status-bar panes, windows), shown in the
' stand-in's main window.
Imports System.Runtime.CompilerServices

Namespace Autodesk.AutoCAD.Windows

    <Flags()> Public Enum PaletteSetStyles
        ShowCloseButton = 8
        NameEditable = 16
        Snappable = 512
        NoTitleBar = 32768
    End Enum

    ''' <summary>Sides a palette set docks to; Top (8192) and Bottom span the main window's width.</summary>
    <Flags()> Public Enum DockSides
        None = 0
        Left = 4096
        Top = 8192
        Right = 16384
        Bottom = 32768
    End Enum

    <Flags()> Public Enum PaneStyles
        Normal = 1
    End Enum

    ''' <summary>A window hosting palettes (controls): docked at the top or bottom of the main window, else floating.</summary>
    Public Class PaletteSet
        Friend ReadOnly Name As String
        Friend ReadOnly Box As New Panel
        Friend Float As Form
        Private DockSide As DockSides, Shown As Boolean, Sz As New Size(300, 300), MinSz As Size

        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        ''' <summary>
        ''' The cmd and toolID arguments are ignored in this stub, unlike AutoCAD, which uses the
        ''' GUID to keep the palette set's size and place between sessions.
        ''' </summary>
        Public Sub New(ByVal name As String, ByVal cmd As String, ByVal toolID As Guid)
            Me.New(name)
        End Sub

        ''' <summary>
        ''' Style, DockEnabled and KeepFocus only store their values in this stub, and nothing here
        ''' reads them; AutoCAD applies them to the palette set.
        ''' </summary>
        Public Property Style As PaletteSetStyles
        Public Property DockEnabled As DockSides
        Public Property KeepFocus As Boolean

        ''' <summary>Adds a palette; the last one added is in front.</summary>
        Public Sub Add(ByVal name As String, ByVal control As Control)
            control.Dock = DockStyle.Fill
            Box.Controls.Add(control)
            control.BringToFront()
        End Sub

        Public Property Dock As DockSides
            Get
                Return DockSide
            End Get
            Set(ByVal value As DockSides)
                DockSide = value
                AcadStandIn.Host.PlacePalette(Me)
            End Set
        End Property

        Public Property Size As Size
            Get
                Return Sz
            End Get
            Set(ByVal value As Size)
                Sz = value
                AcadStandIn.Host.PlacePalette(Me)
            End Set
        End Property

        Public Property MinimumSize As Size
            Get
                Return MinSz
            End Get
            Set(ByVal value As Size)
                MinSz = value
                AcadStandIn.Host.PlacePalette(Me)
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return Shown
            End Get
            Set(ByVal value As Boolean)
                Shown = value
                AcadStandIn.Host.PlacePalette(Me)
            End Set
        End Property
    End Class

    Public Class StatusBarMouseDownEventArgs
        Inherits EventArgs
        Public ReadOnly Button As MouseButtons
        Public ReadOnly X, Y As Integer

        Friend Sub New(ByVal button As MouseButtons, ByVal x As Integer, ByVal y As Integer)
            Me.Button = button : Me.X = x : Me.Y = y
        End Sub
    End Class

    Public Delegate Sub StatusBarMouseDownEventHandler(ByVal sender As Object, ByVal e As StatusBarMouseDownEventArgs)

    ''' <summary>A status-bar pane: icon and text; a click raises MouseDown.</summary>
    Public Class Pane
        Friend ReadOnly Label As New ToolStripStatusLabel
        Private Ico As Icon, Shown As Boolean = True
        Public Event MouseDown As StatusBarMouseDownEventHandler

        Public Sub New()
            AddHandler Label.MouseDown, Sub(s, e) AcadStandIn.Host.Raise(MouseDownEvent, Me, New StatusBarMouseDownEventArgs(e.Button, e.X, e.Y))
        End Sub

        Public Property Style As PaneStyles

        Public Property Text As String
            Get
                Return Label.Text
            End Get
            Set(ByVal value As String)
                Label.Text = value
            End Set
        End Property

        Public Property ToolTipText As String
            Get
                Return Label.ToolTipText
            End Get
            Set(ByVal value As String)
                Label.ToolTipText = value
            End Set
        End Property

        Public Property Icon As Icon
            Get
                Return Ico
            End Get
            Set(ByVal value As Icon)
                Ico = value
                Label.Image = If(value Is Nothing, Nothing, value.ToBitmap())
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return Shown
            End Get
            Set(ByVal value As Boolean)
                Shown = value
                Label.Available = value
            End Set
        End Property

        Friend Sub Click(ByVal button As MouseButtons)
            AcadStandIn.Host.Raise(MouseDownEvent, Me, New StatusBarMouseDownEventArgs(button, 0, 0))
        End Sub

        ''' <summary>Drops the handlers of an ended session (the pane object may live on in the add-in).</summary>
        Friend Sub Forget()
            MouseDownEvent = Nothing
        End Sub
    End Class

    Public Class PaneCollection
        Inherits System.Collections.ObjectModel.Collection(Of Pane)

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Pane)
            MyBase.InsertItem(index, item)
            AcadStandIn.Host.Form.Status.Items.Insert(index, item.Label)
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            AcadStandIn.Host.Form.Status.Items.Remove(Me(index).Label)
            MyBase.RemoveItem(index)
        End Sub
    End Class

    Public Class StatusBar
        Public ReadOnly Panes As New PaneCollection
    End Class

    ''' <summary>The main window, or a drawing's window (closing it closes the drawing).</summary>
    Public Class Window
        Private ReadOnly Ctl As Control
        Private ReadOnly Doc As Autodesk.AutoCAD.ApplicationServices.Document

        Friend Sub New(ByVal ctl As Control, ByVal doc As Autodesk.AutoCAD.ApplicationServices.Document)
            Me.Ctl = ctl
            Me.Doc = doc
        End Sub

        Public ReadOnly Property Handle As IntPtr
            Get
                Return Ctl.Handle
            End Get
        End Property

        Public Sub Close()
            If Doc Is Nothing Then AcadStandIn.Host.Quit() Else AcadStandIn.Host.CloseDocument(Doc)
        End Sub
    End Class

    Public Module WindowExtension
        <Extension()> Public Function GetIcon(ByVal window As Window) As Icon
            Return AcadStandIn.Host.Form.Icon
        End Function
    End Module

End Namespace
