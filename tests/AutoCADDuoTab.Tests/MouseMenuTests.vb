Imports AcadStandIn
Imports AutoCAD_DuoTab
Imports AutoCAD_DuoTab.MouseMenu
Imports Acad = Autodesk.AutoCAD.ApplicationServices.Application

''' <summary>The mouse menu's settings, and the menu of the selected objects' type.</summary>
Public Class MouseMenuTests
    ''' <summary>The commands (button Tags) of each strip of the menu, one row a strip.</summary>
    Private Shared Function Rows(ByVal W As MouseMenuWindow) As String()()
        Return W.BBM.Controls.Cast(Of ToolStrip)().Select(Function(s) s.Items.Cast(Of ToolStripItem)().Select(Function(b) CStr(b.Tag)).ToArray()).ToArray()
    End Function

    ''' <summary>Row lengths, and all the commands in order (Mono's registry lists a key's values in no fixed order).</summary>
    Private Shared Sub AssertMenu(ByVal RowLengths As Integer(), ByVal First As String, ByVal Last As String, ByVal Cmds As String(), ByVal W As MouseMenuWindow)
        Dim R As String()() = Rows(W)
        Assert.Equal(RowLengths, R.Select(Function(x) x.Length))
        Dim All As String() = R.SelectMany(Function(x) x).ToArray()
        If First IsNot Nothing Then Assert.Equal(First, All.First())
        If Last IsNot Nothing Then Assert.Equal(Last, All.Last())
        Assert.Equal(Cmds, All.OrderBy(Function(x) x))
    End Sub

    Private Shared Sub AddCommands(ByVal List As CeListBox, ByVal Entity As String, ByVal ParamArray Cmds() As String)
        List.SelectedItem = List.Items.Cast(Of MouseMenuClass)().First(Function(m) String.Equals(m.EntityName, Entity, StringComparison.OrdinalIgnoreCase))
        For Each C As String In Cmds
            MMS.CMDtoAdd.Text = C
            MMS.AddCMD.PerformClick()
        Next
    End Sub

    <Fact>
    Public Sub ConfirmedSettingsAreLoadedAtTheNextStartAndSelectingALineShowsItsMenu()
        Run(Sub()
                Start({"plain.dwg"})
                ' A type picked earlier (picking calls SetForegroundWindow, user32).
                AppKey().CreateSubKey("MouseMenu\Line").Close()
                MMS = Nothing
                Com.TP.MouseMenu.PerformClick()
                Pump()
                Assert.Equal(3, MMS.SySEntityList.Items.Count)
                Assert.True(MMS.Pos2.Checked)
                Assert.Equal(9, MMS.RowCount.SelectedIndex)
                MMS.UseIt.Checked = True
                MMS.pos3.PerformClick()
                MMS.RowCount.SelectedIndex = 1
                MMS.CommonCMDPos.SelectedIndex = 0
                MMS.Op.Value = 60
                MMS.Offset.Value = 30
                MMS.FastLost.Checked = True
                AddCommands(MMS.SySEntityList, "公共对象", "COPY")
                AddCommands(MMS.EntityList, "Line", "ERASE", "MOVE", "ROTATE")
                ' Copied once and pasted into two lists: a hint edited in one list is not the other's.
                MMS.CopyIt.PerformClick()
                AddCommands(MMS.SySEntityList, "其他对象")
                MMS.PastList.PerformClick()
                AddCommands(MMS.SySEntityList, "混合对象")
                MMS.PastList.PerformClick()
                MMS.CmdList.SelectedIndex = 0
                MMS.InfoMSG.Text = "hint"
                ' Switched off again: on, Confirm stops at SetWindowsHookEx (user32) before storing the rest.
                MMS.UseIt.Checked = False
                MMS.Confirm.PerformClick()
                Assert.Null(MMS)
                ' As the Alt+` hotkey stores it.
                Using k = AppKey()
                    k.SetValue("UseMM", 1)
                    Assert.Equal("|", k.OpenSubKey("MouseMenu\其他对象").GetValue("ERASE"))
                    Assert.Equal("|hint", k.OpenSubKey("MouseMenu\混合对象").GetValue("ERASE"))
                End Using
                MMPos = 2 : MM_Max = 9 : MM_CPos = 1 : MM_Op = 80 : MM_Dis = 50 : MM_Lost = False : MM_Keys.Clear()
                Host.Start({"/ld", AddInPath(), Sample("plain.dwg")})
                Pump()
                Assert.True(UseMM)
                Assert.Equal(New Object() {3S, 1, 0, 60, 30, True}, New Object() {MMPos, MM_Max, MM_CPos, MM_Op, MM_Dis, MM_Lost})
                Assert.Equal("Line", MM_Keys.Single(), ignoreCase:=True)

                Host.Select("22")
                Pump()
                Assert.Same(MMWindow("Line"), CurrentMM)
                ' Shared commands first, two buttons a row.
                AssertMenu({2, 2}, "COPY", Nothing, {"COPY", "ERASE", "MOVE", "ROTATE"}, CurrentMM)
                ' Shown at 10% (the mouse hook raises it on Windows); ReShow stops at SetForegroundWindow (user32).
                Assert.True(CurrentMM.Visible)
                Assert.Equal(0.1, CurrentMM.Opacity, 2)
                Assert.Equal(LastPoint, CurrentMM.Location)
                CurrentMM.BBM.Controls.Cast(Of ToolStrip)().SelectMany(Function(s) s.Items.Cast(Of ToolStripItem)()).First(Function(b) CStr(b.Tag) = "ROTATE").PerformClick()
                Pump()
                Assert.Contains("ROTATE", Host.History)
            End Sub)
    End Sub

    <Fact>
    Public Sub KeyIsTheTypeWithAMenuElseSoManyForSeveralTypesElseOtherAndNoSelectionHides()
        Run(Sub()
                Start({"plain.dwg"}, "UseMM", 1)
                Using k = AppKey().CreateSubKey("MouseMenu")
                    k.CreateSubKey("公共对象").SetValue("COPY", "|")
                    For Each C As String In {"A", "B", "C", "D", "E"}
                        k.CreateSubKey("混合对象").SetValue(C, "|")
                    Next
                    k.CreateSubKey("其他对象").SetValue("X", "|")
                End Using
                ' As Confirm leaves them: shared commands after the type's, three buttons a row.
                MM_Max = 2 : MM_CPos = 1
                Host.Select("25")
                Assert.Equal("Other", CurrentMM.Key)
                AssertMenu({2}, "X", "COPY", {"COPY", "X"}, CurrentMM)
                Dim Other As MouseMenuWindow = CurrentMM
                Host.Select("22", "25")
                Assert.Equal("SoMany", CurrentMM.Key)
                AssertMenu({3, 3}, Nothing, "COPY", {"A", "B", "C", "COPY", "D", "E"}, CurrentMM)
                Assert.False(Other.Visible)
                ' A type with a menu but no key of its own falls back to the shared commands.
                MM_Keys.Add("Line")
                Host.Select("23")
                Assert.Equal("Line", CurrentMM.Key)
                AssertMenu({1}, "COPY", "COPY", {"COPY"}, CurrentMM)
                Host.Select("25")
                Assert.Same(Other, CurrentMM)
                ' A drawing opened later is joined too: a block reference and a line.
                Acad.DocumentManager.Open(Sample("frames.dwg"), False)
                Host.Select("22", "24")
                Assert.Same(MMWindow("SoMany"), CurrentMM)
                Assert.False(Other.Visible)
                ' Confirming the settings hides the menu shown; a type without a key of its own has no menu again.
                Dim Shown As MouseMenuWindow = CurrentMM
                Com.TP.MouseMenu.PerformClick()
                Pump()
                MMS.UseIt.Checked = False
                MMS.Confirm.PerformClick()
                Assert.False(Shown.Visible)
                UseMM = True
                Host.Select("24")
                Assert.Equal("Other", CurrentMM.Key)
                Host.Select()
                Assert.False(CurrentMM.Visible)
                ' The mouse hook at start stops at user32 quietly; the first Load of each of the four windows
                ' (Other built again after Confirm) stops at SetForegroundWindow, which Mono reports to the stand-in's box.
                Assert.Equal(4, Dialogs.Count)
                Assert.All(Dialogs, Sub(d) Assert.Contains("SetForegroundWindow", d))
            End Sub)
    End Sub
End Class
