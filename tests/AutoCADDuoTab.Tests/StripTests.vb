Imports System.Reflection
Imports AcadStandIn
Imports Autodesk.AutoCAD.ApplicationServices
Imports AutoCAD_DuoTab

''' <summary>The strip at start, drawing events and using the strip.</summary>
Public Class StripTests
    ''' <summary>
    ''' Gives the tab panel held in Com; every helper below reads the strip through it, so they see
    ''' the panel of the most recent start.
    ''' </summary>
    Private Shared Function TP() As DocumentsTabPanel
        Return Com.TP
    End Function

    ''' <summary>
    ''' Returns the tabs in strip order, which Labels and TabOf rely on when they compare against
    ''' ordered arrays.
    ''' </summary>
    Private Shared Function Tabs() As ToolstripButtonWithCloseButton()
        Return TP.Tabs()
    End Function

    Private Shared Function Labels() As String()
        Return Tabs().Select(Function(t) t.Text).ToArray()
    End Function

    ''' <summary>
    ''' Finds a tab by the file name of its drawing, not by its label, so it still works when labels
    ''' are shortened, remarked or lose the extension; First throws when no tab matches, which fails
    ''' the test.
    ''' </summary>
    Friend Shared Function TabOf(ByVal name As String) As ToolstripButtonWithCloseButton
        Return Tabs().First(Function(t) IO.Path.GetFileName(t.Tag.doc.Name) = name)
    End Function

    ''' <summary>
    ''' Queues the path as the answer to OPEN and pumps so the add-in's document events run, then
    ''' returns the active document, which is the one just opened.
    ''' </summary>
    Private Shared Function Open(ByVal path As String) As Document
        Host.Queue(path)
        Host.Command("OPEN")
        Pump()
        Return Application.DocumentManager.MdiActiveDocument
    End Function

    ''' <summary>A mouse event on the strip at a point of a tab, through the ToolStrip's own handling.</summary>
    Friend Shared Sub Mouse(ByVal kind As String, ByVal button As MouseButtons, ByVal tab As ToolStripItem, Optional ByVal x As Integer = 10)
        ' The point is 10 pixels down into the tab; a negative x counts from the right edge, e.g.
        ' Width 80 and x -10 gives Bounds.X + 70, where the close button sits.
        Dim p As New Point(tab.Bounds.X + If(x < 0, tab.Width + x, x), tab.Bounds.Y + 10)
        ' OnMouseMove, OnMouseDown and OnMouseUp are protected on Control, so reflection calls
        ' them on DocsPanels and the ToolStrip does its own hit-testing; Move carries a click
        ' count of 0, Down and Up carry 1.
        GetType(Control).GetMethod("OnMouse" & kind, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(TP.DocsPanels, {New MouseEventArgs(button, If(kind = "Move", 0, 1), p.X, p.Y, 0)})
    End Sub

    ''' <summary>
    ''' Move comes first so the strip knows the hovered tab, then Down and Up land at the same
    ''' point, then Pump lets the work the click queues finish.
    ''' </summary>
    Friend Shared Sub Click(ByVal button As MouseButtons, ByVal tab As ToolStripItem, Optional ByVal x As Integer = 10)
        Mouse("Move", MouseButtons.None, tab, x)
        Mouse("Down", button, tab, x)
        Mouse("Up", button, tab, x)
        Pump()
    End Sub

    <Fact>
    Public Sub StartWritesTheRegistryAddsThePaneAndATabPerDrawingWithTheActiveOneMarked()
        ' Start leaves the last drawing active and writes the registry values checked here, with
        ' one CrashDeal value per open drawing.
        Run(Sub()
                Start({"frames.dwg", "plain.dwg"})
                Using k = AppKey()
                    Assert.Equal(1, k.GetValue("MANAGED"))
                    Assert.Equal(14, k.GetValue("LOADCTRLS"))
                    Assert.EndsWith("AutoCAD DuoTab for 2013.dll", CStr(k.GetValue("LOADER")))
                    Assert.Equal("0,0,0,50", k.GetValue("Theme"))
                    ' The value names are full paths; sorting them makes the check independent of
                    ' the order the registry returns them in.
                    Assert.Equal({Sample("frames.dwg"), Sample("plain.dwg")}, k.OpenSubKey("CrashDeal").GetValueNames().OrderBy(Function(n) n))
                End Using
                Assert.Contains(Application.StatusBar.Panes, Function(p) p.Text = "DuoTab" AndAlso p.Icon IsNot Nothing)
                Assert.Equal({"frames.dwg", "plain.dwg"}, Labels())
                ' Only plain.dwg, opened last, carries the active marker.
                Assert.Equal({False, True}, Tabs().Select(Function(t) t.ActiveDoc))
                ' Nothing has been closed yet, so the closed-file list starts empty.
                Assert.Empty(TP.ClosedFile)
            End Sub)
    End Sub

    <Fact>
    Public Sub TheDocTabPanelCommandShowsEachDrawingsName()
        Run(Sub()
                Start({"frames.dwg", "plain.dwg"})
                Host.Command("DocTabPanel")
                Pump()
                ' Each dialog text carries a drawing name after its first ': '; only the part
                ' after it is compared, so the text before it does not matter.
                Assert.Equal({Sample("frames.dwg"), Sample("plain.dwg")}, Dialogs.Select(Function(d) d.Substring(d.IndexOf(": ") + 2)))
            End Sub)
    End Sub

    <Fact>
    Public Sub OpeningActivatingAndClosingKeepTheTabsAndTheCrashRecordInStep()
        Run(Sub()
                Start({"frames.dwg", "plain.dwg"})
                ' A third drawing gets a tab appended at the end and becomes the active one.
                Dim third As Document = Open(Sample("polyframes.dwg"))
                Assert.Equal({"frames.dwg", "plain.dwg", "polyframes.dwg"}, Labels())
                Assert.True(TabOf("polyframes.dwg").ActiveDoc)
                ' Setting the active document directly, with no click, must still move the
                ' ActiveDoc marker to the right tab.
                Application.DocumentManager.MdiActiveDocument = TabOf("frames.dwg").Tag.doc
                Assert.Equal({True, False, False}, Tabs().Select(Function(t) t.ActiveDoc))
                ' Closing removes the tab, appends the path to ClosedFile and drops it from
                ' CrashDeal, so the crash record lists only drawings still open.
                third.CloseAndDiscard()
                Assert.Equal({"frames.dwg", "plain.dwg"}, Labels())
                Assert.Equal({Sample("polyframes.dwg")}, TP.ClosedFile)
                Using k = AppKey().OpenSubKey("CrashDeal")
                    Assert.DoesNotContain(Sample("polyframes.dwg"), k.GetValueNames())
                End Using
                ' A new drawing gets a tab; saving it under a name renames the tab and records it.
                Application.DocumentManager.Add("")
                ' Add with an empty template gives an unnamed drawing; QSAVE then takes the queued
                ' path as its file name.
                Pump()
                Host.Queue(Sample("named.dwg"))
                Host.Command("QSAVE")
                Pump()
                ' The new drawing's tab stays at the end but now shows the saved name.
                Assert.Equal({"frames.dwg", "plain.dwg", "named.dwg"}, Labels())
                Using k = AppKey().OpenSubKey("CrashDeal")
                    Assert.Contains(Sample("named.dwg"), k.GetValueNames())
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub TheClosedFileListKeepsFifteenAndMovesAReclosedFileToTheEnd()
        Run(Sub()
                Start({"plain.dwg"})
                ' Sixteen copies, each opened and closed once, push sixteen paths into a list
                ' capped at fifteen, so c1, the oldest, drops out and c2 comes first.
                For i As Integer = 1 To 16
                    IO.File.Copy(Sample("plain.dwg"), Sample("c" & i & ".dwg"))
                    Open(Sample("c" & i & ".dwg")).CloseAndDiscard()
                Next
                Assert.Equal(15, TP.ClosedFile.Count)
                Assert.Equal(Sample("c2.dwg"), TP.ClosedFile(0))
                ' Closing c2 a second time adds no duplicate: it moves to the end, the count stays
                ' 15, and c3 becomes the oldest entry.
                Open(Sample("c2.dwg")).CloseAndDiscard()
                Assert.Equal(15, TP.ClosedFile.Count)
                Assert.Equal(Sample("c2.dwg"), TP.ClosedFile.Last())
                Assert.Equal(Sample("c3.dwg"), TP.ClosedFile(0))
            End Sub)
    End Sub

    <Fact>
    Public Sub TheDrawingsLeftInCrashDealAreReadAtStartThenReplacedByThoseOpen()
        Run(Sub()
                ' StartBare opens the drawing without loading the add-in, so a stale CrashDeal
                ' entry can be planted before NETLOAD reads it.
                StartBare("plain.dwg")
                Using k = AppKey().CreateSubKey("CrashDeal")
                    k.SetValue("C:\old\a.dwg", "C:\old\a.dwg")
                End Using
                Host.Queue(AddInPath())
                Host.Command("NETLOAD")
                Pump()
                ' The entry found at load is kept in CrashFileList...
                Assert.Equal({"C:\old\a.dwg"}, TP.CrashFileList)
                Using k = AppKey().OpenSubKey("CrashDeal")
                    ' ...while the registry now lists only the drawing open at load.
                    Assert.Equal({Sample("plain.dwg")}, k.GetValueNames())
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub ATabClickActivatesTheCloseButtonAndMiddleClickCloseDraggingMoves()
        Run(Sub()
                ' MidClose 1 turns on middle-click closing for this start.
                Start({"frames.dwg", "plain.dwg", "polyframes.dwg"}, "MidClose", 1)
                Click(MouseButtons.Left, TabOf("frames.dwg"))
                Assert.Equal("frames.dwg", IO.Path.GetFileName(Application.DocumentManager.MdiActiveDocument.Name))
                ' Drag frames onto polyframes: it takes polyframes' place.
                Mouse("Down", MouseButtons.Left, TabOf("frames.dwg"))
                ' Moving with the left button held onto another tab and releasing there is a drag:
                ' frames takes polyframes' slot, which shifts plain and polyframes one place left.
                Mouse("Move", MouseButtons.Left, TabOf("polyframes.dwg"))
                Mouse("Up", MouseButtons.Left, TabOf("polyframes.dwg"))
                Assert.Equal({"plain.dwg", "polyframes.dwg", "frames.dwg"}, Labels())
                ' The close button (at the right end of the hovered tab) closes the drawing.
                Click(MouseButtons.Left, TabOf("frames.dwg"), -10)
                Assert.Equal({"plain.dwg", "polyframes.dwg"}, Labels())
                ' The drawing itself is closed, not only its tab.
                Assert.Equal(2, Application.DocumentManager.Count)
                ' Middle click closes, but not a locked tab, nor any without MidClose.
                Click(MouseButtons.Middle, TabOf("polyframes.dwg"))
                TabOf("plain.dwg").Locked = True
                ' A locked tab ignores the middle click.
                Click(MouseButtons.Middle, TabOf("plain.dwg"))
                TabOf("plain.dwg").Locked = False
                TP.MidClose = False
                ' With MidClose off the middle click does nothing either, so plain.dwg is the only
                ' tab left.
                Click(MouseButtons.Middle, TabOf("plain.dwg"))
                Assert.Equal({"plain.dwg"}, Labels())
            End Sub)
    End Sub

    <Fact>
    Public Sub WithFileGroupingANewTabGoesAfterTheTabsOfItsFolder()
        Run(Sub()
                Start({"frames.dwg", "plain.dwg"}, "ShowDataChange", 1)
                Dim other As String = Sample("sub")
                IO.Directory.CreateDirectory(other)
                IO.File.Copy(Sample("plain.dwg"), IO.Path.Combine(other, "x.dwg"))
                ' x.dwg is opened before polyframes.dwg yet ends up after it, because a new tab
                ' goes after the last tab of its own folder and sub is a different folder from the
                ' other three.
                Open(IO.Path.Combine(other, "x.dwg"))
                Open(Sample("polyframes.dwg"))
                Assert.Equal({"frames.dwg", "plain.dwg", "polyframes.dwg", "x.dwg"}, Labels())
            End Sub)
    End Sub

    <Fact>
    Public Sub LabelsAndTipsFollowTheSettingsAtOnce()
        Run(Sub()
                Dim longName As String = "a drawing with a rather long file name.dwg"
                ' With SHOWVER on, Ver reads 2013 for the sample drawing; with PathTips 2 the
                ' short-named tab starts with an empty tooltip.
                Start({"plain.dwg"}, "SHOWICON", 1, "SHOWVER", 1, "PathTips", 2)
                IO.File.Copy(Sample("plain.dwg"), Sample(longName))
                Open(Sample(longName))
                Assert.Equal("2013", TabOf("plain.dwg").Ver)
                Assert.Equal("", TabOf("plain.dwg").ToolTipText)
                ' Fields set as AboutTab sets them show on the strip without anything else.
                TP.HideExtension = True
                TP.ShortLab = True
                TP.ShortLabLength = True
                ' ShortLabLength with MaxLabLength 120 cuts long labels to at most 120 pixels,
                ' ending in an ellipsis, as measured below.
                TP.MaxLabLength = 120
                TP.PathTips = PathTipsEnum.FileNameAuto
                ' Nothing calls the panel after the fields change, so this wait is what lets the
                ' new settings reach the labels.
                Pump(500)
                Assert.Equal("plain", TabOf("plain.dwg").Text)
                Dim t As ToolstripButtonWithCloseButton = TabOf(longName)
                Assert.EndsWith("…", t.Text)
                ' The width is measured with the tab's own font, so the 120-pixel limit is checked
                ' the way the label is drawn.
                Assert.True(TextRenderer.MeasureText(t.Text, t.Font).Width <= 120)
                ' With FileNameAuto the shortened tab gets its whole file name as the tooltip.
                Assert.Equal(longName, t.ToolTipText)
                TP.PathTips = PathTipsEnum.FullPath
                TP.HideMenu = True
                Pump(500)
                ' With FullPath the tooltip becomes the full path instead.
                Assert.Equal(Sample("plain.dwg"), TabOf("plain.dwg").ToolTipText)
                ' HideMenu hides MenuBa.
                Assert.False(TP.MenuBa.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub TheStripScrollsToTheFirstLastAndCurrentTab()
        Run(Sub()
                Start({"plain.dwg"})
                ' Seven long-named drawings make the row of tabs wider than the visible panel.
                For i As Integer = 1 To 7
                    IO.File.Copy(Sample("plain.dwg"), Sample("drawing number " & i & ".dwg"))
                    Open(Sample("drawing number " & i & ".dwg"))
                Next
                Pump(400)
                ' Panel2 holds the tabs and slides inside Panel1, so its Left runs from 0 down to
                ' minLeft; e.g. Panel1 600 wide and Panel2 900 wide gives minLeft -300.
                Dim minLeft As Integer = TP.Panel1.Width - TP.Panel2.Width
                Assert.True(minLeft < 0)
                ' The last opened is active and was scrolled into view.
                Assert.Equal(TP.Panel1.Width, TabOf("drawing number 7.dwg").Bounds.Right + TP.Panel2.Left)
                TP.Panel2Scroll2Zero()
                Pump(400)
                Assert.Equal(0, TP.Panel2.Left)
                TP.Panel2Scroll2Last()
                Pump(400)
                Assert.Equal(minLeft, TP.Panel2.Left)
                Application.DocumentManager.MdiActiveDocument = TabOf("drawing number 1.dwg").Tag.doc
                Pump(400)
                ' Activating the first drawing scrolls Panel2 so that tab's left edge sits at
                ' Panel1's left edge.
                Assert.Equal(-TabOf("drawing number 1.dwg").Bounds.Left, TP.Panel2.Left)
                ' Long labels shortened without a maximum width: all tabs fit, icon and version included.
                TP.ShortLab = True : TP.IsShowFileIcon = True : TP.ShowVer = True
                Pump(500)
                ' Short labels make Panel2 no wider than Panel1, so no scrolling is needed even
                ' with icons and versions shown.
                Assert.InRange(TP.Panel2.Width, 0, TP.Panel1.Width)
            End Sub)
    End Sub

    <Fact>
    Public Sub WithOneHideTheStripShowsOnlyWithTwoDrawings()
        Run(Sub()
                ' ONEHIDE 1 with a single drawing keeps DTP hidden.
                Start({"plain.dwg"}, "ONEHIDE", 1)
                Assert.False(Com.DTP.Visible)
                Dim d As Document = Open(Sample("frames.dwg"))
                Assert.True(Com.DTP.Visible)
                ' Shown on the screen, not only set visible: the captured strip is more than one blank colour.
                Host.MainForm.Location = Point.Empty
                Pump(300)
                ' Only the part of the panel that lies on the primary screen is captured; moving
                ' the main form to 0,0 puts the panel there.
                Dim r As Rectangle = Rectangle.Intersect(TP.RectangleToScreen(TP.ClientRectangle), Screen.PrimaryScreen.Bounds)
                Dim colours As New HashSet(Of Integer)
                Using shot As New Bitmap(r.Width, r.Height)
                    Using g As Graphics = Graphics.FromImage(shot)
                        g.CopyFromScreen(r.Location, Point.Empty, r.Size)
                    End Using
                    ' Every fourth pixel along the middle row is sampled; an unpainted strip would
                    ' give a single colour, while drawn tabs give several.
                    For x As Integer = 0 To r.Width - 1 Step 4
                        colours.Add(shot.GetPixel(x, r.Height \ 2).ToArgb())
                    Next
                End Using
                Assert.True(colours.Count > 1)
                ' Going back to one drawing hides the strip again.
                d.CloseAndDiscard()
                Assert.False(Com.DTP.Visible)
            End Sub)
    End Sub
End Class
