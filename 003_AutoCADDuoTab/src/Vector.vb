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
    Public Sub New(ByVal P1 As Point, ByVal P2 As Point)
        Throw New NotImplementedException()
    End Sub
End Class
