Imports Autodesk.AutoCAD.DatabaseServices
''' <summary>
''' 选择不加载 DuoTab 的 AutoCAD 配置。列出 AutoCAD 的配置（产品注册表项下 Profiles 的子项），
''' 勾选的配置存为本插件 ProFiles 子项下的值（值名与数据都是配置名；DuoTab.CheckLoad 不分大小写比较其数据与 CPROFILE），
''' 以后在这些配置中启动 AutoCAD 时 DuoTab 不加载。
''' </summary>
Public Class ProFileSet : Inherits CeDialog
    Friend ProList As New CheckedListBox With {.Location = New Point(12, 52), .Size = New Size(296, 150), .CheckOnClick = True, .IntegralHeight = False}

    Public Sub New()
        MyBase.New("DuoTab加载配置管理", New Size(320, 250), "勾选不加载DuoTab的AutoCAD配置，" & vbLf & "重新启动AutoCAD后生效：")
        Me.Controls.Add(ProList)

        Dim NotLoad As New List(Of String)
        Using RegKey As Microsoft.Win32.RegistryKey = ProFilesKey()
            For Each ValueName As String In RegKey.GetValueNames()
                NotLoad.Add(UCase(RegKey.GetValue(ValueName)))
            Next
        End Using
        Using RegKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(HostApplicationServices.Current.UserRegistryProductRootKey & "\Profiles")
            If RegKey IsNot Nothing Then
                ' 默认值是当前配置名（CPROFILE 的写法）；Mono 的注册表把子项名存成小写，这里换回原来的写法
                Dim Cur As String = CStr(RegKey.GetValue(""))
                For Each ProName As String In RegKey.GetSubKeyNames()
                    If String.Equals(ProName, Cur, StringComparison.OrdinalIgnoreCase) Then ProName = Cur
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
