''' <summary>
''' 主题：插件目录下 "AutoCAD DuoTab Themes" 中的 *.dtheme 文件。
''' </summary>
Public Class ThemeClass
    Public Shared Sub ResetTheme()
        Throw New NotImplementedException()
    End Sub
    Public Shared Function SetTheme(ByVal Name As String) As Boolean
        Throw New NotImplementedException()
    End Function
    Public Shared Function GetThum(ByVal Name As String) As Object()
        Throw New NotImplementedException()
    End Function
End Class
