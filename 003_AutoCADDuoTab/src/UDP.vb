''' <summary>
''' 局域网消息。
''' </summary>
Module UDP
    Public UDPSet As LocalWorkSet
    Public UsePort As Integer = 8700
    Public WorkName As String = ""
    Public Function EggOn() As Boolean
        Throw New NotImplementedException()
    End Function
    Public Function Send(ByVal EP As Net.IPEndPoint, ByVal Text As String) As Boolean
        Throw New NotImplementedException()
    End Function
End Module
