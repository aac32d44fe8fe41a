Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Acad = Autodesk.AutoCAD.ApplicationServices.Application
''' <summary>
''' 悬浮菜单的设置与状态（MouseMenuSettting 写入注册表，插件启动时读入）。
''' 设置由 IniMM 读入，默认值与 MouseMenuSettting 首次使用时写入的相同。
''' </summary>
Module MouseMenuMod
    Public UseMM As Boolean
    Public MMS As MouseMenuSettting
    ''' <summary>菜单在光标的哪一角：1 左上，2 右上，3 左下，4 右下（注册表 Loction）。</summary>
    Public MMPos As Short
    ''' <summary>每行按钮数减一（注册表 RowCount，即下拉框的序号）。</summary>
    Public MM_Max As Integer
    ''' <summary>公共命令：0 位于定义命令之前，1 之后，2 不叠加（注册表 CommonCommand）。</summary>
    Public MM_CPos As Integer
    ''' <summary>不透明度 10–100（注册表 Opacity）。</summary>
    Public MM_Op As Integer
    ''' <summary>菜单与光标的距离（注册表 Offset）。</summary>
    Public MM_Dis As Integer
    ''' <summary>光标远离时自动隐藏（注册表 AutoLost）。</summary>
    Public MM_Lost As Boolean
    ''' <summary>已建好的菜单，键为对象类型名、"SoMany" 或 "Other"。</summary>
    Public MMWindow As New Dictionary(Of String, MouseMenuWindow)
    ''' <summary>有自己菜单的对象类型（MouseMenu 下不以“对象”结尾的子键）。</summary>
    Public MM_Keys As New List(Of String)
    Public CurrentMM As MouseMenuWindow
    Public LastPoint As Point

    ''' <summary>
    ''' 插件启动时：读入设置，按 UseMM 挂鼠标钩子，并让已打开与以后打开的图纸在选择集改变时调用 SelectChange。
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
            ' 鼠标钩子（user32），不可用时跳过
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
    ''' MouseMenu 下的值 Name；没有 MouseMenu 键时为 DefaultValue。
    ''' </summary>
    Private Function MMValue(ByVal MMKey As Microsoft.Win32.RegistryKey, ByVal Name As String, ByVal DefaultValue As Integer) As Object
        If MMKey Is Nothing Then Return DefaultValue
        Return MMKey.GetValue(Name, DefaultValue)
    End Function

    Private Sub MMDocumentCreated(ByVal sender As Object, ByVal e As DocumentCollectionEventArgs)
        AddHandler e.Document.ImpliedSelectionChanged, AddressOf SelectChange
    End Sub

    ''' <summary>
    ''' 选择集改变时显示所选对象类型的菜单（一种类型且有其菜单：该类型；多种类型："SoMany"；否则："Other"），
    ''' 无选择时隐藏。Again 为 True 时在上次的位置重新显示（com 中打开悬浮菜单时）。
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
                If String.Equals(KeyName, Types(0), StringComparison.OrdinalIgnoreCase) Then
                    ' 注册表键名不分大小写（Mono 的注册表列出的子键名为小写）
                    Key = Types(0)
                    Exit For
                End If
            Next
        End If
        If CurrentMM IsNot Nothing AndAlso CurrentMM.Key <> Key Then CurrentMM.Hide()
        ' 未设置过菜单（缺少“其他对象”等子键）时建不成，不显示；显示时把焦点交回主窗口（SetForegroundWindow，user32）
        Try
            If Not MMWindow.ContainsKey(Key) Then MMWindow.Add(Key, New MouseMenuWindow(Key))
            CurrentMM = MMWindow(Key)
            CurrentMM.ReShow(Nothing, Not Again)
        Catch ex As Exception
        End Try
    End Sub
End Module
