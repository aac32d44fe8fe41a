' Drives a batch plotting dialog inside AutoCAD: it gathers a list of drawings and the printer,
' paper, plot style, scale, offset and orientation, then opens each drawing, finds the areas to
' plot and sends one plot job per area. Settings round-trip through a CoPlot registry key: Load
' reads them and FormClosing writes them back, and the printer must be selected before the paper
' so that the printer's change handler can fill the paper list. GetPrintAreaList supplies extents
' to PlotDwg for real output, to TestPlot for a table of computed scales and rotations, and to
' PlotPreview for one row of that table. The form-level validator psv and the CancelPrint flag are
' shared by these methods, and a disabled print button marks a run in progress.
Imports System.Collections.Generic
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.PlottingServices

Partial Public Class CoPlotForm
    ''' <summary>
    ''' Validator shared by every handler that edits PlotSettings; it is disposed in FormClosing,
    ''' just before the form itself is disposed.
    ''' </summary>
    Dim psv As PlotSettingsValidator = PlotSettingsValidator.Current
    ''' <summary>
    ''' Set by the cancel button and read by the print loop before each file and by PlotDwg before
    ''' each area; the loop sets it to False at the start of a run and to True when the run ends.
    ''' </summary>
    Dim CancelPrint As Boolean = False

    ''' <summary>
    ''' Refuses to close during a run; otherwise writes every option under the same CoPlot key that
    ''' Load reads, with the same value names and number encodings, so a change on one side needs
    ''' the matching change on the other.
    ''' </summary>
    Private Sub CoPlotForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A disabled print button means a print run is in progress, also after cancel was clicked.
        If CeButton1.Enabled = False Then   '如果此时正在打印，则不允许关闭窗口
            MsgBox("正在打印，不允许退出！", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "无效的操作")
            e.Cancel = True
            Exit Sub
        End If
        psv.Dispose()
        '将上一次的所有设置保存到注册表
        Dim RegKeys As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.Current.RegistryProductRootKey & "\Applications\AutoCAD Duotab.dll", True).CreateSubKey("CoPlot")
        RegKeys.SetValue("Printer", PlotList.Text)
        ' The canonical media name is stored here, not the localized name shown in the list; ""
        ' when the printer offers no paper.
        RegKeys.SetValue("Paper", If(PaperList.SelectedItem Is Nothing, "", PaperList.SelectedItem.Name))
        RegKeys.SetValue("Style", StyleList.Text)
        RegKeys.SetValue("Scale", ScaleX.Text)
        RegKeys.SetValue("Scale1", Scale1.Text)
        RegKeys.SetValue("Scale2", Scale2.Text)
        RegKeys.SetValue("Offset", Offset.Text)
        RegKeys.SetValue("OffsetX", OffsetX.Text)
        RegKeys.SetValue("OffsetY", OffsetY.Text)
        ' The radio groups are stored as numbers: 1 for PrintRange, 2 for PrintTK, 3 for
        ' PrintAuto; Load maps any value other than 1 or 2 to PrintAuto.
        RegKeys.SetValue("PlotStyle", If(PrintRange.Checked, 1, If(PrintTK.Checked, 2, 3)))
        ' Same encoding for orientation: 1 for DirectionA, 2 for DirectionH, 3 for DirectionV,
        ' with Load mapping anything else to DirectionV.
        RegKeys.SetValue("Direction", If(DirectionA.Checked, 1, If(DirectionH.Checked, 2, 3)))
        RegKeys.SetValue("TK", TKName.Text)
        RegKeys.SetValue("AutoAddCurrent", AutoAddCurrent.Checked)
        RegKeys.SetValue("AutoAddFolder", AutoAddFolder.Checked)
        RegKeys.SetValue("MissMargin", MissMargin.Checked)
        RegKeys.SetValue("PlotPath", PlotPath.Text)
        RegKeys.SetValue("PlotToO", PlotToO.Checked)
        RegKeys.SetValue("SelectOrder", SelectOrder.Checked)
        RegKeys.SetValue("CustomExtent", CustomExtent.Checked)
        ' Saved as a plain index, which Load assigns straight back to SelectedIndex and which also
        ' selects the order passed to CustomSort.
        RegKeys.SetValue("TKSortStyle", TKSortStyle.SelectedIndex)
        RegKeys.Close()
        ' Clears the shared CoplotClass.PlotForm field so that it no longer refers to this form
        ' once the form is disposed.
        CoplotClass.PlotForm = Nothing
        Me.Dispose(True)    '释放窗口资源
    End Sub

    ''' <summary>
    ''' Pairs a canonical media name, the one the plot settings validator accepts, with its
    ''' localized name; only Name is saved to the registry and passed to SetPlotConfigurationName.
    ''' </summary>
    Public Class Paper
        Public Property LocalName As String
        Public Property Name As String

        Public Sub New(ByVal Name As String, Optional ByVal LocalName As String = "")
            Me.Name = Name
            ' An empty or omitted LocalName falls back to Name, so LocalName is empty only when
            ' Name is.
            Me.LocalName = If(LocalName = "", Name, LocalName)
        End Sub
    End Class

    ''' <summary>
    ''' Restores the saved settings into the controls and seeds the file list. Each restore assigns
    ''' the saved value and falls back to index 0 when nothing matched; any exception in a step is
    ''' swallowed and that control keeps whatever it already had.
    ''' </summary>
    Private Sub CoPlotForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        '控件初始化
        Me.MoreStrip.Renderer = New CeMenuStripRenderer(True)
        Me.PreviewMenu.Renderer = New CeMenuStripRenderer(True)
        Me.TestList.Dock = DockStyle.Fill
        Me.Icon = My.Resources.acad_exe
        Dim RegKeys As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.Current.RegistryProductRootKey & "\Applications\AutoCAD Duotab.dll", True).CreateSubKey("CoPlot")
        Dim DefDir As String

        '加载打印机参数
        Dim PrinterList As Specialized.StringCollection = psv.GetPlotDeviceList()
        For Each Printer As String In PrinterList
            PlotList.Items.Add(Printer)
        Next
        Try
            ' Selecting a printer fires PlotList_SelectedIndexChanged, which fills PaperList, and
            ' the paper restore below depends on this running first. A missing value gives
            ' Nothing, no item is selected, and index 0 is chosen instead.
            PlotList.SelectedItem = RegKeys.GetValue("Printer")
            If PlotList.SelectedItem Is Nothing Then
                PlotList.SelectedIndex = 0
            End If
        Catch ex As Exception
        End Try


        '加载纸张大小
        Try
            Dim RegPaper As Paper = Nothing
            ' The combo holds Paper objects rather than strings, so the saved canonical name is
            ' compared against each object's Name.
            For Each MyPaper As Paper In PaperList.Items
                If MyPaper.Name = RegKeys.GetValue("Paper") Then
                    RegPaper = MyPaper
                    Exit For
                End If
            Next
            PaperList.SelectedItem = RegPaper
            If PaperList.SelectedItem Is Nothing Then
                PaperList.SelectedIndex = 0
            End If
        Catch ex As Exception
        End Try

        '加载打印样式表
        Dim StyleCollection As Specialized.StringCollection = psv.GetPlotStyleSheetList()
        For Each Style As String In StyleCollection
            StyleList.Items.Add(Style)
        Next
        Try
            StyleList.SelectedItem = RegKeys.GetValue("Style")
            If StyleList.SelectedItem Is Nothing Then
                StyleList.SelectedIndex = 0
            End If
        Catch ex As Exception
        End Try

        'load Print Scale
        Try
            ' The numbers are set before ScaleX because its change handler may overwrite them:
            ' index 0 turns them into "*", a preset ratio replaces them with its own two parts,
            ' and index 1 keeps them as loaded.
            Scale1.Text = RegKeys.GetValue("Scale1", "1")
            Scale2.Text = RegKeys.GetValue("Scale2", "1")
            ScaleX.SelectedItem = RegKeys.GetValue("Scale")
            If ScaleX.SelectedItem Is Nothing Then
                ScaleX.SelectedIndex = 0
            End If
        Catch ex As Exception
        End Try

        '加载打印偏移
        Try
            ' As with scale, the offset texts come before Offset, whose change handler replaces
            ' them with "*" when centring is chosen.
            OffsetX.Text = RegKeys.GetValue("OffsetX", "0")
            OffsetY.Text = RegKeys.GetValue("OffsetY", "0")
            Offset.SelectedItem = RegKeys.GetValue("Offset")
            If Offset.SelectedItem Is Nothing Then
                Offset.SelectedIndex = 0
            End If
        Catch ex As Exception
        End Try

        '加载打印位置选项
        Select Case RegKeys.GetValue("PlotStyle", 1)
            Case 1
                PrintRange.Checked = True
            Case 2
                PrintTK.Checked = True
            Case Else
                PrintAuto.Checked = True
        End Select

        '加载图形方向
        Select Case RegKeys.GetValue("Direction", 1)
            Case 1
                DirectionA.Checked = True
            Case 2
                DirectionH.Checked = True
            Case Else
                DirectionV.Checked = True
        End Select

        '加载自定义选项
        Me.TKName.Text = RegKeys.GetValue("TK", "")
        ' These defaults apply only when no value has been saved yet: add the current drawing, do
        ' not scan its folder, use the full paper size, write files next to each drawing, and keep
        ' pick order.
        Me.AutoAddCurrent.Checked = RegKeys.GetValue("AutoAddCurrent", True)
        Me.AutoAddFolder.Checked = RegKeys.GetValue("AutoAddFolder", False)
        Me.MissMargin.Checked = RegKeys.GetValue("MissMargin", True)
        Me.PlotToO.Checked = RegKeys.GetValue("PlotToO", True)
        Me.SelectOrder.Checked = RegKeys.GetValue("SelectOrder", True)
        Me.CustomExtent.Checked = RegKeys.GetValue("CustomExtent", False)
        Me.TKSortStyle.SelectedIndex = RegKeys.GetValue("TKSortStyle", 0)

        '加载打印目录
        DefDir = RegKeys.GetValue("PlotPath", Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))
        ' A saved folder that no longer exists falls back to the desktop, so PlotPath holds an
        ' existing folder right after loading.
        If (IO.Directory.Exists(DefDir) = False) Then DefDir = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
        PlotPath.Text = DefDir

        '加载打印文件列表
        If Me.AutoAddCurrent.Checked = True Then
            Dim curDoc As Document = Application.DocumentManager.MdiActiveDocument
            If Me.AutoAddFolder.Checked = True Then
                ' For an unsaved drawing the name has no folder part, GetDirectoryName returns an
                ' empty string, Directory.Exists gives False, and only the current drawing is
                ' added.
                Dim FolderDir As String = System.IO.Path.GetDirectoryName(curDoc.Name) '获取目录
                If System.IO.Directory.Exists(FolderDir) = True Then    '如果存在目录，则进行搜索
                    ' Only the folder's own .dwg files are listed, without subfolders; a saved
                    ' current drawing is among them because it lives in that folder.
                    Dim Files() As String = System.IO.Directory.GetFiles(FolderDir, "*.dwg", System.IO.SearchOption.TopDirectoryOnly) '搜索dwg文件
                    For Each dwgName As String In Files
                        Dim newitem As New System.Windows.Forms.ListViewItem(FileList.Items.Count + 1)
                        newitem.SubItems.AddRange(New String() {"就绪", System.IO.Path.GetFileName(dwgName), dwgName})
                        FileList.Items.Add(newitem)
                    Next
                Else    '否则只添加当前文档
                    Dim newitem As New System.Windows.Forms.ListViewItem(FileList.Items.Count + 1)
                    newitem.SubItems.AddRange(New String() {"就绪", System.IO.Path.GetFileName(curDoc.Name), curDoc.Name})
                    FileList.Items.Add(newitem)
                End If
            Else
                Dim newitem As New System.Windows.Forms.ListViewItem(FileList.Items.Count + 1)
                newitem.SubItems.AddRange(New String() {"就绪", System.IO.Path.GetFileName(curDoc.Name), curDoc.Name})
                FileList.Items.Add(newitem)
            End If

        End If
        RegKeys.Close()

    End Sub

    ''' <summary>
    ''' Rebuilds the paper list for the chosen printer and sets up plot-to-file. A temporary
    ''' model-space PlotSettings carries the device so the validator can list its media, and
    ''' RefreshLists must run before GetCanonicalMediaNameList so that the list belongs to the new
    ''' device.
    ''' </summary>
    Private Sub PlotList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlotList.SelectedIndexChanged
        '根据打印机设置调整纸张
        PaperList.Items.Clear()
        Dim curPlotSettings As New PlotSettings(True)
        psv.SetPlotConfigurationName(curPlotSettings, PlotList.Text, Nothing)
        psv.RefreshLists(curPlotSettings)
        Dim mediaNames As Specialized.StringCollection = psv.GetCanonicalMediaNameList(curPlotSettings)
        For Each mediaName As String In mediaNames
            Dim PaperS As New Paper(mediaName, psv.GetLocaleMediaName(curPlotSettings, mediaName))
            PaperList.Items.Add(PaperS)
        Next
        Try
            ' Selecting index 0 fires PaperList_SelectedIndexChanged, which updates the thumbnail.
            ' A device with no media throws here; the exception is ignored and no paper stays
            ' selected, which ValidateInfo then reports.
            PaperList.SelectedIndex = 0
        Catch ex As Exception
        End Try
        '检验打印机支持
        Select Case Autodesk.AutoCAD.PlottingServices.PlotConfigManager.SetCurrentConfig(PlotList.Text).PlotToFileCapability
            Case Autodesk.AutoCAD.PlottingServices.PlotToFileCapability.MustPlotToFile
                PlotToFile.Checked = True
                PlotToFile.Enabled = False
            Case Autodesk.AutoCAD.PlottingServices.PlotToFileCapability.PlotToFileAllowed
                PlotToFile.Checked = False
                PlotToFile.Enabled = True
            Case Autodesk.AutoCAD.PlottingServices.PlotToFileCapability.NoPlotToFile
                PlotToFile.Checked = False
                PlotToFile.Enabled = False
        End Select

    End Sub

    ''' <summary>
    ''' Index 0 is fit-to-paper, where the scale is computed per area, so the number boxes show "*"
    ''' and are locked. Index 1 takes a ratio typed by the user. Every later entry is a preset
    ''' written as "a:b" and split on the colon; for example "1:100" gives Scale1 "1" and Scale2
    ''' "100".
    ''' </summary>
    Private Sub Scale_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScaleX.SelectedIndexChanged
        Select Case ScaleX.SelectedIndex
            Case 0
                Scale1.Enabled = False
                Scale2.Enabled = False
                Scale1.Text = "*"
                Scale2.Text = "*"
            Case 1
                Scale1.Enabled = True
                Scale2.Enabled = True
                If Scale1.Text = "*" Then Scale1.Text = "1"
                If Scale2.Text = "*" Then Scale2.Text = "1"
            Case Else
                Scale1.Enabled = False
                Scale2.Enabled = False
                Dim tmpStr() As String = Me.ScaleX.Text.Split(":"c)
                Scale1.Text = tmpStr(0)
                Scale2.Text = tmpStr(1)
        End Select
    End Sub

    ''' <summary>
    ''' Adds the chosen files and skips any whose path already equals a listed full path; the
    ''' comparison is exact and case-sensitive, and each new row is numbered Count + 1 at the moment
    ''' it is added.
    ''' </summary>
    Private Sub AddFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddFiles.Click
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            For Each dwgname As String In OpenFileDialog1.FileNames
                For Each newitem As System.Windows.Forms.ListViewItem In FileList.Items
                    If newitem.SubItems(3).Text = dwgname Then GoTo skipThisFile
                Next
                Dim newitem2 As New System.Windows.Forms.ListViewItem(FileList.Items.Count + 1)
                newitem2.SubItems.AddRange(New String() {"就绪", System.IO.Path.GetFileName(dwgname), dwgname})
                FileList.Items.Add(newitem2)
skipThisFile:
            Next
        End If
    End Sub

    ''' <summary>
    ''' Empties the file list; the button shares its enabled state with the print button through
    ''' CeButton1_EnabledChanged.
    ''' </summary>
    Private Sub CeButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CeButton2.Click
        FileList.Items.Clear()
    End Sub

    Private Sub AddFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddFolder.Click
        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Adds the top-level .dwg files of the chosen folder, with the same full-path
            ' duplicate check as AddFiles_Click.
            Dim dwgfiles() As String = System.IO.Directory.GetFiles(FolderBrowserDialog1.SelectedPath, "*.dwg", System.IO.SearchOption.TopDirectoryOnly)
            For Each dwgname As String In dwgfiles
                For Each newitem As System.Windows.Forms.ListViewItem In FileList.Items
                    If newitem.SubItems(3).Text = dwgname Then GoTo skipThisFile
                Next
                Dim newitem2 As New System.Windows.Forms.ListViewItem(FileList.Items.Count + 1)
                newitem2.SubItems.AddRange(New String() {"就绪", System.IO.Path.GetFileName(dwgname), dwgname})
                FileList.Items.Add(newitem2)
skipThisFile:

            Next
        End If
    End Sub

    ''' <summary>
    ''' Handles two kinds of drop, told apart by the effect that FileList_DragEnter chose: Copy for
    ''' files dragged in from outside, and Move for a row dragged within the list.
    ''' </summary>
    Private Sub FileList_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles FileList.DragDrop
        If e.Effect = DragDropEffects.Copy Then
            Dim Files() As String = e.Data.GetData(DataFormats.FileDrop)
            For Each FilePath As String In Files
                ' Only names ending in ".dwg", in any letter case, are added, again skipping paths
                ' that are already listed.
                If LCase(FilePath).EndsWith(".dwg") Then
                    For Each item As ListViewItem In FileList.Items
                        If item.SubItems(3).Text = FilePath Then GoTo SkipThisFile
                    Next
                    Dim newitem As New System.Windows.Forms.ListViewItem(FileList.Items.Count + 1)
                    newitem.SubItems.AddRange(New String() {"就绪", System.IO.Path.GetFileName(FilePath), FilePath})
                    FileList.Items.Add(newitem)
                End If
SkipThisFile:
            Next
        ElseIf e.Effect = DragDropEffects.Move Then
            Try
                ' Reorders by inserting a clone of the dragged row at the target row's index and
                ' then removing the original. Dragging row 5 onto row 2 puts the copy at index 1,
                ' removes the old row, and RefreshFileListIndex renumbers the rows 1 to n. A drop
                ' that lands on no row leaves targetItem as Nothing; the resulting exception is
                ' ignored and the order stays unchanged.
                Dim SelectField As ListViewItem = e.Data.GetData(GetType(ListViewItem))
                If SelectField IsNot Nothing Then
                    Dim dropPoint As Point = New Point(e.X, e.Y)
                    Dim targetPoint As Point = FileList.PointToClient(dropPoint)
                    Dim targetItem As ListViewItem = FileList.GetItemAt(targetPoint.X, targetPoint.Y)
                    FileList.Items.Insert(targetItem.Index, SelectField.Clone())
                    SelectField.Remove()
                    RefreshFileListIndex()
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' A dragged list row gives Move, dropped files give Copy, and any other data is refused.
    ''' </summary>
    Private Sub FileList_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles FileList.DragEnter
        If e.Data.GetDataPresent(GetType(System.Windows.Forms.ListViewItem)) Then
            e.Effect = DragDropEffects.Move
        ElseIf e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Gives feedback during a row drag by selecting only the dragged row and the row under the
    ''' cursor.
    ''' </summary>
    Private Sub FileList_DragOver(ByVal sender As Object, ByVal e As DragEventArgs) Handles FileList.DragOver
        If e.Effect = DragDropEffects.Move Then
            Dim dropPoint As Point = New Point(e.X, e.Y)
            Dim targetPoint As Point = FileList.PointToClient(dropPoint)
            Dim targetItem As ListViewItem = FileList.GetItemAt(targetPoint.X, targetPoint.Y)
            Dim selectItem As ListViewItem = e.Data.GetData(GetType(ListViewItem))
            For Each ListItem As ListViewItem In FileList.Items
                If ListItem.Equals(selectItem) Then
                    ListItem.Selected = True
                Else
                    ListItem.Selected = False
                End If
                If targetItem IsNot Nothing Then
                    targetItem.Selected = True
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Starts the internal drag with the ListViewItem itself as the data, which FileList_DragEnter
    ''' and FileList_DragDrop recognize by its type.
    ''' </summary>
    Private Sub FileList_ItemDrag(ByVal sender As Object, ByVal e As ItemDragEventArgs) Handles FileList.ItemDrag
        DoDragDrop(e.Item, DragDropEffects.Move)
    End Sub

    ''' <summary>
    ''' Delete removes the selected rows only while no run is in progress. Errors during removal are
    ''' ignored, and the rows are renumbered afterwards either way.
    ''' </summary>
    Private Sub FileList_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles FileList.KeyDown
        If CeButton1.Enabled Then
            If e.KeyCode = Keys.Delete Then
                Try
                    For Each SelectItem As System.Windows.Forms.ListViewItem In FileList.SelectedItems
                        SelectItem.Remove()
                    Next
                Catch ex As Exception

                End Try
                RefreshFileListIndex()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rewrites the number column so that the rows read 1 to n in list order after a removal or a
    ''' move.
    ''' </summary>
    Private Sub RefreshFileListIndex()
        For i As Integer = 0 To FileList.Items.Count - 1
            FileList.Items(i).Text = i + 1
        Next
    End Sub

    ''' <summary>
    ''' Index 0 centres the plot, so the offset boxes show "*" and are locked; any other index
    ''' enables them and turns a leftover "*" into "0".
    ''' </summary>
    Private Sub Offset_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Offset.SelectedIndexChanged
        Dim i As Integer = Offset.SelectedIndex
        If i = 0 Then
            OffsetX.Enabled = False
            OffsetY.Enabled = False
            OffsetX.Text = "*"
            OffsetY.Text = "*"
        Else
            OffsetX.Enabled = True
            OffsetY.Enabled = True
            If OffsetX.Text = "*" Then OffsetX.Text = "0"
            If OffsetY.Text = "*" Then OffsetY.Text = "0"
        End If
    End Sub

    ''' <summary>
    ''' The frame-name box is used only when plotting by frame blocks, and Label12 then describes
    ''' that mode.
    ''' </summary>
    Private Sub PrintTK_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintTK.CheckedChanged
        TKName.Enabled = PrintTK.Checked
        If PrintTK.Checked Then Label12.Text = "每个dwg包含多张图，这些图图框是图块或外部参照" & vbLf & "程序按设定顺序搜索这些图框"
    End Sub

    ''' <summary>
    ''' SelectOrder only affects manual range picking, so it is enabled only together with
    ''' PrintRange.
    ''' </summary>
    Private Sub PrintRange_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintRange.CheckedChanged
        SelectOrder.Enabled = PrintRange.Checked
        If PrintRange.Checked Then Label12.Text = "每个dwg包含一张图，程序按图形显示范围进行打印" & vbLf & "或者手动选择每个图形范围"
    End Sub

    ''' <summary>
    ''' While the test table is shown, this button cancels the test. Otherwise it validates the
    ''' settings and plots every listed file in list order, reporting progress in each row's status
    ''' column.
    ''' </summary>
    Private Sub CeButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CeButton1.Click
        If TestList.Visible Then    '如果记录显示，则取消测试，恢复按钮
            CeButton1.Text = "打印"
            TestList.Visible = False
            Exit Sub
        End If
        If ValidateInfo() = False Then Exit Sub
        '开始打印
        Try
            ' A BACKGROUNDPLOT value of 0 makes plotting run in the foreground, so each plot
            ' finishes before the loop moves on; a failure to set it is ignored.
            Application.SetSystemVariable("BACKGROUNDPLOT", 0)
        Catch ex As Exception

        End Try
        CancelPrint = False
        ' Disabling the print button also disables the list and settings controls through
        ' CeButton1_EnabledChanged, and FormClosing reads the disabled button as a run in
        ' progress.
        CeButton1.Enabled = False
        CeButton1.Visible = False
        ' The cancel button is laid over the print button.
        ThrowAway.Size = CeButton1.Size
        ThrowAway.Location = CeButton1.Location
        ThrowAway.Visible = True
        ThrowAway.BringToFront()
        ' Every row's status goes back to ready before the run starts.
        RefreshDwgList()
        For FileIndex As Integer = 0 To FileList.Items.Count - 1

            If CancelPrint Then Exit For
            Dim GetNew As Boolean = True
            Dim PlotDoc As Document = Nothing
            Try
                FileList.Items(FileIndex).SubItems(1).Text = "打开文件"
                FileList.Items(FileIndex).SubItems(1).ForeColor = Me.ForeColor
                Dim FilePath As String = FileList.Items(FileIndex).SubItems(3).Text

                ' A drawing that is already open is reused: it is made active, and GetNew is False
                ' so it stays open afterwards. Other drawings are opened for writing and closed
                ' without saving once plotted. The match compares the full path exactly with the
                ' doc name stored in each Tag.
                For Each Tb As ToolstripButtonWithCloseButton In Com.TP.DocsPanels.Items
                    If Tb.Tag.doc.name = FilePath Then
                        PlotDoc = Tb.Tag.doc
                        Try
                            Application.DocumentManager.MdiActiveDocument = PlotDoc
                        Catch ex As Exception

                        End Try
                        GetNew = False
                        GoTo noNeedOpen
                    End If
                Next

                PlotDoc = Application.DocumentManager.Open(FilePath, False)

noNeedOpen:

                FileList.Items(FileIndex).SubItems(1).Text = "开始打印"
                ' PlotDwg also writes to this status cell itself, during the frame analysis and
                ' for each area it plots.
                If PlotDwg(PlotDoc, FileIndex) Then
                    FileList.Items(FileIndex).SubItems(1).Text = "打印完成"
                    FileList.Items(FileIndex).SubItems(1).ForeColor = Color.DarkGreen
                Else
                    FileList.Items(FileIndex).SubItems(1).Text = "打印错误"
                    FileList.Items(FileIndex).SubItems(1).ForeColor = Color.Red
                End If

                If GetNew Then
                    ' The close happens after PlotDwg returns. If PlotDwg throws, the Catch below
                    ' closes a drawing opened here.
                    PlotDoc.CloseAndDiscard()
                End If
            Catch ex As Exception
                ' PlotDwg signals a cancel by throwing with the cancel status text as its message,
                ' so that text is shown as it is; any other failure is shown with an error prefix
                ' followed by the exception message.
                FileList.Items(FileIndex).SubItems(1).Text = If(ex.Message = "打印取消", "打印取消", "其他错误 - " & ex.Message)
                FileList.Items(FileIndex).SubItems(1).ForeColor = Color.Red
                If GetNew AndAlso PlotDoc IsNot Nothing Then PlotDoc.CloseAndDiscard()
            End Try
        Next
        ThrowAway.Visible = False
        ' The flag stays True after the run and is reset to False at the start of the next one.
        CancelPrint = True
        CeButton1.Enabled = True
        CeButton1.Visible = True
    End Sub

    ''' <summary>
    ''' Checks the settings before a run, shows the first problem found and returns False. For the
    ''' printer and style lists, index 0 is rejected as well as an empty selection. In frame mode
    ''' the name needs at least one non-empty part between "|" separators: "A3|" passes and "|"
    ''' fails. The scale and offset texts are checked with CDbl only when index 1 is chosen.
    ''' </summary>
    Private Function ValidateInfo() As Boolean
        '检查参数，并显示错误信息
        If PlotList.SelectedIndex = 0 Or PlotList.SelectedItem Is Nothing Then MsgBox("没有指定打印机！", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "检查设置") : Return False
        If PaperList.SelectedItem Is Nothing Then MsgBox("没有指定打印纸张！", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "检查设置") : Return False
        If StyleList.SelectedIndex = 0 Or StyleList.SelectedItem Is Nothing Then MsgBox("没有指定打印样式表！", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "检查设置") : Return False
        If PrintTK.Checked Then
            Dim allTK As String() = TKName.Text.Split({"|"}, StringSplitOptions.RemoveEmptyEntries)
            If allTK.Length = 0 Then MsgBox("没有指定图框名称！", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "检查设置") : Return False
        End If
        If ScaleX.SelectedIndex = 1 Then
            Dim ScaleCalc As Double
            Try
                ScaleCalc = CDbl(Scale1.Text) / CDbl(Scale2.Text)
            Catch ex As Exception
                MsgBox("检查比例设置！", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "检查设置") : Return False
            End Try
        End If
        If Offset.SelectedIndex = 1 Then
            Dim offsetCalc As Double
            Try
                offsetCalc = CDbl(OffsetX.Text) * CDbl(OffsetY.Text)
            Catch ex As Exception
                MsgBox("检查偏移设置！", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "检查设置") : Return False
            End Try
        End If
        Return True
    End Function

    ''' <summary>
    ''' Plots one drawing. It locks the drawing, copies the current layout's settings with the
    ''' chosen device, paper and style, gets the areas from GetPrintAreaList, then for each area
    ''' sets the window, rotation, scale and origin and runs one plot job. It returns True when it
    ''' finishes; a failure or a cancel reaches the caller as an exception.
    ''' </summary>
    Private Function PlotDwg(ByVal acDoc As Document, ByVal FileIndex As Integer) As Boolean
        '打印函数
        Using acDocLock As DocumentLock = acDoc.LockDocument()
            Dim dwgPath As String
            ' PlotToO sends the output next to the drawing, otherwise to PlotPath. The folder
            ' matters only when plotting to file; a missing folder is replaced by a "temp plot"
            ' folder on the desktop, which is created if needed.
            If PlotToO.Checked Then '存储位置
                dwgPath = System.IO.Path.GetDirectoryName(acDoc.Name)
            Else
                dwgPath = PlotPath.Text
            End If
            If PlotToFile.Checked Then
                If System.IO.Directory.Exists(dwgPath) = False Then
                    MsgBox("打印位置不可用，将打印到 桌面\temp plot 文件夹内，请注意查看", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "打印到文件")
                    dwgPath = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & "\temp plot"
                    System.IO.Directory.CreateDirectory(dwgPath)
                End If
                ' The trailing backslash lets the output file name be appended directly in
                ' BeginDocument.
                dwgPath = dwgPath + "\"
            End If

            Dim acCurDb As Database = acDoc.Database
            Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction()

                '设置打印信息
                Dim acLayoutMgr As LayoutManager = LayoutManager.Current
                Dim acLayout As Layout = acTrans.GetObject(acLayoutMgr.GetLayoutId(acLayoutMgr.CurrentLayout), OpenMode.ForRead)
                Dim acPlInfo As PlotInfo = New PlotInfo()
                acPlInfo.Layout = acLayout.ObjectId
                ' The layout's own settings are not changed; this copy is applied only through
                ' PlotInfo.OverrideSettings.
                Dim acPlSet As PlotSettings = New PlotSettings(acLayout.ModelType)
                acPlSet.CopyFrom(acLayout)
                psv.SetPlotConfigurationName(acPlSet, PlotList.Text, PaperList.SelectedItem.Name)
                psv.SetCurrentStyleSheet(acPlSet, StyleList.Text)
                ' Standard scale is turned off so that the custom scale set for each area takes
                ' effect. Millimetres are requested so the paper size and margins below are read
                ' in millimetres; a device that refuses keeps its own units.
                psv.SetUseStandardScale(acPlSet, False)
                Try
                    psv.SetPlotPaperUnits(acPlSet, PlotPaperUnit.Millimeters)
                Catch ex As Exception

                End Try

                '调整可打印区域
                Dim Margin As Point2d = acPlSet.PlotPaperSize
                If MissMargin.Checked = False Then
                    Margin = New Point2d(Margin.X - acPlSet.PlotPaperMargins.MinPoint.X - acPlSet.PlotPaperMargins.MaxPoint.X, Margin.Y - acPlSet.PlotPaperMargins.MinPoint.Y - acPlSet.PlotPaperMargins.MaxPoint.Y)
                End If
                FileList.Items(FileIndex).SubItems(1).Text = "分析图框"

                ' DoEvents repaints the status text before the area search, which can take a long
                ' time and may prompt the user in the drawing.
                System.Windows.Forms.Application.DoEvents()
                Dim acPrintArea As List(Of Extents3d) = GetPrintAreaList(acDoc, acTrans)
                ' One publish engine serves every area of this drawing, and each area is a full
                ' BeginPlot to EndPlot cycle, so each area becomes its own job or file. The
                ' Finally block disposes the engine even when a cancel or a failure leaves the
                ' loop.
                Dim Plotter As PlotEngine = PlotFactory.CreatePublishEngine()
                Try
                    '开始打印了
                    Dim Target As Point3d = If(Application.GetSystemVariable("TARGET"), New Point3d)
                    For i As Integer = 0 To acPrintArea.Count - 1
                        System.Windows.Forms.Application.DoEvents()
                        ' Cancel is checked before each area, so an area that has started always
                        ' finishes; the thrown message is the exact text the print loop looks for.
                        If CancelPrint Then Throw New Exception("打印取消")
                        FileList.Items(FileIndex).SubItems(1).Text = "打印 " & i + 1 & "/" & acPrintArea.Count
                        ' Set the plot type
                        Dim TmpData As Extents3d = acPrintArea(i)
                        ' The window is the area shifted by TARGET, and the plot type must be
                        ' Window for that window to be used.
                        psv.SetPlotWindowArea(acPlSet, UCStoDCS(TmpData, Target))
                        psv.SetPlotType(acPlSet, Autodesk.AutoCAD.DatabaseServices.PlotType.Window)
                        Dim dwgsize0 As Point2d = New Point2d(TmpData.MaxPoint.X - TmpData.MinPoint.X, TmpData.MaxPoint.Y - TmpData.MinPoint.Y)
                        Dim acScale As CustomScale
                        ' Fit-to-paper chooses a rotation and a 1:n scale, where n is the larger
                        ' of the two size ratios rounded to 4 places, so the whole area fits the
                        ' sheet. With DirectionA, a 420 by 297 sheet and a 42000 by 29700 area are
                        ' both landscape, so rotation is 0 and n = max(42000/420, 29700/297) =
                        ' 100. A 29700 by 42000 area on that sheet is turned 90 degrees and
                        ' compared with the sides swapped: max(29700/297, 42000/420) = 100.
                        If DirectionA.Checked Then
                            If Margin.X >= Margin.Y Then
                                If dwgsize0.X >= dwgsize0.Y Then
                                    psv.SetPlotRotation(acPlSet, PlotRotation.Degrees000)
                                    acScale = New CustomScale(1, Math.Round(Math.Max(dwgsize0.X / Margin.X, dwgsize0.Y / Margin.Y), 4))
                                Else
                                    psv.SetPlotRotation(acPlSet, PlotRotation.Degrees090)
                                    acScale = New CustomScale(1, Math.Round(Math.Max(dwgsize0.X / Margin.Y, dwgsize0.Y / Margin.X), 4))
                                End If
                            Else
                                If dwgsize0.X >= dwgsize0.Y Then
                                    psv.SetPlotRotation(acPlSet, PlotRotation.Degrees090)
                                    acScale = New CustomScale(1, Math.Round(Math.Max(dwgsize0.X / Margin.Y, dwgsize0.Y / Margin.X), 4))
                                Else
                                    psv.SetPlotRotation(acPlSet, PlotRotation.Degrees000)
                                    acScale = New CustomScale(1, Math.Round(Math.Max(dwgsize0.X / Margin.X, dwgsize0.Y / Margin.Y), 4))
                                End If
                            End If
                        ElseIf DirectionH.Checked Then
                            ' The sheet's shape is ignored here: wider areas stay unrotated and
                            ' taller ones are turned 90 degrees, with the sheet sides swapped in
                            ' the ratio to match.
                            If dwgsize0.X >= dwgsize0.Y Then
                                psv.SetPlotRotation(acPlSet, PlotRotation.Degrees000)
                                acScale = New CustomScale(1, Math.Round(Math.Max(dwgsize0.X / Margin.X, dwgsize0.Y / Margin.Y), 4))
                            Else
                                psv.SetPlotRotation(acPlSet, PlotRotation.Degrees090)
                                acScale = New CustomScale(1, Math.Round(Math.Max(dwgsize0.X / Margin.Y, dwgsize0.Y / Margin.X), 4))
                            End If
                        Else
                            ' The reverse of the previous branch: wider areas are turned 90
                            ' degrees and taller ones stay unrotated.
                            If dwgsize0.X >= dwgsize0.Y Then
                                psv.SetPlotRotation(acPlSet, PlotRotation.Degrees090)
                                acScale = New CustomScale(1, Math.Round(Math.Max(dwgsize0.X / Margin.Y, dwgsize0.Y / Margin.X), 4))
                            Else
                                psv.SetPlotRotation(acPlSet, PlotRotation.Degrees000)
                                acScale = New CustomScale(1, Math.Round(Math.Max(dwgsize0.X / Margin.X, dwgsize0.Y / Margin.Y), 4))
                            End If
                        End If
                        ' Any scale choice other than fit-to-paper replaces the computed ratio
                        ' with the numbers in Scale1 and Scale2, while keeping the rotation chosen
                        ' above.
                        If ScaleX.SelectedIndex <> 0 Then
                            acScale = New CustomScale(CDbl(Scale1.Text), CDbl(Scale2.Text))
                        End If

                        psv.SetCustomPrintScale(acPlSet, acScale)
                        ' Offset index 0 centres the window on the sheet; any other index sets the
                        ' plot origin from the offset boxes, in the paper units requested earlier.
                        Select Case Offset.SelectedIndex
                            Case 0
                                psv.SetPlotCentered(acPlSet, True)
                            Case Else
                                psv.SetPlotCentered(acPlSet, False)
                                psv.SetPlotOrigin(acPlSet, New Point2d(CDbl(OffsetX.Text), CDbl(OffsetY.Text)))
                        End Select

                        ' The changed settings reach the engine only through this override.
                        ' Validate then resolves them against the device, with media matching
                        ' enabled.
                        acPlInfo.OverrideSettings = acPlSet

                        ' Validate the plot info
                        Dim acPlInfoVldtr As PlotInfoValidator
                        acPlInfoVldtr = New Autodesk.AutoCAD.PlottingServices.PlotInfoValidator()
                        acPlInfoVldtr.MediaMatchingPolicy = MatchingPolicy.MatchEnabled
                        acPlInfoVldtr.Validate(acPlInfo)

                        ' The engine calls must nest in this order: begin the plot, the document
                        ' and the page, generate the graphics, then end the page, the document and
                        ' the plot.
                        Plotter.BeginPlot(Nothing, Nothing)
                        If PlotToFile.Checked Then
                            ' Plotting to file writes one file per area, named after the drawing
                            ' plus a three-digit area number, so area 2 of "Plan.dwg" becomes
                            ' "Plan _ 002" in the output folder. Printing to a device sends
                            ' PlotCopies copies instead.
                            Plotter.BeginDocument(acPlInfo, acDoc.Name, Nothing, 1, True, dwgPath & System.IO.Path.GetFileNameWithoutExtension(acDoc.Name) & " _ " & Format(i + 1, "000"))
                        Else
                            Plotter.BeginDocument(acPlInfo, acDoc.Name, Nothing, PlotCopies.Value, False, Nothing)
                        End If

                        Dim acPlPageInfo As PlotPageInfo = New PlotPageInfo()

                        Plotter.BeginPage(acPlPageInfo, acPlInfo, True, Nothing)
                        Plotter.BeginGenerateGraphics(Nothing)
                        Plotter.EndGenerateGraphics(Nothing)
                        Plotter.EndPage(Nothing)
                        Plotter.EndDocument(Nothing)
                        Plotter.EndPlot(Nothing)
                    Next
                Finally
                    If Plotter IsNot Nothing Then Plotter.Dispose()
                End Try
            End Using
        End Using
        Return True
    End Function

    ''' <summary>
    ''' Sets every row back to the ready status in the form's own text colour.
    ''' </summary>
    Private Sub RefreshDwgList()
        For Each Row As ListViewItem In FileList.Items
            Row.SubItems(1).Text = "就绪"
            Row.SubItems(1).ForeColor = Me.ForeColor
        Next
    End Sub

    ''' <summary>
    ''' Keeps the file list, the add and clear buttons, the settings group and the menu button in
    ''' step with the print button, so none of them can be used during a run.
    ''' </summary>
    Private Sub CeButton1_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CeButton1.EnabledChanged
        CeButton2.Enabled = CeButton1.Enabled
        AddFiles.Enabled = CeButton1.Enabled
        AddFolder.Enabled = CeButton1.Enabled
        FileList.AllowDrop = CeButton1.Enabled
        CeGroupBox2.Enabled = CeButton1.Enabled
        MoreButton.Enabled = CeButton1.Enabled

    End Sub

    ''' <summary>
    ''' Also runs when MissMargin changes. It picks a thumbnail from the sheet's orientation and the
    ''' margin option; if anything fails, for example when no paper is selected, the picture stays
    ''' empty.
    ''' </summary>
    Private Sub PaperList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PaperList.SelectedIndexChanged, MissMargin.CheckedChanged
        '调整缩略图
        PictureBox1.Image = Nothing
        Try

            Dim curPlotSettings As New PlotSettings(True)
            psv.SetPlotConfigurationName(curPlotSettings, PlotList.Text, PaperList.SelectedItem.Name)
            Dim Margin As Point2d = curPlotSettings.PlotPaperSize
            ' Landscape or square paper (X >= Y) uses the first pair of images and portrait paper
            ' the second; within each pair, MissMargin picks the image.
            If Margin.X >= Margin.Y Then
                If MissMargin.Checked Then
                    PictureBox1.Image = My.Resources.paper3
                Else
                    PictureBox1.Image = My.Resources.paper1
                End If
            Else
                If MissMargin.Checked Then
                    PictureBox1.Image = My.Resources.paper4
                Else
                    PictureBox1.Image = My.Resources.paper2
                End If
            End If
            curPlotSettings.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick one block reference in the drawing and puts its block name into TKName,
    ''' replacing any text already there. The form is hidden during the pick and shown again
    ''' afterwards, including when the pick fails.
    ''' </summary>
    Private Sub ChooseTK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChooseTK.Click
        Dim acDoc As Document = Application.DocumentManager.MdiActiveDocument
        If acDoc Is Nothing Then Exit Sub
        Me.Hide()
        Try
            Dim acCurDb As Database = acDoc.Database
            Dim acDocEd As Editor = acDoc.Editor
            Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction()
                ' 设置选择集选项
                Dim blkOpt As PromptEntityOptions = New PromptEntityOptions("选择图框块或外部参照")
                blkOpt.SetRejectMessage("不是块或外部参照")
                ' The False argument accepts classes derived from BlockReference as well as
                ' BlockReference itself.
                blkOpt.AddAllowedClass(GetType(BlockReference), False)

                Dim blkRes As PromptEntityResult
                blkRes = acDocEd.GetEntity(blkOpt)
                If blkRes.Status = PromptStatus.OK Then
                    ' The name is read from the reference's COM object, and only when the pick
                    ' succeeds.
                    Dim blkName As String = CType(acTrans.GetObject(blkRes.ObjectId, OpenMode.ForRead), BlockReference).AcadObject.Name
                    TKName.Text = blkName
                End If

                ' 提交事务
                acTrans.Commit()
            End Using
        Catch ex As Exception

        End Try
        Me.Visible = True

    End Sub

    Private Sub PrintAuto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintAuto.CheckedChanged
        ' Deep analysis only applies to automatic detection, so it is enabled only together with
        ' PrintAuto.
        DeepAnalyze.Enabled = PrintAuto.Checked
        If PrintAuto.Checked Then Label12.Text = "自动分析图形中所有图框范围"
    End Sub

    Private Sub CeButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CeButton3.Click
        If FolderBrowserDialog2.ShowDialog = Windows.Forms.DialogResult.OK Then
            PlotPath.Text = FolderBrowserDialog2.SelectedPath
        End If

    End Sub

    Private Sub CeButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CeButton4.Click
        Try
            ' Opens the output folder through the shell; an invalid path is ignored.
            System.Diagnostics.Process.Start(PlotPath.Text)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub AutoAddCurrent_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoAddCurrent.CheckedChanged
        ' The folder option depends on adding the current drawing, so it is disabled and cleared
        ' whenever that option is off.
        AutoAddFolder.Enabled = AutoAddCurrent.Checked
        If AutoAddCurrent.Checked = False Then AutoAddFolder.Checked = False
    End Sub

    Private Sub DeepAnalyze_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeepAnalyze.MouseEnter
        ' Places the tooltip just below the control, two pixels under its bottom edge.
        ToolTip1.Show("深度分析会耗费大量时间和资源，但能提高命中率，一般对大型文件不建议使用", sender, 0, sender.height + 2)
    End Sub

    Private Sub DeepAnalyze_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeepAnalyze.MouseLeave
        ToolTip1.RemoveAll()
    End Sub

    Private Sub PlotToFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlotToFile.CheckedChanged
        ' Plotting to file writes one file per area, so copies are fixed at 1 and locked, which
        ' matches the copy count of 1 that PlotDwg passes to BeginDocument for file output.
        If PlotToFile.Checked Then
            PlotCopies.Enabled = False
            PlotCopies.Value = 1
        Else
            PlotCopies.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Returns the extents to plot in the given drawing, using the chosen mode: a manual or
    ''' whole-space range, frame blocks matched by name, or automatic analysis through CoplotClass.
    ''' Areas with zero width or height are dropped at the end. The prompting modes hide the form
    ''' while the user selects.
    ''' </summary>
    Private Function GetPrintAreaList(ByVal acDoc As Document, ByVal acTrans As Transaction) As List(Of Extents3d)
        Dim TK_ext As New List(Of Extents3d)     '选择集位置
        Dim acLayoutMgr As LayoutManager = LayoutManager.Current
        '获取图框范围
        If acDoc.Database.TileMode = False Then Change2ps(acDoc)

        If PrintRange.Checked Then  '按范围打印
            If CustomExtent.Checked Then '手动选择范围
                Me.Hide()   '暂时隐藏窗口
                Dim selOpt As PromptSelectionOptions = New PromptSelectionOptions()
                selOpt.MessageForAdding = "正在选择第 " & TK_ext.Count + 1 & "幅图"
                selOpt.MessageForRemoval = "正在选择第 " & TK_ext.Count + 1 & "幅图"
                acDoc.Editor.WriteMessage("选择第 " & TK_ext.Count + 1 & "幅图" & vbLf)
                Dim acSelRes As PromptSelectionResult = acDoc.Editor.GetSelection(selOpt)
                ' Each accepted selection becomes one area, the extents of its objects. A
                ' cancelled or failed pick ends the loop, so three picks followed by Esc give
                ' three areas in pick order.
                Do While acSelRes.Status = PromptStatus.OK
                    TK_ext.Add(CoplotClass.GetSelectExtent3d(acTrans, acSelRes.Value.GetObjectIds))
                    acDoc.Editor.WriteMessage("选择第 " & TK_ext.Count + 1 & "幅图" & vbLf)
                    selOpt.MessageForAdding = "正在选择第 " & TK_ext.Count + 1 & "幅图，取消选择开始打印"
                    selOpt.MessageForRemoval = "正在选择第 " & TK_ext.Count + 1 & "幅图，取消选择开始打印"
                    acSelRes = acDoc.Editor.GetSelection(selOpt)
                Loop
                Me.Visible = True
                ' Unless pick order is kept, the areas are sorted with the chosen sort style.
                If SelectOrder.Checked = False Then
                    TK_ext.Sort(New CustomSort(CByte(TKSortStyle.SelectedIndex)))
                End If
            Else    '使用窗口的范围作为xy可打印范围
                ' The view is zoomed to extents and then the whole model or paper space becomes a
                ' single area.
                Application.AcadApplication.ZoomExtents()
                Dim Range As Extents3d = GetSpaceExt(acDoc)
                TK_ext.Add(Range)
            End If
        ElseIf PrintTK.Checked Then '按图幅打印
            Dim TKBlock As New List(Of ObjectId)    '获取选择集中的图框的blockID
            Dim blockname As String() = TKName.Text.Split({"|"}, StringSplitOptions.RemoveEmptyEntries)   '分离所有的图块名
            Dim acSelFilt As SelectionFilter
            ' DXF group 0 with "Insert" limits the selection to block references.
            Dim acTypValAr(0 To 0) As TypedValue
            acTypValAr.SetValue(New Autodesk.AutoCAD.DatabaseServices.TypedValue(0, "Insert"), 0)
            acSelFilt = New Autodesk.AutoCAD.EditorInput.SelectionFilter(acTypValAr)
            Dim acSelRes As PromptSelectionResult
            If CustomExtent.Checked Then  '自定义范围
                Me.Hide()   '暂时隐藏窗口
                acSelRes = acDoc.Editor.GetSelection(acSelFilt)
                Me.Visible = True
            Else
                Application.AcadApplication.ZoomExtents()
                Dim OutPutExtent As Extents3d = GetSpaceExt(acDoc)
                acSelRes = acDoc.Editor.SelectWindow(OutPutExtent.MinPoint, OutPutExtent.MaxPoint, acSelFilt)
            End If
            If acSelRes.Status = PromptStatus.OK Then
                ' Each name pattern is matched against every selected reference, and a reference
                ' already taken by an earlier pattern is not added again.
                For Each tkPattern As String In blockname
                    For Each blckRefID As ObjectId In acSelRes.Value.GetObjectIds
                        ' A "?" becomes "." and a "*" becomes ".*". The match takes the whole name
                        ' and ignores case, so "A?TK*" gives "^A.TK.*$", which matches "A3TK-1" but
                        ' not "XA3TK". A block matching two patterns is added once.
                        If System.Text.RegularExpressions.Regex.IsMatch(CType(acTrans.GetObject(blckRefID, OpenMode.ForRead), BlockReference).AcadObject.Name, "^" & tkPattern.Replace("?", ".").Replace("*", ".*") & "$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) AndAlso TKBlock.Contains(blckRefID) = False Then
                            TKBlock.Add(blckRefID)
                        End If
                    Next
                Next
            End If

            For Each blckid As ObjectId In TKBlock
                ' Each frame's area is the geometric extents of its block reference; the list is
                ' then sorted with the chosen sort style.
                TK_ext.Add(CType(acTrans.GetObject(blckid, OpenMode.ForRead), BlockReference).GeometricExtents)
            Next
            '按顺序排列
            TK_ext.Sort(New CustomSort(CByte(TKSortStyle.SelectedIndex)))
        ElseIf PrintAuto.Checked Then   '自动分析
            '设定filter只选择用于分析的实体类型
            Dim acTypValAr(0 To 5) As TypedValue
            ' The "<or" and "or>" pair under group -4 makes the filter accept any of the listed
            ' entity types: block references, lines, lightweight polylines and viewports.
            acTypValAr.SetValue(New Autodesk.AutoCAD.DatabaseServices.TypedValue(-4, "<or"), 0)
            acTypValAr.SetValue(New Autodesk.AutoCAD.DatabaseServices.TypedValue(0, "Insert"), 1)
            acTypValAr.SetValue(New Autodesk.AutoCAD.DatabaseServices.TypedValue(0, "Line"), 2)
            acTypValAr.SetValue(New Autodesk.AutoCAD.DatabaseServices.TypedValue(0, "LWPOLYLINE"), 3)
            acTypValAr.SetValue(New Autodesk.AutoCAD.DatabaseServices.TypedValue(0, "VIEWPORT"), 4)
            acTypValAr.SetValue(New Autodesk.AutoCAD.DatabaseServices.TypedValue(-4, "or>"), 5)
            Dim acSelFilter As New SelectionFilter(acTypValAr)

            Dim acSelAll1() As ObjectId = New ObjectId() {}
            If CustomExtent.Checked Then    '手动选择
                Me.Hide()   '暂时隐藏窗口
                Dim acSelRes As PromptSelectionResult
                ' Deep analysis drops the type filter and passes every selected object to the
                ' analysis, which costs more time.
                If DeepAnalyze.Checked Then '使用深度分析
                    acSelRes = acDoc.Editor.GetSelection()
                Else
                    acSelRes = acDoc.Editor.GetSelection(acSelFilter)
                End If
                ' A failed or cancelled selection leaves acSelAll1 as an empty array; the form is
                ' shown again in both cases.
                If acSelRes.Status = PromptStatus.OK Then
                    acSelAll1 = acSelRes.Value.GetObjectIds()
                    Me.Visible = True
                Else
                    Me.Visible = True
                End If
            Else
                Application.AcadApplication.ZoomExtents()
                Dim OutPutExtent As Extents3d = GetSpaceExt(acDoc)
                '在原始范围内分析
                Dim acSelRes As PromptSelectionResult
                If DeepAnalyze.Checked Then '使用深度分析
                    acSelRes = acDoc.Editor.SelectWindow(OutPutExtent.MinPoint, OutPutExtent.MaxPoint)
                Else
                    acSelRes = acDoc.Editor.SelectWindow(OutPutExtent.MinPoint, OutPutExtent.MaxPoint, acSelFilter)
                End If
                ' Only a successful selection replaces the empty array. The IDs then go through
                ' CoplotClass.FiltrateIDs and CoplotClass.GetTKList to become areas, which are
                ' sorted like those of the other modes.
                If acSelRes.Status = PromptStatus.OK Then acSelAll1 = acSelRes.Value.GetObjectIds()
            End If
            '筛选并分析获取图框列表（已按位置排序）
            TK_ext = CoplotClass.GetTKList(acTrans, CoplotClass.FiltrateIDs(acTrans, acDoc.Editor, acSelAll1))
            '按顺序排列
            TK_ext.Sort(New CustomSort(CByte(TKSortStyle.SelectedIndex)))
        End If
        ' Zero-size areas are skipped, so extents from (0,0) to (0,50) never reach the plot or the
        ' test table.
        Dim TK_list As New List(Of Extents3d)
        For i As Integer = 0 To TK_ext.Count - 1
            If IsZero(TK_ext(i)) = False Then TK_list.Add(TK_ext(i))
        Next
        Return TK_list
    End Function

    '判断是否为空的3dextend
    Private Function IsZero(ByVal ex As Extents3d) As Boolean
        ' True when the width or the height is exactly zero; the depth is not checked.
        If ex.MinPoint.X = ex.MaxPoint.X Then Return True
        If ex.MinPoint.Y = ex.MaxPoint.Y Then Return True
        Return False
    End Function

    Private Sub MoreButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MoreButton.MouseDown
        ' Shows the menu under the button with its right edge level with the button's right edge:
        ' x is the button width minus the menu width, and y is one pixel below the button.
        Me.MoreStrip.Show(MoreButton, MoreButton.Width - MoreStrip.Width, MoreButton.Height + 1)
    End Sub

    ''' <summary>
    ''' Runs the area search on the active drawing and lists each area's size, scale and whether it
    ''' would be rotated, computed the same way as in PlotDwg but without plotting. Keeping the list
    ''' in TestList.Tag lets row i map to area i for locating and preview.
    ''' </summary>
    Private Sub TestPlot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestPlot.Click
        '测试并显示打印范围
        TestList.Items.Clear()
        TestList.Tag = Nothing
        Dim acDoc As Document = Application.DocumentManager.MdiActiveDocument
        If acDoc Is Nothing Then MsgBox("你必须打开一个文件进行测试。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "打印测试") : Exit Sub
        If PaperList.SelectedItem Is Nothing Then MsgBox("没有指定打印纸张！", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "检查设置") : Exit Sub
        Using acDocLock As DocumentLock = acDoc.LockDocument()
            Using acTrans As Transaction = acDoc.TransactionManager.StartTransaction()
                Dim acPrintArea As List(Of Extents3d) = GetPrintAreaList(acDoc, acTrans)    '获取打印范围列表
                ' TestList_DoubleClick and PlotPreview_Click read this Tag by row index.
                TestList.Tag = acPrintArea

                'Layout Preparation
                TestList.Visible = True '显示打印范围
                ' Making the table visible switches the print button to its cancel-test role
                ' through TestList_VisibleChanged.
                Dim acLayoutMgr As LayoutManager = LayoutManager.Current
                Dim acLayout As Layout = acTrans.GetObject(acLayoutMgr.GetLayoutId(acLayoutMgr.CurrentLayout), OpenMode.ForRead)
                Dim acPlInfo As PlotInfo = New PlotInfo()
                acPlInfo.Layout = acLayout.ObjectId
                Dim acPlSet As PlotSettings = New PlotSettings(acLayout.ModelType)
                acPlSet.CopyFrom(acLayout)
                psv.SetPlotConfigurationName(acPlSet, PlotList.Text, PaperList.SelectedItem.Name)
                psv.SetCurrentStyleSheet(acPlSet, StyleList.Text)
                psv.SetUseStandardScale(acPlSet, False)
                Try
                    psv.SetPlotPaperUnits(acPlSet, PlotPaperUnit.Millimeters)
                Catch ex As Exception

                End Try
                ' Printable size is computed as in PlotDwg, with the full sheet when MissMargin is
                ' checked.
                Dim Margin As Point2d = acPlSet.PlotPaperSize
                If MissMargin.Checked = False Then
                    Margin = New Point2d(Margin.X - acPlSet.PlotPaperMargins.MinPoint.X - acPlSet.PlotPaperMargins.MaxPoint.X, Margin.Y - acPlSet.PlotPaperMargins.MinPoint.Y - acPlSet.PlotPaperMargins.MaxPoint.Y)
                End If
                For i As Integer = 0 To acPrintArea.Count - 1
                    Dim TmpData As Extents3d = acPrintArea(i)
                    Dim dwgsize0 As Point2d = New Point2d(TmpData.MaxPoint.X - TmpData.MinPoint.X, TmpData.MaxPoint.Y - TmpData.MinPoint.Y)
                    Dim acScale As CustomScale     '获得所需缩放比例
                    Dim acRotate As PlotRotation   '获得所需旋转
                    If DirectionA.Checked Then
                        If Margin.X >= Margin.Y Then
                            If dwgsize0.X >= dwgsize0.Y Then
                                acRotate = PlotRotation.Degrees000
                                acScale = New CustomScale(1, Math.Round(Math.Max(dwgsize0.X / Margin.X, dwgsize0.Y / Margin.Y), 4))
                            Else
                                acRotate = PlotRotation.Degrees090
                                acScale = New CustomScale(1, Math.Round(Math.Max(dwgsize0.X / Margin.Y, dwgsize0.Y / Margin.X), 4))
                            End If
                        Else
                            If dwgsize0.X >= dwgsize0.Y Then
                                acRotate = PlotRotation.Degrees090
                                acScale = New CustomScale(1, Math.Round(Math.Max(dwgsize0.X / Margin.Y, dwgsize0.Y / Margin.X), 4))
                            Else
                                acRotate = PlotRotation.Degrees000
                                acScale = New CustomScale(1, Math.Round(Math.Max(dwgsize0.X / Margin.X, dwgsize0.Y / Margin.Y), 4))
                            End If
                        End If
                    ElseIf DirectionH.Checked Then
                        If dwgsize0.X >= dwgsize0.Y Then
                            acRotate = PlotRotation.Degrees000
                            acScale = New CustomScale(1, Math.Round(Math.Max(dwgsize0.X / Margin.X, dwgsize0.Y / Margin.Y), 4))
                        Else
                            acRotate = PlotRotation.Degrees090
                            acScale = New CustomScale(1, Math.Round(Math.Max(dwgsize0.X / Margin.Y, dwgsize0.Y / Margin.X), 4))
                        End If
                    Else
                        If dwgsize0.X >= dwgsize0.Y Then
                            acRotate = PlotRotation.Degrees090
                            acScale = New CustomScale(1, Math.Round(Math.Max(dwgsize0.X / Margin.Y, dwgsize0.Y / Margin.X), 4))
                        Else
                            acRotate = PlotRotation.Degrees000
                            acScale = New CustomScale(1, Math.Round(Math.Max(dwgsize0.X / Margin.X, dwgsize0.Y / Margin.Y), 4))
                        End If
                    End If
                    If ScaleX.SelectedIndex <> 0 Then
                        acScale = New CustomScale(CDbl(Scale1.Text), CDbl(Scale2.Text))
                    End If
                    Dim i0 As New ListViewItem(i + 1)   '添加第一列序号
                    ' The columns hold the size rounded to 4 places, the scale text, whether a
                    ' 90-degree rotation was chosen, and the rounded extents.
                    i0.SubItems.AddRange(New String() {CStr(Math.Round(dwgsize0.X, 4)) & "*" & CStr(Math.Round(dwgsize0.Y, 4)), acScale.ToString(), If(acRotate = PlotRotation.Degrees000, "否", "是"), RoundExtents3d(TmpData, 4)}) '添加其他列
                    TestList.Items.Add(i0)  '添加到列表
                Next
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Formats extents as "((x,y,z),(x,y,z))" with each coordinate rounded to dem places, for
    ''' example ((0,0,0),(420,297,0)).
    ''' </summary>
    Private Function RoundExtents3d(ByVal ex As Extents3d, ByVal dem As Integer) As String
        Return "((" & CStr(Math.Round(ex.MinPoint.X, dem)) & "," & CStr(Math.Round(ex.MinPoint.Y, dem)) & "," & CStr(Math.Round(ex.MinPoint.Z, dem)) & "),(" & CStr(Math.Round(ex.MaxPoint.X, dem)) & "," & CStr(Math.Round(ex.MaxPoint.Y, dem)) & "," & CStr(Math.Round(ex.MaxPoint.Z, dem)) & "))"
    End Function

    ''' <summary>
    ''' Zooms the active drawing to the double-clicked area, after switching to paper space when a
    ''' layout is current.
    ''' </summary>
    Private Sub TestList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TestList.DoubleClick
        If TestList.SelectedItems.Count = 0 Then Exit Sub
        Dim Item As ListViewItem = TestList.SelectedItems(0)
        Dim ExtData As Extents3d = CType(TestList.Tag, List(Of Extents3d))(Item.Index())
        '定位到这里
        Change2ps(Application.DocumentManager.MdiActiveDocument)
        Application.AcadApplication.ZoomWindow({ExtData.MinPoint.X, ExtData.MinPoint.Y, ExtData.MinPoint.Z}, {ExtData.MaxPoint.X, ExtData.MaxPoint.Y, ExtData.MaxPoint.Z})
    End Sub

    Private Sub TestList_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TestList.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' The preview menu appears only on a right-click with a selected row, which
            ' PlotPreview_Click needs for SelectedIndices(0).
            If TestList.SelectedItems.Count = 0 Then Exit Sub
            PreviewMenu.Show(MousePosition)
        End If
    End Sub

    Private Sub TestList_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TestList.VisibleChanged
        ' While the table is shown, the print button cancels the test, and the caption tells the
        ' user to test again after changing settings.
        If TestList.Visible Then
            CeButton1.Text = "取消测试"
            CeGroupBox1.Text = "图框范围（双击定位，右键打印预览，修改设置后请重新测试）"
        Else
            CeButton1.Text = "打印"
            CeGroupBox1.Text = "文件列表"
        End If

    End Sub

    ''' <summary>
    ''' Previews one area in the active drawing, using the same settings as PlotDwg but with a
    ''' preview engine instead of a publish engine.
    ''' </summary>
    Private Sub PlotPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlotPreview.Click
        If PaperList.SelectedItem Is Nothing Then MsgBox("没有指定打印纸张！", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "检查设置") : Exit Sub
        Dim acDoc As Document = Application.DocumentManager.MdiActiveDocument
        Using acDocLock As DocumentLock = acDoc.LockDocument()
            Dim acCurDb As Database = acDoc.Database
            Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction()
                Dim acLayoutMgr As LayoutManager = LayoutManager.Current
                Dim acLayout As Layout = acTrans.GetObject(acLayoutMgr.GetLayoutId(acLayoutMgr.CurrentLayout), OpenMode.ForRead)
                Dim acPlInfo As PlotInfo = New PlotInfo()
                acPlInfo.Layout = acLayout.ObjectId
                Dim acPlSet As PlotSettings = New PlotSettings(acLayout.ModelType)
                acPlSet.CopyFrom(acLayout)
                psv.SetPlotConfigurationName(acPlSet, PlotList.Text, PaperList.SelectedItem.Name)
                psv.SetCurrentStyleSheet(acPlSet, StyleList.Text)
                psv.SetUseStandardScale(acPlSet, False)
                Try
                    psv.SetPlotPaperUnits(acPlSet, PlotPaperUnit.Millimeters)
                Catch ex As Exception

                End Try
                Dim Margin As Point2d = acPlSet.PlotPaperSize
                If MissMargin.Checked = False Then
                    Margin = New Point2d(Margin.X - acPlSet.PlotPaperMargins.MinPoint.X - acPlSet.PlotPaperMargins.MaxPoint.X, Margin.Y - acPlSet.PlotPaperMargins.MinPoint.Y - acPlSet.PlotPaperMargins.MaxPoint.Y)
                End If
                ' The first selected row picks the area with the same index from the list stored
                ' by TestPlot_Click.
                Dim TmpData As Extents3d = CType(TestList.Tag, List(Of Extents3d))(TestList.SelectedIndices(0))

                Dim Target As Point3d = If(Application.GetSystemVariable("TARGET"), New Point3d)
                psv.SetPlotWindowArea(acPlSet, UCStoDCS(TmpData, Target))
                psv.SetPlotType(acPlSet, Autodesk.AutoCAD.DatabaseServices.PlotType.Window)
                Dim dwgsize0 As Point2d = New Point2d(TmpData.MaxPoint.X - TmpData.MinPoint.X, TmpData.MaxPoint.Y - TmpData.MinPoint.Y)
                Dim acScale As CustomScale     '获得所需缩放比例
                If DirectionA.Checked Then
                    If Margin.X >= Margin.Y Then
                        If dwgsize0.X >= dwgsize0.Y Then
                            psv.SetPlotRotation(acPlSet, PlotRotation.Degrees000)
                            acScale = New CustomScale(1, Math.Round(Math.Max(dwgsize0.X / Margin.X, dwgsize0.Y / Margin.Y), 4))
                        Else
                            psv.SetPlotRotation(acPlSet, PlotRotation.Degrees090)
                            acScale = New CustomScale(1, Math.Round(Math.Max(dwgsize0.X / Margin.Y, dwgsize0.Y / Margin.X), 4))
                        End If
                    Else
                        If dwgsize0.X >= dwgsize0.Y Then
                            psv.SetPlotRotation(acPlSet, PlotRotation.Degrees090)
                            acScale = New CustomScale(1, Math.Round(Math.Max(dwgsize0.X / Margin.Y, dwgsize0.Y / Margin.X), 4))
                        Else
                            psv.SetPlotRotation(acPlSet, PlotRotation.Degrees000)
                            acScale = New CustomScale(1, Math.Round(Math.Max(dwgsize0.X / Margin.X, dwgsize0.Y / Margin.Y), 4))
                        End If
                    End If
                ElseIf DirectionH.Checked Then
                    If dwgsize0.X >= dwgsize0.Y Then
                        psv.SetPlotRotation(acPlSet, PlotRotation.Degrees000)
                        acScale = New CustomScale(1, Math.Round(Math.Max(dwgsize0.X / Margin.X, dwgsize0.Y / Margin.Y), 4))
                    Else
                        psv.SetPlotRotation(acPlSet, PlotRotation.Degrees090)
                        acScale = New CustomScale(1, Math.Round(Math.Max(dwgsize0.X / Margin.Y, dwgsize0.Y / Margin.X), 4))
                    End If
                Else
                    If dwgsize0.X >= dwgsize0.Y Then
                        psv.SetPlotRotation(acPlSet, PlotRotation.Degrees090)
                        acScale = New CustomScale(1, Math.Round(Math.Max(dwgsize0.X / Margin.Y, dwgsize0.Y / Margin.X), 4))
                    Else
                        psv.SetPlotRotation(acPlSet, PlotRotation.Degrees000)
                        acScale = New CustomScale(1, Math.Round(Math.Max(dwgsize0.X / Margin.X, dwgsize0.Y / Margin.Y), 4))
                    End If
                End If
                If ScaleX.SelectedIndex <> 0 Then
                    acScale = New CustomScale(CDbl(Scale1.Text), CDbl(Scale2.Text))
                End If
                psv.SetCustomPrintScale(acPlSet, acScale)
                Select Case Offset.SelectedIndex
                    Case 0
                        psv.SetPlotCentered(acPlSet, True)
                    Case Else
                        psv.SetPlotCentered(acPlSet, False)
                        psv.SetPlotOrigin(acPlSet, New Point2d(CDbl(OffsetX.Text), CDbl(OffsetY.Text)))
                End Select
                Dim Plotter As PlotEngine = PlotFactory.CreatePreviewEngine(1)
                Try
                    ' The form is hidden only here and shown again in Finally, so a failure above
                    ' or in the preview does not leave it hidden.
                    Me.Visible = False
                    acPlInfo.OverrideSettings = acPlSet
                    Dim acPlInfoVldtr As PlotInfoValidator
                    acPlInfoVldtr = New Autodesk.AutoCAD.PlottingServices.PlotInfoValidator()
                    acPlInfoVldtr.MediaMatchingPolicy = MatchingPolicy.MatchEnabled
                    acPlInfoVldtr.Validate(acPlInfo)
                    Plotter.BeginPlot(Nothing, Nothing)
                    Plotter.BeginDocument(acPlInfo, acDoc.Name, Nothing, PlotCopies.Value, False, Nothing)
                    Dim acPlPageInfo As PlotPageInfo = New PlotPageInfo()
                    Plotter.BeginPage(acPlPageInfo, acPlInfo, True, Nothing)
                    Plotter.BeginGenerateGraphics(Nothing)
                    Plotter.EndGenerateGraphics(Nothing)
                    Plotter.EndPage(Nothing)
                    Plotter.EndDocument(Nothing)
                    Plotter.EndPlot(Nothing)
                Finally
                    If Plotter IsNot Nothing Then Plotter.Dispose()
                    Me.Visible = True
                End Try
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Returns the extents of the current space: EXTMIN and EXTMAX in model space, PEXTMIN and
    ''' PEXTMAX in a layout. If Set throws, the default Extents3d value is returned.
    ''' </summary>
    Private Shared Function GetSpaceExt(ByVal Doc As Document) As Extents3d
        Dim Range As Extents3d
        Dim Database As Database = Doc.Database
        Dim PNTmin As Point3d
        Dim PNTmax As Point3d
        If Doc.Database.TileMode Then
            PNTmin = Database.Extmin
            PNTmax = Database.Extmax
        Else
            PNTmin = Database.Pextmin
            PNTmax = Database.Pextmax
        End If
        Try
            Range.Set(PNTmin, PNTmax) '获得图形缩放范围
        Catch ex As Exception
        End Try
        Return Range '返回图形缩放范围
    End Function

    ''' <summary>
    ''' Sends _PSpace only when a layout is current; the leading underscore selects the English
    ''' command name in any language version. Failures are ignored.
    ''' </summary>
    Private Shared Sub Change2ps(ByVal doc As Document)
        If doc.Database.TileMode = False Then
            Try
                doc.AcadDocument.SendCommand("_PSpace" & vbCr)

            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Shifts both corners by TARGET in X and Y and drops Z, so corner (100,50,0) with TARGET
    ''' (10,0,0) becomes (90,50).
    ''' </summary>
    Private Shared Function UCStoDCS(ByVal ex As Extents3d, ByVal Target As Point3d) As Extents2d
        Return New Extents2d(ex.MinPoint.X - Target.X, ex.MinPoint.Y - Target.Y, ex.MaxPoint.X - Target.X, ex.MaxPoint.Y - Target.Y)
    End Function

    ''' <summary>
    ''' Raises CancelPrint and hides the cancel button; the area in progress still finishes, because
    ''' PlotDwg checks the flag before each area and the print loop before each file.
    ''' </summary>
    Private Sub ThrowAway_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ThrowAway.Click
        ThrowAway.Visible = False
        CancelPrint = True
        CeButton1.Visible = True
    End Sub

    Private Sub TKSortStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TKSortStyle.SelectedIndexChanged
        ' Shows a picture of the chosen sort order for indices 0 to 7; any other index leaves the
        ' picture unchanged.
        Select Case Me.TKSortStyle.SelectedIndex
            Case 0
                PictureBox2.Image = My.Resources.sort0
            Case 1
                PictureBox2.Image = My.Resources.sort1
            Case 2
                PictureBox2.Image = My.Resources.sort2
            Case 3
                PictureBox2.Image = My.Resources.sort3
            Case 4
                PictureBox2.Image = My.Resources.sort4
            Case 5
                PictureBox2.Image = My.Resources.sort5
            Case 6
                PictureBox2.Image = My.Resources.sort6
            Case 7
                PictureBox2.Image = My.Resources.sort7
        End Select
    End Sub


End Class
