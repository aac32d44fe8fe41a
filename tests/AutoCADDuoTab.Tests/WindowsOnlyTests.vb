Imports AcadStandIn
Imports AutoCAD_DuoTab
Imports Autodesk.AutoCAD.ApplicationServices

''' <summary>What of hotkeys, MagicHook, the hooks (the mouse menu's fading), gestures and quitting runs without user32.</summary>
Public Class WindowsOnlyTests
    ''' <summary>
    ''' The direction comes from whichever axis moved more: from (100,100) to (130,110), dx=30 beats
    ''' dy=10, so Right.
    ''' </summary>
    <Fact>
    Public Sub SegmentGoesTheWayOfItsLargerAxisAndNoMovementHasNone()
        Dim O As New Point(100, 100)
        Assert.Equal(VectorDirection.Right, New Vector(O, New Point(130, 110)).Direction)
        Assert.Equal(VectorDirection.Left, New Vector(O, New Point(70, 90)).Direction)
        ' Screen Y grows downwards.
        Assert.Equal(VectorDirection.Up, New Vector(O, New Point(105, 60)).Direction)
        Assert.Equal(VectorDirection.Down, New Vector(O, New Point(95, 140)).Direction)
        ' A zero-length vector has neither axis larger, so it gets None.
        Assert.Equal(VectorDirection.None, New Vector(O, O).Direction)
    End Sub

    <Fact>
    Public Sub MagicHookShortcutFromTheRegistrySendsItsCommandToTheActiveDrawing()
        Run(Sub()
                Start({"plain.dwg"})
                Using k = AppKey().CreateSubKey("MagicHook")
                    ' The value name is the key combination as an integer string, and the value is
                    ' the command it sends.
                    k.SetValue(CInt(Keys.Control Or Keys.Alt Or Keys.N).ToString, "NEW")
                End Using
                Dim S As MagicHookStr
                ' Ctrl+Alt+M has no entry, so the lookup fails; Ctrl+Alt+N matches and fills S.
                Assert.False(CheckMagicHook(Keys.Control Or Keys.Alt, Keys.M, S))
                Assert.True(CheckMagicHook(Keys.Control Or Keys.Alt, Keys.N, S))
                Com.TP.HandleMagicHook(S)
                ' The command only reaches History once the queued work is pumped.
                Pump()
                Assert.Contains("Command: NEW", Host.History)
                ' NEW opens a second drawing, Drawing1.dwg, which becomes the active one.
                Assert.Equal(2, Application.DocumentManager.Count)
                Assert.Equal("Drawing1.dwg", IO.Path.GetFileName(Application.DocumentManager.MdiActiveDocument.Name))
            End Sub)
    End Sub

    <Fact>
    Public Sub HooksPassOnWhatTheyLetThroughAndTheMouseMenuFadesFromItsOwnOpacity()
        Run(Sub()
                ' A key with no modifier is let through, to the next hook.
                Dim Ex As Exception = Record.Exception(Function() MyKeyboardProc(0, Keys.A, 1))
                ' The exception naming CallNextHookEx shows that the key went on toward the next
                ' hook.
                Assert.Contains("CallNextHookEx", Ex.Message)
                Start({"plain.dwg"}, "UseMM", 1)
                Using k = AppKey().CreateSubKey("MouseMenu")
                    ' The mouse menu is built from these subkeys, so each needs at least one item.
                    k.CreateSubKey("公共对象").SetValue("COPY", "|")
                    k.CreateSubKey("其他对象").SetValue("X", "|")
                End Using
                ' The selection opens the mouse menu that CurrentMM refers to.
                Host.Select("25")
                ' With 50 as the start, the expected opacity is 0.5 - 0.4*5/100 = 0.48, compared
                ' to 2 places.
                MM_Op = 50 : MM_Dis = 105
                ' What the low-level mouse hook is handed for a move 10 px left of the menu: 5 px past its margin.
                Dim Info As IntPtr = Runtime.InteropServices.Marshal.AllocHGlobal(32)
                Dim Move As New MouseHookStruct
                Move.pt = New Point(CurrentMM.Left - 10, CurrentMM.Top + 1)
                Runtime.InteropServices.Marshal.StructureToPtr(Move, Info, False)
                Ex = Record.Exception(Function() MyMouseProc(0, New IntPtr(WM_MOUSEMOVE), Info))
                ' The buffer is freed right after the call, because Record.Exception has already
                ' caught the throw.
                Runtime.InteropServices.Marshal.FreeHGlobal(Info)
                Assert.Contains("CallNextHookEx", Ex.Message)
                Assert.Equal(0.5 - 0.4 * 5 / 100, CurrentMM.Opacity, 2)
            End Sub)
    End Sub

    <Fact>
    Public Sub DockedModePutsTheStripInPureNiceBelowTheDrawingsThenStopsAtUser32()
        Run(Sub()
                ' BASEST=1 docks the strip, and BASESTLoc=1 places it below the drawings.
                Start({"plain.dwg"}, "BASEST", 1, "BASESTLoc", 1)
                Assert.Same(Com.PureN, Com.TP.Parent)
                Assert.Equal(New Padding(0, 3, 0, 0), Com.TP.TableLayoutPanel1.Padding)
                ' A strip below the drawings opens its menu upwards.
                Assert.Equal(ToolStripDropDownDirection.AboveRight, Com.TP.MainMenu.DropDownDirection)
                Assert.Contains("Exception: System.EntryPointNotFoundException: FindWindowEx", Host.History)
            End Sub)
    End Sub

    <Fact>
    Public Sub HotkeysAndGesturesAtStartGoOnPastUser32AndQuitClearsCrashDeal()
        Run(Sub()
                Try
                    Start({"plain.dwg"}, "USEHOTKEY", 1, "UseGesture", 1)
                    Assert.DoesNotContain(Dialogs, Function(d) d.Contains("unhandled exception"))
                    Assert.True(Com.UseHotKey)
                    Assert.True(Com.TP.UseGesture)
                    Using k = AppKey().CreateSubKey("CrashDeal")
                        ' A CrashDeal entry is written before quitting, so Quit has something to
                        ' clear.
                        k.SetValue("x", Sample("x.dwg"))
                    End Using
                    Host.Quit()
                    Using k = AppKey()
                        Assert.Empty(k.OpenSubKey("CrashDeal").GetValueNames())
                        Assert.NotEqual("", k.GetValue("LOADER"))
                    End Using
                Finally
                    ' UseHotKey is shared state that Launch does not reset, so later tests would
                    ' otherwise inherit it.
                    Com.UseHotKey = False
                End Try
            End Sub)
    End Sub
End Class
