Imports System.IO.Packaging
''' <summary>
''' Themes: the *.dtheme files in "AutoCAD DuoTab Themes" in the add-in's folder. Each is a zip package (System.IO.Packaging)
''' holding the tab pictures L.png, M.png, R.png (left, middle, right) and the current drawing's L2.png, M2.png, R2.png,
''' and the description Theme.txt (UTF-8, "/n" is a line break).
''' M.png doubles as AboutTab's preview. Theme names ignore case (AboutTab lists upper-case names).
''' </summary>
Public Class ThemeClass
    Shared ReadOnly TabParts As String() = {"L", "M", "R", "L2", "M2", "R2"}

    ''' <summary>
    ''' Puts the theme's pictures on Com's tab pictures; when the theme does not exist, cannot be read or lacks a tab picture, returns False and leaves the pictures.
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
    ''' Restores the built-in (My.Resources) tab pictures.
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
    ''' (0) the preview (the theme's M.png), (1) the description (empty when there is none). Throws when the theme does not exist or cannot be read.
    ''' </summary>
    Public Shared Function GetThum(ByVal Name As String) As Object()
        Dim Theme As Dictionary(Of String, Object) = ReadTheme(Name)
        If Theme Is Nothing Then Throw New IO.FileNotFoundException("没有主题 " & Name)
        Return New Object() {Theme("M"), If(Theme.ContainsKey("THEME"), Theme("THEME"), "")}
    End Function

    ''' <summary>
    ''' The parts of a theme package, by upper-case part name without extension: pictures as Bitmap, Theme.txt as String. Nothing when there is no such theme.
    ''' </summary>
    Private Shared Function ReadTheme(ByVal Name As String) As Dictionary(Of String, Object)
        Dim Dir As String = IO.Path.Combine(My.Application.Info.DirectoryPath, "AutoCAD DuoTab Themes")
        If Name = "" OrElse Not IO.Directory.Exists(Dir) Then Return Nothing
        Dim ThemeFile As String = Nothing
        For Each FileName As String In IO.Directory.GetFiles(Dir, "*.dtheme")
            If UCase(IO.Path.GetFileNameWithoutExtension(FileName)) = UCase(Name) Then
                ThemeFile = FileName
                Exit For
            End If
        Next
        If ThemeFile Is Nothing Then Return Nothing
        Dim Theme As New Dictionary(Of String, Object)
        Com.ZipPackaging = Package.Open(ThemeFile, IO.FileMode.Open, IO.FileAccess.Read)
        Try
            For Each Part As PackagePart In Com.ZipPackaging.GetParts()
                Dim PartName As String = IO.Path.GetFileName(Part.Uri.OriginalString)
                Using PartStream As IO.Stream = Part.GetStream()
                    If UCase(IO.Path.GetExtension(PartName)) = ".PNG" Then
                        ' Take a copy, so the picture no longer depends on the package's stream
                        Using PartImg As New Bitmap(PartStream)
                            Theme(UCase(IO.Path.GetFileNameWithoutExtension(PartName))) = New Bitmap(PartImg)
                        End Using
                    ElseIf UCase(PartName) = "THEME.TXT" Then
                        Theme("THEME") = New IO.StreamReader(PartStream, System.Text.Encoding.UTF8).ReadToEnd()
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
