''' <summary>
''' 剪贴板历史中的一项。
''' </summary>
Public Class ClipLabel : Inherits Button
    Public ClipS As ClipBoardContent.ClipStyle
    Public Image0 As Bitmap
    Public ClipData As DataObject
    Public Sub New(ByVal SnapShot As Bitmap, ByVal Clips As ClipBoardContent.ClipStyle)
        Image0 = SnapShot
        ClipS = Clips
    End Sub
End Class
