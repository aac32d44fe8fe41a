<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MouseMenuSettting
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
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PastList = New AutoCAD_DuoTab.CeButton()
        Me.CopyIt = New AutoCAD_DuoTab.CeButton()
        Me.CMDtoAdd = New AutoCAD_DuoTab.CeTextbox()
        Me.RemoveCMD = New AutoCAD_DuoTab.CeButton()
        Me.AddCMD = New AutoCAD_DuoTab.CeButton()
        Me.Up1 = New AutoCAD_DuoTab.CeButton()
        Me.Down1 = New AutoCAD_DuoTab.CeButton()
        Me.AddEntity = New AutoCAD_DuoTab.CeButton()
        Me.RemoveEntity = New AutoCAD_DuoTab.CeButton()
        Me.PickEntity = New AutoCAD_DuoTab.CeButton()
        Me.FindIcon = New System.Windows.Forms.OpenFileDialog()
        Me.BBox = New AutoCAD_DuoTab.CeGroupBox()
        Me.Offset = New AutoCAD_DuoTab.CeNumericUpDown()
        Me.Op = New AutoCAD_DuoTab.CeTrackBar()
        Me.pos1 = New AutoCAD_DuoTab.CeRadioButton()
        Me.CommonCMDPos = New AutoCAD_DuoTab.CeComboBox()
        Me.pos3 = New AutoCAD_DuoTab.CeRadioButton()
        Me.Pos2 = New AutoCAD_DuoTab.CeRadioButton()
        Me.RowCount = New AutoCAD_DuoTab.CeComboBox()
        Me.pos4 = New AutoCAD_DuoTab.CeRadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.UseIt = New AutoCAD_DuoTab.CeCheckBox()
        Me.Cancell = New AutoCAD_DuoTab.CeButton()
        Me.Confirm = New AutoCAD_DuoTab.CeButton()
        Me.ABox = New AutoCAD_DuoTab.CeGroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.CePanel4 = New AutoCAD_DuoTab.CePanel()
        Me.CmdList = New AutoCAD_DuoTab.CeListBox()
        Me.CePanel3 = New AutoCAD_DuoTab.CePanel()
        Me.EntityList = New AutoCAD_DuoTab.CeListBox()
        Me.CePanel2 = New AutoCAD_DuoTab.CePanel()
        Me.SySEntityList = New AutoCAD_DuoTab.CeListBox()
        Me.CePanel1 = New AutoCAD_DuoTab.CePanel()
        Me.CMDName = New AutoCAD_DuoTab.CeTextbox()
        Me.InfoMSG = New AutoCAD_DuoTab.CeTextbox()
        Me.CeButton1 = New AutoCAD_DuoTab.CeButton()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.FastLost = New AutoCAD_DuoTab.CeCheckBox()
        Me.BBox.SuspendLayout()
        CType(Me.Offset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Op, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ABox.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.CePanel4.SuspendLayout()
        Me.CePanel3.SuspendLayout()
        Me.CePanel2.SuspendLayout()
        Me.CePanel1.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "提示"
        '
        'PastList
        '
        Me.PastList.Enabled = False
        Me.PastList.Image = My.Resources.Resources.Paste
        Me.PastList.Location = New System.Drawing.Point(187, 90)
        Me.PastList.Name = "PastList"
        Me.PastList.Size = New System.Drawing.Size(24, 24)
        Me.PastList.TabIndex = 16
        Me.ToolTip1.SetToolTip(Me.PastList, "将复制的列表追加到当前列表")
        Me.PastList.UseVisualStyleBackColor = True
        '
        'CopyIt
        '
        Me.CopyIt.Image = My.Resources.Resources.Copy
        Me.CopyIt.Location = New System.Drawing.Point(187, 60)
        Me.CopyIt.Name = "CopyIt"
        Me.CopyIt.Size = New System.Drawing.Size(24, 24)
        Me.CopyIt.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.CopyIt, "复制当前列表")
        Me.CopyIt.UseVisualStyleBackColor = True
        '
        'CMDtoAdd
        '
        Me.CMDtoAdd.BorderColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.CMDtoAdd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CMDtoAdd.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMDtoAdd.ForeColor = System.Drawing.Color.Black
        Me.CMDtoAdd.Location = New System.Drawing.Point(0, 229)
        Me.CMDtoAdd.Name = "CMDtoAdd"
        Me.CMDtoAdd.Size = New System.Drawing.Size(180, 23)
        Me.CMDtoAdd.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.CMDtoAdd, "在这里输入命令添加")
        '
        'RemoveCMD
        '
        Me.RemoveCMD.Image = My.Resources.Resources.Removes
        Me.RemoveCMD.Location = New System.Drawing.Point(187, 197)
        Me.RemoveCMD.Name = "RemoveCMD"
        Me.RemoveCMD.Size = New System.Drawing.Size(24, 24)
        Me.RemoveCMD.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.RemoveCMD, "移除命令")
        Me.RemoveCMD.UseVisualStyleBackColor = True
        '
        'AddCMD
        '
        Me.AddCMD.Image = My.Resources.Resources.AddCmd
        Me.AddCMD.Location = New System.Drawing.Point(187, 228)
        Me.AddCMD.Name = "AddCMD"
        Me.AddCMD.Size = New System.Drawing.Size(24, 24)
        Me.AddCMD.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.AddCMD, "添加命令")
        Me.AddCMD.UseVisualStyleBackColor = True
        '
        'Up1
        '
        Me.Up1.Image = My.Resources.Resources.up1
        Me.Up1.Location = New System.Drawing.Point(187, 0)
        Me.Up1.Name = "Up1"
        Me.Up1.Size = New System.Drawing.Size(24, 24)
        Me.Up1.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.Up1, "上移一位")
        Me.Up1.UseVisualStyleBackColor = True
        '
        'Down1
        '
        Me.Down1.Image = My.Resources.Resources.Down1
        Me.Down1.Location = New System.Drawing.Point(187, 30)
        Me.Down1.Name = "Down1"
        Me.Down1.Size = New System.Drawing.Size(24, 24)
        Me.Down1.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.Down1, "下移一位")
        Me.Down1.UseVisualStyleBackColor = True
        '
        'AddEntity
        '
        Me.AddEntity.Image = My.Resources.Resources.AddCmd
        Me.AddEntity.Location = New System.Drawing.Point(206, 262)
        Me.AddEntity.Name = "AddEntity"
        Me.AddEntity.Size = New System.Drawing.Size(24, 24)
        Me.AddEntity.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.AddEntity, "增加新的对象定义")
        Me.AddEntity.UseVisualStyleBackColor = True
        '
        'RemoveEntity
        '
        Me.RemoveEntity.Image = My.Resources.Resources.Removes
        Me.RemoveEntity.Location = New System.Drawing.Point(206, 201)
        Me.RemoveEntity.Name = "RemoveEntity"
        Me.RemoveEntity.Size = New System.Drawing.Size(24, 24)
        Me.RemoveEntity.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.RemoveEntity, "移除对象")
        Me.RemoveEntity.UseVisualStyleBackColor = True
        '
        'PickEntity
        '
        Me.PickEntity.Image = My.Resources.Resources.Pick
        Me.PickEntity.Location = New System.Drawing.Point(206, 231)
        Me.PickEntity.Name = "PickEntity"
        Me.PickEntity.Size = New System.Drawing.Size(24, 24)
        Me.PickEntity.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.PickEntity, "修改该项的图元对象")
        Me.PickEntity.UseVisualStyleBackColor = True
        '
        'FindIcon
        '
        Me.FindIcon.Filter = "图形文件|*.png;*.gif;*.bmp;*.jpg"
        Me.FindIcon.Title = "选择图形文件（建议16*16尺寸）"
        '
        'BBox
        '
        Me.BBox.Controls.Add(Me.FastLost)
        Me.BBox.Controls.Add(Me.Offset)
        Me.BBox.Controls.Add(Me.Op)
        Me.BBox.Controls.Add(Me.pos1)
        Me.BBox.Controls.Add(Me.CommonCMDPos)
        Me.BBox.Controls.Add(Me.pos3)
        Me.BBox.Controls.Add(Me.Pos2)
        Me.BBox.Controls.Add(Me.RowCount)
        Me.BBox.Controls.Add(Me.pos4)
        Me.BBox.Controls.Add(Me.Label3)
        Me.BBox.Controls.Add(Me.PictureBox2)
        Me.BBox.Controls.Add(Me.PictureBox1)
        Me.BBox.Controls.Add(Me.Label4)
        Me.BBox.Controls.Add(Me.Label9)
        Me.BBox.Controls.Add(Me.Label13)
        Me.BBox.Controls.Add(Me.Label12)
        Me.BBox.Controls.Add(Me.Label7)
        Me.BBox.Controls.Add(Me.Label5)
        Me.BBox.Fcolor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.BBox.Location = New System.Drawing.Point(13, 329)
        Me.BBox.Name = "BBox"
        Me.BBox.Size = New System.Drawing.Size(665, 159)
        Me.BBox.TabIndex = 11
        Me.BBox.TabStop = False
        Me.BBox.Text = "选项"
        '
        'Offset
        '
        Me.Offset.Location = New System.Drawing.Point(510, 119)
        Me.Offset.Name = "Offset"
        Me.Offset.Size = New System.Drawing.Size(100, 23)
        Me.Offset.TabIndex = 13
        Me.Offset.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'Op
        '
        Me.Op.AutoSize = False
        Me.Op.Location = New System.Drawing.Point(323, 119)
        Me.Op.Maximum = 100
        Me.Op.Minimum = 10
        Me.Op.Name = "Op"
        Me.Op.Size = New System.Drawing.Size(137, 24)
        Me.Op.SmallChange = 10
        Me.Op.TabIndex = 12
        Me.Op.Value = 80
        '
        'pos1
        '
        Me.pos1.BackColor = System.Drawing.SystemColors.Control
        Me.pos1.Checked = False
        Me.pos1.ForeColor = System.Drawing.Color.Black
        Me.pos1.Location = New System.Drawing.Point(22, 53)
        Me.pos1.Name = "pos1"
        Me.pos1.Size = New System.Drawing.Size(51, 23)
        Me.pos1.TabIndex = 7
        Me.pos1.Text = "左上"
        Me.pos1.UseVisualStyleBackColor = False
        '
        'CommonCMDPos
        '
        Me.CommonCMDPos.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CommonCMDPos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CommonCMDPos.FormattingEnabled = True
        Me.CommonCMDPos.Items.AddRange(New Object() {"位于定义命令之前", "位于定义命令之后", "不叠加"})
        Me.CommonCMDPos.Location = New System.Drawing.Point(482, 51)
        Me.CommonCMDPos.Name = "CommonCMDPos"
        Me.CommonCMDPos.Size = New System.Drawing.Size(165, 24)
        Me.CommonCMDPos.TabIndex = 10
        '
        'pos3
        '
        Me.pos3.BackColor = System.Drawing.SystemColors.Control
        Me.pos3.Checked = False
        Me.pos3.ForeColor = System.Drawing.Color.Black
        Me.pos3.Location = New System.Drawing.Point(22, 120)
        Me.pos3.Name = "pos3"
        Me.pos3.Size = New System.Drawing.Size(51, 23)
        Me.pos3.TabIndex = 7
        Me.pos3.Text = "左下"
        Me.pos3.UseVisualStyleBackColor = False
        '
        'Pos2
        '
        Me.Pos2.BackColor = System.Drawing.SystemColors.Control
        Me.Pos2.Checked = True
        Me.Pos2.ForeColor = System.Drawing.Color.Black
        Me.Pos2.Location = New System.Drawing.Point(112, 53)
        Me.Pos2.Name = "Pos2"
        Me.Pos2.Size = New System.Drawing.Size(51, 23)
        Me.Pos2.TabIndex = 7
        Me.Pos2.Text = "右上"
        Me.Pos2.UseVisualStyleBackColor = False
        '
        'RowCount
        '
        Me.RowCount.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.RowCount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RowCount.FormattingEnabled = True
        Me.RowCount.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20"})
        Me.RowCount.Location = New System.Drawing.Point(289, 51)
        Me.RowCount.Name = "RowCount"
        Me.RowCount.Size = New System.Drawing.Size(146, 24)
        Me.RowCount.TabIndex = 10
        '
        'pos4
        '
        Me.pos4.BackColor = System.Drawing.SystemColors.Control
        Me.pos4.Checked = False
        Me.pos4.ForeColor = System.Drawing.Color.Black
        Me.pos4.Location = New System.Drawing.Point(112, 120)
        Me.pos4.Name = "pos4"
        Me.pos4.Size = New System.Drawing.Size(51, 23)
        Me.pos4.TabIndex = 7
        Me.pos4.Text = "右下"
        Me.pos4.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(17, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 17)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "菜单位置"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.Layout
        Me.PictureBox2.Location = New System.Drawing.Point(217, 50)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(64, 26)
        Me.PictureBox2.TabIndex = 9
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.Barket
        Me.PictureBox1.Location = New System.Drawing.Point(48, 53)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(90, 90)
        Me.PictureBox1.TabIndex = 8
        Me.PictureBox1.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(214, 30)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(164, 17)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "排列样式（每行最大命令数）"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(276, 123)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(41, 17)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "(80%)"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(615, 123)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(32, 17)
        Me.Label13.TabIndex = 6
        Me.Label13.Text = "像素"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(507, 99)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(56, 17)
        Me.Label12.TabIndex = 6
        Me.Label12.Text = "菜单偏移"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(214, 123)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 17)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "不透明度"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(479, 30)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(104, 17)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "公共命令叠加位置"
        '
        'UseIt
        '
        Me.UseIt.AutoSize = True
        Me.UseIt.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.UseIt.ForeColor = System.Drawing.Color.Black
        Me.UseIt.Location = New System.Drawing.Point(19, 13)
        Me.UseIt.Name = "UseIt"
        Me.UseIt.Size = New System.Drawing.Size(276, 21)
        Me.UseIt.TabIndex = 0
        Me.UseIt.Text = "启用浮动菜单（启用快捷键后使用Alt+~切换）"
        Me.UseIt.UseVisualStyleBackColor = False
        '
        'Cancell
        '
        Me.Cancell.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancell.Location = New System.Drawing.Point(522, 499)
        Me.Cancell.Name = "Cancell"
        Me.Cancell.Size = New System.Drawing.Size(75, 23)
        Me.Cancell.TabIndex = 2
        Me.Cancell.Text = "取消"
        Me.Cancell.UseVisualStyleBackColor = True
        '
        'Confirm
        '
        Me.Confirm.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Confirm.Location = New System.Drawing.Point(603, 499)
        Me.Confirm.Name = "Confirm"
        Me.Confirm.Size = New System.Drawing.Size(75, 23)
        Me.Confirm.TabIndex = 1
        Me.Confirm.Text = "确定"
        Me.Confirm.UseVisualStyleBackColor = True
        '
        'ABox
        '
        Me.ABox.Controls.Add(Me.Panel1)
        Me.ABox.Controls.Add(Me.CePanel3)
        Me.ABox.Controls.Add(Me.CePanel2)
        Me.ABox.Controls.Add(Me.CePanel1)
        Me.ABox.Controls.Add(Me.AddEntity)
        Me.ABox.Controls.Add(Me.RemoveEntity)
        Me.ABox.Controls.Add(Me.PickEntity)
        Me.ABox.Controls.Add(Me.Label6)
        Me.ABox.Controls.Add(Me.Label2)
        Me.ABox.Controls.Add(Me.Label10)
        Me.ABox.Controls.Add(Me.Label1)
        Me.ABox.Enabled = False
        Me.ABox.Fcolor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.ABox.Location = New System.Drawing.Point(12, 20)
        Me.ABox.Name = "ABox"
        Me.ABox.Size = New System.Drawing.Size(665, 303)
        Me.ABox.TabIndex = 0
        Me.ABox.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.PastList)
        Me.Panel1.Controls.Add(Me.CopyIt)
        Me.Panel1.Controls.Add(Me.CePanel4)
        Me.Panel1.Controls.Add(Me.CMDtoAdd)
        Me.Panel1.Controls.Add(Me.RemoveCMD)
        Me.Panel1.Controls.Add(Me.AddCMD)
        Me.Panel1.Controls.Add(Me.Up1)
        Me.Panel1.Controls.Add(Me.Down1)
        Me.Panel1.Enabled = False
        Me.Panel1.Location = New System.Drawing.Point(242, 34)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(211, 252)
        Me.Panel1.TabIndex = 15
        '
        'CePanel4
        '
        Me.CePanel4.Controls.Add(Me.CmdList)
        Me.CePanel4.Location = New System.Drawing.Point(0, 0)
        Me.CePanel4.Name = "CePanel4"
        Me.CePanel4.OutColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.CePanel4.Padding = New System.Windows.Forms.Padding(1)
        Me.CePanel4.Size = New System.Drawing.Size(180, 221)
        Me.CePanel4.TabIndex = 14
        '
        'CmdList
        '
        Me.CmdList.BackColor = System.Drawing.Color.White
        Me.CmdList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CmdList.DisplayMember = "CMDName"
        Me.CmdList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CmdList.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.CmdList.Force = True
        Me.CmdList.ForeColor = System.Drawing.Color.Black
        Me.CmdList.FormattingEnabled = True
        Me.CmdList.HorizontalScrollbar = True
        Me.CmdList.ItemHeight = 20
        Me.CmdList.Location = New System.Drawing.Point(1, 1)
        Me.CmdList.Name = "CmdList"
        Me.CmdList.Size = New System.Drawing.Size(178, 219)
        Me.CmdList.TabIndex = 0
        '
        'CePanel3
        '
        Me.CePanel3.Controls.Add(Me.EntityList)
        Me.CePanel3.Location = New System.Drawing.Point(21, 131)
        Me.CePanel3.Name = "CePanel3"
        Me.CePanel3.OutColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.CePanel3.Padding = New System.Windows.Forms.Padding(1)
        Me.CePanel3.Size = New System.Drawing.Size(179, 155)
        Me.CePanel3.TabIndex = 9
        '
        'EntityList
        '
        Me.EntityList.BackColor = System.Drawing.Color.White
        Me.EntityList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.EntityList.DisplayMember = "EntityName"
        Me.EntityList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EntityList.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.EntityList.Force = False
        Me.EntityList.ForeColor = System.Drawing.Color.Black
        Me.EntityList.FormattingEnabled = True
        Me.EntityList.HorizontalScrollbar = True
        Me.EntityList.ItemHeight = 20
        Me.EntityList.Location = New System.Drawing.Point(1, 1)
        Me.EntityList.Name = "EntityList"
        Me.EntityList.Size = New System.Drawing.Size(177, 153)
        Me.EntityList.TabIndex = 0
        '
        'CePanel2
        '
        Me.CePanel2.Controls.Add(Me.SySEntityList)
        Me.CePanel2.Location = New System.Drawing.Point(20, 33)
        Me.CePanel2.Name = "CePanel2"
        Me.CePanel2.OutColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.CePanel2.Padding = New System.Windows.Forms.Padding(1)
        Me.CePanel2.Size = New System.Drawing.Size(180, 75)
        Me.CePanel2.TabIndex = 8
        '
        'SySEntityList
        '
        Me.SySEntityList.BackColor = System.Drawing.Color.White
        Me.SySEntityList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.SySEntityList.DisplayMember = "EntityName"
        Me.SySEntityList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SySEntityList.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.SySEntityList.Force = False
        Me.SySEntityList.ForeColor = System.Drawing.Color.Black
        Me.SySEntityList.FormattingEnabled = True
        Me.SySEntityList.HorizontalScrollbar = True
        Me.SySEntityList.ItemHeight = 20
        Me.SySEntityList.Location = New System.Drawing.Point(1, 1)
        Me.SySEntityList.Name = "SySEntityList"
        Me.SySEntityList.Size = New System.Drawing.Size(178, 73)
        Me.SySEntityList.TabIndex = 0
        '
        'CePanel1
        '
        Me.CePanel1.Controls.Add(Me.CMDName)
        Me.CePanel1.Controls.Add(Me.InfoMSG)
        Me.CePanel1.Controls.Add(Me.CeButton1)
        Me.CePanel1.Controls.Add(Me.PictureBox3)
        Me.CePanel1.Controls.Add(Me.Label11)
        Me.CePanel1.Controls.Add(Me.Label8)
        Me.CePanel1.Enabled = False
        Me.CePanel1.Location = New System.Drawing.Point(468, 35)
        Me.CePanel1.Name = "CePanel1"
        Me.CePanel1.OutColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.CePanel1.Size = New System.Drawing.Size(180, 251)
        Me.CePanel1.TabIndex = 7
        '
        'CMDName
        '
        Me.CMDName.BackColor = System.Drawing.Color.White
        Me.CMDName.BorderColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.CMDName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CMDName.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMDName.ForeColor = System.Drawing.Color.Black
        Me.CMDName.Location = New System.Drawing.Point(15, 70)
        Me.CMDName.Name = "CMDName"
        Me.CMDName.Size = New System.Drawing.Size(156, 23)
        Me.CMDName.TabIndex = 3
        '
        'InfoMSG
        '
        Me.InfoMSG.BackColor = System.Drawing.Color.White
        Me.InfoMSG.BorderColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.InfoMSG.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.InfoMSG.ForeColor = System.Drawing.Color.Black
        Me.InfoMSG.Location = New System.Drawing.Point(15, 116)
        Me.InfoMSG.Multiline = True
        Me.InfoMSG.Name = "InfoMSG"
        Me.InfoMSG.Size = New System.Drawing.Size(156, 115)
        Me.InfoMSG.TabIndex = 2
        '
        'CeButton1
        '
        Me.CeButton1.Location = New System.Drawing.Point(47, 14)
        Me.CeButton1.Name = "CeButton1"
        Me.CeButton1.Size = New System.Drawing.Size(124, 23)
        Me.CeButton1.TabIndex = 1
        Me.CeButton1.Text = "选择图标…"
        Me.CeButton1.UseVisualStyleBackColor = True
        '
        'PictureBox3
        '
        Me.PictureBox3.Location = New System.Drawing.Point(18, 18)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox3.TabIndex = 0
        Me.PictureBox3.TabStop = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(12, 50)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(56, 17)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "命令信息"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 96)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(163, 17)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "提示信息（不能包含 | 符号）"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(465, 13)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 17)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "命令设置"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(239, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 17)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "菜单命令列表"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(17, 111)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(92, 17)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "自定义对象列表"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 17)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "公用对象列表"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(10, 508)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(164, 17)
        Me.LinkLabel1.TabIndex = 12
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "不懂设置？点这里看在线帮助"
        '
        'FastLost
        '
        Me.FastLost.AutoSize = True
        Me.FastLost.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.FastLost.ForeColor = System.Drawing.Color.Black
        Me.FastLost.Location = New System.Drawing.Point(217, 92)
        Me.FastLost.Name = "FastLost"
        Me.FastLost.Size = New System.Drawing.Size(195, 21)
        Me.FastLost.TabIndex = 15
        Me.FastLost.Text = "当鼠标移出距离过远时自动关闭"
        Me.FastLost.UseVisualStyleBackColor = False
        '
        'MouseMenuSettting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(689, 535)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.BBox)
        Me.Controls.Add(Me.UseIt)
        Me.Controls.Add(Me.Cancell)
        Me.Controls.Add(Me.Confirm)
        Me.Controls.Add(Me.ABox)
        Me.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.Name = "MouseMenuSettting"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "浮动菜单设置"
        Me.BBox.ResumeLayout(False)
        Me.BBox.PerformLayout()
        CType(Me.Offset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Op, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ABox.ResumeLayout(False)
        Me.ABox.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.CePanel4.ResumeLayout(False)
        Me.CePanel3.ResumeLayout(False)
        Me.CePanel2.ResumeLayout(False)
        Me.CePanel1.ResumeLayout(False)
        Me.CePanel1.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ABox As CeGroupBox
    Friend WithEvents Confirm As CeButton
    Friend WithEvents Cancell As AutoCAD_DuoTab.CeButton
    Friend WithEvents SySEntityList As AutoCAD_DuoTab.CeListBox
    Friend WithEvents RemoveEntity As AutoCAD_DuoTab.CeButton
    Friend WithEvents PickEntity As AutoCAD_DuoTab.CeButton
    Friend WithEvents CMDtoAdd As AutoCAD_DuoTab.CeTextbox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CmdList As AutoCAD_DuoTab.CeListBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents RemoveCMD As AutoCAD_DuoTab.CeButton
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents EntityList As AutoCAD_DuoTab.CeListBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents AddCMD As AutoCAD_DuoTab.CeButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents RowCount As AutoCAD_DuoTab.CeComboBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CommonCMDPos As AutoCAD_DuoTab.CeComboBox
    Friend WithEvents BBox As AutoCAD_DuoTab.CeGroupBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Down1 As AutoCAD_DuoTab.CeButton
    Friend WithEvents Up1 As AutoCAD_DuoTab.CeButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Op As AutoCAD_DuoTab.CeTrackBar
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CePanel1 As AutoCAD_DuoTab.CePanel
    Friend WithEvents InfoMSG As AutoCAD_DuoTab.CeTextbox
    Friend WithEvents CeButton1 As AutoCAD_DuoTab.CeButton
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents FindIcon As System.Windows.Forms.OpenFileDialog
    Friend WithEvents CMDName As AutoCAD_DuoTab.CeTextbox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents AddEntity As AutoCAD_DuoTab.CeButton
    Friend WithEvents pos1 As CeRadioButton
    Friend WithEvents pos3 As CeRadioButton
    Friend WithEvents Pos2 As CeRadioButton
    Friend WithEvents pos4 As CeRadioButton
    Friend WithEvents CePanel4 As AutoCAD_DuoTab.CePanel
    Friend WithEvents CePanel3 As AutoCAD_DuoTab.CePanel
    Friend WithEvents CePanel2 As AutoCAD_DuoTab.CePanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents CopyIt As AutoCAD_DuoTab.CeButton
    Friend WithEvents PastList As AutoCAD_DuoTab.CeButton
    Friend WithEvents UseIt As AutoCAD_DuoTab.CeCheckBox
    Friend WithEvents Offset As AutoCAD_DuoTab.CeNumericUpDown
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents FastLost As AutoCAD_DuoTab.CeCheckBox
End Class
