''' <summary>
''' 局域网消息设置：本机的工作名和端口（存于本插件的注册表项），以及回答了 @LIST 的在线工作站。
''' CeButton3 向局域网查询在线工作站。
''' </summary>
Public Class LocalWorkSet : Inherits CeDialog
    Friend WithEvents CeButton3 As New CeButton With {.Text = "查询在线", .Location = New Point(12, 206), .Size = New Size(80, 26)}
    Friend NameBox As New CeTextbox With {.Location = New Point(100, 12), .Size = New Size(160, 21)}
    Friend PortBox As New CeNumericUpDown With {.Location = New Point(100, 42), .Size = New Size(80, 21), .Minimum = 1024, .Maximum = 65535}
    Friend OnlineList As New CeListBox With {.Location = New Point(12, 96), .Size = New Size(248, 100)}

    Public Sub New()
        MyBase.New("工作组通信设置", New Size(272, 244), "本机工作名：")
        Me.Controls.AddRange(New Control() {NameBox,
            New Label With {.Text = "端口：", .Location = New Point(10, 45), .AutoSize = True}, PortBox,
            New Label With {.Text = "在线工作站：", .Location = New Point(10, 76), .AutoSize = True}, OnlineList, CeButton3})
        UDP.LoadSet()
        NameBox.Text = UDP.WorkName
        PortBox.Value = UDP.UsePort
        ShowOnline()
    End Sub

    Friend Sub ShowOnline()
        OnlineList.Items.Clear()
        OnlineList.Items.AddRange(UDP.Online.ToArray())
    End Sub

    Private Sub CeButton1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CeButton1.Click
        Using RegKey As Microsoft.Win32.RegistryKey = UDP.AppKey()
            RegKey.SetValue("WORKNAME", NameBox.Text.Replace("|", " "))
            RegKey.SetValue("UDPPORT", CInt(PortBox.Value), Microsoft.Win32.RegistryValueKind.DWord)
        End Using
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>向 UsePort 广播 @LIST，回答陆续列在上面。</summary>
    Private Sub CeButton3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CeButton3.Click
        UDP.Online.Clear()
        ShowOnline()
        If Not UDP.Send(New Net.IPEndPoint(Net.IPAddress.Broadcast, UDP.UsePort), New MessageClass("@LIST", MessageClass.MsgFlags.Online, UDP.WorkName).CovertToString()) Then
            MsgBox("查询没有发送成功。", 64, "工作组通信")
        End If
    End Sub

    ''' <summary>关闭后按（新的）设置重新收听。</summary>
    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        MyBase.OnFormClosed(e)
        UDP.Listen()
    End Sub
End Class
