Imports AcadStandIn
Imports AutoCAD_DuoTab
Imports Autodesk.AutoCAD.ApplicationServices

''' <summary>J15–J18: what of hotkeys, MagicHook, gestures and quitting runs without user32.</summary>
Public Class WindowsOnlyTests
    <Fact>
    Public Sub SegmentGoesTheWayOfItsLargerAxisAndNoMovementHasNone()
        Dim O As New Point(100, 100)
        Assert.Equal(VectorDirection.Right, New Vector(O, New Point(130, 110)).Direction)
        Assert.Equal(VectorDirection.Left, New Vector(O, New Point(70, 90)).Direction)
        ' Screen Y grows downwards.
        Assert.Equal(VectorDirection.Up, New Vector(O, New Point(105, 60)).Direction)
        Assert.Equal(VectorDirection.Down, New Vector(O, New Point(95, 140)).Direction)
        Assert.Equal(VectorDirection.None, New Vector(O, O).Direction)
    End Sub

    <Fact>
    Public Sub MagicHookShortcutFromTheRegistrySendsItsCommandToTheActiveDrawing()
        Run(Sub()
                Start({"plain.dwg"})
                Using k = AppKey().CreateSubKey("MagicHook")
                    k.SetValue(CInt(Keys.Control Or Keys.Alt Or Keys.N).ToString, "NEW")
                End Using
                Dim S As MagicHookStr
                Assert.False(CheckMagicHook(Keys.Control Or Keys.Alt, Keys.M, S))
                Assert.True(CheckMagicHook(Keys.Control Or Keys.Alt, Keys.N, S))
                Com.TP.HandleMagicHook(S)
                Pump()
                Assert.Contains("Command: NEW", Host.History)
                Assert.Equal(2, Application.DocumentManager.Count)
                Assert.Equal("Drawing1.dwg", IO.Path.GetFileName(Application.DocumentManager.MdiActiveDocument.Name))
            End Sub)
    End Sub

    <Fact>
    Public Sub DockedModePutsTheStripInPureNiceBelowTheDrawingsThenStopsAtUser32()
        Run(Sub()
                Start({"plain.dwg"}, "BASEST", 1, "BASESTLoc", 1)
                Assert.Same(Com.PureN, Com.TP.Parent)
                Assert.Equal(New Padding(0, 3, 0, 0), Com.TP.TableLayoutPanel1.Padding)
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
                        k.SetValue("x", Sample("x.dwg"))
                    End Using
                    Host.Quit()
                    Using k = AppKey()
                        Assert.Empty(k.OpenSubKey("CrashDeal").GetValueNames())
                        Assert.NotEqual("", k.GetValue("LOADER"))
                    End Using
                Finally
                    Com.UseHotKey = False
                End Try
            End Sub)
    End Sub
End Class
