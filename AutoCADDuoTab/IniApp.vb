''' <summary>
''' Re-initialises DuoTab's settings: deletes the option values under this add-in's registry key, keeping only LOADER, MANAGED, LOADCTRLS,
''' DESCRIPTION (written by DuoTab.Initialize) needed for loading, the display mode BASEST (changing it needs an AutoCAD restart) and the mouse menu switch UseMM; the colour goes back to "0,0,0,50",
''' the theme to the preset; the subkeys (profiles, favourites, batch plot, mouse menu and so on) are left alone. It can also be cancelled.
''' AboutTab.ReIniApp_Click disabled the strip first; closing (OK or Cancel) hands it back.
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
            If UCase(KeptName) = UCase(ValueName) Then Return True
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
        ' Mono does not re-enable the windows the modal AboutTab disabled once it is disposed (ReIniApp_Click); .NET does
        For Each OpenForm As Form In Application.OpenForms
            OpenForm.Enabled = True
        Next
    End Sub
End Class

''' <summary>
''' DuoTab's small dialogs (ProFileSet, IniApp, GetName, LocalWorkSet): fixed border, centred, the prompt at top left, OK (CeButton1) and Cancel (CeButton2) at bottom right.
''' </summary>
Public Class CeDialog : Inherits Form
    Friend WithEvents CeButton1 As New CeButton
    Friend WithEvents CeButton2 As New CeButton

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
        CeButton1.Text = "确定"
        CeButton1.Size = New Size(75, 26)
        CeButton1.Location = New Point(Size.Width - 168, Size.Height - 38)
        CeButton2.Text = "取消"
        CeButton2.Size = New Size(75, 26)
        CeButton2.DialogResult = Windows.Forms.DialogResult.Cancel
        CeButton2.Location = New Point(Size.Width - 87, Size.Height - 38)
        Me.AcceptButton = CeButton1
        Me.CancelButton = CeButton2
        Dim PromptLabel As New Label
        PromptLabel.Text = Prompt
        PromptLabel.Location = New Point(10, 12)
        PromptLabel.AutoSize = True
        Me.Controls.AddRange(New Control() {PromptLabel, CeButton1, CeButton2})
    End Sub

    ''' <summary>The focus goes to the first control added after the buttons (the dialog's own box).</summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        Me.SelectNextControl(CeButton2, True, True, True, True)
    End Sub
End Class
