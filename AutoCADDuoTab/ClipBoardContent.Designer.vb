<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ClipBoardContent
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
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
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ClearSel = New AutoCAD_DuoTab.RecButton()
        Me.SetSelSty = New AutoCAD_DuoTab.RecButton()
        Me.SaveSelection = New AutoCAD_DuoTab.RecButton()
        Me.MoreClip = New AutoCAD_DuoTab.RecButton()
        Me.OnEye = New AutoCAD_DuoTab.RecButton()
        Me.ClipMode = New AutoCAD_DuoTab.RecButton()
        Me.ClearAllClip = New AutoCAD_DuoTab.RecButton()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.TitleLabel2 = New AutoCAD_DuoTab.TitleLabel()
        Me.TitleLabel1 = New AutoCAD_DuoTab.TitleLabel()
        Me.Tips = New System.Windows.Forms.ToolTip(Me.components)
        Me.AniT = New System.Windows.Forms.Timer(Me.components)
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoScroll = True
        Me.FlowLayoutPanel1.Cursor = System.Windows.Forms.Cursors.Default
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 47)
        Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(252, 30)
        Me.FlowLayoutPanel1.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.MoreClip)
        Me.Panel1.Controls.Add(Me.OnEye)
        Me.Panel1.Controls.Add(Me.ClipMode)
        Me.Panel1.Controls.Add(Me.ClearAllClip)
        Me.Panel1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(252, 26)
        Me.Panel1.TabIndex = 0
        '
        'ClearSel
        '
        Me.ClearSel.BackgroundImage = My.Resources.RemoveSel
        Me.ClearSel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClearSel.ImgDown = My.Resources.RemoveSel_Down
        Me.ClearSel.ImgNomal = My.Resources.RemoveSel
        Me.ClearSel.Location = New System.Drawing.Point(23, 0)
        Me.ClearSel.Name = "ClearSel"
        Me.ClearSel.Size = New System.Drawing.Size(24, 24)
        Me.ClearSel.TabIndex = 5
        '
        'SetSelSty
        '
        Me.SetSelSty.BackgroundImage = My.Resources.OneSel
        Me.SetSelSty.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.SetSelSty.ImgDown = My.Resources.OneSelDown
        Me.SetSelSty.ImgNomal = My.Resources.OneSel
        Me.SetSelSty.Location = New System.Drawing.Point(0, 0)
        Me.SetSelSty.Name = "SetSelSty"
        Me.SetSelSty.Size = New System.Drawing.Size(24, 24)
        Me.SetSelSty.TabIndex = 6
        '
        'SaveSelection
        '
        Me.SaveSelection.BackgroundImage = My.Resources._Select
        Me.SaveSelection.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.SaveSelection.ImgDown = My.Resources.SelectDown
        Me.SaveSelection.ImgNomal = My.Resources._Select
        Me.SaveSelection.Location = New System.Drawing.Point(46, 0)
        Me.SaveSelection.Name = "SaveSelection"
        Me.SaveSelection.Size = New System.Drawing.Size(24, 24)
        Me.SaveSelection.TabIndex = 5
        '
        'MoreClip
        '
        Me.MoreClip.BackgroundImage = My.Resources.OnlyCAD
        Me.MoreClip.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.MoreClip.ImgDown = My.Resources.OnlyCADDown
        Me.MoreClip.ImgNomal = My.Resources.OnlyCAD
        Me.MoreClip.Location = New System.Drawing.Point(69, 0)
        Me.MoreClip.Name = "MoreClip"
        Me.MoreClip.Size = New System.Drawing.Size(24, 24)
        Me.MoreClip.TabIndex = 4
        '
        'OnEye
        '
        Me.OnEye.BackgroundImage = My.Resources.OneEye
        Me.OnEye.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.OnEye.ImgDown = My.Resources.OneEyeDown
        Me.OnEye.ImgNomal = My.Resources.OneEye
        Me.OnEye.Location = New System.Drawing.Point(46, 0)
        Me.OnEye.Name = "OnEye"
        Me.OnEye.Size = New System.Drawing.Size(24, 24)
        Me.OnEye.TabIndex = 3
        '
        'ClipMode
        '
        Me.ClipMode.BackgroundImage = My.Resources.Paste
        Me.ClipMode.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClipMode.ImgDown = My.Resources.PasteDown
        Me.ClipMode.ImgNomal = My.Resources.Paste
        Me.ClipMode.Location = New System.Drawing.Point(23, 0)
        Me.ClipMode.Name = "ClipMode"
        Me.ClipMode.Size = New System.Drawing.Size(24, 24)
        Me.ClipMode.TabIndex = 1
        '
        'ClearAllClip
        '
        Me.ClearAllClip.BackgroundImage = My.Resources.ClearAll
        Me.ClearAllClip.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClearAllClip.ImgDown = My.Resources.ClearAllDown
        Me.ClearAllClip.ImgNomal = My.Resources.ClearAll
        Me.ClearAllClip.Location = New System.Drawing.Point(0, 0)
        Me.ClearAllClip.Name = "ClearAllClip"
        Me.ClearAllClip.Size = New System.Drawing.Size(24, 24)
        Me.ClearAllClip.TabIndex = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel2, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel1, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TitleLabel1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 4)
        Me.TableLayoutPanel1.Cursor = System.Windows.Forms.Cursors.SizeNS
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(6, 6)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 6
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 21.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 47.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(252, 498)
        Me.TableLayoutPanel1.TabIndex = 4
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.AutoScroll = True
        Me.FlowLayoutPanel2.Cursor = System.Windows.Forms.Cursors.Default
        Me.FlowLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(0, 129)
        Me.FlowLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(252, 394)
        Me.FlowLayoutPanel2.TabIndex = 3
        '
        'TitleLabel2
        '
        Me.TitleLabel2.Cursor = System.Windows.Forms.Cursors.Default
        Me.TitleLabel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TitleLabel2.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TitleLabel2.Location = New System.Drawing.Point(0, 26)
        Me.TitleLabel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TitleLabel2.MyText = "保存的选择集"
        Me.TitleLabel2.Name = "TitleLabel2"
        Me.TitleLabel2.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.TitleLabel2.Size = New System.Drawing.Size(252, 21)
        Me.TitleLabel2.TabIndex = 2
        Me.TitleLabel2.Text = "保存的选择集"
        '
        'TitleLabel1
        '
        Me.TitleLabel1.Cursor = System.Windows.Forms.Cursors.Default
        Me.TitleLabel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TitleLabel1.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TitleLabel1.Location = New System.Drawing.Point(0, 26)
        Me.TitleLabel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TitleLabel1.MyText = "双击要粘贴的项"
        Me.TitleLabel1.Name = "TitleLabel1"
        Me.TitleLabel1.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.TitleLabel1.Size = New System.Drawing.Size(252, 21)
        Me.TitleLabel1.TabIndex = 1
        Me.TitleLabel1.Text = "双击要粘贴的项"
        '
        'AniT
        '
        Me.AniT.Interval = 10
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.TitleLabel2)
        Me.Panel2.Controls.Add(Me.ClearSel)
        Me.Panel2.Controls.Add(Me.SetSelSty)
        Me.Panel2.Controls.Add(Me.SaveSelection)
        Me.Panel2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 82)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(252, 47)
        Me.Panel2.TabIndex = 4
        '
        'ClipBoardContent
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "ClipBoardContent"
        Me.Padding = New System.Windows.Forms.Padding(6)
        Me.Size = New System.Drawing.Size(264, 510)
        Me.Panel1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ClipMode As AutoCAD_DuoTab.RecButton
    Friend WithEvents ClearAllClip As AutoCAD_DuoTab.RecButton
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TitleLabel1 As AutoCAD_DuoTab.TitleLabel
    Friend WithEvents Tips As System.Windows.Forms.ToolTip
    Friend WithEvents OnEye As AutoCAD_DuoTab.RecButton
    Friend WithEvents MoreClip As AutoCAD_DuoTab.RecButton
    Friend WithEvents SaveSelection As AutoCAD_DuoTab.RecButton
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents TitleLabel2 As AutoCAD_DuoTab.TitleLabel
    Friend WithEvents AniT As System.Windows.Forms.Timer
    Friend WithEvents ClearSel As AutoCAD_DuoTab.RecButton
    Friend WithEvents SetSelSty As AutoCAD_DuoTab.RecButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel

End Class
