''' <summary>
''' 询问一个未被占用的名称。
''' </summary>
Public Class GetName : Inherits Form
    Public SName As String
    Public Sub New(ByVal DefaultName As String, ByVal Taken As List(Of String))
        SName = DefaultName
    End Sub
End Class
