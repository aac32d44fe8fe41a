Imports AcadStandIn
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Geometry
Imports AutoCAD_DuoTab

''' <summary>The main menu, the favourites, the files of an abnormal exit and synchronised views.</summary>
Public Class MainMenuTests
    ''' <summary>
    ''' Matches an open drawing by file name only; First throws when none matches, so a missing
    ''' drawing fails the test at the lookup.
    ''' </summary>
    Private Shared Function Doc(ByVal name As String) As Document
        Return Application.DocumentManager.Cast(Of Document)().First(Function(d) IO.Path.GetFileName(d.Name) = name)
    End Function

    ''' <summary>
    ''' Names come in DocumentManager order, and the tests compare them as arrays, so the order in
    ''' which drawings were opened matters.
    ''' </summary>
    Private Shared Function OpenNames() As String()
        Return Application.DocumentManager.Cast(Of Document)().Select(Function(d) IO.Path.GetFileName(d.Name)).ToArray()
    End Function

    ''' <summary>The centre of the drawing's view, rounded (views are fitted to the window in floating point).</summary>
    Private Shared Function CenterOf(ByVal name As String) As Point2d
        ' Rounding to 9 decimals lets Assert.Equal compare whole Point2d values exactly despite
        ' floating-point fitting.
        Dim c As Point2d = Doc(name).Editor.GetCurrentView().CenterPoint
        Return New Point2d(Math.Round(c.X, 9), Math.Round(c.Y, 9))
    End Function

    <Fact>
    Public Sub SaveAllSavesEveryDrawingAndCloseNotSaveSparesTheLockedTab()
        Run(Sub()
                Dim files As String() = {"frames.dwg", "plain.dwg", "polyframes.dwg"}
                Start(files)
                ' Assert.Same checks that the menu's drop-down is exactly the MainMenuS instance.
                Assert.Same(Com.TP.MainMenuS, Com.TP.MainMenu.DropDown)
                ' Deleting each file first makes the Exists check prove that SaveAll wrote every
                ' drawing again.
                For Each f As String In files
                    IO.File.Delete(Sample(f))
                Next
                Com.TP.SaveAll.PerformClick()
                Assert.True(files.All(Function(f) IO.File.Exists(Sample(f))))
                ' The tab whose Tag holds plain.dwg's document is locked, so CloseNotSave closes
                ' the other two and leaves one drawing and one tab.
                Com.TP.DocsPanels.Items.OfType(Of ToolstripButtonWithCloseButton)().First(Function(t) t.Tag.doc Is Doc("plain.dwg")).Locked = True
                Com.TP.CloseNotSave.PerformClick()
                Pump()
                Assert.Equal({"plain.dwg"}, OpenNames())
                Assert.Equal(1, Com.TP.DocsPanels.Items.Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub AnUnnamedDrawingNotGivenANameIsKeptOpenAndStopsTheSavingExit()
        Run(Sub()
                Start({"plain.dwg"})
                ' An empty name creates a new unnamed drawing, listed as Drawing1.dwg.
                Application.DocumentManager.Add("")
                Pump()
                ' The unnamed drawing gets no name, so the saving exit is stopped and both
                ' drawings stay open.
                Com.TP.SaveAllThenExit.PerformClick()
                Assert.Equal(2, Application.DocumentManager.Count)
                ' SaveAndCloseAll closes plain.dwg but keeps the unnamed drawing open.
                Com.TP.SaveAndCloseAll.PerformClick()
                Assert.Equal({"Drawing1.dwg"}, OpenNames())
                ' Exiting without saving closes every drawing, including the unnamed one, and
                ' disposes the main window.
                Com.TP.NoSaveThenExit.PerformClick()
                Assert.Equal(0, Application.DocumentManager.Count)
                Assert.True(Host.MainForm.IsDisposed)
            End Sub)
    End Sub

    <Fact>
    Public Sub TheDrawingsLeftOpenByAnAbnormalExitAreListedAndReopened()
        Run(Sub()
                Start({"plain.dwg"})
                ' False opens frames.dwg for writing, so both plain.dwg and frames.dwg are open
                ' when the start is repeated below.
                Application.DocumentManager.Open(Sample("frames.dwg"), False)
                ' The stand-in is started again without quitting, as after a crash.
                Host.Start({"/ld", AddInPath(), Sample("polyframes.dwg")})
                Pump()
                ' Opening the drop-down refreshes the list of files left open, which enables
                ' Crashdeal.
                Com.TP.MainMenu.ShowDropDown()
                Pump()
                Assert.True(Com.TP.Crashdeal.Enabled)
                ' Mono's registry lists values in no fixed order.
                Assert.Equal({Sample("frames.dwg"), Sample("plain.dwg")}, Com.TP.CrashFiles.Items.Cast(Of ToolStripItem)().Skip(2).Select(Function(i) i.Text).OrderBy(Function(t) t))
                ' Clicking one entry reopens only that file, appended after polyframes.dwg.
                Com.TP.CrashFiles.Items.Cast(Of ToolStripItem)().First(Function(i) i.Text = Sample("frames.dwg")).PerformClick()
                Assert.Equal({"polyframes.dwg", "frames.dwg"}, OpenNames())
                ' OpenAllCrashfiles opens only the remaining entry, plain.dwg; frames.dwg, already
                ' open, is not opened twice.
                Com.TP.OpenAllCrashfiles.PerformClick()
                Assert.Equal({"polyframes.dwg", "frames.dwg", "plain.dwg"}, OpenNames())
                ' Hiding and showing the drop-down again refreshes it; with no listed file left,
                ' Crashdeal is disabled.
                Com.TP.MainMenu.HideDropDown()
                Com.TP.MainMenu.ShowDropDown()
                Pump()
                Assert.False(Com.TP.Crashdeal.Enabled)
                Com.TP.MainMenu.HideDropDown()
            End Sub)
    End Sub

    <Fact>
    Public Sub OtherDrawingsFollowTheActiveViewEachOffsetByItsBasePoint()
        Run(Sub()
                Start({"frames.dwg", "plain.dwg"})
                Com.TP.SynViewButton.PerformClick()
                Assert.True(Com.TP.PareToStyle.Available AndAlso Com.TP.SetSynPoint.Available)
                Pump(300)
                ' The queued "10,20" answers the point prompt that CustomSynPoint raises, becoming
                ' plain.dwg's base point in SynDocs.
                Host.Queue("10,20")
                Com.TP.CustomSynPoint.PerformClick()
                Pump(300)
                Assert.Equal(New Point3d(10, 20, 0), Com.TP.SynDocs(Doc("plain.dwg")))
                ' Realigned at once on the new base point.
                Assert.Equal(New Point2d(CenterOf("plain.dwg").X - 10, CenterOf("plain.dwg").Y - 20), CenterOf("frames.dwg"))
                ' Worked example: the window from 0,0 to 40,30 centres the active view at (20,15),
                ' and frames.dwg follows at (20−10, 15−20) = (10,−5).
                Application.AcadApplication.ZoomWindow(New Double() {0, 0, 0}, New Double() {40, 30, 0})
                Pump(300)
                Assert.Equal(New Point2d(20 - 10, 15 - 20), CenterOf("frames.dwg"))
                ' Zoomed alike: the same view height (the windows have the same size).
                Assert.Equal(CDbl(Application.GetSystemVariable("VIEWSIZE")), Doc("frames.dwg").Editor.GetCurrentView().Height, 9)
                ' PareToV issues the arrange command with the _V option, which the history echoes.
                Com.TP.PareToV.PerformClick()
                Pump()
                Assert.Contains("Arrange icons]: _V", Host.History)
                Com.TP.SynViewButton.PerformClick()
            End Sub)
    End Sub

    <Fact>
    Public Sub TheDrawingSwitchedToLeadsAndTheOriginBaseRealignsAtOnce()
        Run(Sub()
                Start({"frames.dwg", "plain.dwg"})
                Com.TP.SynViewButton.PerformClick()
                Host.Queue("10,20")
                Host.Command("setsynpoint")
                ' Capturing plain.dwg's centre before the switch lets the test prove that making
                ' frames.dwg active does not move the other view.
                Dim before As Point2d = CenterOf("plain.dwg")
                Application.DocumentManager.MdiActiveDocument = Doc("frames.dwg")
                Pump(300)
                Assert.Equal(before, CenterOf("plain.dwg"))
                ' Worked example: frames.dwg now leads, with its centre at (120,115); plain.dwg,
                ' whose base point is (10,20), follows at (130,135).
                Application.AcadApplication.ZoomWindow(New Double() {100, 100, 0}, New Double() {140, 130, 0})
                Pump(300)
                Assert.Equal(New Point2d(130, 135), CenterOf("plain.dwg"))
                ' SameSynPoint gives both drawings the same base, so plain.dwg realigns at once to
                ' frames.dwg's centre (120,115).
                Com.TP.SameSynPoint.PerformClick()
                Pump(300)
                Assert.Equal(New Point2d(120, 115), CenterOf("plain.dwg"))
                ' With synchronised view switched off, ZoomExtents in frames.dwg leaves plain.dwg
                ' where it was.
                Com.TP.SynViewButton.PerformClick()
                Application.AcadApplication.ZoomExtents()
                Pump(300)
                Assert.Equal(New Point2d(120, 115), CenterOf("plain.dwg"))
            End Sub)
    End Sub

    <Fact>
    Public Sub FavouritesAreKeptInOrderOpenedAndRemoved()
        Run(Sub()
                Start({"plain.dwg"})
                ' Eleven paths: frames.dwg, then f1.dwg to f10.dwg.
                Dim files As New List(Of String) From {Sample("frames.dwg")}
                files.AddRange(Enumerable.Range(1, 10).Select(Function(i) Sample("f" & i & ".dwg")))
                ' Each path is added twice, but Files equals the list once and in order, so a
                ' repeated path is neither stored twice nor moved.
                For Each f As String In files.Concat(files)
                    Com.WGS.Add(f)
                Next
                Assert.Equal(files, New FavGroup().Files)
                Com.TP.WorkGroup.PerformClick()
                ' The first favourite item opens frames.dwg and makes it the active drawing.
                Com.TP.FavMenu.Items(0).PerformClick()
                Pump()
                Assert.Equal(Sample("frames.dwg"), Application.DocumentManager.MdiActiveDocument.Name)
                ' The first entry under the last menu item removes the first favourite, as the
                ' Skip(1) check shows.
                CType(Com.TP.FavMenu.Items.Cast(Of ToolStripItem)().Last(), ToolStripMenuItem).DropDownItems(0).PerformClick()
                Com.TP.FavMenu.Close()
                Assert.Equal(files.Skip(1), New FavGroup().Files)
            End Sub)
    End Sub

    <Fact>
    Public Sub TheToolItemsOpenTheirFormsAndCommands()
        Run(Sub()
                Start({"plain.dwg"})
                ' The static panel is cleared first, so NotNull proves that the click created it.
                CommonUse.ClipBoardPanel = Nothing
                Com.TP.ClipB.PerformClick()
                Pump()
                Assert.NotNull(CommonUse.ClipBoardPanel)
                Dialogs.Clear() ' the palette's clipboard listener is user32 (Windows only)
                ' PlotForm is cleared first; the second click reuses the same form and leaves it
                ' visible.
                CoplotClass.PlotForm = Nothing
                Com.TP.CoPlotButton.PerformClick()
                Dim plot As CoPlotForm = CoplotClass.PlotForm
                Com.TP.CoPlotButton.PerformClick()
                Assert.Same(plot, CoplotClass.PlotForm)
                Assert.True(plot.Visible)
                Com.TP.Settings.PerformClick()
                Com.TP.MouseGesture.PerformClick()
                Com.TP.LocalMsg.PerformClick()
                ' The three clicks raise their dialogs in order: the about box from Settings, then
                ' the gesture form, then the workgroup settings.
                Assert.Equal({"关于 DuoTab", "鼠标手势", "工作组通信设置"}, Dialogs)
            End Sub)
    End Sub
End Class
