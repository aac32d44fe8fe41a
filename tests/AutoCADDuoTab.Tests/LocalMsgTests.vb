Imports System.Net
Imports AcadStandIn
Imports AutoCAD_DuoTab

''' <summary>Local messages — the egg, the settings, UDP on the loopback only.</summary>
Public Class LocalMsgTests
    ''' <summary>
    ''' Binding to port 0 lets the system pick an unused UDP port, which is read back from the local
    ''' end point; the Using block closes the socket before returning, so the code under test can
    ''' bind the same port.
    ''' </summary>
    Private Shared Function FreePort() As Integer
        Using C As New Sockets.UdpClient(0)
            Return CType(C.Client.LocalEndPoint, IPEndPoint).Port
        End Using
    End Function

    ''' <summary>
    ''' Datagrams are handled asynchronously, so this polls the command history for up to five
    ''' seconds, pumping messages 50 ms at a time; the final Assert.Contains fails with the whole
    ''' history if the text never arrived.
    ''' </summary>
    Private Shared Sub WaitFor(ByVal what As String)
        Dim until As Date = Now.AddSeconds(5)
        Do While Not Host.History.Contains(what) AndAlso Now < until
            Pump(50)
        Loop
        Assert.Contains(what, Host.History)
    End Sub

    <Fact>
    Public Sub FirstColonStoresTheEggOpensTheSettingsKeepsThemAndListens()
        Run(Sub()
                Dim port As Integer = FreePort(), hidden As Boolean
                Start({"plain.dwg"})
                ' Before the command the local-message item is unavailable, so the check after the
                ' command proves the egg is what turns it on.
                Assert.False(Com.TP.LocalMsg.Available)
                ' The two answers match, in order, the two dialogs the command raises: the first
                ' (the egg message, checked below by its prefix) is dismissed with False, and the
                ' second fills in and confirms the settings form.
                Answer(Function(f) False)
                Answer(Function(f As Form)
                           Dim S As LocalWorkSet = CType(f, LocalWorkSet)
                           hidden = Not S.CeButton3.Visible
                           ' The name holds a '|', but the registry keeps "甲 站" (asserted below),
                           ' so the pipe is replaced by a space when stored.
                           S.NameBox.Text = "甲|站"
                           S.PortBox.Value = port
                           S.CeButton1.PerformClick()
                           Return True
                       End Function)
                ' N marks where this command's dialogs start in Dialogs, so the two titles are
                ' checked by position.
                Dim N As Integer = Dialogs.Count
                Host.Command("：")
                Pump(300)
                Assert.StartsWith("彩蛋", Dialogs(N))
                Assert.Equal("工作组通信设置", Dialogs(N + 1))
                Assert.True(hidden)
                Assert.True(Com.TP.LocalMsg.Available AndAlso Com.TP.ToolStripSeparator6.Available)
                Using K = AppKey()
                    Assert.Equal(GetSystemCode.MachineCode(), K.GetValue("EGG"))
                    Assert.Equal("甲 站", K.GetValue("WORKNAME"))
                    Assert.Equal(port, K.GetValue("UDPPORT"))
                End Using
                Assert.True(UDP.EggOn())
                ' Opened again it shows the kept settings; closed, it listens again.
                Dim W As New LocalWorkSet
                Assert.Equal("甲 站", W.NameBox.Text)
                W.Show()
                W.Close()
                ' A message sent from the loopback is shown as sender(address)：text, so the
                ' history line names both 乙 and 127.0.0.1.
                Assert.True(UDP.Send(New IPEndPoint(IPAddress.Loopback, port), New MessageClass("早", MessageClass.MsgFlags.Message, "乙").CovertToString()))
                WaitFor("乙(127.0.0.1)：早")
            End Sub)
    End Sub

    <Fact>
    Public Sub StartWithTheEggShowsMessagesWithTheirSenderAndAnswersList()
        Run(Sub()
                Dim port As Integer = FreePort()
                ' Starting with EGG, the name and the port already stored makes the item available
                ' at once and starts listening without the command.
                Start({"plain.dwg"}, "EGG", GetSystemCode.MachineCode(), "WORKNAME", "乙站", "UDPPORT", port)
                Assert.True(Com.TP.LocalMsg.Available)
                ' H records the history length, so the Substring check below sees only what these
                ' three datagrams added.
                Dim Lo As New IPEndPoint(IPAddress.Loopback, port), H As Integer = Host.History.Length
                ' The garbage datagram and the one with an unknown flag go first; the exact
                ' Substring match proves both were dropped without writing anything, and the '|'
                ' inside the real message survives intact.
                Assert.True(UDP.Send(Lo, "garbage"))
                Assert.True(UDP.Send(Lo, "Bogus|甲站|x"))
                Assert.True(UDP.Send(Lo, New MessageClass("你好 a|b", MessageClass.MsgFlags.Message, "甲站").CovertToString()))
                WaitFor("甲站(127.0.0.1)：你好 a|b")
                Assert.Equal(vbLf & "甲站(127.0.0.1)：你好 a|b" & vbLf, Host.History.Substring(H))

                ' Online is cleared so that the check below sees only what the reply to @LIST
                ' added.
                UDP.Online.Clear()
                ' An Online-flagged @LIST request is answered with the local work name and
                ' address, which appears in the history and becomes the only entry in Online.
                Assert.True(UDP.Send(Lo, New MessageClass("@LIST", MessageClass.MsgFlags.Online, "甲站").CovertToString()))
                WaitFor("在线：乙站(127.0.0.1)")
                Assert.Equal({"乙站(127.0.0.1)"}, UDP.Online)
            End Sub)
    End Sub
End Class
