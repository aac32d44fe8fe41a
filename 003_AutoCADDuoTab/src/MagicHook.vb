''' <summary>
''' MagicHook：用户在注册表中定义的快捷键及其要执行的命令。
''' </summary>
Module MagicHookMod
    Public Structure MagicHookStr
        Public Keys As Keys
        Public Command As String
    End Structure

    Public Function CheckMagicHook(ByVal Modifiers As Keys, ByVal wParam As Integer, ByRef S As MagicHookStr) As Boolean
        Throw New NotImplementedException()
    End Function
End Module
