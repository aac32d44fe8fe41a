Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Acad = Autodesk.AutoCAD.ApplicationServices.Application
''' <summary>
''' The mouse menu's settings and state (MouseMenuSettting writes them to the registry; they are read when the add-in starts).
''' IniMM reads the settings; the defaults are those MouseMenuSettting writes when first used.
''' </summary>
Module MouseMenuMod
    Public UseMM As Boolean
    Public MMS As MouseMenuSettting
    ''' <summary>The cursor corner the menu is at: 1 top left, 2 top right, 3 bottom left, 4 bottom right (registry Loction).</summary>
    Public MMPos As Short
    ''' <summary>Buttons per row less one (registry RowCount, the drop-down's index).</summary>
    Public MM_Max As Integer
    ''' <summary>Common commands: 0 before the defined commands, 1 after, 2 not added (registry CommonCommand).</summary>
    Public MM_CPos As Integer
    ''' <summary>Opacity 10–100 (registry Opacity).</summary>
    Public MM_Op As Integer
    ''' <summary>The menu's distance from the cursor (registry Offset).</summary>
    Public MM_Dis As Integer
    ''' <summary>Hides itself when the cursor moves away (registry AutoLost).</summary>
    Public MM_Lost As Boolean
    ''' <summary>The menus built so far, keyed by object type name, "SoMany" or "Other".</summary>
    Public MMWindow As New Dictionary(Of String, MouseMenuWindow)
    ''' <summary>The object types with a menu of their own (the subkeys of MouseMenu not ending in “对象”).</summary>
    Public MM_Keys As New List(Of String)
    Public CurrentMM As MouseMenuWindow
    Public LastPoint As Point

    ''' <summary>
    ''' At add-in start: reads the settings, sets the mouse hook by UseMM, and has the drawings open now and later call SelectChange when their selection changes.
    ''' </summary>
    Public Sub IniMM()
        Dim ThisApp As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.CreateSubKey(DocumentsTabPanel.AppKeyName)
        UseMM = ThisApp.GetValue("UseMM", 0) = 1
        MMWindow.Clear()
        MM_Keys.Clear()
        CurrentMM = Nothing
        Dim MMKey As Microsoft.Win32.RegistryKey = ThisApp.OpenSubKey("MouseMenu")
        MMPos = MMValue(MMKey, "Loction", 2)
        MM_Max = MMValue(MMKey, "RowCount", 9)
        MM_CPos = MMValue(MMKey, "CommonCommand", 1)
        MM_Op = MMValue(MMKey, "Opacity", 80)
        MM_Dis = MMValue(MMKey, "Offset", 50)
        MM_Lost = MMValue(MMKey, "AutoLost", 0) = 1
        If MMKey IsNot Nothing Then
            For Each KeyName As String In MMKey.GetSubKeyNames
                If Not KeyName.EndsWith("对象") Then MM_Keys.Add(KeyName)
            Next
            MMKey.Close()
        End If
        ThisApp.Close()
        If UseMM Then
            ' The mouse hook (user32), skipped when not available
            Try
                Com.SetMouseHook()
            Catch ex As Exception
            End Try
        End If
        For Each acDoc As Document In Acad.DocumentManager
            AddHandler acDoc.ImpliedSelectionChanged, AddressOf SelectChange
        Next
        AddHandler Acad.DocumentManager.DocumentCreated, AddressOf MMDocumentCreated
    End Sub

    ''' <summary>
    ''' The value Name under MouseMenu; DefaultValue when there is no MouseMenu key.
    ''' </summary>
    Private Function MMValue(ByVal MMKey As Microsoft.Win32.RegistryKey, ByVal Name As String, ByVal DefaultValue As Integer) As Object
        If MMKey Is Nothing Then Return DefaultValue
        Return MMKey.GetValue(Name, DefaultValue)
    End Function

    Private Sub MMDocumentCreated(ByVal sender As Object, ByVal e As DocumentCollectionEventArgs)
        AddHandler e.Document.ImpliedSelectionChanged, AddressOf SelectChange
    End Sub

    ''' <summary>
    ''' When the selection changes, shows the menu of the selected objects' type (one type with a menu of its own: that type; several types: "SoMany"; otherwise: "Other"),
    ''' and hides it when nothing is selected. With Again True it shows again at the last place (when com turns the mouse menu on).
    ''' </summary>
    Public Sub SelectChange(ByVal sender As Object, ByVal e As EventArgs, Optional ByVal Again As Boolean = False)
        If Not UseMM Then Exit Sub
        Dim Doc As Document = TryCast(sender, Document)
        If Doc Is Nothing Then Doc = Acad.DocumentManager.MdiActiveDocument
        Dim Res As PromptSelectionResult = Doc.Editor.SelectImplied()
        If Res.Status <> PromptStatus.OK Then
            If CurrentMM IsNot Nothing Then CurrentMM.Hide()
            Exit Sub
        End If
        Dim Types As New List(Of String)
        Using Tr As Transaction = Doc.TransactionManager.StartTransaction()
            For Each Id As ObjectId In Res.Value.GetObjectIds()
                Dim ObjType As String = Tr.GetObject(Id, OpenMode.ForRead).GetType().Name
                If Not Types.Contains(ObjType) Then Types.Add(ObjType)
            Next
            Tr.Commit()
        End Using
        Dim Key As String = "Other"
        If Types.Count > 1 Then
            Key = "SoMany"
        Else
            For Each KeyName As String In MM_Keys
                If UCase(KeyName) = UCase(Types(0)) Then
                    ' Registry key names ignore case (Mono's registry lists subkey names in lower case)
                    Key = Types(0)
                    Exit For
                End If
            Next
        End If
        If CurrentMM IsNot Nothing AndAlso CurrentMM.Key <> Key Then CurrentMM.Hide()
        ' Without menu settings (the subkey for other objects and the rest missing) it cannot be built and is not shown; when shown, the focus goes back to the main window (SetForegroundWindow, user32)
        Try
            If Not MMWindow.ContainsKey(Key) Then MMWindow.Add(Key, New MouseMenuWindow(Key))
            CurrentMM = MMWindow(Key)
            CurrentMM.ReShow(Nothing, Not Again)
        Catch ex As Exception
        End Try
    End Sub
End Module
