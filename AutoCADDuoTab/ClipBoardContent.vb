''' <summary>
''' Keeps a clipboard history of up to 24 entries and a list of named AutoCAD selection sets, each
''' set bound to one drawing. On load it reads its settings from the user registry under the product
''' root key, sets the toggle button images, and registers for clipboard notices: as a format
''' listener on Windows major version 6 and up, or in the viewer chain on older versions. WndProc
''' turns each notice into an entry through AddClip, which puts the newest entry at index 0. The
''' toggle buttons flip shared CommonUse flags and save most of them back to the same key. Row 2 of
''' TableLayoutPanel1 splits the two areas; its height is changed by dragging or by the AniT
''' animation, and the table's Tag ("Lock", "Lock0", "UnLock") tells SizeChanged how to keep that
''' height.
''' </summary>
Public Class ClipBoardContent
    ''' <summary>
    ''' Read once at construction; Load, WndProc and HandleDestroyed all branch on it, so each of
    ''' them takes the same notification mechanism.
    ''' </summary>
    Dim OSVersion As Integer = Environment.OSVersion.Version.Major
    ''' <summary>
    ''' Used only below major version 6: set from SetClipboardViewer, replaced on WM_CHANGECBCHAIN,
    ''' and handed to ChangeClipboardChain on teardown.
    ''' </summary>
    Dim nextClipboardViewer As IntPtr
    ''' <summary>
    ''' True from MouseDown to MouseUp on TableLayoutPanel1; MouseMove resizes row 2 only while it
    ''' is set.
    ''' </summary>
    Dim ReSiz As Boolean
    ''' <summary>
    ''' OldY and OldHeigth hold the drag start; DesP is the target row 2 height for AniT and DeltaP
    ''' the step that each tick adds.
    ''' </summary>
    Dim OldY, OldHeigth, DesP, DeltaP As Integer
    ''' <summary>
    ''' Counter for the default name offered for the next saved set; it rises on each saved set and
    ''' never falls, so default names keep counting after sets are removed.
    ''' </summary>
    Dim WholeSelect As Integer
    ''' <summary>
    ''' Kind of each history entry; WndProc compares a new capture with the kind of the entry at
    ''' index 0 to skip repeats.
    ''' </summary>
    Public Enum ClipStyle
        AutoCADData
        Image
        Text
        OtherOle
    End Enum
    Private Sub ClipBoardContent_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed
        Try
            ' Removal must use the same mechanism that registration used in ClipBoardContent_Load.
            ' The old viewer chain needs the next viewer's handle to splice this window out. Errors
            ' during teardown are swallowed.
            ' This runs as the window is destroyed, while its handle is still valid.
            If OSVersion >= 6 Then
                ClipApi.RemoveClipboardFormatListener(Me.Handle)
            Else
                ClipApi.ChangeClipboardChain(Me.Handle, nextClipboardViewer)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Each of the four Change helpers sets a button's current background together with its normal
    ''' and pressed images, so the pressed look follows the mode; 1 picks the first set and any
    ''' other value the second.
    ''' </summary>
    Private Sub ChangeOnEyeMode(ByVal DBMode As Integer)
        If DBMode = 1 Then
            OnEye.BackgroundImage = My.Resources.OneEye
            OnEye.ImgNomal = My.Resources.OneEye
            OnEye.ImgDown = My.Resources.OneEyeDown
        Else
            OnEye.BackgroundImage = My.Resources.OffEye
            OnEye.ImgNomal = My.Resources.OffEye
            OnEye.ImgDown = My.Resources.OffEyeDown
        End If
    End Sub
    Private Sub ChangeClipMode(ByVal ClipMode As Integer)
        If ClipMode = 1 Then
            MoreClip.BackgroundImage = My.Resources.AllClip
            MoreClip.ImgNomal = My.Resources.AllClip
            MoreClip.ImgDown = My.Resources.AllClipDown
        Else
            MoreClip.BackgroundImage = My.Resources.OnlyCAD
            MoreClip.ImgNomal = My.Resources.OnlyCAD
            MoreClip.ImgDown = My.Resources.OnlyCADDown
        End If
    End Sub
    Private Sub ChangeSelSty(ByVal SelSty As Integer)
        If SelSty = 1 Then
            SetSelSty.BackgroundImage = My.Resources.AddSel
            SetSelSty.ImgNomal = My.Resources.AddSel
            SetSelSty.ImgDown = My.Resources.AddSelDown
        Else
            SetSelSty.BackgroundImage = My.Resources.OneSel
            SetSelSty.ImgNomal = My.Resources.OneSel
            SetSelSty.ImgDown = My.Resources.OneSelDown
        End If
    End Sub
    Private Sub ChangeMode(ByVal DBMode As Integer)
        If DBMode = 1 Then
            ClipMode.BackgroundImage = My.Resources.Paste
            ClipMode.ImgNomal = My.Resources.Paste
            ClipMode.ImgDown = My.Resources.PasteDown
        Else
            ClipMode.BackgroundImage = My.Resources.Copy
            ClipMode.ImgNomal = My.Resources.Copy
            ClipMode.ImgDown = My.Resources.CopyDown
        End If
    End Sub
    Private Sub ClipBoardContent_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Default saved height is the table height minus the 99 pixels kept for the other rows; a
        ' stored value replaces it a few lines down.
        CommonUse.ClipBoardHeight = TableLayoutPanel1.Height - 99

        Dim RKC As Microsoft.Win32.RegistryKey
        ' CreateSubKey opens or creates the key, so the reads below work on first use; the click
        ' handlers later open it with OpenSubKey and depend on it already existing.
        RKC = My.Computer.Registry.CurrentUser.CreateSubKey(Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.Current.UserRegistryProductRootKey & "\Applications\AutoCAD DuoTab.dll\ClipBoard")
        ' Defaults when a value is absent: DBMODE 1, AllClip 0, SelSty 0, ClipHeight 100.
        CommonUse.DbMode = RKC.GetValue("DBMODE", 1)
        CommonUse.AllClip = RKC.GetValue("AllClip", 0)
        CommonUse.SelSty = RKC.GetValue("SelSty", 0)
        CommonUse.ClipBoardHeight = RKC.GetValue("ClipBoardHeight", CommonUse.ClipBoardHeight)
        ' The height that AddClip gives each new history entry.
        ClipApi.ClipHeight = RKC.GetValue("ClipHeight", 100)
        RKC.Close()
        ' Sets the button images so they match the loaded settings before any click.
        ChangeMode(CommonUse.DbMode)
        ChangeClipMode(CommonUse.AllClip)
        ChangeSelSty(CommonUse.SelSty)

        ' Windows versions with major number 6 and up use the clipboard format listener. Older
        ' versions join the viewer chain, and the next viewer returned here must be kept for
        ' removal in ClipBoardContent_HandleDestroyed.
        If OSVersion >= 6 Then
            ClipApi.AddClipboardFormatListener(Me.Handle)
        Else
            nextClipboardViewer = ClipApi.SetClipboardViewer(Me.Handle)
        End If

        ' These two handlers show or drop saved selection sets as drawings are activated and
        ' closed.
        AddHandler Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.DocumentActivated, AddressOf DocActive
        AddHandler Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.DocumentDestroyed, AddressOf DocClose
    End Sub
    ''' <summary>
    ''' Chain forwarding runs first and for every message, so the viewer chain keeps working even
    ''' when capture is off; capture then follows one of two identical branches, one per
    ''' notification message.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' A window in the old viewer chain passes each change on to the next viewer and keeps the
        ' chain whole when a viewer leaves it, also after uninstall and when it skips the change.
        If OSVersion < 6 Then
            If m.Msg = ClipApi.WM_DRAWCLIPBOARD Then
                ' Each viewer must hand the change notice to the next viewer, or windows later in
                ' the chain stop hearing of clipboard changes.
                PureSpace.Common.SendMessage(nextClipboardViewer, m.Msg, m.WParam, m.LParam)
            ElseIf m.Msg = ClipApi.WM_CHANGECBCHAIN Then
                ' When the leaving window is our direct successor, its own successor in LParam
                ' becomes our next viewer; otherwise the notice travels on down the chain.
                If m.WParam = nextClipboardViewer Then
                    nextClipboardViewer = m.LParam
                Else
                    PureSpace.Common.SendMessage(nextClipboardViewer, m.Msg, m.WParam, m.LParam)
                End If
            End If
        End If
        ' With Com.Unistalled set, nothing is captured and the message goes straight to the base
        ' handler.
        If Com.Unistalled Then
            MyBase.WndProc(m)
            Exit Sub
        End If

        If OSVersion >= 6 Then
            If m.Msg = ClipApi.WM_CLIPBOARDUPDATE Then
                ' Capture pauses while the panel is hidden only when OneEyeMode is 1; with 0 it
                ' captures whether or not the panel shows.
                If Not CommonUse.ClipBoardPanel.Visible AndAlso CommonUse.OneEyeMode = 1 Then Exit Sub
                Dim ClipBoardData As IDataObject
                ClipBoardData = Clipboard.GetDataObject
                ' An empty clipboard with no formats adds nothing.
                If ClipBoardData.GetFormats.Length = 0 Then Exit Sub
                ' ClipApi.GetClipBoard works as a one-shot skip: setting it to False elsewhere
                ' makes exactly the next update be ignored, and the flag is set back to True here.
                If Not ClipApi.GetClipBoard Then
                    ClipApi.GetClipBoard = True
                    Exit Sub
                End If
                ' Content in the CommonUse.Fs format becomes an AutoCAD entry, which needs an
                ' image snapshot; if no image is present or reading it throws, nothing is added.
                If Clipboard.ContainsData(CommonUse.Fs) Then
                    Dim SnapShot As Bitmap = Nothing
                    Try
                        SnapShot = Clipboard.GetImage
                        If SnapShot Is Nothing Then
                            Exit Sub
                        End If
                    Catch ex As Exception
                        Exit Sub
                    End Try
                    ' Only AutoCAD entries carry the data object; image and text entries pass
                    ' Nothing. No repeat check is made here, so copying the same entities twice
                    ' gives two entries.
                    AddClip(ClipBoardData, "AutoCAD图元", SnapShot, ClipStyle.AutoCADData)
                Else
                    ' Other content is captured only when AllClip is 1; an image is tried first,
                    ' and text is read only when there is no image.
                    If CommonUse.AllClip = 1 Then
                        Dim SnapShot As Bitmap = Nothing
                        SnapShot = Clipboard.GetImage
                        If Not SnapShot Is Nothing Then
                            ' Repeats are checked only against the newest entry at index 0. For
                            ' example, copying one picture twice gives one entry, but picture,
                            ' text, then the same picture gives three.
                            If FlowLayoutPanel1.Controls.Count Then
                                Dim CC As ClipLabel
                                CC = FlowLayoutPanel1.Controls(0)
                                ' An image newest entry blocks the new image only when MatchImage
                                ' finds them byte-equal; a newest entry of any other kind always
                                ' lets the image in.
                                If CC.ClipS = ClipStyle.Image AndAlso Not MatchImage(SnapShot, CC.Image0) Then
                                    AddClip(Nothing, "图像", SnapShot, ClipStyle.Image)
                                Else
                                    If Not CC.ClipS = ClipStyle.Image Then
                                        AddClip(Nothing, "图像", SnapShot, ClipStyle.Image)
                                    End If
                                End If
                            Else
                                AddClip(Nothing, "图像", SnapShot, ClipStyle.Image)
                            End If
                        Else
                            Dim CP As String = Clipboard.GetText
                            ' Text that is empty or only whitespace is ignored.
                            If CP.Trim <> String.Empty Then
                                If FlowLayoutPanel1.Controls.Count Then
                                    Dim CC As ClipLabel
                                    CC = FlowLayoutPanel1.Controls(0)
                                    ' Text is compared with the newest text entry's Text, which
                                    ' AddClip set to the captured string; any other kind of newest
                                    ' entry lets the text in.
                                    If CC.ClipS = ClipStyle.Text AndAlso CP <> CC.Text Then
                                        ' SnapShot is Nothing on this path, so text entries have
                                        ' no image.
                                        AddClip(Nothing, CP, SnapShot, ClipStyle.Text)
                                    Else
                                        If Not CC.ClipS = ClipStyle.Text Then
                                            AddClip(Nothing, CP, SnapShot, ClipStyle.Text)
                                        End If
                                    End If
                                Else
                                    AddClip(Nothing, CP, SnapShot, ClipStyle.Text)
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Else
            ' Same capture rules as the branch above, keyed on WM_DRAWCLIPBOARD instead; a change
            ' to one branch has to be made in both.
            If m.Msg = ClipApi.WM_DRAWCLIPBOARD Then
                If Not CommonUse.ClipBoardPanel.Visible AndAlso CommonUse.OneEyeMode = 1 Then Exit Sub
                Dim ClipBoardData As IDataObject
                ClipBoardData = Clipboard.GetDataObject
                If ClipBoardData.GetFormats.Length = 0 Then Exit Sub
                If Not ClipApi.GetClipBoard Then
                    ClipApi.GetClipBoard = True
                    Exit Sub
                End If
                If Clipboard.ContainsData(CommonUse.Fs) Then
                    Dim SnapShot As Bitmap = Nothing
                    Try
                        SnapShot = Clipboard.GetImage
                        If SnapShot Is Nothing Then
                            Exit Sub
                        End If
                    Catch ex As Exception
                        Exit Sub
                    End Try
                    AddClip(ClipBoardData, "AutoCAD图元", SnapShot, ClipStyle.AutoCADData)
                Else
                    If CommonUse.AllClip = 1 Then
                        Dim SnapShot As Bitmap = Nothing
                        SnapShot = Clipboard.GetImage
                        If Not SnapShot Is Nothing Then
                            If FlowLayoutPanel1.Controls.Count Then
                                Dim CC As ClipLabel
                                CC = FlowLayoutPanel1.Controls(0)
                                If CC.ClipS = ClipStyle.Image AndAlso Not MatchImage(SnapShot, CC.Image0) Then
                                    AddClip(Nothing, "图像", SnapShot, ClipStyle.Image)
                                Else
                                    If Not CC.ClipS = ClipStyle.Image Then
                                        AddClip(Nothing, "图像", SnapShot, ClipStyle.Image)
                                    End If
                                End If
                            Else
                                AddClip(Nothing, "图像", SnapShot, ClipStyle.Image)
                            End If
                        Else
                            Dim CP As String = Clipboard.GetText
                            If CP.Trim <> String.Empty Then
                                If FlowLayoutPanel1.Controls.Count Then
                                    Dim CC As ClipLabel
                                    CC = FlowLayoutPanel1.Controls(0)
                                    If CC.ClipS = ClipStyle.Text AndAlso CP <> CC.Text Then
                                        AddClip(Nothing, CP, SnapShot, ClipStyle.Text)
                                    Else
                                        If Not CC.ClipS = ClipStyle.Text Then
                                            AddClip(Nothing, CP, SnapShot, ClipStyle.Text)
                                        End If
                                    End If
                                Else
                                    AddClip(Nothing, CP, SnapShot, ClipStyle.Text)
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' Every message that reaches this point still gets default handling, captured ones
        ' included.
        MyBase.WndProc(m)
    End Sub
    ''' <summary>
    ''' Builds one history entry: width is 180 pixels or the panel width when narrower, height is
    ''' ClipApi.ClipHeight, and text is the caption given by WndProc.
    ''' </summary>
    Private Sub AddClip(ByVal ClipData As DataObject, ByVal Text As String, ByVal SnapShot As Bitmap, ByVal clips As ClipStyle)
        Dim CL As New ClipLabel(SnapShot, clips)
        CL.FlatStyle = FlatStyle.Flat
        ' Border and background take the panel colour, so the entry shows no frame of its own.
        CL.FlatAppearance.BorderColor = FlowLayoutPanel1.BackColor
        CL.BackColor = FlowLayoutPanel1.BackColor
        CL.AutoEllipsis = True
        If FlowLayoutPanel1.Width >= 180 Then
            CL.Size = New Drawing.Size(180, ClipApi.ClipHeight)
        Else
            CL.Size = New Drawing.Size(FlowLayoutPanel1.Width, ClipApi.ClipHeight)
        End If
        CL.ClipData = ClipData
        CL.Text = Text
        ' Holds the list at 24: new entries go to index 0, so index 23 is the oldest. With 24
        ' entries, disposing it drops the count to 23 and the Add brings it back to 24.
        If FlowLayoutPanel1.Controls.Count = 24 Then FlowLayoutPanel1.Controls(23).Dispose()
        FlowLayoutPanel1.Controls.Add(CL)
        ' Index 0 must be the newest entry, since WndProc checks repeats against it.
        FlowLayoutPanel1.Controls.SetChildIndex(CL, 0)
    End Sub
    Private Sub FlowLayoutPanel1_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles FlowLayoutPanel1.ControlAdded
        ' ControlAdded runs on the Add, so the title counts the new entry out of the 24 maximum.
        TitleLabel1.MyText = "双击要粘贴的项 - " & FlowLayoutPanel1.Controls.Count & "/24"
    End Sub

    Private Sub FlowLayoutPanel1_ControlRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles FlowLayoutPanel1.ControlRemoved
        ' Disposing an entry removes it from the panel and raises this event; once none remain the
        ' count is dropped from the title.
        If FlowLayoutPanel1.Controls.Count > 0 Then
            TitleLabel1.MyText = "双击要粘贴的项 - " & FlowLayoutPanel1.Controls.Count & "/24"
        Else
            TitleLabel1.MyText = "双击要粘贴的项"
        End If
    End Sub

    Private Sub ClearAllClip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearAllClip.Click
        ' Walks backward because each Dispose removes the control from the collection; a forward
        ' walk would skip every other entry.
        For i As Integer = FlowLayoutPanel1.Controls.Count - 1 To 0 Step -1
            FlowLayoutPanel1.Controls(i).Dispose()
        Next
    End Sub

    Private Sub FlowLayoutPanel1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlowLayoutPanel1.SizeChanged
        ' Uses the same width rule as AddClip; the loop casts each child to ClipLabel, so the
        ' panel must hold only ClipLabel controls.
        If FlowLayoutPanel1.Width >= 180 Then
            For Each CL As ClipLabel In FlowLayoutPanel1.Controls
                CL.Width = 180
            Next
        Else
            For Each CL As ClipLabel In FlowLayoutPanel1.Controls
                CL.Width = FlowLayoutPanel1.Width
            Next
        End If
    End Sub

    Private Sub FlowLayoutPanel2_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlowLayoutPanel2.SizeChanged
        ' Width rule for saved-set labels on resize, capped at 180 pixels.
        If FlowLayoutPanel2.Width >= 180 Then
            For Each CL As SlecetionLabel In FlowLayoutPanel2.Controls
                CL.Width = 180
            Next
        Else
            For Each CL As SlecetionLabel In FlowLayoutPanel2.Controls
                CL.Width = FlowLayoutPanel2.Width
            Next
        End If
    End Sub

    Private Sub ClearAllClip_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClearAllClip.MouseEnter
        ' Shows the tip just under the button: y offset is the button height plus 5.
        Tips.Show("清除剪贴板", CType(sender, System.Windows.Forms.IWin32Window), 0, CInt(sender.height + 5))
    End Sub

    ''' <summary>
    ''' Flips AllClip between 0 and 1, writes it to the key opened for writing, then updates the
    ''' button image.
    ''' </summary>
    Private Sub MoreClip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoreClip.Click
        Dim RKC As Microsoft.Win32.RegistryKey
        RKC = My.Computer.Registry.CurrentUser.OpenSubKey(Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.Current.UserRegistryProductRootKey & "\Applications\AutoCAD DuoTab.dll\ClipBoard", True)
        If CommonUse.AllClip = 1 Then
            RKC.SetValue("AllClip", 0)
            CommonUse.AllClip = 0
        Else
            RKC.SetValue("AllClip", 1)
            CommonUse.AllClip = 1
        End If
        RKC.Close()
        ChangeClipMode(CommonUse.AllClip)
    End Sub

    ''' <summary>
    ''' Flips DbMode between 0 and 1 and saves it as DBMODE before updating the button image.
    ''' </summary>
    Private Sub ClipMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClipMode.Click
        Dim RKC As Microsoft.Win32.RegistryKey
        RKC = My.Computer.Registry.CurrentUser.OpenSubKey(Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.Current.UserRegistryProductRootKey & "\Applications\AutoCAD DuoTab.dll\ClipBoard", True)
        If CommonUse.DbMode = 1 Then
            RKC.SetValue("DBMODE", 0)
            CommonUse.DbMode = 0
        Else
            RKC.SetValue("DBMODE", 1)
            CommonUse.DbMode = 1
        End If
        RKC.Close()
        ChangeMode(CommonUse.DbMode)
    End Sub
    ''' <summary>
    ''' Flips SelSty between 0 and 1 and saves it before updating the button image.
    ''' </summary>
    Private Sub SetSelSty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetSelSty.Click
        Dim RKC As Microsoft.Win32.RegistryKey
        RKC = My.Computer.Registry.CurrentUser.OpenSubKey(Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.Current.UserRegistryProductRootKey & "\Applications\AutoCAD DuoTab.dll\ClipBoard", True)
        If CommonUse.SelSty = 1 Then
            RKC.SetValue("SelSty", 0)
            CommonUse.SelSty = 0
        Else
            RKC.SetValue("SelSty", 1)
            CommonUse.SelSty = 1
        End If
        RKC.Close()
        ChangeSelSty(CommonUse.SelSty)
    End Sub
    ''' <summary>
    ''' Unlike the other toggles, OneEyeMode is changed only in memory and not written to the
    ''' registry.
    ''' </summary>
    Private Sub OnEye_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OnEye.Click
        If CommonUse.OneEyeMode = 1 Then
            CommonUse.OneEyeMode = 0
        Else
            CommonUse.OneEyeMode = 1
        End If
        ChangeOnEyeMode(CommonUse.OneEyeMode)
    End Sub
    Private Sub ClipMode_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClipMode.MouseEnter
        Tips.Show("切换双击动作" & vbLf & "复制到系统剪贴板 或 发送粘贴命令", CType(sender, System.Windows.Forms.IWin32Window), 0, CInt(sender.height + 5))
    End Sub
    Private Sub SetSelSty_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SetSelSty.MouseEnter
        Tips.Show("切换选择集模式" & vbLf & "重载选择集 或 叠加选择集", CType(sender, System.Windows.Forms.IWin32Window), 0, CInt(sender.height + 5))
    End Sub
    Private Sub OnEye_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles OnEye.MouseEnter
        Tips.Show("切换捕捉模式(临时)" & vbLf & "仅面板可见时捕捉 或 总是捕捉", CType(sender, System.Windows.Forms.IWin32Window), 0, CInt(sender.height + 5))
    End Sub
    Private Sub MoreClip_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MoreClip.MouseEnter
        Tips.Show("更多的捕捉数据" & vbLf & "仅捕捉AutoCAD数据 或 捕捉更多的数据", CType(sender, System.Windows.Forms.IWin32Window), 0, CInt(sender.height + 5))
    End Sub
    Private Sub SaveSelection_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveSelection.MouseEnter
        Tips.Show("保存当前选择集" & vbLf & "保存当前选择集", CType(sender, System.Windows.Forms.IWin32Window), 0, CInt(sender.height + 5))
    End Sub
    Private Sub ClearSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearSel.Click
        Try
            ' Labels are copied to a list first, since disposing one while walking the panel's own
            ' collection would change it during the walk.
            Dim CL As New List(Of SlecetionLabel)
            Dim Ob As Object
            For Each Ob In FlowLayoutPanel2.Controls
                CL.Add(Ob)
            Next
            For Each SL As SlecetionLabel In CL
                ' Only visible labels are cleared; DocActive makes visible just the sets tagged
                ' with the active drawing's name. Errors are swallowed.
                If SL.Visible Then
                    SL.Dispose()
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub
    Private Sub ClearSel_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClearSel.MouseEnter
        Tips.Show("清除选择集" & vbLf & "清除当前文件保存的选择集", CType(sender, System.Windows.Forms.IWin32Window), 0, CInt(sender.height + 5))
    End Sub

    ''' <summary>
    ''' One handler for the MouseLeave of all seven buttons hides any open tip.
    ''' </summary>
    Private Sub ClearAllClip_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveSelection.MouseLeave, ClearSel.MouseLeave, OnEye.MouseLeave, ClipMode.MouseLeave, SetSelSty.MouseLeave, ClearAllClip.MouseLeave, MoreClip.MouseLeave
        Try
            Tips.RemoveAll()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Encodes both bitmaps as BMP into memory and compares them byte by byte; images of different
    ''' sizes give different lengths and return False at the length check.
    ''' </summary>
    Private Function MatchImage(ByVal Image1 As Bitmap, ByVal Image2 As Bitmap) As Boolean
        Dim Ms1 As New IO.MemoryStream
        Dim Ms2 As New IO.MemoryStream
        Image1.Save(Ms1, Drawing.Imaging.ImageFormat.Bmp)
        Image2.Save(Ms2, Drawing.Imaging.ImageFormat.Bmp)
        Dim BtArr1() As Byte = Ms1.GetBuffer
        Dim BtArr2() As Byte = Ms2.GetBuffer
        If BtArr1.Length <> BtArr2.Length Then Return False
        For i As Integer = 0 To BtArr1.Length - 1
            If BtArr1(i) <> BtArr2(i) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Starts a drag of the row 2 boundary; both Y readings go through the same PointToScreen
    ''' conversion, so its offset cancels in the difference used by MouseMove.
    ''' </summary>
    Private Sub TableLayoutPanel1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TableLayoutPanel1.MouseDown
        ReSiz = True
        OldHeigth = TableLayoutPanel1.RowStyles(2).Height
        OldY = Me.PointToScreen(MousePosition).Y
    End Sub
    Private Sub TableLayoutPanel1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TableLayoutPanel1.MouseMove
        If ReSiz Then
            ' New height is OldHeigth plus the mouse travel, kept within 0 and Height minus 99.
            ' With Height 500 and OldHeigth 200, moving down 350 gives 550, clamped to 401 with
            ' Tag "Lock"; moving up 250 gives -50, clamped to 0.
            If (OldHeigth + Me.PointToScreen(MousePosition).Y - OldY) < 0 Then
                TableLayoutPanel1.RowStyles.Item(2).Height = 0
                TableLayoutPanel1.Tag = "UnLock"
            ElseIf OldHeigth + Me.PointToScreen(MousePosition).Y - OldY > TableLayoutPanel1.Height - 99 Then
                TableLayoutPanel1.RowStyles.Item(2).Height = TableLayoutPanel1.Height - 99
                ' "Lock" marks the row as pinned to its maximum, so SizeChanged keeps it at the
                ' maximum as the table grows or shrinks.
                TableLayoutPanel1.Tag = "Lock"
            Else
                TableLayoutPanel1.RowStyles.Item(2).Height = OldHeigth + Me.PointToScreen(MousePosition).Y - OldY
                TableLayoutPanel1.Tag = "UnLock"
            End If
        End If
    End Sub

    Private Sub TableLayoutPanel1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TableLayoutPanel1.MouseUp
        ReSiz = False
        ' Saves the height after a drag when Tag is "UnLock" or "Lock"; a Tag of "Lock0" or no Tag
        ' skips the save.
        If TableLayoutPanel1.Tag = "UnLock" Or TableLayoutPanel1.Tag = "Lock" Then
            CommonUse.ClipBoardHeight = TableLayoutPanel1.RowStyles(2).Height
            Dim RKC As Microsoft.Win32.RegistryKey
            RKC = My.Computer.Registry.CurrentUser.OpenSubKey(Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.Current.UserRegistryProductRootKey & "\Applications\AutoCAD DuoTab.dll\ClipBoard", True)
            RKC.SetValue("ClipBoardHeight", CommonUse.ClipBoardHeight)
            RKC.Close()
        End If

    End Sub

    Private Sub TableLayoutPanel1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TableLayoutPanel1.SizeChanged
        ' Keeps the row pinned to the maximum for "Lock" and collapsed for "Lock0"; otherwise it
        ' uses the saved height, capped at Height minus 99. With Height 300 and 250 saved, the row
        ' gets 201.
        If TableLayoutPanel1.Tag = "Lock" Then
            TableLayoutPanel1.RowStyles.Item(2).Height = TableLayoutPanel1.Height - 99
        ElseIf TableLayoutPanel1.Tag = "Lock0" Then
            TableLayoutPanel1.RowStyles.Item(2).Height = 0
        ElseIf CommonUse.ClipBoardHeight > TableLayoutPanel1.Height - 99 Then
            If TableLayoutPanel1.Height - 99 >= 0 Then
                TableLayoutPanel1.RowStyles.Item(2).Height = TableLayoutPanel1.Height - 99
            Else
                ' With a table shorter than 99 pixels the cap is negative, so the saved height
                ' itself is used, never below 0.
                TableLayoutPanel1.RowStyles.Item(2).Height = Math.Max(CommonUse.ClipBoardHeight, 0)
            End If
        Else
            TableLayoutPanel1.RowStyles.Item(2).Height = CommonUse.ClipBoardHeight
        End If
    End Sub

    Private Sub TitleLabel2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TitleLabel2.DoubleClick
        ' Toggles between the maximum and the saved height. When the row is at the maximum and the
        ' saved height is too, the saved height becomes Height minus 100, so the toggle still
        ' moves; with Height 500 it goes from 401 to 400.
        If TableLayoutPanel1.RowStyles.Item(2).Height = TableLayoutPanel1.Height - 99 Then
            If CommonUse.ClipBoardHeight >= TableLayoutPanel1.Height - 99 Then
                If TableLayoutPanel1.Height - 100 < 0 Then
                    CommonUse.ClipBoardHeight = 0
                Else
                    CommonUse.ClipBoardHeight = TableLayoutPanel1.Height - 100
                End If
            End If
            DesP = Math.Max(0, CommonUse.ClipBoardHeight)
            ' The step is a quarter of the distance, rounded by CInt. From 401 to 100 the step is
            ' -75, and the ticks give 326, 251, 176, 101, then snap to 100.
            DeltaP = CInt((DesP - TableLayoutPanel1.RowStyles(2).Height) / 4)
            TableLayoutPanel1.Tag = "UnLock"
            AniT.Start()
        Else
            DesP = Math.Max(0, TableLayoutPanel1.Height - 99)
            DeltaP = CInt((DesP - TableLayoutPanel1.RowStyles(2).Height) / 4)
            TableLayoutPanel1.Tag = "Lock"
            AniT.Start()
        End If
        ' DesP is stored in both branches, but CommonUse.ClipBoardHeight changes only in the
        ' first.
        Dim RKC As Microsoft.Win32.RegistryKey
        RKC = My.Computer.Registry.CurrentUser.OpenSubKey(Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.Current.UserRegistryProductRootKey & "\Applications\AutoCAD DuoTab.dll\ClipBoard", True)
        RKC.SetValue("ClipBoardHeight", DesP)
        RKC.Close()
    End Sub

    Private Sub TitleLabel1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TitleLabel1.DoubleClick
        ' Collapses the row to 0 with Tag "Lock0", or opens it back to the saved height with Tag
        ' "UnLock"; nothing is written to the registry here.
        If TableLayoutPanel1.RowStyles.Item(2).Height > 0 Then
            DesP = 0
            DeltaP = CInt((DesP - TableLayoutPanel1.RowStyles(2).Height) / 4)
            TableLayoutPanel1.Tag = "Lock0"
            AniT.Start()
        Else
            DesP = Math.Max(0, CommonUse.ClipBoardHeight)
            DeltaP = CInt((DesP - TableLayoutPanel1.RowStyles(2).Height) / 4)
            TableLayoutPanel1.Tag = "UnLock"
            AniT.Start()
        End If
    End Sub

    Private Sub AniT_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles AniT.Tick
        Dim NewPos As Integer = TableLayoutPanel1.RowStyles(2).Height + DeltaP
        ' A step that would overshoot below zero is held at 0.
        If NewPos < 0 Then
            NewPos = 0
        End If
        ' The height snaps to DesP and the timer stops as soon as the new height is within 3 of
        ' DesP, above or below.
        If Math.Abs(NewPos - DesP) <= 3 Then
            TableLayoutPanel1.RowStyles(2).Height = DesP
            AniT.Stop()
        Else
            TableLayoutPanel1.RowStyles(2).Height = NewPos
        End If
    End Sub

    Friend Sub SaveSelection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveSelection.Click
        ' Runs the SAVECLP command in the active drawing; the trailing space ends the command as
        ' Enter would.
        Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.SendStringToExecute("SAVECLP ", True, False, True)
    End Sub
    ''' <summary>
    ''' Uses the passed result if any; otherwise the current pickfirst set, and if there is none it
    ''' prompts for a selection. GSel is True when the set did not come from pickfirst, so the saved
    ''' objects are selected again afterwards.
    ''' </summary>
    Friend Sub AddSelection(Optional ByVal si As Autodesk.AutoCAD.EditorInput.PromptSelectionResult = Nothing)
        FlowLayoutPanel2.Focus()
        Com.SetForegroundWindow(Autodesk.AutoCAD.ApplicationServices.Core.Application.MainWindow.Handle)
        Dim acDocEd As Autodesk.AutoCAD.EditorInput.Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
        Dim MaResult As Autodesk.AutoCAD.EditorInput.PromptSelectionResult
        Dim GSel As Boolean = False
        If Not si Is Nothing Then
            MaResult = si
            GSel = True
        Else
            MaResult = acDocEd.SelectImplied
            If Not MaResult.Status = Autodesk.AutoCAD.EditorInput.PromptStatus.OK Then
                GSel = True
                MaResult = acDocEd.GetSelection
            End If
        End If
        If MaResult.Status = Autodesk.AutoCAD.EditorInput.PromptStatus.OK Then
            Dim SL As New SlecetionLabel
            SL.FlatStyle = FlatStyle.Flat
            SL.FlatAppearance.BorderColor = FlowLayoutPanel2.BackColor
            ' The drawing name in Tag binds the set to that drawing; DocActive, DocClose and
            ' FlowLayoutPanel2_ControlRemoved all match on it.
            SL.Tag = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Name
            Dim List As New List(Of String)
            For Each SL1 As SlecetionLabel In FlowLayoutPanel2.Controls
                If SL1.Visible Then
                    List.Add(SL1.Text)
                End If
            Next
            ' The dialog gets a default name built from WholeSelect and the names of the sets now
            ' shown.
            Dim GN As New GetName("选择集 " & WholeSelect, List)
            If GN.ShowDialog = DialogResult.OK Then
                SL.Text = GN.SName
                If FlowLayoutPanel2.Width >= 190 Then
                    SL.Size = New Drawing.Size(190, 30)
                Else
                    SL.Size = New Drawing.Size(FlowLayoutPanel2.Width, 30)
                End If
                ' Only the object IDs of the selection are kept.
                SL.ClipData = MaResult.Value.GetObjectIds
                FlowLayoutPanel2.Controls.Add(SL)
                FlowLayoutPanel2.Controls.SetChildIndex(SL, 0)
                ' The count is parsed from the title text after "-": a title with no dash becomes
                ' 1, and one ending in "- 3" becomes 4.
                Dim Array() As String = TitleLabel2.MyText.Split(New String() {"-"}, StringSplitOptions.RemoveEmptyEntries)
                If Array.Length = 1 Then
                    TitleLabel2.MyText = "保存的选择集 - 1"
                Else
                    Dim Index As Integer = CInt(Array(1)) + 1
                    TitleLabel2.MyText = "保存的选择集 - " & Index
                End If
                WholeSelect += 1
                If GSel Then
                    acDocEd.SetImpliedSelection(MaResult.Value.GetObjectIds)
                End If
            End If
            ' The dialog is disposed whether it was accepted or not.
            GN.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Shows only the sets tagged with the newly active drawing and hides the rest; the title
    ''' counts the shown sets, or drops the count when there are none.
    ''' </summary>
    Private Sub DocActive(ByVal sender As Object, ByVal e As Autodesk.AutoCAD.ApplicationServices.DocumentCollectionEventArgs)
        Dim CDocName As String = e.Document.Name
        Dim Index As Integer
        For Each SL1 As SlecetionLabel In FlowLayoutPanel2.Controls
            If SL1.Tag = CDocName Then
                SL1.Visible = True
                Index += 1
            Else
                SL1.Visible = False
            End If
        Next
        If Index = 0 Then
            TitleLabel2.MyText = "保存的选择集"
        Else
            TitleLabel2.MyText = "保存的选择集 - " & Index
        End If
    End Sub

    Private Sub DocClose(ByVal sender As Object, ByVal e As Autodesk.AutoCAD.ApplicationServices.DocumentDestroyedEventArgs)
        ' Sets whose Tag equals the closed file name are collected first and then disposed,
        ' because each Dispose removes the label from the panel.
        Dim CDocName As String = e.FileName
        Dim CL As New List(Of SlecetionLabel)
        For Each SL1 As SlecetionLabel In FlowLayoutPanel2.Controls
            If SL1.Tag = CDocName Then
                CL.Add(SL1)
            End If
        Next
        For Each SL1 As SlecetionLabel In CL
            SL1.Dispose()
        Next
    End Sub

    Private Sub FlowLayoutPanel2_ControlRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles FlowLayoutPanel2.ControlRemoved
        Try
            Dim Index As Integer

            ' Only the active drawing's sets are counted in the title.
            If e.Control.Tag <> Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Name Then Exit Sub
            Dim Array() As String = TitleLabel2.MyText.Split(New String() {"-"}, StringSplitOptions.RemoveEmptyEntries)
            Index = CInt(Array(1)) - 1
            If Index = 0 Then
                TitleLabel2.MyText = "保存的选择集"
            Else
                TitleLabel2.MyText = "保存的选择集 - " & Index
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
