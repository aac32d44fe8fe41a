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
        Dim ASList As String() = TryCast(Reg.GetValue("AutoSweeper"), String())
        Reg.Close()
        If ASList Is Nothing Then Return New String() {}
        Return ASList
    End Function

    Public Shared Function GetASStyle() As ASHandleStyle
        Dim Reg As Microsoft.Win32.RegistryKey = AppKey()
        If Reg Is Nothing Then Return ASHandleStyle.Clear
        Dim HandleStyle As Object = Reg.GetValue("AutoSweeperHandle", 0)
        Reg.Close()
        If HandleStyle = 1 Then Return ASHandleStyle.RecycleBin
        If HandleStyle = 2 Then Return ASHandleStyle.Rename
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
        For Each Pattern As String In Patterns
            If Pattern.Contains("@me") Then
                If Me1 Is Nothing Then Continue For
                Pattern = Pattern.Replace("@me", Me1)
            End If
            Dim Rx As New System.Text.RegularExpressions.Regex("^" & System.Text.RegularExpressions.Regex.Escape(Pattern).Replace("\*", ".*").Replace("\?", ".") & "$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            For Each FileName As String In IO.Directory.GetFiles(Folder)
                If Not Rx.IsMatch(IO.Path.GetFileName(FileName)) Then Continue For
                Try
                    IO.File.SetAttributes(FileName, IO.FileAttributes.Normal)
                    Select Case Com.ASHStyle
                        Case ASHandleStyle.RecycleBin
                            FileIO.FileSystem.DeleteFile(FileName, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
                        Case ASHandleStyle.Rename
                            IO.File.Move(FileName, FileName & "!")
                        Case Else
                            IO.File.Delete(FileName)
                    End Select
                    Done &= FileName & vbLf
                Catch ex As Exception
                    Failed &= FileName & vbLf
                End Try
            Next
        Next
        Return New String() {Done, Failed}
    End Function
End Class
