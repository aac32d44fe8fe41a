Imports System.IO.Packaging
''' <summary>
''' 主题：插件目录下 "AutoCAD DuoTab Themes" 中的 *.dtheme 文件。它是一个 zip 包（System.IO.Packaging），
''' 内含标签图片 L.png、M.png、R.png（左、中、右）与当前图纸的 L2.png、M2.png、R2.png，
''' 以及说明文字 Theme.txt（UTF-8，"/n" 为换行）。
''' M.png 兼作 AboutTab 的预览图。主题名不分大小写（AboutTab 列出的是大写名）。
''' </summary>
Public Class ThemeClass
    Shared ReadOnly TabParts As String() = {"L", "M", "R", "L2", "M2", "R2"}

    ''' <summary>
    ''' 把主题的图片放到 Com 的标签图片上；主题不存在、读不出或缺少标签图片时返回 False，图片不变。
    ''' </summary>
    Public Shared Function SetTheme(ByVal Name As String) As Boolean
        Dim Theme As Dictionary(Of String, Object)
        Try
            Theme = ReadTheme(Name)
        Catch ex As Exception
            Return False
        End Try
        If Theme Is Nothing Then Return False
        For Each Part As String In TabParts
            If Not Theme.ContainsKey(Part) Then Return False
        Next
        Com.LL = Theme("L")
        Com.ML = Theme("M")
        Com.RL = Theme("R")
        Com.LL2 = Theme("L2")
        Com.ML2 = Theme("M2")
        Com.RL2 = Theme("R2")
        Return True
    End Function

    ''' <summary>
    ''' 恢复内置（My.Resources）的标签图片。
    ''' </summary>
    Public Shared Sub ResetTheme()
        Com.LL = My.Resources.L
        Com.ML = My.Resources.M
        Com.RL = My.Resources.R
        Com.LL2 = My.Resources.L2
        Com.ML2 = My.Resources.M2
        Com.RL2 = My.Resources.R2
    End Sub

    ''' <summary>
    ''' (0) 预览图（主题的 M.png），(1) 说明文字（没有时为空）。主题不存在或读不出时抛出异常。
    ''' </summary>
    Public Shared Function GetThum(ByVal Name As String) As Object()
        Dim Theme As Dictionary(Of String, Object) = ReadTheme(Name)
        If Theme Is Nothing Then Throw New IO.FileNotFoundException("没有主题 " & Name)
        Return New Object() {Theme("M"), If(Theme.ContainsKey("Theme"), Theme("Theme"), "")}
    End Function

    ''' <summary>
    ''' 主题包的各部分，按不含扩展名的部件名：图片为 Bitmap，Theme.txt 为 String。没有这个主题时为 Nothing。
    ''' </summary>
    Private Shared Function ReadTheme(ByVal Name As String) As Dictionary(Of String, Object)
        Dim Dir As String = IO.Path.Combine(My.Application.Info.DirectoryPath, "AutoCAD DuoTab Themes")
        If Name = "" OrElse Not IO.Directory.Exists(Dir) Then Return Nothing
        Dim ThemeFile As String = Nothing
        For Each FileName As String In IO.Directory.GetFiles(Dir, "*.dtheme")
            If String.Equals(IO.Path.GetFileNameWithoutExtension(FileName), Name, StringComparison.OrdinalIgnoreCase) Then
                ThemeFile = FileName
                Exit For
            End If
        Next
        If ThemeFile Is Nothing Then Return Nothing
        Dim Theme As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Com.ZipPackaging = Package.Open(ThemeFile, IO.FileMode.Open, IO.FileAccess.Read)
        Try
            For Each Part As PackagePart In Com.ZipPackaging.GetParts()
                Dim PartName As String = IO.Path.GetFileName(Part.Uri.OriginalString)
                Using PartStream As IO.Stream = Part.GetStream()
                    If PartName.EndsWith(".png", StringComparison.OrdinalIgnoreCase) Then
                        ' 复制一份，图片不再依赖包中的流
                        Using PartImg As New Bitmap(PartStream)
                            Theme(IO.Path.GetFileNameWithoutExtension(PartName)) = New Bitmap(PartImg)
                        End Using
                    ElseIf PartName.Equals("Theme.txt", StringComparison.OrdinalIgnoreCase) Then
                        Theme("Theme") = New IO.StreamReader(PartStream, System.Text.Encoding.UTF8).ReadToEnd()
                    End If
                End Using
            Next
        Finally
            Com.ZipPackaging.Close()
            Com.ZipPackaging = Nothing
        End Try
        Return Theme
    End Function
End Class
