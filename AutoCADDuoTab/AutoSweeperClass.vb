''' <summary>
''' AutoSweeper: before a drawing opens, clears the files in its folder that match the patterns (such as virus files that travel with drawings).
''' Patterns support * and ?; @me stands for the opened file's name (without extension).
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
    ''' The pattern list AboutTab stores (the multi-string value AutoSweeper), empty when there is none.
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
    ''' Path is a folder or the path of the opened file. Handles the matching files in the folder by Com.ASHStyle and
    ''' returns (0) the files handled, (1) the files that could not be handled, one file a line.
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
            If Not Pattern.Contains("@me") OrElse Me1 IsNot Nothing Then
                If Pattern.Contains("@me") Then Pattern = Pattern.Replace("@me", Me1)
                Dim Rx As New System.Text.RegularExpressions.Regex("^" & System.Text.RegularExpressions.Regex.Escape(Pattern).Replace("\*", ".*").Replace("\?", ".") & "$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                For Each FileName As String In IO.Directory.GetFiles(Folder)
                    If Rx.IsMatch(IO.Path.GetFileName(FileName)) Then
                        Try
                            IO.File.SetAttributes(FileName, IO.FileAttributes.Normal)
                            Select Case Com.ASHStyle
                                Case ASHandleStyle.RecycleBin
                                    FileIO.FileSystem.DeleteFile(FileName, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
                                Case ASHandleStyle.Rename
                                    ' A file renamed before (it came back) gives way to this one
                                    IO.File.Delete(FileName & "!")
                                    IO.File.Move(FileName, FileName & "!")
                                Case Else
                                    IO.File.Delete(FileName)
                            End Select
                            Done &= FileName & vbLf
                        Catch ex As Exception
                            Failed &= FileName & vbLf
                        End Try
                    End If
                Next
            End If
        Next
        Return New String() {Done, Failed}
    End Function
End Class
