Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Acad = Autodesk.AutoCAD.ApplicationServices.Application

''' <summary>
''' 收藏夹：收藏的图纸，保存在注册表中（本插件项下的 FavGroup 子项，值名为序号）。
''' </summary>
Public Class FavGroup
    Public Files As New List(Of String)
    Public Sub New()
        Using K As Microsoft.Win32.RegistryKey = Key()
            For Each N As String In K.GetValueNames().OrderBy(Function(S) Val(S))
                Files.Add(K.GetValue(N))
            Next
        End Using
    End Sub
    ''' <summary>
    ''' 已收藏的不再添加；添加后收藏夹按钮闪一下。
    ''' </summary>
    Public Sub Add(ByVal FileName As String)
        If Files.Contains(FileName, StringComparer.OrdinalIgnoreCase) Then Exit Sub
        Files.Add(FileName)
        Save()
        If Com.TP IsNot Nothing Then Com.TP.FlashWorkGroup()
    End Sub
    Public Sub Remove(ByVal FileName As String)
        Files.RemoveAll(Function(F) String.Equals(F, FileName, StringComparison.OrdinalIgnoreCase))
        Save()
    End Sub
    Private Sub Save()
        Using K As Microsoft.Win32.RegistryKey = Key()
            For Each N As String In K.GetValueNames()
                K.DeleteValue(N)
            Next
            For I As Integer = 0 To Files.Count - 1
                K.SetValue(I.ToString(), Files(I))
            Next
        End Using
    End Sub
    Private Shared Function Key() As Microsoft.Win32.RegistryKey
        Return My.Computer.Registry.CurrentUser.CreateSubKey(DocumentsTabPanel.AppKeyName & "\FavGroup")
    End Function
End Class

''' <summary>
''' 同步滚动中的图纸及其基准点（未指定的为原点）：当前图纸的视图移动或缩放时，其它打开的图纸随之移动、缩放，
''' 各自的基准点对齐当前图纸的基准点。
''' </summary>
Public Class SynDocs
    Inherits Dictionary(Of Document, Point3d)
    ''' <summary>
    ''' 上次看到的当前图纸及其视图（VIEWCTR、VIEWSIZE）；LastSize 设为 NaN 则下次按当前视图重新对齐。
    ''' </summary>
    Friend Last As Document, LastCenter As Point3d, LastSize As Double

    Public Function BasePoint(ByVal Doc As Document) As Point3d
        Dim P As Point3d
        TryGetValue(Doc, P)
        Return P
    End Function

    ''' <summary>
    ''' SynTimer 每次调用。刚切换到的图纸只记下它的视图，不带动其它图纸。
    ''' </summary>
    Public Sub Follow()
        Dim Doc As Document = Acad.DocumentManager.MdiActiveDocument
        If Doc Is Nothing Then Exit Sub
        Dim C As Point3d = Acad.GetSystemVariable("VIEWCTR")
        Dim S As Double = Acad.GetSystemVariable("VIEWSIZE")
        If Doc Is Last AndAlso C.X = LastCenter.X AndAlso C.Y = LastCenter.Y AndAlso S = LastSize Then Exit Sub
        Dim Moved As Boolean = Doc Is Last
        Last = Doc : LastCenter = C : LastSize = S
        If Not Moved Then Exit Sub
        Dim P As Point3d = BasePoint(Doc)
        For Each D As Document In Acad.DocumentManager
            If D Is Doc Then Continue For
            Dim Q As Point3d = BasePoint(D)
            Using V As ViewTableRecord = D.Editor.GetCurrentView()
                ' 保持该图纸窗口的宽高比
                V.Width = S * V.Width / V.Height
                V.Height = S
                V.CenterPoint = New Point2d(C.X - P.X + Q.X, C.Y - P.Y + Q.Y)
                D.Editor.SetCurrentView(V)
            End Using
        Next
    End Sub
End Class
