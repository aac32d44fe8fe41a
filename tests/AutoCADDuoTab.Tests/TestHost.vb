Imports System.Threading
Imports Microsoft.Win32
Imports AcadStandIn

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What every test shares: one UI thread for all of them, a fresh stand-in session with the add-in loaded
''' (from a cleared product key, on copies of the sample drawings), and answers to the dialogs the code shows.
''' </summary>
Public Module TestHost
    Public Const AppKeyName As String = Host.ProductKey & "\Applications\AutoCAD DuoTab.dll"
    ''' <summary>Caption and text of every dialog shown since the last Start.</summary>
    Public ReadOnly Dialogs As New List(Of String)
    Private ReadOnly Answers As New Queue(Of Func(Of Form, Boolean))
    Private UiThread As Thread
    Private UiContext As SynchronizationContext
    Private WithEvents Watcher As System.Windows.Forms.Timer
    Private Seen As New List(Of Form)
    Private WorkDir As String

    ''' <summary>Runs a test body on the one UI thread and rethrows what it throws.</summary>
    Public Sub Run(ByVal body As Action)
        If UiThread Is Nothing Then
            Dim ready As New ManualResetEvent(False)
            UiThread = New Thread(Sub()
                                      Application.EnableVisualStyles()
                                      Dim f As New Form
                                      f.CreateControl()
                                      UiContext = New WindowsFormsSynchronizationContext()
                                      SynchronizationContext.SetSynchronizationContext(UiContext)
                                      Watcher = New System.Windows.Forms.Timer With {.Interval = 50}
                                      Watcher.Start()
                                      ready.Set()
                                      Application.Run()
                                  End Sub)
            UiThread.SetApartmentState(ApartmentState.STA)
            UiThread.IsBackground = True
            UiThread.Start()
            ready.WaitOne()
        End If
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEvent(False)
        UiContext.Post(Sub()
                           Try
                               NewWorkDir()
                               body()
                           Catch ex As Exception
                               failure = ex
                           Finally
                               ' Leave no registered add-in behind for a stand-in started by hand.
                               Registry.CurrentUser.DeleteSubKeyTree(Host.ProductKey, False)
                               done.Set()
                           End Try
                       End Sub, Nothing)
        done.WaitOne()
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>
    ''' Starts the stand-in with the add-in (/ld) and copies of the named sample drawings, from a cleared
    ''' product key with the add-in in palette mode (BASEST=0). Extra values are written to the add-in's
    ''' key first as name/value pairs.
    ''' </summary>
    Public Sub Start(ByVal drawings As String(), ByVal ParamArray settings() As Object)
        Launch(True, drawings, settings)
    End Sub

    Public Sub StartBare(ByVal ParamArray drawings() As String)
        Launch(False, drawings, New Object() {})
    End Sub

    Public Function AddInPath() As String
        Return GetType(AutoCAD_DuoTab.DuoTab).Assembly.Location
    End Function

    Private Sub Launch(ByVal withAddIn As Boolean, ByVal drawings As String(), ByVal settings() As Object)
        ' The last session's strip would keep its timers running into this one.
        If AutoCAD_DuoTab.Com.TP IsNot Nothing Then AutoCAD_DuoTab.Com.TP.Dispose()
        AutoCAD_DuoTab.Com.TP = Nothing
        Registry.CurrentUser.DeleteSubKeyTree(Host.ProductKey, False)
        Using k As RegistryKey = Registry.CurrentUser.CreateSubKey(AppKeyName)
            k.SetValue("BASEST", 0)
            For i As Integer = 0 To settings.Length - 2 Step 2
                k.SetValue(CStr(settings(i)), settings(i + 1))
            Next
        End Using
        Dialogs.Clear()
        Answers.Clear()
        Host.Interactive = False
        Dim args As New List(Of String)
        If withAddIn Then args.AddRange({"/ld", AddInPath()})
        args.AddRange(drawings.Select(Function(d) Sample(d)))
        Host.Start(args.ToArray())
        Pump()
    End Sub

    ''' <summary>A fresh folder (each test gets one) holding copies of the stand-in's sample drawings.</summary>
    Public Sub NewWorkDir()
        WorkDir = IO.Path.Combine(IO.Path.GetTempPath(), "duotab-tests", Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(WorkDir)
        For Each f As String In IO.Directory.GetFiles(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "samples"))
            IO.File.Copy(f, IO.Path.Combine(WorkDir, IO.Path.GetFileName(f)))
        Next
    End Sub

    ''' <summary>The path of a file in this test's folder (a sample copy, or a new name).</summary>
    Public Function Sample(ByVal name As String) As String
        Return IO.Path.Combine(WorkDir, name)
    End Function

    ''' <summary>The add-in's registry key, writable.</summary>
    Public Function AppKey() As RegistryKey
        Return Registry.CurrentUser.CreateSubKey(AppKeyName)
    End Function

    ''' <summary>The next dialog (message box or modal form) is handed to this; True when it dealt with it.</summary>
    Public Sub Answer(ByVal handler As Func(Of Form, Boolean))
        Answers.Enqueue(handler)
    End Sub

    ''' <summary>Lets the UI run for a moment (timers, queued commands, layout).</summary>
    Public Sub Pump(Optional ByVal ms As Integer = 100)
        Dim until As Date = Now.AddMilliseconds(ms)
        Do
            Application.DoEvents()
            Host.Flush()
            Thread.Sleep(5)
        Loop While Now < until
    End Sub

    ''' <summary>
    ''' Every tick: a newly shown modal form is recorded in Dialogs and given to the next answer, or closed.
    ''' </summary>
    Private Sub Watcher_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Watcher.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Modal OrElse Seen.Contains(f) Then Continue For
            Seen.Add(f)
            Dim text As Reflection.FieldInfo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Dialogs.Add(f.Text & If(text Is Nothing, "", ": " & CStr(text.GetValue(f))))
            Dim handled As Boolean = False
            If Answers.Count > 0 Then handled = Answers.Dequeue()(f)
            If Not handled Then f.Close()
        Next
        Seen.RemoveAll(Function(f) f.IsDisposed)
    End Sub
End Module
