''' <summary>
''' MagicHook: shortcuts the user defines in the registry and the commands they run.
''' Kept in the subkey MagicHook under the add-in's key: the value name is the shortcut (the combined Keys value of the modifiers and key, in decimal),
''' the value is the command to run, for example "393286" (Ctrl+Alt+F) = "ZOOM E".
''' </summary>
Module MagicHookMod
    Public Structure MagicHookStr
        Public Command As String
    End Structure

    ''' <summary>
    ''' Called in the keyboard hook: when a shortcut for the modifiers plus the key wParam is found, fills in MchookStr and returns True.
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
