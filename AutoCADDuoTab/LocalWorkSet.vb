''' <summary>
''' Local message settings: this station's work name and port (kept in this add-in's registry key), and the online stations that answered @LIST.
''' CeButton3 asks the local network for the online stations.
''' </summary>
Public Class LocalWorkSet : Inherits CeDialog
    Friend WithEvents CeButton3 As New CeButton
    Friend NameBox As New CeTextbox
    Friend PortBox As New CeNumericUpDown
    Friend OnlineList As New CeListBox

    Public Sub New()
        MyBase.New("工作组通信设置", New Size(272, 244), "本机工作名：")
        CeButton3.Text = "查询在线"
        CeButton3.Location = New Point(12, 206)
        CeButton3.Size = New Size(80, 26)
        NameBox.Location = New Point(100, 12)
        NameBox.Size = New Size(160, 21)
        PortBox.Location = New Point(100, 42)
        PortBox.Size = New Size(80, 21)
        PortBox.Minimum = 1024
        PortBox.Maximum = 65535
        OnlineList.Location = New Point(12, 96)
        OnlineList.Size = New Size(248, 100)
        Dim PortLabel As New Label
        PortLabel.Text = "端口："
        PortLabel.Location = New Point(10, 45)
        PortLabel.AutoSize = True
        Dim OnlineLabel As New Label
        OnlineLabel.Text = "在线工作站："
        OnlineLabel.Location = New Point(10, 76)
        OnlineLabel.AutoSize = True
        Me.Controls.AddRange(New Control() {NameBox, PortLabel, PortBox, OnlineLabel, OnlineList, CeButton3})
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

    ''' <summary>Broadcasts @LIST to UsePort; the answers are listed above as they come.</summary>
    Private Sub CeButton3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CeButton3.Click
        UDP.Online.Clear()
        ShowOnline()
        If Not UDP.Send(New Net.IPEndPoint(Net.IPAddress.Broadcast, UDP.UsePort), New MessageClass("@LIST", MessageClass.MsgFlags.Online, UDP.WorkName).CovertToString()) Then
            MsgBox("查询没有发送成功。", MsgBoxStyle.Information, "工作组通信")
        End If
    End Sub

    ''' <summary>After closing, listens again by the (new) settings.</summary>
    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        MyBase.OnFormClosed(e)
        UDP.Listen()
    End Sub
End Class
