''' <summary>
''' AutoSweeper：打开图纸前清理其文件夹中与模式相符的文件（如随图纸传播的病毒文件）。
''' 模式支持 * 与 ?，@me 代表所打开文件的文件名（不含扩展名）。
''' </summary>
Public Class AutoSweeperClass
    Public Enum ASHandleStyle
        Clear = 0
        RecycleBin = 1
        Rename = 2
    End Enum

    Private Shared Function AppKey() As Microsoft.Win32.RegistryKey
        Return My.Computer.Registry.CurrentUser.OpenSubKey(DocumentsTabPanel.AppKeyName)
    End Function

    ''' <summary>
    ''' AboutTab 保存的模式列表（多字符串值 AutoSweeper），没有时为空。
    ''' </summary>
    Public Shared Function GetASFile() As String()
        Dim Reg As Microsoft.Win32.RegistryKey = AppKey()
        If Reg Is Nothing Then Return New String() {}
        Dim S As String() = TryCast(Reg.GetValue("AutoSweeper"), String())
        Reg.Close()
        If S Is Nothing Then Return New String() {}
        Return S
    End Function

    Public Shared Function GetASStyle() As ASHandleStyle
        Dim Reg As Microsoft.Win32.RegistryKey = AppKey()
        If Reg Is Nothing Then Return ASHandleStyle.Clear
        Dim S As Object = Reg.GetValue("AutoSweeperHandle", 0)
        Reg.Close()
        If S = 1 Then Return ASHandleStyle.RecycleBin
        If S = 2 Then Return ASHandleStyle.Rename
        Return ASHandleStyle.Clear
    End Function

    ''' <summary>
    ''' Path 为文件夹或所打开文件的路径。按 Com.ASHStyle 处理文件夹中相符的文件，
    ''' 返回 (0) 已处理的文件、(1) 无法处理的文件，每个文件一行。
    ''' </summary>
    Public Shared Function FindFileAndTryDel(ByVal Path As String, ByVal Patterns As String()) As String()
        Dim Done As String = "", Failed As String = ""
        Dim Folder As String = Path, Me1 As String = Nothing
        If Not IO.Directory.Exists(Path) Then
            Folder = IO.Path.GetDirectoryName(Path)
            Me1 = IO.Path.GetFileNameWithoutExtension(Path)
        End If
        If Folder = "" OrElse Not IO.Directory.Exists(Folder) Then Return New String() {"", ""}
        For Each P As String In Patterns
            If P.Contains("@me") Then
                If Me1 Is Nothing Then Continue For
                P = P.Replace("@me", Me1)
            End If
            Dim Rx As New System.Text.RegularExpressions.Regex("^" & System.Text.RegularExpressions.Regex.Escape(P).Replace("\*", ".*").Replace("\?", ".") & "$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            For Each F As String In IO.Directory.GetFiles(Folder)
                If Not Rx.IsMatch(IO.Path.GetFileName(F)) Then Continue For
                Try
                    IO.File.SetAttributes(F, IO.FileAttributes.Normal)
                    Select Case Com.ASHStyle
                        Case ASHandleStyle.RecycleBin
                            FileIO.FileSystem.DeleteFile(F, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
                        Case ASHandleStyle.Rename
                            IO.File.Move(F, F & "!")
                        Case Else
                            IO.File.Delete(F)
                    End Select
                    Done &= F & vbLf
                Catch ex As Exception
                    Failed &= F & vbLf
                End Try
            Next
        Next
        Return New String() {Done, Failed}
    End Function
End Class
