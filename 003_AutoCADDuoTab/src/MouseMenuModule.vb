Imports Autodesk.AutoCAD.ApplicationServices
''' <summary>
''' 悬浮菜单的设置与状态（MouseMenuSettting 写入注册表，插件启动时读入）。
''' </summary>
Module MouseMenuMod
    Public UseMM As Boolean = False
    Public MMS As MouseMenuSettting
    Public MMPos As Short = 1
    Public MM_Max As Integer = 4
    Public MM_CPos As Integer = 0
    Public MM_Op As Integer = 90
    Public MM_Dis As Integer = 105
    Public MM_Lost As Boolean = False
    Public MMWindow As New Dictionary(Of String, MouseMenuWindow)
    Public MM_Keys As New List(Of String)
    Public CurrentMM As MouseMenuWindow
    Public LastPoint As Point

    Public Sub SelectChange(ByVal sender As Object, ByVal e As EventArgs, Optional ByVal ReShow As Boolean = False)
        Throw New NotImplementedException()
    End Sub
End Module
