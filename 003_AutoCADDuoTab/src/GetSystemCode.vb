''' <summary>
''' 本机的识别码。
''' </summary>
Module GetSystemCode
    Public Function j() As String
        Throw New NotImplementedException()
    End Function
End Module
