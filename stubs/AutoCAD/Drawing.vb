' Stand-in for AutoCAD: the drawing file format standing in for .dwg. Plain text: the first line is the
' version code a DWG file starts with (AC1027), then one entity a line:
'   LINE x1 y1 x2 y2 | LWPOLYLINE x1 y1 x2 y2 … | INSERT name x1 y1 x2 y2 (block and its extents) | VIEWPORT x1 y1 x2 y2
' Handles are given in file order.
Imports System.Globalization
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

Namespace AcadStandIn

    Friend Module Drawing
        Friend Const Version As String = "AC1027"
        Private ReadOnly Kinds As New Dictionary(Of String, Type) From {
            {"LINE", GetType(Line)}, {"LWPOLYLINE", GetType(Polyline)}, {"INSERT", GetType(BlockReference)}, {"VIEWPORT", GetType(Viewport)}}

        Friend Function DxfName(ByVal e As Entity) As String
            Return Kinds.First(Function(k) k.Value Is e.GetType()).Key
        End Function

        Friend Sub Read(ByVal db As Database, ByVal path As String)
            Dim lines As String() = IO.File.ReadAllLines(path)
            If lines.Length = 0 OrElse lines(0).Trim() <> Version Then Throw New IO.InvalidDataException(path & " is not a drawing file (" & Version & ").")
            For n As Integer = 1 To lines.Length - 1
                Dim w As String() = lines(n).Split({" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                If w.Length = 0 Then Continue For
                Dim t As Type = Nothing
                If Not Kinds.TryGetValue(w(0).ToUpperInvariant(), t) Then Throw New IO.InvalidDataException(path & " line " & (n + 1) & ": unknown entity " & w(0))
                Dim e As Entity = CType(Activator.CreateInstance(t), Entity)
                Dim first As Integer = 1
                If TypeOf e Is BlockReference AndAlso w.Length > 1 Then CType(e, BlockReference).BlockName = w(1) : first = 2
                Dim v As New List(Of Double)
                For k As Integer = first To w.Length - 1
                    Dim d As Double
                    If Not Double.TryParse(w(k), NumberStyles.Float, CultureInfo.InvariantCulture, d) Then Exit For
                    v.Add(d)
                Next
                If v.Count <> w.Length - first OrElse v.Count Mod 2 = 1 OrElse v.Count < 4 OrElse (t IsNot GetType(Polyline) AndAlso v.Count <> 4) Then
                    Throw New IO.InvalidDataException(path & " line " & (n + 1) & ": bad coordinates")
                End If
                For k As Integer = 0 To v.Count - 1 Step 2
                    e.Points.Add(New Point2d(v(k), v(k + 1)))
                Next
                db.Append(e)
            Next
        End Sub

        Friend Sub Write(ByVal db As Database, ByVal path As String)
            Dim text As New Text.StringBuilder(Version & vbLf)
            For Each e As Entity In db.Entities
                text.Append(DxfName(e))
                If TypeOf e Is BlockReference Then text.Append(" " & CType(e, BlockReference).BlockName)
                For Each p As Point2d In e.Points
                    text.Append(String.Format(CultureInfo.InvariantCulture, " {0} {1}", p.X, p.Y))
                Next
                text.Append(vbLf)
            Next
            IO.File.WriteAllText(path, text.ToString())
        End Sub

        ''' <summary>The row text of an entity in the drawing list.</summary>
        Friend Function Describe(ByVal e As Entity) As String
            Dim s As String = If(TypeOf e Is BlockReference, CType(e, BlockReference).BlockName & " ", "")
            Return s & String.Join(" ", e.Points.Select(Function(p) String.Format(CultureInfo.InvariantCulture, "({0},{1})", p.X, p.Y)))
        End Function
    End Module

End Namespace
