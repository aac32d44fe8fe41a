' Stand-in for AutoCAD: the points of Autodesk.AutoCAD.Geometry that the add-in uses.
Imports System.Globalization

Namespace Autodesk.AutoCAD.Geometry

    Public Structure Point3d
        ''' <summary>
        ''' X, Y and Z are fields here, while AutoCAD's Point3d exposes them as read-only
        ''' properties.
        ''' </summary>
        Public ReadOnly X, Y, Z As Double

        Public Sub New(ByVal x As Double, ByVal y As Double, ByVal z As Double)
            Me.X = x : Me.Y = y : Me.Z = z
        End Sub

        Public Overrides Function ToString() As String
            Return String.Format(CultureInfo.InvariantCulture, "({0},{1},{2})", X, Y, Z)
        End Function
    End Structure

    Public Structure Point2d
        Public ReadOnly X, Y As Double

        Public Sub New(ByVal x As Double, ByVal y As Double)
            Me.X = x : Me.Y = y
        End Sub

        Public Overrides Function ToString() As String
            Return String.Format(CultureInfo.InvariantCulture, "({0},{1})", X, Y)
        End Function
    End Structure

End Namespace
