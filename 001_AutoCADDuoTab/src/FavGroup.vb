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
        Using RegKey As Microsoft.Win32.RegistryKey = Key()
            ' 按序号排列，序号相同的保持原来的先后
            Dim ValueNames As New List(Of String)
            For Each ValueName As String In RegKey.GetValueNames()
                Dim Index As Integer = ValueNames.Count
                Do While Index > 0 AndAlso Val(ValueNames(Index - 1)) > Val(ValueName)
                    Index -= 1
                Loop
                ValueNames.Insert(Index, ValueName)
            Next
            For Each ValueName As String In ValueNames
                Files.Add(RegKey.GetValue(ValueName))
            Next
        End Using
    End Sub
    ''' <summary>
    ''' 已收藏的不再添加；添加后收藏夹按钮闪一下。
    ''' </summary>
    Public Sub Add(ByVal FileName As String)
        For Each FavFile As String In Files
            If String.Equals(FavFile, FileName, StringComparison.OrdinalIgnoreCase) Then Exit Sub
        Next
        Files.Add(FileName)
        Save()
        If Com.TP IsNot Nothing Then Com.TP.FlashWorkGroup()
    End Sub
    Public Sub Remove(ByVal FileName As String)
        For i As Integer = Files.Count - 1 To 0 Step -1
            If String.Equals(Files(i), FileName, StringComparison.OrdinalIgnoreCase) Then Files.RemoveAt(i)
        Next
        Save()
    End Sub
    Private Sub Save()
        Using RegKey As Microsoft.Win32.RegistryKey = Key()
            For Each ValueName As String In RegKey.GetValueNames()
                RegKey.DeleteValue(ValueName)
            Next
            For I As Integer = 0 To Files.Count - 1
                RegKey.SetValue(I.ToString(), Files(I))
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
        Dim DocPoint As Point3d
        TryGetValue(Doc, DocPoint)
        Return DocPoint
    End Function

    ''' <summary>
    ''' SynTimer 每次调用。刚切换到的图纸只记下它的视图，不带动其它图纸。
    ''' </summary>
    Public Sub Follow()
        Dim Doc As Document = Acad.DocumentManager.MdiActiveDocument
        If Doc Is Nothing Then Exit Sub
        Dim ViewCenter As Point3d = Acad.GetSystemVariable("VIEWCTR")
        Dim ViewSize As Double = Acad.GetSystemVariable("VIEWSIZE")
        If Doc Is Last AndAlso ViewCenter.X = LastCenter.X AndAlso ViewCenter.Y = LastCenter.Y AndAlso ViewSize = LastSize Then Exit Sub
        Dim Moved As Boolean = Doc Is Last
        Last = Doc
        LastCenter = ViewCenter
        LastSize = ViewSize
        If Not Moved Then Exit Sub
        Dim MyBasePoint As Point3d = BasePoint(Doc)
        For Each acDoc As Document In Acad.DocumentManager
            If acDoc Is Doc Then Continue For
            Dim DocPoint As Point3d = BasePoint(acDoc)
            Using acView As ViewTableRecord = acDoc.Editor.GetCurrentView()
                ' 保持该图纸窗口的宽高比
                acView.Width = ViewSize * acView.Width / acView.Height
                acView.Height = ViewSize
                acView.CenterPoint = New Point2d(ViewCenter.X - MyBasePoint.X + DocPoint.X, ViewCenter.Y - MyBasePoint.Y + DocPoint.Y)
                acDoc.Editor.SetCurrentView(acView)
            End Using
        Next
    End Sub
End Class
