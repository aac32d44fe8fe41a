' Settings dialog for the mouse menu inside AutoCAD. It loads per-object command lists from the
' current user's registry, lets the user edit them, and writes them back on confirm. On load, each
' subkey under the MouseMenu key becomes a MouseMenuClass, and each of its values becomes a
' CMDClass; the entries are split into a fixed system list and a custom list. Selecting an object
' copies its commands into CmdList, which is the working copy, and RefreshCMDlist copies that back
' into the selected object before every switch or edit. Confirm rebuilds the whole registry tree
' from both list boxes, pushes the settings into MouseMenuMod and disposes the form.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Runtime
Imports System.Diagnostics
Imports System.Windows.Forms
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.Geometry
Imports System.Drawing
Imports Microsoft.Win32
Imports System.IO


Public Class MouseMenuSettting
    ''' <summary>
    ''' Folder for icon files under the application directory; Load creates it if it does not exist.
    ''' </summary>
    Private path As String = My.Application.Info.DirectoryPath & "\AutoCAD DuoTab Icons\"
    ''' <summary>
    ''' Objects read from subkeys other than the three fixed ones; they are shown in EntityList.
    ''' </summary>
    Private MenuList As New Generic.List(Of MouseMenu.MouseMenuClass)
    ''' <summary>
    ''' The three fixed subkeys, which Load always creates; they are shown in SySEntityList.
    ''' </summary>
    Private SysList As New Generic.List(Of MouseMenu.MouseMenuClass)
    ''' <summary>
    ''' Commands held by CopyIt for PastList; they stay until the next copy, so one list can be
    ''' pasted into several objects.
    ''' </summary>
    Private MemList As New Generic.List(Of MouseMenu.CMDClass)

    ''' <summary>
    ''' Clears the module-level reference to this form once it is disposed, which happens on both
    ''' Confirm and Cancel.
    ''' </summary>
    Private Sub MouseMenuSettting_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        MouseMenuMod.MMS = Nothing
    End Sub

    Private Sub MouseMenuSettting_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = Autodesk.AutoCAD.Windows.WindowExtension.GetIcon(Autodesk.AutoCAD.ApplicationServices.Core.Application.MainWindow)

        If Not IO.Directory.Exists(My.Application.Info.DirectoryPath & "\AutoCAD DuoTab Icons") Then
            IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\AutoCAD DuoTab Icons")
        End If

        ' Opened writable because defaults and subkeys may be created. If the MouseMenu key is
        ' missing, it is created under the parent application key with default settings, so that
        ' parent key must exist.
        Dim ThisApp As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.Current.UserRegistryProductRootKey & "\Applications\AutoCAD Duotab.dll\MouseMenu", True)
        If ThisApp Is Nothing Then
            ThisApp = My.Computer.Registry.CurrentUser.OpenSubKey(Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.Current.UserRegistryProductRootKey & "\Applications\AutoCAD Duotab.dll", True).CreateSubKey("MouseMenu")
            ' Confirm writes the same value names, including Loction as spelled, so the two places
            ' must stay matched.
            ThisApp.SetValue("Loction", 2)
            ThisApp.SetValue("RowCount", 9)
            ThisApp.SetValue("CommonCommand", 1)
            ThisApp.SetValue("Opacity", 80)
            ThisApp.SetValue("Offset", 50)
            ThisApp.SetValue("Ani", 1)
        End If
        ' CreateSubKey opens a key that already exists, so after load the system list always holds
        ' these three entries.
        ThisApp.CreateSubKey("混合对象").Close()
        ThisApp.CreateSubKey("公共对象").Close()
        ThisApp.CreateSubKey("其他对象").Close()
        ' Each subkey becomes one object entry and each of its values one command: the value name
        ' is the command, and the data is the icon path and the message joined by '|'. For
        ' example, 'C:\i.png|Draw' gives IconPath 'C:\i.png' and InfoMessage 'Draw'; data without
        ' a '|' fails on vs(1), and the empty catch skips that command.
        For Each KeyName In ThisApp.GetSubKeyNames
            Dim SubAPP As RegistryKey = ThisApp.OpenSubKey(KeyName)
            Dim Entity As New MouseMenu.MouseMenuClass(KeyName)
            For Each VL In SubAPP.GetValueNames()
                Try
                    Dim cmds As New MouseMenu.CMDClass
                    cmds.CMDName = VL
                    Dim vs() As String = SubAPP.GetValue(VL).ToString.Split(New Char() {"|"})
                    cmds.IconPath = vs(0)
                    cmds.InfoMessage = vs(1)
                    Entity.Items.Add(cmds)
                Catch ex As Exception

                End Try
            Next
            SubAPP.Close()
            ' Entries are sorted by subkey name alone: the three fixed names go to SysList and
            ' every other name to MenuList.
            Select Case KeyName
                Case "混合对象", "公共对象", "其他对象"
                    SysList.Add(Entity)
                Case Else
                    MenuList.Add(Entity)
            End Select
        Next
        ThisApp.Close()
        ' Defaults are set first and then replaced by the module's current values once the lists
        ' are filled. RowCount and CommonCMDPos are handled as list indices, which is also what
        ' Confirm stores.
        RowCount.SelectedIndex = 9
        CommonCMDPos.SelectedIndex = 1

        LoadList()
        ' MMPos is expected to be 1 to 4; any other value leaves the four position buttons
        ' unchanged.
        PosCheck(MouseMenuMod.MMPos)
        RowCount.SelectedIndex = MouseMenuMod.MM_Max '这个属性觉得不太方便，就用index，并且使用正整数
        CommonCMDPos.SelectedIndex = MouseMenuMod.MM_CPos
        Op.Value = MouseMenuMod.MM_Op
        Offset.Value = MouseMenuMod.MM_Dis
        FastLost.Checked = MouseMenuMod.MM_Lost
        UseIt.Checked = MouseMenuMod.UseMM
    End Sub

    ''' <summary>
    ''' Fills both list boxes from the in-memory lists. It is called only from Load, so later
    ''' additions and removals live only in the list boxes, which Confirm reads.
    ''' </summary>
    Private Sub LoadList()
        SySEntityList.Items.Clear()
        SySEntityList.Items.AddRange(SysList.ToArray)
        EntityList.Items.Clear()
        EntityList.Items.AddRange(MenuList.ToArray)
    End Sub


    ''' <summary>
    ''' ABox is enabled only while the menu is switched on.
    ''' </summary>
    Private Sub UseIt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UseIt.CheckedChanged
        ABox.Enabled = UseIt.Checked
    End Sub

    Private _CurrentEntity As MouseMenu.MouseMenuClass
    ''' <summary>
    ''' The object whose commands are in CmdList; setting it enables Panel1 only when it is not
    ''' Nothing.
    ''' </summary>
    Public Property CurrentEntity As MouseMenu.MouseMenuClass
        Set(ByVal value As MouseMenu.MouseMenuClass)
            _CurrentEntity = value
            If value Is Nothing Then
                Panel1.Enabled = False
            Else
                Panel1.Enabled = True
            End If
        End Set
        Get
            Return _CurrentEntity
        End Get
    End Property

    Private Sub EntityList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EntityList.SelectedIndexChanged
        ' Before another object is chosen, store the added, removed or reordered commands back in the previous one
        RefreshCMDlist()
        ' The two Force flags are always set opposite to each other, marking which list was chosen
        ' last.
        SySEntityList.Force = False
        EntityList.Force = True
        Try
            ' When the selection is cleared, SelectedItem is Nothing: CmdList is still cleared,
            ' then AddRange throws, so the list stays empty and the catch hides the error.
            CurrentEntity = CType(sender, CeListBox).SelectedItem
            CmdList.Items.Clear()
            CmdList.Items.AddRange(CurrentEntity.Items.ToArray)
        Catch ex As Exception

        End Try
        ' The command editor stays disabled until a command in the new list is chosen.
        CePanel1.Enabled = False
    End Sub

    ''' <summary>
    ''' Same steps as EntityList_SelectedIndexChanged, for the fixed list and with the Force flags
    ''' swapped.
    ''' </summary>
    Private Sub SySEntityList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SySEntityList.SelectedIndexChanged
        RefreshCMDlist()
        SySEntityList.Force = True
        EntityList.Force = False
        Try
            CurrentEntity = CType(sender, CeListBox).SelectedItem
            CmdList.Items.Clear()
            CmdList.Items.AddRange(CurrentEntity.Items.ToArray)
        Catch ex As Exception

        End Try
        CePanel1.Enabled = False
    End Sub

    Private _CurrenCMDs As MouseMenu.CMDClass
    ''' <summary>
    ''' The command being edited; CePanel1 is enabled only while it is set.
    ''' </summary>
    Public Property CurrenCMDs As MouseMenu.CMDClass
        Set(ByVal value As MouseMenu.CMDClass)
            _CurrenCMDs = value
            If value Is Nothing Then
                CePanel1.Enabled = False
            Else
                CePanel1.Enabled = True
            End If
        End Set
        Get
            Return _CurrenCMDs
        End Get
    End Property

    ''' <summary>
    ''' Shows the chosen command's icon, name and message in the editor.
    ''' </summary>
    Private Sub CmdList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdList.SelectedIndexChanged
        CurrenCMDs = CmdList.SelectedItem
        If CurrenCMDs Is Nothing Then Exit Sub
        ' The placeholder image is set first, so a missing or unreadable icon file leaves it
        ' showing. The image shown before is disposed, and the icon is copied so that its file
        ' is not kept open.
        If PictureBox3.Image IsNot Nothing Then PictureBox3.Image.Dispose()
        PictureBox3.Image = My.Resources.NullFile
        Try
            Using IconImage As Image = Image.FromFile(CurrenCMDs.IconPath)
                PictureBox3.Image = New Bitmap(IconImage)
            End Using
        Catch ex As Exception

        End Try
        ' The TextChanged handlers are detached while the boxes are filled, so loading a command
        ' does not write its values back or call RefreshCMDlist.
        RemoveHandler CMDName.TextChanged, AddressOf CMDName_TextChanged
        RemoveHandler InfoMSG.TextChanged, AddressOf InfoMSG_TextChanged
        CMDName.Text = CurrenCMDs.CMDName
        InfoMSG.Text = CurrenCMDs.InfoMessage
        AddHandler CMDName.TextChanged, AddressOf CMDName_TextChanged
        AddHandler InfoMSG.TextChanged, AddressOf InfoMSG_TextChanged
    End Sub

    ''' <summary>
    ''' Lets the user pick a new icon file for the current command; the stored path is what Confirm
    ''' writes to the registry.
    ''' </summary>
    Private Sub CeButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CeButton1.Click
        If CurrenCMDs Is Nothing Then Exit Sub
        If FindIcon.ShowDialog() = Windows.Forms.DialogResult.OK Then
            PictureBox3.Image = Image.FromFile(FindIcon.FileName)
            CurrenCMDs.IconPath = FindIcon.FileName
        End If
        RefreshCMDlist()
    End Sub

    ''' <summary>
    ''' '|' separates icon path and message in the registry data, so it is replaced by a space to
    ''' keep each stored value splittable into two parts. When a replacement changes the text, this
    ''' handler runs once more on the new text.
    ''' </summary>
    Private Sub InfoMSG_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles InfoMSG.TextChanged
        InfoMSG.Text = InfoMSG.Text.Replace("|", " ")
        Try
            ' CurrenCMDs is Nothing when no command is chosen; the catch then drops the edit.
            CurrenCMDs.InfoMessage = InfoMSG.Text
        Catch ex As Exception

        End Try
        RefreshCMDlist()
    End Sub

    ''' <summary>
    ''' Renames the selected command. The list item and CurrenCMDs are normally the same object, and
    ''' DrawSelect redraws the selection so the new name shows.
    ''' </summary>
    Private Sub CMDName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMDName.TextChanged
        Try
            DirectCast(CmdList.SelectedItem, MouseMenu.CMDClass).CMDName = CMDName.Text
            CurrenCMDs.CMDName = CMDName.Text
        Catch ex As Exception

        End Try
        RefreshCMDlist()
        CmdList.DrawSelect()
    End Sub

    ''' <summary>
    ''' Replaces CurrentEntity's items with CmdList's items in list order. Additions, removals,
    ''' moves and edits are made on CmdList alone, so they reach the object only through this call.
    ''' With no current object, the exception is swallowed.
    ''' </summary>
    Private Sub RefreshCMDlist()
        Try
            CurrentEntity.Items.Clear()
            For Each C As MouseMenu.CMDClass In CmdList.Items
                CurrentEntity.Items.Add(C)
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Maps a stored position 1 to 4 onto the four buttons; for example, 3 calls PosCheck(False,
    ''' False, True). Other values change nothing.
    ''' </summary>
    Private Sub PosCheck(ByVal index As Short)
        Select Case index
            Case 1
                PosCheck(True)
            Case 2
                PosCheck(False, True)
            Case 3
                PosCheck(False, False, True)
            Case 4
                PosCheck(False, False, False, True)
        End Select
    End Sub

    ''' <summary>
    ''' Optional arguments default to False, so callers pass values only up to the one button that
    ''' should be checked.
    ''' </summary>
    Private Sub PosCheck(Optional ByVal a As Boolean = False, Optional ByVal b As Boolean = False, Optional ByVal c As Boolean = False, Optional ByVal d As Boolean = False)
        pos1.Checked = a
        Pos2.Checked = b
        pos3.Checked = c
        pos4.Checked = d
    End Sub

    ''' <summary>
    ''' Each position button keeps exactly one of the four checked by clearing the others.
    ''' </summary>
    Private Sub pos1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pos1.Click
        PosCheck(True)
    End Sub

    Private Sub Pos2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Pos2.Click
        PosCheck(False, True)
    End Sub

    Private Sub pos3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pos3.Click
        PosCheck(False, False, True)
    End Sub

    Private Sub pos4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pos4.Click
        PosCheck(False, False, False, True)
    End Sub

    ''' <summary>
    ''' Shows the opacity as a percentage; for example, 80 gives '(80%)'.
    ''' </summary>
    Private Sub Op_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Op.ValueChanged
        Label9.Text = "(" & Op.Value & "%)"
    End Sub

    ''' <summary>
    ''' Applies the dialog: it saves the current object's commands, writes all settings and lists to
    ''' the registry, updates MouseMenuMod and closes the form.
    ''' </summary>
    Private Sub Confirm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Confirm.Click
        RefreshCMDlist()

        Try
            CurrentEntity = CType(sender, CeListBox).SelectedItem
            CmdList.Items.Clear()
            CmdList.Items.AddRange(CurrentEntity.Items.ToArray)
        Catch ex As Exception

        End Try

        Dim ThisApp As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.Current.UserRegistryProductRootKey & "\Applications\AutoCAD Duotab.dll", True)
        ' UseMM is stored as 1 or 0 on the parent key, not on the MouseMenu key, and the mouse
        ' hook is installed or removed at once to match.
        ThisApp.SetValue("UseMM", IIf(UseIt.Checked, 1, 0))
        ThisApp.Close()
        MouseMenuMod.UseMM = UseIt.Checked
        If MouseMenuMod.UseMM = True Then
            Com.SetMouseHook()
        Else
            Com.UnMouseHook()
        End If

        Dim P As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.Current.UserRegistryProductRootKey & "\Applications\AutoCAD Duotab.dll\MouseMenu", True)
        ' The stored position follows the checked button; when none is checked, 4 is written.
        If pos1.Checked = True Then
            P.SetValue("Loction", 1)
            MouseMenuMod.MMPos = 1
        ElseIf Pos2.Checked Then
            P.SetValue("Loction", 2)
            MouseMenuMod.MMPos = 2
        ElseIf pos3.Checked Then
            P.SetValue("Loction", 3)
            MouseMenuMod.MMPos = 3
        Else
            P.SetValue("Loction", 4)
            MouseMenuMod.MMPos = 4
        End If

        ' Indices are stored, the same values Load puts back into SelectedIndex.
        P.SetValue("RowCount", RowCount.SelectedIndex)
        P.SetValue("CommonCommand", CommonCMDPos.SelectedIndex)
        P.SetValue("Opacity", Op.Value)
        P.SetValue("Offset", Offset.Value)
        P.SetValue("AutoLost", IIf(FastLost.Checked, 1, 0))
        MouseMenuMod.MM_Lost = FastLost.Checked


        MouseMenuMod.MM_Max = RowCount.SelectedIndex
        MouseMenuMod.MM_CPos = CommonCMDPos.SelectedIndex
        MouseMenuMod.MM_Op = Op.Value
        MouseMenuMod.MM_Dis = Offset.Value

        '删除子键
        For Each EntityRegist In P.GetSubKeyNames
            ' Every object subkey is deleted and rebuilt from the lists below, so objects removed
            ' in the dialog disappear and renamed ones leave no old key behind.
            P.DeleteSubKeyTree(EntityRegist)
        Next

        ' System objects are written first, then custom ones. Two commands with the same name in
        ' one object would share one value, with the last one winning; AddCMD and PastList avoid
        ' creating such duplicates.
        For Each Ent As MouseMenu.MouseMenuClass In SySEntityList.Items
            Dim EntityKey As RegistryKey = P.CreateSubKey(Ent.EntityName)
            For Each C As MouseMenu.CMDClass In Ent.Items
                EntityKey.SetValue(C.CMDName, Join({C.IconPath, C.InfoMessage}, "|"))
            Next
            EntityKey.Close()
        Next

        For Each Ent As MouseMenu.MouseMenuClass In EntityList.Items
            Dim EntityKey As RegistryKey = P.CreateSubKey(Ent.EntityName)
            For Each C As MouseMenu.CMDClass In Ent.Items
                EntityKey.SetValue(C.CMDName, Join({C.IconPath, C.InfoMessage}, "|"))
            Next
            EntityKey.Close()
        Next
        P.Close()
        ThisApp.Close()

        ' The menu window on screen is hidden and MMWindow is cleared before the new settings take
        ' effect.
        If MouseMenuMod.CurrentMM IsNot Nothing Then
            MouseMenuMod.CurrentMM.Hide()
            MouseMenuMod.CurrentMM = Nothing
        End If

        MouseMenuMod.MMWindow.Clear()

        '整理子键，方便MouseMenuModule.vb模块使用
        Dim main As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.Current.UserRegistryProductRootKey & "\Applications\AutoCAD Duotab.dll\MouseMenu", True)
        ' MM_Keys is rebuilt from the written subkeys, leaving out names with the suffix shared by
        ' the three fixed keys, so it holds only custom object names.
        Dim Names() As String = main.GetSubKeyNames
        MouseMenuMod.MM_Keys.Clear()
        For Each n In Names
            If Not (n.EndsWith("对象")) Then
                MouseMenuMod.MM_Keys.Add(n)
            End If
        Next
        main.Close()

        Me.Dispose()
    End Sub

    Private Sub Cancell_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancell.Click
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Adds the typed name as a command; if the name already exists, that command is selected
    ''' instead, so names stay unique within an object. An empty box does nothing, and the new
    ''' command reaches CurrentEntity at the next RefreshCMDlist.
    ''' </summary>
    Private Sub AddCMD_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddCMD.Click
        If CMDtoAdd.Text = Nothing Then Exit Sub
        For Each c As MouseMenu.CMDClass In CmdList.Items
            If c.CMDName = CMDtoAdd.Text Then
                CMDtoAdd.Clear()
                CmdList.SelectedItem = c
                Exit Sub
            End If
        Next
        Dim T As New MouseMenu.CMDClass
        T.CMDName = CMDtoAdd.Text
        CMDtoAdd.Clear()
        CmdList.Items.Add(T)
        CmdList.SelectedItem = T
    End Sub

    Private Sub RemoveCMD_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RemoveCMD.Click
        ' After removal, the same index points to the next command; if it is past the end, the
        ' previous one is tried. For example, removing index 2 of 3 items selects index 1. An
        ' out-of-range index throws, which drives the fallbacks.
        Dim I As Integer = CmdList.SelectedIndex
        If I >= 0 Then
            CmdList.Items.RemoveAt(I)
            ClearCMDInfo()
            Try
                CmdList.SelectedIndex = I
            Catch ex1 As Exception
                Try
                    CmdList.SelectedIndex = I - 1
                Catch ex2 As Exception
                    Try
                        CmdList.SelectedIndex = I + 1
                    Catch ex3 As Exception
                        CmdList.SelectedItem = Nothing
                    End Try
                End Try
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Empties the editor fields; CurrenCMDs is left as it is.
    ''' </summary>
    Private Sub ClearCMDInfo()
        PictureBox3.Image = Nothing
        CMDName.Clear()
        InfoMSG.Clear()
    End Sub

    ''' <summary>
    ''' Moves the selected command up by inserting a copy of the command above it after the
    ''' selection and removing the original. With A at I-1 and S at I, this gives A, S, A' and then
    ''' S, A', so S ends at I-1. A first item (I 0) or no selection (I -1) does nothing.
    ''' </summary>
    Private Sub Up1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Up1.Click
        Dim I As Integer = CmdList.SelectedIndex
        If I < 1 Then Exit Sub

        Dim CT As MouseMenu.CMDClass = CmdList.Items.Item(I - 1)
        Dim NewCT As New MouseMenu.CMDClass
        NewCT.CopyFrom(CT)
        CmdList.Items.Insert(I + 1, NewCT)
        CmdList.Items.Remove(CT)
    End Sub

    Private Sub Down1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Down1.Click
        Dim I As Integer = CmdList.SelectedIndex
        If I = -1 Then Exit Sub
        If I = CmdList.Items.Count - 1 Then Exit Sub

        Dim CT As MouseMenu.CMDClass = CmdList.Items.Item(I + 1)
        Dim NewCT As New MouseMenu.CMDClass
        NewCT.CopyFrom(CT)
        CmdList.Items.Insert(I, NewCT)
        CmdList.Items.Remove(CT)
    End Sub

    ''' <summary>
    ''' Removes the selected custom object and selects a neighbour, using the same fallback order as
    ''' RemoveCMD; the fixed objects in SySEntityList cannot be removed here.
    ''' </summary>
    Private Sub RemoveEntity_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RemoveEntity.Click
        Dim I As Integer = EntityList.SelectedIndex
        If I = -1 Then Exit Sub
        If I >= 0 Then
            EntityList.Items.RemoveAt(I)
            ClearCMDInfo()
            Try
                EntityList.SelectedIndex = I
            Catch ex1 As Exception
                Try
                    EntityList.SelectedIndex = I - 1
                Catch ex2 As Exception
                    Try
                        EntityList.SelectedIndex = I + 1
                    Catch ex3 As Exception
                        EntityList.SelectedItem = Nothing
                    End Try
                End Try
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick a drawing object and adds an entry named by its managed class name, for
    ''' example Circle. It needs at least one open document panel; the form is minimized and the
    ''' main window brought forward so the prompt can be answered.
    ''' </summary>
    Private Sub AddEntity_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddEntity.Click
        If Com.TP.DocsPanels.Items.Count = 0 Then Exit Sub
        Me.WindowState = FormWindowState.Minimized

        Dim MyCurrentDoc As Autodesk.AutoCAD.ApplicationServices.Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Com.SetForegroundWindow(Autodesk.AutoCAD.ApplicationServices.Core.Application.MainWindow.Handle)

        Dim MyCurrentDB As Autodesk.AutoCAD.DatabaseServices.Database = MyCurrentDoc.Database

        Using Tr As Autodesk.AutoCAD.DatabaseServices.Transaction = MyCurrentDB.TransactionManager.StartTransaction()

            Dim PRes As Autodesk.AutoCAD.EditorInput.PromptEntityResult

            PRes = MyCurrentDoc.Editor.GetEntity(vbLf & "选择一个CAD对象")

            ' On cancel or any other prompt status, the form is restored and nothing is added.
            If Not PRes.Status = Autodesk.AutoCAD.EditorInput.PromptStatus.OK Then
                Tr.Commit()
                Me.Focus()
                Me.WindowState = FormWindowState.Normal
                Exit Sub
            End If

            Dim MyEntityType As Type = Tr.GetObject(PRes.ObjectId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead).GetType()
            Dim MyEntityName As String = MyEntityType.Name
            ' An existing entry with the same type name is selected instead of adding a duplicate.
            For Each EntityTitle As MouseMenu.MouseMenuClass In EntityList.Items
                If MyEntityName = EntityTitle.EntityName Then
                    EntityList.SelectedItem = EntityTitle
                    GoTo x
                End If
            Next

            Dim N As New MouseMenu.MouseMenuClass(MyEntityName)
            EntityList.Items.Add(N)
            EntityList.SelectedItem = N
