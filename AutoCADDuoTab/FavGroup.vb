Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Acad = Autodesk.AutoCAD.ApplicationServices.Application

''' <summary>
''' Favourites: the favourite drawings, kept in the registry (the FavGroup subkey of this add-in's key, the value names are numbers).
''' </summary>
Public Class FavGroup
    Public Files As New List(Of String)
    Public Sub New()
        Using RegKey As Microsoft.Win32.RegistryKey = Key()
            ' Sorted by number; equal numbers keep their original order
            Dim ValueNames As New List(Of String)
            For Each ValueName As String In RegKey.GetValueNames()
                Dim Index As Integer = ValueNames.Count
                Do While Index > 0 AndAlso Val(ValueNames(Index - 1)) > Val(ValueName)
                    Index -= 1
                Loop
                ValueNames.Insert(Index, ValueName)
            Next
            For Each ValueName As String In ValueNames
                Files.Add(RegKey.GetValue(ValueName))
            Next
        End Using
    End Sub
    ''' <summary>
    ''' A favourite already there is not added again; after adding, the favourites button flashes.
    ''' </summary>
    Public Sub Add(ByVal FileName As String)
        For Each FavFile As String In Files
            If UCase(FavFile) = UCase(FileName) Then Exit Sub
        Next
        Files.Add(FileName)
        Save()
        If Com.TP IsNot Nothing Then Com.TP.FlashWorkGroup()
    End Sub
    Public Sub Remove(ByVal FileName As String)
        For i As Integer = Files.Count - 1 To 0 Step -1
            If UCase(Files(i)) = UCase(FileName) Then Files.RemoveAt(i)
        Next
        Save()
    End Sub
    Private Sub Save()
        Using RegKey As Microsoft.Win32.RegistryKey = Key()
            For Each ValueName As String In RegKey.GetValueNames()
                RegKey.DeleteValue(ValueName)
            Next
            For I As Integer = 0 To Files.Count - 1
                RegKey.SetValue(I.ToString(), Files(I))
            Next
        End Using
    End Sub
    Private Shared Function Key() As Microsoft.Win32.RegistryKey
        Return My.Computer.Registry.CurrentUser.CreateSubKey(DocumentsTabPanel.AppKeyName & "\FavGroup")
    End Function
End Class

''' <summary>
''' The drawings in synchronised scrolling and their base points (the origin where none is set): when the current drawing's view moves or zooms, the other open drawings move and zoom with it,
''' each one's base point aligned with the current drawing's base point.
''' </summary>
Public Class SynDocs
    Inherits Dictionary(Of Document, Point3d)
    ''' <summary>
    ''' The current drawing last seen and its view (VIEWCTR, VIEWSIZE); LastSize set to NaN realigns by the current view next time.
    ''' </summary>
    Friend Last As Document, LastCenter As Point3d, LastSize As Double

    Public Function BasePoint(ByVal Doc As Document) As Point3d
        Dim DocPoint As Point3d
        TryGetValue(Doc, DocPoint)
        Return DocPoint
    End Function

    ''' <summary>
    ''' Called on each SynTimer tick. A drawing just switched to only has its view noted and does not move the other drawings.
    ''' </summary>
    Public Sub Follow()
        Dim Doc As Document = Acad.DocumentManager.MdiActiveDocument
        If Doc Is Nothing Then Exit Sub
        Dim ViewCenter As Point3d = Acad.GetSystemVariable("VIEWCTR")
        Dim ViewSize As Double = Acad.GetSystemVariable("VIEWSIZE")
        If Doc Is Last AndAlso ViewCenter.X = LastCenter.X AndAlso ViewCenter.Y = LastCenter.Y AndAlso ViewSize = LastSize Then Exit Sub
        Dim Moved As Boolean = Doc Is Last
        Last = Doc
        LastCenter = ViewCenter
        LastSize = ViewSize
        If Not Moved Then Exit Sub
        Dim MyBasePoint As Point3d = BasePoint(Doc)
        For Each acDoc As Document In Acad.DocumentManager
            If acDoc IsNot Doc Then
                Dim DocPoint As Point3d = BasePoint(acDoc)
                Using acView As ViewTableRecord = acDoc.Editor.GetCurrentView()
                    ' Keep that drawing window's aspect ratio
                    acView.Width = ViewSize * acView.Width / acView.Height
                    acView.Height = ViewSize
                    acView.CenterPoint = New Point2d(ViewCenter.X - MyBasePoint.X + DocPoint.X, ViewCenter.Y - MyBasePoint.Y + DocPoint.Y)
                    acDoc.Editor.SetCurrentView(acView)
                End Using
            End If
        Next
    End Sub
End Class
