Imports System.Collections.Generic
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CoPlotForm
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
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.FolderBrowserDialog2 = New System.Windows.Forms.FolderBrowserDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.AutoAddFolder = New AutoCAD_DuoTab.CeCheckBox()
        Me.CeButton4 = New AutoCAD_DuoTab.CeButton()
        Me.PlotToO = New AutoCAD_DuoTab.CeCheckBox()
        Me.PlotPath = New AutoCAD_DuoTab.CeTextbox()
        Me.CeButton3 = New AutoCAD_DuoTab.CeButton()
        Me.AutoAddCurrent = New AutoCAD_DuoTab.CeCheckBox()
        Me.CeGroupBox2 = New AutoCAD_DuoTab.CeGroupBox()
        Me.PlotCopies = New AutoCAD_DuoTab.CeNumericUpDown()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.MissMargin = New AutoCAD_DuoTab.CeCheckBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.DirectionA = New AutoCAD_DuoTab.CeRadioButton()
        Me.DirectionV = New AutoCAD_DuoTab.CeRadioButton()
        Me.DirectionH = New AutoCAD_DuoTab.CeRadioButton()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SelectOrder = New AutoCAD_DuoTab.CeCheckBox()
        Me.DeepAnalyze = New AutoCAD_DuoTab.CeCheckBox()
        Me.PrintAuto = New AutoCAD_DuoTab.CeRadioButton()
        Me.ChooseTK = New AutoCAD_DuoTab.CeButton()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TKName = New AutoCAD_DuoTab.CeTextbox()
        Me.PrintRange = New AutoCAD_DuoTab.CeRadioButton()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.PrintTK = New AutoCAD_DuoTab.CeRadioButton()
        Me.OffsetY = New AutoCAD_DuoTab.CeTextbox()
        Me.OffsetX = New AutoCAD_DuoTab.CeTextbox()
        Me.Offset = New AutoCAD_DuoTab.CeComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Scale2 = New AutoCAD_DuoTab.CeTextbox()
        Me.Scale1 = New AutoCAD_DuoTab.CeTextbox()
        Me.ScaleX = New AutoCAD_DuoTab.CeComboBox()
        Me.StyleList = New AutoCAD_DuoTab.CeComboBox()
        Me.PaperList = New AutoCAD_DuoTab.CeComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PlotList = New AutoCAD_DuoTab.CeComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CustomExtent = New AutoCAD_DuoTab.CeCheckBox()
        Me.CeButton2 = New AutoCAD_DuoTab.CeButton()
        Me.CeGroupBox1 = New AutoCAD_DuoTab.CeGroupBox()
        Me.TestList = New AutoCAD_DuoTab.CeListView()
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.FileList = New AutoCAD_DuoTab.CeListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.AddFolder = New AutoCAD_DuoTab.CeButton()
        Me.AddFiles = New AutoCAD_DuoTab.CeButton()
        Me.CeButton1 = New AutoCAD_DuoTab.CeButton()
        Me.PlotToFile = New AutoCAD_DuoTab.CeCheckBox()
        Me.MoreStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TestPlot = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreviewMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.PlotPreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoreButton = New AutoCAD_DuoTab.CeButton()
        Me.ThrowAway = New AutoCAD_DuoTab.CeButton()
        Me.TKSortStyle = New AutoCAD_DuoTab.CeComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.CeGroupBox2.SuspendLayout()
        CType(Me.PlotCopies, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.CeGroupBox1.SuspendLayout()
        Me.MoreStrip.SuspendLayout()
        Me.PreviewMenu.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "dwg文件|*.dwg"
        Me.OpenFileDialog1.Multiselect = True
        Me.OpenFileDialog1.Title = "选择dwg文件"
        '
        'FolderBrowserDialog1
        '
        Me.FolderBrowserDialog1.Description = "选择包含dwg的文件夹"
        '
        'FolderBrowserDialog2
        '
        Me.FolderBrowserDialog2.Description = "选择要打印到的位置"
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 50000
        Me.ToolTip1.InitialDelay = 100
        Me.ToolTip1.ReshowDelay = 100
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "提示"
        '
        'AutoAddFolder
        '
        Me.AutoAddFolder.AutoSize = True
        Me.AutoAddFolder.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.AutoAddFolder.Enabled = False
        Me.AutoAddFolder.ForeColor = System.Drawing.Color.Black
        Me.AutoAddFolder.Location = New System.Drawing.Point(303, 515)
        Me.AutoAddFolder.Name = "AutoAddFolder"
        Me.AutoAddFolder.Size = New System.Drawing.Size(159, 21)
        Me.AutoAddFolder.TabIndex = 12
        Me.AutoAddFolder.Text = "自动添加当前目录内文件"
        Me.AutoAddFolder.UseVisualStyleBackColor = False
        '
        'CeButton4
        '
        Me.CeButton4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CeButton4.Location = New System.Drawing.Point(475, 541)
        Me.CeButton4.Name = "CeButton4"
        Me.CeButton4.Size = New System.Drawing.Size(34, 23)
        Me.CeButton4.TabIndex = 11
        Me.CeButton4.Text = "打开"
        Me.CeButton4.UseVisualStyleBackColor = True
        '
        'PlotToO
        '
        Me.PlotToO.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PlotToO.AutoSize = True
        Me.PlotToO.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.PlotToO.ForeColor = System.Drawing.Color.Black
        Me.PlotToO.Location = New System.Drawing.Point(515, 544)
        Me.PlotToO.Name = "PlotToO"
        Me.PlotToO.Size = New System.Drawing.Size(99, 21)
        Me.PlotToO.TabIndex = 10
        Me.PlotToO.Text = "打印到源目录"
        Me.PlotToO.UseVisualStyleBackColor = False
        '
        'PlotPath
        '
        Me.PlotPath.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PlotPath.BorderColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.PlotPath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PlotPath.Location = New System.Drawing.Point(133, 541)
        Me.PlotPath.Name = "PlotPath"
        Me.PlotPath.ReadOnly = True
        Me.PlotPath.Size = New System.Drawing.Size(295, 23)
        Me.PlotPath.TabIndex = 8
        '
        'CeButton3
        '
        Me.CeButton3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CeButton3.Location = New System.Drawing.Point(434, 541)
        Me.CeButton3.Name = "CeButton3"
        Me.CeButton3.Size = New System.Drawing.Size(34, 23)
        Me.CeButton3.TabIndex = 9
        Me.CeButton3.Text = "选择"
        Me.CeButton3.UseVisualStyleBackColor = True
        '
        'AutoAddCurrent
        '
        Me.AutoAddCurrent.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AutoAddCurrent.AutoSize = True
        Me.AutoAddCurrent.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.AutoAddCurrent.ForeColor = System.Drawing.Color.Black
        Me.AutoAddCurrent.Location = New System.Drawing.Point(174, 515)
        Me.AutoAddCurrent.Name = "AutoAddCurrent"
        Me.AutoAddCurrent.Size = New System.Drawing.Size(123, 21)
        Me.AutoAddCurrent.TabIndex = 6
        Me.AutoAddCurrent.Text = "自动添加当前文件"
        Me.AutoAddCurrent.UseVisualStyleBackColor = False
        '
        'CeGroupBox2
        '
        Me.CeGroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CeGroupBox2.Controls.Add(Me.TKSortStyle)
        Me.CeGroupBox2.Controls.Add(Me.Label14)
        Me.CeGroupBox2.Controls.Add(Me.PictureBox2)
        Me.CeGroupBox2.Controls.Add(Me.PlotCopies)
        Me.CeGroupBox2.Controls.Add(Me.Label15)
        Me.CeGroupBox2.Controls.Add(Me.MissMargin)
        Me.CeGroupBox2.Controls.Add(Me.PictureBox1)
        Me.CeGroupBox2.Controls.Add(Me.Panel2)
        Me.CeGroupBox2.Controls.Add(Me.Panel1)
        Me.CeGroupBox2.Controls.Add(Me.OffsetY)
        Me.CeGroupBox2.Controls.Add(Me.OffsetX)
        Me.CeGroupBox2.Controls.Add(Me.Offset)
        Me.CeGroupBox2.Controls.Add(Me.Label6)
        Me.CeGroupBox2.Controls.Add(Me.Label10)
        Me.CeGroupBox2.Controls.Add(Me.Label9)
        Me.CeGroupBox2.Controls.Add(Me.Label8)
        Me.CeGroupBox2.Controls.Add(Me.Label5)
        Me.CeGroupBox2.Controls.Add(Me.Scale2)
        Me.CeGroupBox2.Controls.Add(Me.Scale1)
        Me.CeGroupBox2.Controls.Add(Me.ScaleX)
        Me.CeGroupBox2.Controls.Add(Me.StyleList)
        Me.CeGroupBox2.Controls.Add(Me.PaperList)
        Me.CeGroupBox2.Controls.Add(Me.Label7)
        Me.CeGroupBox2.Controls.Add(Me.Label4)
        Me.CeGroupBox2.Controls.Add(Me.Label3)
        Me.CeGroupBox2.Controls.Add(Me.PlotList)
        Me.CeGroupBox2.Controls.Add(Me.Label2)
        Me.CeGroupBox2.Controls.Add(Me.Label1)
        Me.CeGroupBox2.Fcolor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.CeGroupBox2.Location = New System.Drawing.Point(535, 12)
        Me.CeGroupBox2.Name = "CeGroupBox2"
        Me.CeGroupBox2.Size = New System.Drawing.Size(369, 522)
        Me.CeGroupBox2.TabIndex = 3
        Me.CeGroupBox2.TabStop = False
        Me.CeGroupBox2.Text = "打印设置"
        '
        'PlotCopies
        '
        Me.PlotCopies.Location = New System.Drawing.Point(68, 487)
        Me.PlotCopies.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.PlotCopies.Name = "PlotCopies"
        Me.PlotCopies.Size = New System.Drawing.Size(65, 23)
        Me.PlotCopies.TabIndex = 14
        Me.PlotCopies.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(6, 489)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(56, 17)
        Me.Label15.TabIndex = 13
        Me.Label15.Text = "打印份数"
        '
        'MissMargin
        '
        Me.MissMargin.AutoSize = True
        Me.MissMargin.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.MissMargin.ForeColor = System.Drawing.Color.Black
        Me.MissMargin.Location = New System.Drawing.Point(73, 178)
        Me.MissMargin.Name = "MissMargin"
        Me.MissMargin.Size = New System.Drawing.Size(87, 21)
        Me.MissMargin.TabIndex = 12
        Me.MissMargin.Text = "忽略页边距"
        Me.MissMargin.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(264, 248)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(84, 91)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox1.TabIndex = 11
        Me.PictureBox1.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.DirectionA)
        Me.Panel2.Controls.Add(Me.DirectionV)
        Me.Panel2.Controls.Add(Me.DirectionH)
        Me.Panel2.Controls.Add(Me.Label13)
        Me.Panel2.Location = New System.Drawing.Point(6, 238)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(244, 46)
        Me.Panel2.TabIndex = 10
        '
        'DirectionA
        '
        Me.DirectionA.AutoSize = True
        Me.DirectionA.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.DirectionA.Checked = True
        Me.DirectionA.ForeColor = System.Drawing.Color.Black
        Me.DirectionA.Location = New System.Drawing.Point(67, 10)
        Me.DirectionA.Name = "DirectionA"
        Me.DirectionA.Size = New System.Drawing.Size(50, 21)
        Me.DirectionA.TabIndex = 2
        Me.DirectionA.TabStop = True
        Me.DirectionA.Text = "自动"
        Me.DirectionA.UseVisualStyleBackColor = False
        '
        'DirectionV
        '
        Me.DirectionV.AutoSize = True
        Me.DirectionV.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.DirectionV.ForeColor = System.Drawing.Color.Black
        Me.DirectionV.Location = New System.Drawing.Point(177, 10)
        Me.DirectionV.Name = "DirectionV"
        Me.DirectionV.Size = New System.Drawing.Size(50, 21)
        Me.DirectionV.TabIndex = 1
        Me.DirectionV.Text = "纵向"
        Me.DirectionV.UseVisualStyleBackColor = False
        '
        'DirectionH
        '
        Me.DirectionH.AutoSize = True
        Me.DirectionH.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.DirectionH.ForeColor = System.Drawing.Color.Black
        Me.DirectionH.Location = New System.Drawing.Point(123, 10)
        Me.DirectionH.Name = "DirectionH"
        Me.DirectionH.Size = New System.Drawing.Size(50, 21)
        Me.DirectionH.TabIndex = 1
        Me.DirectionH.Text = "横向"
        Me.DirectionH.UseVisualStyleBackColor = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(5, 9)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 17)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "打印方向"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.SelectOrder)
        Me.Panel1.Controls.Add(Me.DeepAnalyze)
        Me.Panel1.Controls.Add(Me.PrintAuto)
        Me.Panel1.Controls.Add(Me.ChooseTK)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.TKName)
        Me.Panel1.Controls.Add(Me.PrintRange)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.PrintTK)
        Me.Panel1.Location = New System.Drawing.Point(6, 287)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(357, 190)
        Me.Panel1.TabIndex = 9
        '
        'SelectOrder
        '
        Me.SelectOrder.AutoSize = True
        Me.SelectOrder.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.SelectOrder.ForeColor = System.Drawing.Color.Black
        Me.SelectOrder.Location = New System.Drawing.Point(88, 4)
        Me.SelectOrder.Name = "SelectOrder"
        Me.SelectOrder.Size = New System.Drawing.Size(111, 21)
        Me.SelectOrder.TabIndex = 13
        Me.SelectOrder.Text = "按选择顺序打印"
        Me.SelectOrder.UseVisualStyleBackColor = False
        '
        'DeepAnalyze
        '
        Me.DeepAnalyze.AutoSize = True
        Me.DeepAnalyze.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.DeepAnalyze.Enabled = False
        Me.DeepAnalyze.ForeColor = System.Drawing.Color.Black
        Me.DeepAnalyze.Location = New System.Drawing.Point(112, 120)
        Me.DeepAnalyze.Name = "DeepAnalyze"
        Me.DeepAnalyze.Size = New System.Drawing.Size(75, 21)
        Me.DeepAnalyze.TabIndex = 12
        Me.DeepAnalyze.Text = "深度分析"
        Me.DeepAnalyze.UseVisualStyleBackColor = False
        '
        'PrintAuto
        '
        Me.PrintAuto.AutoSize = True
        Me.PrintAuto.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.PrintAuto.ForeColor = System.Drawing.Color.Black
        Me.PrintAuto.Location = New System.Drawing.Point(8, 120)
        Me.PrintAuto.Name = "PrintAuto"
        Me.PrintAuto.Size = New System.Drawing.Size(98, 21)
        Me.PrintAuto.TabIndex = 10
        Me.PrintAuto.TabStop = True
        Me.PrintAuto.Text = "自动分析图幅"
        Me.PrintAuto.UseVisualStyleBackColor = False
        '
        'ChooseTK
        '
        Me.ChooseTK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChooseTK.Location = New System.Drawing.Point(296, 82)
        Me.ChooseTK.Name = "ChooseTK"
        Me.ChooseTK.Size = New System.Drawing.Size(46, 23)
        Me.ChooseTK.TabIndex = 9
        Me.ChooseTK.Text = "选择"
        Me.ChooseTK.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(24, 56)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(280, 17)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "图框块名称（多种图框用 | 隔开，支持* ？通配符）"
        '
        'TKName
        '
        Me.TKName.BorderColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.TKName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TKName.Enabled = False
        Me.TKName.Location = New System.Drawing.Point(28, 82)
        Me.TKName.Name = "TKName"
        Me.TKName.Size = New System.Drawing.Size(262, 23)
        Me.TKName.TabIndex = 7
        '
        'PrintRange
        '
        Me.PrintRange.AutoSize = True
        Me.PrintRange.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.PrintRange.Checked = True
        Me.PrintRange.ForeColor = System.Drawing.Color.Black
        Me.PrintRange.Location = New System.Drawing.Point(8, 3)
        Me.PrintRange.Name = "PrintRange"
        Me.PrintRange.Size = New System.Drawing.Size(74, 21)
        Me.PrintRange.TabIndex = 6
        Me.PrintRange.TabStop = True
        Me.PrintRange.Text = "范围打印"
        Me.PrintRange.UseVisualStyleBackColor = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Gray
        Me.Label12.Location = New System.Drawing.Point(5, 150)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(285, 34)
        Me.Label12.TabIndex = 8
        Me.Label12.Text = "每个dwg包含一张图，程序按图形显示范围进行打印" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "或者手动选择每个图形范围" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'PrintTK
        '
        Me.PrintTK.AutoSize = True
        Me.PrintTK.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.PrintTK.ForeColor = System.Drawing.Color.Black
        Me.PrintTK.Location = New System.Drawing.Point(8, 30)
        Me.PrintTK.Name = "PrintTK"
        Me.PrintTK.Size = New System.Drawing.Size(74, 21)
        Me.PrintTK.TabIndex = 6
        Me.PrintTK.Text = "图框打印"
        Me.PrintTK.UseVisualStyleBackColor = False
        '
        'OffsetY
        '
        Me.OffsetY.BorderColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.OffsetY.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.OffsetY.Location = New System.Drawing.Point(276, 204)
        Me.OffsetY.Name = "OffsetY"
        Me.OffsetY.Size = New System.Drawing.Size(35, 23)
        Me.OffsetY.TabIndex = 5
        '
        'OffsetX
        '
        Me.OffsetX.BorderColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.OffsetX.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.OffsetX.Location = New System.Drawing.Point(183, 204)
        Me.OffsetX.Name = "OffsetX"
        Me.OffsetX.Size = New System.Drawing.Size(35, 23)
        Me.OffsetX.TabIndex = 5
        '
        'Offset
        '
        Me.Offset.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.Offset.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Offset.FormattingEnabled = True
        Me.Offset.Items.AddRange(New Object() {"居中", "自定义"})
        Me.Offset.Location = New System.Drawing.Point(73, 203)
        Me.Offset.Name = "Offset"
        Me.Offset.Size = New System.Drawing.Size(79, 24)
        Me.Offset.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(307, 151)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(32, 17)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "单位"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(317, 206)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(32, 17)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "毫米"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(224, 206)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(46, 17)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = "毫米 Y:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(158, 206)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(19, 17)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "X:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(209, 151)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 17)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "尺寸="
        '
        'Scale2
        '
        Me.Scale2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.Scale2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Scale2.Location = New System.Drawing.Point(256, 148)
        Me.Scale2.Name = "Scale2"
        Me.Scale2.Size = New System.Drawing.Size(45, 23)
        Me.Scale2.TabIndex = 2
        Me.Scale2.Text = "1"
        '
        'Scale1
        '
        Me.Scale1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.Scale1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Scale1.Location = New System.Drawing.Point(158, 149)
        Me.Scale1.Name = "Scale1"
        Me.Scale1.Size = New System.Drawing.Size(45, 23)
        Me.Scale1.TabIndex = 2
        Me.Scale1.Text = "1"
        '
        'ScaleX
        '
        Me.ScaleX.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ScaleX.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ScaleX.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ScaleX.FormattingEnabled = True
        Me.ScaleX.Items.AddRange(New Object() {"自动", "自定义", "1:1", "1:2", "1:4", "1:8", "1:10", "1:20", "1:30", "1:40", "1:50", "1:100", "2:1", "4:1", "8:1", "10:1", "20:1", "50:1", "100:1"})
        Me.ScaleX.Location = New System.Drawing.Point(73, 148)
        Me.ScaleX.Name = "ScaleX"
        Me.ScaleX.Size = New System.Drawing.Size(79, 24)
        Me.ScaleX.TabIndex = 1
        '
        'StyleList
        '
        Me.StyleList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StyleList.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.StyleList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StyleList.FormattingEnabled = True
        Me.StyleList.Items.AddRange(New Object() {"无"})
        Me.StyleList.Location = New System.Drawing.Point(73, 108)
        Me.StyleList.Name = "StyleList"
        Me.StyleList.Size = New System.Drawing.Size(275, 24)
        Me.StyleList.TabIndex = 1
        '
        'PaperList
        '
        Me.PaperList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PaperList.DisplayMember = "LocalName"
        Me.PaperList.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.PaperList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PaperList.FormattingEnabled = True
        Me.PaperList.Location = New System.Drawing.Point(73, 69)
        Me.PaperList.Name = "PaperList"
        Me.PaperList.Size = New System.Drawing.Size(275, 24)
        Me.PaperList.TabIndex = 1
        Me.PaperList.ValueMember = "LocalName"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(11, 206)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 17)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "打印偏移"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(11, 151)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 17)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "打印比例"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(11, 111)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 17)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "打印样式"
        '
        'PlotList
        '
        Me.PlotList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PlotList.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.PlotList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PlotList.FormattingEnabled = True
        Me.PlotList.Location = New System.Drawing.Point(73, 30)
        Me.PlotList.Name = "PlotList"
        Me.PlotList.Size = New System.Drawing.Size(275, 24)
        Me.PlotList.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(11, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 17)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "图纸尺寸"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(23, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "打印机"
        '
        'CustomExtent
        '
        Me.CustomExtent.AutoSize = True
        Me.CustomExtent.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.CustomExtent.ForeColor = System.Drawing.Color.Black
        Me.CustomExtent.Location = New System.Drawing.Point(676, 544)
        Me.CustomExtent.Name = "CustomExtent"
        Me.CustomExtent.Size = New System.Drawing.Size(147, 21)
        Me.CustomExtent.TabIndex = 11
        Me.CustomExtent.Text = "为每张图手动选择范围"
        Me.CustomExtent.UseVisualStyleBackColor = False
        '
        'CeButton2
        '
        Me.CeButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CeButton2.Location = New System.Drawing.Point(488, 511)
        Me.CeButton2.Name = "CeButton2"
        Me.CeButton2.Size = New System.Drawing.Size(41, 23)
        Me.CeButton2.TabIndex = 5
        Me.CeButton2.Text = "清空"
        Me.CeButton2.UseVisualStyleBackColor = True
        '
        'CeGroupBox1
        '
        Me.CeGroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CeGroupBox1.Controls.Add(Me.TestList)
        Me.CeGroupBox1.Controls.Add(Me.FileList)
        Me.CeGroupBox1.Fcolor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.CeGroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.CeGroupBox1.Name = "CeGroupBox1"
        Me.CeGroupBox1.Size = New System.Drawing.Size(517, 493)
        Me.CeGroupBox1.TabIndex = 2
        Me.CeGroupBox1.TabStop = False
        Me.CeGroupBox1.Text = "文件列表"
        '
        'TestList
        '
        Me.TestList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TestList.CheckRunlist = Nothing
        Me.TestList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9})
        Me.TestList.FullRowSelect = True
        Me.TestList.GridLines = True
        Me.TestList.hasFileIcon = False
        Me.TestList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.TestList.Location = New System.Drawing.Point(66, 145)
        Me.TestList.MultiSelect = False
        Me.TestList.Name = "TestList"
        Me.TestList.OwnerDraw = True
        Me.TestList.ShowItemToolTips = True
        Me.TestList.Size = New System.Drawing.Size(385, 202)
        Me.TestList.TabIndex = 1
        Me.TestList.UseCompatibleStateImageBehavior = False
        Me.TestList.View = System.Windows.Forms.View.Details
        Me.TestList.Visible = False
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = ""
        Me.ColumnHeader5.Width = 30
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "尺寸"
        Me.ColumnHeader6.Width = 100
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "比例"
        Me.ColumnHeader7.Width = 80
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "旋转"
        Me.ColumnHeader8.Width = 40
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "打印范围"
        Me.ColumnHeader9.Width = 260
        '
        'FileList
        '
        Me.FileList.AllowDrop = True
        Me.FileList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.FileList.CheckRunlist = Nothing
        Me.FileList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader2})
        Me.FileList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FileList.FullRowSelect = True
        Me.FileList.GridLines = True
        Me.FileList.hasFileIcon = False
        Me.FileList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.FileList.Location = New System.Drawing.Point(3, 19)
        Me.FileList.Name = "FileList"
        Me.FileList.OwnerDraw = True
        Me.FileList.ShowItemToolTips = True
        Me.FileList.Size = New System.Drawing.Size(511, 471)
        Me.FileList.TabIndex = 0
        Me.FileList.UseCompatibleStateImageBehavior = False
        Me.FileList.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 30
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "状态"
        Me.ColumnHeader3.Width = 80
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "文件名"
        Me.ColumnHeader4.Width = 150
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "文件路径"
        Me.ColumnHeader2.Width = 250
        '
        'AddFolder
        '
        Me.AddFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AddFolder.Location = New System.Drawing.Point(93, 511)
        Me.AddFolder.Name = "AddFolder"
        Me.AddFolder.Size = New System.Drawing.Size(75, 23)
        Me.AddFolder.TabIndex = 4
        Me.AddFolder.Text = "添加文件夹"
        Me.AddFolder.UseVisualStyleBackColor = True
        '
        'AddFiles
        '
        Me.AddFiles.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AddFiles.Location = New System.Drawing.Point(12, 511)
        Me.AddFiles.Name = "AddFiles"
        Me.AddFiles.Size = New System.Drawing.Size(75, 23)
        Me.AddFiles.TabIndex = 4
        Me.AddFiles.Text = "添加文件"
        Me.AddFiles.UseVisualStyleBackColor = True
        '
        'CeButton1
        '
        Me.CeButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CeButton1.Location = New System.Drawing.Point(829, 541)
        Me.CeButton1.Name = "CeButton1"
        Me.CeButton1.Size = New System.Drawing.Size(60, 23)
        Me.CeButton1.TabIndex = 4
        Me.CeButton1.Text = "打印"
        Me.CeButton1.UseVisualStyleBackColor = True
        '
        'PlotToFile
        '
        Me.PlotToFile.AutoSize = True
        Me.PlotToFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.PlotToFile.ForeColor = System.Drawing.Color.Black
        Me.PlotToFile.Location = New System.Drawing.Point(12, 544)
        Me.PlotToFile.Name = "PlotToFile"
        Me.PlotToFile.Size = New System.Drawing.Size(115, 21)
        Me.PlotToFile.TabIndex = 14
        Me.PlotToFile.Text = "打印到文件 位置"
        Me.PlotToFile.UseVisualStyleBackColor = False
        '
        'MoreStrip
        '
        Me.MoreStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TestPlot})
        Me.MoreStrip.Name = "MoreStrip"
        Me.MoreStrip.Size = New System.Drawing.Size(101, 26)
        '
        'TestPlot
        '
        Me.TestPlot.Name = "TestPlot"
        Me.TestPlot.Size = New System.Drawing.Size(100, 22)
        Me.TestPlot.Text = "测试"
        '
        'PreviewMenu
        '
        Me.PreviewMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PlotPreview})
        Me.PreviewMenu.Name = "PrivewMenu"
        Me.PreviewMenu.Size = New System.Drawing.Size(125, 26)
        '
        'PlotPreview
        '
        Me.PlotPreview.Name = "PlotPreview"
        Me.PlotPreview.Size = New System.Drawing.Size(124, 22)
        Me.PlotPreview.Text = "打印预览"
        '
        'MoreButton
        '
        Me.MoreButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MoreButton.Image = My.Resources.ArrowD
        Me.MoreButton.Location = New System.Drawing.Point(888, 541)
        Me.MoreButton.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.MoreButton.Name = "MoreButton"
        Me.MoreButton.Size = New System.Drawing.Size(16, 23)
        Me.MoreButton.TabIndex = 17
        Me.MoreButton.UseVisualStyleBackColor = True
        '
        'ThrowAway
        '
        Me.ThrowAway.Location = New System.Drawing.Point(618, 541)
        Me.ThrowAway.Name = "ThrowAway"
        Me.ThrowAway.Size = New System.Drawing.Size(50, 23)
        Me.ThrowAway.TabIndex = 18
        Me.ThrowAway.Text = "取消"
        Me.ThrowAway.UseVisualStyleBackColor = True
        Me.ThrowAway.Visible = False
        '
        'TKSortStyle
        '
        Me.TKSortStyle.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.TKSortStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TKSortStyle.FormattingEnabled = True
        Me.TKSortStyle.Items.AddRange(New Object() {"横向，左上右下", "横向，右上左下", "横向，左下右上", "横向，右下左上", "竖向，左上右下", "竖向，左下右上", "竖向，右上左下", "竖向，右下左上"})
        Me.TKSortStyle.Location = New System.Drawing.Point(202, 486)
        Me.TKSortStyle.Name = "TKSortStyle"
        Me.TKSortStyle.Size = New System.Drawing.Size(125, 24)
        Me.TKSortStyle.TabIndex = 20
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(140, 489)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(56, 17)
        Me.Label14.TabIndex = 19
        Me.Label14.Text = "图框排序"
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(333, 483)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(30, 30)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox2.TabIndex = 18
        Me.PictureBox2.TabStop = False
        '
        'CoPlotForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(916, 576)
        Me.Controls.Add(Me.ThrowAway)
        Me.Controls.Add(Me.CeButton1)
        Me.Controls.Add(Me.MoreButton)
        Me.Controls.Add(Me.PlotToFile)
        Me.Controls.Add(Me.CustomExtent)
        Me.Controls.Add(Me.AutoAddFolder)
        Me.Controls.Add(Me.CeButton4)
        Me.Controls.Add(Me.PlotToO)
        Me.Controls.Add(Me.PlotPath)
        Me.Controls.Add(Me.CeButton3)
        Me.Controls.Add(Me.AutoAddCurrent)
        Me.Controls.Add(Me.CeGroupBox2)
        Me.Controls.Add(Me.CeButton2)
        Me.Controls.Add(Me.CeGroupBox1)
        Me.Controls.Add(Me.AddFolder)
        Me.Controls.Add(Me.AddFiles)
        Me.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CoPlotForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "多图打印"
        Me.CeGroupBox2.ResumeLayout(False)
        Me.CeGroupBox2.PerformLayout()
        CType(Me.PlotCopies, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.CeGroupBox1.ResumeLayout(False)
        Me.MoreStrip.ResumeLayout(False)
        Me.PreviewMenu.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FileList As AutoCAD_DuoTab.CeListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents CeGroupBox1 As AutoCAD_DuoTab.CeGroupBox
    Friend WithEvents CeGroupBox2 As AutoCAD_DuoTab.CeGroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PlotList As AutoCAD_DuoTab.CeComboBox
    Friend WithEvents CeButton1 As AutoCAD_DuoTab.CeButton
    Friend WithEvents PaperList As AutoCAD_DuoTab.CeComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents StyleList As AutoCAD_DuoTab.CeComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents AddFiles As AutoCAD_DuoTab.CeButton
    Friend WithEvents AddFolder As AutoCAD_DuoTab.CeButton
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Scale1 As AutoCAD_DuoTab.CeTextbox
    Friend WithEvents ScaleX As AutoCAD_DuoTab.CeComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Scale2 As AutoCAD_DuoTab.CeTextbox
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents CeButton2 As AutoCAD_DuoTab.CeButton
    Friend WithEvents OffsetY As AutoCAD_DuoTab.CeTextbox
    Friend WithEvents OffsetX As AutoCAD_DuoTab.CeTextbox
    Friend WithEvents Offset As AutoCAD_DuoTab.CeComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents PrintRange As AutoCAD_DuoTab.CeRadioButton
    Friend WithEvents PrintTK As AutoCAD_DuoTab.CeRadioButton
    Friend WithEvents TKName As AutoCAD_DuoTab.CeTextbox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents DirectionV As AutoCAD_DuoTab.CeRadioButton
    Friend WithEvents DirectionH As AutoCAD_DuoTab.CeRadioButton
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents AutoAddCurrent As AutoCAD_DuoTab.CeCheckBox
    Friend WithEvents ChooseTK As AutoCAD_DuoTab.CeButton
    Friend WithEvents PrintAuto As AutoCAD_DuoTab.CeRadioButton
    Friend WithEvents CustomExtent As AutoCAD_DuoTab.CeCheckBox
    Friend WithEvents DirectionA As AutoCAD_DuoTab.CeRadioButton
    Friend WithEvents MissMargin As AutoCAD_DuoTab.CeCheckBox
    Friend WithEvents PlotPath As AutoCAD_DuoTab.CeTextbox
    Friend WithEvents CeButton3 As AutoCAD_DuoTab.CeButton
    Friend WithEvents PlotToO As AutoCAD_DuoTab.CeCheckBox
    Friend WithEvents FolderBrowserDialog2 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents CeButton4 As AutoCAD_DuoTab.CeButton
    Friend WithEvents PlotCopies As AutoCAD_DuoTab.CeNumericUpDown
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents AutoAddFolder As AutoCAD_DuoTab.CeCheckBox
    Friend WithEvents DeepAnalyze As AutoCAD_DuoTab.CeCheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents SelectOrder As AutoCAD_DuoTab.CeCheckBox
    Friend WithEvents PlotToFile As AutoCAD_DuoTab.CeCheckBox
    Friend WithEvents MoreStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TestPlot As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PreviewMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents PlotPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoreButton As AutoCAD_DuoTab.CeButton
    Friend WithEvents TestList As AutoCAD_DuoTab.CeListView
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ThrowAway As AutoCAD_DuoTab.CeButton
    Friend WithEvents TKSortStyle As AutoCAD_DuoTab.CeComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox

End Class
