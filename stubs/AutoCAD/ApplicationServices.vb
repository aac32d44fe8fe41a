' Stand-in for AutoCAD: Autodesk.AutoCAD.ApplicationServices (application, documents and their events),
' and the plain classes standing in for AutoCAD's COM objects (AcadApplication, AcadDocument, AcadObject),
' which the add-in calls late-bound.
Imports System.Runtime.CompilerServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Windows

Namespace Autodesk.AutoCAD.ApplicationServices.Core

    ''' <summary>The newer home of the application's members; ApplicationServices.Application inherits them.</summary>
    Public Class Application
        Protected Sub New()
        End Sub

        Public Shared ReadOnly Property DocumentManager As DocumentCollection
            Get
                Return AcadStandIn.Host.Docs
            End Get
        End Property

        Public Shared ReadOnly Property MainWindow As Window
            Get
                Return AcadStandIn.Host.MainWindow
            End Get
        End Property

        Public Shared ReadOnly Property Version As Version
            Get
                ' This stub always reports 20.1, whereas AutoCAD reports the release that is
                ' actually running.
                Return New Version(20, 1)
            End Get
        End Property

        Public Shared Function GetSystemVariable(ByVal name As String) As Object
            Return AcadStandIn.Host.GetVar(name)
        End Function

        Public Shared Sub SetSystemVariable(ByVal name As String, ByVal value As Object)
            AcadStandIn.Host.SetVar(name, value)
        End Sub
    End Class

End Namespace

Namespace Autodesk.AutoCAD.ApplicationServices

    Public Class Application
        Inherits Core.Application
        Public Shared Event QuitWillStart As EventHandler

        Public Shared ReadOnly Property StatusBar As StatusBar
            Get
                Return AcadStandIn.Host.StatusBar
            End Get
        End Property

        ''' <summary>AutoCAD's COM application object (late-bound).</summary>
        Public Shared ReadOnly Property AcadApplication As Object
            Get
                Return AcadStandIn.Host.AcadApp
            End Get
        End Property

        Public Shared Sub ShowModelessDialog(ByVal formToShow As Form)
            If formToShow.Owner Is Nothing Then formToShow.Owner = AcadStandIn.Host.Form
            formToShow.Show()
        End Sub

        Public Shared Sub Quit()
            AcadStandIn.Host.Quit()
        End Sub

        Friend Shared Sub OnQuitWillStart()
            AcadStandIn.Host.Raise(QuitWillStartEvent, Nothing, EventArgs.Empty)
        End Sub

        Friend Shared Sub Forget()
            QuitWillStartEvent = Nothing
        End Sub
    End Class

    Public Class DocumentCollectionEventArgs
        Inherits EventArgs
        Public ReadOnly Document As Document

        Friend Sub New(ByVal doc As Document)
            Document = doc
        End Sub
    End Class

    Public Class DocumentDestroyedEventArgs
        Inherits EventArgs
        Public ReadOnly FileName As String

        Friend Sub New(ByVal fileName As String)
            Me.FileName = fileName
        End Sub
    End Class

    Public Delegate Sub DocumentCollectionEventHandler(ByVal sender As Object, ByVal e As DocumentCollectionEventArgs)
    Public Delegate Sub DocumentDestroyedEventHandler(ByVal sender As Object, ByVal e As DocumentDestroyedEventArgs)

    ''' <summary>The open drawings, in the order they were opened.</summary>
    Public Class DocumentCollection
        Implements IEnumerable
        Friend ReadOnly List As New List(Of Document)
        Friend Active As Document
        Public Event DocumentCreateStarted As DocumentCollectionEventHandler
        Public Event DocumentCreated As DocumentCollectionEventHandler
        Public Event DocumentActivated As DocumentCollectionEventHandler
        Public Event DocumentDestroyed As DocumentDestroyedEventHandler

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        ''' <summary>Setting it activates the drawing (DocumentActivated).</summary>
        Public Property MdiActiveDocument As Document
            Get
                Return Active
            End Get
            Set(ByVal value As Document)
                If value Is Nothing OrElse Not List.Contains(value) Then Throw New ArgumentException("eInvalidInput: not an open document")
                AcadStandIn.Host.Activate(value)
            End Set
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.ToArray().GetEnumerator()
        End Function

        Public Sub CopyTo(ByVal array As Document(), ByVal index As Integer)
            List.CopyTo(array, index)
        End Sub

        Public Function Open(ByVal fileName As String, ByVal forReadOnly As Boolean) As Document
            ' The stub ignores forReadOnly and opens the drawing for writing, unlike AutoCAD,
            ' which opens it read-only when forReadOnly is True.
            Return AcadStandIn.Host.OpenDocument(fileName)
        End Function

        Friend Sub OnCreateStarted(ByVal d As Document)
            AcadStandIn.Host.Raise(DocumentCreateStartedEvent, Me, New DocumentCollectionEventArgs(d))
        End Sub

        Friend Sub OnCreated(ByVal d As Document)
            AcadStandIn.Host.Raise(DocumentCreatedEvent, Me, New DocumentCollectionEventArgs(d))
        End Sub

        Friend Sub OnActivated(ByVal d As Document)
            AcadStandIn.Host.Raise(DocumentActivatedEvent, Me, New DocumentCollectionEventArgs(d))
        End Sub

        Friend Sub OnDestroyed(ByVal fileName As String)
            AcadStandIn.Host.Raise(DocumentDestroyedEvent, Me, New DocumentDestroyedEventArgs(fileName))
        End Sub
    End Class

    Public Module DocumentCollectionExtension
        ''' <summary>A new unsaved drawing DrawingN.dwg (from the template when it is a drawing file).</summary>
        <Extension()> Public Function Add(ByVal docCol As DocumentCollection, ByVal templateFileName As String) As Document
            Return AcadStandIn.Host.NewDocument(templateFileName)
        End Function
    End Module

    Public Module DocumentExtension
        <Extension()> Public Function GetAcadDocument(ByVal doc As Document) As Object
            Return doc.AcadDocument
        End Function

        <Extension()> Public Sub CloseAndDiscard(ByVal doc As Document)
            AcadStandIn.Host.CloseDocument(doc)
        End Sub
    End Module

    Public Class DocumentLock
        Implements IDisposable

        ''' <summary>
        ''' Unlocks nothing: in this stub LockDocument locks nothing at all, whereas in AutoCAD the
        ''' document stays locked from LockDocument until this Dispose.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class Document
        Private ReadOnly Db As New Database
        Private ReadOnly Ed As Editor
        Private ReadOnly Win As Window
        Private ReadOnly Com As AcadStandIn.AcadDocument
        Private ReadOnly NewName As String
        ''' <summary>The pickfirst selection (the selected rows while the drawing is active).</summary>
        Friend ReadOnly Selection As New List(Of Entity)
        ''' <summary>The shown window of the drawing (x1, y1, x2, y2); Nothing shows its extents.</summary>
        Friend View As Double()
        Public Event ImpliedSelectionChanged As EventHandler

        ''' <summary>path: the file read, or "" for a new drawing called newName.</summary>
        Friend Sub New(ByVal path As String, ByVal newName As String)
            Db.DwgPath = path
            Me.NewName = newName
            Ed = New Editor(Me)
            Win = New Window(AcadStandIn.Host.Form.Canvas, Me)
            Com = New AcadStandIn.AcadDocument(Me)
        End Sub

        ''' <summary>The full path of the drawing file, or DrawingN.dwg while unsaved.</summary>
        Public ReadOnly Property Name As String
            Get
                Return If(Db.DwgPath = "", NewName, Db.DwgPath)
            End Get
        End Property

        Public ReadOnly Property Database As Database
            Get
                Return Db
            End Get
        End Property

        Public ReadOnly Property Editor As Editor
            Get
                Return Ed
            End Get
        End Property

        Public ReadOnly Property TransactionManager As TransactionManager
            Get
                Return Db.TransactionManager
            End Get
        End Property

        Public ReadOnly Property Window As Window
            Get
                Return Win
            End Get
        End Property

        ''' <summary>AutoCAD's COM document object (late-bound).</summary>
        Public ReadOnly Property AcadDocument As Object
            Get
                Return Com
            End Get
        End Property

        Public Function LockDocument() As DocumentLock
            Return New DocumentLock
        End Function

        ''' <summary>Queues the text as if typed; a space, CR or LF ends each word. Runs when the stand-in is idle.</summary>
        Public Sub SendStringToExecute(ByVal command As String, ByVal activate As Boolean, ByVal wrapUpInactiveDoc As Boolean, ByVal echoCommand As Boolean)
            ' The stub ignores activate and wrapUpInactiveDoc, whereas AutoCAD can activate the
            ' drawing first and uses wrapUpInactiveDoc when the command is sent to a drawing that
            ' is not active.
            AcadStandIn.Host.Send(command, Me, echoCommand)
        End Sub

        ''' <summary>The shown window: View, else the extents of the current space with a margin (0,0 100,100 when it is
        ''' empty), widened to the proportions of the drawing's window as AutoCAD fits a view to it.</summary>
        Friend Function ShownView() As Double()
            Dim v As Double() = View
            Dim ents As List(Of Entity) = Db.SpaceEntities()
            If v Is Nothing AndAlso ents.Count = 0 Then v = {0, 0, 100, 100}
            If v Is Nothing Then v = {ents.Min(Function(x) x.GeometricExtents.MinPoint.X), ents.Min(Function(x) x.GeometricExtents.MinPoint.Y),
                                      ents.Max(Function(x) x.GeometricExtents.MaxPoint.X), ents.Max(Function(x) x.GeometricExtents.MaxPoint.Y)}
            Dim a As System.Drawing.Rectangle = AcadStandIn.Host.Form.AreaOf(Me), m As Double = If(View Is Nothing, 1 / 0.9, 1)
            Dim w As Double = (v(2) - v(0)) * m, h As Double = (v(3) - v(1)) * m, k As Double = Math.Max(a.Width, 1) / Math.Max(a.Height, 1)
            If w < h * k Then w = h * k Else h = w / k
            Dim cx As Double = (v(0) + v(2)) / 2, cy As Double = (v(1) + v(3)) / 2
            Return {cx - w / 2, cy - h / 2, cx + w / 2, cy + h / 2}
        End Function

        Friend Sub OnImpliedSelectionChanged()
            AcadStandIn.Host.Raise(ImpliedSelectionChangedEvent, Me, EventArgs.Empty)
        End Sub
    End Class

