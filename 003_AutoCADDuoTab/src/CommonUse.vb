''' <summary>
''' 剪贴板面板的共享状态。
''' </summary>
Module CommonUse
    Public ClipBoardPanel As Autodesk.AutoCAD.Windows.PaletteSet
    Public ClipBoardC As ClipBoardContent
    Public ClipBoardHeight As Integer
    Public PreVi As Boolean
    Public DbMode As Integer = 1
    Public AllClip As Integer = 0
    Public SelSty As Integer = 0
    Public OneEyeMode As Integer = 0
    Public Fs As String = "AutoCAD.r20"
End Module
