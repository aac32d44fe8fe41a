''' <summary>
''' 剪贴板历史中的一项：快照图像或文字（过长时以省略号结尾）。双击时按 DbMode 放回系统剪贴板，
''' 图元数据在 DbMode 为 1 时再发送粘贴命令。
''' </summary>
Public Class ClipLabel : Inherits Button
    Public ClipS As ClipBoardContent.ClipStyle
    Public Image0 As Bitmap
    Dim Data As DataObject
    Public Sub New(ByVal SnapShot As Bitmap, ByVal Clips As ClipBoardContent.ClipStyle)
        Image0 = SnapShot
        Me.ClipS = Clips
        SetStyle(ControlStyles.StandardClick Or ControlStyles.StandardDoubleClick, True)
        If SnapShot Is Nothing Then
            TextAlign = ContentAlignment.TopLeft
        Else
            BackgroundImage = SnapShot
            BackgroundImageLayout = ImageLayout.Zoom
            TextAlign = ContentAlignment.BottomLeft
        End If
    End Sub
    ''' <summary>
    ''' 捕捉时复制各格式的数据，剪贴板之后再变化也不影响这一项。
    ''' </summary>
    Public Property ClipData As DataObject
        Get
            Return Data
        End Get
        Set(ByVal value As DataObject)
            Data = Nothing
            If value Is Nothing Then Exit Property
            Data = New DataObject
            For Each FormatName As String In value.GetFormats(False)
                Try
                    Data.SetData(FormatName, False, value.GetData(FormatName, False))
                Catch ex As Exception

                End Try
            Next
        End Set
    End Property
    Protected Overrides Sub OnDoubleClick(ByVal e As System.EventArgs)
        MyBase.OnDoubleClick(e)
        ' 面板自己放入的内容不再被捕捉。
        ClipApi.GetClipBoard = False
        If Not Data Is Nothing Then
            Clipboard.SetDataObject(Data, True)
        ElseIf ClipS = ClipBoardContent.ClipStyle.Image Then
            Clipboard.SetImage(Image0)
        Else
            Clipboard.SetText(Text)
        End If
        If CommonUse.DbMode = 1 AndAlso ClipS = ClipBoardContent.ClipStyle.AutoCADData Then
            Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.SendStringToExecute("_PASTECLIP ", True, False, True)
        End If
    End Sub
End Class
