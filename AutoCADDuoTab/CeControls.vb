''' <summary>
''' The "Ce" themed controls the UI uses: a flat style with a thin grey (196,196,196) border.
''' </summary>
Public Class CeButton : Inherits Button
    ''' <summary>
    ''' FlatAppearance settings only take effect when FlatStyle is Flat, so the style is set first
    ''' and the grey border matches the other Ce controls.
    ''' </summary>
    Public Sub New()
        Me.FlatStyle = Windows.Forms.FlatStyle.Flat
        Me.FlatAppearance.BorderColor = Color.FromArgb(196, 196, 196)
    End Sub
End Class

Public Class CeCheckBox : Inherits CheckBox
End Class

Public Class CeRadioButton : Inherits RadioButton
End Class

Public Class CeNumericUpDown : Inherits NumericUpDown
End Class

''' <summary>
''' A Value the designer sets between BeginInit and EndInit takes effect only at EndInit, as with .NET's TrackBar (Mono's TrackBar
''' checks it at once against the default 0..10 range and fails when AboutTab's Wtext is set to 50).
''' </summary>
Public Class CeTrackBar : Inherits TrackBar : Implements System.ComponentModel.ISupportInitialize
    ''' <summary>
    ''' Initializing is true only between BeginInit and EndInit. Pending holds the last Value
    ''' assigned in that window, and Nothing means no value is waiting.
    ''' </summary>
    Dim Initializing As Boolean, Pending As Integer?
    Public Shadows Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        Initializing = True
    End Sub
    ''' <summary>
    ''' At EndInit the waiting value reaches the base TrackBar once, after whatever Minimum and
    ''' Maximum were set during initialization. Clearing Pending afterwards makes Value read the
    ''' base control again.
    ''' </summary>
    Public Shadows Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        Initializing = False
        If Pending.HasValue Then MyBase.Value = Pending.Value
        Pending = Nothing
    End Sub
    Public Shadows Property Value As Integer
        Get
            ' While a value is waiting, the getter returns it, so code that reads Value during
            ' initialization sees what it set rather than the base control's current value.
            Return If(Pending, MyBase.Value)
        End Get
        Set(ByVal value As Integer)
            ' Because the property Shadows the base, only calls made through a CeTrackBar
            ' reference are deferred. A call through a TrackBar reference reaches the base
            ' property directly.
            If Initializing Then Pending = value Else MyBase.Value = value
        End Set
    End Property
End Class

