Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Acad = Autodesk.AutoCAD.ApplicationServices.Application

''' <summary>
''' 主菜单（MainMenu 下拉 MainMenuS）、收藏夹（WorkGroup）、异常关闭的文件和同步滚动。
''' </summary>
Partial Public Class DocumentsTabPanel
    ''' <summary>WorkGroup 弹出的收藏夹菜单，每次弹出时按 Com.WGS 重建。</summary>
    Friend FavMenu As New ContextMenuStrip

    Public Sub New()
        InitializeComponent()
        MainMenu.DropDown = MainMenuS
        Crashdeal.DropDown = CrashFiles
        ' 设计器中禁用；悬浮菜单设置只能从这里打开
        MouseMenu.Enabled = True
    End Sub

    ''' <summary>各标签的图纸，按标签顺序；SkipLocked 时略过锁定的标签。</summary>
    Private Function TabDocs(ByVal SkipLocked As Boolean) As Document()
        Dim DocList As New List(Of Document)
        For Each Tb As ToolstripButtonWithCloseButton In Tabs()
            If Not (SkipLocked AndAlso Tb.Locked) Then DocList.Add(CType(Tb.Tag.doc, Document))
        Next
        Return DocList.ToArray()
    End Function

    ''' <summary>保存图纸；未命名的（或另存为 AskName 时）先询问文件名，取消时返回 False。</summary>
    Private Function SaveDwg(ByVal Doc As Document, Optional ByVal AskName As Boolean = False) As Boolean
        Dim Path As String = Doc.GetAcadDocument.FullName
        If Path = "" OrElse AskName Then
            Using SaveDialog As New SaveFileDialog With {.FileName = IO.Path.GetFileName(Doc.Name), .Filter = "AutoCAD 图形 (*.dwg)|*.dwg"}
                If IO.File.Exists(Doc.Name) Then SaveDialog.InitialDirectory = IO.Path.GetDirectoryName(Doc.Name)
                If SaveDialog.ShowDialog() <> DialogResult.OK Then Return False
                Path = SaveDialog.FileName
            End Using
        End If
        Using Doc.LockDocument()
            Doc.Database.SaveAs(Path, DwgVersion.Current)
        End Using
        Return True
    End Function

    ''' <summary>打开图纸；已打开的切换过去。</summary>
    Friend Sub OpenDwgFile(ByVal FileName As String)
        For Each acDoc As Document In Acad.DocumentManager
            If String.Equals(acDoc.Name, FileName, StringComparison.OrdinalIgnoreCase) Then Acad.DocumentManager.MdiActiveDocument = acDoc : Exit Sub
        Next
        Try
            Acad.DocumentManager.Open(FileName, False)
        Catch ex As Exception
            MsgBox(ex.Message, 64, "无法打开文件")
        End Try
    End Sub

    Private Sub SaveAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveAll.Click
        For Each acDoc As Document In TabDocs(False)
            SaveDwg(acDoc)
        Next
    End Sub

    ''' <summary>保存并关闭、不保存关闭：锁定的标签保留。</summary>
    Private Sub CloseAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveAndCloseAll.Click, CloseNotSave.Click
        For Each acDoc As Document In TabDocs(True)
            If sender Is CloseNotSave OrElse SaveDwg(acDoc) Then acDoc.CloseAndDiscard()
        Next
    End Sub

    ''' <summary>（全部保存后）关闭所有图纸并退出 AutoCAD；有图纸未能保存则不退出。</summary>
    Private Sub Exit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveAllThenExit.Click, NoSaveThenExit.Click
        Dim Ds As Document() = TabDocs(False)
        If sender Is SaveAllThenExit Then
            For Each acDoc As Document In Ds
                If Not SaveDwg(acDoc) Then Exit Sub
            Next
        End If
        For Each acDoc As Document In Ds
            acDoc.CloseAndDiscard()
        Next
        Acad.Quit()
    End Sub

    Private Sub ShowAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ShowAll.Click
        For Each Tb As ToolstripButtonWithCloseButton In Tabs()
            Tb.Visible = True
        Next
        RefreshTabs()
    End Sub

    ''' <summary>异常关闭的文件（CrashFileList）列在 CrashFiles 中，没有时不可用。</summary>
    Private Sub MainMenuS_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MainMenuS.Opening
        Do While CrashFiles.Items.Count > 2
            CrashFiles.Items(2).Dispose()
        Loop
        If CrashFileList IsNot Nothing Then
            For Each CrashFile As String In CrashFileList
                CrashFiles.Items.Add(CrashFile, Nothing, AddressOf CrashFileItem_Click).Tag = CrashFile
            Next
        End If
        Crashdeal.Enabled = CrashFiles.Items.Count > 2
    End Sub

    Private Sub OpenAllCrashfiles_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OpenAllCrashfiles.Click
        For Each CrashFile As String In CrashFileList.ToArray()
            OpenCrashFile(CrashFile)
        Next
    End Sub

    Private Sub CrashFileItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        OpenCrashFile(CType(sender, ToolStripItem).Tag)
    End Sub

    Private Sub OpenCrashFile(ByVal FileName As String)
        CrashFileList.Remove(FileName)
        OpenDwgFile(FileName)
    End Sub

    ''' <summary>收藏夹：点击打开，"移除"中点击移除。</summary>
    Private Sub WorkGroup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles WorkGroup.Click
        FavMenu.Items.Clear()
        Dim Rm As New ToolStripMenuItem("移除")
        For Each FavFile As String In Com.WGS.Files
            Dim FavItem As ToolStripItem = FavMenu.Items.Add(IO.Path.GetFileName(FavFile), Nothing, AddressOf FileItem_Click)
            FavItem.ToolTipText = FavFile
            FavItem.Tag = FavFile
            Dim RmItem As ToolStripItem = Rm.DropDownItems.Add(IO.Path.GetFileName(FavFile), Nothing, AddressOf RmItem_Click)
            RmItem.ToolTipText = FavFile
            RmItem.Tag = FavFile
        Next
        If FavMenu.Items.Count = 0 Then
            FavMenu.Items.Add("收藏夹中没有文件").Enabled = False
        Else
            FavMenu.Items.Add(New ToolStripSeparator)
            FavMenu.Items.Add(Rm)
        End If
        FavMenu.Show(MenuBa, WorkGroup.Bounds.Left, WorkGroup.Bounds.Bottom)
    End Sub

    Private Sub FileItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        OpenDwgFile(CType(sender, ToolStripItem).Tag)
    End Sub

    Private Sub RmItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        Com.WGS.Remove(CType(sender, ToolStripItem).Tag)
    End Sub

    ''' <summary>添加收藏时收藏夹按钮的动画（Com.WG）。</summary>
    Friend Sub FlashWorkGroup()
        ' 动画走到第几帧记在计时器的 Tag 中
        Dim FlashTimer As New Timer With {.Interval = 60, .Tag = 0}
        AddHandler FlashTimer.Tick, AddressOf FlashTimer_Tick
        FlashTimer.Start()
    End Sub

    Private Sub FlashTimer_Tick(ByVal sender As Object, ByVal e As EventArgs)
        Dim FlashTimer As Timer = sender
        Dim FlashStep As Integer = FlashTimer.Tag
        WorkGroup.Image = Com.WG({1, 2, 3, 2, 1, 0}(FlashStep))
        FlashStep += 1
        FlashTimer.Tag = FlashStep
        If FlashStep = 6 Then FlashTimer.Dispose()
    End Sub

    ''' <summary>同步滚动开关；开启时显示平铺和校准基准点。</summary>
    Private Sub SynViewButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SynViewButton.Click
        SynViewButton.Checked = Not SynViewButton.Checked
        PareToStyle.Visible = SynViewButton.Checked
        SetSynPoint.Visible = SynViewButton.Checked
        If SynDocs Is Nothing Then SynDocs = New SynDocs
        SynDocs.Last = Nothing
        SynTimer.Enabled = SynViewButton.Checked
    End Sub

    Private Sub SynTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles SynTimer.Tick
        Try
            SynDocs.Follow()
        Catch ex As Exception
            If SynViewButton.Checked Then SynViewButton.PerformClick()
            MsgBox(ex.Message, 64, "同步滚动已关闭")
        End Try
    End Sub

    ''' <summary>像 SYSWINDOWS 一样水平或垂直平铺图纸窗口。</summary>
    Private Sub PareTo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PareToH.Click, PareToV.Click
        Acad.DocumentManager.MdiActiveDocument.SendStringToExecute("_SYSWINDOWS " & If(sender Is PareToH, "_H ", "_V "), True, False, False)
    End Sub

    ''' <summary>各图纸都以原点为基准点，按当前图纸重新对齐。</summary>
    Private Sub SameSynPoint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SameSynPoint.Click
        SynDocs.Clear()
        SynDocs.LastSize = Double.NaN
    End Sub

    Private Sub CustomSynPoint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CustomSynPoint.Click
        Acad.DocumentManager.MdiActiveDocument.SendStringToExecute("setsynpoint ", True, False, False)
    End Sub

    Private Sub ClipB_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ClipB.Click
        Acad.DocumentManager.MdiActiveDocument.SendStringToExecute("CLIPBOARD ", True, False, False)
    End Sub

    ''' <summary>多图打印、悬浮菜单设置：同时只开一个，已开着的激活它。</summary>
    Private Shared Sub ShowOne(Of TForm As {Form, New})(ByRef OneForm As TForm)
        If OneForm IsNot Nothing Then OneForm.Activate() : Exit Sub
        OneForm = New TForm
        Acad.ShowModelessDialog(OneForm)
    End Sub

    Private Sub CoPlotButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CoPlotButton.Click
        ShowOne(CoplotClass.PlotForm)
    End Sub

    Private Sub MouseMenu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MouseMenu.Click
        ShowOne(MouseMenuMod.MMS)
    End Sub

    Private Sub MouseGesture_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MouseGesture.Click
        Using MyGesture As New GestureForm
            MyGesture.ShowDialog()
        End Using
    End Sub

    Private Sub AboutTab_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Settings.Click, AboutTab.Click
        Using MyAbout As New Global.AutoCAD_DuoTab.AboutTab
            MyAbout.ShowDialog()
        End Using
    End Sub

    Private Sub LocalMsg_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LocalMsg.Click
        Global.AutoCAD_DuoTab.UDP.UDPSet = New LocalWorkSet
        Global.AutoCAD_DuoTab.UDP.UDPSet.ShowDialog()
    End Sub
End Class
