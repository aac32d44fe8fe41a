' This form is the plug-in's settings page. On load it opens the plug-in's key under the AutoCAD
' product root in HKCU, fills the check boxes, lists, colour sliders and theme list, and lays out
' one box per sweeper pattern. Each control then writes its own value back to that key, and most
' also set the matching live field on TP or Com so the change shows at once. On/off options are
' stored as 1 or 0. List and slider choices go through SetOption only once Loaded is set, and the
' pattern list is written when the form closes. The sliders, their number boxes and the theme list
' all redraw the Theme preview by tinting the bitmap MML through ColorChange.
Imports Autodesk.AutoCAD.DatabaseServices

Partial Public Class AboutTab
    ''' <summary>
    ''' Untinted picture the preview is drawn from: the built-in resource M for "预设", or the first
    ''' item returned by ThemeClass.GetThum for a theme file. Every redraw tints this same bitmap,
    ''' so moving a slider several times never tints an already tinted picture.
    ''' </summary>
    Dim MML As Bitmap
    Structure ExtraCMD
        Public Kind As Integer
        Public Args As String
        Public ICO As String
        Public Tips As String
    End Structure
    ''' <summary>
    ''' Where the next pattern box in SweeperPanel goes. AddAS and CeGroupBox3_Click both advance
    ''' it, so boxes added later continue the same flowing layout. It starts at (0,0), and after a
    ''' wrap X goes back to 2.
    ''' </summary>
    Dim InsertPoint As Point
    ''' <summary>
    ''' Always resets the theme and clears HasRecPen first, so "预设" or an empty name leaves the
    ''' defaults. Any other name goes to ThemeClass.SetTheme, and a False result resets again so no
    ''' half-applied theme is left.
    ''' </summary>
    Private Sub IniThemeICO(ByVal Na As String)
        ThemeClass.ResetTheme()
        HasRecPen = False
        ' In VB a String compared with Nothing also matches "", so an empty name stops here as
        ' well.
        If Na = "预设" Then
            Exit Sub
        ElseIf Na = Nothing Then
            Exit Sub
        End If

        If ThemeClass.SetTheme(Na) = False Then
            ThemeClass.ResetTheme()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Fills every control from shared state and the registry while Loaded is still False. Because
    ''' of that, the list, slider and theme handlers that save through SetOption do nothing here,
    ''' but the CheckedChanged handlers still run.
    ''' </summary>
    Private Sub AboutTab_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Icon = My.Resources.acad_exe
        Me.Changelog.Text = My.Resources.DouTabChangelog
        ' This default is set before the registry is read, so an out-of-range PathTips value,
        ' which makes SelectedIndex throw below, still leaves a valid selection.
        Me.Pathtips.SelectedIndex = 0

        Dim MFiles() As String

        Try
            ' Only *.dtheme files directly inside the themes folder are listed, upper-cased. If
            ' the folder is missing, GetFiles throws and the catch creates the folder, leaving the
            ' list with whatever items it already held.
            MFiles = IO.Directory.GetFiles(My.Application.Info.DirectoryPath & "\AutoCAD DuoTab Themes", "*.dtheme", IO.SearchOption.TopDirectoryOnly)
            Dim i As Integer
            For i = 0 To MFiles.Length - 1
                Me.CurTheme.Items.Add(UCase(IO.Path.GetFileNameWithoutExtension(MFiles(i))))
            Next
        Catch ex As Exception
            IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\AutoCAD DuoTab Themes")
        End Try


        ' The version label is built from the assembly version plus the BuildTime resource text.
        Me.Label3.Text = "Version " & My.Application.Info.Version.ToString & " 阿明 " & My.Resources.BuildTime & " Build"


        ' Opened read-only. Each CheckedChanged handler and SetOption reopen the same path
        ' writable for their own write and close it again.
        Dim RegKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(HostApplicationServices.Current.RegistryProductRootKey & "\Applications\AutoCAD Duotab.dll")

        ' Each assignment raises that slider's ValueChanged, which copies the value into its
        ' number box and redraws the preview using the sliders not yet set. Colour_ValueChanged
        ' returns early because Loaded is False.
        Me.RValue.Value = C_R
        Me.GValue.Value = C_G
        Me.BValue.Value = C_B
        Me.WValue.Value = C_W

        ' Lays out one pattern box per entry already held in ASFiles.
        AddAS(ASFiles)

        ' The value comes back as Object and is compared late-bound, so a missing value (Nothing,
        ' which compares as 0) or any number other than 1 or 2 selects index 0.
        Dim s As Object = RegKey.GetValue("AutoSweeperHandle")
        If s = 1 Then
            Me.ASHandle.SelectedIndex = 1
        ElseIf s = 2 Then
            Me.ASHandle.SelectedIndex = 2
        Else
            Me.ASHandle.SelectedIndex = 0
        End If

        ' Setting Checked here raises the box's CheckedChanged handler. That handler writes the
        ' same 1 back to the key and sets the matching TP flag, so the live strip follows the
        ' stored options from this point on.
        If RegKey.GetValue("SHOWTHUM") = 1 Then Me.ShowThum.Checked = True

        ' ShowVersion is enabled, and its stored value read, only when icons are on. This keeps
        ' the same rule that IsShowIcon_CheckedChanged enforces.
        If RegKey.GetValue("SHOWICON") = 1 Then
            Me.IsShowIcon.Checked = True
            Me.ShowVersion.Enabled = True
            If RegKey.GetValue("SHOWVER") = 1 Then Me.ShowVersion.Checked = True
        End If

        If RegKey.GetValue("WHITE") = 1 Then Me.WhiteOrBlack.Checked = True
        If RegKey.GetValue("MenuAni") = 1 Then Me.ShowMenuAni.Checked = True
        If RegKey.GetValue("ShortLab") = 1 Then Me.ShortLab.Checked = True
        If RegKey.GetValue("ShortLabLength") = 1 Then Me.MaxLabLabel.Checked = True
        ' The length comes from the live TP value, not the registry. Since Loaded is False,
        ' MaxLabelLength_ValueChanged does not write it back.
        Me.MaxLabelLength.Value = Com.TP.MaxLabLength
        If RegKey.GetValue("SaveOrNotInNewProcess") = 1 Then Me.SaveOrNotInNewProcess.Checked = True
        If RegKey.GetValue("SaveBak") = 1 Then Me.SaveBak.Checked = True
        If RegKey.GetValue("ONEHIDE") = 1 Then Me.OneHide.Checked = True
        If RegKey.GetValue("MidClose") = 1 Then Me.MidClose.Checked = True
        If RegKey.GetValue("HideExtension") = 1 Then Me.HideExtension.Checked = True
        If RegKey.GetValue("HideMenu") = 1 Then Me.HideMenu.Checked = True
        ' BasePos is always shown checked. A missing BASESTLoc reads as 0, and any stored value
        ' other than 0 selects the second entry.
        Me.BasePos.Checked = True
        If RegKey.GetValue("BASESTLoc", 0) = 0 Then
            Me.baseloc.SelectedIndex = 0
        Else
            Me.baseloc.SelectedIndex = 1
        End If

        If RegKey.GetValue("SaveRemark") = 1 Then Me.SaveRemark.Checked = True
        If RegKey.GetValue("ShowDataChange") = 1 Then Me.DataChange.Checked = True
        If RegKey.GetValue("ShowCloseButton") = 1 Then Me.ShowClose.Checked = True
        Try
            Me.Pathtips.SelectedIndex = RegKey.GetValue("PathTips", 0)
        Catch ex As Exception

        End Try

        ' Checking the box raises Hotkeys_CheckedChanged, which rewrites USEHOTKEY as 1 and calls
        ' Com.SetHook.
        If UseHotKey Then Me.Hotkeys.Checked = True

        ' A missing value still fails the test below, because VB compares Nothing as equal to "".
        ' Upper-casing makes a stored name match the upper-cased list items whatever its case.
        Dim FileName As String = UCase(RegKey.GetValue("themeico"))

        If FileName <> "" AndAlso FileName <> "预设" Then
            Try
                ' Items hold upper-cased names (see above). A stored theme whose file is no longer
                ' in the folder falls back to the built-in entry.
                If Me.CurTheme.Items.Contains(FileName) Then
                    ' Selecting raises CurTheme_SelectedValueChanged, which loads the preview
                    ' picture. CurTheme_Chosen exits because Loaded is False, so the theme is not
                    ' saved or re-applied during load.
                    Me.CurTheme.SelectedItem = FileName
                Else
                    Me.CurTheme.SelectedItem = "预设"
                End If
            Catch ex As Exception
                Me.CurTheme.SelectedItem = "预设"
            End Try

        Else
            Me.CurTheme.SelectedItem = "预设"
        End If

        RegKey.Close()
        ' NewVersion is used by position: item 0 is the version text shown here, item 1 is the
        ' address opened by Updateinfo_LinkClicked, and item 2 is the tooltip text shown on hover.
        If FindNewVersion Then
            Me.Updateinfo.Text = "发现新版本" & NewVersion(0) & "，点击下载。"
            Me.Updateinfo.Enabled = True
        End If

    End Sub
    ''' <summary>
    ''' Uninstalls from the running session. HoldInis records whether the user's configuration is
    ''' kept, then the strip is hidden and unhooked, Com.Unistalled is set, some tab pages are
    ''' removed and the form closes.
    ''' </summary>
    Private Sub UnistallMe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnistallMe.Click

        If Me.holduserconfig.Checked Then
            HoldInis = True
        Else
            HoldInis = False
        End If

        Try
            ' Hiding DTP is tried on its own, so a failure there does not skip the uninstall steps
            ' that follow.
            DTP.Visible = False
        Catch ex As Exception
        End Try

        Try
            Com.ChangeShow.Visible = False
            Com.UnHook()
            Me.UnistallMe.Visible = False
            Com.Unistalled = True
            Me.holduserconfig.Visible = False
            ClipBoardPanel.Visible = False
            ' A disposed page leaves the collection, so the order matters. With pages [0,1,2,3],
            ' disposing index 3 leaves [0,1,2], then index 0 leaves [1,2], then index 0 again
            ' leaves [2]. Only the original page 2 survives.
            Me.AboutTabControl.TabPages.Item(3).Dispose()
            Me.AboutTabControl.TabPages.Item(0).Dispose()
            Me.AboutTabControl.TabPages.Item(0).Dispose()
        Catch ex As Exception
            ' A failure anywhere in the block hides the button and disables Unistall. Any steps
            ' completed before the failure stay done.
            Me.UnistallMe.Visible = False
            Me.Unistall.Enabled = False
        End Try
        Try
            ' PureN is disposed in its own Try so a failure there still lets the form close.
            Com.PureN.Dispose()
        Catch ex As Exception

        End Try
        Me.Close()

    End Sub
    ''' <summary>
    ''' Every on/off handler in this form follows the same pattern: open the key writable, store 1
    ''' or 0, set the matching live field, then close the key.
    ''' </summary>
    Private Sub ShowThum_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowThum.CheckedChanged
        Dim RegKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(HostApplicationServices.Current.RegistryProductRootKey & "\Applications\AutoCAD Duotab.dll", True)
        If ShowThum.Checked Then
            RegKey.SetValue("SHOWTHUM", 1)
            TP.IsShowThum = True
        Else
            RegKey.SetValue("SHOWTHUM", 0)
            TP.IsShowThum = False
        End If
        RegKey.Close()
    End Sub
    Private Sub IsShowIcon_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IsShowIcon.CheckedChanged
        Dim RegKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(HostApplicationServices.Current.RegistryProductRootKey & "\Applications\AutoCAD Duotab.dll", True)
        If IsShowIcon.Checked Then
            RegKey.SetValue("SHOWICON", 1)
            TP.IsShowFileIcon = True
            Me.ShowVersion.Enabled = True
        Else
            RegKey.SetValue("SHOWICON", 0)
            TP.IsShowFileIcon = False
            ' Unchecking ShowVersion raises its own handler, which stores SHOWVER 0 and clears
            ' TP.ShowVer. Version display therefore never stays on while icons are off.
            Me.ShowVersion.Checked = False
            Me.ShowVersion.Enabled = False
        End If
        RegKey.Close()
    End Sub
    Private Sub WhiteOrBlack_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WhiteOrBlack.CheckedChanged
        Dim RegKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(HostApplicationServices.Current.RegistryProductRootKey & "\Applications\AutoCAD Duotab.dll", True)
        If WhiteOrBlack.Checked Then
            RegKey.SetValue("WHITE", 1)
            TP.IsWhite = True
            ' The sample label's text colour follows the option, white when checked and black
            ' otherwise.
            Me.Label6.ForeColor = Color.White
        Else
            RegKey.SetValue("WHITE", 0)
            TP.IsWhite = False
            Me.Label6.ForeColor = Color.Black

        End If
        RegKey.Close()
    End Sub
    Private Sub MidClose_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MidClose.CheckedChanged
        Dim RegKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(HostApplicationServices.Current.RegistryProductRootKey & "\Applications\AutoCAD Duotab.dll", True)
        If MidClose.Checked Then
            RegKey.SetValue("MidClose", 1)
            TP.MidClose = True
        Else
            RegKey.SetValue("MidClose", 0)
            TP.MidClose = False
        End If

        RegKey.Close()
    End Sub
    Private Sub Hotkeys_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Hotkeys.CheckedChanged
        Dim RegKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(HostApplicationServices.Current.RegistryProductRootKey & "\Applications\AutoCAD Duotab.dll", True)
        If Hotkeys.Checked Then
            RegKey.SetValue("USEHOTKEY", 1)
        Else
            RegKey.SetValue("USEHOTKEY", 0)
        End If
        RegKey.Close()
        ' The keyboard hook (user32), as at start
        UseHotKey = Hotkeys.Checked
        ' A failure to set or remove the hook is swallowed. The registry value and UseHotKey have
        ' already changed by this point.
        Try
            If UseHotKey Then Com.SetHook() Else Com.UnHook()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub ShowMenuAni_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowMenuAni.CheckedChanged
        Dim RegKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(HostApplicationServices.Current.RegistryProductRootKey & "\Applications\AutoCAD Duotab.dll", True)
        If ShowMenuAni.Checked Then
            RegKey.SetValue("MenuAni", 1)
            TP.ShowMenuAni = True
        Else
            RegKey.SetValue("MenuAni", 0)
            TP.ShowMenuAni = False
        End If
        RegKey.Close()
    End Sub
    Private Sub ShortLab_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShortLab.CheckedChanged
        ' MaxLabLabel is usable only while shortening is on. Unchecking it in the Else branch
        ' below raises MaxLabLabel_CheckedChanged, which stores ShortLabLength 0 and disables the
        ' length box.
        Me.MaxLabLabel.Enabled = Me.ShortLab.Checked
        Dim RegKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(HostApplicationServices.Current.RegistryProductRootKey & "\Applications\AutoCAD Duotab.dll", True)
        If ShortLab.Checked Then
            RegKey.SetValue("ShortLab", 1)
            TP.ShortLab = True
        Else
            RegKey.SetValue("ShortLab", 0)
            TP.ShortLab = False
            Me.MaxLabLabel.Checked = False
        End If
        RegKey.Close()
    End Sub
    Private Sub OneHide_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OneHide.CheckedChanged
        Dim RegKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(HostApplicationServices.Current.RegistryProductRootKey & "\Applications\AutoCAD Duotab.dll", True)
        If OneHide.Checked Then
            RegKey.SetValue("ONEHIDE", 1)
            TP.OneHide = True
        Else
            RegKey.SetValue("ONEHIDE", 0)
            TP.OneHide = False
        End If
        RegKey.Close()
    End Sub
    ''' <summary>
    ''' Only the registry value is written here. No live field is set in this handler.
    ''' </summary>
    Private Sub SaveOrNotInNewProcess_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveOrNotInNewProcess.CheckedChanged
        Dim RegKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(HostApplicationServices.Current.RegistryProductRootKey & "\Applications\AutoCAD Duotab.dll", True)
        If SaveOrNotInNewProcess.Checked Then
            RegKey.SetValue("SaveOrNotInNewProcess", 1)
        Else
            RegKey.SetValue("SaveOrNotInNewProcess", 0)
        End If
        RegKey.Close()
    End Sub
    Private Sub RValue_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RValue.ValueChanged
        Me.Rtext.Value = RValue.Value
        ' VB's / is floating-point division, so slider values become factors: R, G and B at 75
        ' give 0.75, and W at 50 gives 1.0 because W is divided by 50 rather than 100.
        Me.Theme.BackgroundImage = ColorChange(Me.MML, RValue.Value / 100, GValue.Value / 100, BValue.Value / 100, WValue.Value / 50)
    End Sub
    Private Sub GValue_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GValue.ValueChanged
        Me.Gtext.Value = GValue.Value
        Me.Theme.BackgroundImage = ColorChange(Me.MML, RValue.Value / 100, GValue.Value / 100, BValue.Value / 100, WValue.Value / 50)
    End Sub
    Private Sub BValue_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BValue.ValueChanged
        Me.Btext.Value = BValue.Value
        Me.Theme.BackgroundImage = ColorChange(Me.MML, RValue.Value / 100, GValue.Value / 100, BValue.Value / 100, WValue.Value / 50)
    End Sub
    Private Sub wValue_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WValue.ValueChanged
        Me.Wtext.Value = WValue.Value
        Me.Theme.BackgroundImage = ColorChange(Me.MML, RValue.Value / 100, GValue.Value / 100, BValue.Value / 100, WValue.Value / 50)
    End Sub
    ''' <summary>
    ''' Each number box and its slider set each other, so either can drive the value, and the
    ''' preview is redrawn from the slider values after either one changes.
    ''' </summary>
    Private Sub Rtext_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Rtext.ValueChanged
        RValue.Value = Rtext.Value
        Me.Theme.BackgroundImage = ColorChange(Me.MML, RValue.Value / 100, GValue.Value / 100, BValue.Value / 100, WValue.Value / 50)
    End Sub

    Private Sub Gtext_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Gtext.ValueChanged
        GValue.Value = Gtext.Value
        Me.Theme.BackgroundImage = ColorChange(Me.MML, RValue.Value / 100, GValue.Value / 100, BValue.Value / 100, WValue.Value / 50)
    End Sub

    Private Sub Btext_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btext.ValueChanged
        BValue.Value = Btext.Value
        Me.Theme.BackgroundImage = ColorChange(Me.MML, RValue.Value / 100, GValue.Value / 100, BValue.Value / 100, WValue.Value / 50)
    End Sub

    Private Sub wtext_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Wtext.ValueChanged
        WValue.Value = Wtext.Value
        Me.Theme.BackgroundImage = ColorChange(Me.MML, RValue.Value / 100, GValue.Value / 100, BValue.Value / 100, WValue.Value / 50)
    End Sub

    ''' <summary>
    ''' For "预设" the locate button is disabled and its tag cleared. For a theme file, GetThum
    ''' returns the picture in item 0 and the description shown as the button's tooltip in item 1.
    ''' </summary>
    Private Sub CurTheme_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CurTheme.SelectedValueChanged
        If Me.CurTheme.SelectedItem = "预设" Then
            Me.FindTHeme.Enabled = False
            MML = My.Resources.M
            Me.FindTHeme.Tag = Nothing
            Me.Theme.BackgroundImage = ColorChange(Me.MML, RValue.Value / 100, GValue.Value / 100, BValue.Value / 100, WValue.Value / 50)
        Else
            Me.FindTHeme.Enabled = True
            Try
                Dim Re() As Object = ThemeClass.GetThum(CurTheme.SelectedItem)
                MML = Re(0)
                Me.FindTHeme.Tag = Re(1)
                Me.Theme.BackgroundImage = ColorChange(Me.MML, RValue.Value / 100, GValue.Value / 100, BValue.Value / 100, WValue.Value / 50)
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub FindTHeme_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FindTHeme.Click
        ' The file name uses the upper-cased list item. Windows file names are case-insensitive,
        ' so this still finds the file.
        Dim FileName As String = My.Application.Info.DirectoryPath & "\AutoCAD DuoTab Themes\" & CurTheme.SelectedItem & ".dtheme"
        Try
            ' The doubled quotes wrap the path so folders with spaces survive. Explorer's /select
            ' opens the folder with the file highlighted.
            Shell("Explorer /select,""" & FileName & """")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub AboutTab_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Repaints the four sliders once the form is on screen.
        Me.RValue.Refresh()
        Me.GValue.Refresh()
        Me.WValue.Refresh()
        Me.BValue.Refresh()
    End Sub
    Private Sub SaveBak_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveBak.CheckedChanged
        Dim RegKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(HostApplicationServices.Current.RegistryProductRootKey & "\Applications\AutoCAD Duotab.dll", True)
        If SaveBak.Checked Then
            RegKey.SetValue("SaveBak", 1)
            TP.SaveBak = True
        Else
            RegKey.SetValue("SaveBak", 0)
            TP.SaveBak = False
        End If
        RegKey.Close()
    End Sub
    Private Sub QQme_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles QQme.LinkClicked
        Try
            ' Opens a custom-protocol address. If no program handles it, Process.Start throws and
            ' the message box is shown instead.
            Process.Start("tencent://message/?uin=100000001")
        Catch ex As Exception
            MsgBox("不能自动启动QQ或TM程序，请手动添加并联系我们!", MsgBoxStyle.Information, "提示")
        End Try
    End Sub
    Private Sub ShowVersion_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowVersion.CheckedChanged
        Dim RegKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(HostApplicationServices.Current.RegistryProductRootKey & "\Applications\AutoCAD Duotab.dll", True)
        If ShowVersion.Checked Then
            RegKey.SetValue("SHOWVER", 1)
            TP.ShowVer = True
        Else
            RegKey.SetValue("SHOWVER", 0)
            TP.ShowVer = False
        End If
        RegKey.Close()
    End Sub


    Private Sub ShorLab_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShortLab.MouseEnter
        ' These hover tips appear just below the control, at (0, height + 2). The shared
        ' MouseLeave handler further down removes them.
        ToolTip1.Show("当标签长度过长时，程序会对标签文字进行截取处理", sender, 0, sender.height + 2)
    End Sub

    Private Sub OneHide_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles OneHide.MouseEnter
        ToolTip1.Show("当只有一个文件时不显示DuoTab", sender, 0, sender.height + 2)
    End Sub

    Private Sub SaveBak_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveBak.MouseEnter
        ToolTip1.Show("每次保存文件时均生成一个备份，" & vbLf & "不同于CAD的自动备份功能，该功能生成的备份不会被覆盖。", sender, 0, sender.height + 2)
    End Sub

    Private Sub Hotkeys_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Hotkeys.MouseEnter
        ToolTip1.Show("Alt + 1～0 对应切换到1～10号标签，Ctrl + ↑ 新建无模板文件" & vbLf & "Shift + Tab 切换布局，Ctrl + ～ 切换极简界面" _
& vbLf & "Alt + ~ 开启/关闭浮动菜单" & vbLf & "Ctrl + ← 滚动标签到开始，Ctrl + → 滚动标签到最后，Ctrl + ↓ 滚动到当前文件" & vbLf & "使用MagicHook功能", sender, 0, sender.height + 2)
    End Sub

    Private Sub SaveRemark_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveRemark.MouseEnter
        ToolTip1.Show("保存你设置的文件备注名，" & vbLf & "当你再次打开该文件时,程序会自动设置备注名", sender, 0, sender.height + 2)
    End Sub

    Private Sub HideMenu_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles HideMenu.MouseEnter
        ToolTip1.Show("仅显示文件标签，一些高级功能可能无法使用，" & vbLf & "右下方DuoTab配置按钮将转变为设置按钮", sender, 0, sender.height + 2)
    End Sub

    ''' <summary>
    ''' One handler serves the MouseLeave of all ten listed controls and clears whatever tooltip is
    ''' showing.
    ''' </summary>
    Private Sub SaveBak_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShortLab.MouseLeave, OneHide.MouseLeave, SaveBak.MouseLeave, SaveRemark.MouseLeave, Hotkeys.MouseLeave, DataChange.MouseLeave, BasePos.MouseLeave, FindTHeme.MouseLeave, HideMenu.MouseLeave, Updateinfo.MouseLeave
        ToolTip1.RemoveAll()
    End Sub

    Private Sub DataChange_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataChange.MouseEnter
        ToolTip1.Show("当打开新文件时自动将文件标签插入到相同目录文件之后，" & vbLf & "鼠标移动至文件标签时提示相同目录的文件", sender, 0, sender.height + 2)
    End Sub

    Private Sub BasePos_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles BasePos.MouseEnter
        ToolTip1.Show("标签位置将显示在文件区域顶部或底部，" & vbLf & "该功能需要重启CAD才能生效", sender, 0, sender.height + 2)
    End Sub

    Private Sub Updateinfo_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles Updateinfo.LinkClicked
        Process.Start("Http://" & NewVersion(1))
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Process.Start("Http://" & LinkLabel1.Text)
    End Sub

    Private Sub ReIniApp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReIniApp.Click
        ' The form is disposed first. The rest of the method touches only TP and the new IniApp
        ' window, which is shown while the strip's panels, menu and extra commands are disabled.
        Me.Dispose()
        TP.DocsPanels.Enabled = False
        TP.MenuBa.Enabled = False
        TP.ExtraCMD.Enabled = False
        Dim con As New IniApp
        con.Show()
    End Sub

    Private Sub HideExtension_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HideExtension.CheckedChanged
        Dim RegKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(HostApplicationServices.Current.RegistryProductRootKey & "\Applications\AutoCAD Duotab.dll", True)
        If HideExtension.Checked Then
            RegKey.SetValue("HideExtension", 1)
            TP.HideExtension = True
        Else
            RegKey.SetValue("HideExtension", 0)
            TP.HideExtension = False
        End If
        RegKey.Close()
    End Sub

    Private Sub HideMenu_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HideMenu.CheckedChanged
        Dim RegKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(HostApplicationServices.Current.RegistryProductRootKey & "\Applications\AutoCAD Duotab.dll", True)
        If HideMenu.Checked Then
            RegKey.SetValue("HideMenu", 1)
            TP.HideMenu = True
        Else
            RegKey.SetValue("HideMenu", 0)
            TP.HideMenu = False
        End If
        RegKey.Close()
    End Sub
    ''' <summary>
    ''' Attached to every pattern box. A box the user emptied removes itself when focus leaves it.
    ''' Other boxes keep their places and InsertPoint does not move back.
    ''' </summary>
    Private Sub AS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        If sender.text = "" Then
            sender.dispose()
        End If

    End Sub
    ''' <summary>
    ''' Each box is as wide as its text measures plus 10 px. If it would pass the panel's right edge
    ''' minus 3, it starts a new row. Example: panel 300 wide, InsertPoint.X 250, box 60 wide gives
    ''' 310 &gt; 297, so Y grows by the box height + 4, the box goes at X 2, and the next one starts
    ''' at 2 + 60 + 2 = 64.
    ''' </summary>
    Private Sub AddAS(ByVal S() As String)
        For Each Na As String In S
            Dim ab As New ASTextbox
            ' New boxes copy the colours and border of the ADD entry box so all patterns look
            ' alike.
            ab.ForeColor = Me.ADD.ForeColor
            ab.BackColor = Me.ADD.BackColor
            ab.BorderColor = Me.ADD.BorderColor
            ab.Text = Na
            Using g As Graphics = ADD.CreateGraphics
                ab.Width = (g.MeasureString(ab.Text, ab.Font).Width + 10)
            End Using
            If ab.Width + InsertPoint.X > SweeperPanel.Width - 3 Then
                InsertPoint.Y += ab.Height + 4
                InsertPoint.X = 2
            End If
            ab.Location = InsertPoint
            InsertPoint.X += ab.Width + 2
            AddHandler ab.LostFocus, AddressOf AS_LostFocus
            Me.SweeperPanel.Controls.Add(ab)
        Next
    End Sub
    ''' <summary>
    ''' Clicking the group box, the panel or its label commits the text typed in ADD as a new
    ''' pattern box, using the same sizing and wrapping as AddAS.
    ''' </summary>
    Private Sub CeGroupBox3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CeGroupBox3.Click, SweeperPanel.Click, Label13.Click
        ' Focus is moved to the clicked control first, where it can take focus, so a pattern box
        ' being edited loses focus and AS_LostFocus can drop it if empty.
        sender.focus()
        If ADD.Text <> "" Then
            Dim ab As New ASTextbox
            ab.ForeColor = Me.ADD.ForeColor
            ab.BackColor = Me.ADD.BackColor
            ab.BorderColor = Me.ADD.BorderColor
            ab.Text = ADD.Text
            Using g As Graphics = Me.CreateGraphics
                ab.Width = (g.MeasureString(ab.Text, ab.Font).Width + 10)
            End Using
            If ab.Width + InsertPoint.X > SweeperPanel.Width - 3 Then
                InsertPoint.Y += ab.Height + 4
                InsertPoint.X = 2
            End If
            ab.Location = InsertPoint
            InsertPoint.X += ab.Width + 2
            AddHandler ab.LostFocus, AddressOf AS_LostFocus
            Me.SweeperPanel.Controls.Add(ab)
            ' ADD is cleared so a second click adds nothing. An empty ADD never creates a box.
            Me.ADD.Clear()
        End If

    End Sub    'CeGroupBox3_Click

    Private Sub FindTHeme_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles FindTHeme.MouseEnter
        ' Index 0 gets no tooltip.
        If Me.CurTheme.SelectedIndex = 0 Then
            Exit Sub
        End If

        If sender.tag IsNot Nothing Then
            ' The tag text from GetThum marks line breaks as a literal "/n", turned into line
            ' feeds here. The tip is placed to the right of the button.
            ToolTip1.Show(CStr(sender.tag).Replace("/n", vbLf), sender, sender.width + 2, 1)
        End If
    End Sub

    Private Sub DataChange_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataChange.CheckedChanged
        Dim RegKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(HostApplicationServices.Current.RegistryProductRootKey & "\Applications\AutoCAD Duotab.dll", True)
        If DataChange.Checked Then
            RegKey.SetValue("ShowDataChange", 1)
            Com.TP.ShowDataChange = True
        Else
            RegKey.SetValue("ShowDataChange", 0)
            Com.TP.ShowDataChange = False
        End If
        RegKey.Close()
    End Sub

    Private Sub SaveRemark_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveRemark.CheckedChanged
        Dim RegKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(HostApplicationServices.Current.RegistryProductRootKey & "\Applications\AutoCAD Duotab.dll", True)
        If SaveRemark.Checked Then
            RegKey.SetValue("SaveRemark", 1)
            Com.TP.SaveRemarkName = True
        Else
            RegKey.SetValue("SaveRemark", 0)
            Com.TP.SaveRemarkName = False
        End If
        RegKey.Close()
    End Sub

    Private Sub MaxLabLabel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MaxLabLabel.CheckedChanged
        ' The length box and its label are usable only while MaxLabLabel is checked.
        Me.MaxLabelLength.Enabled = Me.MaxLabLabel.Checked
        Me.Label14.Enabled = Me.MaxLabLabel.Checked
        Dim RegKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(HostApplicationServices.Current.RegistryProductRootKey & "\Applications\AutoCAD Duotab.dll", True)
        If MaxLabLabel.Checked Then
            RegKey.SetValue("ShortLabLength", 1)
            TP.ShortLabLength = True
        Else
            RegKey.SetValue("ShortLabLength", 0)
            TP.ShortLabLength = False
        End If
        RegKey.Close()
    End Sub

    Private Sub Updateinfo_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Updateinfo.MouseEnter
        ' The tooltip appears only when the update information includes item 2 text.
        If NewVersion(2) <> "" Then
            ToolTip1.Show(NewVersion(2), sender, 0, sender.height + 2)
        End If
    End Sub

    Private Sub ShowClose_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowClose.CheckedChanged
        Dim RegKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(HostApplicationServices.Current.RegistryProductRootKey & "\Applications\AutoCAD Duotab.dll", True)
        If ShowClose.Checked Then
            RegKey.SetValue("ShowCloseButton", 1)
            TP.ShowCloseButton = True
        Else
            RegKey.SetValue("ShowCloseButton", 0)
            TP.ShowCloseButton = False
        End If
        RegKey.Close()
    End Sub

    ''' <summary>
    ''' The handlers added below save only after AboutTab_Load has filled in the controls: Load first sets Pathtips to 0 and sets the sliders one by one,
    ''' and saving then would overwrite values not yet read. This Load handler is written after AboutTab_Load and also runs after it.
    ''' </summary>
    Dim Loaded As Boolean
    ''' <summary>
    ''' Only sets Loaded, which the handlers below test before saving.
    ''' </summary>
    Private Sub AboutTab_Loaded(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Loaded = True
    End Sub

    ''' <summary>
    ''' Writes one named value under the plug-in key. RegistryKey.SetValue picks the type from the
    ''' value: Integer becomes a DWORD, String a string, and String() a multi-string.
    ''' </summary>
    Private Sub SetOption(ByVal Name As String, ByVal Value As Object)
        Dim RegKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(HostApplicationServices.Current.RegistryProductRootKey & "\Applications\AutoCAD Duotab.dll", True)
        RegKey.SetValue(Name, Value)
        RegKey.Close()
    End Sub

    Private Sub Pathtips_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Pathtips.SelectedIndexChanged
        If Not Loaded Then Exit Sub
        SetOption("PathTips", Pathtips.SelectedIndex)
        ' The index is stored and also handed to the strip, as the on/off options are.
        TP.PathTips = Pathtips.SelectedIndex
    End Sub

    Private Sub baseloc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles baseloc.SelectedIndexChanged
        ' The docking position takes effect after AutoCAD is restarted (see BasePos's tip).
        If Loaded Then SetOption("BASESTLoc", baseloc.SelectedIndex)
    End Sub

    Private Sub ASHandle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ASHandle.SelectedIndexChanged
        If Not Loaded Then Exit Sub
        SetOption("AutoSweeperHandle", ASHandle.SelectedIndex)
        ' The chosen style also goes to the shared ASHStyle so it takes effect without reloading.
        ASHStyle = ASHandle.SelectedIndex
    End Sub

    Private Sub MaxLabelLength_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MaxLabelLength.ValueChanged
        If Not Loaded Then Exit Sub
        ' CInt makes the stored value an Integer, so it is saved as a DWORD rather than as text.
        SetOption("MaxLabLength", CInt(MaxLabelLength.Value))
        TP.MaxLabLength = MaxLabelLength.Value
    End Sub

    ''' <summary>
    ''' The colour sliders' values are stored as the Theme value "R,G,B,W", i.e. Com.C_R, C_G, C_B, C_W (the strip tints the tab pictures with them).
    ''' </summary>
    Private Sub Colour_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RValue.ValueChanged, GValue.ValueChanged, BValue.ValueChanged, WValue.ValueChanged
        ' Runs alongside each slider's own ValueChanged handler. Example: R 80, G 60, B 100, W 50
        ' is saved as "80,60,100,50" and the four shared values are updated.
        If Not Loaded Then Exit Sub
        C_R = RValue.Value
        C_G = GValue.Value
        C_B = BValue.Value
        C_W = WValue.Value
        SetOption("Theme", C_R & "," & C_G & "," & C_B & "," & C_W)
    End Sub

    Private Sub CurTheme_Chosen(ByVal sender As Object, ByVal e As System.EventArgs) Handles CurTheme.SelectedValueChanged
        If Not Loaded Then Exit Sub
        ' The selected item is saved as shown (upper-cased), and the load code upper-cases
        ' whatever it reads, so the two always match. The theme is then applied at once through
        ' IniThemeICO.
        SetOption("themeico", CurTheme.SelectedItem)
        IniThemeICO(CurTheme.SelectedItem)
    End Sub

    ''' <summary>
    ''' The patterns in SweeperPanel (editable in their own boxes) are stored on closing as the multi-string value AutoSweeper (AutoSweeperClass.GetASFile
    ''' reads it).
    ''' </summary>
    Private Sub AboutTab_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Not Loaded Then Exit Sub
        ' Boxes are collected in the panel's control order, that is, the order they were added.
        ' Emptied boxes are skipped, and with no patterns an empty list is saved.
        Dim Patterns As New List(Of String)
        For Each Ctrl As Control In SweeperPanel.Controls
            If TypeOf Ctrl Is ASTextbox AndAlso Ctrl.Text <> "" Then Patterns.Add(Ctrl.Text)
        Next
        ' The shared list is replaced as well, so reopening the form rebuilds the boxes from what
        ' was just saved.
        ASFiles = Patterns.ToArray()
        SetOption("AutoSweeper", ASFiles)
    End Sub

End Class
