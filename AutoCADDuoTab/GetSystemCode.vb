''' <summary>
''' This machine's code: worked out from the computer and user names, the same on one machine.
''' </summary>
Module GetSystemCode
    Public Function MachineCode() As String
        Using MyMD5 As Security.Cryptography.MD5 = Security.Cryptography.MD5.Create()
            Dim HashArr() As Byte = MyMD5.ComputeHash(Text.Encoding.UTF8.GetBytes(Environment.MachineName & "\" & Environment.UserName))
            Return BitConverter.ToString(HashArr).Replace("-", "")
        End Using
    End Function
End Module
