' Loads as an AutoCAD extension: on start it checks the host version, registers itself for demand
' loading under the current user's AutoCAD Applications registry key, then builds a document tab
' strip, either inside a PureNice container or in a top-docked palette set, depending on the
' BASEST setting. Document collection events keep the strip, the gesture hooks and a closed-file
' list of up to 15 names in step with the open drawings. A handler that runs before each drawing
' opens passes that drawing through AutoSweeper. Shared state lives on Com and CommonUse, and the
' settings read at start are cleaned up in AppQuit. Other commands toggle a clipboard palette,
' broadcast UDP messages and set scroll base points.
Imports Autodesk.AutoCAD.Windows
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Runtime
Imports Acad = Autodesk.AutoCAD.ApplicationServices.Application

Imports Autodesk.AutoCAD.Ribbon
Imports System.ComponentModel
Partial Public Class DuoTab
    Implements IExtensionApplication
    ''' <summary>
    ''' Joins major and minor into a number, e.g. Major 18, Minor 0 gives "18.0", which is 18.0 and
    ''' passes the 17.2 check in Initialize.
    ''' </summary>
    Dim VV As Single = CType(Application.Version.Major & "." & Application.Version.Minor, Single)
    Public Sub Initialize() Implements IExtensionApplication.Initialize
        ' Below 17.2 nothing is registered and no tab strip is built.
        If VV < 17.2 Then
            MsgBox("抱歉，该程序仅支持AutoCAD2009及以上版本。", MsgBoxStyle.Information, "较低的AutoCAD版本")
            Exit Sub
        End If
        Try
            With My.Computer.Registry.CurrentUser '写入注册表
                Dim Process As Microsoft.Win32.RegistryKey
                Dim ProcessEntry As Microsoft.Win32.RegistryKey
                Process = .CreateSubKey(HostApplicationServices.Current.UserRegistryProductRootKey + "\Applications") '写入注册表
                ProcessEntry = Process.CreateSubKey("AutoCAD DuoTab.dll")
                ' A missing Theme value comes back as Nothing, which VB treats as equal to "", so
                ' the default theme is written only on the first run and a user's theme is kept
                ' afterwards.
                If ProcessEntry.GetValue("Theme") = "" Then ProcessEntry.SetValue("Theme", "0,0,0,50")
                ProcessEntry.SetValue("DESCRIPTION", "DuoTab多标签", Microsoft.Win32.RegistryValueKind.String)
                ' LOADCTRLS is the demand-load control value AutoCAD reads for this entry;
                ' together with LOADER and MANAGED it lets AutoCAD load the assembly by itself in
                ' later sessions.
                ProcessEntry.SetValue("LOADCTRLS", 14, Microsoft.Win32.RegistryValueKind.DWord) '自动加载  
                ' LOADER points at the DLL of that name in the folder this assembly runs from.
                ProcessEntry.SetValue("LOADER", My.Application.Info.DirectoryPath & "\AutoCAD DuoTab for 2013.dll",
                Microsoft.Win32.RegistryValueKind.String)
                ProcessEntry.SetValue("MANAGED", 1, Microsoft.Win32.RegistryValueKind.DWord)
            End With
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


        If VV >= 17.2 Then DocTabPanelSub()
    End Sub

    Public Sub Terminate() Implements IExtensionApplication.Terminate '卸载时执行
    End Sub

    <CommandMethod("DocTabPanel")> _
    Public Sub CalDoc()
        Dim DocM As DocumentCollection = Acad.DocumentManager
        Dim DocumentCollectionEnum As System.Collections.IEnumerator = DocM.GetEnumerator()

        Do While DocumentCollectionEnum.MoveNext()
            MsgBox(DocumentCollectionEnum.Current.name)
        Loop


    End Sub

    Public Sub DocTabPanelSub()
        ' The tab strip is built only when exactly one document is open at load time; otherwise
        ' the user is asked to restart and nothing else is set up.
        If Acad.DocumentManager.Count > 1 Then MsgBox("重启AutoCAD以完成安装！", MsgBoxStyle.Information, "提示") : Exit Sub
        Dim DM As DocumentCollection
        Dim MDoc As Document
        Dim doco As Document()
        Dim StrOut() As String
        Dim HL As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(HostApplicationServices.Current.UserRegistryProductRootKey + "\Applications", True)
        '状态栏按钮
        Com.ChangeShow.Text = "DuoTab"
        Com.ChangeShow.ToolTipText = "DuoTab加载配置管理"
        Com.ChangeShow.Style = CType(16, PaneStyles)
        AddHandler Com.ChangeShow.MouseDown, New StatusBarMouseDownEventHandler(AddressOf ChangeShow_MouseDown)
        ' The status bar button is added before the profile check, so the configuration dialog
        ' stays reachable even when the current profile is excluded.
        Acad.StatusBar.Panes.Add(Com.ChangeShow)

        '调整界面

        If CheckLoad(Application.GetSystemVariable("CPROFILE")) = False Then HL.Close() : Exit Sub
        HL.Close()

        ' The handlers are attached before the current documents are copied into doco, so drawings
        ' created after this point reach the strip through DocCreat.
        AddHandler Acad.DocumentManager.DocumentCreateStarted, AddressOf BeforeDocCreat
        AddHandler Acad.DocumentManager.DocumentCreated, AddressOf DocCreat
        AddHandler Acad.DocumentManager.DocumentActivated, AddressOf DocActive
        AddHandler Acad.DocumentManager.DocumentDestroyed, AddressOf DocClose
        AddHandler Application.QuitWillStart, AddressOf AppQuit
        MouseMenuMod.IniMM()

        MDoc = Acad.DocumentManager.MdiActiveDocument
        doco = Nothing
        ReDim doco(Acad.DocumentManager.Count - 1)
        DM = Acad.DocumentManager
        DM.CopyTo(doco, 0)
        '记录集合中的图纸
        Com.TP = New DocumentsTabPanel
        ' The egg already found (EGG): show the work group menu and start listening for local messages
        If Global.AutoCAD_DuoTab.UDP.EggOn() Then
            Com.TP.ToolStripSeparator6.Visible = True
            Com.TP.LocalMsg.Visible = True
            Global.AutoCAD_DuoTab.UDP.Listen()
        End If
        Com.PM = New ProgressMeter
        Com.PM.SetLimit(100)

        Com.ASFiles = AutoSweeperClass.GetASFile()
        Com.ASHStyle = AutoSweeperClass.GetASStyle()
        '取得警告文件
        StrOut = AutoSweeperClass.FindFileAndTryDel(System.IO.Directory.GetParent(Acad.DocumentManager.MdiActiveDocument.Name).FullName, Com.ASFiles)
        '清理当前文件夹的预加载文件
        If StrOut(1) <> "" Then MsgBox(StrOut(1) + "这些文件无法自动处理，请手动处理这些文件后点""确定""继续打开文件," + vbLf + "若无法处理，建议你从任务管理其强制关闭cad进程，避免中毒", MsgBoxStyle.Information, "AutoSweeper警告")
        If StrOut(0) <> "" Then MsgBox(StrOut(0) + "这些文件被自动处理", MsgBoxStyle.Information, "AutoSweeper确认")

        ' Registry key names are case-insensitive, so "Duotab" and "DuoTab" open the same key.
        HL = My.Computer.Registry.CurrentUser.OpenSubKey(HostApplicationServices.Current.UserRegistryProductRootKey + "\Applications\AutoCAD Duotab.dll", True)

        '基础操作
        If HL.GetValue("BASEST", 1) = 1 Then

            Com.IsBase = True
            Try
                ' BASESTLoc 0 keeps the menus dropping down and pads the strip at the bottom; any
                ' other value opens the menus upward and moves the padding to the top.
                Com.IsBaseLoc = HL.GetValue("BASESTLoc", 0)
            Catch ex As Exception
            End Try
            If Com.IsBaseLoc <> 0 Then
                Com.TP.MainMenu.DropDownDirection = ToolStripDropDownDirection.AboveRight
                Com.TP.PluginButton.DropDownDirection = ToolStripDropDownDirection.AboveRight
            End If
            ' In the PureNice layout the strip cannot be hidden, unlike the palette set branch
            ' below, which honours OneHide.
            Com.TP.OneHide = False

            Com.PureN = New PureNice

            If Com.IsBaseLoc = 0 Then
                Com.TP.TableLayoutPanel1.Padding = New Padding(0, 0, 0, 3)
            Else
                Com.TP.TableLayoutPanel1.Padding = New Padding(0, 3, 0, 0)
            End If
            Com.TP.Width = Com.PureN.Width


            Com.PureN.Controls.Add(Com.TP)

            PureSpace.Common.AddPureN()
            Com.TP.Dock = DockStyle.Fill

        Else
            Com.IsBase = False
            Com.DTP = New PaletteSet("已打开的文件")
            Com.DTP.Style = PaletteSetStyles.NoTitleBar Or PaletteSetStyles.Snappable
            Com.DTP.DockEnabled = DockSides.Top
            Com.DTP.KeepFocus = True
            Com.DTP.Add("文件", (Com.TP))
            Com.DTP.Dock = DockSides.Top
            ' The palette spans the full working-area width of the screen and is 25 pixels high, a
            ' single row of tabs.
            Com.DTP.Size = New System.Drawing.Size(My.Computer.Screen.WorkingArea.Width, 25)
            If Com.TP.OneHide = True Then
                Com.DTP.Visible = False
            Else
                Com.DTP.Visible = True
            End If
        End If

        ' Hotkeys: the keyboard hook (user32); mouse gestures: each drawing window subclassed (it also handles the wheel over the strip)
        If HL.GetValue("USEHOTKEY", 0) = 1 Then
            Com.UseHotKey = True
            Try
                Com.SetHook()
            Catch ex As Exception
            End Try
        End If
        ' Any nonzero UseGesture enables gestures; the windows of later drawings are hooked in
        ' DocCreat.
        Com.TP.UseGesture = HL.GetValue("UseGesture", 0) <> 0
        For Each acDoc As Document In doco
            AddGestureTo(acDoc)
        Next

        Com.TP.IniDocs(doco, MDoc)

        HL.Close()

        ' setsynpoint is registered through AddCommand only when the major version is 20 or
        ' higher; on older hosts the command does not exist.
        If Acad.Version.Major >= 20 Then Autodesk.AutoCAD.Internal.Utils.AddCommand("setsynpoint", "setsynpoint", "setsynpoint", CommandFlags.Session, AddressOf setsynpoint)
    End Sub

    Friend Sub AppQuit(ByVal sender As Object, ByVal e As EventArgs)

        ' Each hook is released only if it was installed, as recorded by UseHotKey and UseMM.
        If Com.UseHotKey Then Com.UnHook()
        If MouseMenuMod.UseMM Then Com.UnMouseHook()

        If Com.Unistalled Then
            ' When uninstalling with HoldInis set, the settings key is kept but LOADER is blanked,
            ' so AutoCAD has no assembly to load next time. Without HoldInis the whole key tree is
            ' deleted.
            If Com.HoldInis Then
                Dim DuoTabKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(HostApplicationServices.Current.UserRegistryProductRootKey + "\Applications\AutoCAD DuoTab.dll", True)
                DuoTabKey.SetValue("LOADER", "", Microsoft.Win32.RegistryValueKind.String)
                DuoTabKey.Close()
            Else
                Dim AppsKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(HostApplicationServices.Current.UserRegistryProductRootKey + "\Applications", True)
                AppsKey.DeleteSubKeyTree("AutoCAD DuoTab.dll")
                AppsKey.Close()
            End If
        Else
            ' On a normal exit every value under CrashDeal is deleted. A missing key or subkey
            ' ends the method, and errors while deleting are ignored.
            Dim DuoTabKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(HostApplicationServices.Current.UserRegistryProductRootKey + "\Applications\AutoCAD Duotab.dll")
            If DuoTabKey Is Nothing Then Exit Sub
            Dim CrashKey As Microsoft.Win32.RegistryKey = DuoTabKey.OpenSubKey("CrashDeal", True)
            If CrashKey Is Nothing Then Exit Sub
            Try
                Dim CrashNames As String() = CrashKey.GetValueNames()
                Dim n As Short
                For n = 0 To CrashNames.Length - 1
                    CrashKey.DeleteValue(CrashNames(n))
                Next
            Catch ex As Exception

            End Try
        End If
    End Sub
    Private Sub BeforeDocCreat(ByVal sender As Object, ByVal e As Autodesk.AutoCAD.ApplicationServices.DocumentCollectionEventArgs)
        ' A drawing that has never been saved has an empty full name, so no sweep runs for it.
        Dim nStr As String = e.Document.GetAcadDocument.fullname

        If nStr = "" Then Exit Sub

        Dim obs() As String
        '当图纸被打开但有警告时自动处理
        obs = AutoSweeperClass.FindFileAndTryDel(nStr, Com.ASFiles)
        If obs(1) <> "" Then MsgBox(obs(1) + "这些文件无法自动处理，请手动处理这些文件后点""确定""继续打开文件," + vbLf + "若无法处理，建议你从任务管理其强制关闭cad进程，避免中毒", MsgBoxStyle.Information, "AutoSweeper警告")
        If obs(0) <> "" Then MsgBox(obs(0) + "这些文件被自动处理", MsgBoxStyle.Information, "AutoSweeper确认")
    End Sub

    Private Sub DocCreat(ByVal sender As Object, ByVal e As Autodesk.AutoCAD.ApplicationServices.DocumentCollectionEventArgs)

        Com.TP.AddDocs(e.Document)
        ' Hooks the gesture handling on each new drawing's window, just as the startup loop does
        ' for the drawing already open.
        AddGestureTo(e.Document)
    End Sub

    Private Sub DocActive(ByVal sender As Object, ByVal e As Autodesk.AutoCAD.ApplicationServices.DocumentCollectionEventArgs)
        Com.TP.ChangeDocs(e.Document)
        ' Hook the gestures again when another program has replaced the window procedure
        Try
            ' Failures are swallowed, so switching drawings never fails on the gesture step.
            GestureClass.ChageGesture(e.Document.Window.Handle)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' GestureClass calls user32; when that fails (on other platforms, say) it is skipped and the start goes on as usual.
    ''' </summary>
    Private Sub AddGestureTo(ByVal Doc As Document)
        Try
            GestureClass.AddGesture(Doc.Window.Handle)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub DocClose(ByVal sender As Object, ByVal e As Autodesk.AutoCAD.ApplicationServices.DocumentDestroyedEventArgs)
        ' ClosedFile acts as a most-recent-last list without duplicates. A name already in it is
        ' moved to the end. A new name, when the list already holds 15, first drops the oldest
        ' entry at index 0, so the count stays at 15.
        If Com.TP.ClosedFile.IndexOf(e.FileName) >= 0 Then
            Com.TP.ClosedFile.Remove(e.FileName)
        Else
            If Com.TP.ClosedFile.Count = 15 Then Com.TP.ClosedFile.RemoveAt(0)
        End If
        Com.TP.ClosedFile.Add(e.FileName) '记录已关闭文件以方便再次打开，最多保存15个
        '有关闭图纸的时候启用

        Com.TP.DelDocs(e.FileName)

    End Sub

    Private Sub ChangeShow_MouseDown(ByVal sender As Object, ByVal e As StatusBarMouseDownEventArgs)
        ' Com.TP is Nothing when the current profile was excluded at start, so only the profile
        ' dialog can be offered.
        If Com.TP Is Nothing Then

            Dim PS As New ProFileSet
            PS.ShowDialog()
            Exit Sub
        End If
        ' With HideMenu set, the button shows the About dialog instead of the profile settings.
        If Com.TP.HideMenu Then
            Dim AT As New AboutTab
            AT.ShowDialog()

        Else
            Dim PS As New ProFileSet
            PS.ShowDialog()

        End If
    End Sub

    Private Function CheckLoad(ByVal s As String) As Boolean

        Dim MyProfile As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(HostApplicationServices.Current.UserRegistryProductRootKey + "\Applications\AutoCAD DuoTab.dll", True)
        ' CreateSubKey opens ProFiles or creates it if missing. The excluded profile names are
        ' stored as value data, not value names, so each name is replaced by its data in upper
        ' case.
        MyProfile = MyProfile.CreateSubKey("ProFiles")

        Dim profiles As String() = MyProfile.GetValueNames()

        Dim m As Integer
        For m = 0 To profiles.Length - 1
            profiles(m) = UCase(MyProfile.GetValue(profiles(m)))
        Next
        MyProfile.Close()

        ' The comparison ignores case, e.g. stored data "Default" becomes "DEFAULT" and matches a
        ' CPROFILE of "default", giving False.
        If Array.IndexOf(profiles, UCase(s)) >= 0 Then Return False

        Return True

    End Function

    <CommandMethod("CLIPBOARD", CommandFlags.Redraw)> _
    Public Sub ClipBoard()

        ' The first call creates the palette set and subscribes the two document handlers; later
        ' calls only toggle visibility, so the handlers are attached once.
        If CommonUse.ClipBoardPanel Is Nothing Then

            Dim ClipBoardPanelStr As String() = {"End-All剪贴板", "", "{0F118DBB-9460-44EB-A39C-9CE0B36BF5B0}"}

            CommonUse.ClipBoardPanel = New PaletteSet(ClipBoardPanelStr(0), _
                    ClipBoardPanelStr(1), _
                    New Guid(ClipBoardPanelStr(2)))

            CommonUse.ClipBoardC = New ClipBoardContent
            CommonUse.ClipBoardPanel.Add("End-All", CommonUse.ClipBoardC)
            CommonUse.ClipBoardPanel.MinimumSize = New Size(200, 20)
            AddHandler Application.DocumentManager.DocumentCreated, AddressOf docColDocAct
            AddHandler Application.DocumentManager.DocumentDestroyed, AddressOf docColDocAct2
            CommonUse.ClipBoardPanel.Visible = True

        Else

            CommonUse.ClipBoardPanel.Visible = Not CommonUse.ClipBoardPanel.Visible

        End If
    End Sub

    <CommandMethod("SAVECLP", CommandFlags.Redraw)> _
    Public Sub SaveClp()

        If CommonUse.ClipBoardPanel Is Nothing Then


            Dim ed As Editor = Application.DocumentManager.MdiActiveDocument.Editor

            ' The pickfirst selection is used when one exists; otherwise the user is prompted.
            Dim res As PromptSelectionResult = ed.SelectImplied()

            If res.Status <> PromptStatus.OK Then
                res = ed.GetSelection()
            End If

            ' A cancelled or empty selection creates nothing, so the next SAVECLP prompts again.
            If res.Status = PromptStatus.OK Then


                Dim ClipBoardPanelStr As String() = {"End-All剪贴板", "", "{0F118DBB-9460-44EB-A39C-9CE0B36BF5B0}"}

                CommonUse.ClipBoardPanel = New PaletteSet(ClipBoardPanelStr(0), _
                                ClipBoardPanelStr(1), _
                                New Guid(ClipBoardPanelStr(2)))
                CommonUse.ClipBoardPanel.KeepFocus = False

                CommonUse.ClipBoardC = New ClipBoardContent
                CommonUse.ClipBoardPanel.Add("End-All", CommonUse.ClipBoardC)
                CommonUse.ClipBoardPanel.MinimumSize = New Size(200, 20)
                AddHandler Application.DocumentManager.DocumentCreated, AddressOf docColDocAct
                AddHandler Application.DocumentManager.DocumentDestroyed, AddressOf docColDocAct2
                ' The palette is created hidden here; the CLIPBOARD command shows it later by
                ' toggling visibility.
                CommonUse.ClipBoardPanel.Visible = False

                CommonUse.ClipBoardC.AddSelection(res)

            End If

        Else
            ' Once the palette exists, AddSelection is given Nothing instead of a selection
            ' result.
            CommonUse.ClipBoardC.AddSelection(Nothing)

        End If
    End Sub

    Public Sub docColDocAct(ByVal senderObj As Object, ByVal docColDocActEvtArgs As DocumentCollectionEventArgs)
        ' When the document count is 1 as a drawing is created, the visibility saved by
        ' docColDocAct2 is restored.
        If Application.DocumentManager.Count = 1 Then
            CommonUse.ClipBoardPanel.Visible = CommonUse.PreVi
            CommonUse.PreVi = CommonUse.ClipBoardPanel.Visible
        End If
    End Sub

    Public Sub docColDocAct2(ByVal senderObj As Object, ByVal docColDocActEvtArgs As DocumentDestroyedEventArgs)
        ' When the count reads 1 in the destroyed event, the current visibility is saved in PreVi
        ' and the palette is hidden, to be restored by docColDocAct.
        If Application.DocumentManager.Count = 1 Then
            CommonUse.PreVi = CommonUse.ClipBoardPanel.Visible
            CommonUse.ClipBoardPanel.Visible = False
        End If

    End Sub

    <CommandMethod(":")> _
    Public Sub UDP()
        ' The first use reveals the local message menu, stores the machine code as EGG and opens
        ' the work set dialog with CeButton3 hidden. Later uses prompt for text to broadcast.
        If Not Global.AutoCAD_DuoTab.UDP.EggOn() Then
            Com.TP.ToolStripSeparator6.Visible = True
            Com.TP.LocalMsg.Visible = True
            MsgBox("恭喜你发现彩蛋！到菜单中去看一看多出来什么吧！", MsgBoxStyle.Information, "彩蛋")
            With My.Computer.Registry.CurrentUser.OpenSubKey(HostApplicationServices.Current.UserRegistryProductRootKey + "\Applications\AutoCAD Duotab.dll", True)
                .SetValue("EGG", GetSystemCode.MachineCode)
                .Close()
            End With

            Global.AutoCAD_DuoTab.UDP.UDPSet = New LocalWorkSet
            Global.AutoCAD_DuoTab.UDP.UDPSet.CeButton3.Visible = False
            Global.AutoCAD_DuoTab.UDP.UDPSet.ShowDialog()
        Else

            Dim dwgEditor As Editor = Acad.DocumentManager.MdiActiveDocument.Editor
            Dim res As Autodesk.AutoCAD.EditorInput.PromptResult

            Dim options As New PromptStringOptions("发送内容 或 指令")

            ' Spaces are allowed, so the space bar does not end the input; only Enter does.
            options.AllowSpaces = True

            res = dwgEditor.GetString(options)

            If res.Status = PromptStatus.OK Then

                'send udp message

                Dim resstring = res.StringResult

                Select Case resstring
                    ' Only the exact, case-sensitive text "@LIST" is sent with the Online flag;
                    ' everything else is sent as a Message.
                    Case "@LIST"
                        If Global.AutoCAD_DuoTab.UDP.Send(New Net.IPEndPoint(Net.IPAddress.Broadcast, Global.AutoCAD_DuoTab.UDP.UsePort), New MessageClass(res.StringResult, MessageClass.MsgFlags.Online, Global.AutoCAD_DuoTab.UDP.WorkName).CovertToString()) Then
                            dwgEditor.WriteMessage("等待在线信息反馈√" & vbLf)
                        Else
                            dwgEditor.WriteMessage("指令没有发送成功×" & vbLf)
                        End If

                    Case Else
                        ' Pipe characters are replaced with spaces before the text is wrapped, and
                        ' the message is broadcast on UsePort.
                        If Global.AutoCAD_DuoTab.UDP.Send(New Net.IPEndPoint(Net.IPAddress.Broadcast, Global.AutoCAD_DuoTab.UDP.UsePort), New MessageClass(res.StringResult.Replace("|", " "), MessageClass.MsgFlags.Message, Global.AutoCAD_DuoTab.UDP.WorkName).CovertToString()) Then
                            dwgEditor.WriteMessage("√" & vbLf)
                        Else
                            dwgEditor.WriteMessage("×" & vbLf)
                        End If
                End Select
            End If
        End If

    End Sub
    <CommandMethod("：")> _
    Public Sub UDP2()
        ' The full-width colon typed with a Chinese input method runs the same command.
        UDP()
    End Sub
    ''' <summary>
    ''' Command setsynpoint: sets the current drawing's base point for synchronised scrolling.
    ''' </summary>
    Public Sub setsynpoint()
        Dim Doc As Document = Acad.DocumentManager.MdiActiveDocument
        Dim Res As PromptPointResult = Doc.Editor.GetPoint(vbLf & "指定本图纸的同步滚动基准点: ")
        ' A cancelled pick leaves any earlier base point of this drawing unchanged.
        If Res.Status <> PromptStatus.OK Then Exit Sub
        If Com.TP.SynDocs Is Nothing Then Com.TP.SynDocs = New SynDocs
        ' SynDocs is created on first use and keyed by Document, so setting the point again
        ' overwrites the previous one.
        Com.TP.SynDocs(Doc) = Res.Value
        ' The other drawings align to this one by the new base point
        Com.TP.SynDocs.LastSize = Double.NaN
    End Sub
End Class