x:
            Me.WindowState = FormWindowState.Normal
            Me.Focus()
        End Using
    End Sub

    ''' <summary>
    ''' Copies the current command list into MemList and enables pasting; with an empty list, the
    ''' earlier copy is kept.
    ''' </summary>
    Private Sub CopyIt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopyIt.Click
        If CmdList.Items.Count = 0 Then Exit Sub
        MemList.Clear()
        For Each CT As MouseMenu.CMDClass In CmdList.Items
            ' New objects are added, so later edits to the source list do not change what is
            ' pasted.
            MemList.Add(New MouseMenu.CMDClass(CT.CMDName, CT.IconPath, CT.InfoMessage))
        Next
        PastList.Enabled = True
    End Sub

    ''' <summary>
    ''' Adds each copied command whose name is not already present, as a new instance so pasted
    ''' commands are edited apart from MemList, then saves the list into the current object.
    ''' </summary>
    Private Sub PastList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PastList.Click
        For Each c As MouseMenu.CMDClass In MemList.ToArray
            For Each T As MouseMenu.CMDClass In CmdList.Items
                If c.CMDName = T.CMDName Then
                    GoTo err
                End If
            Next
            CmdList.Items.Add(New MouseMenu.CMDClass(c.CMDName, c.IconPath, c.InfoMessage))
