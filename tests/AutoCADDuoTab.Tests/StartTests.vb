Imports AcadStandIn
Imports Autodesk.AutoCAD.ApplicationServices

''' <summary>The start of the add-in in the stand-in.</summary>
Public Class StartTests
    <Fact>
    Public Sub TwoDrawingsOpenAtLoadShowRestartAndSetNothingUp()
        ' Two drawings are already open when NETLOAD runs, so the add-in shows a dialog starting
        ' with 提示 and still records MANAGED as 1.
        Run(Sub()
                StartBare("plain.dwg", "frames.dwg")
                Host.Queue(AddInPath())
                Host.Command("NETLOAD")
                Pump()
                Assert.Contains(Dialogs, Function(d) d.StartsWith("提示"))
                Using k = AppKey()
                    Assert.Equal(1, k.GetValue("MANAGED"))
                End Using
                ' An empty pane list shows that this start added no status bar pane at all.
                Assert.Empty(Application.StatusBar.Panes)
            End Sub)
    End Sub
End Class
