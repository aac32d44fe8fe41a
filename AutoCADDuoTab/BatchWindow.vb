''' <summary>
''' The Lisp batch window (not built, only the type of Com.BatchW).
''' </summary>
Public Class BatchWindow : Inherits Form
End Class
