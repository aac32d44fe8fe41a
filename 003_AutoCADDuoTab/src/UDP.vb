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
        Using K As Microsoft.Win32.RegistryKey = AppKey()
            Return K.GetValue("EGG", "") = GetSystemCode.j
        End Using
    End Function

    Public Sub LoadSet()
        Using K As Microsoft.Win32.RegistryKey = AppKey()
            WorkName = K.GetValue("WORKNAME", My.Computer.Name)
            UsePort = K.GetValue("UDPPORT", 8700)
        End Using
    End Sub

    Public Function Send(ByVal EP As IPEndPoint, ByVal Text As String) As Boolean
        Try
            Using C As New UdpClient
                C.EnableBroadcast = True
                Dim B() As Byte = System.Text.Encoding.UTF8.GetBytes(Text)
                Return C.Send(B, B.Length, EP) = B.Length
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
        If UI Is Nothing Then UI = New Control : UI.CreateControl()
        Dim Old As UdpClient = Listener
        Listener = Nothing
        If Old IsNot Nothing Then Old.Close()
        Try
            Dim C As New UdpClient(New IPEndPoint(IPAddress.Any, UsePort))
            Listener = C
            Dim T As New Threading.Thread(Sub() Receive(C))
            T.IsBackground = True
            T.Start()
        Catch ex As Exception
            Say("工作组通信：端口 " & UsePort & " 无法使用（" & ex.Message & "）")
        End Try
    End Sub

    Private Sub Receive(ByVal C As UdpClient)
        Do
            Dim From As New IPEndPoint(IPAddress.Any, 0)
            Dim M As MessageClass
            Try
                M = MessageClass.FromString(System.Text.Encoding.UTF8.GetString(C.Receive(From)))
            Catch ex As Exception
                ' 关闭（换端口）后结束，其它错误继续收听
                If Listener IsNot C Then Exit Sub
                Continue Do
            End Try
            If M IsNot Nothing Then UI.BeginInvoke(New MethodInvoker(Sub() Handle(M, From)))
        Loop
    End Sub

    Private Sub Handle(ByVal M As MessageClass, ByVal From As IPEndPoint)
        Dim Who As String = M.WorkName & "(" & From.Address.ToString() & ")"
        Select Case M.Flag
            Case MessageClass.MsgFlags.Message
                Say(Who & "：" & M.Text)
            Case MessageClass.MsgFlags.Online
                Send(New IPEndPoint(From.Address, UsePort), New MessageClass("", MessageClass.MsgFlags.OnlineBack, WorkName).CovertToString())
            Case MessageClass.MsgFlags.OnlineBack
                If Not Online.Contains(Who) Then Online.Add(Who)
                Say("在线：" & Who)
                If UDPSet IsNot Nothing AndAlso Not UDPSet.IsDisposed Then UDPSet.ShowOnline()
        End Select
    End Sub

    ''' <summary>写到当前图纸的命令行。</summary>
    Private Sub Say(ByVal S As String)
        Dim D As Autodesk.AutoCAD.ApplicationServices.Document = Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        If D IsNot Nothing Then D.Editor.WriteMessage(vbLf & S & vbLf)
    End Sub
End Module
