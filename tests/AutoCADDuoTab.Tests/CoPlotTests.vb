Imports AcadStandIn
Imports AutoCAD_DuoTab
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

''' <summary>Batch plot — CoPlotForm with CoplotClass and CustomSort, plotting in the stand-in.</summary>
Public Class CoPlotTests
    ''' <summary>
    ''' This is the paper name the PDF printer offers for A3, 420 x 297 mm.
    ''' </summary>
    Private Const A3 As String = "ISO_full_bleed_A3_(420.00_x_297.00_MM)"

    ''' <summary>
    ''' Opens the form as the program does, on the drawing given, with the CoPlot settings given (over: PDF
    ''' printer, A3, acad.ctb, every drawing of the folder listed, plots beside the drawings).
    ''' </summary>
    Private Function OpenForm(ByVal drawing As String, ByVal ParamArray settings() As Object) As CoPlotForm
        Start({drawing})
        Using k = AppKey().CreateSubKey("CoPlot")
            ' The defaults come first and the caller's pairs are appended after them. A pair that
            ' repeats a name, such as Printer, is written later and so replaces the default.
            Dim all As Object() = {"Printer", "DWG To PDF.pc3", "Paper", A3, "Style", "acad.ctb", "AutoAddFolder", True}
            all = all.Concat(settings).ToArray()
            ' The list is read as name/value pairs in steps of 2, so a trailing name without a
            ' value is never written.
            For i As Integer = 0 To all.Length - 2 Step 2
                k.SetValue(CStr(all(i)), all(i + 1))
            Next
        End Using
        ' The form is stored in CoplotClass.PlotForm before it is shown; closing it clears the
        ' field again (see 617).
        CoplotClass.PlotForm = New CoPlotForm
        CoplotClass.PlotForm.Show()
        Pump()
        Return CoplotClass.PlotForm
    End Function

    Private Function Status(ByVal f As CoPlotForm, ByVal drawing As String) As String
        ' In FileList, subitem 2 holds the drawing's file name and subitem 1 its status text.
        Return f.FileList.Items.Cast(Of ListViewItem)().First(Function(i) i.SubItems(2).Text = drawing).SubItems(1).Text
    End Function

    ''' <summary>The record of one sheet plotted to a PDF file beside the drawings ("" when there is none).</summary>
    Private Function Sheet(ByVal drawing As String, ByVal n As Integer) As String
        ' Sheets are numbered from 1 in three digits, so sheet 1 of frames is "frames _ 001.pdf".
        Dim path As String = Sample(drawing & " _ " & n.ToString("000") & ".pdf")
        Return If(IO.File.Exists(path), IO.File.ReadAllText(path), "")
    End Function

    Private Sub Plot(ByVal f As CoPlotForm)
        ' CeButton1 starts the run over every listed drawing.
        f.CeButton1.PerformClick()
        Pump()
    End Sub

    <Fact>
    Public Sub ByRangeEachDrawingIsOneSheetOfItsExtents()
        Run(Sub()
                Dim f As CoPlotForm = OpenForm("frames.dwg", "PlotStyle", 1)
                ' With AutoAddFolder set, all three sample drawings of the folder are listed, not
                ' only the open one.
                Assert.Equal(3, f.FileList.Items.Count)
                Plot(f)
                For Each d As String In {"frames.dwg", "plain.dwg", "polyframes.dwg"}
                    Assert.Equal("打印完成", Status(f, d))
                Next
                ' The extents of frames are 920 x 297, fitted to A3 landscape at 420 x 297. Width
                ' governs (920/420 = 2.1905 against 297/297 = 1), so the scale is 1:2.1905.
                Assert.Contains("window=0,0,920,297" & vbCrLf & "rotation=Degrees000" & vbCrLf & "scale=1:2.1905", Sheet("frames", 1))
                Assert.Contains("scale=1:0.303", Sheet("plain", 1))
                ' The extents of polyframes are 770 x 597. Height governs (597/297 = 2.0101
                ' against 770/420 = 1.833), and the whole drawing gives only one sheet.
                Assert.Contains("scale=1:2.0101", Sheet("polyframes", 1))
                Assert.Equal("", Sheet("polyframes", 2))
                ' The drawing open in its tab stays open; those opened for plotting are closed again.
                Assert.Equal(1, Application.DocumentManager.Count)
                Assert.Equal(Sample("frames.dwg"), Application.DocumentManager.MdiActiveDocument.Name)
            End Sub)
    End Sub

    <Fact>
    Public Sub ByFrameBlockNamesToAPrinterOneSheetPerMatchingBlock()
        Run(Sub()
                ' Files already in the spool folder are noted first, so only this run's sheets are
                ' counted.
                Dim spooled As String() = {}
                If IO.Directory.Exists(Host.SpoolFolder) Then spooled = IO.Directory.GetFiles(Host.SpoolFolder, "frames *.txt")
                ' TK holds frame name patterns separated by "|". The Office Laser printer is
                ' chosen with its own A3, which does not plot to a file.
                Dim f As CoPlotForm = OpenForm("frames.dwg", "PlotStyle", 2, "TK", "XX|tk-?3*", "Printer", "Office Laser", "Paper", "A3")
                Assert.False(f.PlotToFile.Checked)
                f.PlotCopies.Value = 2
                Plot(f)
                Dim sheets As String() = IO.Directory.GetFiles(Host.SpoolFolder, "frames *.txt").Except(spooled).Select(Function(p) IO.File.ReadAllText(p)).ToArray()
                ' A3 portrait on this printer: the landscape frames are turned and plotted 1:1, centred.
                Assert.Equal(2, sheets.Length)
                Assert.Contains(sheets, Function(s) s.Contains("window=0,0,420,297"))
                Assert.Contains(sheets, Function(s) s.Contains("window=500,0,920,297"))
                ' Each 420 x 297 frame is turned 90 degrees onto the portrait sheet and plotted
                ' 1:1 as 297 x 420 mm. copies=2 comes from PlotCopies.
                Assert.All(sheets, Sub(s) Assert.Contains("rotation=Degrees090" & vbCrLf & "scale=1:1" & vbCrLf & "plotted=297 x 420 mm" & vbCrLf & "centered=-4.2,-4.2" & vbCrLf & "copies=2", s))
                ' Only frames' sheets are read from the spool, but the other drawings must still
                ' run to 打印完成.
                Assert.Equal("打印完成", Status(f, "polyframes.dwg"))
            End Sub)
    End Sub

    <Fact>
    Public Sub ByAutomaticAnalysisEachFrameIsASheetInTheChosenOrder()
        Run(Sub()
                ' PlotStyle 3 finds the frames itself. TKSortStyle 0 takes rows from the top, left
                ' to right, as in the sort test below.
                Dim f As CoPlotForm = OpenForm("frames.dwg", "PlotStyle", 3, "TKSortStyle", 0)
                Plot(f)
                ' The portrait frame 210 x 297 is turned, then fitted to A3: 297/420 = 210/297 =
                ' 0.7071, so it is enlarged. Being in the top row, it comes first.
                Assert.Contains("window=0,300,210,597" & vbCrLf & "rotation=Degrees090" & vbCrLf & "scale=1:0.7071", Sheet("polyframes", 1))
                Assert.Contains("window=0,0,297,210" & vbCrLf & "rotation=Degrees000" & vbCrLf & "scale=1:0.7071", Sheet("polyframes", 2))
                Assert.Contains("window=350,0,770,297" & vbCrLf & "rotation=Degrees000" & vbCrLf & "scale=1:1", Sheet("polyframes", 3))
                Assert.Contains("window=0,0,420,297", Sheet("frames", 1))
                Assert.Contains("window=500,0,920,297", Sheet("frames", 2))
                ' frames has only two frames. plain has none, so it gives no sheet but still ends
                ' as finished.
                Assert.Equal("", Sheet("frames", 3))
                Assert.Equal("", Sheet("plain", 1))
                Assert.Equal("打印完成", Status(f, "plain.dwg"))
            End Sub)
    End Sub

    <Fact>
    Public Sub TheTestListShowsEachSheetAndPreviewsIt()
        Run(Sub()
                Dim f As CoPlotForm = OpenForm("polyframes.dwg", "PlotStyle", 3)
                ' TestPlot fills TestList with the sheets it would plot, without plotting.
                f.TestPlot.PerformClick()
                Pump()
                Assert.True(f.TestList.Visible)
                ' The columns are sheet size, scale, and whether the sheet is turned (是 yes, 否
                ' no); the rows follow the same order as the real plot.
                Assert.Equal({"210*297|1:0.7071|是", "297*210|1:0.7071|否", "420*297|1:1|否"},
                             f.TestList.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text & "|" & i.SubItems(2).Text & "|" & i.SubItems(3).Text).ToArray())
                f.TestList.Items(2).Selected = True
                Dim preview As String = Nothing
                Answer(Function(w As Form)
                           preview = w.Text & vbLf & w.Controls(0).Text
                           Return False
                       End Function)
                ' The preview opens a window titled with the drawing's name that shows the chosen
                ' third sheet's record.
                f.PlotPreview.PerformClick()
                Pump()
                Assert.StartsWith("Plot Preview - polyframes.dwg", preview)
                Assert.Contains("window=350,0,770,297", preview)
                ' Nothing is written by a test or a preview; the print button now ends the test.
                Assert.Equal("", Sheet("polyframes", 1))
                ' While the test list is shown, the print button only closes it; still no sheet is
                ' written.
                Plot(f)
                Assert.False(f.TestList.Visible)
                Assert.Equal("", Sheet("polyframes", 1))
            End Sub)
    End Sub

    <Fact>
    Public Sub CancellingStopsTheRunBeforeTheNextSheet()
        Run(Sub()
                ' PlotToO off with a folder that does not exist makes the run ask about that
                ' folder during the first drawing.
                Dim f As CoPlotForm = OpenForm("frames.dwg", "PlotStyle", 3, "PlotToO", False)
                f.PlotPath.Text = Sample("gone")
                ' The box about the missing plot folder comes while the first drawing plots: cancel there.
                Answer(Function(w As Form)
                           ' OnClick is invoked directly because PerformClick does nothing on a
                           ' button that cannot be selected.
                           GetType(Button).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.ThrowAway, {EventArgs.Empty})
                           Return False
                       End Function)
                Plot(f)
                ' The drawing in progress is marked 打印取消, the other two stay 就绪, and the form is
                ' ready for a new run.
                Assert.Equal(1, f.FileList.Items.Cast(Of ListViewItem)().Count(Function(i) i.SubItems(1).Text = "打印取消"))
                Assert.Equal(2, f.FileList.Items.Cast(Of ListViewItem)().Count(Function(i) i.SubItems(1).Text = "就绪"))
                Assert.True(f.CeButton1.Enabled)
                Assert.False(f.ThrowAway.Visible)
                ' Cancelling at that box leaves the missing folder uncreated.
                Assert.False(IO.Directory.Exists(Sample("gone")))
            End Sub)
    End Sub

    <Fact>
    Public Sub SettingsSurviveReopening()
        Run(Sub()
                Dim f As CoPlotForm = OpenForm("frames.dwg")
                f.PaperList.SelectedIndex = 2
                f.StyleList.SelectedItem = "monochrome.ctb"
                f.ScaleX.SelectedItem = "1:50"
                f.Offset.SelectedIndex = 1
                f.OffsetX.Text = "5"
                f.OffsetY.Text = "7"
                f.PrintTK.Checked = True
                f.TKName.Text = "A?TK*"
                f.DirectionV.Checked = True
                f.TKSortStyle.SelectedIndex = 6
                ' Closing saves the settings and clears CoplotClass.PlotForm.
                f.Close()
                Assert.Null(CoplotClass.PlotForm)
                ' The new form is built directly, not through OpenForm, so the registry keeps what
                ' the closed form saved.
                f = New CoPlotForm
                CoplotClass.PlotForm = f
                f.Show()
                ' Index 2 of this paper list is ISO A2, and it is restored by name.
                Assert.Equal("ISO_A2_(594.00_x_420.00_MM)", f.PaperList.SelectedItem.Name)
                Assert.Equal("monochrome.ctb", f.StyleList.Text)
                ' A chosen scale of 1:50 is split into its two fields, 1 and 50.
                Assert.Equal({"1:50", "1", "50"}, {f.ScaleX.Text, f.Scale1.Text, f.Scale2.Text})
                ' Offset index 1 is the custom entry (自定义), and it brings back its X and Y fields.
                Assert.Equal({"自定义", "5", "7"}, {f.Offset.Text, f.OffsetX.Text, f.OffsetY.Text})
                Assert.True(f.PrintTK.Checked And f.DirectionV.Checked)
                Assert.Equal("A?TK*", f.TKName.Text)
                Assert.Equal(6, f.TKSortStyle.SelectedIndex)
                f.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub ThePlotToFileBoxFollowsTheChosenPrinter()
        Run(Sub()
                Dim f As CoPlotForm = OpenForm("frames.dwg", "Printer", "Office Laser", "Paper", "A3")
                ' A real printer leaves the choice open. The PDF pc3 forces plotting to a file, so
                ' the box is checked and disabled.
                Assert.True(f.PlotToFile.Enabled And Not f.PlotToFile.Checked)
                f.PlotList.SelectedItem = "DWG To PDF.pc3"
                Assert.True(f.PlotToFile.Checked And Not f.PlotToFile.Enabled)
                f.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub APrinterWithoutPaperIsRefusedAndTheFormStillClosesAndSaves()
        Run(Sub()
                Dim f As CoPlotForm = OpenForm("frames.dwg")
                f.TestPlot.PerformClick()
                f.TestList.Items(0).Selected = True
                ' Old Plotter.pc3 offers no paper, so both the preview and the test refuse with
                ' the same message.
                f.PlotList.SelectedItem = "Old Plotter.pc3"
                f.PlotPreview.PerformClick()
                f.TestPlot.PerformClick()
                Pump()
                Assert.Equal({"检查设置: 没有指定打印纸张！", "检查设置: 没有指定打印纸张！"}, Dialogs.ToArray())
                f.Close()
                Assert.Null(CoplotClass.PlotForm)
                Using k = AppKey().OpenSubKey("CoPlot")
                    ' Closing still saves, with the printer and an empty paper name.
                    Assert.Equal({"Old Plotter.pc3", ""}, {k.GetValue("Printer"), k.GetValue("Paper")})
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub FramesAreClosedRectanglesNotInsideAnother()
        Run(Sub()
                ' The block TK spans 0,0 to 420,297 and covers the inner polyline and the LOGO
                ' insert. The four lines at 0,400 to 300,600 close a rectangle. The polyline
                ' through 1000,150 is not a rectangle, and the one at 1200 does not return to its
                ' start.
                IO.File.WriteAllText(Sample("mixed.dwg"), String.Join(vbLf, {"AC1027",
                    "INSERT TK 0 0 420 297", "LWPOLYLINE 10 10 410 10 410 287 10 287 10 10", "INSERT LOGO 20 20 60 40",
                    "LWPOLYLINE 500 0 920 0 920 297 500 297 500 0", "LWPOLYLINE 500 0 920 0 920 297 500 297 500 0",
                    "LINE 0 400 300 400", "LINE 300 400 300 600", "LINE 0 600 300 600", "LINE 0 600 0 400",
                    "LINE 400 400 700 400", "LINE 400 400 400 600", "LINE 700 400 700 600", "LINE 400 600 690 600",
                    "LWPOLYLINE 1000 0 1100 0 1100 100 1000 150 1000 0", "LWPOLYLINE 1200 0 1300 0 1300 100 1200 100",
                    "LINE 1000 200 1200 300"}))
                Start({"mixed.dwg"})
                Dim doc As Document = Application.DocumentManager.MdiActiveDocument
                Using tr As Transaction = doc.TransactionManager.StartTransaction()
                    Dim ids As ObjectId() = doc.Editor.SelectWindow(New Point3d(-1, -1, 0), New Point3d(2000, 2000, 0)).Value.GetObjectIds()
                    ' FiltrateIDs narrows the selection first, and GetTKList then builds the frame
                    ' extents from what is left.
                    Dim frames As List(Of Extents3d) = CoplotClass.GetTKList(tr, CoplotClass.FiltrateIDs(tr, doc.Editor, ids))
                    ' The block, one of the two equal polylines and the four-line rectangle; the three-line
                    ' rectangle, the quadrilateral, the open polyline and what lies in the block are not frames.
                    Assert.Equal({"0,0,420,297", "500,0,920,297", "0,400,300,600"},
                                 frames.Select(Function(e) String.Join(",", e.MinPoint.X, e.MinPoint.Y, e.MaxPoint.X, e.MaxPoint.Y)).ToArray())
                    Dim all As Extents3d = CoplotClass.GetSelectExtent3d(tr, ids)
                    ' The extents of everything selected run to 1300 (the open polyline's corner)
                    ' and 600 (the top lines).
                    Assert.Equal({0.0, 0, 1300, 600}, {all.MinPoint.X, all.MinPoint.Y, all.MaxPoint.X, all.MaxPoint.Y})
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub EachSortOrderGoesByRowsOrColumnsFromItsCorner()
        ' Four frames in two rows and two columns, not quite aligned: TR sits higher than TL, BL further right.
        Dim cells As New Dictionary(Of String, Extents3d) From {
            {"TL", New Extents3d(New Point3d(0, 100, 0), New Point3d(100, 200, 0))}, {"TR", New Extents3d(New Point3d(110, 130, 0), New Point3d(210, 230, 0))},
            {"BL", New Extents3d(New Point3d(30, 0, 0), New Point3d(130, 90, 0))}, {"BR", New Extents3d(New Point3d(140, -10, 0), New Point3d(240, 60, 0))}}
        ' Styles 0 to 3 go by rows from the top-left, top-right, bottom-left and bottom-right
        ' corners; styles 4 to 7 go by columns from the same corners. TL and TR still make one row
        ' though TR starts 30 higher, and TL and BL one column though BL starts 30 further right.
        Dim expected As String() = {"TL TR BL BR", "TR TL BR BL", "BL BR TL TR", "BR BL TR TL",
                                    "TL BL TR BR", "BL TL BR TR", "TR BR TL BL", "BR TR BL TL"}
        Run(Sub()
                For style As Byte = 0 To 7
                    Dim list As List(Of Extents3d) = cells.Values.ToList()
                    ' CustomSort is built from the style number and is used as the comparer that
                    ' sorts the list in place.
                    list.Sort(New CustomSort(style))
                    ' Each sorted extent is mapped back to its cell name through Extents3d.Equals.
                    Assert.Equal(expected(style), String.Join(" ", list.Select(Function(e) cells.First(Function(c) c.Value.Equals(e)).Key)))
                Next
            End Sub)
    End Sub

    <Fact>
    Public Sub PlottingIsRefusedWithAMessageForEachMissingOrBadSetting()
        Run(Sub()
                Dim f As CoPlotForm = Nothing
                ' Each case breaks one setting. "|" leaves no frame name, "x" is not a number for
                ' the scale, and an empty Y breaks the custom offset.
                Dim cases As New List(Of Tuple(Of Action, String)) From {
                    Tuple.Create(Of Action, String)(Sub() f.PlotList.SelectedIndex = 0, "没有指定打印机！"),
                    Tuple.Create(Of Action, String)(Sub() f.PaperList.SelectedIndex = -1, "没有指定打印纸张！"),
                    Tuple.Create(Of Action, String)(Sub() f.StyleList.SelectedIndex = 0, "没有指定打印样式表！"),
                    Tuple.Create(Of Action, String)(Sub()
                                                        f.PrintTK.Checked = True
                                                        f.TKName.Text = "|"
                                                    End Sub, "没有指定图框名称！"),
                    Tuple.Create(Of Action, String)(Sub()
                                                        f.ScaleX.SelectedIndex = 1
                                                        f.Scale2.Text = "x"
                                                    End Sub, "检查比例设置！"),
                    Tuple.Create(Of Action, String)(Sub()
                                                        f.Offset.SelectedIndex = 1
                                                        f.OffsetY.Text = ""
                                                    End Sub, "检查偏移设置！")}
                For Each c In cases
                    ' A fresh form is opened for each case, so the failed case under test gives
                    ' the last message.
                    f = OpenForm("frames.dwg")
                    c.Item1.Invoke()
                    Plot(f)
                    Assert.Equal("检查设置: " & c.Item2, Dialogs.Last())
                    ' A refused run leaves the drawing at 就绪, which shows nothing was plotted.
                    Assert.Equal("就绪", Status(f, "frames.dwg"))
                Next
            End Sub)
    End Sub
End Class
