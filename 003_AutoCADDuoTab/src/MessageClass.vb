''' <summary>
''' 一条局域网消息。
''' </summary>
Public Class MessageClass
    Public Enum MsgFlags
        Online
        Message
    End Enum
    Public Text As String
    Public Flag As MsgFlags
    Public WorkName As String
    Public Sub New(ByVal Text As String, ByVal Flag As MsgFlags, ByVal WorkName As String)
        Me.Text = Text
        Me.Flag = Flag
        Me.WorkName = WorkName
    End Sub
    Public Function CovertToString() As String
        Throw New NotImplementedException()
    End Function
End Class
