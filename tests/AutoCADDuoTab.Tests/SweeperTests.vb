Imports AutoCAD_DuoTab
Imports Autodesk.AutoCAD.ApplicationServices

''' <summary>AutoSweeper, at the start and on its own rules.</summary>
Public Class SweeperTests
    <Fact>
    Public Sub StartSweepsTheFirstDrawingsFolderWithTheStoredPatterns()
        Run(Sub()
                ' The acad.lsp placed beside the first drawing is the file the stored pattern
                ' targets.
                IO.File.WriteAllText(Sample("acad.lsp"), "(virus)")
                ' AutoSweeperHandle 2 gives the handling seen below: the file is renamed to
                ' acad.lsp!, and a dialog starting with AutoSweeper确认 appears.
                Start({"plain.dwg"}, "AutoSweeper", New String() {"acad.lsp"}, "AutoSweeperHandle", 2)
                Assert.False(IO.File.Exists(Sample("acad.lsp")))
                Assert.True(IO.File.Exists(Sample("acad.lsp!")))
                Assert.Contains(Dialogs, Function(d) d.StartsWith("AutoSweeper确认"))
            End Sub)
    End Sub

    <Fact>
    Public Sub OpeningADrawingSweepsItsFolderFirstWithItsName()
        Run(Sub()
                ' The lsp file is written after the start, so only the sweep run on opening
                ' frames.dwg can remove it; there @me.lsp resolves to frames.lsp.
                Start({"plain.dwg"}, "AutoSweeper", New String() {"@me.lsp"})
                IO.File.WriteAllText(Sample("frames.lsp"), "(virus)")
                Application.DocumentManager.Open(Sample("frames.dwg"), False)
                Pump()
                Assert.False(IO.File.Exists(Sample("frames.lsp")))
                Assert.Contains(Dialogs, Function(d) d.StartsWith("AutoSweeper确认"))
            End Sub)
    End Sub

    <Fact>
    Public Sub PatternsMatchWildcardsAndTheOpenedFilesName()
        Run(Sub()
                For Each f As String In {"acad.fas", "x.fas", "plain.lsp", "frames.lsp", "ab.vlx", "abc.vlx"}
                    IO.File.WriteAllText(Sample(f), "")
                Next
                Com.ASHStyle = AutoSweeperClass.ASHandleStyle.Clear
                ' R(0) lists handled paths and R(1) failed ones, each line ending in a line feed.
                ' *.FAS matches acad.fas and x.fas regardless of case, @me.lsp matches plain.lsp,
                ' and a?.vlx matches ab.vlx but not abc.vlx: four files in all.
                Dim R As String() = AutoSweeperClass.FindFileAndTryDel(Sample("plain.dwg"), {"*.FAS", "@me.lsp", "a?.vlx"})
                Assert.Equal("", R(1))
                Assert.Equal(4, R(0).Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Length)
                Assert.True(IO.File.Exists(Sample("frames.lsp")))
                Assert.True(IO.File.Exists(Sample("abc.vlx")))
                Assert.True(IO.File.Exists(Sample("plain.dwg")))
                ' A folder has no opened file, so @me patterns are skipped there.
                Assert.Equal("", AutoSweeperClass.FindFileAndTryDel(Sample(""), {"@me.*"})(0))
            End Sub)
    End Sub

    <Fact>
    Public Sub EachHandlingAndAFileThatCannotBeHandled()
        Run(Sub()
                IO.File.WriteAllText(Sample("a.lsp"), "")
                ' A folder named a.lsp! blocks the rename, so a.lsp ends up in the failed list.
                IO.Directory.CreateDirectory(Sample("a.lsp!"))
                IO.File.WriteAllText(Sample("b.lsp"), "")
                ' Renamed before: it came back.
                IO.File.WriteAllText(Sample("b.lsp!"), "")
                Com.ASHStyle = AutoSweeperClass.ASHandleStyle.Rename
                Dim R As String() = AutoSweeperClass.FindFileAndTryDel(Sample(""), {"?.lsp"})
                ' b.lsp still counts as handled although b.lsp! already existed, and b.lsp! is
                ' still there afterwards.
                Assert.Equal(Sample("b.lsp") & vbLf, R(0))
                Assert.Equal(Sample("a.lsp") & vbLf, R(1))
                Assert.True(IO.File.Exists(Sample("b.lsp!")))

                Com.ASHStyle = AutoSweeperClass.ASHandleStyle.RecycleBin
                ' Under RecycleBin, a.lsp goes because the blocking folder only stood in the way
                ' of renaming.
                R = AutoSweeperClass.FindFileAndTryDel(Sample(""), {"a.lsp"})
                Assert.Equal(Sample("a.lsp") & vbLf, R(0))
                Assert.False(IO.File.Exists(Sample("a.lsp")))
            End Sub)
    End Sub
End Class
