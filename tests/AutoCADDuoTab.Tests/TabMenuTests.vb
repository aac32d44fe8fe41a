Imports AcadStandIn
Imports Autodesk.AutoCAD.ApplicationServices
Imports AutoCAD_DuoTab

''' <summary>The tab menu (Rmenu), opened by a right click on a tab.</summary>
Public Class TabMenuTests
    ''' <summary>
    ''' Gives the tab panel held in Com, which the menu items below belong to.
    ''' </summary>
    Private Shared Function TP() As DocumentsTabPanel
        Return Com.TP
    End Function

    ''' <summary>
    ''' Finds the tab by its drawing's file name through StripTests, so it still works when a remark
    ''' replaces the label.
    ''' </summary>
    Private Shared Function Tab(ByVal name As String) As ToolstripButtonWithCloseButton
        Return StripTests.TabOf(name)
    End Function

    ''' <summary>Right-clicks the tab and clicks the menu item.</summary>
    Private Shared Sub Menu(ByVal name As String, ByVal item As ToolStripItem)
        ' The right click opens Rmenu for this tab and PerformClick runs the item; the menu is
        ' then closed and the queue pumped, so the next step starts from a closed menu.
        StripTests.Click(MouseButtons.Right, Tab(name))
        item.PerformClick()
        TP.Rmenu.Close()
        Pump()
    End Sub

    Private Shared Function Names() As String()
        ' Names come from each tab's FileName, so they stay the file names even when a label shows
        ' a remark.
        Return TP.Tabs().Select(Function(t) IO.Path.GetFileName(t.FileName)).ToArray()
    End Function

    ''' <summary>Sets a tab's remark through its menu item, answering the dialog with the text and 确定; the box must have the focus.</summary>
    Private Shared Sub SetRemark(ByVal name As String, ByVal text As String)
        ' Set inside the callback given to Answer, which receives the dialog's form; the focused
        ' control is read before any text is typed.
        Dim focused As Control = Nothing
        Answer(Function(f)
                   focused = f.ActiveControl
                   ' Takes the first TextBox anywhere in the dialog, since AllControls also
                   ' searches nested containers.
                   AllControls(f).OfType(Of TextBox)().First().Text = text
                   AllControls(f).OfType(Of Button)().First(Function(b) b.Text = "确定").PerformClick()
                   Return True
               End Function)
        Menu(name, TP.SetRemark)
        Assert.IsType(Of TextBox)(focused)
    End Sub

    Private Shared Function AllControls(ByVal c As Control) As IEnumerable(Of Control)
        ' Works depth-first: each control, then all its descendants, so controls inside panels and
        ' group boxes are found too.
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    <Fact>
    Public Sub SaveBacksUpOnEverySaveAndMakeABakNeverOverwrites()
        Run(Sub()
                ' SaveBak 1 makes each save leave a backup.
                Start({"plain.dwg"}, "SaveBak", 1)
                ' Deleting the file first shows that SaveMe really writes the drawing again.
                IO.File.Delete(Sample("plain.dwg"))
                Menu("plain.dwg", TP.SaveMe)
                Assert.True(IO.File.Exists(Sample("plain.dwg")))
                ' One save gives exactly one plain_*.bak.
                Assert.Single(IO.Directory.GetFiles(Sample(""), "plain_*.bak"))
                ' MakeABak adds a second backup instead of overwriting the first, and both hold
                ' the drawing's current contents.
                Menu("plain.dwg", TP.MakeABak)
                Dim baks As String() = IO.Directory.GetFiles(Sample(""), "plain_*.bak")
                Assert.Equal(2, baks.Length)
                Assert.All(baks, Sub(b) Assert.Equal(IO.File.ReadAllText(Sample("plain.dwg")), IO.File.ReadAllText(b)))
            End Sub)
    End Sub

    <Fact>
    Public Sub SaveMeAsGivesTheTabTheNewName()
        Run(Sub()
                Start({"frames.dwg", "plain.dwg"})
                ' The answer fills the file name box, found by its current text plain.dwg, with
                ' the new path and presses Save.
                Answer(Function(f)
                           AllControls(f).OfType(Of ComboBox)().First(Function(b) b.Text = "plain.dwg").Text = Sample("copy.dwg")
                           AllControls(f).OfType(Of Button)().First(Function(b) b.Text = "Save").PerformClick()
                           Return True
                       End Function)
                Menu("plain.dwg", TP.SaveMeAs)
                Pump(300)
                Assert.True(IO.File.Exists(Sample("copy.dwg")))
                ' The tab keeps its place and is relabelled with the new name.
                Assert.Equal({"frames.dwg", "copy.dwg"}, TP.Tabs().Select(Function(t) t.Text))
            End Sub)
    End Sub

    <Fact>
    Public Sub ChosenTabsOfOneFolderAreSavedAndClosedTogether()
        Run(Sub()
                IO.Directory.CreateDirectory(Sample("sub"))
                IO.File.Copy(Sample("plain.dwg"), Sample("sub/x.dwg"))
                Start({"frames.dwg", "plain.dwg", "sub/x.dwg"})
                ' ChooseChain on frames chooses the tabs of its folder, frames and plain, but not
                ' sub/x.
                Menu("frames.dwg", TP.ChooseChain)
                Assert.Equal({True, True, False}, TP.Tabs().Select(Function(t) t.Chosen))
                ' With frames.dwg deleted, its reappearance later shows that it was saved.
                IO.File.Delete(Sample("frames.dwg"))
                ' CloseMeExit on one chosen tab saves and closes every chosen tab together.
                Menu("plain.dwg", TP.CloseMeExit)
                Assert.Equal({"x.dwg"}, Names())
                Assert.True(IO.File.Exists(Sample("frames.dwg")))
                ' A click on a tab ends the choice.
                Menu("x.dwg", TP.ChooseAll)
                ' ChooseAll chose x.dwg; a plain left click on the tab clears Chosen again.
                StripTests.Click(MouseButtons.Left, Tab("x.dwg"))
                Assert.False(Tab("x.dwg").Chosen)
            End Sub)
    End Sub

    <Fact>
    Public Sub CloseOthersSparesTheLockedTabAndDiscardCloses()
        Run(Sub()
                Start({"frames.dwg", "plain.dwg", "polyframes.dwg"})
                ' LockMe toggles the lock, and the same item later unlocks the tab.
                Menu("frames.dwg", TP.LockMe)
                Assert.True(Tab("frames.dwg").Locked)
                ' CloseOthers from plain closes polyframes but spares the locked frames.
                Menu("plain.dwg", TP.CloseOthers)
                Pump()
                Assert.Equal({"frames.dwg", "plain.dwg"}, Names())
                Menu("frames.dwg", TP.LockMe)
                Assert.False(Tab("frames.dwg").Locked)
                ' DisCardMeExit closes plain.dwg.
                Menu("plain.dwg", TP.DisCardMeExit)
                Assert.Equal({"frames.dwg"}, Names())
            End Sub)
    End Sub

    <Fact>
    Public Sub HiddenAndIconOnlyTabsAndTheirUndo()
        Run(Sub()
                Start({"frames.dwg", "plain.dwg"})
                Dim wide As Integer = Tab("plain.dwg").Width
                ' OnlyICON narrows the tab; a second click restores exactly the earlier width.
                Menu("plain.dwg", TP.OnlyICON)
                Assert.True(Tab("plain.dwg").Width < wide)
                Menu("plain.dwg", TP.OnlyICON)
                Assert.Equal(wide, Tab("plain.dwg").Width)
                ' hideMe sets Available to False, and ShowAll makes the tab available again.
                Menu("plain.dwg", TP.hideMe)
                Assert.False(Tab("plain.dwg").Available)
                TP.ShowAll.PerformClick()
                Assert.True(Tab("plain.dwg").Available)
            End Sub)
    End Sub

    <Fact>
    Public Sub ARemarkIsShownAndKeptPerFileWhenSaveRemarkIsOn()
        Run(Sub()
                ' SaveRemark 1 stores each remark under the Remarks key, named by the drawing's
                ' full path, so it outlives the tab.
                Start({"frames.dwg", "plain.dwg"}, "SaveRemark", 1)
                SetRemark("plain.dwg", "总平面图")
                Pump(300)
                Assert.Equal({"frames.dwg", "总平面图"}, TP.Tabs().Select(Function(t) t.Text))
                ' Closing and reopening plain.dwg gives a new tab, whose remark is read back,
                ' while frames.dwg, which has none, keeps its file name.
                CType(Tab("plain.dwg").Tag.doc, Document).CloseAndDiscard()
                Host.Queue(Sample("plain.dwg"))
                Host.Command("OPEN")
                Pump()
                Assert.Equal("总平面图", Tab("plain.dwg").Text)
                Assert.Equal("frames.dwg", Tab("frames.dwg").Text)
                ' Cancel keeps the remark; an emptied one is cleared.
                Answer(Function(f) False)
                ' The answer returns False, which cancels, so both the label and the stored value
                ' stay as they were.
                Menu("plain.dwg", TP.SetRemark)
                Pump(300)
                Assert.Equal("总平面图", Tab("plain.dwg").Text)
                Assert.Equal("总平面图", AppKey().OpenSubKey("Remarks").GetValue(Sample("plain.dwg")))
                ' Empty text puts the file name back as the label and removes the registry value.
                SetRemark("plain.dwg", "")
                Pump(300)
                Assert.Equal("plain.dwg", Tab("plain.dwg").Text)
                Assert.Null(AppKey().OpenSubKey("Remarks").GetValue(Sample("plain.dwg")))
            End Sub)
    End Sub

    <Fact>
    Public Sub CopyFavouritesRelatedFilesAndSendTo()
        Run(Sub()
                Start({"frames.dwg", "plain.dwg"})
                ' CopyToSys puts the drawing's path on the clipboard as a file drop list.
                Menu("plain.dwg", TP.CopyToSys)
                Assert.Equal({Sample("plain.dwg")}, Clipboard.GetFileDropList().Cast(Of String)())
                ' PasteToSTicks adds the path to Com.WGS.Files.
                Menu("plain.dwg", TP.PasteToSTicks)
                Assert.Contains(Sample("plain.dwg"), Com.WGS.Files)
                ' Related files: the other drawings of the folder; a click opens one.
                StripTests.Click(MouseButtons.Right, Tab("plain.dwg"))
                ' MoreDwgs lists the other drawings in the folder: plain itself is left out, while
                ' frames appears even though it is already open.
                Assert.Equal({"frames.dwg", "polyframes.dwg"}, TP.MoreDwgs.DropDownItems.Cast(Of ToolStripItem)().Select(Function(i) i.Text).OrderBy(Function(s) s))
                ' Clicking polyframes.dwg opens it, which gives the third tab seen once the menu
                ' is closed.
                TP.MoreDwgs.DropDownItems.Cast(Of ToolStripItem)().First(Function(i) i.Text = "polyframes.dwg").PerformClick()
                ' No removable drive here: the disabled Nothins item shows.
                Assert.True(TP.Nothins.Available)
                TP.Rmenu.Close()
                Pump()
                Assert.Equal({"frames.dwg", "plain.dwg", "polyframes.dwg"}, Names())
            End Sub)
    End Sub

    <Fact>
    Public Sub OpenInNewProcessSavesFirstAndStartsTheChosenAutoCAD()
        Run(Sub()
                ' SaveOrNotInNewProcess 1 saves the drawing before handing it to the other
                ' program.
                Start({"frames.dwg", "plain.dwg"}, "SaveOrNotInNewProcess", 1)
                ' Another AutoCAD registered as AutoCAD registers itself; its acad.exe records what it was given.
                Dim cad As String = Sample("OtherCAD")
                IO.Directory.CreateDirectory(cad)
                ' This acad.exe is a shell script that writes its first argument to opened.txt, so
                ' the test can see which path the new process was given.
                IO.File.WriteAllText(IO.Path.Combine(cad, "acad.exe"), "#!/bin/sh" & vbLf & "echo ""$1"" > """ & cad & "/opened.txt""" & vbLf)
                Process.Start("chmod", "+x """ & IO.Path.Combine(cad, "acad.exe") & """").WaitForExit()
                ' The AcadLocation and ProductName values are what the test relies on; ProductName
                ' becomes the text of the menu item.
                Using k = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Autodesk\AutoCAD\R99.0\ACAD-9999:409")
                    k.SetValue("AcadLocation", cad)
                    k.SetValue("ProductName", "Other CAD")
                End Using
                Try
                    ' Deleting the file first makes the save before the handover visible.
                    IO.File.Delete(Sample("plain.dwg"))
                    StripTests.Click(MouseButtons.Right, Tab("plain.dwg"))
                    Dim item As ToolStripItem = TP.OpenInNewProcess.DropDownItems.Cast(Of ToolStripItem)().First(Function(i) i.Text = "Other CAD")
                    ' CADsList also holds the acad.exe that lies next to the host's assembly.
                    Assert.Contains(TP.CADsList, Function(c) c.Exe = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(Host).Assembly.Location), "acad.exe"))
                    item.PerformClick()
                    TP.Rmenu.Close()
                    Assert.True(IO.File.Exists(Sample("plain.dwg")))
                    ' The new process runs on its own, so the loop pumps for up to five seconds
                    ' until opened.txt appears.
                    Dim until As Date = Now.AddSeconds(5)
                    Do Until IO.File.Exists(IO.Path.Combine(cad, "opened.txt")) OrElse Now > until
                        Pump()
                    Loop
                    Assert.Equal(Sample("plain.dwg"), IO.File.ReadAllText(IO.Path.Combine(cad, "opened.txt")).Trim())
                Finally
                    ' Finally removes the whole R99.0 tree so the registered program does not
                    ' reach other tests; False means a missing key raises no error.
                    Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\Autodesk\AutoCAD\R99.0", False)
                End Try
            End Sub)
    End Sub
End Class
