''' <summary>
''' MagicHook：用户在注册表中定义的快捷键及其要执行的命令。
''' 保存在插件键下的子键 MagicHook 中：值名是快捷键（修饰键与按键的 Keys 组合值，十进制），
''' 值是要执行的命令，例如 "393286"（Ctrl+Alt+F）= "ZOOM E"。
''' </summary>
Module MagicHookMod
    Public Structure MagicHookStr
        Public Command As String
    End Structure

    ''' <summary>
    ''' 键盘钩子中调用：找到修饰键加按键 wParam 的快捷键时填写 MchookStr 并返回 True。
    ''' </summary>
    Public Function CheckMagicHook(ByVal Modifiers As Keys, ByVal wParam As Integer, ByRef MchookStr As MagicHookStr) As Boolean
        Try
            Dim Reg As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(DocumentsTabPanel.AppKeyName & "\MagicHook")
            If Reg Is Nothing Then Return False
            Dim HotKey As Keys = Modifiers Or CType(wParam, Keys)
            Dim Cmd As String = Reg.GetValue(CInt(HotKey).ToString, "")
            Reg.Close()
            If Cmd = "" Then Return False
            MchookStr.Command = Cmd
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Module
