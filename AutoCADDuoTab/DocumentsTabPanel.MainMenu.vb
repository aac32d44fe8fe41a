Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Acad = Autodesk.AutoCAD.ApplicationServices.Application

''' <summary>
''' The main menu (MainMenu drops down MainMenuS), favourites (WorkGroup), the files of an abnormal exit and synchronised scrolling.
''' </summary>
Partial Public Class DocumentsTabPanel
    ''' <summary>The favourites menu WorkGroup pops up, rebuilt from Com.WGS each time.</summary>
    Friend FavMenu As New ContextMenuStrip

    Public Sub New()
        InitializeComponent()
        MainMenu.DropDown = MainMenuS
        Crashdeal.DropDown = CrashFiles
        ' Disabled in the designer; the mouse menu settings open only from here
        MouseMenu.Enabled = True
    End Sub

    ''' <summary>The tabs' drawings, in tab order; with SkipLocked, locked tabs are skipped.</summary>
    Private Function TabDocs(ByVal SkipLocked As Boolean) As Document()
        Dim DocList As New List(Of Document)
        For Each Tb As ToolstripButtonWithCloseButton In Tabs()
            If Not (SkipLocked AndAlso Tb.Locked) Then DocList.Add(CType(Tb.Tag.doc, Document))
        Next
        Return DocList.ToArray()
    End Function

    ''' <summary>Saves a drawing; an unnamed one (or Save As, with AskName) first asks for the file name, and Cancel returns False.</summary>
    Private Function SaveDwg(ByVal Doc As Document, Optional ByVal AskName As Boolean = False) As Boolean
        Dim Path As String = Doc.GetAcadDocument.FullName
        If Path = "" OrElse AskName Then
            Using SaveDialog As New SaveFileDialog
                SaveDialog.FileName = IO.Path.GetFileName(Doc.Name)
                SaveDialog.Filter = "AutoCAD 图形 (*.dwg)|*.dwg"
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

    ''' <summary>Opens a drawing; one already open is switched to.</summary>
    Friend Sub OpenDwgFile(ByVal FileName As String)
        For Each acDoc As Document In Acad.DocumentManager
            If UCase(acDoc.Name) = UCase(FileName) Then Acad.DocumentManager.MdiActiveDocument = acDoc : Exit Sub
        Next
        Try
            Acad.DocumentManager.Open(FileName, False)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "无法打开文件")
        End Try
    End Sub

    Private Sub SaveAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveAll.Click
        For Each acDoc As Document In TabDocs(False)
            SaveDwg(acDoc)
        Next
    End Sub

    ''' <summary>Save and close, close without saving: locked tabs stay.</summary>
    Private Sub CloseAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveAndCloseAll.Click, CloseNotSave.Click
        For Each acDoc As Document In TabDocs(True)
            If sender Is CloseNotSave OrElse SaveDwg(acDoc) Then acDoc.CloseAndDiscard()
        Next
    End Sub

    ''' <summary>Closes all drawings (after saving them all) and quits AutoCAD; if a drawing could not be saved it does not quit.</summary>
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

    ''' <summary>The files of an abnormal exit (CrashFileList) are listed in CrashFiles, disabled when there are none.</summary>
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

    ''' <summary>Favourites: a click opens, a click in the remove submenu removes.</summary>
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

    ''' <summary>The favourites button's animation when a favourite is added (Com.WG).</summary>
    Friend Sub FlashWorkGroup()
        ' The animation's current frame is kept in the timer's Tag
        Dim FlashTimer As New Timer
        FlashTimer.Interval = 60
        FlashTimer.Tag = 0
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

    ''' <summary>Synchronised scrolling on or off; when on, tiling and base point alignment are shown.</summary>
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
            MsgBox(ex.Message, MsgBoxStyle.Information, "同步滚动已关闭")
        End Try
    End Sub

    ''' <summary>Tiles the drawing windows horizontally or vertically, as SYSWINDOWS does.</summary>
    Private Sub PareTo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PareToH.Click, PareToV.Click
        Acad.DocumentManager.MdiActiveDocument.SendStringToExecute("_SYSWINDOWS " & If(sender Is PareToH, "_H ", "_V "), True, False, False)
    End Sub

    ''' <summary>Every drawing takes the origin as its base point and is realigned to the current drawing.</summary>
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

    ''' <summary>Batch plot, mouse menu settings: only one open at a time; one already open is activated.</summary>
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
