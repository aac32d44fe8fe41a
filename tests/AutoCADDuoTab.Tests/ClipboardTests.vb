Imports System.Reflection
Imports AcadStandIn
Imports AutoCAD_DuoTab
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

''' <summary>The clipboard palette (CLIPBOARD), its entries and saved selection sets, the name dialog.</summary>
Public Class ClipboardTests
    ''' <summary>A fresh palette from CLIPBOARD (the module keeps the last one across sessions).</summary>
    Private Function OpenPalette() As ClipBoardContent
        ' Dropping the kept palette makes CLIPBOARD build a new one. The flag is set first so no
        ' earlier test's value reaches the new palette.
        CommonUse.ClipBoardPanel = Nothing
        ClipApi.GetClipBoard = True
        Host.Command("CLIPBOARD")
        ' Pump runs the queued window work so the palette exists before ClipBoardC is read.
        Pump()
        Return CommonUse.ClipBoardC
    End Function

    ''' <summary>What Windows sends the palette after each clipboard change once its listener is registered (user32).</summary>
    Private Sub ClipboardChanged(ByVal c As ClipBoardContent)
        Dim m As Message = Message.Create(c.Handle, ClipApi.WM_CLIPBOARDUPDATE, IntPtr.Zero, IntPtr.Zero)
        ' WndProc is protected, so it is invoked by reflection with a WM_CLIPBOARDUPDATE message
        ' aimed at the palette's handle. The palette then handles it as it would a real notice.
        GetType(ClipBoardContent).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {m})
    End Sub

    Private Sub DoubleClick(ByVal c As Control)
        ' OnDoubleClick is protected and is called directly; Pump then lets whatever the handler
        ' queued run to its end.
        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
        Pump()
    End Sub

    Private Function Selected() As String()
        ' SelectImplied reads the pickfirst set. With nothing selected, Value is Nothing and an
        ' empty array comes back.
        Dim r = Application.DocumentManager.MdiActiveDocument.Editor.SelectImplied()
        If r.Value Is Nothing Then Return New String() {}
        ' Handles are sorted, so the asserts below do not depend on the order the editor returns
        ' them in.
        Return r.Value.GetObjectIds().Select(Function(id) id.Handle.ToString()).OrderBy(Function(h) h).ToArray()
    End Function

    <Fact>
    Public Sub ModeButtonsKeepTheirStateInTheRegistryForTheNextPalette()
        Run(Sub()
                Start({"plain.dwg"})
                Dim c As ClipBoardContent = OpenPalette()
                Assert.True(CommonUse.ClipBoardPanel.Visible)
                ' These are a fresh palette's defaults: paste mode on, the extended list off, and
                ' the selection style that replaces.
                Assert.Equal({1, 0, 0}, {CommonUse.DbMode, CommonUse.AllClip, CommonUse.SelSty})
                c.ClipMode.PerformClick()
                c.MoreClip.PerformClick()
                c.SetSelSty.PerformClick()
                c.OnEye.PerformClick()
                Assert.Equal({0, 1, 1, 1}, {CommonUse.DbMode, CommonUse.AllClip, CommonUse.SelSty, CommonUse.OneEyeMode})
                Using k = AppKey().OpenSubKey("ClipBoard")
                    ' Each click writes its value to the ClipBoard key at once, not when the
                    ' palette closes.
                    Assert.Equal(New Object() {0, 1, 1}, {k.GetValue("DBMODE"), k.GetValue("AllClip"), k.GetValue("SelSty")})
                End Using
                ' Resetting the module values and then opening a new palette shows that the values
                ' in 327 come back from the registry, not from memory.
                CommonUse.DbMode = 1 : CommonUse.AllClip = 0 : CommonUse.SelSty = 0 : CommonUse.OneEyeMode = 0
                OpenPalette()
                Assert.Equal({0, 1, 1}, {CommonUse.DbMode, CommonUse.AllClip, CommonUse.SelSty})
                ' A second CLIPBOARD while the palette exists toggles it hidden rather than
                ' building another.
                Host.Command("CLIPBOARD")
                Assert.False(CommonUse.ClipBoardPanel.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub CapturedTextGoesBackOnTheClipboardWithoutBeingCapturedAgain()
        Run(Sub()
                Start({"plain.dwg"})
                Dim c As ClipBoardContent = OpenPalette()
                c.MoreClip.PerformClick()
                ' Paste mode (DbMode 1): a text entry is still only put back, and the same text twice is listed once.
                For i As Integer = 1 To 25
                    Clipboard.SetText("第" & i & "段")
                    ClipboardChanged(c)
                    ClipboardChanged(c)
                Next
                Dim entries = c.FlowLayoutPanel1.Controls.Cast(Of ClipLabel)().ToList()
                Assert.Equal({"第25段", "第24段", "第2段"}, {entries(0).Text, entries(1).Text, entries.Last().Text})
                Assert.Equal("双击要粘贴的项 - 24/24", c.TitleLabel1.MyText)
                ' Double-clicking the second entry puts 第24段 back on the clipboard. The change
                ' this causes must not add a new entry, so entries(0) stays first and no PASTECLIP
                ' is run for text.
                DoubleClick(entries(1))
                Assert.Equal("第24段", Clipboard.GetText())
                ClipboardChanged(c)
                Assert.Same(entries(0), c.FlowLayoutPanel1.Controls(0))
                Assert.True(ClipApi.GetClipBoard)
                Assert.DoesNotContain("PASTECLIP", Host.History)
                ' OneEye: nothing is captured while the palette is hidden.
                c.OnEye.PerformClick()
                ' With OneEye on and the palette hidden, the change for 第26段 is ignored.
                CommonUse.ClipBoardPanel.Visible = False
                Clipboard.SetText("第26段")
                ClipboardChanged(c)
                ' CommonUse is module state shared by every test, so the mode is reset here.
                CommonUse.OneEyeMode = 0
                Assert.Same(entries(0), c.FlowLayoutPanel1.Controls(0))
            End Sub)
    End Sub

    <Fact>
    Public Sub AnImageRepeatsTheNewestEntryOnlyWhenItsPixelsAreTheSame()
        Run(Sub()
                Start({"plain.dwg"})
                Dim c As ClipBoardContent = OpenPalette()
                ' Mono's clipboard gives no image back in-process, so the palette's comparison is called as its capture calls it.
                Dim matchImage As MethodInfo = GetType(ClipBoardContent).GetMethod("MatchImage", BindingFlags.NonPublic Or BindingFlags.Instance)
                Dim newest As New Bitmap(16, 16)
                Dim other As New Bitmap(16, 16)
                other.SetPixel(3, 3, Color.Red)
                ' A copy of the newest bitmap has equal pixels and matches. One red pixel at (3,3)
                ' is enough to make the other bitmap differ.
                Assert.True(matchImage.Invoke(c, {New Bitmap(newest), newest}))
                Assert.False(matchImage.Invoke(c, {other, newest}))
            End Sub)
    End Sub

    <Fact>
    Public Sub SaveclpBuildsThePaletteOnlyForASelectionThenStopsAtUser32()
        Run(Sub()
                Start({"plain.dwg"})
                CommonUse.ClipBoardPanel = Nothing
                ' The queued empty answer ends the selection prompt with nothing picked, so
                ' SAVECLP leaves the palette unbuilt.
                Host.Queue("")
                Host.Command("SAVECLP")
                Assert.Null(CommonUse.ClipBoardPanel)
                Host.Select("22")
                ' With entity 22 selected, the palette is built. Its call to SetForegroundWindow
                ' in user32 then fails, and the host writes the exception into History.
                Host.Command("SAVECLP")
                Pump()
                Assert.Contains("Exception: System.EntryPointNotFoundException: SetForegroundWindow", Host.History)
            End Sub)
    End Sub

    <Fact>
    Public Sub DrawingDataIsPastedByCommandInPasteModeAndOnlyCopiedInCopyMode()
        Run(Sub()
                Start({"plain.dwg"})
                OpenPalette()
                ' The entry holds drawing data under the CommonUse.Fs format, so double-clicking
                ' it takes the drawing-data path rather than the text path.
                Dim entry As New ClipLabel(New Bitmap(16, 16), ClipBoardContent.ClipStyle.AutoCADData)
                entry.ClipData = New DataObject(CommonUse.Fs, "LINE 0 0 10 5" & vbLf & "LINE 10 5 20 0")
                Clipboard.SetText("something else")
                ' 500,500 answers the insertion point that PASTECLIP asks for.
                Host.Queue("500,500")
                DoubleClick(entry)
                Assert.Contains("Command: _PASTECLIP", Host.History)

                CommonUse.DbMode = 0
                Clipboard.SetText("something else")
                Dim before As String = Host.History
                ' In copy mode (DbMode 0) the data only replaces the clipboard's contents; History
                ' is unchanged, so no command ran.
                DoubleClick(entry)
                Assert.Equal("LINE 0 0 10 5" & vbLf & "LINE 10 5 20 0", Clipboard.GetData(CommonUse.Fs))
                Assert.Equal(before, Host.History)
                CommonUse.DbMode = 1
            End Sub)
    End Sub

    <Fact>
    Public Sub SavedSelectionReplacesOrAddsToThePickfirstSelection()
        Run(Sub()
                Start({"plain.dwg"})
                Host.Select("23", "24")
                ' The saved set holds entities 23 and 24 and is tagged with the current drawing's
                ' name.
                Dim saved As New SlecetionLabel With {.ClipData = Application.DocumentManager.MdiActiveDocument.Editor.SelectImplied().Value.GetObjectIds(),
                                                      .Tag = Application.DocumentManager.MdiActiveDocument.Name}
                CommonUse.SelSty = 0
                Host.Select("22")
                ' SelSty 0 replaces the selection: 22 was selected, and afterwards only 23 and 24
                ' are.
                DoubleClick(saved)
                Assert.Equal({"23", "24"}, Selected())
                CommonUse.SelSty = 1
                Host.Select("22", "23")
                ' SelSty 1 merges the saved set into the selection: {22,23} with {23,24} gives 22,
                ' 23, 24, and 23 appears once.
                DoubleClick(saved)
                Assert.Equal({"22", "23", "24"}, Selected())
                CommonUse.SelSty = 0
            End Sub)
    End Sub

    <Fact>
    Public Sub NameDialogRefusesEmptyAndTakenNamesThenGivesTheName()
        Run(Sub()
                Dialogs.Clear()
                ' The dialog starts with the proposed name 选择集 3 and treats 门窗 as taken.
                Dim gn As New GetName("选择集 3", New List(Of String) From {"门窗"})
                Dim box As TextBox = gn.Controls.OfType(Of TextBox)().Single()
                Assert.Equal("选择集 3", box.Text)
                Answer(Function(f As Form)
                           f.BeginInvoke(New MethodInvoker(Sub()
                                                               ' The three tries are: only spaces, which counts as
                                                               ' empty; the taken name; and a name with spaces
                                                               ' around it, which is accepted trimmed as 楼梯.
                                                               For Each t As String In {"  ", "门窗", " 楼梯 "}
                                                                   box.Text = t
                                                                   CType(gn.AcceptButton, Button).PerformClick()
                                                               Next
                                                           End Sub))
                           Return True
                       End Function)
                Assert.Equal(DialogResult.OK, gn.ShowDialog())
                Assert.Equal("楼梯", gn.SName)
                ' Dialogs records the dialog's own title first, then one message for each refused
                ' try, in order.
                Assert.Equal({"保存选择集", "提示: 名称不能为空！", "提示: 名称 门窗 已被使用，请换一个名称！"}, Dialogs)
            End Sub)
    End Sub
End Class
