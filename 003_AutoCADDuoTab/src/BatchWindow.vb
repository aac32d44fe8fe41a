''' <summary>
''' Lisp批处理窗口（未实现，仅为 Com.BatchW 的类型）。
''' </summary>
Public Class BatchWindow : Inherits Form
End Class
