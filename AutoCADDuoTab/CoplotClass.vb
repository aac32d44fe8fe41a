Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
''' <summary>
''' Frame analysis for batch plotting.
''' </summary>
Public Class CoplotClass
    ''' <summary>The batch plot window now open (cleared when the window closes).</summary>
    Public Shared PlotForm As CoPlotForm

    ''' <summary>The extents that hold all the objects.</summary>
    Public Shared Function GetSelectExtent3d(ByVal Tr As Transaction, ByVal IDs As ObjectId()) As Extents3d
        Dim Ext As Extents3d
        For i As Integer = 0 To IDs.Length - 1
            Dim EntExt As Extents3d = CType(Tr.GetObject(IDs(i), OpenMode.ForRead), Entity).GeometricExtents
            If i = 0 Then Ext = EntExt Else Ext.AddExtents(EntExt)
        Next
        Return Ext
    End Function

    ''' <summary>Keeps only the objects that can make up a frame: block references, lines, polylines, viewports.</summary>
    Public Shared Function FiltrateIDs(ByVal Tr As Transaction, ByVal Ed As Editor, ByVal IDs As ObjectId()) As ObjectId()
        Dim Kept As New List(Of ObjectId)
        For Each ID As ObjectId In IDs
            Dim Obj As DBObject = Tr.GetObject(ID, OpenMode.ForRead)
            If TypeOf Obj Is BlockReference OrElse TypeOf Obj Is Line OrElse TypeOf Obj Is Polyline OrElse TypeOf Obj Is Viewport Then Kept.Add(ID)
        Next
        Return Kept.ToArray()
    End Function

    ''' <summary>
    ''' Finds all frames (closed rectangles): the extents of block references or viewports, rectangular polylines, four lines joined end to end;
    ''' frames inside other frames (and duplicate frames) are removed.
    ''' </summary>
    Public Shared Function GetTKList(ByVal Tr As Transaction, ByVal IDs As ObjectId()) As List(Of Extents3d)
        Dim Frames As New List(Of Extents3d)
        Dim HLines As New Dictionary(Of String, List(Of Extents3d))    'horizontal lines, grouped by left and right ends
        Dim VLines As New HashSet(Of String)                           'vertical lines: x,bottom,top
        For Each ID As ObjectId In IDs
            Dim Ent As Entity = TryCast(Tr.GetObject(ID, OpenMode.ForRead), Entity)
            If Ent IsNot Nothing Then
                Dim Ext As Extents3d = Ent.GeometricExtents
                If TypeOf Ent Is BlockReference OrElse TypeOf Ent Is Viewport Then
                    Frames.Add(Ext)
                ElseIf TypeOf Ent Is Polyline Then
                    If IsRectangle(CType(Ent, Polyline), Ext) Then Frames.Add(Ext)
                ElseIf TypeOf Ent Is Line Then
                    ' A line's extents are its end points: zero height is a horizontal line, zero width a vertical one
                    If Ext.MinPoint.Y = Ext.MaxPoint.Y AndAlso Ext.MinPoint.X < Ext.MaxPoint.X Then
                        Dim LineKey As String = Key(Ext.MinPoint.X, Ext.MaxPoint.X)
                        If Not HLines.ContainsKey(LineKey) Then HLines(LineKey) = New List(Of Extents3d)
                        HLines(LineKey).Add(Ext)
                    ElseIf Ext.MinPoint.X = Ext.MaxPoint.X AndAlso Ext.MinPoint.Y < Ext.MaxPoint.Y Then
                        VLines.Add(Key(Ext.MinPoint.X, Ext.MinPoint.Y, Ext.MaxPoint.Y))
                    End If
                End If
            End If
        Next
        ' Two horizontal lines of equal length, joined at the left and right ends by a vertical line each, make a rectangle
        For Each Group As List(Of Extents3d) In HLines.Values
            For Each Low As Extents3d In Group
                For Each High As Extents3d In Group
                    If High.MinPoint.Y > Low.MinPoint.Y Then
                        If VLines.Contains(Key(Low.MinPoint.X, Low.MinPoint.Y, High.MinPoint.Y)) AndAlso VLines.Contains(Key(Low.MaxPoint.X, Low.MinPoint.Y, High.MinPoint.Y)) Then
                            Frames.Add(New Extents3d(Low.MinPoint, High.MaxPoint))
                        End If
                    End If
                Next
            Next
        Next
        ' Remove frames inside other frames; of frames with the same extents only the first is kept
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

    ''' <summary>Closed, its vertices going in turn along the axes through the four corners of the extents.</summary>
    Private Shared Function IsRectangle(ByVal Pl As Polyline, ByVal Ext As Extents3d) As Boolean
        Dim Pts As New List(Of Point2d)
        For i As Integer = 0 To Pl.NumberOfVertices - 1
            Pts.Add(Pl.GetPoint2dAt(i))
        Next
        ' A last point on the first point also counts as closed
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
