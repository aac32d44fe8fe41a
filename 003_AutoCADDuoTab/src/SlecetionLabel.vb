''' <summary>
''' 一个保存的选择集，Tag 为所属图纸名。
''' </summary>
Public Class SlecetionLabel : Inherits Button
    Public ClipData As Autodesk.AutoCAD.DatabaseServices.ObjectId()
End Class
