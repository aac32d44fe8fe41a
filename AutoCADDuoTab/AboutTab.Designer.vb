<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AboutTab
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AboutTab))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Updateinfo = New System.Windows.Forms.LinkLabel
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.Label2 = New System.Windows.Forms.Label
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.UpdateGif = New System.Windows.Forms.PictureBox
        Me.AboutTabControl = New AutoCAD_DuoTab.CeTabControl
        Me.MySettings = New System.Windows.Forms.TabPage
        Me.ShowClose = New AutoCAD_DuoTab.CeCheckBox
        Me.baseloc = New AutoCAD_DuoTab.CeComboBox
        Me.Pathtips = New AutoCAD_DuoTab.CeComboBox
        Me.PictureBox6 = New System.Windows.Forms.PictureBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.SaveRemark = New AutoCAD_DuoTab.CeCheckBox
        Me.MaxLabelLength = New AutoCAD_DuoTab.CeNumericUpDown
        Me.MaxLabLabel = New AutoCAD_DuoTab.CeCheckBox
        Me.DataChange = New AutoCAD_DuoTab.CeCheckBox
        Me.BasePos = New AutoCAD_DuoTab.CeCheckBox
        Me.HideMenu = New AutoCAD_DuoTab.CeCheckBox
        Me.HideExtension = New AutoCAD_DuoTab.CeCheckBox
        Me.MidClose = New AutoCAD_DuoTab.CeCheckBox
        Me.OneHide = New AutoCAD_DuoTab.CeCheckBox
        Me.Hotkeys = New AutoCAD_DuoTab.CeCheckBox
        Me.ShowVersion = New AutoCAD_DuoTab.CeCheckBox
        Me.SaveBak = New AutoCAD_DuoTab.CeCheckBox
        Me.ShortLab = New AutoCAD_DuoTab.CeCheckBox
        Me.SaveOrNotInNewProcess = New AutoCAD_DuoTab.CeCheckBox
        Me.ShowMenuAni = New AutoCAD_DuoTab.CeCheckBox
        Me.IsShowIcon = New AutoCAD_DuoTab.CeCheckBox
        Me.GroupBox1 = New AutoCAD_DuoTab.CeGroupBox
        Me.FindTHeme = New AutoCAD_DuoTab.CeButton
        Me.CurTheme = New AutoCAD_DuoTab.CeComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Wtext = New AutoCAD_DuoTab.CeNumericUpDown
        Me.Btext = New AutoCAD_DuoTab.CeNumericUpDown
        Me.Gtext = New AutoCAD_DuoTab.CeNumericUpDown
        Me.Rtext = New AutoCAD_DuoTab.CeNumericUpDown
        Me.WhiteOrBlack = New AutoCAD_DuoTab.CeCheckBox
        Me.Theme = New System.Windows.Forms.Panel
        Me.Label6 = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.WValue = New AutoCAD_DuoTab.CeTrackBar
        Me.BValue = New AutoCAD_DuoTab.CeTrackBar
        Me.GValue = New AutoCAD_DuoTab.CeTrackBar
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.RValue = New AutoCAD_DuoTab.CeTrackBar
        Me.ShowThum = New AutoCAD_DuoTab.CeCheckBox
        Me.Gengxingrizi = New System.Windows.Forms.TabPage
        Me.Changelog = New System.Windows.Forms.RichTextBox
        Me.Unistall = New System.Windows.Forms.TabPage
        Me.CeGroupBox3 = New AutoCAD_DuoTab.CeGroupBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.ADD = New AutoCAD_DuoTab.ASTextbox
        Me.SweeperPanel = New AutoCAD_DuoTab.CePanel
        Me.Label10 = New System.Windows.Forms.Label
        Me.ASHandle = New AutoCAD_DuoTab.CeComboBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.CeGroupBox2 = New AutoCAD_DuoTab.CeGroupBox
        Me.ReIniApp = New AutoCAD_DuoTab.CeButton
        Me.CeGroupBox1 = New AutoCAD_DuoTab.CeGroupBox
        Me.UnistallMe = New AutoCAD_DuoTab.CeButton
        Me.holduserconfig = New AutoCAD_DuoTab.CeCheckBox
        Me.Surppot = New System.Windows.Forms.TabPage
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.EmailMe = New System.Windows.Forms.LinkLabel
        Me.QQme = New System.Windows.Forms.LinkLabel
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UpdateGif, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AboutTabControl.SuspendLayout()
        Me.MySettings.SuspendLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MaxLabelLength, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Wtext, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Btext, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Gtext, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Rtext, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Theme.SuspendLayout()
        CType(Me.WValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RValue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Gengxingrizi.SuspendLayout()
        Me.Unistall.SuspendLayout()
        Me.CeGroupBox3.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CeGroupBox2.SuspendLayout()
        Me.CeGroupBox1.SuspendLayout()
        Me.Surppot.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(25, 18)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(99, 103)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("微软雅黑", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label1.Location = New System.Drawing.Point(141, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 26)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "DuoTab"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.ForeColor = System.Drawing.Color.Gray
        Me.Label3.Location = New System.Drawing.Point(15, 581)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(378, 17)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Version 1.5.1.2王五 2012.7.9 13:11 Build"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 50000
        Me.ToolTip1.InitialDelay = 100
        Me.ToolTip1.ReshowDelay = 100
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "提示"
        '
        'Updateinfo
        '
        Me.Updateinfo.Enabled = False
        Me.Updateinfo.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.Updateinfo.LinkColor = System.Drawing.Color.ForestGreen
        Me.Updateinfo.Location = New System.Drawing.Point(143, 101)
        Me.Updateinfo.Name = "Updateinfo"
        Me.Updateinfo.Size = New System.Drawing.Size(173, 17)
        Me.Updateinfo.TabIndex = 15
        Me.Updateinfo.TabStop = True
        Me.Updateinfo.Text = "未发现新版本"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel1.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel1.LinkColor = System.Drawing.Color.Blue
        Me.LinkLabel1.Location = New System.Drawing.Point(143, 67)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(107, 17)
        Me.LinkLabel1.TabIndex = 14
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "www.mivevo.example"
        Me.LinkLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label2.Location = New System.Drawing.Point(143, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(245, 19)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "阿明工作室 MiveVo出品"
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = My.Resources.Ver3
        Me.PictureBox5.Location = New System.Drawing.Point(226, 13)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(16, 28)
        Me.PictureBox5.TabIndex = 16
        Me.PictureBox5.TabStop = False
        '
        'UpdateGif
        '
        Me.UpdateGif.Image = My.Resources.loading
        Me.UpdateGif.Location = New System.Drawing.Point(146, 88)
        Me.UpdateGif.Name = "UpdateGif"
        Me.UpdateGif.Size = New System.Drawing.Size(70, 10)
        Me.UpdateGif.TabIndex = 12
        Me.UpdateGif.TabStop = False
        Me.UpdateGif.Visible = False
        '
        'AboutTabControl
        '
        Me.AboutTabControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AboutTabControl.Controls.Add(Me.MySettings)
        Me.AboutTabControl.Controls.Add(Me.Gengxingrizi)
        Me.AboutTabControl.Controls.Add(Me.Unistall)
        Me.AboutTabControl.Controls.Add(Me.Surppot)
        Me.AboutTabControl.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.AboutTabControl.Location = New System.Drawing.Point(9, 123)
        Me.AboutTabControl.Margin = New System.Windows.Forms.Padding(0)
        Me.AboutTabControl.Name = "AboutTabControl"
        Me.AboutTabControl.Padding = New System.Drawing.Point(0, 0)
        Me.AboutTabControl.SelectedIndex = 0
        Me.AboutTabControl.Size = New System.Drawing.Size(386, 458)
        Me.AboutTabControl.TabIndex = 8
        '
        'MySettings
        '
        Me.MySettings.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.MySettings.Controls.Add(Me.ShowClose)
        Me.MySettings.Controls.Add(Me.baseloc)
        Me.MySettings.Controls.Add(Me.Pathtips)
        Me.MySettings.Controls.Add(Me.PictureBox6)
        Me.MySettings.Controls.Add(Me.Label14)
        Me.MySettings.Controls.Add(Me.SaveRemark)
        Me.MySettings.Controls.Add(Me.MaxLabelLength)
        Me.MySettings.Controls.Add(Me.MaxLabLabel)
        Me.MySettings.Controls.Add(Me.DataChange)
        Me.MySettings.Controls.Add(Me.BasePos)
        Me.MySettings.Controls.Add(Me.HideMenu)
        Me.MySettings.Controls.Add(Me.HideExtension)
        Me.MySettings.Controls.Add(Me.MidClose)
        Me.MySettings.Controls.Add(Me.OneHide)
        Me.MySettings.Controls.Add(Me.Hotkeys)
        Me.MySettings.Controls.Add(Me.ShowVersion)
        Me.MySettings.Controls.Add(Me.SaveBak)
        Me.MySettings.Controls.Add(Me.ShortLab)
        Me.MySettings.Controls.Add(Me.SaveOrNotInNewProcess)
        Me.MySettings.Controls.Add(Me.ShowMenuAni)
        Me.MySettings.Controls.Add(Me.IsShowIcon)
        Me.MySettings.Controls.Add(Me.GroupBox1)
        Me.MySettings.Controls.Add(Me.ShowThum)
        Me.MySettings.ForeColor = System.Drawing.Color.Black
        Me.MySettings.Location = New System.Drawing.Point(4, 26)
        Me.MySettings.Name = "MySettings"
        Me.MySettings.Padding = New System.Windows.Forms.Padding(3)
        Me.MySettings.Size = New System.Drawing.Size(378, 428)
        Me.MySettings.TabIndex = 3
        Me.MySettings.Text = "设置"
        '
        'ShowClose
        '
        Me.ShowClose.AutoSize = True
        Me.ShowClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.ShowClose.ForeColor = System.Drawing.Color.Black
        Me.ShowClose.Location = New System.Drawing.Point(19, 398)
        Me.ShowClose.Name = "ShowClose"
        Me.ShowClose.Size = New System.Drawing.Size(123, 21)
        Me.ShowClose.TabIndex = 35
        Me.ShowClose.Text = "总是显示关闭按钮"
        Me.ShowClose.UseVisualStyleBackColor = False
        '
        'baseloc
        '
        Me.baseloc.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.baseloc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.baseloc.FormattingEnabled = True
        Me.baseloc.Items.AddRange(New Object() {"顶部", "底部"})
        Me.baseloc.Location = New System.Drawing.Point(313, 368)
        Me.baseloc.Name = "baseloc"
        Me.baseloc.Size = New System.Drawing.Size(51, 24)
        Me.baseloc.TabIndex = 31
        '
        'Pathtips
        '
        Me.Pathtips.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.Pathtips.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Pathtips.FormattingEnabled = True
        Me.Pathtips.Items.AddRange(New Object() {"提示完整路径", "提示文件名(总是)", "提示文件名(自动)", "不提示"})
        Me.Pathtips.Location = New System.Drawing.Point(232, 287)
        Me.Pathtips.Name = "Pathtips"
        Me.Pathtips.Size = New System.Drawing.Size(132, 24)
        Me.Pathtips.TabIndex = 29
        '
        'PictureBox6
        '
        Me.PictureBox6.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.PictureBox6.Image = My.Resources.curPointer
        Me.PictureBox6.Location = New System.Drawing.Point(217, 290)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(12, 19)
        Me.PictureBox6.TabIndex = 30
        Me.PictureBox6.TabStop = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Enabled = False
        Me.Label14.Location = New System.Drawing.Point(310, 264)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(32, 17)
        Me.Label14.TabIndex = 26
        Me.Label14.Text = "像素"
        '
        'SaveRemark
        '
        Me.SaveRemark.AutoSize = True
        Me.SaveRemark.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.SaveRemark.ForeColor = System.Drawing.Color.Black
        Me.SaveRemark.Location = New System.Drawing.Point(124, 290)
        Me.SaveRemark.Name = "SaveRemark"
        Me.SaveRemark.Size = New System.Drawing.Size(87, 21)
        Me.SaveRemark.TabIndex = 23
        Me.SaveRemark.Text = "保存备注名"
        Me.SaveRemark.UseVisualStyleBackColor = False
        '
        'MaxLabelLength
        '
        Me.MaxLabelLength.Enabled = False
        Me.MaxLabelLength.Location = New System.Drawing.Point(232, 262)
        Me.MaxLabelLength.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.MaxLabelLength.Minimum = New Decimal(New Integer() {120, 0, 0, 0})
        Me.MaxLabelLength.Name = "MaxLabelLength"
        Me.MaxLabelLength.Size = New System.Drawing.Size(72, 23)
        Me.MaxLabelLength.TabIndex = 24
        Me.MaxLabelLength.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.MaxLabelLength.Value = New Decimal(New Integer() {500, 0, 0, 0})
        '
        'MaxLabLabel
        '
        Me.MaxLabLabel.AutoSize = True
        Me.MaxLabLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.MaxLabLabel.Enabled = False
        Me.MaxLabLabel.ForeColor = System.Drawing.Color.Black
        Me.MaxLabLabel.Location = New System.Drawing.Point(124, 263)
        Me.MaxLabLabel.Name = "MaxLabLabel"
        Me.MaxLabLabel.Size = New System.Drawing.Size(99, 21)
        Me.MaxLabLabel.TabIndex = 27
        Me.MaxLabLabel.Text = "最大标签宽度"
        Me.MaxLabLabel.UseVisualStyleBackColor = False
        '
        'DataChange
        '
        Me.DataChange.AutoSize = True
        Me.DataChange.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.DataChange.ForeColor = System.Drawing.Color.Black
        Me.DataChange.Location = New System.Drawing.Point(19, 290)
        Me.DataChange.Name = "DataChange"
        Me.DataChange.Size = New System.Drawing.Size(75, 21)
        Me.DataChange.TabIndex = 21
        Me.DataChange.Text = "文件归类"
        Me.DataChange.UseVisualStyleBackColor = False
        '
        'BasePos
        '
        Me.BasePos.AutoSize = True
        Me.BasePos.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.BasePos.Enabled = False
        Me.BasePos.ForeColor = System.Drawing.Color.Black
        Me.BasePos.Location = New System.Drawing.Point(232, 371)
        Me.BasePos.Name = "BasePos"
        Me.BasePos.Size = New System.Drawing.Size(75, 21)
        Me.BasePos.TabIndex = 20
        Me.BasePos.Text = "经典位置"
        Me.BasePos.UseVisualStyleBackColor = False
        '
        'HideMenu
        '
        Me.HideMenu.AutoSize = True
        Me.HideMenu.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.HideMenu.ForeColor = System.Drawing.Color.Black
        Me.HideMenu.Location = New System.Drawing.Point(124, 344)
        Me.HideMenu.Name = "HideMenu"
        Me.HideMenu.Size = New System.Drawing.Size(75, 21)
        Me.HideMenu.TabIndex = 19
        Me.HideMenu.Text = "极简界面"
        Me.HideMenu.UseVisualStyleBackColor = False
        '
        'HideExtension
        '
        Me.HideExtension.AutoSize = True
        Me.HideExtension.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.HideExtension.ForeColor = System.Drawing.Color.Black
        Me.HideExtension.Location = New System.Drawing.Point(19, 371)
        Me.HideExtension.Name = "HideExtension"
        Me.HideExtension.Size = New System.Drawing.Size(99, 21)
        Me.HideExtension.TabIndex = 18
        Me.HideExtension.Text = "不显示扩展名"
        Me.HideExtension.UseVisualStyleBackColor = False
        '
        'MidClose
        '
        Me.MidClose.AutoSize = True
        Me.MidClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.MidClose.ForeColor = System.Drawing.Color.Black
        Me.MidClose.Location = New System.Drawing.Point(19, 344)
        Me.MidClose.Name = "MidClose"
        Me.MidClose.Size = New System.Drawing.Size(99, 21)
        Me.MidClose.TabIndex = 17
        Me.MidClose.Text = "中键关闭文件"
        Me.MidClose.UseVisualStyleBackColor = False
        '
        'OneHide
        '
        Me.OneHide.AutoSize = True
        Me.OneHide.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.OneHide.Enabled = False
        Me.OneHide.ForeColor = System.Drawing.Color.Black
        Me.OneHide.Location = New System.Drawing.Point(124, 317)
        Me.OneHide.Name = "OneHide"
        Me.OneHide.Size = New System.Drawing.Size(87, 21)
        Me.OneHide.TabIndex = 16
        Me.OneHide.Text = "单文件隐藏"
        Me.OneHide.UseVisualStyleBackColor = False
        '
        'Hotkeys
        '
        Me.Hotkeys.AutoSize = True
        Me.Hotkeys.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.Hotkeys.ForeColor = System.Drawing.Color.Black
        Me.Hotkeys.Location = New System.Drawing.Point(232, 344)
        Me.Hotkeys.Name = "Hotkeys"
        Me.Hotkeys.Size = New System.Drawing.Size(87, 21)
        Me.Hotkeys.TabIndex = 15
        Me.Hotkeys.Text = "使用快捷键"
        Me.Hotkeys.UseVisualStyleBackColor = False
        '
        'ShowVersion
        '
        Me.ShowVersion.AutoSize = True
        Me.ShowVersion.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.ShowVersion.Cursor = System.Windows.Forms.Cursors.Default
        Me.ShowVersion.Enabled = False
        Me.ShowVersion.ForeColor = System.Drawing.Color.Black
        Me.ShowVersion.Location = New System.Drawing.Point(241, 13)
        Me.ShowVersion.Name = "ShowVersion"
        Me.ShowVersion.Size = New System.Drawing.Size(123, 21)
        Me.ShowVersion.TabIndex = 12
        Me.ShowVersion.Text = "显示文件版本信息"
        Me.ShowVersion.UseVisualStyleBackColor = False
        '
        'SaveBak
        '
        Me.SaveBak.AutoSize = True
        Me.SaveBak.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.SaveBak.ForeColor = System.Drawing.Color.Black
        Me.SaveBak.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SaveBak.Location = New System.Drawing.Point(19, 317)
        Me.SaveBak.Name = "SaveBak"
        Me.SaveBak.Size = New System.Drawing.Size(75, 21)
        Me.SaveBak.TabIndex = 11
        Me.SaveBak.Text = "自动备份"
        Me.SaveBak.UseVisualStyleBackColor = False
        '
        'ShortLab
        '
        Me.ShortLab.AutoSize = True
        Me.ShortLab.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.ShortLab.ForeColor = System.Drawing.Color.Black
        Me.ShortLab.Location = New System.Drawing.Point(19, 263)
        Me.ShortLab.Name = "ShortLab"
        Me.ShortLab.Size = New System.Drawing.Size(91, 21)
        Me.ShortLab.TabIndex = 10
        Me.ShortLab.Text = "长标签处理 "
        Me.ShortLab.UseVisualStyleBackColor = False
        '
        'SaveOrNotInNewProcess
        '
        Me.SaveOrNotInNewProcess.AutoSize = True
        Me.SaveOrNotInNewProcess.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.SaveOrNotInNewProcess.ForeColor = System.Drawing.Color.Black
        Me.SaveOrNotInNewProcess.Location = New System.Drawing.Point(232, 317)
        Me.SaveOrNotInNewProcess.Name = "SaveOrNotInNewProcess"
        Me.SaveOrNotInNewProcess.Size = New System.Drawing.Size(135, 21)
        Me.SaveOrNotInNewProcess.TabIndex = 8
        Me.SaveOrNotInNewProcess.Text = "在新进程打开前保存"
        Me.SaveOrNotInNewProcess.UseVisualStyleBackColor = False
        '
        'ShowMenuAni
        '
        Me.ShowMenuAni.AutoSize = True
        Me.ShowMenuAni.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.ShowMenuAni.ForeColor = System.Drawing.Color.Black
        Me.ShowMenuAni.Location = New System.Drawing.Point(124, 371)
        Me.ShowMenuAni.Name = "ShowMenuAni"
        Me.ShowMenuAni.Size = New System.Drawing.Size(75, 21)
        Me.ShowMenuAni.TabIndex = 0
        Me.ShowMenuAni.Text = "菜单动画"
        Me.ShowMenuAni.UseVisualStyleBackColor = False
        '
        'IsShowIcon
        '
        Me.IsShowIcon.AutoSize = True
        Me.IsShowIcon.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.IsShowIcon.ForeColor = System.Drawing.Color.Black
        Me.IsShowIcon.Location = New System.Drawing.Point(112, 13)
        Me.IsShowIcon.Name = "IsShowIcon"
        Me.IsShowIcon.Size = New System.Drawing.Size(123, 21)
        Me.IsShowIcon.TabIndex = 7
        Me.IsShowIcon.Text = "显示文件类型图标"
        Me.IsShowIcon.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.FindTHeme)
        Me.GroupBox1.Controls.Add(Me.CurTheme)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Wtext)
        Me.GroupBox1.Controls.Add(Me.Btext)
        Me.GroupBox1.Controls.Add(Me.Gtext)
        Me.GroupBox1.Controls.Add(Me.Rtext)
        Me.GroupBox1.Controls.Add(Me.WhiteOrBlack)
        Me.GroupBox1.Controls.Add(Me.Theme)
        Me.GroupBox1.Controls.Add(Me.Panel4)
        Me.GroupBox1.Controls.Add(Me.Panel3)
        Me.GroupBox1.Controls.Add(Me.Panel2)
        Me.GroupBox1.Controls.Add(Me.WValue)
        Me.GroupBox1.Controls.Add(Me.BValue)
        Me.GroupBox1.Controls.Add(Me.GValue)
        Me.GroupBox1.Controls.Add(Me.Panel1)
        Me.GroupBox1.Controls.Add(Me.RValue)
        Me.GroupBox1.Fcolor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.GroupBox1.ForeColor = System.Drawing.Color.Black
        Me.GroupBox1.Location = New System.Drawing.Point(13, 36)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(353, 218)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "自定义主题"
        '
        'FindTHeme
        '
        Me.FindTHeme.Location = New System.Drawing.Point(294, 23)
        Me.FindTHeme.Name = "FindTHeme"
        Me.FindTHeme.Size = New System.Drawing.Size(51, 23)
        Me.FindTHeme.TabIndex = 10
        Me.FindTHeme.Text = "查看"
        Me.FindTHeme.UseVisualStyleBackColor = True
        '
        'CurTheme
        '
        Me.CurTheme.BackColor = System.Drawing.Color.White
        Me.CurTheme.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CurTheme.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CurTheme.ForeColor = System.Drawing.Color.Black
        Me.CurTheme.FormattingEnabled = True
        Me.CurTheme.Items.AddRange(New Object() {"预设"})
        Me.CurTheme.Location = New System.Drawing.Point(50, 22)
        Me.CurTheme.Name = "CurTheme"
        Me.CurTheme.Size = New System.Drawing.Size(238, 24)
        Me.CurTheme.TabIndex = 9
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.DarkGreen
        Me.Label8.Location = New System.Drawing.Point(12, 25)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(32, 17)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "主题"
        '
        'Wtext
        '
        Me.Wtext.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Wtext.ForeColor = System.Drawing.Color.Black
        Me.Wtext.Location = New System.Drawing.Point(294, 149)
        Me.Wtext.Name = "Wtext"
        Me.Wtext.Size = New System.Drawing.Size(51, 23)
        Me.Wtext.TabIndex = 6
        Me.Wtext.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'Btext
        '
        Me.Btext.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Btext.ForeColor = System.Drawing.Color.Black
        Me.Btext.Location = New System.Drawing.Point(294, 120)
        Me.Btext.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.Btext.Name = "Btext"
        Me.Btext.Size = New System.Drawing.Size(51, 23)
        Me.Btext.TabIndex = 6
        '
        'Gtext
        '
        Me.Gtext.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gtext.ForeColor = System.Drawing.Color.Black
        Me.Gtext.Location = New System.Drawing.Point(294, 91)
        Me.Gtext.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.Gtext.Name = "Gtext"
        Me.Gtext.Size = New System.Drawing.Size(51, 23)
        Me.Gtext.TabIndex = 5
        '
        'Rtext
        '
        Me.Rtext.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Rtext.ForeColor = System.Drawing.Color.Black
        Me.Rtext.Location = New System.Drawing.Point(294, 61)
        Me.Rtext.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.Rtext.Name = "Rtext"
        Me.Rtext.Size = New System.Drawing.Size(51, 23)
        Me.Rtext.TabIndex = 4
        '
        'WhiteOrBlack
        '
        Me.WhiteOrBlack.AutoSize = True
        Me.WhiteOrBlack.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.WhiteOrBlack.ForeColor = System.Drawing.Color.Black
        Me.WhiteOrBlack.Location = New System.Drawing.Point(272, 185)
        Me.WhiteOrBlack.Name = "WhiteOrBlack"
        Me.WhiteOrBlack.Size = New System.Drawing.Size(75, 21)
        Me.WhiteOrBlack.TabIndex = 7
        Me.WhiteOrBlack.Text = "白色标题"
        Me.WhiteOrBlack.UseVisualStyleBackColor = False
        '
        'Theme
        '
        Me.Theme.BackgroundImage = My.Resources.M
        Me.Theme.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Theme.Controls.Add(Me.Label6)
        Me.Theme.Location = New System.Drawing.Point(15, 183)
        Me.Theme.Name = "Theme"
        Me.Theme.Size = New System.Drawing.Size(251, 22)
        Me.Theme.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(0, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(251, 22)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "标题"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.White
        Me.Panel4.Location = New System.Drawing.Point(15, 152)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(15, 15)
        Me.Panel4.TabIndex = 1
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Blue
        Me.Panel3.Location = New System.Drawing.Point(15, 123)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(15, 15)
        Me.Panel3.TabIndex = 1
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Green
        Me.Panel2.Location = New System.Drawing.Point(15, 94)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(15, 15)
        Me.Panel2.TabIndex = 1
        '
        'WValue
        '
        Me.WValue.AutoSize = False
        Me.WValue.Location = New System.Drawing.Point(50, 149)
        Me.WValue.Maximum = 100
        Me.WValue.Name = "WValue"
        Me.WValue.Size = New System.Drawing.Size(238, 23)
        Me.WValue.TabIndex = 0
        Me.WValue.TickStyle = System.Windows.Forms.TickStyle.None
        Me.WValue.Value = 50
        '
        'BValue
        '
        Me.BValue.AutoSize = False
        Me.BValue.Location = New System.Drawing.Point(50, 120)
        Me.BValue.Maximum = 100
        Me.BValue.Minimum = -100
        Me.BValue.Name = "BValue"
        Me.BValue.Size = New System.Drawing.Size(238, 23)
        Me.BValue.TabIndex = 0
        Me.BValue.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'GValue
        '
        Me.GValue.AutoSize = False
        Me.GValue.Location = New System.Drawing.Point(50, 91)
        Me.GValue.Maximum = 100
        Me.GValue.Minimum = -100
        Me.GValue.Name = "GValue"
        Me.GValue.Size = New System.Drawing.Size(238, 23)
        Me.GValue.TabIndex = 0
        Me.GValue.TickFrequency = 10
        Me.GValue.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Red
        Me.Panel1.Location = New System.Drawing.Point(15, 65)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(15, 15)
        Me.Panel1.TabIndex = 1
        '
        'RValue
        '
        Me.RValue.AutoSize = False
        Me.RValue.Location = New System.Drawing.Point(50, 61)
        Me.RValue.Maximum = 100
        Me.RValue.Minimum = -100
        Me.RValue.Name = "RValue"
        Me.RValue.Size = New System.Drawing.Size(238, 24)
        Me.RValue.TabIndex = 0
        Me.RValue.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'ShowThum
        '
        Me.ShowThum.AutoSize = True
        Me.ShowThum.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.ShowThum.ForeColor = System.Drawing.Color.Black
        Me.ShowThum.Location = New System.Drawing.Point(19, 13)
        Me.ShowThum.Name = "ShowThum"
        Me.ShowThum.Size = New System.Drawing.Size(87, 21)
        Me.ShowThum.TabIndex = 5
        Me.ShowThum.Text = "显示缩略图"
        Me.ShowThum.UseVisualStyleBackColor = False
        '
        'Gengxingrizi
        '
        Me.Gengxingrizi.Controls.Add(Me.Changelog)
        Me.Gengxingrizi.Location = New System.Drawing.Point(4, 26)
        Me.Gengxingrizi.Name = "Gengxingrizi"
        Me.Gengxingrizi.Size = New System.Drawing.Size(378, 428)
        Me.Gengxingrizi.TabIndex = 0
        Me.Gengxingrizi.Text = "更新日志"
        Me.Gengxingrizi.UseVisualStyleBackColor = True
        '
        'Changelog
        '
        Me.Changelog.BackColor = System.Drawing.Color.White
        Me.Changelog.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Changelog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Changelog.Location = New System.Drawing.Point(0, 0)
        Me.Changelog.Margin = New System.Windows.Forms.Padding(0)
        Me.Changelog.Name = "Changelog"
        Me.Changelog.ReadOnly = True
        Me.Changelog.Size = New System.Drawing.Size(378, 428)
        Me.Changelog.TabIndex = 3
        Me.Changelog.Text = ""
        '
        'Unistall
        '
        Me.Unistall.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.Unistall.Controls.Add(Me.CeGroupBox3)
        Me.Unistall.Controls.Add(Me.CeGroupBox2)
        Me.Unistall.Controls.Add(Me.CeGroupBox1)
        Me.Unistall.Location = New System.Drawing.Point(4, 26)
        Me.Unistall.Margin = New System.Windows.Forms.Padding(0)
        Me.Unistall.Name = "Unistall"
        Me.Unistall.Size = New System.Drawing.Size(378, 428)
        Me.Unistall.TabIndex = 1
        Me.Unistall.Text = "高级功能"
        '
        'CeGroupBox3
        '
        Me.CeGroupBox3.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.CeGroupBox3.Controls.Add(Me.Label13)
        Me.CeGroupBox3.Controls.Add(Me.ADD)
        Me.CeGroupBox3.Controls.Add(Me.SweeperPanel)
        Me.CeGroupBox3.Controls.Add(Me.Label10)
        Me.CeGroupBox3.Controls.Add(Me.ASHandle)
        Me.CeGroupBox3.Controls.Add(Me.PictureBox2)
        Me.CeGroupBox3.Controls.Add(Me.Label12)
        Me.CeGroupBox3.Controls.Add(Me.Label4)
        Me.CeGroupBox3.Fcolor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.CeGroupBox3.Location = New System.Drawing.Point(10, 3)
        Me.CeGroupBox3.Name = "CeGroupBox3"
        Me.CeGroupBox3.Size = New System.Drawing.Size(358, 293)
        Me.CeGroupBox3.TabIndex = 10
        Me.CeGroupBox3.TabStop = False
        Me.CeGroupBox3.Text = "AutoSweeper"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Gray
        Me.Label13.Location = New System.Drawing.Point(10, 224)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(299, 34)
        Me.Label13.TabIndex = 12
        Me.Label13.Text = "添加文件，支持 * ？ 通配符，@me 代表所打开文件名" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "例如：acad*.lsp ; @me.bak"
        '
        'ADD
        '
        Me.ADD.BackColor = System.Drawing.Color.White
        Me.ADD.BorderColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.ADD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ADD.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.ADD.ForeColor = System.Drawing.Color.Black
        Me.ADD.Location = New System.Drawing.Point(13, 198)
        Me.ADD.Name = "ADD"
        Me.ADD.ShortcutsEnabled = False
        Me.ADD.Size = New System.Drawing.Size(101, 23)
        Me.ADD.TabIndex = 8
        '
        'SweeperPanel
        '
        Me.SweeperPanel.BackColor = System.Drawing.Color.White
        Me.SweeperPanel.ForeColor = System.Drawing.Color.Black
        Me.SweeperPanel.Location = New System.Drawing.Point(13, 73)
        Me.SweeperPanel.Name = "SweeperPanel"
        Me.SweeperPanel.OutColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.SweeperPanel.Padding = New System.Windows.Forms.Padding(1)
        Me.SweeperPanel.Size = New System.Drawing.Size(329, 119)
        Me.SweeperPanel.TabIndex = 7
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(11, 266)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 17)
        Me.Label10.TabIndex = 6
        Me.Label10.Text = "处理方式"
        '
        'ASHandle
        '
        Me.ASHandle.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ASHandle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ASHandle.ForeColor = System.Drawing.Color.Black
        Me.ASHandle.FormattingEnabled = True
        Me.ASHandle.Items.AddRange(New Object() {"直接清除（推荐）", "删除到回收站", "更改后缀为""！"""})
        Me.ASHandle.Location = New System.Drawing.Point(73, 263)
        Me.ASHandle.Name = "ASHandle"
        Me.ASHandle.Size = New System.Drawing.Size(273, 24)
        Me.ASHandle.TabIndex = 5
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.AutoSweeper
        Me.PictureBox2.Location = New System.Drawing.Point(5, 0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(109, 22)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox2.TabIndex = 3
        Me.PictureBox2.TabStop = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(10, 49)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(104, 17)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "指定要处理的文件"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 27)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(332, 17)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "打开文件时，程序会首先自动处理文件目录中存在的以下文件" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'CeGroupBox2
        '
        Me.CeGroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CeGroupBox2.Controls.Add(Me.ReIniApp)
        Me.CeGroupBox2.Fcolor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.CeGroupBox2.ForeColor = System.Drawing.Color.Black
        Me.CeGroupBox2.Location = New System.Drawing.Point(212, 332)
        Me.CeGroupBox2.Name = "CeGroupBox2"
        Me.CeGroupBox2.Size = New System.Drawing.Size(156, 76)
        Me.CeGroupBox2.TabIndex = 9
        Me.CeGroupBox2.TabStop = False
        Me.CeGroupBox2.Text = "初始化"
        '
        'ReIniApp
        '
        Me.ReIniApp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ReIniApp.Location = New System.Drawing.Point(22, 23)
        Me.ReIniApp.Name = "ReIniApp"
        Me.ReIniApp.Size = New System.Drawing.Size(118, 23)
        Me.ReIniApp.TabIndex = 7
        Me.ReIniApp.Text = "重新初始化"
        Me.ReIniApp.UseVisualStyleBackColor = True
        '
        'CeGroupBox1
        '
        Me.CeGroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CeGroupBox1.Controls.Add(Me.UnistallMe)
        Me.CeGroupBox1.Controls.Add(Me.holduserconfig)
        Me.CeGroupBox1.Fcolor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.CeGroupBox1.ForeColor = System.Drawing.Color.Black
        Me.CeGroupBox1.Location = New System.Drawing.Point(10, 332)
        Me.CeGroupBox1.Name = "CeGroupBox1"
        Me.CeGroupBox1.Size = New System.Drawing.Size(196, 76)
        Me.CeGroupBox1.TabIndex = 8
        Me.CeGroupBox1.TabStop = False
        Me.CeGroupBox1.Text = "卸载"
        '
        'UnistallMe
        '
        Me.UnistallMe.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UnistallMe.Location = New System.Drawing.Point(24, 23)
        Me.UnistallMe.Name = "UnistallMe"
        Me.UnistallMe.Size = New System.Drawing.Size(148, 23)
        Me.UnistallMe.TabIndex = 4
        Me.UnistallMe.Text = "卸载"
        Me.UnistallMe.UseVisualStyleBackColor = True
        '
        'holduserconfig
        '
        Me.holduserconfig.AutoSize = True
        Me.holduserconfig.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.holduserconfig.ForeColor = System.Drawing.Color.Black
        Me.holduserconfig.Location = New System.Drawing.Point(73, 49)
        Me.holduserconfig.Name = "holduserconfig"
        Me.holduserconfig.Size = New System.Drawing.Size(99, 21)
        Me.holduserconfig.TabIndex = 6
        Me.holduserconfig.Text = "保留用户配置"
        Me.holduserconfig.UseVisualStyleBackColor = False
        '
        'Surppot
        '
        Me.Surppot.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.Surppot.Controls.Add(Me.Label16)
        Me.Surppot.Controls.Add(Me.Label15)
        Me.Surppot.Controls.Add(Me.LinkLabel2)
        Me.Surppot.Controls.Add(Me.PictureBox4)
        Me.Surppot.Controls.Add(Me.PictureBox3)
        Me.Surppot.Controls.Add(Me.Label11)
        Me.Surppot.Controls.Add(Me.EmailMe)
        Me.Surppot.Controls.Add(Me.QQme)
        Me.Surppot.Controls.Add(Me.Label5)
        Me.Surppot.Controls.Add(Me.Label9)
        Me.Surppot.Controls.Add(Me.Label7)
        Me.Surppot.Location = New System.Drawing.Point(4, 26)
        Me.Surppot.Name = "Surppot"
        Me.Surppot.Padding = New System.Windows.Forms.Padding(3)
        Me.Surppot.Size = New System.Drawing.Size(378, 428)
        Me.Surppot.TabIndex = 2
        Me.Surppot.Text = "支持与关注"
        '
        'Label16
        '
        Me.Label16.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label16.AutoSize = True
        Me.Label16.ForeColor = System.Drawing.Color.Gray
        Me.Label16.Location = New System.Drawing.Point(210, 281)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(132, 136)
        Me.Label16.TabIndex = 14
        Me.Label16.Text = "Alex" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Blue sky" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "赵一" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "钱二" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "孙三" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "李四" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "周五" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "和 没有被提及的一些人"
        '
        'Label15
        '
        Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Gray
        Me.Label15.Location = New System.Drawing.Point(210, 261)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(56, 17)
        Me.Label15.TabIndex = 13
        Me.Label15.Text = "特别感谢"
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Image = My.Resources.QQqunlogo
        Me.LinkLabel2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel2.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.LinkLabel2.LinkColor = System.Drawing.Color.Black
        Me.LinkLabel2.Location = New System.Drawing.Point(106, 102)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Padding = New System.Windows.Forms.Padding(32, 0, 0, 0)
        Me.LinkLabel2.Size = New System.Drawing.Size(103, 17)
        Me.LinkLabel2.TabIndex = 12
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "100000002"
        Me.LinkLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox4
        '
        Me.PictureBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox4.Image = My.Resources.Alipay
        Me.PictureBox4.Location = New System.Drawing.Point(12, 254)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(68, 22)
        Me.PictureBox4.TabIndex = 11
        Me.PictureBox4.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox3.Image = My.Resources.AlipayCode
        Me.PictureBox3.Location = New System.Drawing.Point(12, 281)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(150, 141)
        Me.PictureBox3.TabIndex = 10
        Me.PictureBox3.TabStop = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(9, 161)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(59, 17)
        Me.Label11.TabIndex = 9
        Me.Label11.Text = "江南·青川"
        '
        'EmailMe
        '
        Me.EmailMe.AutoSize = True
        Me.EmailMe.ForeColor = System.Drawing.Color.Black
        Me.EmailMe.Image = My.Resources.EmailLogo
        Me.EmailMe.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.EmailMe.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.EmailMe.LinkColor = System.Drawing.Color.Black
        Me.EmailMe.Location = New System.Drawing.Point(9, 130)
        Me.EmailMe.Name = "EmailMe"
        Me.EmailMe.Padding = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.EmailMe.Size = New System.Drawing.Size(151, 17)
        Me.EmailMe.TabIndex = 8
        Me.EmailMe.TabStop = True
        Me.EmailMe.Text = "duotab@mivevo.example"
        Me.EmailMe.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'QQme
        '
        Me.QQme.AutoSize = True
        Me.QQme.ForeColor = System.Drawing.Color.Black
        Me.QQme.Image = My.Resources.QQlogo
        Me.QQme.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.QQme.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.QQme.LinkColor = System.Drawing.Color.Black
        Me.QQme.Location = New System.Drawing.Point(9, 102)
        Me.QQme.Name = "QQme"
        Me.QQme.Padding = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.QQme.Size = New System.Drawing.Size(91, 17)
        Me.QQme.TabIndex = 7
        Me.QQme.TabStop = True
        Me.QQme.Text = "100000001"
        Me.QQme.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(9, 21)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(336, 66)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "阿明工作室 MiveVo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "如果你有任何疑问、建议，请用以下方式联系我们获得支持：" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(86, 261)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 17)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "扫码捐赠"
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(9, 234)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(176, 17)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "您的支持是我们继续更新的动力"
        '
        'AboutTab
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(404, 602)
        Me.Controls.Add(Me.PictureBox5)
        Me.Controls.Add(Me.Updateinfo)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.UpdateGif)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.AboutTabControl)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AboutTab"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "关于 DuoTab"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UpdateGif, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AboutTabControl.ResumeLayout(False)
        Me.MySettings.ResumeLayout(False)
        Me.MySettings.PerformLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MaxLabelLength, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.Wtext, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Btext, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Gtext, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Rtext, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Theme.ResumeLayout(False)
        CType(Me.WValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RValue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Gengxingrizi.ResumeLayout(False)
        Me.Unistall.ResumeLayout(False)
        Me.CeGroupBox3.ResumeLayout(False)
        Me.CeGroupBox3.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CeGroupBox2.ResumeLayout(False)
        Me.CeGroupBox1.ResumeLayout(False)
        Me.CeGroupBox1.PerformLayout()
        Me.Surppot.ResumeLayout(False)
        Me.Surppot.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Changelog As System.Windows.Forms.RichTextBox
    Friend WithEvents UnistallMe As AutoCAD_DuoTab.CeButton
    Friend WithEvents Gengxingrizi As System.Windows.Forms.TabPage
    Friend WithEvents Unistall As System.Windows.Forms.TabPage
    Friend WithEvents Surppot As System.Windows.Forms.TabPage
    Friend WithEvents MySettings As System.Windows.Forms.TabPage
    Friend WithEvents ShowThum As AutoCAD_DuoTab.CeCheckBox
    Friend WithEvents GroupBox1 As AutoCAD_DuoTab.CeGroupBox
    Friend WithEvents Theme As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents BValue As AutoCAD_DuoTab.CeTrackBar
    Friend WithEvents GValue As AutoCAD_DuoTab.CeTrackBar
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents RValue As AutoCAD_DuoTab.CeTrackBar
    Friend WithEvents Btext As AutoCAD_DuoTab.CeNumericUpDown
    Friend WithEvents Gtext As AutoCAD_DuoTab.CeNumericUpDown
    Friend WithEvents Rtext As AutoCAD_DuoTab.CeNumericUpDown
    Friend WithEvents Wtext As AutoCAD_DuoTab.CeNumericUpDown
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents WValue As AutoCAD_DuoTab.CeTrackBar
    Friend WithEvents IsShowIcon As AutoCAD_DuoTab.CeCheckBox
    Friend WithEvents WhiteOrBlack As AutoCAD_DuoTab.CeCheckBox
    Friend WithEvents AboutTabControl As AutoCAD_DuoTab.CeTabControl
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ShowMenuAni As AutoCAD_DuoTab.CeCheckBox
    Friend WithEvents SaveOrNotInNewProcess As AutoCAD_DuoTab.CeCheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CurTheme As AutoCAD_DuoTab.CeComboBox
    Friend WithEvents FindTHeme As AutoCAD_DuoTab.CeButton
    Friend WithEvents ShortLab As AutoCAD_DuoTab.CeCheckBox
    Friend WithEvents SaveBak As AutoCAD_DuoTab.CeCheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents EmailMe As System.Windows.Forms.LinkLabel
    Friend WithEvents QQme As System.Windows.Forms.LinkLabel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents holduserconfig As AutoCAD_DuoTab.CeCheckBox
    Friend WithEvents ShowVersion As AutoCAD_DuoTab.CeCheckBox
    Friend WithEvents Updateinfo As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Hotkeys As CeCheckBox
    Friend WithEvents OneHide As CeCheckBox
    Friend WithEvents ReIniApp As CeButton
    Friend WithEvents MidClose As CeCheckBox
    Friend WithEvents HideMenu As CeCheckBox
    Friend WithEvents HideExtension As CeCheckBox
    Friend WithEvents CeGroupBox3 As CeGroupBox
    Friend WithEvents CeGroupBox2 As CeGroupBox
    Friend WithEvents CeGroupBox1 As CeGroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ASHandle As AutoCAD_DuoTab.CeComboBox
    Friend WithEvents SweeperPanel As AutoCAD_DuoTab.CePanel
    Friend WithEvents ADD As AutoCAD_DuoTab.ASTextbox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents BasePos As CeCheckBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents DataChange As CeCheckBox
    Friend WithEvents SaveRemark As CeCheckBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents UpdateGif As System.Windows.Forms.PictureBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents MaxLabelLength As CeNumericUpDown
    Friend WithEvents MaxLabLabel As CeCheckBox
    Friend WithEvents Pathtips As CeComboBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents baseloc As CeComboBox
    Friend WithEvents ShowClose As CeCheckBox
End Class
