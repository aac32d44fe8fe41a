''' <summary>
''' 重新初始化 DuoTab 的设置。
''' </summary>
Public Class IniApp : Inherits Form
End Class
