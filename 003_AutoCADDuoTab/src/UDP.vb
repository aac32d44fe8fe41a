Imports System.Net
Imports System.Net.Sockets
''' <summary>
''' 局域网消息：本机工作名和端口（注册表 WORKNAME、UDPPORT），发送，以及在 UsePort 上收听。
''' </summary>
Module UDP
    Public UDPSet As LocalWorkSet
    Public UsePort As Integer = 8700
    Public WorkName As String = ""
    ''' <summary>回答过 @LIST 的工作站："工作名(地址)"</summary>
    Public Online As New List(Of String)
    Dim Listener As UdpClient
    Dim UI As Control

    Friend Function AppKey() As Microsoft.Win32.RegistryKey
        Return My.Computer.Registry.CurrentUser.CreateSubKey(DocumentsTabPanel.AppKeyName)
    End Function

    Public Function EggOn() As Boolean
        Using RegKey As Microsoft.Win32.RegistryKey = AppKey()
            Return RegKey.GetValue("EGG", "") = GetSystemCode.j
        End Using
    End Function

    Public Sub LoadSet()
        Using RegKey As Microsoft.Win32.RegistryKey = AppKey()
            WorkName = RegKey.GetValue("WORKNAME", My.Computer.Name)
            UsePort = RegKey.GetValue("UDPPORT", 8700)
        End Using
    End Sub

    Public Function Send(ByVal EP As IPEndPoint, ByVal Text As String) As Boolean
        Try
            Using Client As New UdpClient
                Client.EnableBroadcast = True
                Dim BtArr() As Byte = System.Text.Encoding.UTF8.GetBytes(Text)
                Return Client.Send(BtArr, BtArr.Length, EP) = BtArr.Length
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 读入设置，（重新）在 UsePort 上收听；收到的消息交给界面线程处理。
    ''' </summary>
    Public Sub Listen()
        LoadSet()
        If UI Is Nothing Then
            UI = New Control
            UI.CreateControl()
        End If
        Dim Old As UdpClient = Listener
        Listener = Nothing
        If Old IsNot Nothing Then Old.Close()
        Try
            Dim Client As New UdpClient(New IPEndPoint(IPAddress.Any, UsePort))
            Listener = Client
            Dim ReceiveThread As New Threading.Thread(AddressOf Receive)
            ReceiveThread.IsBackground = True
            ReceiveThread.Start(Client)
        Catch ex As Exception
            Say("工作组通信：端口 " & UsePort & " 无法使用（" & ex.Message & "）")
        End Try
    End Sub

    Private Sub Receive(ByVal ClientObj As Object)
        Dim Client As UdpClient = ClientObj
        Do
            Dim From As New IPEndPoint(IPAddress.Any, 0)
            Dim Msg As MessageClass
            Try
                Msg = MessageClass.FromString(System.Text.Encoding.UTF8.GetString(Client.Receive(From)))
            Catch ex As Exception
                ' 关闭（换端口）后结束，其它错误继续收听
                If Listener IsNot Client Then Exit Sub
                Continue Do
            End Try
            If Msg IsNot Nothing Then UI.BeginInvoke(New Action(Of MessageClass, IPEndPoint)(AddressOf Handle), Msg, From)
        Loop
    End Sub

    Private Sub Handle(ByVal Msg As MessageClass, ByVal From As IPEndPoint)
        Dim Who As String = Msg.WorkName & "(" & From.Address.ToString() & ")"
        Select Case Msg.Flag
            Case MessageClass.MsgFlags.Message
                Say(Who & "：" & Msg.Text)
            Case MessageClass.MsgFlags.Online
                Send(New IPEndPoint(From.Address, UsePort), New MessageClass("", MessageClass.MsgFlags.OnlineBack, WorkName).CovertToString())
            Case MessageClass.MsgFlags.OnlineBack
                If Not Online.Contains(Who) Then Online.Add(Who)
                Say("在线：" & Who)
                If UDPSet IsNot Nothing AndAlso Not UDPSet.IsDisposed Then UDPSet.ShowOnline()
        End Select
    End Sub

    ''' <summary>写到当前图纸的命令行。</summary>
    Private Sub Say(ByVal Message As String)
        Dim acDoc As Autodesk.AutoCAD.ApplicationServices.Document = Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        If acDoc IsNot Nothing Then acDoc.Editor.WriteMessage(vbLf & Message & vbLf)
    End Sub
End Module