End Namespace

Namespace AcadStandIn

    ''' <summary>Stands in for AutoCAD's COM application object.</summary>
    Public Class AcadApplication
        ''' <summary>1 normal, 2 minimized, 3 maximized.</summary>
        Public Property WindowState As Integer
            Get
                Return Array.IndexOf({FormWindowState.Normal, FormWindowState.Minimized, FormWindowState.Maximized}, Host.Form.WindowState) + 1
            End Get
            Set(ByVal value As Integer)
                Host.Form.WindowState = {FormWindowState.Normal, FormWindowState.Minimized, FormWindowState.Maximized}(value - 1)
            End Set
        End Property

        Public Sub ZoomExtents()
            Host.ActiveDocument.View = Nothing
            Host.ShowDocument()
        End Sub

        ''' <summary>Corners as arrays {x, y, z}.</summary>
        Public Sub ZoomWindow(ByVal lowerLeft As Object, ByVal upperRight As Object)
            Dim a As Double() = CType(lowerLeft, Double()), b As Double() = CType(upperRight, Double())
            Host.ActiveDocument.View = {Math.Min(a(0), b(0)), Math.Min(a(1), b(1)), Math.Max(a(0), b(0)), Math.Max(a(1), b(1))}
            Host.ShowDocument()
        End Sub
    End Class

    ''' <summary>Stands in for AutoCAD's COM document object.</summary>
    Public Class AcadDocument
        Private ReadOnly Doc As Autodesk.AutoCAD.ApplicationServices.Document

        Friend Sub New(ByVal doc As Autodesk.AutoCAD.ApplicationServices.Document)
            Me.Doc = doc
        End Sub

        ''' <summary>The drawing file's full path; "" while unsaved.</summary>
        Public ReadOnly Property FullName As String
            Get
                Return Doc.Database.Filename
            End Get
        End Property

        Public ReadOnly Property Layouts As Object
            Get
                Return Doc.Database.Layouts.Select(Function(l) l.AcadObject).ToList()
            End Get
        End Property

        Public ReadOnly Property ActiveLayout As Object
            Get
                Return Doc.Database.CurrentLayout.AcadObject
            End Get
        End Property

        ''' <summary>Queued like Document.SendStringToExecute.</summary>
        Public Sub SendCommand(ByVal command As String)
            Host.Send(command, Doc, True)
        End Sub
    End Class

    ''' <summary>Stands in for AutoCAD's COM object of an entity or layout.</summary>
    Public Class AcadObject
        Private ReadOnly Obj As DBObject

        Friend Sub New(ByVal obj As DBObject)
            Me.Obj = obj
        End Sub

        ''' <summary>Block name of a block reference, name of a layout, else the entity type.</summary>
        Public ReadOnly Property Name As String
            Get
                If TypeOf Obj Is BlockReference Then Return CType(Obj, BlockReference).BlockName
                If TypeOf Obj Is Layout Then Return CType(Obj, Layout).LayoutName
                Return Drawing.DxfName(CType(Obj, Entity))
            End Get
        End Property

        Public ReadOnly Property TabOrder As Integer
            Get
                Return CType(Obj, Layout).TabOrder
            End Get
        End Property
    End Class

End Namespace
