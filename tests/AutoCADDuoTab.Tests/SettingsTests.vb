Imports System.IO.Packaging
Imports AcadStandIn
Imports AutoCAD_DuoTab
Imports Microsoft.Win32

''' <summary>The "DuoTab" pane, ProFileSet, AboutTab (options, themes, re-initialising, uninstalling) and GestureForm.</summary>
Public Class SettingsTests
    ''' <summary>Starts AutoCAD again on the same registry, as a new process would (no strip left from before).</summary>
    Private Sub Restart(ByVal ParamArray Switches() As String)
        ' Clearing Com.TP first means any value it has afterwards comes from this start alone; the
        ' switches go before /ld so they apply to the new start.
        Com.TP = Nothing
        Host.Start(Switches.Concat({"/ld", AddInPath(), Sample("plain.dwg")}).ToArray())
        Pump()
    End Sub

    ''' <summary>
    ''' Returns the most recently opened form of type T; Last throws when none is open.
    ''' </summary>
    Private Function Opened(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().Last()
    End Function

    <Fact>
    Public Sub WithHideMenuThePaneOpensAboutTab()
        Run(Sub()
                ' With HideMenu set to 1, a left click on the pane opens the about dialog
                ' directly.
                Start({"plain.dwg"}, "HideMenu", 1)
                Host.ClickPane("DuoTab", MouseButtons.Left)
                Assert.Equal({"关于 DuoTab"}, Dialogs)
            End Sub)
    End Sub

    <Fact>
    Public Sub AProfileMarkedInProFileSetKeepsTheNextStartInert()
        Run(Sub()
                Start({"plain.dwg"})
                Dim Listed As String() = Nothing
                ' The handler records the listed profiles, ticks the first one (the only one here)
                ' and confirms the form.
                Answer(Function(F As Form)
                           Dim P As ProFileSet = F
                           Listed = P.ProList.Items.Cast(Of String)().ToArray()
                           P.ProList.SetItemChecked(0, True)
                           P.CeButton1.PerformClick()
                           Return True
                       End Function)
                Host.ClickPane("DuoTab", MouseButtons.Left)
                Assert.Equal({"<<Unnamed Profile>>"}, Listed)
                ' ProFiles holds exactly one value, whose data is the marked profile's name;
                ' Single fails on zero values or more than one.
                Using K As RegistryKey = AppKey().OpenSubKey("ProFiles")
                    Assert.Equal("<<Unnamed Profile>>", K.GetValue(K.GetValueNames().Single()))
                End Using

                ' Restarting on the marked profile leaves Com.TP Nothing, so the add-in stays
                ' inert there.
                Restart()
                Assert.Null(Com.TP)
                ' The pane is still there and shows the profile marked.
                Dim Marked As Boolean
                ' Returning False only dismisses the form; the test needs just the tick that was
                ' read.
                Answer(Function(F As Form)
                           Marked = CType(F, ProFileSet).ProList.GetItemChecked(0)
                           Return False
                       End Function)
                Host.ClickPane("DuoTab", MouseButtons.Left)
                Pump()
                Assert.True(Marked)

                ' Under the profile "Work", which is not marked, Com.TP is built as usual.
                Restart("/p", "Work")
                Assert.NotNull(Com.TP)
                ' Seen from another profile (listed in Mono's lower case): still ticked, and 确定 keeps it inert.
                Answer(Function(F As Form)
                           Dim P As ProFileSet = F
                           ' IndexOf returns −1 if the lower-case name is missing, which makes
                           ' GetItemChecked throw and fails the test.
                           Marked = P.ProList.GetItemChecked(P.ProList.Items.IndexOf("<<unnamed profile>>"))
                           P.CeButton1.PerformClick()
                           Return True
                       End Function)
                Host.ClickPane("DuoTab", MouseButtons.Left)
                Assert.True(Marked)
                ' Back on the unnamed profile the next start is still inert, so confirming from
                ' the other profile kept the mark.
                Restart()
                Assert.Null(Com.TP)
            End Sub)
    End Sub

    <Fact>
    Public Sub AboutTabOptionsAreStoredAppliedAndReadBackAfterARestart()
        Run(Sub()
                ' The sweeper list is seeded with one file, so the entry added below must come
                ' after it.
                Start({"plain.dwg"}, "AutoSweeper", New String() {"acad.lsp"})
                Dim A As New AboutTab
                A.Show()
                ' Index 2 maps to PathTipsEnum.FileNameAuto, and ASHandle index 2 maps to Rename,
                ' as the checks after Close show.
                A.Pathtips.SelectedIndex = 2
                A.baseloc.SelectedIndex = 1
                A.ASHandle.SelectedIndex = 2
                A.ShortLab.Checked = True
                A.MaxLabLabel.Checked = True
                A.MaxLabelLength.Value = 200
                ' Off again: the box still shows the stored width next time.
                A.MaxLabLabel.Checked = False
                A.Hotkeys.Checked = True
                A.RValue.Value = 30
                A.Wtext.Value = 80
                A.ADD.Text = "@me.fas"
                ' The private click handler is called through reflection with SweeperPanel as
                ' sender; it adds ADD's text as a second sweeper entry.
                GetType(AboutTab).GetMethod("CeGroupBox3_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(A, {A.SweeperPanel, EventArgs.Empty})
                ' The options are checked only after Close, so closing is what stores and applies
                ' them.
                A.Close()

                Assert.Equal(PathTipsEnum.FileNameAuto, Com.TP.PathTips)
                Assert.Equal(200, Com.TP.MaxLabLength)
                ' Only red and the width were set, so green and blue stay 0; the same four values
                ' are stored as "30,0,0,80".
                Assert.Equal({30.0F, 0, 0, 80}, {Com.C_R, Com.C_G, Com.C_B, Com.C_W})
                Assert.True(Com.UseHotKey)
                Assert.Equal(AutoSweeperClass.ASHandleStyle.Rename, Com.ASHStyle)
                Assert.Equal({"acad.lsp", "@me.fas"}, Com.ASFiles)
                Using K As RegistryKey = AppKey()
                    Assert.Equal("30,0,0,80", K.GetValue("Theme"))
                    ' The sweeper files are stored as a multi-string value, one string per file.
                    Assert.Equal(RegistryValueKind.MultiString, K.GetValueKind("AutoSweeper"))
                End Using

                ' After the restart, every value is read back from the registry rather than kept
                ' in memory from before.
                Restart()
                Assert.Equal(200, Com.TP.MaxLabLength)
                Assert.Equal(30.0F, Com.C_R)
                Assert.Equal({"acad.lsp", "@me.fas"}, Com.ASFiles)
                Assert.Equal(AutoSweeperClass.ASHandleStyle.Rename, Com.ASHStyle)
                A = New AboutTab
                A.Show()
                Assert.Equal({2, 1, 2}, {A.Pathtips.SelectedIndex, A.baseloc.SelectedIndex, A.ASHandle.SelectedIndex})
                Assert.Equal(200D, A.MaxLabelLength.Value)
                ' The 80 typed into Wtext is read back through WValue.
                Assert.Equal({30, 80}, {A.RValue.Value, A.WValue.Value})
                Assert.Equal({"acad.lsp", "@me.fas"}, A.SweeperPanel.Controls.OfType(Of ASTextbox)().Select(Function(B) B.Text))
                ' Unticking Hotkeys and closing turns UseHotKey off again, so Close applies
                ' changes in both directions.
                A.Hotkeys.Checked = False
                A.Close()
                Assert.False(Com.UseHotKey)
            End Sub)
    End Sub

    <Fact>
    Public Sub MissingOptionsShowTheDefaults()
        Run(Sub()
                ' themeico names a theme that does not exist, so the selection falls back to the
                ' default "预设".
                Start({"plain.dwg"}, "themeico", "GONE")
                Dim A As New AboutTab
                A.Show()
                Assert.Equal({0, 0, 0}, {A.Pathtips.SelectedIndex, A.baseloc.SelectedIndex, A.ASHandle.SelectedIndex})
                Assert.Equal("预设", A.CurTheme.SelectedItem)
                ' Red 0 and width 50 are the defaults, the same "0,0,0,50" that re-initialising
                ' stores.
                Assert.Equal({0, 50}, {A.RValue.Value, A.WValue.Value})
                Assert.Empty(A.SweeperPanel.Controls.OfType(Of ASTextbox)())
                A.Close()
                Assert.Equal(PathTipsEnum.FullPath, Com.TP.PathTips)
                ' With no AutoSweeper value stored, GetASFile returns an empty list.
                Assert.Empty(AutoSweeperClass.GetASFile())
            End Sub)
    End Sub

    ''' <summary>A theme package: the tab pictures in one colour, and its text.</summary>
    Private Sub MakeTheme(ByVal Path As String, ByVal C As Color, ByVal Text As String)
        ' Writes a package with System.IO.Packaging: six 8×20 PNG parts in one colour, plus
        ' Theme.txt; FileMode.Create overwrites an existing file.
        Using Pk As Package = Package.Open(Path, IO.FileMode.Create)
            For Each N As String In {"L", "M", "R", "L2", "M2", "R2"}
                Using B As New Bitmap(8, 20), G As Graphics = Graphics.FromImage(B), S As IO.Stream = Pk.CreatePart(PackUriHelper.CreatePartUri(New Uri(N & ".png", UriKind.Relative)), "image/png").GetStream()
                    ' Clearing the bitmap fills every pixel, so reading any pixel, such as (2,2),
                    ' returns C.
                    G.Clear(C)
                    B.Save(S, Imaging.ImageFormat.Png)
                End Using
            Next
            Using W As New IO.StreamWriter(Pk.CreatePart(PackUriHelper.CreatePartUri(New Uri("Theme.txt", UriKind.Relative)), "text/plain").GetStream())
                W.Write(Text)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub AThemeIsPreviewedAppliedKeptAndReset()
        Run(Sub()
                ' The themes folder sits next to the add-in and is deleted in Finally, so a
                ' failure does not leave themes behind for other tests.
                Dim Dir As String = IO.Path.Combine(IO.Path.GetDirectoryName(AddInPath()), "AutoCAD DuoTab Themes")
                IO.Directory.CreateDirectory(Dir)
                MakeTheme(IO.Path.Combine(Dir, "Blue.dtheme"), Color.Blue, "蓝色/n作者")
                ' A file that is not a package is still listed, but selecting it must not apply
                ' any pictures.
                IO.File.WriteAllText(IO.Path.Combine(Dir, "Broken.dtheme"), "not a package")
                Try
                    Start({"plain.dwg"})
                    Dim A As New AboutTab
                    A.Show()
                    ' The sort puts "预设" first (False sorts before True), then the other names;
                    ' file names are listed upper case without the extension.
                    Assert.Equal({"预设", "BLUE", "BROKEN"}, A.CurTheme.Items.Cast(Of String)().OrderBy(Function(S) S <> "预设").ThenBy(Function(S) S))
                    A.CurTheme.SelectedItem = "BLUE"
                    ' The package's Theme.txt text is kept in FindTHeme.Tag, and the first picture
                    ' is previewed as the form's background.
                    Assert.Equal("蓝色/n作者", A.FindTHeme.Tag)
                    Assert.Equal(Color.Blue.ToArgb(), CType(A.Theme.BackgroundImage, Bitmap).GetPixel(2, 2).ToArgb())
                    Assert.Equal(Color.Blue.ToArgb(), Com.ML.GetPixel(2, 2).ToArgb())
                    A.Close()

                    ' Resetting and then restarting proves the blue pictures come from the stored
                    ' choice, seen here in RL2.
                    ThemeClass.ResetTheme()
                    Restart()
                    Assert.Equal(Color.Blue.ToArgb(), Com.RL2.GetPixel(2, 2).ToArgb())

                    A = New AboutTab
                    A.Show()
                    Assert.Equal("BLUE", A.CurTheme.SelectedItem)
                    A.CurTheme.SelectedItem = "BROKEN"
                    ' Selecting the broken package changes ML away from blue.
                    Assert.NotEqual(Color.Blue.ToArgb(), Com.ML.GetPixel(2, 2).ToArgb())
                    A.CurTheme.SelectedItem = "BLUE"
                    A.CurTheme.SelectedItem = "预设"
                    ' Choosing "预设" restores the built-in resource pictures, compared here through
                    ' M.
                    Assert.Equal(AutoCAD_DuoTab.My.Resources.Resources.M.GetPixel(2, 2), Com.ML.GetPixel(2, 2))
                    A.Close()
                    Using K As RegistryKey = AppKey()
                        Assert.Equal("预设", K.GetValue("themeico"))
                    End Using
                    ' SetTheme returns False for a name with no package.
                    Assert.False(ThemeClass.SetTheme("NONE"))
                Finally
                    IO.Directory.Delete(Dir, True)
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub ReinitialisingCanBeCancelledOrResetsTheOptionsAndGivesTheStripBack()
        Run(Sub()
                ' Non-default values are seeded so that re-initialising visibly resets each of
                ' them.
                Start({"plain.dwg"}, "HideMenu", 1, "PathTips", 3, "Theme", "20,0,0,50", "UseMM", 1)
                ' A ProFiles subkey is seeded to check that re-initialising keeps it.
                AppKey().CreateSubKey("ProFiles").SetValue("A", "Other")
                Dim A As New AboutTab
                A.Show()
                A.AboutTabControl.SelectedTab = A.Unistall
                ' While the IniApp form is open, DocsPanels is disabled.
                A.ReIniApp.PerformClick()
                Assert.False(Com.TP.DocsPanels.Enabled)
                ' CeButton2 cancels: DocsPanels is enabled again and PathTips keeps 3.
                Opened(Of IniApp)().CeButton2.PerformClick()
                Assert.True(Com.TP.DocsPanels.Enabled)
                Assert.Equal(3, AppKey().GetValue("PathTips"))

                A = New AboutTab
                A.Show()
                A.AboutTabControl.SelectedTab = A.Unistall
                A.ReIniApp.PerformClick()
                ' CeButton1 confirms: only the seven values listed are left, and the ordinal sort
                ' puts the upper-case names before Theme and UseMM.
                Opened(Of IniApp)().CeButton1.PerformClick()
                Assert.True(Com.TP.DocsPanels.Enabled AndAlso Com.TP.MenuBa.Enabled AndAlso Com.TP.ExtraCMD.Enabled)
                Using K As RegistryKey = AppKey()
                    Assert.Equal({"BASEST", "DESCRIPTION", "LOADCTRLS", "LOADER", "MANAGED", "Theme", "UseMM"}, K.GetValueNames().OrderBy(Function(N) N, StringComparer.Ordinal))
                    ' The theme returns to its defaults, while the ProFiles subkey and its value
                    ' survive.
                    Assert.Equal("0,0,0,50", K.GetValue("Theme"))
                    Assert.Equal("Other", K.OpenSubKey("ProFiles").GetValue("A"))
                End Using
                Assert.False(Com.TP.HideMenu)
                Assert.Equal(PathTipsEnum.FullPath, Com.TP.PathTips)
                Assert.Equal(0.0F, Com.C_R)
            End Sub)
    End Sub

    <Fact>
    Public Sub UninstallKeepsTheSettingsWithoutLoaderOrRemovesThem()
        Run(Sub()
                ' Two passes: True keeps the settings without a loader, and False removes the
                ' whole key.
                For Each Hold As Boolean In {True, False}
                    Start({"plain.dwg"}, "HideMenu", 1)
                    ' Unistalled is cleared at each start, so the flag left by the previous pass
                    ' does not carry over.
                    Com.Unistalled = False
                    Dim A As New AboutTab
                    A.Show()
                    A.AboutTabControl.SelectedTab = A.Unistall
                    A.holduserconfig.Checked = Hold
                    ' Uninstalling disposes the about form and hides ChangeShow and DTP.
                    A.UnistallMe.PerformClick()
                    Assert.True(A.IsDisposed)
                    Assert.False(Com.ChangeShow.Visible)
                    Assert.False(Com.DTP.Visible)
                    ' The registry is read only after quitting, so what is checked is what stays
                    ' once the application has exited.
                    Host.Quit()
                    Using K As RegistryKey = Registry.CurrentUser.OpenSubKey(AppKeyName)
                        If Hold Then
                            Assert.Equal("", K.GetValue("LOADER"))
                            Assert.Equal(1, K.GetValue("HideMenu"))
                        Else
                            Assert.Null(K)
                        End If
                    End Using
                Next
                ' Cleared again after the loop, so the flag set by the last uninstall does not
                ' carry over.
                Com.Unistalled = False
            End Sub)
    End Sub

    <Fact>
    Public Sub GestureFormStoresUseGesture()
        Run(Sub()
                Start({"plain.dwg"})
                ' Each pass sees the previous state: the first pass shows the box unticked, and
                ' the second shows the tick stored by the first.
                For Each Use As Boolean In {True, False}
                    Dim Shown As Boolean
                    ' The handler returns False, yet the new tick is stored in the registry and in
                    ' Com.TP.UseGesture, as the checks below show.
                    Answer(Function(F As Form)
                               Dim G As GestureForm = F
                               Shown = G.UseGesture.Checked
                               G.UseGesture.Checked = Use
                               Return False
                           End Function)
                    Com.TP.MouseGesture.PerformClick()
                    Pump()
                    Assert.Equal(Not Use, Shown)
                    Assert.Equal(If(Use, 1, 0), AppKey().GetValue("UseGesture"))
                    Assert.Equal(Use, Com.TP.UseGesture)
                Next
            End Sub)
    End Sub
End Class
