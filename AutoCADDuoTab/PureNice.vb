''' <summary>
''' The borderless form that holds the strip in docked mode: PureSpace.Common.AddPureN puts it as a child window into AutoCAD's main window,
''' above or below the drawing area.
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
