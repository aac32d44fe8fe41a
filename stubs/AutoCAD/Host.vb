' Stand-in for AutoCAD: the host program acad.exe. Start switches, registry product key and profile,
' add-in loading (registered applications, /ld, NETLOAD), the command line with its commands and
' prompts, opening/saving/closing drawings with AutoCAD's events, and the main window.
' Host is also the API the tests drive the stand-in with.
Imports System.Reflection
Imports Microsoft.Win32
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.PlottingServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Windows

Namespace AcadStandIn

    Public Module Program
        ''' <summary>acad.exe [/ld add-in.dll] [/p profile] [drawing …]</summary>
        <STAThread()> Public Sub Main(ByVal args As String())
            Host.Interactive = True
            Host.Start(args)
            System.Windows.Forms.Application.Run(Host.MainForm)
        End Sub
    End Module

    Public Module Host
        Public Const ProductKey As String = "Software\Autodesk\AutoCAD\R20.1\ACAD-F001:409"
        ''' <summary>False (tests): a prompt with no line queued cancels instead of waiting for input.</summary>
        Public Property Interactive As Boolean
        Friend Form As HostForm
        Friend Docs As New DocumentCollection
        Friend StatusBar As New StatusBar
        Friend AcadApp As New AcadApplication
        Friend MainWindow As Window
        Friend Commands As New Dictionary(Of String, Action)(StringComparer.OrdinalIgnoreCase)
        Friend Palettes As New List(Of PaletteSet)
        Private Vars As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly Loaded As New List(Of Assembly)
        Private ReadOnly AddInFolders As New List(Of String)
        Private ReadOnly Apps As New List(Of IExtensionApplication)
        Private ReadOnly Instances As New Dictionary(Of Type, Object)
        Private ReadOnly Recent As New List(Of Document)
        Private ReadOnly Pending As New Queue(Of Tuple(Of String, Document, Boolean))
        Private ReadOnly Script As New Queue(Of String)
        Private ReadOnly Log As New Text.StringBuilder
        Private Partial0 As String = ""
        Private Busy, Waiting, Answered, Quitting As Boolean
        Private Answer As String
        Private DrawingCount As Integer
        ''' <summary>SYSWINDOWS: "" one drawing shown, "H" the drawings tiled one above another, "V" side by side.</summary>
        Friend Tiling As String = ""

        Public ReadOnly Property MainForm As Form
            Get
                Return Form
            End Get
        End Property

        ''' <summary>The command-line history (what Editor.WriteMessage and the command line wrote).</summary>
        Public ReadOnly Property History As String
            Get
                Return Log.ToString()
            End Get
        End Property

        ''' <summary>Where the plot engine puts the sheets it plots to a device.</summary>
        Public ReadOnly Property SpoolFolder As String
            Get
                Return IO.Path.Combine(IO.Path.GetTempPath(), "acad-standin-spool")
            End Get
        End Property

        Friend ReadOnly Property ActiveDocument As Document
            Get
                If Docs.Active Is Nothing Then Throw New InvalidOperationException("No drawing is open.")
                Return Docs.Active
            End Get
        End Property

        ''' <summary>Everything acad.exe does at start, without the message loop. A previous session is torn down first.</summary>
        Public Sub Start(ByVal args As String())
            TearDown()
            ' One escaping an add-in's window (a message handler, such as a control's Load) too, as AutoCAD does.
            RemoveHandler System.Windows.Forms.Application.ThreadException, AddressOf WindowError
            AddHandler System.Windows.Forms.Application.ThreadException, AddressOf WindowError
            Dim addins As New List(Of String), drawings As New List(Of String), profile As String = "<<Unnamed Profile>>"
            Dim i As Integer = 0
            Do While i < args.Length
                Dim sw As String = args(i).ToLowerInvariant()
                If (sw = "/ld" OrElse sw = "/p") AndAlso i + 1 < args.Length Then
                    If sw = "/ld" Then addins.Add(args(i + 1)) Else profile = args(i + 1)
                    i += 2
                Else
                    drawings.Add(args(i))
                    i += 1
                End If
            Loop
            Using k As RegistryKey = Registry.CurrentUser.CreateSubKey(ProductKey)
                k.SetValue("AcadLocation", IO.Path.GetDirectoryName(GetType(Host).Assembly.Location))
                Using p As RegistryKey = k.CreateSubKey("Profiles")
                    p.SetValue("", profile)
                    p.CreateSubKey(profile).Close()
                End Using
            End Using
            Vars = New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase) From {
                {"CPROFILE", profile}, {"BACKGROUNDPLOT", CShort(2)}, {"TARGET", New Point3d(0, 0, 0)}, {"SHORTCUTMENU", CShort(11)}}
            Form = New HostForm
            MainWindow = New Window(Form, Nothing)
            Form.Show()
            Try
                If drawings.Count = 0 Then NewDocument("") Else OpenDocument(drawings(0))
            Catch ex As Exception
                ShowError(ex)
                If Docs.Count = 0 Then NewDocument("")
            End Try
            For Each path As String In RegisteredAddIns().Concat(addins)
                LoadAddIn(path)
            Next
            For Each d As String In drawings.Skip(1)
                Try
                    OpenDocument(d)
                Catch ex As Exception
                    ShowError(ex)
                End Try
            Next
        End Sub

        ''' <summary>Closes the forms and forgets the documents, commands, handlers and input of the last session
        ''' (palette sets an add-in keeps are taken out of the closed windows and placed again when used).</summary>
        Private Sub TearDown()
            Quitting = True
            Application.Forget()
            For Each p As Pane In StatusBar.Panes
                p.Forget()
            Next
            CloseWindows()
            Docs = New DocumentCollection : StatusBar = New StatusBar : AcadApp = New AcadApplication
            PlotEngine.Busy = False : PlotConfigManager.CurrentConfig = New PlotConfig(PlotDevice.All(0))
            Commands.Clear() : Palettes.Clear() : Loaded.Clear() : Apps.Clear() : Instances.Clear() : Recent.Clear()
            Pending.Clear() : Script.Clear() : Log.Length = 0
            Partial0 = "" : Busy = False : Waiting = False : Quitting = False : DrawingCount = 0 : Tiling = ""
        End Sub

        ' ---------- add-ins ----------

        ''' <summary>LOADER paths of the applications registered to load at start (MANAGED=1, LOADCTRLS bit 2).</summary>
        Private Function RegisteredAddIns() As List(Of String)
            Dim found As New List(Of String)
            ' Only the current user's hive is read here, while AutoCAD also reads registered
            ' applications under HKEY_LOCAL_MACHINE.
            Using apps As RegistryKey = Registry.CurrentUser.OpenSubKey(ProductKey & "\Applications")
                If apps Is Nothing Then Return found
                For Each name As String In apps.GetSubKeyNames()
                    Using k As RegistryKey = apps.OpenSubKey(name)
                        Try
                            If CInt(k.GetValue("MANAGED", 0)) = 1 AndAlso (CInt(k.GetValue("LOADCTRLS", 0)) And 2) <> 0 AndAlso CStr(k.GetValue("LOADER", "")) <> "" Then
                                found.Add(CStr(k.GetValue("LOADER")))
                            End If
                        Catch ex As Exception
                        End Try
                    End Using
                Next
            End Using
            Return found
        End Function

        ''' <summary>Loads an assembly once (reusing one already in the AppDomain), creates and initializes its
        ''' IExtensionApplication classes and registers its CommandMethod commands.</summary>
        Friend Sub LoadAddIn(ByVal path As String)
            Try
                Dim full As String = FullPath(path)
                Dim fullName As String = AssemblyName.GetAssemblyName(full).FullName
                Dim asm As Assembly = AppDomain.CurrentDomain.GetAssemblies().FirstOrDefault(Function(a) a.FullName = fullName)
                If asm Is Nothing Then asm = Assembly.LoadFrom(full)
                If Loaded.Contains(asm) Then Return
                Loaded.Add(asm)
                If AddInFolders.Count = 0 Then AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf ResolveFromAddInFolders
                If Not AddInFolders.Contains(IO.Path.GetDirectoryName(full)) Then AddInFolders.Add(IO.Path.GetDirectoryName(full))
                Dim types As Type() = asm.GetTypes()
                For Each t As Type In types
                    If GetType(IExtensionApplication).IsAssignableFrom(t) AndAlso t.IsClass AndAlso Not t.IsAbstract Then
                        Dim app As IExtensionApplication = CType(Activator.CreateInstance(t), IExtensionApplication)
                        Apps.Add(app)
                        Try
                            app.Initialize()
                        Catch ex As Exception
                            ShowError(ex)
                        End Try
                    End If
                Next
                ' CommandClass attributes are ignored, and the public methods of every type are
                ' searched. AutoCAD searches only the named classes when an assembly carries that
                ' attribute.
                For Each t As Type In types
                    For Each m As MethodInfo In t.GetMethods(BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static)
                        For Each a As CommandMethodAttribute In m.GetCustomAttributes(GetType(CommandMethodAttribute), False)
                            Dim method As MethodInfo = m
                            ' Only the global name is registered, and the flags of the attribute
                            ' are not looked at. AutoCAD also accepts the local name and honours
                            ' flags such as Session or Modal. A later method with the same global
                            ' name replaces the earlier one here.
                            Commands(a.GlobalName) = Sub() method.Invoke(If(method.IsStatic, Nothing, Instance(method.DeclaringType)), Nothing)
                        Next
                    Next
                Next
            Catch ex As Exception
                Write(vbLf & "Cannot load assembly " & path & ": " & ex.Message)
            End Try
        End Sub

        ''' <summary>An assembly the runtime cannot find is looked for beside the loaded add-ins (any version).</summary>
        Private Function ResolveFromAddInFolders(ByVal sender As Object, ByVal e As ResolveEventArgs) As Assembly
            Dim file As String = New AssemblyName(e.Name).Name & ".dll"
            For Each folder As String In AddInFolders
                If IO.File.Exists(IO.Path.Combine(folder, file)) Then Return Assembly.LoadFrom(IO.Path.Combine(folder, file))
            Next
            Return Nothing
        End Function

        ''' <summary>One instance per class for instance command methods.</summary>
        Private Function Instance(ByVal t As Type) As Object
            ' One object serves every drawing here, while AutoCAD creates a separate instance of
            ' the class for each document that runs an instance command.
            If Not Instances.ContainsKey(t) Then Instances(t) = Activator.CreateInstance(t)
            Return Instances(t)
        End Function

        ' ---------- command line ----------

        ''' <summary>Enters one line at the command line (a command, or the answer to the waiting prompt), then runs all pending.</summary>
        Public Sub Command(ByVal line As String)
            If Waiting Then
                Answer = line : Answered = True
                Return
            End If
            Dim sp As Integer = line.Trim().IndexOf(" "c)
            If sp < 0 Then
                Pending.Enqueue(Tuple.Create(line.Trim(), CType(Nothing, Document), True))
            Else
                Pending.Enqueue(Tuple.Create(line.Trim().Substring(0, sp), CType(Nothing, Document), True))
                Pending.Enqueue(Tuple.Create(line.Trim().Substring(sp + 1), CType(Nothing, Document), False))
            End If
            Flush()
        End Sub

        ''' <summary>Lines entered ahead; prompts take them first.</summary>
        Public Sub Queue(ByVal ParamArray lines() As String)
            For Each l As String In lines
                Script.Enqueue(l)
            Next
        End Sub

        ''' <summary>Runs the queued commands now.</summary>
        Public Sub Flush()
            If Busy Then Return
            Busy = True
            Try
                Do While Pending.Count > 0
                    Dim p As Tuple(Of String, Document, Boolean) = Pending.Dequeue()
                    RunCommand(p.Item1, p.Item2, p.Item3)
                Loop
            Finally
                Busy = False
            End Try
        End Sub

        ''' <summary>Text sent to the command line; a space, CR or LF ends each word. Runs when idle.</summary>
        Friend Sub Send(ByVal text As String, ByVal doc As Document, ByVal echo As Boolean)
            Partial0 &= text
            Dim start As Integer = 0
            For i As Integer = 0 To Partial0.Length - 1
                If Partial0(i) = " "c OrElse Partial0(i) = vbCr OrElse Partial0(i) = vbLf Then
                    Pending.Enqueue(Tuple.Create(Partial0.Substring(start, i - start), doc, echo))
                    start = i + 1
                End If
            Next
            Partial0 = Partial0.Substring(start)
            If Form IsNot Nothing AndAlso Form.IsHandleCreated Then Form.BeginInvoke(New MethodInvoker(AddressOf Flush))
        End Sub

        Private Sub RunCommand(ByVal name As String, ByVal doc As Document, ByVal echo As Boolean)
            If name = "" Then Return
            If doc IsNot Nothing AndAlso doc IsNot Docs.Active AndAlso Docs.List.Contains(doc) Then Activate(doc)
            If echo Then Write(vbLf & "Command: " & name)
            Dim bare As String = name.TrimStart("_"c, "."c)
            Dim act As Action = Nothing
            Try
                If Not name.Contains(".") AndAlso Commands.TryGetValue(bare, act) Then
                    act()
                    Return
                End If
                Select Case bare.ToUpperInvariant()
                    Case "NEW"
                        NewDocument("")
                    Case "OPEN"
                        ' OPEN always asks at the command line here. AutoCAD shows a file dialog
                        ' unless FILEDIA is 0.
                        Dim path As String = Prompt("Enter name of drawing to open:")
                        If Not String.IsNullOrEmpty(path) Then OpenDocument(path)
                    Case "QSAVE"
                        QSave(ActiveDocument)
                    Case "PASTECLIP"
                        PasteClip(ActiveDocument)
                    Case "SYSWINDOWS"
                        Dim opt As String = Prompt("Enter an option [Cascade/tile Horizontal/tile Vertical/Arrange icons]:")
                        If opt IsNot Nothing Then opt = opt.TrimStart("_"c).ToUpperInvariant()
                        ' Cascade shows only the active drawing in the whole area, not cascaded
                        ' windows as in AutoCAD. Arrange icons changes nothing.
                        If opt <> "" AndAlso "CHV".Contains(opt(0)) Then Tiling = If(opt(0) = "C"c, "", opt(0).ToString()) : Form.Canvas.Invalidate()
                    Case "QUIT"
                        Quit()
                    Case "PSPACE"
                        If ActiveDocument.Database.TileMode Then Write(vbLf & "** Command not allowed in Model Tab **") Else Write(vbLf & "Already in paper space.")
                    Case "NETLOAD"
                        ' As with OPEN, the path is always prompted at the command line, where
                        ' AutoCAD shows a file dialog while FILEDIA is 1.
                        Dim path As String = Prompt("Assembly file name:")
                        If Not String.IsNullOrEmpty(path) Then LoadAddIn(path)
                    Case Else
                        Write(vbLf & "Unknown command """ & bare.ToUpperInvariant() & """.  Press F1 for help.")
                End Select
            Catch ex As Exception
                ShowError(ex)
            End Try
        End Sub

        ''' <summary>Shows the prompt and returns the next line: queued lines first, else (interactive) the line the
        ''' user enters; Nothing when cancelled (Esc, or no line in a test).</summary>
        Friend Function Prompt(ByVal message As String) As String
            Write(vbLf & message.TrimStart(CChar(vbLf)))
            Dim line As String = Nothing
            If Script.Count > 0 Then
                line = Script.Dequeue()
            ElseIf Pending.Count > 0 Then
                line = Pending.Dequeue().Item1
            ElseIf Interactive AndAlso Form IsNot Nothing AndAlso Form.Visible Then
                Waiting = True : Answered = False
                Form.PromptLabel.Text = message.Trim()
                Do Until Answered OrElse Form.IsDisposed OrElse Not Form.Visible
                    System.Windows.Forms.Application.DoEvents()
                    Threading.Thread.Sleep(15)
                Loop
                Waiting = False
                If Not Form.IsDisposed Then Form.PromptLabel.Text = "Command:"
                line = If(Answered, Answer, Nothing)
            End If
            Write(" " & If(line, "*Cancel*"))
            Return line
        End Function

        Friend Sub CancelPrompt()
            If Waiting Then Answer = Nothing : Answered = True
        End Sub

        Friend Sub Write(ByVal text As String)
            Log.Append(text)
            If Form IsNot Nothing AndAlso Not Form.IsDisposed Then Form.HistoryBox.AppendText(text.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf))
        End Sub

        ''' <summary>An exception from an add-in's handler or command: shown, and the stand-in goes on.</summary>
        Friend Sub ShowError(ByVal ex As Exception)
            If TypeOf ex Is TargetInvocationException AndAlso ex.InnerException IsNot Nothing Then ex = ex.InnerException
            Write(vbLf & "Exception: " & ex.ToString())
            MessageBox.Show(ex.GetType().Name & ": " & ex.Message, "AutoCAD stand-in - unhandled exception", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub

        Private Sub WindowError(ByVal sender As Object, ByVal e As Threading.ThreadExceptionEventArgs)
            ShowError(e.Exception)
        End Sub

        ''' <summary>Calls each handler; an exception of one is shown and the others still run.</summary>
        Friend Sub Raise(ByVal handlers As [Delegate], ByVal ParamArray args() As Object)
            If handlers Is Nothing Then Return
            For Each h As [Delegate] In handlers.GetInvocationList()
                Try
                    h.DynamicInvoke(args)
                Catch ex As Exception
                    ShowError(ex)
                End Try
            Next
        End Sub

        ' ---------- documents ----------

        Friend Function FullPath(ByVal path As String) As String
            If IO.Path.DirectorySeparatorChar = "/"c Then path = path.Replace("\"c, "/"c)
            Return IO.Path.GetFullPath(path)
        End Function

        ''' <summary>Opens a drawing (a .dwt name makes a new one); an open one is only activated.
        ''' Events: DocumentCreateStarted, DocumentCreated, DocumentActivated.</summary>
        Friend Function OpenDocument(ByVal path As String) As Document
            Dim full As String = FullPath(path)
            ' A .dwt path makes a new drawing from the template, even through OPEN or the start
            ' arguments. AutoCAD's OPEN opens the template file itself for editing.
            If full.EndsWith(".dwt", StringComparison.OrdinalIgnoreCase) Then Return NewDocument(full)
            Dim open As Document = Docs.List.Find(Function(d) String.Equals(d.Database.Filename, full, StringComparison.OrdinalIgnoreCase))
            If open IsNot Nothing Then Activate(open) : Return open
            If Not IO.File.Exists(full) Then Throw New IO.FileNotFoundException("Cannot find the drawing file " & full, full)
            Dim doc As New Document(full, "")
            Docs.OnCreateStarted(doc)
            Drawing.Read(doc.Database, full)
            Return AddDocument(doc)
        End Function

        Friend Function NewDocument(ByVal template As String) As Document
            DrawingCount += 1
            Dim doc As New Document("", "Drawing" & DrawingCount & ".dwg")
            Docs.OnCreateStarted(doc)
            If template <> "" AndAlso IO.File.Exists(FullPath(template)) Then Drawing.Read(doc.Database, FullPath(template))
            Return AddDocument(doc)
        End Function

        Private Function AddDocument(ByVal doc As Document) As Document
            Docs.List.Add(doc)
            Docs.OnCreated(doc)
            Activate(doc)
            Return doc
        End Function

        Friend Sub Activate(ByVal doc As Document)
            If doc Is Docs.Active Then Return
            Docs.Active = doc
            Recent.Remove(doc)
            Recent.Add(doc)
            ShowDocument()
            Docs.OnActivated(doc)
        End Sub

        ''' <summary>Closes without saving: DocumentDestroyed (the drawing still counted),
        ''' then the most recently active other drawing is activated.</summary>
        Friend Sub CloseDocument(ByVal doc As Document)
            If Not Docs.List.Contains(doc) Then Return
            ' Only DocumentDestroyed is raised here. AutoCAD raises DocumentToBeDestroyed before
            ' it.
            Docs.OnDestroyed(doc.Name)
            Docs.List.Remove(doc)
            Recent.Remove(doc)
            If Docs.Active Is doc Then
                Docs.Active = Nothing
                If Recent.Count > 0 Then Activate(Recent(Recent.Count - 1)) Else ShowDocument()
            End If
        End Sub

        ''' <summary>Saves to the drawing's file; an unsaved drawing asks for a file name.</summary>
        Private Sub QSave(ByVal doc As Document)
            Dim path As String = doc.Database.Filename
            If path = "" Then
                ' The name is asked at the command line, where AutoCAD shows the Save As dialog
                ' while FILEDIA is 1.
                path = Prompt("Save drawing as <" & doc.Name & ">:")
                If String.IsNullOrEmpty(path) Then Return
                If IO.Path.GetExtension(path) = "" Then path &= ".dwg"
            End If
            doc.Database.SaveAs(path, DwgVersion.Current)
            Write(vbLf & "Saved " & doc.Name)
        End Sub

        ''' <summary>PASTECLIP: the drawing data on the clipboard (format AutoCAD.r20: entity lines as in a drawing file)
        ''' is added to the drawing, the lower left of its extents at the insertion point.</summary>
        Private Sub PasteClip(ByVal doc As Document)
            Dim data As Object = Clipboard.GetData("AutoCAD.r" & Application.Version.Major)
            If data Is Nothing Then Write(vbLf & "No drawing data on the clipboard.") : Return
            Dim pt As Autodesk.AutoCAD.EditorInput.PromptPointResult = doc.Editor.GetPoint("Specify insertion point:")
            If pt.Status <> Autodesk.AutoCAD.EditorInput.PromptStatus.OK Then Return
            Dim tmp As String = IO.Path.GetTempFileName(), src As New Database
            IO.File.WriteAllText(tmp, Drawing.Version & vbLf & CStr(data))
            Try
                Drawing.Read(src, tmp)
            Finally
                IO.File.Delete(tmp)
            End Try
            If src.Entities.Count = 0 Then Return
            Dim x As Double = src.Entities.Min(Function(e) e.GeometricExtents.MinPoint.X), y As Double = src.Entities.Min(Function(e) e.GeometricExtents.MinPoint.Y)
            For Each e As Entity In src.Entities
                Dim moved As List(Of Point2d) = e.Points.Select(Function(p) New Point2d(p.X - x + pt.Value.X, p.Y - y + pt.Value.Y)).ToList()
                e.Points.Clear() : e.Points.AddRange(moved)
                doc.Database.Append(e)
            Next
            ShowDocument()
        End Sub

        ''' <summary>QUIT: QuitWillStart, every drawing closed, Terminate of the add-ins, the windows closed.</summary>
        Public Sub Quit()
            If Quitting Then Return
            Quitting = True
            Application.OnQuitWillStart()
            ' Drawings are closed without any save prompt here, while AutoCAD's QUIT asks about
            ' each changed drawing and can be cancelled.
            For Each d As Document In Docs.List.ToArray()
                CloseDocument(d)
            Next
            For Each a As IExtensionApplication In Apps
                Try
                    a.Terminate()
                Catch ex As Exception
                    ShowError(ex)
                End Try
            Next
            CloseWindows()
        End Sub

        ''' <summary>Closes the windows (not the main window while it is closing itself); palette sets an add-in
        ''' keeps are taken out first and placed again when used.</summary>
        Private Sub CloseWindows()
            For Each ps As PaletteSet In Palettes
                ps.Box.Parent = Nothing : ps.Float = Nothing
            Next
            For Each f As Form In System.Windows.Forms.Application.OpenForms.Cast(Of Form)().ToArray()
                If f IsNot Form OrElse Not Form.Closing0 Then f.Dispose()
            Next
        End Sub

        ' ---------- selection, panes, palettes ----------

        ''' <summary>Selects the rows of these handles in the active drawing (the pickfirst selection).</summary>
        Public Sub [Select](ByVal ParamArray handleTexts() As String)
            Dim db As Database = ActiveDocument.Database
            SetSelection(ActiveDocument, handleTexts.Select(Function(h) db.FindByHandle(h)).ToList())
        End Sub

        ''' <summary>Sets the pickfirst selection and raises ImpliedSelectionChanged when it changed.</summary>
        Friend Sub SetSelection(ByVal doc As Document, ByVal ents As List(Of Entity))
            If ents.Contains(Nothing) Then Throw New ArgumentException("eInvalidInput: unknown object")
            ents = ents.Distinct().ToList()
            If ents.Count = doc.Selection.Count AndAlso ents.All(Function(e) doc.Selection.Contains(e)) Then Return
            doc.Selection.Clear()
            doc.Selection.AddRange(ents)
            If doc Is Docs.Active Then ShowDocument()
            doc.OnImpliedSelectionChanged()
        End Sub

        Public Sub ClickPane(ByVal text As String, ByVal button As MouseButtons)
            Dim p As Pane = StatusBar.Panes.FirstOrDefault(Function(x) x.Text = text)
            If p Is Nothing Then Throw New ArgumentException("No pane " & text)
            p.Click(button)
        End Sub

        ''' <summary>Docks the palette set at the top or bottom of the main window, or floats it in its own window.</summary>
        Friend Sub PlacePalette(ByVal ps As PaletteSet)
            If Not Palettes.Contains(ps) Then Palettes.Add(ps)
            Dim docked As Boolean = (ps.Dock And (DockSides.Top Or DockSides.Bottom)) <> 0
            If docked Then
                Dim area As Panel = If((ps.Dock And DockSides.Top) <> 0, Form.TopDock, Form.BottomDock)
                If ps.Float IsNot Nothing Then ps.Float.Hide()
                ps.Box.Dock = DockStyle.Top
                ps.Box.Height = Math.Max(ps.Size.Height, ps.MinimumSize.Height)
                If ps.Box.Parent IsNot area Then area.Controls.Add(ps.Box)
                ps.Box.Visible = ps.Visible
            Else
                If ps.Float Is Nothing Then
                    ps.Float = New Form With {.Text = ps.Name, .FormBorderStyle = FormBorderStyle.SizableToolWindow, .ShowInTaskbar = False, .Owner = Form,
                                              .StartPosition = FormStartPosition.Manual, .Location = Form.Location + New Size(Form.Width - 340, 80)}
                    AddHandler ps.Float.FormClosing, Sub(s, e)
                                                         If e.CloseReason = CloseReason.UserClosing Then e.Cancel = True : ps.Visible = False
                                                     End Sub
                End If
                ps.Box.Dock = DockStyle.Fill
                If ps.Box.Parent IsNot ps.Float Then ps.Float.Controls.Add(ps.Box)
                ps.Box.Visible = True
                ps.Float.MinimumSize = ps.MinimumSize
                ps.Float.ClientSize = ps.Size
                ps.Float.Visible = ps.Visible
            End If
            ' An empty area is hidden rather than left at height 0: under Mono a window of height 0 is not shown again.
            For Each area As Panel In {Form.TopDock, Form.BottomDock}
                area.Height = Palettes.Where(Function(p) p.Box.Parent Is area AndAlso p.Visible).Sum(Function(p) p.Box.Height)
                area.Visible = area.Height > 0
            Next
        End Sub

        ' ---------- system variables ----------

        Friend Function GetVar(ByVal name As String) As Object
            Dim d As Document = Docs.Active
            Select Case name.ToUpperInvariant()
                Case "DWGNAME" : Return If(d Is Nothing, "", IO.Path.GetFileName(d.Name))
                Case "DWGPREFIX" : Return If(d Is Nothing OrElse d.Database.Filename = "", Environment.CurrentDirectory, IO.Path.GetDirectoryName(d.Database.Filename)) & IO.Path.DirectorySeparatorChar
                Case "DWGTITLED" : Return CShort(If(d IsNot Nothing AndAlso d.Database.Filename <> "", 1, 0))
                Case "TILEMODE" : Return CShort(If(d Is Nothing OrElse d.Database.TileMode, 1, 0))
                Case "CTAB" : Return If(d Is Nothing, "Model", d.Database.CurrentLayout.LayoutName)
                Case "VIEWCTR", "VIEWSIZE"
                    Dim v As Double() = ActiveDocument.ShownView()
                    Return If(name.ToUpperInvariant() = "VIEWSIZE", CObj(v(3) - v(1)), New Point3d((v(0) + v(2)) / 2, (v(1) + v(3)) / 2, 0))
            End Select
            ' Only the variables computed above and the four set in Start exist here, so any other
            ' name throws, even ones AutoCAD knows. The exception is an ArgumentException, whereas
            ' AutoCAD throws its own Runtime.Exception with eInvalidInput.
            If Not Vars.ContainsKey(name) Then Throw New ArgumentException("eInvalidInput: unknown system variable " & name)
            Return Vars(name)
        End Function

        Friend Sub SetVar(ByVal name As String, ByVal value As Object)
            If name.ToUpperInvariant() = "TILEMODE" Then ActiveDocument.Database.TileMode = CInt(value) <> 0 : Return
            If Not Vars.ContainsKey(name) Then Throw New ArgumentException("eInvalidInput: unknown or read-only system variable " & name)
            ' Every stored variable can be set here, including CPROFILE and TARGET, which are
            ' read-only in AutoCAD.
            Vars(name) = If(TypeOf Vars(name) Is Short, CShort(value), value)
        End Sub

        Friend Sub ShowDocument()
            If Form IsNot Nothing AndAlso Not Form.IsDisposed Then Form.ShowDocument(Docs.Active)
        End Sub
    End Module

    ''' <summary>The main window: palette areas (top, bottom), the active drawing (name, layout, entity rows,
    ''' a picture of the shown window), the command line and the status bar with the panes.</summary>
    Public Class HostForm
        Inherits Form
        Friend ReadOnly TopDock As New Panel With {.Dock = DockStyle.Top, .Height = 0}
        Friend ReadOnly BottomDock As New Panel With {.Dock = DockStyle.Bottom, .Height = 0}
        Private ReadOnly Title As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleLeft, .Font = New Font(SystemFonts.DefaultFont, FontStyle.Bold)}
        Private ReadOnly Layouts As New ComboBox With {.Dock = DockStyle.Right, .DropDownStyle = ComboBoxStyle.DropDownList, .Width = 120}
        Friend ReadOnly Rows As New ListView With {.Dock = DockStyle.Left, .Width = 480, .View = View.Details, .FullRowSelect = True, .HideSelection = False}
        Friend ReadOnly Canvas As New Panel With {.Dock = DockStyle.Fill, .BackColor = Color.FromArgb(33, 40, 48)}
        Friend ReadOnly HistoryBox As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical}
        Friend ReadOnly PromptLabel As New Label With {.Dock = DockStyle.Left, .AutoSize = True, .Text = "Command:", .Padding = New Padding(2, 4, 2, 0)}
        Private ReadOnly Input As New TextBox With {.Dock = DockStyle.Fill}
        Friend ReadOnly Status As New StatusStrip
        Friend Closing0 As Boolean
        Private Filling, SelectionQueued As Boolean

        Public Sub New()
            Text = "AutoCAD stand-in"
            Size = New Size(1120, 740)
            Rows.Columns.Add("Handle", 70)
            Rows.Columns.Add("Type", 100)
            Rows.Columns.Add("Data", 300)
            Dim head As New Panel With {.Dock = DockStyle.Top, .Height = 26}
            head.Controls.AddRange({Title, Layouts})
            Dim inputRow As New Panel With {.Dock = DockStyle.Bottom, .Height = 24}
            inputRow.Controls.AddRange({Input, PromptLabel})
            Dim commandLine As New Panel With {.Dock = DockStyle.Bottom, .Height = 150}
            commandLine.Controls.AddRange({HistoryBox, inputRow})
            ' Docking works from the last control added: status bar, command line, palette areas, then the drawing.
            Controls.AddRange({Canvas, Rows, head, TopDock, BottomDock, commandLine, Status})
            AddHandler Input.KeyDown, AddressOf Input_KeyDown
            AddHandler Rows.SelectedIndexChanged, AddressOf Rows_SelectedIndexChanged
            AddHandler Layouts.SelectedIndexChanged, AddressOf Layouts_SelectedIndexChanged
            AddHandler Canvas.Paint, AddressOf Canvas_Paint
            AddHandler Canvas.Resize, Sub() Canvas.Invalidate()
            AddHandler Canvas.MouseDown, AddressOf Canvas_MouseDown
        End Sub

        Private Sub Input_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            If e.KeyCode = Keys.Enter Then
                Dim line As String = Input.Text
                Input.Clear()
                e.SuppressKeyPress = True
                Host.Command(line)
            ElseIf e.KeyCode = Keys.Escape Then
                Input.Clear()
                e.SuppressKeyPress = True
                Host.CancelPrompt()
            End If
        End Sub

        ''' <summary>Selected rows are the pickfirst selection; one ImpliedSelectionChanged per user change.</summary>
        Private Sub Rows_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
            If Filling OrElse SelectionQueued Then Return
            SelectionQueued = True
            BeginInvoke(New MethodInvoker(Sub()
                                              SelectionQueued = False
                                              Dim d As Document = Host.Docs.Active
                                              If d IsNot Nothing Then Host.SetSelection(d, Rows.SelectedItems.Cast(Of ListViewItem)().Select(Function(i) CType(i.Tag, Entity)).ToList())
                                          End Sub))
        End Sub

        Private Sub Layouts_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
            If Filling OrElse Host.Docs.Active Is Nothing Then Return
            Host.Docs.Active.Database.TileMode = Layouts.SelectedIndex = 0
        End Sub

        Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
            MyBase.OnFormClosing(e)
            Closing0 = True
            ' Closing the main window quits without asking to save changed drawings, unlike
            ' AutoCAD.
            Host.Quit()
        End Sub

        Friend Sub ShowDocument(ByVal d As Document)
            Filling = True
            Rows.BeginUpdate()
            Rows.Items.Clear()
            Layouts.Items.Clear()
            If d Is Nothing Then
                Title.Text = "  (no drawing open)"
                Text = "AutoCAD stand-in"
            Else
                Title.Text = "  " & d.Name
                Text = "AutoCAD stand-in - [" & IO.Path.GetFileName(d.Name) & "]"
                For Each l As Layout In d.Database.Layouts
                    Layouts.Items.Add(l.LayoutName)
                Next
                Layouts.SelectedIndex = d.Database.Layouts.IndexOf(d.Database.CurrentLayout)
                For Each ent As Entity In d.Database.SpaceEntities()
                    Dim item As New ListViewItem({ent.Handle.ToString(), Drawing.DxfName(ent), Drawing.Describe(ent)}) With {.Tag = ent}
                    Rows.Items.Add(item)
                    item.Selected = d.Selection.Contains(ent)
                Next
            End If
            Rows.EndUpdate()
            Filling = False
            Canvas.Invalidate()
        End Sub

        ''' <summary>The drawings shown and their areas: the active one, or all of them tiled (SYSWINDOWS).</summary>
        Private Function Tiles() As List(Of Tuple(Of Document, Rectangle))
            Dim ds As List(Of Document) = If(Host.Tiling = "", New List(Of Document) From {Host.Docs.Active}, Host.Docs.List)
            Dim n As Integer = ds.Count, cw As Integer = Canvas.Width, ch As Integer = Canvas.Height
            Return ds.Where(Function(x) x IsNot Nothing).Select(Function(x, i) Tuple.Create(x, If(Host.Tiling = "V", New Rectangle(i * cw \ n, 0, cw \ n, ch),
                                                                                                   New Rectangle(0, i * ch \ n, cw, ch \ n)))).ToList()
        End Function

        ''' <summary>A drawing's window: its tile, or the whole drawing area (each drawing window is maximised).</summary>
        Friend Function AreaOf(ByVal d As Document) As Rectangle
            Dim t As Tuple(Of Document, Rectangle) = Tiles().FirstOrDefault(Function(a) a.Item1 Is d)
            Return If(t Is Nothing, Canvas.ClientRectangle, t.Item2)
        End Function

        ''' <summary>Drawing units to pixels for a view shown in an area.</summary>
        Private Shared Function Scale(ByVal v As Double(), ByVal r As Rectangle) As Double
            Return Math.Min(r.Width / Math.Max(v(2) - v(0), 1.0E-09), r.Height / Math.Max(v(3) - v(1), 1.0E-09))
        End Function

        Private Sub Canvas_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
            For Each t As Tuple(Of Document, Rectangle) In Tiles()
                e.Graphics.SetClip(t.Item2)
                PaintDrawing(e.Graphics, t.Item1, t.Item2)
                If Host.Tiling <> "" Then
                    e.Graphics.DrawRectangle(If(t.Item1 Is Host.Docs.Active, Pens.Orange, Pens.Gray), t.Item2.X, t.Item2.Y, t.Item2.Width - 1, t.Item2.Height - 1)
                    e.Graphics.DrawString(IO.Path.GetFileName(t.Item1.Name), Font, Brushes.White, t.Item2.X + 3, t.Item2.Y + 3)
                End If
            Next
        End Sub

        ''' <summary>Draws the entities of the current space in the drawing's view (its extents unless zoomed to a window).</summary>
        Private Sub PaintDrawing(ByVal g As Graphics, ByVal d As Document, ByVal area As Rectangle)
            Dim v As Double() = d.ShownView()
            Dim s As Double = Scale(v, area)
            Dim map As Func(Of Point2d, PointF) = Function(p) New PointF(CSng(area.X + area.Width / 2 + (p.X - (v(0) + v(2)) / 2) * s), CSng(area.Y + area.Height / 2 - (p.Y - (v(1) + v(3)) / 2) * s))
            For Each ent As Entity In d.Database.SpaceEntities()
                Dim pen As Pen = If(d.Selection.Contains(ent), Pens.Orange, Pens.Gainsboro)
                Dim pts As PointF() = ent.Points.Select(map).ToArray()
                If TypeOf ent Is BlockReference OrElse TypeOf ent Is Viewport Then
                    Dim r As RectangleF = RectangleF.FromLTRB(Math.Min(pts(0).X, pts(1).X), Math.Min(pts(0).Y, pts(1).Y), Math.Max(pts(0).X, pts(1).X), Math.Max(pts(0).Y, pts(1).Y))
                    g.DrawRectangle(If(TypeOf ent Is Viewport, Pens.SkyBlue, pen), r.X, r.Y, r.Width, r.Height)
                    If TypeOf ent Is BlockReference Then g.DrawString(CType(ent, BlockReference).BlockName, Font, Brushes.Khaki, r.X + 2, r.Y + 2)
                Else
                    g.DrawLines(pen, pts)
                End If
            Next
        End Sub

        ''' <summary>A click in a tiled drawing activates it; in the active drawing the left button zooms in and the right
        ''' button zooms out, centred on the point clicked.</summary>
        Private Sub Canvas_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
            Dim t As Tuple(Of Document, Rectangle) = Tiles().FirstOrDefault(Function(a) a.Item2.Contains(e.Location))
            If t Is Nothing Then Return
            If t.Item1 IsNot Host.Docs.Active Then Host.Activate(t.Item1) : Return
            Dim v As Double() = t.Item1.ShownView(), s As Double = Scale(v, t.Item2), f As Double = If(e.Button = MouseButtons.Right, 1.25, 0.8)
            Dim x As Double = (v(0) + v(2)) / 2 + (e.X - t.Item2.X - t.Item2.Width / 2) / s, y As Double = (v(1) + v(3)) / 2 - (e.Y - t.Item2.Y - t.Item2.Height / 2) / s
            Dim w As Double = (v(2) - v(0)) * f / 2, h As Double = (v(3) - v(1)) * f / 2
            t.Item1.View = {x - w, y - h, x + w, y + h}
            Canvas.Invalidate()
        End Sub
    End Class

End Namespace
