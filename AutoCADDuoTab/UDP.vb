Imports System.Net
Imports System.Net.Sockets
''' <summary>
''' Local messages: this station's work name and port (registry WORKNAME, UDPPORT), sending, and listening on UsePort.
''' </summary>
Module UDP
    ''' <summary>
    ''' The open LocalWorkSet window, if any; Handle refreshes its online list only while it exists
    ''' and is not disposed.
    ''' </summary>
    Public UDPSet As LocalWorkSet
    Public UsePort As Integer = 8700
    Public WorkName As String = ""
    ''' <summary>The stations that answered @LIST: "work name(address)"</summary>
    Public Online As New List(Of String)
    ''' <summary>
    ''' The client currently listening; each receive thread compares its own client with this field
    ''' to learn whether it has been replaced.
    ''' </summary>
    Dim Listener As UdpClient
    ''' <summary>
    ''' A hidden control whose handle belongs to the thread that first calls Listen, so BeginInvoke
    ''' runs Handle on that thread rather than on a receive thread.
    ''' </summary>
    Dim UI As Control

    Friend Function AppKey() As Microsoft.Win32.RegistryKey
        Return My.Computer.Registry.CurrentUser.CreateSubKey(DocumentsTabPanel.AppKeyName)
    End Function

    Public Function EggOn() As Boolean
        Using RegKey As Microsoft.Win32.RegistryKey = AppKey()
            Return RegKey.GetValue("EGG", "") = GetSystemCode.MachineCode
        End Using
    End Function

    Public Sub LoadSet()
        Using RegKey As Microsoft.Win32.RegistryKey = AppKey()
            WorkName = RegKey.GetValue("WORKNAME", My.Computer.Name)
            ' The stored value is converted to Integer implicitly; a value that cannot be
            ' converted throws here, before Listen's Try.
            UsePort = RegKey.GetValue("UDPPORT", 8700)
        End Using
    End Sub

    Public Function Send(ByVal EP As IPEndPoint, ByVal Text As String) As Boolean
        Try
            Using Client As New UdpClient
                ' Allows EP to be a broadcast address as well as a single station.
                Client.EnableBroadcast = True
                Dim BtArr() As Byte = System.Text.Encoding.UTF8.GetBytes(Text)
                ' True only when every byte went out; any exception, such as an unreachable
                ' address, gives False.
                Return Client.Send(BtArr, BtArr.Length, EP) = BtArr.Length
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads the settings and listens (again) on UsePort; received messages are handed to the UI thread.
    ''' </summary>
    Public Sub Listen()
        LoadSet()
        If UI Is Nothing Then
            UI = New Control
            UI.CreateControl()
        End If
        Dim Old As UdpClient = Listener
        ' Cleared before the old client is closed, so the old thread's failing Receive finds
        ' Listener IsNot its client and ends instead of looping.
        Listener = Nothing
        If Old IsNot Nothing Then Old.Close()
        Try
            ' Fails when the port is taken or out of range; Listener then stays Nothing and only
            ' the message is shown.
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
                ' Ends once closed (port changed); after other errors listening goes on
                If Listener IsNot Client Then Exit Sub
                Continue Do
            End Try
            ' Messages that FromString cannot parse come back as Nothing and are dropped.
            If Msg IsNot Nothing Then UI.BeginInvoke(New Action(Of MessageClass, IPEndPoint)(AddressOf Handle), Msg, From)
        Loop
    End Sub

    Private Sub Handle(ByVal Msg As MessageClass, ByVal From As IPEndPoint)
        Dim Who As String = Msg.WorkName & "(" & From.Address.ToString() & ")"
        Select Case Msg.Flag
            Case MessageClass.MsgFlags.Message
                Say(Who & "：" & Msg.Text)
            Case MessageClass.MsgFlags.Online
                ' The reply goes to the sender's address on this station's own UsePort, not the
                ' sender's source port, because Send uses a fresh client with a temporary port
                ' each time.
                Send(New IPEndPoint(From.Address, UsePort), New MessageClass("", MessageClass.MsgFlags.OnlineBack, WorkName).CovertToString())
            Case MessageClass.MsgFlags.OnlineBack
                If Not Online.Contains(Who) Then Online.Add(Who)
                Say("在线：" & Who)
                If UDPSet IsNot Nothing AndAlso Not UDPSet.IsDisposed Then UDPSet.ShowOnline()
        End Select
    End Sub

    ''' <summary>Writes to the current drawing's command line.</summary>
    Private Sub Say(ByVal Message As String)
        Dim acDoc As Autodesk.AutoCAD.ApplicationServices.Document = Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        ' With no active drawing the message is dropped.
        If acDoc IsNot Nothing Then acDoc.Editor.WriteMessage(vbLf & Message & vbLf)
    End Sub
End Module
