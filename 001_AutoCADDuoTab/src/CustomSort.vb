Imports Autodesk.AutoCAD.DatabaseServices
''' <summary>
''' 图框的 8 种排列顺序（对应 sort0～sort7）。
''' </summary>
Public Class CustomSort : Implements IComparer(Of Extents3d)
    Dim Style As Byte
    Public Sub New(ByVal Style As Byte)
        Me.Style = Style
    End Sub
    Public Function Compare(ByVal x As Extents3d, ByVal y As Extents3d) As Integer Implements IComparer(Of Extents3d).Compare
        Throw New NotImplementedException()
    End Function
End Class
