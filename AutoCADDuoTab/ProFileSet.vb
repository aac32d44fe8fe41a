Imports Autodesk.AutoCAD.DatabaseServices
''' <summary>
''' Chooses the AutoCAD profiles DuoTab does not load in. Lists AutoCAD's profiles (the subkeys of Profiles under the product registry key);
''' the ticked profiles are stored as values under this add-in's ProFiles subkey (value name and data both the profile name; DuoTab.CheckLoad compares the data with CPROFILE ignoring case),
''' and when AutoCAD later starts in one of these profiles, DuoTab does not load.
''' </summary>
Public Class ProFileSet : Inherits CeDialog
    Friend ProList As New CheckedListBox

    Public Sub New()
        MyBase.New("DuoTab加载配置管理", New Size(320, 250), "勾选不加载DuoTab的AutoCAD配置，" & vbLf & "重新启动AutoCAD后生效：")
        ProList.Location = New Point(12, 52)
        ProList.Size = New Size(296, 150)
        ProList.CheckOnClick = True
        ProList.IntegralHeight = False
        Me.Controls.Add(ProList)

        Dim NotLoad As New List(Of String)
        Using RegKey As Microsoft.Win32.RegistryKey = ProFilesKey()
            For Each ValueName As String In RegKey.GetValueNames()
                NotLoad.Add(UCase(RegKey.GetValue(ValueName)))
            Next
        End Using
        Using RegKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(HostApplicationServices.Current.UserRegistryProductRootKey & "\Profiles")
            If RegKey IsNot Nothing Then
                ' The default value is the current profile name (as CPROFILE spells it); Mono's registry stores subkey names in lower case, so the original spelling is put back here
                Dim Cur As String = CStr(RegKey.GetValue(""))
                For Each ProName As String In RegKey.GetSubKeyNames()
                    If UCase(ProName) = UCase(Cur) Then ProName = Cur
                    ProList.Items.Add(ProName, NotLoad.Contains(UCase(ProName)))
                Next
            End If
        End Using
    End Sub

    Private Function ProFilesKey() As Microsoft.Win32.RegistryKey
        Return My.Computer.Registry.CurrentUser.CreateSubKey(DocumentsTabPanel.AppKeyName & "\ProFiles")
    End Function

    Private Sub CeButton1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CeButton1.Click
        Using RegKey As Microsoft.Win32.RegistryKey = ProFilesKey()
            For Each ValueName As String In RegKey.GetValueNames()
                RegKey.DeleteValue(ValueName)
            Next
            For Each ProName As String In ProList.CheckedItems
                RegKey.SetValue(ProName, ProName)
            Next
        End Using
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
