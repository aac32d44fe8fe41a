''' <summary>
''' 手势轨迹中的一段：取其较大轴的方向，Count 为同方向连续的段数。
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
    ''' 屏幕坐标，Y 向下增大；两轴等长时算作水平，没有移动则无方向。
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
