Imports Autodesk.AutoCAD.ApplicationServices
''' <summary>
''' DocsPanels 中的一个图纸标签，Tag 为 DocTag（其 doc 为所对应的 Document）。
''' 标签自己画：主题图片（左、中、右，当前图纸用第二套）、文件图标、DWG 版本、标签文字、锁、关闭按钮。
''' </summary>
Public Class ToolstripButtonWithCloseButton : Inherits ToolStripButton
    Public ActiveDoc As Boolean
    Public Locked As Boolean
    ''' <summary>只显示图标（标签菜单"图标显示"）。</summary>
    Public OnlyIcon As Boolean
    ''' <summary>被"选择"选中：保存、关闭等菜单项作用于所有选中的标签。</summary>
    Public Chosen As Boolean
    ''' <summary>备注名，不为空时代替文件名显示。</summary>
    Public Remark As String = ""
    ''' <summary>图纸的完整文件名（新图为 DrawingN.dwg），Refit 时更新；关闭事件按它找到标签。</summary>
    Friend FileName As String = ""
    ''' <summary>ShowVer 时文件的 DWG 版本（文件前六个字节经 Com.ConvertVersion），否则为空。</summary>
    Friend Ver As String = ""
    Dim ParentPanel As DocumentsTabPanel
    Dim IconKey As String = ""
    Dim TextX, VerX As Integer
    Shared VerFont As New Font("Arial", 6.75!)

    Public Sub New(ByVal Doc As Document, ByVal Panel As DocumentsTabPanel)
        Tag = New DocTag With {.doc = Doc}
        ParentPanel = Panel
        AutoSize = False
        AutoToolTip = False
        Margin = New Padding(0, 0, 1, 0)
    End Sub

    ''' <summary>关闭按钮的位置（标签内的坐标）。</summary>
    Friend ReadOnly Property CloseRect As Rectangle
        Get
            Return New Rectangle(Width - 19, (Height - 16) \ 2, 16, 16)
        End Get
    End Property

    ''' <summary>显示关闭按钮：设置了总是显示，或鼠标在标签上；锁定的标签没有关闭按钮。</summary>
    Friend ReadOnly Property ShowClose As Boolean
        Get
            Return Not Locked AndAlso (ParentPanel.ShowCloseButton OrElse Hover)
        End Get
    End Property

    ''' <summary>
    ''' 按 TP 的设置重新算出标签文字、版本、图标、提示和宽度。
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
        ' 长标签处理：截到最大标签宽度（像素），未设置宽度时截到平均宽度（除去图标与版本所占的宽度）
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
                ' 只在标签上看不全文件名时提示
                ToolTipText = If(OnlyIcon OrElse Lab <> IO.Path.GetFileName(FileName), IO.Path.GetFileName(FileName), "")
            Case Else
                ToolTipText = ""
        End Select

        If Not OnlyIcon Then PosX += TextRenderer.MeasureText(Lab, Font).Width
        Size = New Size(PosX + 22, 22)
    End Sub

    ''' <summary>鼠标在标签上。</summary>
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
        ' 主题图片：左、中（拉伸）、右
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
            ' 锁：锁身与锁梁
            Using Pn As New Pen(Fc)
                G.DrawArc(Pn, CloseArea.X + 5, CloseArea.Y + 2, 6, 8, 180, 180)
                G.FillRectangle(New SolidBrush(Fc), CloseArea.X + 3, CloseArea.Y + 7, 10, 7)
            End Using
        ElseIf ShowClose Then
            ' 关闭按钮：平时、鼠标在上、按下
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
''' 已安装的一个 AutoCAD（注册表中带 AcadLocation 的产品项）。
''' </summary>
Public Class CADs
    ''' <summary>产品名（ProductName，没有时为版本项名）。</summary>
    Public Name As String
    ''' <summary>acad.exe 的完整路径。</summary>
    Public Exe As String
End Class
