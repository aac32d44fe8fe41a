''' <summary>
''' 剪贴板面板的共享状态。
''' </summary>
Module CommonUse
    Public ClipBoardPanel As Autodesk.AutoCAD.Windows.PaletteSet
    Public ClipBoardC As ClipBoardContent
    ''' <summary>剪贴板列表的高度（注册表 ClipBoardHeight）。</summary>
    Public ClipBoardHeight As Integer
    ''' <summary>最后一个图纸关闭前面板是否可见。</summary>
    Public PreVi As Boolean
    ''' <summary>双击动作：1 发送粘贴命令，0 复制到系统剪贴板（注册表 DBMODE）。</summary>
    Public DbMode As Integer = 1
    ''' <summary>1 捕捉所有数据，0 仅捕捉 AutoCAD 图元（注册表 AllClip）。</summary>
    Public AllClip As Integer = 0
    ''' <summary>选择集模式：0 重载，1 叠加（注册表 SelSty）。</summary>
    Public SelSty As Integer = 0
    ''' <summary>1 仅面板可见时捕捉，0 总是捕捉（仅本次运行）。</summary>
    Public OneEyeMode As Integer = 0
    ''' <summary>AutoCAD 放入剪贴板的图元数据格式名，随版本而定（R20 为 AutoCAD.r20）。</summary>
    Public ReadOnly Property Fs As String
        Get
            Return "AutoCAD.r" & Autodesk.AutoCAD.ApplicationServices.Core.Application.Version.Major
        End Get
    End Property
End Module
