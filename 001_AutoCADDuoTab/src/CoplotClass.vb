Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
''' <summary>
''' 多图打印的图框分析。
''' </summary>
Public Class CoplotClass
    ''' <summary>当前打开的多图打印窗口（窗口关闭时清空）。</summary>
    Public Shared PlotForm As CoPlotForm

    ''' <summary>包含所有对象的范围。</summary>
    Public Shared Function GetSelectExtent3d(ByVal Tr As Transaction, ByVal IDs As ObjectId()) As Extents3d
        Dim Ext As Extents3d
        For i As Integer = 0 To IDs.Length - 1
            Dim EntExt As Extents3d = CType(Tr.GetObject(IDs(i), OpenMode.ForRead), Entity).GeometricExtents
            If i = 0 Then Ext = EntExt Else Ext.AddExtents(EntExt)
        Next
        Return Ext
    End Function

    ''' <summary>只保留可能构成图框的对象：块参照、直线、多段线、视口。</summary>
    Public Shared Function FiltrateIDs(ByVal Tr As Transaction, ByVal Ed As Editor, ByVal IDs As ObjectId()) As ObjectId()
        Dim Kept As New List(Of ObjectId)
        For Each ID As ObjectId In IDs
            Dim Obj As DBObject = Tr.GetObject(ID, OpenMode.ForRead)
            If TypeOf Obj Is BlockReference OrElse TypeOf Obj Is Line OrElse TypeOf Obj Is Polyline OrElse TypeOf Obj Is Viewport Then Kept.Add(ID)
        Next
        Return Kept.ToArray()
    End Function

    ''' <summary>
    ''' 找出所有图框（闭合矩形）：块参照或视口的范围、矩形多段线、首尾相接的四条直线；
    ''' 位于其他图框内的图框（以及重复的图框）被去掉。
    ''' </summary>
    Public Shared Function GetTKList(ByVal Tr As Transaction, ByVal IDs As ObjectId()) As List(Of Extents3d)
        Dim Frames As New List(Of Extents3d)
        Dim HLines As New Dictionary(Of String, List(Of Extents3d))    '水平线，按左右端点分组
        Dim VLines As New HashSet(Of String)                           '竖直线：x,下端,上端
        For Each ID As ObjectId In IDs
            Dim Ent As Entity = TryCast(Tr.GetObject(ID, OpenMode.ForRead), Entity)
            If Ent Is Nothing Then Continue For
            Dim Ext As Extents3d = Ent.GeometricExtents
            If TypeOf Ent Is BlockReference OrElse TypeOf Ent Is Viewport Then
                Frames.Add(Ext)
            ElseIf TypeOf Ent Is Polyline Then
                If IsRectangle(CType(Ent, Polyline), Ext) Then Frames.Add(Ext)
            ElseIf TypeOf Ent Is Line Then
                ' 直线的范围即其端点：高为零是水平线，宽为零是竖直线
                If Ext.MinPoint.Y = Ext.MaxPoint.Y AndAlso Ext.MinPoint.X < Ext.MaxPoint.X Then
                    Dim LineKey As String = Key(Ext.MinPoint.X, Ext.MaxPoint.X)
                    If Not HLines.ContainsKey(LineKey) Then HLines(LineKey) = New List(Of Extents3d)
                    HLines(LineKey).Add(Ext)
                ElseIf Ext.MinPoint.X = Ext.MaxPoint.X AndAlso Ext.MinPoint.Y < Ext.MaxPoint.Y Then
                    VLines.Add(Key(Ext.MinPoint.X, Ext.MinPoint.Y, Ext.MaxPoint.Y))
                End If
            End If
        Next
        ' 两条等长的水平线，左右两端各有一条竖直线连接，构成一个矩形
        For Each Group As List(Of Extents3d) In HLines.Values
            For Each Low As Extents3d In Group
                For Each High As Extents3d In Group
                    If High.MinPoint.Y <= Low.MinPoint.Y Then Continue For
                    If VLines.Contains(Key(Low.MinPoint.X, Low.MinPoint.Y, High.MinPoint.Y)) AndAlso VLines.Contains(Key(Low.MaxPoint.X, Low.MinPoint.Y, High.MinPoint.Y)) Then
                        Frames.Add(New Extents3d(Low.MinPoint, High.MaxPoint))
                    End If
                Next
            Next
        Next
        ' 去掉位于其他图框内的图框；范围相同的只保留第一个
        Dim TKList As New List(Of Extents3d)
        For i As Integer = 0 To Frames.Count - 1
            Dim Inner As Boolean = False
            For j As Integer = 0 To Frames.Count - 1
                If j <> i AndAlso Contains(Frames(j), Frames(i)) AndAlso (j < i OrElse Not Contains(Frames(i), Frames(j))) Then Inner = True : Exit For
            Next
            If Not Inner Then TKList.Add(Frames(i))
        Next
        Return TKList
    End Function

    ''' <summary>闭合且各顶点依次沿坐标轴走过范围的四个角。</summary>
    Private Shared Function IsRectangle(ByVal Pl As Polyline, ByVal Ext As Extents3d) As Boolean
        Dim Pts As New List(Of Point2d)
        For i As Integer = 0 To Pl.NumberOfVertices - 1
            Pts.Add(Pl.GetPoint2dAt(i))
        Next
        ' 末点与首点重合也算闭合
        If Pts.Count > 4 AndAlso Pts(0).X = Pts(Pts.Count - 1).X AndAlso Pts(0).Y = Pts(Pts.Count - 1).Y Then
            Pts.RemoveAt(Pts.Count - 1)
        ElseIf Not Pl.Closed Then
            Return False
        End If
        If Pts.Count <> 4 Then Return False
        Dim Corners As New HashSet(Of String)
        For i As Integer = 0 To 3
            Dim Pt As Point2d = Pts(i), NextPt As Point2d = Pts((i + 1) Mod 4)
            If (Pt.X <> Ext.MinPoint.X AndAlso Pt.X <> Ext.MaxPoint.X) OrElse (Pt.Y <> Ext.MinPoint.Y AndAlso Pt.Y <> Ext.MaxPoint.Y) Then Return False
            If Pt.X <> NextPt.X AndAlso Pt.Y <> NextPt.Y Then Return False
            Corners.Add(Key(Pt.X, Pt.Y))
        Next
        Return Corners.Count = 4
    End Function

    Private Shared Function Contains(ByVal Outer As Extents3d, ByVal Inner As Extents3d) As Boolean
        Return Outer.MinPoint.X <= Inner.MinPoint.X AndAlso Outer.MinPoint.Y <= Inner.MinPoint.Y AndAlso Outer.MaxPoint.X >= Inner.MaxPoint.X AndAlso Outer.MaxPoint.Y >= Inner.MaxPoint.Y
    End Function

    Private Shared Function Key(ByVal ParamArray Values() As Double) As String
        Dim Parts(Values.Length - 1) As String
        For i As Integer = 0 To Values.Length - 1
            Parts(i) = Math.Round(Values(i), 6).ToString(Globalization.CultureInfo.InvariantCulture)
        Next
        Return String.Join(",", Parts)
    End Function
End Class
