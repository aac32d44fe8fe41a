Imports Autodesk.AutoCAD.DatabaseServices
''' <summary>
''' 图框的 8 种排列顺序（对应 sort0～sort7 和 TKSortStyle 的各项）：
''' 0 横向，左上右下；1 横向，右上左下；2 横向，左下右上；3 横向，右下左上；
''' 4 竖向，左上右下；5 竖向，左下右上；6 竖向，右上左下；7 竖向，右下左上。
''' 横向按行排（行内比较左右，行间比较上下），竖向按列排（列内比较上下，列间比较左右）。
''' 一个图框的中心落在另一个图框的高度（竖向为宽度）内，两者就在同一行（列）。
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
