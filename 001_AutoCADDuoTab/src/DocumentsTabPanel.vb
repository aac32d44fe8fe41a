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
    Dim WhosParent As ToolStripButton, PreCheck As Boolean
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

    Friend Sub IniDocs(ByVal Docs As Document(), ByVal Active As Document)
        Throw New NotImplementedException()
    End Sub
    Friend Sub AddDocs(ByVal Doc As Document)
        Throw New NotImplementedException()
    End Sub
    Friend Sub ChangeDocs(ByVal Doc As Document)
        Throw New NotImplementedException()
    End Sub
    Friend Sub DelDocs(ByVal FileName As String)
        Throw New NotImplementedException()
    End Sub
    Friend Sub HandleMagicHook(ByVal S As MagicHookStr)
        Throw New NotImplementedException()
    End Sub
    Friend Sub Panel2Scroll2Zero()
        Throw New NotImplementedException()
    End Sub
    Friend Sub Panel2Scroll2Last()
        Throw New NotImplementedException()
    End Sub
    Friend Sub Panel2Scroll2Cur()
        Throw New NotImplementedException()
    End Sub
End Class
