''' <summary>
''' 重新初始化 DuoTab 的设置：删除本插件注册表项下的选项值，只留加载所需的 LOADER、MANAGED、LOADCTRLS、
''' DESCRIPTION（DuoTab.Initialize 所写）、显示方式 BASEST（更改它要重启 AutoCAD）与浮动菜单的开关 UseMM，颜色回到 "0,0,0,50"，
''' 主题回到预设；子项（加载配置、收藏、批量打印、浮动菜单等）不动。也可以取消。
''' AboutTab.ReIniApp_Click 先禁用了标签栏，关闭时（确定或取消）把它交还。
''' </summary>
Public Class IniApp : Inherits CeDialog
    Shared ReadOnly Kept As String() = {"LOADER", "MANAGED", "LOADCTRLS", "DESCRIPTION", "BASEST", "UseMM"}

    Public Sub New()
        MyBase.New("重新初始化", New Size(314, 116), "将DuoTab的设置恢复为默认值？" & vbLf & "加载配置、收藏、批量打印和浮动菜单的设置不变。")
        Me.TopMost = True
    End Sub

    Private Sub CeButton1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CeButton1.Click
        Dim RegKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(DocumentsTabPanel.AppKeyName, True)
        For Each ValueName As String In RegKey.GetValueNames()
            If Not IsKept(ValueName) Then RegKey.DeleteValue(ValueName)
        Next
        RegKey.SetValue("Theme", "0,0,0,50")
        RegKey.Close()
        ThemeClass.ResetTheme()
        Com.ASFiles = AutoSweeperClass.GetASFile()
        Com.ASHStyle = AutoSweeperClass.GetASStyle()
        Com.TP.ReadSettings()
        Me.Close()
    End Sub

    Private Shared Function IsKept(ByVal ValueName As String) As Boolean
        For Each KeptName As String In Kept
            If String.Equals(KeptName, ValueName, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function

    Private Sub CeButton2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CeButton2.Click
        Me.Close()
    End Sub

    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        MyBase.OnFormClosed(e)
        Com.TP.DocsPanels.Enabled = True
        Com.TP.MenuBa.Enabled = True
        Com.TP.ExtraCMD.Enabled = True
        Com.TP.RefreshTabs()
        ' Mono 在模态的 AboutTab 被 Dispose（ReIniApp_Click）后不再启用它所禁用的窗口（.NET 会启用）
        For Each OpenForm As Form In Application.OpenForms
            OpenForm.Enabled = True
        Next
    End Sub
End Class

''' <summary>
''' DuoTab 的小对话框（ProFileSet、IniApp、GetName、LocalWorkSet）：固定边框、居中，左上是提示，右下是"确定"（CeButton1）和"取消"（CeButton2）。
''' </summary>
Public Class CeDialog : Inherits Form
    Friend WithEvents CeButton1 As New CeButton With {.Text = "确定", .Size = New Size(75, 26)}
    Friend WithEvents CeButton2 As New CeButton With {.Text = "取消", .Size = New Size(75, 26), .DialogResult = Windows.Forms.DialogResult.Cancel}

    Public Sub New(ByVal Title As String, ByVal Size As Size, ByVal Prompt As String)
        Me.Text = Title
        Me.Icon = My.Resources.acad_exe
        Me.Font = New Font("微软雅黑", 9.0!)
        Me.BackColor = Color.FromArgb(241, 245, 248)
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = Size
        CeButton1.Location = New Point(Size.Width - 168, Size.Height - 38)
        CeButton2.Location = New Point(Size.Width - 87, Size.Height - 38)
        Me.AcceptButton = CeButton1
        Me.CancelButton = CeButton2
        Me.Controls.AddRange(New Control() {New Label With {.Text = Prompt, .Location = New Point(10, 12), .AutoSize = True}, CeButton1, CeButton2})
    End Sub

    ''' <summary>The focus goes to the first control added after the buttons (the dialog's own box).</summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        Me.SelectNextControl(CeButton2, True, True, True, True)
    End Sub
End Class
