''' <summary>
''' 收藏夹：收藏的图纸，保存在注册表中。
''' </summary>
Public Class FavGroup
    Public Files As New List(Of String)
    Public Sub Add(ByVal FileName As String)
        Throw New NotImplementedException()
    End Sub
    Public Sub Remove(ByVal FileName As String)
        Throw New NotImplementedException()
    End Sub
End Class

''' <summary>
''' 同步滚动中的图纸及其基准点。
''' </summary>
Public Class SynDocs
End Class
