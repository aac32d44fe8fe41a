''' <summary>
''' One segment of a gesture track: takes the direction of its larger axis; Count is the number of consecutive segments in that direction.
''' </summary>
Public Enum VectorDirection
    None
    Left
    Right
    Up
    Down
End Enum

Public Class Vector
    Public Direction As VectorDirection
    Public Count As Integer = 1
    ''' <summary>
    ''' Screen coordinates, Y growing downwards; equal axes count as horizontal, no movement has no direction.
    ''' </summary>
    Public Sub New(ByVal P1 As Point, ByVal P2 As Point)
        Dim DX As Integer = P2.X - P1.X, DY As Integer = P2.Y - P1.Y
        If DX = 0 And DY = 0 Then
            Direction = VectorDirection.None
        ElseIf Math.Abs(DX) >= Math.Abs(DY) Then
            Direction = IIf(DX > 0, VectorDirection.Right, VectorDirection.Left)
        Else
            Direction = IIf(DY > 0, VectorDirection.Down, VectorDirection.Up)
        End If
    End Sub
End Class