Public Class CeComboBox : Inherits ComboBox
    Protected Overrides Sub OnDrawItem(ByVal e As System.Windows.Forms.DrawItemEventArgs)
        e.DrawBackground()
        ' e.Index can be -1 when there is no item to draw, and then only the background is
        ' painted.
        If e.Index >= 0 Then
            ' Selected rows use HighlightText so the text stays readable on the highlight
            ' background that DrawBackground paints.
            Dim Fc As Color = If((e.State And DrawItemState.Selected) = DrawItemState.Selected, SystemColors.HighlightText, Me.ForeColor)
            TextRenderer.DrawText(e.Graphics, Me.GetItemText(Me.Items(e.Index)), Me.Font, e.Bounds, Fc, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
        End If
        MyBase.OnDrawItem(e)
    End Sub
End Class

Public Class CeTabControl : Inherits TabControl
    Protected Overrides Sub OnDrawItem(ByVal e As System.Windows.Forms.DrawItemEventArgs)
        ' The selected tab is drawn white and the other tabs light grey, each with the same grey
        ' outline.
        Dim Bc As Color = If(e.Index = Me.SelectedIndex, Color.White, Color.FromArgb(240, 240, 240))
        Using Brush As New SolidBrush(Bc)
            e.Graphics.FillRectangle(Brush, e.Bounds)
        End Using
        e.Graphics.DrawRectangle(New Pen(Color.FromArgb(196, 196, 196)), e.Bounds)
        TextRenderer.DrawText(e.Graphics, Me.TabPages(e.Index).Text, Me.Font, e.Bounds, Color.Black, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
        MyBase.OnDrawItem(e)
    End Sub
End Class

Public Class CeTextbox : Inherits TextBox
    Public Property BorderColor As Color = Color.FromArgb(196, 196, 196)
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' The base WndProc runs first, so the border drawn afterwards lands on top of the
        ' control's own painting. Drawing it before would be painted over.
        MyBase.WndProc(m)
        ' WM_PAINT: after the control has painted, draw the border colour around its edge
        If m.Msg = &HF Then
            Using g As Graphics = Graphics.FromHwnd(Me.Handle)
                g.DrawRectangle(New Pen(BorderColor), 0, 0, Me.Width - 1, Me.Height - 1)
            End Using
        End If
    End Sub
End Class

''' <summary>
''' A label for one AutoSweeper file pattern.
''' </summary>
Public Class ASTextbox : Inherits CeTextbox
End Class

Public Class CePanel : Inherits Panel
    Public Property OutColor As Color = Color.FromArgb(196, 196, 196)
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' DrawRectangle covers one pixel beyond the width and height it is given, so Width-1 and
        ' Height-1 keep the right and bottom edges inside the panel.
        MyBase.OnPaint(e)
        e.Graphics.DrawRectangle(New Pen(OutColor), 0, 0, Me.Width - 1, Me.Height - 1)
    End Sub
End Class

Public Class CeGroupBox : Inherits GroupBox
    Public Property Fcolor As Color = Color.FromArgb(196, 196, 196)
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim Ts As Size = TextRenderer.MeasureText(Me.Text, Me.Font)
        ' The frame's top edge sits at half the caption height, so the line runs through the
        ' middle of the text. For example, a 16-pixel caption puts the edge at y=8, with height
        ' Height-9.
        Dim Top As Integer = Ts.Height \ 2
        ' The base OnPaint is never called, so the whole surface is cleared here before the frame
        ' is drawn.
        e.Graphics.Clear(Me.BackColor)
        e.Graphics.DrawRectangle(New Pen(Fcolor), 0, Top, Me.Width - 1, Me.Height - Top - 1)
        If Me.Text <> "" Then
            Using Brush As New SolidBrush(Me.BackColor)
                ' A block in BackColor behind the caption at x=6 hides the part of the frame line
                ' that would cross the text.
                e.Graphics.FillRectangle(Brush, 6, 0, Ts.Width, Ts.Height)
            End Using
            TextRenderer.DrawText(e.Graphics, Me.Text, Me.Font, New Point(6, 0), Me.ForeColor)
        End If
    End Sub
End Class

''' <summary>
''' A picture button: shows ImgNomal normally and ImgDown while pressed.
''' </summary>
Public Class RecButton : Inherits Button
    Public Property ImgNomal As Image
    Public Property ImgDown As Image
    Public Sub New()
        Me.FlatStyle = Windows.Forms.FlatStyle.Flat
        ' With a zero border in flat style, only the background image shows. The images switch on
        ' mouse down and up, and each switch is skipped when its image is Nothing.
        Me.FlatAppearance.BorderSize = 0
    End Sub
    Protected Overrides Sub OnMouseDown(ByVal mevent As System.Windows.Forms.MouseEventArgs)
        If ImgDown IsNot Nothing Then Me.BackgroundImage = ImgDown
        MyBase.OnMouseDown(mevent)
    End Sub
    Protected Overrides Sub OnMouseUp(ByVal mevent As System.Windows.Forms.MouseEventArgs)
        If ImgNomal IsNot Nothing Then Me.BackgroundImage = ImgNomal
        MyBase.OnMouseUp(mevent)
    End Sub
End Class

''' <summary>
''' An owner-drawn list: a list whose Force is true is the one in effect, and its selected item is drawn in the highlight colour, otherwise in a light colour.
''' </summary>
Public Class CeListBox : Inherits ListBox
    ''' <summary>
    ''' Force picks the colours used for the selected row. Callers change it and then call
    ''' DrawSelect so the change shows at once.
    ''' </summary>
    Public Property Force As Boolean
    Public Sub DrawSelect()
        Me.Invalidate()
    End Sub
    Protected Overrides Sub OnDrawItem(ByVal e As System.Windows.Forms.DrawItemEventArgs)
        If e.Index < 0 Then Exit Sub
        Dim Sel As Boolean = (e.State And DrawItemState.Selected) = DrawItemState.Selected
        Dim Bc As Color = Me.BackColor
        ' With Force false, a selected row gets a grey (220) background and the normal fore
        ' colour. With Force true, it gets the system highlight and HighlightText.
        If Sel Then Bc = If(Force, SystemColors.Highlight, Color.FromArgb(220, 220, 220))
        Using Brush As New SolidBrush(Bc)
            e.Graphics.FillRectangle(Brush, e.Bounds)
        End Using
        TextRenderer.DrawText(e.Graphics, Me.GetItemText(Me.Items(e.Index)), Me.Font, e.Bounds, If(Sel AndAlso Force, SystemColors.HighlightText, Me.ForeColor), TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
    End Sub
End Class

Public Class CeListView : Inherits ListView
    Public CheckRunlist As Object
    Public hasFileIcon As Boolean
    Protected Overrides Sub OnDrawColumnHeader(ByVal e As System.Windows.Forms.DrawListViewColumnHeaderEventArgs)
        ' DrawDefault hands each part back to the system's own drawing, so owner-draw mode leaves
        ' headers, items and sub-items looking standard.
        e.DrawDefault = True
        MyBase.OnDrawColumnHeader(e)
    End Sub
    Protected Overrides Sub OnDrawItem(ByVal e As System.Windows.Forms.DrawListViewItemEventArgs)
        e.DrawDefault = True
        MyBase.OnDrawItem(e)
    End Sub
    Protected Overrides Sub OnDrawSubItem(ByVal e As System.Windows.Forms.DrawListViewSubItemEventArgs)
        e.DrawDefault = True
        MyBase.OnDrawSubItem(e)
    End Sub
End Class

''' <summary>
''' A white, grey-bordered renderer for menus/tool strips. With IsMenu true it is for drop-down menus (drawing the image margin), with it false for tool strips.
''' </summary>
Public Class CeMenuStripRenderer : Inherits ToolStripRenderer
    ''' <summary>
    ''' IsMenu only decides whether the image margin is painted. Background, border, selection and
    ''' separators are the same for both kinds.
    ''' </summary>
    Dim IsMenu As Boolean
    Public Sub New(ByVal IsMenu As Boolean)
        Me.IsMenu = IsMenu
    End Sub
    Protected Overrides Sub OnRenderToolStripBackground(ByVal e As System.Windows.Forms.ToolStripRenderEventArgs)
        e.Graphics.Clear(Color.White)
    End Sub
    Protected Overrides Sub OnRenderToolStripBorder(ByVal e As System.Windows.Forms.ToolStripRenderEventArgs)
        e.Graphics.DrawRectangle(New Pen(Color.FromArgb(196, 196, 196)), 0, 0, e.ToolStrip.Width - 1, e.ToolStrip.Height - 1)
    End Sub
    Protected Overrides Sub OnRenderImageMargin(ByVal e As System.Windows.Forms.ToolStripRenderEventArgs)
        ' On tool strips the margin is left unpainted, so it shows the white background cleared
        ' below.
        If IsMenu Then
            Using Brush As New SolidBrush(Color.FromArgb(245, 245, 245))
                e.Graphics.FillRectangle(Brush, e.AffectedBounds)
            End Using
        End If
    End Sub
    Protected Overrides Sub OnRenderMenuItemBackground(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)
        FillSelected(e)
    End Sub
    Protected Overrides Sub OnRenderButtonBackground(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)
        FillSelected(e)
    End Sub
    Private Sub FillSelected(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)
        If e.Item.Selected OrElse e.Item.Pressed Then
            ' The highlight is inset from the item edges. For a 100-pixel-wide item, the fill and
            ' outline span x=1 to 98, leaving pixels 0 and 99 clear.
            Dim Rect As New Rectangle(1, 1, e.Item.Width - 3, e.Item.Height - 3)
            Using Brush As New SolidBrush(Color.FromArgb(229, 243, 255))
                e.Graphics.FillRectangle(Brush, Rect)
            End Using
            e.Graphics.DrawRectangle(New Pen(Color.FromArgb(196, 196, 196)), Rect)
        End If
    End Sub
    Protected Overrides Sub OnRenderSeparator(ByVal e As System.Windows.Forms.ToolStripSeparatorRenderEventArgs)
        ' The separator line runs through the vertical middle, 2 pixels in from each side. For
        ' example, a 6-pixel-high item draws it at y=3.
        Dim MidY As Integer = e.Item.Height \ 2
        e.Graphics.DrawLine(New Pen(Color.FromArgb(196, 196, 196)), 2, MidY, e.Item.Width - 2, MidY)
    End Sub
End Class
