Imports Autodesk.AutoCAD.DatabaseServices
''' <summary>
''' The 8 orders of frames (matching sort0 to sort7 and the items of TKSortStyle):
''' 0 across, top left to bottom right; 1 across, top right to bottom left; 2 across, bottom left to top right; 3 across, bottom right to top left;
''' 4 down, top left to bottom right; 5 down, bottom left to top right; 6 down, top right to bottom left; 7 down, bottom right to top left.
''' Across goes by rows (left and right compared within a row, up and down between rows), down by columns (up and down within a column, left and right between columns).
''' When a frame's centre falls within another frame's height (width, going down), the two are in the same row (column).
''' </summary>
Public Class CustomSort : Implements IComparer(Of Extents3d)
    Dim Style As Byte
    Public Sub New(ByVal Style As Byte)
        Me.Style = Style
    End Sub
    Public Function Compare(ByVal TK1 As Extents3d, ByVal TK2 As Extents3d) As Integer Implements IComparer(Of Extents3d).Compare
        Dim LeftFirst As Boolean = (Style = 0 Or Style = 2 Or Style = 4 Or Style = 5)
        Dim TopFirst As Boolean = (Style = 0 Or Style = 1 Or Style = 4 Or Style = 6)
        Dim ByX As Integer = If(LeftFirst, 1, -1) * (TK1.MinPoint.X + TK1.MaxPoint.X).CompareTo(TK2.MinPoint.X + TK2.MaxPoint.X)
        Dim ByY As Integer = If(TopFirst, -1, 1) * (TK1.MinPoint.Y + TK1.MaxPoint.Y).CompareTo(TK2.MinPoint.Y + TK2.MaxPoint.Y)
        If Style < 4 Then
            Return If(SameBand(TK1.MinPoint.Y, TK1.MaxPoint.Y, TK2.MinPoint.Y, TK2.MaxPoint.Y), ByX, ByY)
        Else
            Return If(SameBand(TK1.MinPoint.X, TK1.MaxPoint.X, TK2.MinPoint.X, TK2.MaxPoint.X), ByY, ByX)
        End If
    End Function

    Private Shared Function SameBand(ByVal Min1 As Double, ByVal Max1 As Double, ByVal Min2 As Double, ByVal Max2 As Double) As Boolean
        Dim C1 As Double = (Min1 + Max1) / 2, C2 As Double = (Min2 + Max2) / 2
        Return (C1 >= Min2 AndAlso C1 <= Max2) OrElse (C2 >= Min1 AndAlso C2 <= Max1)
    End Function
End Class
