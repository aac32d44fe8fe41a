Imports Autodesk.AutoCAD.ApplicationServices
''' <summary>
''' A drawing tab in DocsPanels; Tag is a DocTag (whose doc is the matching Document).
''' The tab paints itself: theme pictures (left, middle, right; the second set for the current drawing), file icon, DWG version, label text, lock, close button.
''' </summary>
Public Class ToolstripButtonWithCloseButton : Inherits ToolStripButton
    Public ActiveDoc As Boolean
    Public Locked As Boolean
    ''' <summary>Shows the icon only (the tab menu's OnlyICON).</summary>
    Public OnlyIcon As Boolean
    ''' <summary>Chosen through the choose items: save, close and the other menu items act on all chosen tabs.</summary>
    Public Chosen As Boolean
    ''' <summary>The remark, shown instead of the file name when not empty.</summary>
    Public Remark As String = ""
    ''' <summary>The drawing's full file name (DrawingN.dwg for a new drawing), updated by Refit; the close event finds the tab by it.</summary>
    Friend FileName As String = ""
    ''' <summary>With ShowVer, the file's DWG version (its first six bytes through Com.ConvertVersion), otherwise empty.</summary>
    Friend Ver As String = ""
    Dim ParentPanel As DocumentsTabPanel
    Dim IconKey As String = ""
    Dim TextX, VerX As Integer
    Shared VerFont As New Font("Arial", 6.75!)

    Public Sub New(ByVal Doc As Document, ByVal Panel As DocumentsTabPanel)
        Tag = New DocTag
        Tag.doc = Doc
        ParentPanel = Panel
        AutoSize = False
        AutoToolTip = False
        Margin = New Padding(0, 0, 1, 0)
    End Sub

    ''' <summary>The close button's place (in the tab's coordinates).</summary>
    Friend ReadOnly Property CloseRect As Rectangle
        Get
            Return New Rectangle(Width - 19, (Height - 16) \ 2, 16, 16)
        End Get
    End Property

    ''' <summary>Shows the close button: when set to always show, or when the mouse is on the tab; a locked tab has no close button.</summary>
    Friend ReadOnly Property ShowClose As Boolean
        Get
            Return Not Locked AndAlso (ParentPanel.ShowCloseButton OrElse Hover)
        End Get
    End Property

    ''' <summary>
    ''' Works out the label text, version, icon, tip and width again from TP's settings.
    ''' </summary>
    Friend Sub Refit()
        Dim Doc As Document = CType(Tag, DocTag).doc
        Try
            FileName = Doc.Name
        Catch ex As Exception
        End Try
        Ver = ""
        If ParentPanel.ShowVer Then
            Try
                Dim VerBytes(5) As Byte
                Using DwgStream As New IO.FileStream(FileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
                    DwgStream.Read(VerBytes, 0, 6)
                End Using
                Ver = Com.ConvertVersion(System.Text.Encoding.ASCII.GetString(VerBytes))
            Catch ex As Exception
            End Try
        End If

        IconKey = ""
        If ParentPanel.IsShowFileIcon OrElse OnlyIcon Then
            IconKey = IO.Path.GetExtension(FileName).ToLower
            If Not ParentPanel.FileIcon.Images.ContainsKey(IconKey) Then Com.GetFileIcon(IconKey)
        End If

        Dim PosX As Integer = 6
        If IconKey <> "" Then PosX += 18
        VerX = PosX
        If Ver <> "" Then PosX += TextRenderer.MeasureText(Ver, VerFont).Width
        TextX = PosX

        Dim Lab As String = IO.Path.GetFileName(FileName)
        If ParentPanel.HideExtension Then Lab = IO.Path.GetFileNameWithoutExtension(FileName)
        If Remark <> "" Then Lab = Remark
        ' Long labels: cut to the maximum tab width (pixels), or without one to the average width (less the width of the icon and version)
        If ParentPanel.ShortLab Then
            Dim Max As Integer = If(ParentPanel.ShortLabLength, ParentPanel.MaxLabLength, Math.Max(40, ParentPanel.Averagewidth + 6 - TextX))
            If TextRenderer.MeasureText(Lab, Font).Width > Max Then
                Do While Lab.Length > 1 AndAlso TextRenderer.MeasureText(Lab & "…", Font).Width > Max
                    Lab = Lab.Remove(Lab.Length - 1)
                Loop
                Lab &= "…"
            End If
        End If
        Text = Lab

        Select Case ParentPanel.PathTips
            Case PathTipsEnum.FullPath
                ToolTipText = FileName
            Case PathTipsEnum.FileNameAlways
                ToolTipText = IO.Path.GetFileName(FileName)
            Case PathTipsEnum.FileNameAuto
                ' A tip only when the tab does not show the whole file name
                ToolTipText = If(OnlyIcon OrElse Lab <> IO.Path.GetFileName(FileName), IO.Path.GetFileName(FileName), "")
            Case Else
                ToolTipText = ""
        End Select

        If Not OnlyIcon Then PosX += TextRenderer.MeasureText(Lab, Font).Width
        Size = New Size(PosX + 22, 22)
    End Sub

    ''' <summary>The mouse is on the tab.</summary>
    Friend Hover As Boolean
    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        Hover = True
        Invalidate()
        MyBase.OnMouseEnter(e)
    End Sub
    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        Hover = False
        Invalidate()
        MyBase.OnMouseLeave(e)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim G As Graphics = e.Graphics
        Dim TabWidth As Integer = Width, TabHeight As Integer = Height
        ' Theme pictures: left, middle (stretched), right
        Dim Bm() As Bitmap = ParentPanel.ThemeBm
        If Bm IsNot Nothing Then
            Dim BmIndex As Integer = If(ActiveDoc, 3, 0)
            G.DrawImage(Bm(BmIndex), 0, 0, Bm(BmIndex).Width, TabHeight)
            G.DrawImage(Bm(BmIndex + 1), Bm(BmIndex).Width, 0, TabWidth - Bm(BmIndex).Width - Bm(BmIndex + 2).Width, TabHeight)
            G.DrawImage(Bm(BmIndex + 2), TabWidth - Bm(BmIndex + 2).Width, 0, Bm(BmIndex + 2).Width, TabHeight)
        End If
        If Chosen Then
            Using ChosenBrush As New SolidBrush(Color.FromArgb(70, SystemColors.Highlight))
                G.FillRectangle(ChosenBrush, 0, 0, TabWidth, TabHeight)
            End Using
        End If
        Dim Frame As Color = If(ActiveDoc, Com.RecPen(0), If(Hover, Com.RecPen(3), Com.RecPen(1)))
        If Frame.A > 0 Then
            Using Pn As New Pen(Frame)
                G.DrawRectangle(Pn, 0, 0, TabWidth - 1, TabHeight - 1)
            End Using
        End If
        If ActiveDoc AndAlso Com.RecPen(2).A > 0 Then
            Using Pn As New Pen(Com.RecPen(2))
                G.DrawLine(Pn, 1, 1, TabWidth - 2, 1)
            End Using
        End If
        If IconKey <> "" AndAlso ParentPanel.FileIcon.Images.ContainsKey(IconKey) Then G.DrawImage(ParentPanel.FileIcon.Images(IconKey), 6, (TabHeight - 16) \ 2, 16, 16)
        Dim Fc As Color = If(ParentPanel.IsWhite, Color.White, Color.Black)
        Dim Tf As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.NoPrefix
        If Ver <> "" Then TextRenderer.DrawText(G, Ver, VerFont, New Rectangle(VerX, 0, TabWidth, TabHeight), Fc, Tf)
        If Not OnlyIcon Then TextRenderer.DrawText(G, Text, Font, New Rectangle(TextX, 0, TabWidth, TabHeight), Fc, Tf)

        Dim CloseArea As Rectangle = CloseRect
        If Locked Then
            ' Lock: body and shackle
            Using Pn As New Pen(Fc)
                G.DrawArc(Pn, CloseArea.X + 5, CloseArea.Y + 2, 6, 8, 180, 180)
                G.FillRectangle(New SolidBrush(Fc), CloseArea.X + 3, CloseArea.Y + 7, 10, 7)
            End Using
        ElseIf ShowClose Then
            ' Close button: normal, mouse over, pressed
            Dim MousePt As Point = Point.Empty
            If Owner IsNot Nothing Then MousePt = Owner.PointToClient(Control.MousePosition) - New Size(Bounds.Location)
            Dim CloseState As Integer = If(CloseArea.Contains(MousePt), If(Control.MouseButtons = MouseButtons.Left, 2, 1), 0)
            G.DrawImage(Com.CloseB(CloseState), CloseArea)
        End If
    End Sub
End Class

Public Class DocTag
    Public doc As Autodesk.AutoCAD.ApplicationServices.Document
End Class

Public Enum PathTipsEnum
    FullPath
    FileNameAlways
    FileNameAuto
    None
End Enum

''' <summary>
''' One installed AutoCAD (a product key with AcadLocation in the registry).
''' </summary>
Public Class CADs
    ''' <summary>The product name (ProductName, or the release key's name without it).</summary>
    Public Name As String
    ''' <summary>The full path of acad.exe.</summary>
    Public Exe As String
End Class