err:    Next
        RefreshCMDlist()
    End Sub

    ''' <summary>
    ''' Renames the selected custom object to the type of a picked drawing object, with the same
    ''' prompt and window steps as AddEntity; it needs a selected entry.
    ''' </summary>
    Private Sub PickEntity_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PickEntity.Click
        If Com.TP.DocsPanels.Items.Count = 0 Then Exit Sub
        Dim i As Integer = EntityList.SelectedIndex
        If i = -1 Then Exit Sub
        Me.WindowState = FormWindowState.Minimized
        Dim MyCurrentDoc As Autodesk.AutoCAD.ApplicationServices.Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Com.SetForegroundWindow(Autodesk.AutoCAD.ApplicationServices.Core.Application.MainWindow.Handle)
        Dim MyCurrentDB As Autodesk.AutoCAD.DatabaseServices.Database = MyCurrentDoc.Database

        Using Tr As Autodesk.AutoCAD.DatabaseServices.Transaction = MyCurrentDB.TransactionManager.StartTransaction()

            Dim PRes As Autodesk.AutoCAD.EditorInput.PromptEntityResult

            PRes = MyCurrentDoc.Editor.GetEntity(vbLf & "选择一个CAD对象")

            If Not PRes.Status = Autodesk.AutoCAD.EditorInput.PromptStatus.OK Then
                Tr.Commit()
                Me.Focus()
                Me.WindowState = FormWindowState.Normal
                Exit Sub
            End If

            Dim MyEntityType As Type = Tr.GetObject(PRes.ObjectId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead).GetType()
            Dim MyEntityName As String = MyEntityType.Name
            ' If the picked type already has an entry, that entry is selected and no entry is
            ' renamed. Entity names therefore stay unique.
            For Each EntityTitle As MouseMenu.MouseMenuClass In EntityList.Items
                If MyEntityName = EntityTitle.EntityName Then
                    EntityList.SelectedItem = EntityTitle
                    GoTo x
                End If
            Next

            ' i was read before the prompt, so the entry renamed is the one selected when the
            ' button was pressed.
            DirectCast(EntityList.Items(i), MouseMenu.MouseMenuClass).EntityName = MyEntityName
            EntityList.DrawSelect()
x:
            Me.WindowState = FormWindowState.Normal
            Me.Focus()
        End Using
    End Sub

    ''' <summary>
    ''' Opens the help page in the system's default handler.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        System.Diagnostics.Process.Start("http://www.mivevo.example/help/duotabmousemenu.aspx")
    End Sub
End Class
