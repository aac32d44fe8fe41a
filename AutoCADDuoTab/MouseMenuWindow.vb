' Builds and shows a floating mouse menu inside AutoCAD. The constructor reads command entries
' from the per-user AutoCAD registry branch, merges the subkey chosen by Key with the shared 公共对象
' subkey in the order MM_CPos picks, and lays the entries out as stacked rows of icon buttons in
' BBM. ReShow places the hidden window at the cursor or at its remembered spot and shows it as a
' modeless AutoCAD dialog, unless the constructor set ShowMe to False because it found no entries.
' Clicking a button sends that entry's name to the active drawing as a command; dragging the panel
' moves the window, and the close picture hides it so it can be reshown.
Imports System.Windows.Forms
Public Class MouseMenuWindow
    ''' <summary>
    ''' Backing store for the Key property; the constructor fills it before building the menu, and
    ''' the Load handler later copies it into the window title.
    ''' </summary>
    Dim Key1 As String
    Public Sub New(ByVal Key As String)
        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        CePanel1.BackColor = BBclr
        TableLayoutPanel1.BackColor = BBclr
        Me.Key = Key
        Me.Visible = False
        ' Places the window beside the cursor in the quadrant MMPos selects, MM_Dis pixels away: 1
        ' is above-left, 2 above-right, 3 below-left and 4 below-right. Each coordinate is clamped
        ' to 0 or to the working-area edge. Any other MMPos value leaves the designer position
        ' unchanged. ReShow repeats this placement each time it shows the window.
        Select Case MMPos
            Case 1
                ' Example: with cursor X 100, Width 300 and MM_Dis 10, the value is 100 - 300 - 10
                ' = -210, which Math.Max raises to 0 so the window stays on screen.
                Me.Left = Math.Max(0, Windows.Forms.Cursor.Position.X - Me.Width - MM_Dis)
                Me.Top = Math.Max(0, Windows.Forms.Cursor.Position.Y - Me.Height - MM_Dis)
            Case 2
                Me.Left = Math.Min(My.Computer.Screen.WorkingArea.Width - Me.Width, Windows.Forms.Cursor.Position.X + MM_Dis)
                Me.Top = Math.Max(0, Windows.Forms.Cursor.Position.Y - Me.Height - MM_Dis)
            Case 3
                Me.Left = Math.Max(0, Windows.Forms.Cursor.Position.X - Me.Width - MM_Dis)
                Me.Top = Math.Min(My.Computer.Screen.WorkingArea.Height - Me.Height, Windows.Forms.Cursor.Position.Y + MM_Dis)
            Case 4
                Me.Left = Math.Min(My.Computer.Screen.WorkingArea.Width - Me.Width, Windows.Forms.Cursor.Position.X + MM_Dis)
                Me.Top = Math.Min(My.Computer.Screen.WorkingArea.Height - Me.Height, Windows.Forms.Cursor.Position.Y + MM_Dis)
        End Select
        ' "Other" and "SoMany" read fixed subkeys, 其他对象 and 混合对象. Any other Key is used directly
        ' as the subkey name under MouseMenu. All three branches build the buttons in the same
        ' way.
        Select Case Key
            Case "Other"
                Dim AddKs As New List(Of String), BaseKs() As String = Nothing, Ks0(), TempKs() As String, RegK, RegK0 As Microsoft.Win32.RegistryKey
                ' Opens the subkey for this Key under the AutoCAD product root in
                ' HKEY_CURRENT_USER. Each value name in it becomes a button caption and command,
                ' and each value's data holds an image path and a description.
                RegK = My.Computer.Registry.CurrentUser.OpenSubKey(Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.Current.UserRegistryProductRootKey & "\Applications\AutoCAD Duotab.dll\MouseMenu\其他对象", True)
                Ks0 = RegK.GetValueNames
                RegK0 = My.Computer.Registry.CurrentUser.OpenSubKey(Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.Current.UserRegistryProductRootKey & "\Applications\AutoCAD Duotab.dll\MouseMenu\公共对象", True)
                TempKs = RegK0.GetValueNames
                ' MM_CPos sets the order: 0 lists the shared entries before the type-specific
                ' ones, 1 lists them after, and 2 omits the shared entries. Any other value leaves
                ' AddKs empty, so the menu is marked as not showable.
                Select Case MM_CPos
                    Case 0
                        AddKs.AddRange(TempKs)
                        AddKs.AddRange(Ks0)
                    Case 1
                        AddKs.AddRange(Ks0)
                        AddKs.AddRange(TempKs)
                    Case 2
                        AddKs.AddRange(Ks0)
                End Select
                BaseKs = AddKs.ToArray
                ' With no entries, ShowMe becomes False. ReShow then returns without showing the
                ' window, and BBM gets no strips.
                If BaseKs.Length = 0 Then
                    ShowMe = False
                Else
                    Dim J As Integer, Page As Integer = 0, S As String() = Nothing
                    ' Each pass builds one ToolStrip row holding up to MM_Max + 1 buttons. J only
                    ' counts the passes; Page picks the slice. Example: 7 entries with MM_Max 2
                    ' give J = 0, 3, 6, which makes three rows holding entries 0-2, 3-5 and 6.
                    For J = 0 To BaseKs.Length - 1 Step MM_Max + 1
                        Dim B As New ToolStrip
                        With B
                            .Dock = DockStyle.None
                            .GripStyle = ToolStripGripStyle.Hidden
                            .GripMargin = New Padding(0)
                            .Renderer = New CeMenuStripRenderer(False)
                        End With
                        ' The upper bound is clipped to the last index, so the final row may be
                        ' shorter. Example: Page 2 with MM_Max 2 covers 6 to Min(8, 6), which is
                        ' just index 6.
                        For I = Page * (MM_Max + 1) To Math.Min((Page + 1) * (MM_Max + 1) - 1, BaseKs.Length - 1)
                            Try
                                Dim tmp As New ToolStripButton
                                AddHandler tmp.MouseEnter, AddressOf B_MouseEnter
                                AddHandler tmp.MouseLeave, AddressOf B_MouseLeave
                                AddHandler tmp.Click, AddressOf B_click
                                ' The NullFile resource is set first. It stays as the icon when
                                ' the image file named in the registry cannot be loaded.
                                tmp.Image = My.Resources.NullFile
                                S = Nothing
                                Select Case MM_CPos
                                    Case 0
                                        ' Because the shared names come first when MM_CPos is 0,
                                        ' an index below TempKs.Length belongs to the shared key
                                        ' RegK0. Otherwise it belongs to RegK. Case 1 mirrors this
                                        ' with Ks0.Length as the boundary.
                                        If I <= TempKs.Length - 1 Then
                                            ' The value data is split on "|". Part 0 is an image
                                            ' file path and part 1 is a description for the
                                            ' tooltip.
                                            S = RegK0.GetValue(BaseKs(I)).ToString.Split("|")
                                        Else
                                            S = RegK.GetValue(BaseKs(I)).ToString.Split("|")
                                        End If
                                    Case 1
                                        If I <= Ks0.Length - 1 Then
                                            S = RegK.GetValue(BaseKs(I)).ToString.Split("|")
                                        Else
                                            S = RegK0.GetValue(BaseKs(I)).ToString.Split("|")
                                        End If
                                    Case 2
                                        S = RegK.GetValue(BaseKs(I)).ToString.Split("|")
                                End Select
                                Try
                                    ' An image that is missing or unreadable is ignored here, so
                                    ' the button keeps the NullFile icon and is still added.
                                    tmp.Image = Image.FromFile(S(0))
                                Catch ex As Exception

                                End Try
                                ' VB compares an empty string as equal to Nothing, so an empty
                                ' description leaves the tooltip as the name alone. Data with no
                                ' "|" has no part 1, and indexing it throws. The outer Try then
                                ' skips that button entirely.
                                If S(1) = Nothing Then
                                    tmp.ToolTipText = BaseKs(I)
                                Else
                                    tmp.ToolTipText = BaseKs(I) & vbLf & S(1)
                                End If
                                ' The value name stored in Tag is the command text that B_click
                                ' sends to AutoCAD.
                                tmp.Tag = BaseKs(I)
                                B.Items.Add(tmp)
                            Catch ex As Exception

                            End Try
                        Next
                        B.Left = 0
                        ' Rows are stacked by page number times the strip height. The Load handler
                        ' sizes the window height from this same per-strip height.
                        B.Top = Page * B.Height
                        BBM.Controls.Add(B)
                        Page += 1
                    Next
                End If
                RegK.Close()
                RegK0.Close()
            ' Builds the menu exactly as the "Other" branch does, but reads the 混合对象 subkey
            ' instead of 其他对象.
            Case "SoMany"
                Dim AddKs As New List(Of String), BaseKs() As String = Nothing, Ks0(), TempKs() As String, RegK, RegK0 As Microsoft.Win32.RegistryKey
                RegK = My.Computer.Registry.CurrentUser.OpenSubKey(Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.Current.UserRegistryProductRootKey & "\Applications\AutoCAD Duotab.dll\MouseMenu\混合对象", True)
                Ks0 = RegK.GetValueNames
                RegK0 = My.Computer.Registry.CurrentUser.OpenSubKey(Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.Current.UserRegistryProductRootKey & "\Applications\AutoCAD Duotab.dll\MouseMenu\公共对象", True)
                TempKs = RegK0.GetValueNames
                Select Case MM_CPos
                    Case 0
                        AddKs.AddRange(TempKs)
                        AddKs.AddRange(Ks0)
                    Case 1
                        AddKs.AddRange(Ks0)
                        AddKs.AddRange(TempKs)
                    Case 2
                        AddKs.AddRange(Ks0)
                End Select
                BaseKs = AddKs.ToArray
                If BaseKs.Length = 0 Then
                    ShowMe = False
                Else
                    Dim J As Integer, Page As Integer = 0, S As String() = Nothing
                    For J = 0 To BaseKs.Length - 1 Step MM_Max + 1
                        Dim B As New ToolStrip
                        With B
                            .Dock = DockStyle.None
                            .GripStyle = ToolStripGripStyle.Hidden
                            .GripMargin = New Padding(0)
                            .Renderer = New CeMenuStripRenderer(False)
                        End With
                        For I = Page * (MM_Max + 1) To Math.Min((Page + 1) * (MM_Max + 1) - 1, BaseKs.Length - 1)
                            Try
                                Dim tmp As New ToolStripButton
                                AddHandler tmp.MouseEnter, AddressOf B_MouseEnter
                                AddHandler tmp.MouseLeave, AddressOf B_MouseLeave
                                AddHandler tmp.Click, AddressOf B_click
                                tmp.Image = My.Resources.NullFile
                                S = Nothing
                                Select Case MM_CPos
                                    Case 0
                                        If I <= TempKs.Length - 1 Then
                                            S = RegK0.GetValue(BaseKs(I)).ToString.Split("|")
                                        Else
                                            S = RegK.GetValue(BaseKs(I)).ToString.Split("|")
                                        End If
                                    Case 1
                                        If I <= Ks0.Length - 1 Then
                                            S = RegK.GetValue(BaseKs(I)).ToString.Split("|")
                                        Else
                                            S = RegK0.GetValue(BaseKs(I)).ToString.Split("|")
                                        End If
                                    Case 2
                                        S = RegK.GetValue(BaseKs(I)).ToString.Split("|")
                                End Select
                                Try
                                    tmp.Image = Image.FromFile(S(0))
                                Catch ex As Exception

                                End Try
                                If S(1) = Nothing Then
                                    tmp.ToolTipText = BaseKs(I)
                                Else
                                    tmp.ToolTipText = BaseKs(I) & vbLf & S(1)
                                End If
                                tmp.Tag = BaseKs(I)
                                B.Items.Add(tmp)
                            Catch ex As Exception

                            End Try
                        Next
                        B.Left = 0
                        B.Top = Page * B.Height
                        BBM.Controls.Add(B)
                        Page += 1
                    Next
                End If
                RegK.Close()
                RegK0.Close()
            Case Else
                ' OpenSubKey returns Nothing when the subkey for this Key does not exist. That
                ' case falls through to the Else branch below.
                Dim RegK = My.Computer.Registry.CurrentUser.OpenSubKey(Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.Current.UserRegistryProductRootKey & "\Applications\AutoCAD Duotab.dll\MouseMenu\" & Key, True)
                If RegK IsNot Nothing Then
                    Dim AddKs As New List(Of String), BaseKs() As String = Nothing, Ks0(), TempKs() As String, RegK0 As Microsoft.Win32.RegistryKey
                    Ks0 = RegK.GetValueNames
                    RegK0 = My.Computer.Registry.CurrentUser.OpenSubKey(Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.Current.UserRegistryProductRootKey & "\Applications\AutoCAD Duotab.dll\MouseMenu\公共对象", True)
                    TempKs = RegK0.GetValueNames
                    Select Case MM_CPos
                        Case 0
                            AddKs.AddRange(TempKs)
                            AddKs.AddRange(Ks0)
                        Case 1
                            AddKs.AddRange(Ks0)
                            AddKs.AddRange(TempKs)
                        Case 2
                            AddKs.AddRange(Ks0)
                    End Select
                    BaseKs = AddKs.ToArray
                    If BaseKs.Length = 0 Then
                        ShowMe = False
                    Else
                        Dim J As Integer, Page As Integer = 0, S As String() = Nothing
                        For J = 0 To BaseKs.Length - 1 Step MM_Max + 1
                            Dim B As New ToolStrip
                            With B
                                .Dock = DockStyle.None
                                .GripStyle = ToolStripGripStyle.Hidden
                                .GripMargin = New Padding(0)
                                .Renderer = New CeMenuStripRenderer(False)
                            End With
                            For I = Page * (MM_Max + 1) To Math.Min((Page + 1) * (MM_Max + 1) - 1, BaseKs.Length - 1)
                                Try
                                    Dim tmp As New ToolStripButton
                                    AddHandler tmp.MouseEnter, AddressOf B_MouseEnter
                                    AddHandler tmp.MouseLeave, AddressOf B_MouseLeave
                                    AddHandler tmp.Click, AddressOf B_click
                                    tmp.Image = My.Resources.NullFile
                                    S = Nothing
                                    Select Case MM_CPos
                                        Case 0
                                            If I <= TempKs.Length - 1 Then
                                                S = RegK0.GetValue(BaseKs(I)).ToString.Split("|")
                                            Else
                                                S = RegK.GetValue(BaseKs(I)).ToString.Split("|")
                                            End If
                                        Case 1
                                            If I <= Ks0.Length - 1 Then
                                                S = RegK.GetValue(BaseKs(I)).ToString.Split("|")
                                            Else
                                                S = RegK0.GetValue(BaseKs(I)).ToString.Split("|")
                                            End If
                                        Case 2
                                            S = RegK.GetValue(BaseKs(I)).ToString.Split("|")
                                    End Select
                                    Try
                                        tmp.Image = Image.FromFile(S(0))
                                    Catch ex As Exception

                                    End Try
                                    If S(1) = Nothing Then
                                        tmp.ToolTipText = BaseKs(I)
                                    Else
                                        tmp.ToolTipText = BaseKs(I) & vbLf & S(1)
                                    End If
                                    tmp.Tag = BaseKs(I)
                                    B.Items.Add(tmp)
                                Catch ex As Exception

                                End Try
                            Next
                            B.Left = 0
                            B.Top = Page * B.Height
                            BBM.Controls.Add(B)
                            Page += 1
                        Next
                    End If
                    ' Only the shared key is closed here. RegK is closed after the If, so both
                    ' branches share that one check.
                    RegK0.Close()
                Else
                    ' When no subkey exists for this Key, the menu is built from the shared 公共对象
                    ' entries alone. Each index then maps directly to RegK0, with no source
                    ' selection needed.
                    Dim RegK0 = My.Computer.Registry.CurrentUser.OpenSubKey(Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.Current.UserRegistryProductRootKey & "\Applications\AutoCAD Duotab.dll\MouseMenu\公共对象", True)
                    Dim Ks0() As String = RegK0.GetValueNames
                    If Ks0.Length = 0 Then
                        ShowMe = False
                    Else
                        Dim J As Integer, Page As Integer = 0, S As String() = Nothing
                        For J = 0 To Ks0.Length - 1 Step MM_Max + 1
                            Dim B As New ToolStrip
                            With B
                                .Dock = DockStyle.None
                                .GripStyle = ToolStripGripStyle.Hidden
                                .GripMargin = New Padding(0)
                                .Renderer = New CeMenuStripRenderer(False)
                            End With
                            For I = Page * (MM_Max + 1) To Math.Min((Page + 1) * (MM_Max + 1) - 1, Ks0.Length - 1)
                                Try
                                    Dim tmp As New ToolStripButton
                                    AddHandler tmp.MouseEnter, AddressOf B_MouseEnter
                                    AddHandler tmp.MouseLeave, AddressOf B_MouseLeave
                                    AddHandler tmp.Click, AddressOf B_click
                                    tmp.Image = My.Resources.NullFile
                                    S = Nothing
                                    S = RegK0.GetValue(Ks0(I)).ToString.Split("|")
                                    Try
                                        tmp.Image = Image.FromFile(S(0))
                                    Catch ex As Exception

                                    End Try
                                    If S(1) = Nothing Then
                                        tmp.ToolTipText = Ks0(I)
                                    Else
                                        tmp.ToolTipText = Ks0(I) & vbLf & S(1)
                                    End If
                                    tmp.Tag = Ks0(I)
                                    B.Items.Add(tmp)
                                Catch ex As Exception

                                End Try
                            Next
                            B.Left = 0
                            B.Top = Page * B.Height
                            BBM.Controls.Add(B)
                            Page += 1
                        Next
                    End If
                    RegK0.Close()
                End If
                ' RegK is closed only when it was opened. In the fallback path it is Nothing, and
                ' RegK0 there was already closed above.
                If RegK IsNot Nothing Then RegK.Close()
        End Select
    End Sub
    Public Property Key As String
        Get
            Return Key1
        End Get
        Set(value As String)
            Key1 = value
        End Set
    End Property
    ''' <summary>
    ''' Defaults to True, so a window is showable unless the constructor found no entries.
    ''' </summary>
    Dim Showme1 As Boolean = True
    Public Property ShowMe As Boolean
        Get
            Return Showme1
        End Get
        Set(value As Boolean)
            Showme1 = value
        End Set
    End Property
    ''' <summary>
    ''' Shows the prebuilt menu again without rebuilding it. When M is True, the window is placed at
    ''' the cursor as in the constructor, and that spot is saved in LastPoint. When M is False, the
    ''' saved spot is reused, or the window is centered if nothing has been saved yet.
    ''' </summary>
    Friend Sub ReShow(ByVal Parent As IWin32Window, Optional M As Boolean = True)
        If Not ShowMe Then Exit Sub
        Me.Visible = False
        If M Then
            Select Case MMPos
                Case 1
                    Me.Left = Math.Max(0, Windows.Forms.Cursor.Position.X - Me.Width - MM_Dis)
                    Me.Top = Math.Max(0, Windows.Forms.Cursor.Position.Y - Me.Height - MM_Dis)
                Case 2
                    Me.Left = Math.Min(My.Computer.Screen.WorkingArea.Width - Me.Width, Windows.Forms.Cursor.Position.X + MM_Dis)
                    Me.Top = Math.Max(0, Windows.Forms.Cursor.Position.Y - Me.Height - MM_Dis)
                Case 3
                    Me.Left = Math.Max(0, Windows.Forms.Cursor.Position.X - Me.Width - MM_Dis)
                    Me.Top = Math.Min(My.Computer.Screen.WorkingArea.Height - Me.Height, Windows.Forms.Cursor.Position.Y + MM_Dis)
                Case 4
                    Me.Left = Math.Min(My.Computer.Screen.WorkingArea.Width - Me.Width, Windows.Forms.Cursor.Position.X + MM_Dis)
                    Me.Top = Math.Min(My.Computer.Screen.WorkingArea.Height - Me.Height, Windows.Forms.Cursor.Position.Y + MM_Dis)
            End Select
            ' Saving the cursor-based spot lets a later call with M = False reopen the menu in the
            ' same place.
            LastPoint = Me.Location
        Else
            If LastPoint <> Nothing Then
                Me.Location = LastPoint
            Else
                ' Centers the window in the working area using integer division. Example: a width
                ' of 1920 and a window of 300 give (1920 - 300) \ 2 = 810.
                Me.Left = (My.Computer.Screen.WorkingArea.Width - Me.Width) \ 2
                Me.Top = (My.Computer.Screen.WorkingArea.Height - Me.Height) \ 2
            End If
        End If
        ' The window is shown at 10% opacity through AutoCAD's modeless dialog call. The AutoCAD
        ' main window handle is then passed to Com.SetForegroundWindow.
        Me.Opacity = 0.1
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(Me)
        Com.SetForegroundWindow(Autodesk.AutoCAD.ApplicationServices.Core.Application.MainWindow.Handle)
    End Sub
    ''' <summary>
    ''' Shared by every menu button and the panel. Pointing at either gives this window focus, and
    ''' leaving passes the AutoCAD main window handle back to Com.SetForegroundWindow.
    ''' </summary>
    Private Sub B_MouseEnter(sender As Object, e As EventArgs) Handles TableLayoutPanel1.MouseEnter
        Focus()
    End Sub
    Private Sub B_MouseLeave(sender As Object, e As EventArgs) Handles TableLayoutPanel1.MouseLeave
        Com.SetForegroundWindow(Autodesk.AutoCAD.ApplicationServices.Core.Application.MainWindow.Handle)
    End Sub
    Private Sub B_click(sender As Object, e As EventArgs)
        ' Tag holds the registry value name set when the button was built; sender is read
        ' late-bound.
        Dim S As String = sender.tag
        ' A linefeed is appended so the name is entered as a command in the active document. The
        ' remaining arguments activate the document, leave inactive documents alone and echo the
        ' command.
        Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.SendStringToExecute(S & vbLf, True, False, True)
    End Sub
    ''' <summary>
    ''' Sizes the window from the strips the constructor added. The height is the row count times
    ''' the first strip's height, plus 2. The width is the widest strip plus 9, with 10 as a
    ''' minimum. This requires at least one strip in BBM, which holds whenever ReShow shows the
    ''' window, because it refuses when ShowMe is False.
    ''' </summary>
    Private Sub MouseMenuWindow_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Text = Key
        Me.Height = BBM.Controls.Count * BBM.Controls(0).Height + 2
        Me.Width = 10
        For Each Strip As ToolStrip In BBM.Controls
            Me.Width = Math.Max(Me.Width, Strip.Width + 9)
        Next
        Com.SetForegroundWindow(Autodesk.AutoCAD.ApplicationServices.Core.Application.MainWindow.Handle)
    End Sub
    Private Sub PictureBox1_MouseDown(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseDown
        ' MMClose2, MMClose1 and MMClose0 switch the close picture between pressed, hovered and
        ' normal looks as the mouse moves.
        Me.PictureBox1.Image = My.Resources.MMClose2
    End Sub
    Private Sub PictureBox1_MouseEnter(sender As Object, e As EventArgs) Handles PictureBox1.MouseEnter
        Me.Focus()
        Me.PictureBox1.Image = My.Resources.MMClose1
    End Sub
    Private Sub PictureBox1_MouseLeave(sender As Object, e As EventArgs) Handles PictureBox1.MouseLeave
        Me.PictureBox1.Image = My.Resources.MMClose0
        Com.SetForegroundWindow(Autodesk.AutoCAD.ApplicationServices.Core.Application.MainWindow.Handle)
    End Sub
    Private Sub PictureBox1_MouseUp(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseUp
        Me.PictureBox1.Image = My.Resources.MMClose1
    End Sub
    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        ' Hides instead of closing, so the window keeps its built strips and ReShow can show it
        ' again.
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Moving is True only between a left-button press and release on the panel. old holds the
    ''' press point in panel coordinates.
    ''' </summary>
    Dim Moving As Boolean = False
    Dim old(1) As Double
    Private Sub MouseMenuWindow_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TableLayoutPanel1.MouseDown

        If e.Button = MouseButtons.Left Then
            Moving = True
            ' Stores where inside the panel the drag started, so each move can shift the window by
            ' the offset from that point.
            old(0) = e.X
            old(1) = e.Y
        End If
    End Sub
    Private Sub MouseMenuWindow_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TableLayoutPanel1.MouseMove
        'Left,Top 属性是窗体的属性，可以获取指定的位移
        If (Moving = True) Then
            ' The window follows the mouse by its offset from the press point, clamped to the
            ' working area. Example: Left 100, pressed at X 20 and now at X 35, gives Left 115.
            Me.Left = Math.Min(Math.Max(0, Me.Left + e.X - old(0)), My.Computer.Screen.WorkingArea.Width - Me.Width) 'e.X 是鼠标相对窗体的位移
            Me.Top = Math.Min(Math.Max(0, Me.Top + e.Y - old(1)), My.Computer.Screen.WorkingArea.Height - Me.Height) 'e.Y 是鼠标相对窗体的位移
        End If
    End Sub
    Private Sub MouseMenuWindow_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TableLayoutPanel1.MouseUp
        ' Ends the drag. Without this reset, any later mouse movement over the panel would keep
        ' moving the window.
        Moving = False
    End Sub
End Class
