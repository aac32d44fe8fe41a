''' <summary>
''' 基础模式下承载标签栏的无边框窗体。
''' </summary>
Public Class PureNice : Inherits Form
End Class
