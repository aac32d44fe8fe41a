Partial Class DocumentsTabPanel
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.DocsPanels = New System.Windows.Forms.ToolStrip
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.MenuBa = New System.Windows.Forms.ToolStrip
        Me.MainMenu = New System.Windows.Forms.ToolStripDropDownButton
        Me.PluginButton = New System.Windows.Forms.ToolStripDropDownButton
        Me.pluginMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.PluginStore = New System.Windows.Forms.ToolStripMenuItem
        Me.WorkGroup = New System.Windows.Forms.ToolStripButton
        Me.ExtraCMD = New System.Windows.Forms.ToolStrip
        Me.ExtraEdit = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CmdEditer = New System.Windows.Forms.ToolStripMenuItem
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.MainMenuS = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SaveAll = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveAndCloseAll = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveAllThenExit = New System.Windows.Forms.ToolStripMenuItem
        Me.CloseNotSave = New System.Windows.Forms.ToolStripMenuItem
        Me.NoSaveThenExit = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.ShowAll = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.Crashdeal = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.SynViewButton = New System.Windows.Forms.ToolStripMenuItem
        Me.PareToStyle = New System.Windows.Forms.ToolStripMenuItem
        Me.PareToH = New System.Windows.Forms.ToolStripMenuItem
        Me.PareToV = New System.Windows.Forms.ToolStripMenuItem
        Me.SetSynPoint = New System.Windows.Forms.ToolStripMenuItem
        Me.SameSynPoint = New System.Windows.Forms.ToolStripMenuItem
        Me.CustomSynPoint = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.ClipB = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.CoPlotButton = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.ExTraButtons = New System.Windows.Forms.ToolStripMenuItem
        Me.BakManager = New System.Windows.Forms.ToolStripMenuItem
        Me.DllMan = New System.Windows.Forms.ToolStripMenuItem
        Me.JSScr = New System.Windows.Forms.ToolStripMenuItem
        Me.MouseMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.Batch = New System.Windows.Forms.ToolStripMenuItem
        Me.MagicHook = New System.Windows.Forms.ToolStripMenuItem
        Me.BuffTipsButton = New System.Windows.Forms.ToolStripMenuItem
        Me.MouseGesture = New System.Windows.Forms.ToolStripMenuItem
        Me.Settings = New System.Windows.Forms.ToolStripMenuItem
        Me.helpchm = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutTab = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.LocalMsg = New System.Windows.Forms.ToolStripMenuItem
        Me.sepDown = New System.Windows.Forms.ToolStripSeparator
        Me.DownloadNew = New System.Windows.Forms.ToolStripMenuItem
        Me.CrashFiles = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OpenAllCrashfiles = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.Rmenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ShowInDirs = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveMe = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveMeAs = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyToSys = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenInNewProcess = New System.Windows.Forms.ToolStripMenuItem
        Me.MakeABak = New System.Windows.Forms.ToolStripMenuItem
        Me.CloseMeExit = New System.Windows.Forms.ToolStripMenuItem
        Me.DisCardMeExit = New System.Windows.Forms.ToolStripMenuItem
        Me.TS3 = New System.Windows.Forms.ToolStripSeparator
        Me.PasteToSTicks = New System.Windows.Forms.ToolStripMenuItem
        Me.AddAsGroupFile = New System.Windows.Forms.ToolStripMenuItem
        Me.LockMe = New System.Windows.Forms.ToolStripMenuItem
        Me.hideMe = New System.Windows.Forms.ToolStripMenuItem
        Me.OnlyICON = New System.Windows.Forms.ToolStripMenuItem
        Me.Choose = New System.Windows.Forms.ToolStripMenuItem
        Me.ChooseAll = New System.Windows.Forms.ToolStripMenuItem
        Me.ChooseChain = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.SetRemark = New System.Windows.Forms.ToolStripMenuItem
        Me.TS2 = New System.Windows.Forms.ToolStripSeparator
        Me.SendMeTo = New System.Windows.Forms.ToolStripMenuItem
        Me.RemoteDisk = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Nothins = New System.Windows.Forms.ToolStripMenuItem
        Me.TS5 = New System.Windows.Forms.ToolStripSeparator
        Me.CloseOthers = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowSysPro = New System.Windows.Forms.ToolStripMenuItem
        Me.MoreDwgs = New System.Windows.Forms.ToolStripMenuItem
        Me.FileIcon = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SysDwg = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ImgToolTips1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CheckTime = New System.Windows.Forms.Timer(Me.components)
        Me.DwtFiles = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DragTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.SynTimer = New System.Windows.Forms.Timer(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        Me.MenuBa.SuspendLayout()
        Me.pluginMenu.SuspendLayout()
        Me.ExtraEdit.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.MainMenuS.SuspendLayout()
        Me.CrashFiles.SuspendLayout()
        Me.Rmenu.SuspendLayout()
        Me.RemoteDisk.SuspendLayout()
        Me.SuspendLayout()
        '
        'DocsPanels
        '
        Me.DocsPanels.AllowDrop = True
        Me.DocsPanels.AutoSize = False
        Me.DocsPanels.BackColor = System.Drawing.Color.Transparent
        Me.DocsPanels.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.DocsPanels.CanOverflow = False
        Me.DocsPanels.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DocsPanels.GripMargin = New System.Windows.Forms.Padding(0)
        Me.DocsPanels.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.DocsPanels.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.DocsPanels.Location = New System.Drawing.Point(0, 0)
        Me.DocsPanels.Name = "DocsPanels"
        Me.DocsPanels.Padding = New System.Windows.Forms.Padding(3, 0, 21, 0)
        Me.DocsPanels.Size = New System.Drawing.Size(349, 22)
        Me.DocsPanels.TabIndex = 0
        Me.DocsPanels.Text = "ToolStrip1"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.MenuBa, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ExtraCMD, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(659, 25)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'MenuBa
        '
        Me.MenuBa.AllowDrop = True
        Me.MenuBa.BackColor = System.Drawing.Color.Transparent
        Me.MenuBa.GripMargin = New System.Windows.Forms.Padding(0)
        Me.MenuBa.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.MenuBa.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MainMenu, Me.PluginButton, Me.WorkGroup})
        Me.MenuBa.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.MenuBa.Location = New System.Drawing.Point(0, 3)
        Me.MenuBa.Name = "MenuBa"
        Me.MenuBa.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.MenuBa.Size = New System.Drawing.Size(85, 22)
        Me.MenuBa.TabIndex = 1
        Me.MenuBa.Text = "ToolStrip1"
        '
        'MainMenu
        '
        Me.MainMenu.AutoToolTip = False
        Me.MainMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MainMenu.Image = My.Resources.Resources.Settings22
        Me.MainMenu.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MainMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MainMenu.Margin = New System.Windows.Forms.Padding(0)
        Me.MainMenu.Name = "MainMenu"
        Me.MainMenu.Size = New System.Drawing.Size(29, 22)
        Me.MainMenu.Text = "主菜单"
        '
        'PluginButton
        '
        Me.PluginButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PluginButton.DropDown = Me.pluginMenu
        Me.PluginButton.Image = My.Resources.Resources.plugin
        Me.PluginButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PluginButton.Margin = New System.Windows.Forms.Padding(0)
        Me.PluginButton.Name = "PluginButton"
        Me.PluginButton.Size = New System.Drawing.Size(29, 22)
        Me.PluginButton.Text = "插件"
        '
        'pluginMenu
        '
        Me.pluginMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator9, Me.PluginStore})
        Me.pluginMenu.Name = "pluginMenu"
        Me.pluginMenu.Size = New System.Drawing.Size(125, 32)
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(121, 6)
        Me.ToolStripSeparator9.Visible = False
        '
        'PluginStore
        '
        Me.PluginStore.Name = "PluginStore"
        Me.PluginStore.Size = New System.Drawing.Size(124, 22)
        Me.PluginStore.Text = "插件商店"
        '
        'WorkGroup
        '
        Me.WorkGroup.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WorkGroup.Image = My.Resources.Resources.WorkGrou
        Me.WorkGroup.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WorkGroup.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WorkGroup.Margin = New System.Windows.Forms.Padding(0)
        Me.WorkGroup.Name = "WorkGroup"
        Me.WorkGroup.Size = New System.Drawing.Size(23, 22)
        Me.WorkGroup.Text = "收藏夹"
        '
        'ExtraCMD
        '
        Me.ExtraCMD.BackColor = System.Drawing.Color.Transparent
        Me.ExtraCMD.ContextMenuStrip = Me.ExtraEdit
        Me.ExtraCMD.GripMargin = New System.Windows.Forms.Padding(0)
        Me.ExtraCMD.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ExtraCMD.Location = New System.Drawing.Point(557, 3)
        Me.ExtraCMD.MaximumSize = New System.Drawing.Size(180, 0)
        Me.ExtraCMD.Name = "ExtraCMD"
        Me.ExtraCMD.Size = New System.Drawing.Size(102, 22)
        Me.ExtraCMD.TabIndex = 3
        Me.ExtraCMD.Text = "ToolStrip1"
        '
        'ExtraEdit
        '
        Me.ExtraEdit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CmdEditer})
        Me.ExtraEdit.Name = "ExtraEdit"
        Me.ExtraEdit.Size = New System.Drawing.Size(161, 26)
        '
        'CmdEditer
        '
        Me.CmdEditer.ForeColor = System.Drawing.Color.Black
        Me.CmdEditer.Image = My.Resources.Resources.Default_Button
        Me.CmdEditer.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.CmdEditer.Name = "CmdEditer"
        Me.CmdEditer.Size = New System.Drawing.Size(160, 22)
        Me.CmdEditer.Text = "额外命令编辑器"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(85, 3)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(472, 22)
        Me.Panel1.TabIndex = 4
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.DocsPanels)
        Me.Panel2.Location = New System.Drawing.Point(-14, 0)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(349, 22)
        Me.Panel2.TabIndex = 0
        '
        'MainMenuS
        '
        Me.MainMenuS.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveAll, Me.SaveAndCloseAll, Me.SaveAllThenExit, Me.CloseNotSave, Me.NoSaveThenExit, Me.ToolStripSeparator3, Me.ShowAll, Me.ToolStripSeparator2, Me.Crashdeal, Me.ToolStripSeparator1, Me.SynViewButton, Me.PareToStyle, Me.SetSynPoint, Me.ToolStripSeparator8, Me.ClipB, Me.ToolStripSeparator5, Me.CoPlotButton, Me.ToolStripSeparator10, Me.ExTraButtons, Me.BakManager, Me.DllMan, Me.JSScr, Me.MouseMenu, Me.Batch, Me.MagicHook, Me.BuffTipsButton, Me.MouseGesture, Me.Settings, Me.helpchm, Me.AboutTab, Me.ToolStripSeparator6, Me.LocalMsg, Me.sepDown, Me.DownloadNew})
        Me.MainMenuS.Name = "MainMenuS"
        Me.MainMenuS.Size = New System.Drawing.Size(209, 624)
        '
        'SaveAll
        '
        Me.SaveAll.ForeColor = System.Drawing.Color.Black
        Me.SaveAll.Image = My.Resources.Resources.SaveAll
        Me.SaveAll.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SaveAll.Name = "SaveAll"
        Me.SaveAll.ShortcutKeyDisplayString = "S"
        Me.SaveAll.Size = New System.Drawing.Size(208, 22)
        Me.SaveAll.Text = "保存所有文件"
        '
        'SaveAndCloseAll
        '
        Me.SaveAndCloseAll.ForeColor = System.Drawing.Color.Black
        Me.SaveAndCloseAll.Image = My.Resources.Resources.Saveme
        Me.SaveAndCloseAll.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SaveAndCloseAll.Name = "SaveAndCloseAll"
        Me.SaveAndCloseAll.Size = New System.Drawing.Size(208, 22)
        Me.SaveAndCloseAll.Text = "保存并关闭所有文件"
        '
        'SaveAllThenExit
        '
        Me.SaveAllThenExit.ForeColor = System.Drawing.Color.Black
        Me.SaveAllThenExit.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SaveAllThenExit.Name = "SaveAllThenExit"
        Me.SaveAllThenExit.Size = New System.Drawing.Size(208, 22)
        Me.SaveAllThenExit.Text = "全部保存并退出程序"
        '
        'CloseNotSave
        '
        Me.CloseNotSave.ForeColor = System.Drawing.Color.Black
        Me.CloseNotSave.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.CloseNotSave.Name = "CloseNotSave"
        Me.CloseNotSave.Size = New System.Drawing.Size(208, 22)
        Me.CloseNotSave.Text = "不保存关闭所有文件"
        '
        'NoSaveThenExit
        '
        Me.NoSaveThenExit.ForeColor = System.Drawing.Color.Black
        Me.NoSaveThenExit.Image = My.Resources.Resources.delete_down
        Me.NoSaveThenExit.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.NoSaveThenExit.Name = "NoSaveThenExit"
        Me.NoSaveThenExit.ShortcutKeyDisplayString = ""
        Me.NoSaveThenExit.Size = New System.Drawing.Size(208, 22)
        Me.NoSaveThenExit.Text = "不保存并退出程序"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(205, 6)
        '
        'ShowAll
        '
        Me.ShowAll.ForeColor = System.Drawing.Color.Black
        Me.ShowAll.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ShowAll.Name = "ShowAll"
        Me.ShowAll.Size = New System.Drawing.Size(208, 22)
        Me.ShowAll.Text = "取消隐藏"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(205, 6)
        '
        'Crashdeal
        '
        Me.Crashdeal.ForeColor = System.Drawing.Color.Black
        Me.Crashdeal.Image = My.Resources.Resources.Symbol_Player_Record
        Me.Crashdeal.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Crashdeal.Name = "Crashdeal"
        Me.Crashdeal.Size = New System.Drawing.Size(208, 22)
        Me.Crashdeal.Text = "打开上次异常关闭的文件"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(205, 6)
        '
        'SynViewButton
        '
        Me.SynViewButton.Name = "SynViewButton"
        Me.SynViewButton.ShortcutKeyDisplayString = "V"
        Me.SynViewButton.Size = New System.Drawing.Size(208, 22)
        Me.SynViewButton.Text = "同步滚动"
        '
        'PareToStyle
        '
        Me.PareToStyle.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PareToH, Me.PareToV})
        Me.PareToStyle.Name = "PareToStyle"
        Me.PareToStyle.Size = New System.Drawing.Size(208, 22)
        Me.PareToStyle.Text = "  平铺"
        Me.PareToStyle.Visible = False
        '
        'PareToH
        '
        Me.PareToH.Image = My.Resources.Resources.pareToH
        Me.PareToH.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.PareToH.Name = "PareToH"
        Me.PareToH.Size = New System.Drawing.Size(124, 22)
        Me.PareToH.Text = "水平平铺"
        '
        'PareToV
        '
        Me.PareToV.Image = My.Resources.Resources.PareToV
        Me.PareToV.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.PareToV.Name = "PareToV"
        Me.PareToV.Size = New System.Drawing.Size(124, 22)
        Me.PareToV.Text = "垂直平铺"
        '
        'SetSynPoint
        '
        Me.SetSynPoint.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SameSynPoint, Me.CustomSynPoint})
        Me.SetSynPoint.Name = "SetSynPoint"
        Me.SetSynPoint.Size = New System.Drawing.Size(208, 22)
        Me.SetSynPoint.Text = "  校准基准点"
        Me.SetSynPoint.Visible = False
        '
        'SameSynPoint
        '
        Me.SameSynPoint.Name = "SameSynPoint"
        Me.SameSynPoint.Size = New System.Drawing.Size(136, 22)
        Me.SameSynPoint.Text = "原点基准"
        '
        'CustomSynPoint
        '
        Me.CustomSynPoint.Name = "CustomSynPoint"
        Me.CustomSynPoint.Size = New System.Drawing.Size(136, 22)
        Me.CustomSynPoint.Text = "自定义基准"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(205, 6)
        '
        'ClipB
        '
        Me.ClipB.ForeColor = System.Drawing.Color.Black
        Me.ClipB.Image = My.Resources.Resources.Clipboard
        Me.ClipB.Name = "ClipB"
        Me.ClipB.ShortcutKeyDisplayString = "C"
        Me.ClipB.Size = New System.Drawing.Size(208, 22)
        Me.ClipB.Text = "剪贴板"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(205, 6)
        '
        'CoPlotButton
        '
        Me.CoPlotButton.Image = My.Resources.Resources.printer
        Me.CoPlotButton.Name = "CoPlotButton"
        Me.CoPlotButton.Size = New System.Drawing.Size(208, 22)
        Me.CoPlotButton.Text = "多图打印"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(205, 6)
        '
        'ExTraButtons
        '
        Me.ExTraButtons.ForeColor = System.Drawing.Color.Black
        Me.ExTraButtons.Name = "ExTraButtons"
        Me.ExTraButtons.Size = New System.Drawing.Size(208, 22)
        Me.ExTraButtons.Text = "额外命令编辑器"
        '
        'BakManager
        '
        Me.BakManager.ForeColor = System.Drawing.Color.Black
        Me.BakManager.Name = "BakManager"
        Me.BakManager.Size = New System.Drawing.Size(208, 22)
        Me.BakManager.Text = "备份管理"
        '
        'DllMan
        '
        Me.DllMan.ForeColor = System.Drawing.Color.Black
        Me.DllMan.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.DllMan.Name = "DllMan"
        Me.DllMan.Size = New System.Drawing.Size(208, 22)
        Me.DllMan.Text = "额外插件管理"
        '
        'JSScr
        '
        Me.JSScr.ForeColor = System.Drawing.Color.Black
        Me.JSScr.Name = "JSScr"
        Me.JSScr.Size = New System.Drawing.Size(208, 22)
        Me.JSScr.Text = "及时脚本"
        '
        'MouseMenu
        '
        Me.MouseMenu.Enabled = False
        Me.MouseMenu.ForeColor = System.Drawing.Color.Black
        Me.MouseMenu.Name = "MouseMenu"
        Me.MouseMenu.Size = New System.Drawing.Size(208, 22)
        Me.MouseMenu.Text = "悬浮菜单设置"
        '
        'Batch
        '
        Me.Batch.ForeColor = System.Drawing.Color.Black
        Me.Batch.Name = "Batch"
        Me.Batch.Size = New System.Drawing.Size(208, 22)
        Me.Batch.Text = "Lisp批处理"
        '
        'MagicHook
        '
        Me.MagicHook.ForeColor = System.Drawing.Color.Black
        Me.MagicHook.Name = "MagicHook"
        Me.MagicHook.Size = New System.Drawing.Size(208, 22)
        Me.MagicHook.Text = "MagicHook"
        '
        'BuffTipsButton
        '
        Me.BuffTipsButton.Name = "BuffTipsButton"
        Me.BuffTipsButton.Size = New System.Drawing.Size(208, 22)
        Me.BuffTipsButton.Text = "对象信息提示"
        '
        'MouseGesture
        '
        Me.MouseGesture.Name = "MouseGesture"
        Me.MouseGesture.Size = New System.Drawing.Size(208, 22)
        Me.MouseGesture.Text = "鼠标手势"
        '
        'Settings
        '
        Me.Settings.ForeColor = System.Drawing.Color.Black
        Me.Settings.Image = My.Resources.Resources.Settings
        Me.Settings.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Settings.Name = "Settings"
        Me.Settings.ShortcutKeyDisplayString = "A"
        Me.Settings.Size = New System.Drawing.Size(208, 22)
        Me.Settings.Text = "设置"
        '
        'helpchm
        '
        Me.helpchm.Image = My.Resources.Resources.helpchm
        Me.helpchm.Name = "helpchm"
        Me.helpchm.Size = New System.Drawing.Size(208, 22)
        Me.helpchm.Text = "帮助"
        '
        'AboutTab
        '
        Me.AboutTab.ForeColor = System.Drawing.Color.Black
        Me.AboutTab.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AboutTab.Name = "AboutTab"
        Me.AboutTab.Size = New System.Drawing.Size(208, 22)
        Me.AboutTab.Text = "关于DuoTab"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(205, 6)
        Me.ToolStripSeparator6.Visible = False
        '
        'LocalMsg
        '
        Me.LocalMsg.ForeColor = System.Drawing.Color.Black
        Me.LocalMsg.Image = My.Resources.Resources.workgroup
        Me.LocalMsg.Name = "LocalMsg"
        Me.LocalMsg.Size = New System.Drawing.Size(208, 22)
        Me.LocalMsg.Text = "工作组通信"
        Me.LocalMsg.Visible = False
        '
        'sepDown
        '
        Me.sepDown.Name = "sepDown"
        Me.sepDown.Size = New System.Drawing.Size(205, 6)
        Me.sepDown.Visible = False
        '
        'DownloadNew
        '
        Me.DownloadNew.ForeColor = System.Drawing.Color.Black
        Me.DownloadNew.Name = "DownloadNew"
        Me.DownloadNew.Size = New System.Drawing.Size(208, 22)
        Me.DownloadNew.Text = "下载新版本"
        Me.DownloadNew.Visible = False
        '
        'CrashFiles
        '
        Me.CrashFiles.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenAllCrashfiles, Me.ToolStripSeparator4})
        Me.CrashFiles.Name = "CrashFiles"
        Me.CrashFiles.Size = New System.Drawing.Size(125, 32)
        '
        'OpenAllCrashfiles
        '
        Me.OpenAllCrashfiles.ForeColor = System.Drawing.Color.Black
        Me.OpenAllCrashfiles.Name = "OpenAllCrashfiles"
        Me.OpenAllCrashfiles.Size = New System.Drawing.Size(124, 22)
        Me.OpenAllCrashfiles.Text = "全部打开"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(121, 6)
        '
        'Rmenu
        '
        Me.Rmenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowInDirs, Me.SaveMe, Me.SaveMeAs, Me.CopyToSys, Me.OpenInNewProcess, Me.MakeABak, Me.CloseMeExit, Me.DisCardMeExit, Me.TS3, Me.PasteToSTicks, Me.AddAsGroupFile, Me.LockMe, Me.hideMe, Me.OnlyICON, Me.Choose, Me.ToolStripSeparator7, Me.SetRemark, Me.TS2, Me.SendMeTo, Me.TS5, Me.CloseOthers, Me.ShowSysPro, Me.MoreDwgs})
        Me.Rmenu.Name = "Rmenu"
        Me.Rmenu.Size = New System.Drawing.Size(197, 446)
        '
        'ShowInDirs
        '
        Me.ShowInDirs.ForeColor = System.Drawing.Color.Black
        Me.ShowInDirs.Image = My.Resources.Resources.csreview_N
        Me.ShowInDirs.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ShowInDirs.Name = "ShowInDirs"
        Me.ShowInDirs.ShortcutKeyDisplayString = "F"
        Me.ShowInDirs.Size = New System.Drawing.Size(196, 22)
        Me.ShowInDirs.Text = "定位到文件夹"
        '
        'SaveMe
        '
        Me.SaveMe.ForeColor = System.Drawing.Color.Black
        Me.SaveMe.Image = My.Resources.Resources.Saveme
        Me.SaveMe.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SaveMe.Name = "SaveMe"
        Me.SaveMe.ShortcutKeyDisplayString = "S"
        Me.SaveMe.Size = New System.Drawing.Size(196, 22)
        Me.SaveMe.Text = "保存"
        '
        'SaveMeAs
        '
        Me.SaveMeAs.ForeColor = System.Drawing.Color.Black
        Me.SaveMeAs.Image = My.Resources.Resources.SaveAs
        Me.SaveMeAs.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SaveMeAs.Name = "SaveMeAs"
        Me.SaveMeAs.Size = New System.Drawing.Size(196, 22)
        Me.SaveMeAs.Text = "另存为"
        '
        'CopyToSys
        '
        Me.CopyToSys.ForeColor = System.Drawing.Color.Black
        Me.CopyToSys.Name = "CopyToSys"
        Me.CopyToSys.ShortcutKeyDisplayString = "C"
        Me.CopyToSys.Size = New System.Drawing.Size(196, 22)
        Me.CopyToSys.Text = "复制"
        '
        'OpenInNewProcess
        '
        Me.OpenInNewProcess.ForeColor = System.Drawing.Color.Black
        Me.OpenInNewProcess.Image = My.Resources.Resources.openinnew
        Me.OpenInNewProcess.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.OpenInNewProcess.Name = "OpenInNewProcess"
        Me.OpenInNewProcess.Size = New System.Drawing.Size(196, 22)
        Me.OpenInNewProcess.Text = "在新进程中打开"
        '
        'MakeABak
        '
        Me.MakeABak.ForeColor = System.Drawing.Color.Black
        Me.MakeABak.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MakeABak.Name = "MakeABak"
        Me.MakeABak.ShortcutKeyDisplayString = "B"
        Me.MakeABak.Size = New System.Drawing.Size(196, 22)
        Me.MakeABak.Text = "备份"
        '
        'CloseMeExit
        '
        Me.CloseMeExit.ForeColor = System.Drawing.Color.Black
        Me.CloseMeExit.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.CloseMeExit.Name = "CloseMeExit"
        Me.CloseMeExit.Size = New System.Drawing.Size(196, 22)
        Me.CloseMeExit.Text = "保存并关闭"
        '
        'DisCardMeExit
        '
        Me.DisCardMeExit.ForeColor = System.Drawing.Color.Black
        Me.DisCardMeExit.Image = My.Resources.Resources.delete_down
        Me.DisCardMeExit.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.DisCardMeExit.Name = "DisCardMeExit"
        Me.DisCardMeExit.Size = New System.Drawing.Size(196, 22)
        Me.DisCardMeExit.Text = "不保存关闭"
        '
        'TS3
        '
        Me.TS3.Name = "TS3"
        Me.TS3.Size = New System.Drawing.Size(193, 6)
        '
        'PasteToSTicks
        '
        Me.PasteToSTicks.ForeColor = System.Drawing.Color.Black
        Me.PasteToSTicks.Image = My.Resources.Resources.Stick
        Me.PasteToSTicks.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.PasteToSTicks.Name = "PasteToSTicks"
        Me.PasteToSTicks.ShortcutKeyDisplayString = "A"
        Me.PasteToSTicks.Size = New System.Drawing.Size(196, 22)
        Me.PasteToSTicks.Text = "添加到收藏夹"
        '
        'AddAsGroupFile
        '
        Me.AddAsGroupFile.Name = "AddAsGroupFile"
        Me.AddAsGroupFile.Size = New System.Drawing.Size(196, 22)
        Me.AddAsGroupFile.Text = "添加为文件组"
        Me.AddAsGroupFile.Visible = False
        '
        'LockMe
        '
        Me.LockMe.ForeColor = System.Drawing.Color.Black
        Me.LockMe.Name = "LockMe"
        Me.LockMe.Size = New System.Drawing.Size(196, 22)
        Me.LockMe.Text = "锁定"
        '
        'hideMe
        '
        Me.hideMe.ForeColor = System.Drawing.Color.Black
        Me.hideMe.Image = My.Resources.Resources.HideMe
        Me.hideMe.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.hideMe.Name = "hideMe"
        Me.hideMe.Size = New System.Drawing.Size(196, 22)
        Me.hideMe.Text = "隐藏"
        '
        'OnlyICON
        '
        Me.OnlyICON.ForeColor = System.Drawing.Color.Black
        Me.OnlyICON.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.OnlyICON.Name = "OnlyICON"
        Me.OnlyICON.Size = New System.Drawing.Size(196, 22)
        Me.OnlyICON.Text = "图标显示"
        '
        'Choose
        '
        Me.Choose.BackColor = System.Drawing.SystemColors.Control
        Me.Choose.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ChooseAll, Me.ChooseChain})
        Me.Choose.ForeColor = System.Drawing.Color.Black
        Me.Choose.Image = My.Resources.Resources.Choose
        Me.Choose.Name = "Choose"
        Me.Choose.Size = New System.Drawing.Size(196, 22)
        Me.Choose.Text = "选择"
        '
        'ChooseAll
        '
        Me.ChooseAll.Name = "ChooseAll"
        Me.ChooseAll.Size = New System.Drawing.Size(160, 22)
        Me.ChooseAll.Text = "全选"
        '
        'ChooseChain
        '
        Me.ChooseChain.Name = "ChooseChain"
        Me.ChooseChain.Size = New System.Drawing.Size(160, 22)
        Me.ChooseChain.Text = "选择同目录文件"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(193, 6)
        '
        'SetRemark
        '
        Me.SetRemark.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.SetRemark.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SetRemark.Image = My.Resources.Resources.remark
        Me.SetRemark.Name = "SetRemark"
        Me.SetRemark.Size = New System.Drawing.Size(196, 22)
        Me.SetRemark.Tag = "R"
        Me.SetRemark.Text = "以以以以以以以以以以"
        '
        'TS2
        '
        Me.TS2.Name = "TS2"
        Me.TS2.Size = New System.Drawing.Size(193, 6)
        '
        'SendMeTo
        '
        Me.SendMeTo.DropDown = Me.RemoteDisk
        Me.SendMeTo.ForeColor = System.Drawing.Color.Black
        Me.SendMeTo.Name = "SendMeTo"
        Me.SendMeTo.Size = New System.Drawing.Size(196, 22)
        Me.SendMeTo.Text = "发送到"
        '
        'RemoteDisk
        '
        Me.RemoteDisk.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Nothins})
        Me.RemoteDisk.Name = "RemoteDisk"
        Me.RemoteDisk.OwnerItem = Me.SendMeTo
        Me.RemoteDisk.Size = New System.Drawing.Size(161, 26)
        '
        'Nothins
        '
        Me.Nothins.Enabled = False
        Me.Nothins.ForeColor = System.Drawing.Color.Black
        Me.Nothins.Name = "Nothins"
        Me.Nothins.Size = New System.Drawing.Size(160, 22)
        Me.Nothins.Text = "没有可移动磁盘"
        '
        'TS5
        '
        Me.TS5.Name = "TS5"
        Me.TS5.Size = New System.Drawing.Size(193, 6)
        '
        'CloseOthers
        '
        Me.CloseOthers.ForeColor = System.Drawing.Color.Black
        Me.CloseOthers.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.CloseOthers.Name = "CloseOthers"
        Me.CloseOthers.Size = New System.Drawing.Size(196, 22)
        Me.CloseOthers.Text = "除此之外全部关闭"
        '
        'ShowSysPro
        '
        Me.ShowSysPro.Name = "ShowSysPro"
        Me.ShowSysPro.Size = New System.Drawing.Size(196, 22)
        Me.ShowSysPro.Text = "属性"
        '
        'MoreDwgs
        '
        Me.MoreDwgs.BackColor = System.Drawing.SystemColors.Control
        Me.MoreDwgs.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.MoreDwgs.ForeColor = System.Drawing.Color.Black
        Me.MoreDwgs.Image = My.Resources.Resources.ecfile
        Me.MoreDwgs.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MoreDwgs.Name = "MoreDwgs"
        Me.MoreDwgs.ShortcutKeyDisplayString = "R"
        Me.MoreDwgs.Size = New System.Drawing.Size(196, 22)
        Me.MoreDwgs.Tag = "T"
        Me.MoreDwgs.Text = "相关文件"
        '
        'FileIcon
        '
        Me.FileIcon.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.FileIcon.ImageSize = New System.Drawing.Size(16, 16)
        Me.FileIcon.TransparentColor = System.Drawing.Color.Transparent
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 5000
        Me.ToolTip1.InitialDelay = 5000
        Me.ToolTip1.ReshowDelay = 100
        '
        'SysDwg
        '
        Me.SysDwg.Name = "SysDwg"
        Me.SysDwg.Size = New System.Drawing.Size(61, 4)
        '
        'ImgToolTips1
        '
        Me.ImgToolTips1.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.ImgToolTips1.OwnerDraw = True
        '
        'CheckTime
        '
        Me.CheckTime.Interval = 300
        '
        'DwtFiles
        '
        Me.DwtFiles.Name = "DwtFiles"
        Me.DwtFiles.Size = New System.Drawing.Size(61, 4)
        '
        'DragTips
        '
        Me.DragTips.OwnerDraw = True
        '
        'SynTimer
        '
        Me.SynTimer.Interval = 50
        '
        'DocumentsTabPanel
        '
        Me.AllowDrop = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.MaximumSize = New System.Drawing.Size(99999, 25)
        Me.MinimumSize = New System.Drawing.Size(2, 25)
        Me.Name = "DocumentsTabPanel"
        Me.Size = New System.Drawing.Size(659, 25)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.MenuBa.ResumeLayout(False)
        Me.MenuBa.PerformLayout()
        Me.pluginMenu.ResumeLayout(False)
        Me.ExtraEdit.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.MainMenuS.ResumeLayout(False)
        Me.CrashFiles.ResumeLayout(False)
        Me.Rmenu.ResumeLayout(False)
        Me.RemoteDisk.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
