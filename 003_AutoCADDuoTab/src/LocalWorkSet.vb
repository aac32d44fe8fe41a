''' <summary>
''' 局域网消息设置。
''' </summary>
Public Class LocalWorkSet : Inherits Form
    Friend WithEvents CeButton3 As New CeButton
End Class
