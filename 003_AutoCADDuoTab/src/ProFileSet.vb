''' <summary>
''' 选择不加载 DuoTab 的 AutoCAD 配置。
''' </summary>
Public Class ProFileSet : Inherits Form
End Class
