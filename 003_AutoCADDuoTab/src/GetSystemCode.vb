''' <summary>
''' 本机的识别码：由计算机名和用户名算出，同一台机器上不变。
''' </summary>
Module GetSystemCode
    Public Function j() As String
        Using MyMD5 As Security.Cryptography.MD5 = Security.Cryptography.MD5.Create()
            Dim HashArr() As Byte = MyMD5.ComputeHash(Text.Encoding.UTF8.GetBytes(Environment.MachineName & "\" & Environment.UserName))
            Return BitConverter.ToString(HashArr).Replace("-", "")
        End Using
    End Function
End Module
