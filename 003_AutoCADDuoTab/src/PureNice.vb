''' <summary>
''' 基础模式下承载标签栏的无边框窗体：PureSpace.Common.AddPureN 把它作为子窗口放进 AutoCAD 主窗口，
''' 位于图纸区的上方或下方。
''' </summary>
Public Class PureNice : Inherits Form
    Public Sub New()
        Me.FormBorderStyle = FormBorderStyle.None
        Me.ShowInTaskbar = False
        Me.AutoScaleMode = AutoScaleMode.None
        Me.TopLevel = False
        Me.Size = New Size(300, 25)
    End Sub
End Class
