Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports Microsoft.Win32
Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class DocumentsTabPanel
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even if disposing the component container
        ' throws, so the base control is still torn down.
        Try
            ' Managed components are released only when disposing is True, meaning Dispose was
            ' called rather than a finalizer. A container that is Nothing is skipped.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods bind to these controls' events with Handles. Assigning a new object
    ''' to one of these fields moves those handlers onto the new object and detaches them from the
    ''' old one.
    ''' </summary>
    Friend WithEvents DocsPanels As System.Windows.Forms.ToolStrip
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents MenuBa As System.Windows.Forms.ToolStrip
    Friend WithEvents SaveAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAllThenExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NoSaveThenExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutTab As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Rmenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ShowInDirs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveMe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseMeExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisCardMeExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseNotSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseOthers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TS2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Crashdeal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Settings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MainMenu As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents FileIcon As System.Windows.Forms.ImageList
    Friend WithEvents MakeABak As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TS3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents hideMe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ShowAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WorkGroup As System.Windows.Forms.ToolStripButton
    Friend WithEvents PasteToSTicks As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OnlyICON As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenInNewProcess As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveMeAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DllMan As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExtraEdit As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CmdEditer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ExtraCMD As System.Windows.Forms.ToolStrip
    Friend WithEvents MoreDwgs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CrashFiles As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OpenAllCrashfiles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BakManager As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToSys As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SysDwg As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SaveAndCloseAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImgToolTips1 As System.Windows.Forms.ToolTip
    Friend WithEvents ExTraButtons As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SendMeTo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TS5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RemoteDisk As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Nothins As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents JSScr As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LockMe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckTime As System.Windows.Forms.Timer
    Friend WithEvents ClipB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DownloadNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sepDown As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MouseMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DwtFiles As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Batch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LocalMsg As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MagicHook As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Choose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SetRemark As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChooseAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChooseChain As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddAsGroupFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents DragTips As System.Windows.Forms.ToolTip
    Friend WithEvents SynViewButton As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SynTimer As System.Windows.Forms.Timer
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PareToStyle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PareToH As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PareToV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetSynPoint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SameSynPoint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CustomSynPoint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MainMenuS As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents BuffTipsButton As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowSysPro As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MouseGesture As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents helpchm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents pluginMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PluginStore As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CoPlotButton As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PluginButton As System.Windows.Forms.ToolStripDropDownButton

    Dim crashs As RegistryKey
    ''' <summary>
    ''' Both fields are ToolstripButtonWithCloseButton because a VB declaration list shares its
    ''' single As clause. Both are Nothing until assigned.
    ''' </summary>
    Friend Pare, ActiveTbn1 As ToolstripButtonWithCloseButton
    Dim Docs As Document(), CurDoc As Document
    Dim WhosParent As ToolstripButtonWithCloseButton, PreCheck As Boolean
    ''' <summary>
    ''' All five flags are Boolean through the shared As clause, and all start False.
    ''' </summary>
    Friend IsShowThum, IsShowFileIcon, IsWhite, NeedInit, ShowMenuAni As Boolean
    Friend ShortLab As Boolean
    Friend ShortLabLength As Boolean
    Friend MaxLabLength As Integer
    ''' <summary>
    ''' All seven flags are Boolean through the shared As clause, and all start False.
    ''' </summary>
    Friend SaveBak, OneHide, ShowVer, MidClose, HideExtension, HideMenu, ShowDataChange As Boolean
    Friend SaveRemarkName As Boolean, ShowCloseButton As Boolean
    Friend UseGesture As Boolean
    ''' <summary>
    ''' This is Nothing until an array is assigned, so indexing it earlier throws
    ''' NullReferenceException.
    ''' </summary>
    Dim IniRmenuSize() As Integer
    Friend Averagewidth As Integer

    Dim DropFile As System.Windows.Forms.DataObject
    ''' <summary>
    ''' PO and MouseMiddlePoint are both Point structures and start at (0,0).
    ''' </summary>
    Dim PO, MouseMiddlePoint As Point
    Friend Panel2Left As Integer
    Private MouseMiddleTbn As ToolstripButtonWithCloseButton
    ''' <summary>
    ''' This starts as Nothing, so a list must be created before Add or Contains is called on it.
    ''' </summary>
    Friend ClosedFile As List(Of String)
    ''' <summary>
    ''' All three fields share the one type and are Nothing until assigned.
    ''' </summary>
    Dim DragTbn, DragTargetTbn, SrollTargetTbn As ToolstripButtonWithCloseButton
    Dim TbnisMouseDown As Boolean, IsDropping As Boolean
    Friend PathTips As PathTipsEnum
    ''' <summary>
    ''' Both fields are Timers. They are declared without WithEvents, so their Tick handlers can
    ''' only be attached with AddHandler, not with Handles.
    ''' </summary>
    Dim Panel2Scroll, T As System.Windows.Forms.Timer
    Private XX As Double
    Dim HBitmap As Bitmap
    Dim dwgsNum As Integer
    Dim HasLoaddwgs As Boolean
    Dim DeltX As Integer, DeltY As Integer
    Dim InAddRegion1 As Boolean, DownAddRegion As Boolean
    Dim OOldP As Point
    Dim Pareto1 As Integer
    Friend SynDocs As SynDocs
    Dim VtOption As Integer
    ''' <summary>
    ''' SynOffset1 is a Point3d structure, so before assignment it holds the origin rather than
    ''' Nothing. SetSynOffset1 starts False.
    ''' </summary>
    Dim SetSynOffset1 As Boolean, SynOffset1 As Point3d
    ''' <summary>
    ''' OldPoint is also a structure and starts at (0,0,0) until assigned. IsSyning1 starts False.
    ''' </summary>
    Dim IsSyning1 As Boolean, OldPoint As Point3d
    Dim LastError As Boolean
    ''' <summary>
    ''' This is Nothing until a list is created, so enumerating it earlier throws
    ''' NullReferenceException.
    ''' </summary>
    Friend CADsList As List(Of CADs)
    ''' <summary>
    ''' The drawings still open at the last abnormal exit (IniDocs reads them from CrashDeal).
    ''' </summary>
    Friend CrashFileList As New List(Of String)

    ''' <summary>
    ''' This add-in's registry key: the settings, CrashDeal, the remarks and so on are under it.
    ''' </summary>
    Friend Shared ReadOnly Property AppKeyName As String
        Get
            Return HostApplicationServices.Current.UserRegistryProductRootKey & "\Applications\AutoCAD DuoTab.dll"
        End Get
    End Property
    ''' <summary>
    ''' The tinted theme pictures: 0–2 a tab's left, middle and right, 3–5 those of the current drawing's tab (RefreshTabs tints Com.LL… by Com.C_R…).
    ''' </summary>
    Friend ThemeBm As Bitmap()
    ''' <summary>The settings at the last RefreshTabs (CheckTime compares them; once a setting changes, the strip shows the new settings).</summary>
    Dim LookSig As String
    Dim ThumTip As String

    ''' <summary>
    ''' Reads the settings from the registry (the value names AboutTab stores), the tab colour Theme ("R,G,B,W", AboutTab's slider values) and the theme themeico.
    ''' </summary>
    Friend Sub ReadSettings()
        Using Reg As RegistryKey = My.Computer.Registry.CurrentUser.CreateSubKey(AppKeyName)
            IsShowThum = Reg.GetValue("SHOWTHUM", 0) = 1
            IsShowFileIcon = Reg.GetValue("SHOWICON", 0) = 1
            ShowVer = Reg.GetValue("SHOWVER", 0) = 1
            IsWhite = Reg.GetValue("WHITE", 0) = 1
            ShowMenuAni = Reg.GetValue("MenuAni", 0) = 1
            ShortLab = Reg.GetValue("ShortLab", 0) = 1
            ShortLabLength = Reg.GetValue("ShortLabLength", 0) = 1
            SaveBak = Reg.GetValue("SaveBak", 0) = 1
            OneHide = Reg.GetValue("ONEHIDE", 0) = 1
            MidClose = Reg.GetValue("MidClose", 0) = 1
            HideExtension = Reg.GetValue("HideExtension", 0) = 1
            HideMenu = Reg.GetValue("HideMenu", 0) = 1
            SaveRemarkName = Reg.GetValue("SaveRemark", 0) = 1
            ShowDataChange = Reg.GetValue("ShowDataChange", 0) = 1
            ShowCloseButton = Reg.GetValue("ShowCloseButton", 0) = 1
            MaxLabLength = Reg.GetValue("MaxLabLength", 500)
            PathTips = Reg.GetValue("PathTips", 0)
            Dim Th() As String = CStr(Reg.GetValue("Theme", "0,0,0,50")).Split(",")
            Com.C_R = Th(0)
            Com.C_G = Th(1)
            Com.C_B = Th(2)
            Com.C_W = Th(3)
            Dim Ico As String = Reg.GetValue("themeico", "")
            If Ico <> "" AndAlso Ico <> "预设" Then ThemeClass.SetTheme(Ico)
        End Using
    End Sub

    ''' <summary>All tabs, in display order.</summary>
    Friend Function Tabs() As ToolstripButtonWithCloseButton()
        Dim TabList As New List(Of ToolstripButtonWithCloseButton)
        For Each Item As ToolStripItem In DocsPanels.Items
            If TypeOf Item Is ToolstripButtonWithCloseButton Then TabList.Add(Item)
        Next
        Return TabList.ToArray()
    End Function

    ''' <summary>
    ''' Shows the strip again by the current settings: the menu bar, theme pictures, each tab's text/tip/icon/width, the scroll range, OneHide, the status bar icon.
    ''' </summary>
    Friend Sub RefreshTabs()
        MenuBa.Visible = Not HideMenu
        ExtraCMD.Visible = Not HideMenu
        DocsPanels.ShowItemToolTips = Not IsShowThum
        ThemeBm = New Bitmap() {Com.LL, Com.ML, Com.RL, Com.LL2, Com.ML2, Com.RL2}
        For i As Integer = 0 To 5
            ThemeBm(i) = Com.ColorChange(ThemeBm(i), Com.C_R / 100, Com.C_G / 100, Com.C_B / 100, Com.C_W / 50)
        Next
        Dim Tbs() As ToolstripButtonWithCloseButton = Tabs()
        ' Without a maximum tab width, long labels are cut to the average width at which all tabs fit
        Dim ShownCount As Integer = 0
        For Each Tb As ToolstripButtonWithCloseButton In Tbs
            If Tb.Available Then ShownCount += 1
        Next
        Averagewidth = Math.Max(40, (Panel1.Width - DocsPanels.Padding.Horizontal) \ Math.Max(1, ShownCount) - 40)
        Dim TabsWidth As Integer = DocsPanels.Padding.Horizontal
        For Each Tb As ToolstripButtonWithCloseButton In Tbs
            Tb.Refit()
            If Tb.Available Then TabsWidth += Tb.Width + Tb.Margin.Horizontal
        Next
        Panel2.Width = TabsWidth
        DocsPanels.PerformLayout()
        Panel2Left = Math.Min(0, Math.Max(Panel1.Width - Panel2.Width, Panel2Left))
        Panel2.Left = Panel2Left
        If Com.DTP IsNot Nothing AndAlso Not Com.IsBase Then Com.DTP.Visible = Not OneHide OrElse Tbs.Length > 1
        Try
            Com.SetFileCountIcon()
        Catch ex As Exception
        End Try
        DocsPanels.Invalidate()
        LookSig = Look()
    End Sub

    Private Function Look() As String
        Return String.Join(",", New Object() {IsShowThum, IsShowFileIcon, ShowVer, IsWhite, ShortLab, ShortLabLength, MaxLabLength, OneHide, HideExtension, HideMenu, _
                                              ShowCloseButton, CInt(PathTips), Com.C_R, Com.C_G, Com.C_B, Com.C_W, Com.LL.GetHashCode, Com.LL2.GetHashCode, Panel1.Width})
    End Function

    Private Sub CheckTime_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles CheckTime.Tick
        If Look() <> LookSig Then RefreshTabs()
    End Sub

    ''' <summary>
    ''' At start: reads the settings, takes the drawings the last abnormal exit left in CrashDeal (CrashFileList), then makes a tab for each open drawing and records it in CrashDeal.
    ''' </summary>
    Friend Sub IniDocs(ByVal Docs As Document(), ByVal Active As Document)
        Me.Docs = Docs
        ReadSettings()
        ClosedFile = New List(Of String)
        Com.WGS = New FavGroup
        crashs = My.Computer.Registry.CurrentUser.CreateSubKey(AppKeyName & "\CrashDeal")
        For Each ValueName As String In crashs.GetValueNames()
            CrashFileList.Add(crashs.GetValue(ValueName))
            crashs.DeleteValue(ValueName)
        Next
        Panel2Left = 0
        For Each acDoc As Document In Docs
            AddDocs(acDoc)
        Next
        ChangeDocs(Active)
        CheckTime.Start()
    End Sub

    ''' <summary>
    ''' A new or opened drawing: adds a tab (with file grouping, after the tabs of files in the same folder) and records it in CrashDeal.
    ''' </summary>
    Friend Sub AddDocs(ByVal Doc As Document)
        Dim Tb As New ToolstripButtonWithCloseButton(Doc, Me)
        Tb.Refit()
        Dim At As Integer = DocsPanels.Items.Count
        If ShowDataChange Then
            Dim Dir As String = IO.Path.GetDirectoryName(Tb.FileName)
            For i As Integer = DocsPanels.Items.Count - 1 To 0 Step -1
                If UCase(IO.Path.GetDirectoryName(CType(DocsPanels.Items(i), ToolstripButtonWithCloseButton).FileName)) = UCase(Dir) Then At = i + 1 : Exit For
            Next
        End If
        If SaveRemarkName Then Tb.Remark = StoredRemark(Tb.FileName)
        DocsPanels.Items.Insert(At, Tb)
        AddHandler Tb.MouseEnter, AddressOf Tab_MouseEnter
        AddHandler Tb.MouseLeave, AddressOf Tab_MouseLeave
        AddHandler Doc.Database.SaveComplete, AddressOf Doc_SaveComplete
        RecordCrash(Tb.FileName)
        RefreshTabs()
    End Sub

    ''' <summary>Open drawings are recorded under CrashDeal (value name and data both the full path); a new drawing never saved has no file and is not recorded.</summary>
    Private Sub RecordCrash(ByVal FileName As String)
        If IO.Path.IsPathRooted(FileName) Then crashs.SetValue(FileName, FileName)
    End Sub

    ''' <summary>
    ''' After a drawing is saved (after Save As the tab shows the new name): CrashDeal records the new file instead; with automatic backup on, a backup is made.
    ''' </summary>
    Private Sub Doc_SaveComplete(ByVal sender As Object, ByVal e As DatabaseIOEventArgs)
        For Each Tb As ToolstripButtonWithCloseButton In Tabs()
            If Tb.Tag.doc.Database Is sender AndAlso UCase(Tb.FileName) <> UCase(e.FileName) Then
                crashs.DeleteValue(Tb.FileName, False)
                If SaveRemarkName Then Tb.Remark = StoredRemark(e.FileName)
            End If
        Next
        RecordCrash(e.FileName)
        If SaveBak Then MakeBak(e.FileName)
        RefreshTabs()
    End Sub

    ''' <summary>
    ''' The activated drawing: marks its tab and scrolls to it.
    ''' </summary>
    Friend Sub ChangeDocs(ByVal Doc As Document)
        CurDoc = Doc
        For Each Tb As ToolstripButtonWithCloseButton In Tabs()
            Tb.ActiveDoc = Tb.Tag.doc Is Doc
            If Tb.ActiveDoc Then ActiveTbn1 = Tb
            Tb.Invalidate()
        Next
        Panel2Scroll2Cur()
    End Sub

    ''' <summary>
    ''' A closed drawing: removes its tab and deletes it from CrashDeal.
    ''' </summary>
    Friend Sub DelDocs(ByVal FileName As String)
        For Each Tb As ToolstripButtonWithCloseButton In Tabs()
            If UCase(Tb.FileName) = UCase(FileName) Then
                DocsPanels.Items.Remove(Tb)
                If Tb Is ActiveTbn1 Then ActiveTbn1 = Nothing
                If Tb Is DragTargetTbn Then DragTargetTbn = Nothing
                If Tb Is DragTbn Then
                    DragTbn = Nothing
                    TbnisMouseDown = False
                    IsDropping = False
                End If
                Tb.Dispose()
                Exit For
            End If
        Next
        crashs.DeleteValue(FileName, False)
        RefreshTabs()
    End Sub

    ''' <summary>Closes the tab's drawing as AutoCAD closes a drawing (after the current event has been handled).</summary>
    Friend Sub CloseTab(ByVal Tb As ToolstripButtonWithCloseButton)
        Dim Doc As Document = Tb.Tag.doc
        BeginInvoke(New MethodInvoker(AddressOf Doc.Window.Close))
    End Sub

    ''' <summary>
    ''' Left button: moving more than 5 pixels after pressing starts dragging the tab; middle button: notes the pressed tab (MidClose).
    ''' </summary>
    Private Sub DocsPanels_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles DocsPanels.MouseDown
        Dim Tb As ToolstripButtonWithCloseButton = TryCast(DocsPanels.GetItemAt(e.Location), ToolstripButtonWithCloseButton)
        If Tb Is Nothing Then Exit Sub
        If e.Button = MouseButtons.Left Then
            DragTbn = Tb
            PO = e.Location
            TbnisMouseDown = True
        ElseIf e.Button = MouseButtons.Middle Then
            MouseMiddleTbn = Tb
            MouseMiddlePoint = e.Location
        End If
        Tb.Invalidate()
    End Sub

    Private Sub DocsPanels_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles DocsPanels.MouseMove
        Dim Tb As ToolstripButtonWithCloseButton = TryCast(DocsPanels.GetItemAt(e.Location), ToolstripButtonWithCloseButton)
        If TbnisMouseDown AndAlso Not IsDropping AndAlso Math.Abs(e.X - PO.X) > 5 Then IsDropping = True
        If IsDropping Then DragTargetTbn = If(Tb Is DragTbn, Nothing, Tb)
        ' The close button follows the mouse
        If Tb IsNot Nothing Then Tb.Invalidate()
    End Sub

    ''' <summary>
    ''' Left button: a drag moves the tab to the place of the tab it is dropped on (after it when dragged right, before it when dragged left); otherwise a click on the close button closes the drawing, a click on the tab switches to its drawing (and clears the choice).
    ''' Middle button: with MidClose, closes the unlocked tab pressed and released on. Right button: the tab menu.
    ''' </summary>
    Private Sub DocsPanels_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles DocsPanels.MouseUp
        Dim Tb As ToolstripButtonWithCloseButton = TryCast(DocsPanels.GetItemAt(e.Location), ToolstripButtonWithCloseButton)
        If e.Button = MouseButtons.Left AndAlso TbnisMouseDown Then
            TbnisMouseDown = False
            If IsDropping Then
                IsDropping = False
                If DragTargetTbn IsNot Nothing Then
                    ' Remove the dragged tab first: dragging right, the target's index drops by one, so the dragged tab lands after it
                    Dim TargetIndex As Integer = DocsPanels.Items.IndexOf(DragTargetTbn)
                    DocsPanels.Items.Remove(DragTbn)
                    DocsPanels.Items.Insert(TargetIndex, DragTbn)
                    DragTargetTbn = Nothing
                    RefreshTabs()
                End If
            ElseIf Tb IsNot Nothing AndAlso Tb Is DragTbn Then
                If Tb.ShowClose AndAlso Tb.CloseRect.Contains(e.Location - New Size(Tb.Bounds.Location)) Then
                    CloseTab(Tb)
                Else
                    For Each ChosenTb As ToolstripButtonWithCloseButton In Tabs()
                        If ChosenTb.Chosen Then
                            ChosenTb.Chosen = False
                            ChosenTb.Invalidate()
                        End If
                    Next
                    If Not Tb.ActiveDoc Then Core.Application.DocumentManager.MdiActiveDocument = Tb.Tag.doc
                End If
            End If
        ElseIf e.Button = MouseButtons.Middle Then
            If MidClose AndAlso Tb IsNot Nothing AndAlso Tb Is MouseMiddleTbn AndAlso Not Tb.Locked Then CloseTab(Tb)
            MouseMiddleTbn = Nothing
        ElseIf e.Button = MouseButtons.Right AndAlso Tb IsNot Nothing Then
            WhosParent = Tb
            Rmenu.Show(DocsPanels, e.Location)
        End If
    End Sub

    ''' <summary>
    ''' ShowThum: when the mouse moves onto a tab, ImgToolTips1 shows the drawing's thumbnail and the tip by PathTips.
    ''' </summary>
    Private Sub Tab_MouseEnter(ByVal sender As Object, ByVal e As EventArgs)
        If Not IsShowThum Then Exit Sub
        Dim Tb As ToolstripButtonWithCloseButton = sender
        Try
            HBitmap = CType(Tb.Tag.doc, Document).Database.ThumbnailBitmap
        Catch ex As Exception
            HBitmap = Nothing
        End Try
        ThumTip = Tb.ToolTipText
        If HBitmap Is Nothing AndAlso ThumTip = "" Then Exit Sub
        ImgToolTips1.Show(If(ThumTip = "", " ", ThumTip), DocsPanels, Tb.Bounds.Left, Tb.Bounds.Bottom + 2)
    End Sub

    Private Sub Tab_MouseLeave(ByVal sender As Object, ByVal e As EventArgs)
        If IsShowThum Then ImgToolTips1.Hide(DocsPanels)
    End Sub

    Private Sub ImgToolTips1_Popup(ByVal sender As Object, ByVal e As PopupEventArgs) Handles ImgToolTips1.Popup
        Dim TipSize As Size = If(ThumTip = "", Size.Empty, TextRenderer.MeasureText(ThumTip, Font))
        Dim ThumSize As Size = If(HBitmap Is Nothing, Size.Empty, HBitmap.Size)
        e.ToolTipSize = New Size(Math.Max(ThumSize.Width, TipSize.Width) + 8, ThumSize.Height + TipSize.Height + 8)
    End Sub

    Private Sub ImgToolTips1_Draw(ByVal sender As Object, ByVal e As DrawToolTipEventArgs) Handles ImgToolTips1.Draw
        e.DrawBackground()
        e.DrawBorder()
        Dim TipTop As Integer = 4
        If HBitmap IsNot Nothing Then
            e.Graphics.DrawImage(HBitmap, 4, 4, HBitmap.Width, HBitmap.Height)
            TipTop += HBitmap.Height
        End If
        If ThumTip <> "" Then TextRenderer.DrawText(e.Graphics, ThumTip, Font, New Point(4, TipTop), Color.Black)
    End Sub
    ''' <summary>
    ''' Runs a MagicHook shortcut: sends its command to the current drawing's command line (adding a return when it does not end in a space or line break).
    ''' </summary>
    Friend Sub HandleMagicHook(ByVal MchookStr As MagicHookStr)
        Dim Doc As Document = Core.Application.DocumentManager.MdiActiveDocument
        If Doc Is Nothing Then Exit Sub
        Dim Cmd As String = MchookStr.Command
        If Not (Cmd.EndsWith(" ") OrElse Cmd.EndsWith(vbLf) OrElse Cmd.EndsWith(vbCr)) Then Cmd &= vbLf
        Doc.SendStringToExecute(Cmd, True, False, True)
    End Sub
    ''' <summary>
    ''' Scrolls when the tabs are wider than the strip: Panel2 (holding DocsPanels) moves left in Panel1, Panel2Left is the target position and Panel2Scroll moves it there step by step.
    ''' </summary>
    Private Sub ScrollTo(ByVal Left As Integer)
        Panel2Left = Math.Min(0, Math.Max(Panel1.Width - Panel2.Width, Left))
        If Panel2Scroll Is Nothing Then
            Panel2Scroll = New System.Windows.Forms.Timer
            Panel2Scroll.Interval = 15
            AddHandler Panel2Scroll.Tick, AddressOf Panel2Scroll_Tick
        End If
        Panel2Scroll.Start()
    End Sub

    Private Sub Panel2Scroll_Tick(ByVal sender As Object, ByVal e As EventArgs)
        Dim Distance As Integer = Panel2Left - Panel2.Left
        If Math.Abs(Distance) < 4 Then
            Panel2.Left = Panel2Left
            Panel2Scroll.Stop()
        Else
            Panel2.Left += Distance \ 3
        End If
    End Sub

    Friend Sub Panel2Scroll2Zero()
        ScrollTo(0)
    End Sub
    Friend Sub Panel2Scroll2Last()
        ScrollTo(Panel1.Width - Panel2.Width)
    End Sub
    ''' <summary>When the current drawing's tab is out of view, scrolls just far enough to see it.</summary>
    Friend Sub Panel2Scroll2Cur()
        If ActiveTbn1 Is Nothing OrElse Not ActiveTbn1.Available Then Exit Sub
        Dim CurBounds As Rectangle = ActiveTbn1.Bounds
        If CurBounds.Left + Panel2Left < 0 Then
            ScrollTo(-CurBounds.Left)
        ElseIf CurBounds.Right + Panel2Left > Panel1.Width Then
            ScrollTo(Panel1.Width - CurBounds.Right)
        End If
    End Sub

    ' ---------------- The tab menu Rmenu (WhosParent is the right-clicked tab) ----------------

    <DllImport("shell32.dll", CharSet:=CharSet.Unicode)> _
    Private Shared Function SHObjectProperties(ByVal hwnd As IntPtr, ByVal shopObjectType As Integer, ByVal pszObjectName As String, ByVal pszPropertyPage As String) As Boolean
    End Function

    ''' <summary>The tabs the menu acts on: all chosen tabs when the right-clicked tab is chosen, otherwise only it.</summary>
    Private Function Targets() As ToolstripButtonWithCloseButton()
        If Not WhosParent.Chosen Then Return New ToolstripButtonWithCloseButton() {WhosParent}
        Dim ChosenTabs As New List(Of ToolstripButtonWithCloseButton)
        For Each Tb As ToolstripButtonWithCloseButton In Tabs()
            If Tb.Chosen Then ChosenTabs.Add(Tb)
        Next
        Return ChosenTabs.ToArray()
    End Function

    ''' <summary>
    ''' Prepares the menu for the right-clicked tab: the items that need a file, the lock/icon-only checks, the remark, the installed AutoCADs, the drawings in the same folder, removable drives.
    ''' </summary>
    Private Sub Rmenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Rmenu.Opening
        If WhosParent Is Nothing OrElse WhosParent.IsDisposed Then e.Cancel = True : Exit Sub
        Dim FileName As String = WhosParent.FileName
        Dim HasFile As Boolean = IO.File.Exists(FileName)
        For Each It As ToolStripItem In New ToolStripItem() {ShowInDirs, CopyToSys, MakeABak, PasteToSTicks, SendMeTo, ShowSysPro}
            It.Enabled = HasFile
        Next
        LockMe.Checked = WhosParent.Locked
        OnlyICON.Checked = WhosParent.OnlyIcon
        SetRemark.Text = If(WhosParent.Remark = "", "设置备注名", WhosParent.Remark)

        If CADsList Is Nothing Then CADsList = FindCADs()
        OpenInNewProcess.DropDownItems.Clear()
        If CADsList.Count > 1 Then
            For Each Cad As CADs In CADsList
                Dim CadItem As ToolStripItem = OpenInNewProcess.DropDownItems.Add(Cad.Name, Nothing, AddressOf CadItem_Click)
                CadItem.ToolTipText = Cad.Exe
                CadItem.Tag = Cad
            Next
        End If
        OpenInNewProcess.Enabled = HasFile AndAlso CADsList.Count > 0

        MoreDwgs.DropDownItems.Clear()
        If HasFile Then
            For Each DwgFile As String In IO.Directory.GetFiles(IO.Path.GetDirectoryName(FileName), "*.dwg")
                If UCase(DwgFile) <> UCase(FileName) Then MoreDwgs.DropDownItems.Add(IO.Path.GetFileName(DwgFile), Nothing, AddressOf FileItem_Click).Tag = DwgFile
            Next
        End If
        MoreDwgs.Enabled = MoreDwgs.DropDownItems.Count > 0

        Do While RemoteDisk.Items.Count > 1
            RemoteDisk.Items(1).Dispose()
        Loop
        For Each Drive As IO.DriveInfo In IO.DriveInfo.GetDrives()
            If Drive.DriveType = IO.DriveType.Removable AndAlso Drive.IsReady Then RemoteDisk.Items.Add(Drive.Name & " " & Drive.VolumeLabel, Nothing, AddressOf DiskItem_Click).Tag = Drive.RootDirectory.FullName
        Next
        Nothins.Visible = RemoteDisk.Items.Count = 1
    End Sub

    Private Sub CadItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        OpenInCAD(CType(sender, ToolStripItem).Tag)
    End Sub

    Private Sub DiskItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        SendTo(CType(sender, ToolStripItem).Tag)
    End Sub

    ''' <summary>Opens the drawing's folder in Explorer and selects the drawing.</summary>
    Private Sub ShowInDirs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ShowInDirs.Click
        Try
            Shell("Explorer /select,""" & WhosParent.FileName & """")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub SaveMe_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveMe.Click
        For Each Tb As ToolstripButtonWithCloseButton In Targets()
            SaveDwg(Tb.Tag.doc)
        Next
    End Sub

    ''' <summary>Save As: the drawing takes the new file name (once saved, the tab shows the new name).</summary>
    Private Sub SaveMeAs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveMeAs.Click
        SaveDwg(WhosParent.Tag.doc, True)
    End Sub

    Private Sub CloseMeExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CloseMeExit.Click
        For Each Tb As ToolstripButtonWithCloseButton In Targets()
            Dim Doc As Document = Tb.Tag.doc
            If SaveDwg(Doc) Then Doc.CloseAndDiscard()
        Next
    End Sub

    Private Sub DisCardMeExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DisCardMeExit.Click
        For Each Tb As ToolstripButtonWithCloseButton In Targets()
            CType(Tb.Tag.doc, Document).CloseAndDiscard()
        Next
    End Sub

    ''' <summary>
    ''' Makes a backup beside the drawing: the file name carries the time (plus a number within the same second), so later backups never overwrite it.
    ''' </summary>
    Private Sub MakeBak(ByVal FileName As String)
        Dim Bak As String = IO.Path.Combine(IO.Path.GetDirectoryName(FileName), IO.Path.GetFileNameWithoutExtension(FileName) & "_" & Now.ToString("yyyyMMdd_HHmmss"))
        Dim BakFile As String = Bak & ".bak", BakNum As Integer = 1
        Do While IO.File.Exists(BakFile)
            BakNum += 1
            BakFile = Bak & "_" & BakNum & ".bak"
        Loop
        IO.File.Copy(FileName, BakFile)
    End Sub

    Private Sub MakeABak_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MakeABak.Click
        For Each Tb As ToolstripButtonWithCloseButton In Targets()
            If IO.File.Exists(Tb.FileName) Then MakeBak(Tb.FileName)
        Next
    End Sub

    ''' <summary>Copies the drawing file as a file to the system clipboard (it can be pasted in Explorer).</summary>
    Private Sub CopyToSys_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CopyToSys.Click
        Dim Fs As New System.Collections.Specialized.StringCollection
        For Each Tb As ToolstripButtonWithCloseButton In Targets()
            If IO.File.Exists(Tb.FileName) Then Fs.Add(Tb.FileName)
        Next
        DropFile = New DataObject
        DropFile.SetFileDropList(Fs)
        Clipboard.SetDataObject(DropFile, True)
    End Sub

    ''' <summary>
    ''' The installed AutoCADs: the products under Software\Autodesk\AutoCAD\R*\ACAD-* in the registry whose AcadLocation holds acad.exe (the machine first, then the current user).
    ''' </summary>
    Private Function FindCADs() As List(Of CADs)
        Dim FoundCADs As New List(Of CADs)
        For Each Root As RegistryKey In New RegistryKey() {Registry.LocalMachine, Registry.CurrentUser}
            Using AcadKey As RegistryKey = Root.OpenSubKey("Software\Autodesk\AutoCAD")
                If AcadKey IsNot Nothing Then
                    For Each Release As String In AcadKey.GetSubKeyNames()
                        Using RK As RegistryKey = AcadKey.OpenSubKey(Release)
                            For Each Product As String In RK.GetSubKeyNames()
                                Using PK As RegistryKey = RK.OpenSubKey(Product)
                                    Dim Loc As String = PK.GetValue("AcadLocation", "")
                                    If Loc <> "" Then
                                        Dim Exe As String = IO.Path.Combine(Loc, "acad.exe")
                                        Dim Found As Boolean = False
                                        For Each Cad As CADs In FoundCADs
                                            If UCase(Cad.Exe) = UCase(Exe) Then Found = True
                                        Next
                                        If IO.File.Exists(Exe) AndAlso Not Found Then
                                            Dim NewCad As New CADs
                                            NewCad.Name = PK.GetValue("ProductName", "AutoCAD " & Release)
                                            NewCad.Exe = Exe
                                            FoundCADs.Add(NewCad)
                                        End If
                                    End If
                                End Using
                            Next
                        End Using
                    Next
                End If
            End Using
        Next
        Return FoundCADs
    End Function

    ''' <summary>Opens the drawing in another AutoCAD process; saves it first when SaveOrNotInNewProcess is set.</summary>
    Private Sub OpenInCAD(ByVal Cad As CADs)
        Dim Tb As ToolstripButtonWithCloseButton = WhosParent
        Using Reg As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(AppKeyName)
            If Reg.GetValue("SaveOrNotInNewProcess", 0) = 1 Then SaveDwg(Tb.Tag.doc)
        End Using
        Try
            Process.Start(Cad.Exe, """" & Tb.FileName & """")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub OpenInNewProcess_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OpenInNewProcess.Click
        If OpenInNewProcess.DropDownItems.Count = 0 AndAlso CADsList.Count = 1 Then OpenInCAD(CADsList(0))
    End Sub

    Private Sub PasteToSTicks_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PasteToSTicks.Click
        For Each Tb As ToolstripButtonWithCloseButton In Targets()
            If IO.File.Exists(Tb.FileName) Then Com.WGS.Add(Tb.FileName)
        Next
    End Sub

    ''' <summary>Lock, icon only (a second click undoes them): a locked tab has no close button and is not closed by close all, close others or a middle click.</summary>
    Private Sub LockMe_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LockMe.Click, OnlyICON.Click
        Dim NewState As Boolean = Not CType(sender, ToolStripMenuItem).Checked
        For Each Tb As ToolstripButtonWithCloseButton In Targets()
            If sender Is LockMe Then Tb.Locked = NewState Else Tb.OnlyIcon = NewState
        Next
        RefreshTabs()
    End Sub

    ''' <summary>Hides tabs (the main menu's ShowAll shows them again).</summary>
    Private Sub hideMe_Click(ByVal sender As Object, ByVal e As EventArgs) Handles hideMe.Click
        For Each Tb As ToolstripButtonWithCloseButton In Targets()
            Tb.Visible = False
        Next
        RefreshTabs()
    End Sub

    ''' <summary>Chooses all tabs, or the tabs in the right-clicked drawing's folder. A click on a tab clears the choice.</summary>
    Private Sub Choose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ChooseAll.Click, ChooseChain.Click
        Dim Dir As String = IO.Path.GetDirectoryName(WhosParent.FileName)
        For Each Tb As ToolstripButtonWithCloseButton In Tabs()
            Tb.Chosen = sender Is ChooseAll OrElse UCase(IO.Path.GetDirectoryName(Tb.FileName)) = UCase(Dir)
        Next
        DocsPanels.Invalidate()
    End Sub

    ''' <summary>The remark (an empty one clears it, Cancel leaves it); when remarks are saved it is kept per file under Remarks in the registry and shown when the file is opened again.</summary>
    Private Sub SetRemark_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SetRemark.Click
        Dim Tb As ToolstripButtonWithCloseButton = WhosParent
        Using AskRemark As New CeDialog("设置备注名", New Size(300, 110), "备注名（留空则显示文件名）：")
            Dim RemarkBox As New TextBox
            RemarkBox.Text = Tb.Remark
            RemarkBox.Location = New Point(12, 36)
            RemarkBox.Width = 276
            AskRemark.Controls.Add(RemarkBox)
            AskRemark.CeButton1.DialogResult = Windows.Forms.DialogResult.OK
            If AskRemark.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
            Tb.Remark = RemarkBox.Text.Trim
        End Using
        If SaveRemarkName AndAlso IO.Path.IsPathRooted(Tb.FileName) Then
            Using RegKey As RegistryKey = My.Computer.Registry.CurrentUser.CreateSubKey(AppKeyName & "\Remarks")
                If Tb.Remark = "" Then RegKey.DeleteValue(Tb.FileName, False) Else RegKey.SetValue(Tb.FileName, Tb.Remark)
            End Using
        End If
        RefreshTabs()
    End Sub

    Private Function StoredRemark(ByVal FileName As String) As String
        Using RegKey As RegistryKey = My.Computer.Registry.CurrentUser.CreateSubKey(AppKeyName & "\Remarks")
            Return RegKey.GetValue(FileName, "")
        End Using
    End Function

    ''' <summary>Sends to the root folder of a removable drive.</summary>
    Private Sub SendTo(ByVal Root As String)
        Try
            For Each Tb As ToolstripButtonWithCloseButton In Targets()
                IO.File.Copy(Tb.FileName, IO.Path.Combine(Root, IO.Path.GetFileName(Tb.FileName)), True)
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>Closes the other unlocked drawings (as AutoCAD closes a drawing).</summary>
    Private Sub CloseOthers_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CloseOthers.Click
        Dim Keep() As ToolstripButtonWithCloseButton = Targets()
        For Each Tb As ToolstripButtonWithCloseButton In Tabs()
            If Array.IndexOf(Keep, Tb) < 0 AndAlso Not Tb.Locked Then CloseTab(Tb)
        Next
    End Sub

    ''' <summary>The Windows file properties dialog (shell32).</summary>
    Private Sub ShowSysPro_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ShowSysPro.Click
        Try
            ' SHOP_FILEPATH
            SHObjectProperties(Handle, 2, WhosParent.FileName, Nothing)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
