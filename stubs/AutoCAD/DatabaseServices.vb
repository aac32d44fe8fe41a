' Stand-in for AutoCAD: the drawing database of Autodesk.AutoCAD.DatabaseServices (objects, handles,
' layouts, transactions), holding the few entity kinds the stand-in's drawing files carry.
Imports Autodesk.AutoCAD.Geometry

Namespace Autodesk.AutoCAD.DatabaseServices

    Public Class HostApplicationServices
        Public Shared ReadOnly Current As New HostApplicationServices
        ''' <summary>Both generations of the name give the one product key under HKEY_CURRENT_USER.</summary>
        Public ReadOnly RegistryProductRootKey As String = AcadStandIn.Host.ProductKey
        Public ReadOnly UserRegistryProductRootKey As String = AcadStandIn.Host.ProductKey
    End Class

    Public Enum OpenMode
        ForRead
        ForWrite
        ForNotify
    End Enum

    Public Enum DwgVersion
        Current
    End Enum

    Public Structure Handle
        Public ReadOnly Value As Long

        Public Sub New(ByVal value As Long)
            Me.Value = value
        End Sub

        Public Overrides Function ToString() As String
            Return Hex(Value)
        End Function
    End Structure

    Public Structure ObjectId
        Friend ReadOnly Obj As DBObject

        Friend Sub New(ByVal obj As DBObject)
            Me.Obj = obj
        End Sub

        Public ReadOnly Property IsNull As Boolean
            Get
                Return Obj Is Nothing
            End Get
        End Property

        Public ReadOnly Property Handle As Handle
            Get
                Return If(Obj Is Nothing, New Handle(0), Obj.Handle)
            End Get
        End Property

        Public Shared Operator =(ByVal a As ObjectId, ByVal b As ObjectId) As Boolean
            Return a.Obj Is b.Obj
        End Operator

        Public Shared Operator <>(ByVal a As ObjectId, ByVal b As ObjectId) As Boolean
            Return a.Obj IsNot b.Obj
        End Operator

        Public Overrides Function Equals(ByVal o As Object) As Boolean
            Return TypeOf o Is ObjectId AndAlso CType(o, ObjectId) = Me
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return If(Obj Is Nothing, 0, Obj.GetHashCode())
        End Function

        Public Overrides Function ToString() As String
            Return "(" & Handle.ToString() & ")"
        End Function
    End Structure

    Public Class DBObject
        Implements IDisposable
        Friend HandleValue As Long

        Public ReadOnly Property ObjectId As ObjectId
            Get
                Return New ObjectId(Me)
            End Get
        End Property

        Public ReadOnly Property Handle As Handle
            Get
                Return New Handle(HandleValue)
            End Get
        End Property

        ''' <summary>The COM object of AutoCAD, used late-bound (its Name).</summary>
        Public ReadOnly Property AcadObject As Object
            Get
                Return New AcadStandIn.AcadObject(Me)
            End Get
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>An entity: its points in the XY plane (two corners for a block reference or viewport).</summary>
    Public Class Entity
        Inherits DBObject
        Friend ReadOnly Points As New List(Of Point2d)

        Public ReadOnly Property GeometricExtents As Extents3d
            Get
                Return New Extents3d(New Point3d(Points.Min(Function(p) p.X), Points.Min(Function(p) p.Y), 0),
                                     New Point3d(Points.Max(Function(p) p.X), Points.Max(Function(p) p.Y), 0))
            End Get
        End Property

        ''' <summary>Viewports live in the paper space (Layout1), everything else in the model space.</summary>
        Friend ReadOnly Property InPaperSpace As Boolean
            Get
                Return TypeOf Me Is Viewport
            End Get
        End Property
    End Class

    Public Class Line
        Inherits Entity
    End Class

    ''' <summary>A drawing file marks a closed polyline by repeating its first vertex at the end; like AutoCAD,
    ''' the closed polyline then has Closed set and counts that vertex once.</summary>
    Public Class Polyline
        Inherits Entity

        ''' <summary>
        ''' Read-only here and derived from a repeated first vertex, whereas AutoCAD's Closed is a
        ''' settable flag kept apart from the vertices.
        ''' </summary>
        Public ReadOnly Property Closed As Boolean
            Get
                Return Points.Count > 3 AndAlso Points(0).X = Points(Points.Count - 1).X AndAlso Points(0).Y = Points(Points.Count - 1).Y
            End Get
        End Property

        Public ReadOnly Property NumberOfVertices As Integer
            Get
                Return Points.Count - If(Closed, 1, 0)
            End Get
        End Property

        Public Function GetPoint2dAt(ByVal index As Integer) As Point2d
            ' An index out of range throws ArgumentOutOfRangeException here, whereas AutoCAD
            ' throws its own Runtime.Exception with eInvalidIndex.
            If index < 0 OrElse index >= NumberOfVertices Then Throw New ArgumentOutOfRangeException("index", "eInvalidIndex")
            Return Points(index)
        End Function
    End Class

    Public Class BlockReference
        Inherits Entity
        Friend BlockName As String = ""
    End Class

    Public Class Viewport
        Inherits Entity
    End Class

    Public Class Layout
        Inherits PlotSettings
        Friend ReadOnly LayoutName As String
        Friend ReadOnly TabOrder As Integer

        Friend Sub New(ByVal name As String, ByVal tabOrder As Integer)
            MyBase.New(tabOrder = 0)
            LayoutName = name
            Me.TabOrder = tabOrder
        End Sub
    End Class

    ''' <summary>The layouts of the working (active) drawing: Model and Layout1.</summary>
    Public Class LayoutManager
        Public Shared ReadOnly Property Current As LayoutManager
            Get
                Return New LayoutManager
            End Get
        End Property

        Private ReadOnly Property Db As Database
            Get
                Return AcadStandIn.Host.ActiveDocument.Database
            End Get
        End Property

        Public Property CurrentLayout As String
            Get
                Return Db.CurrentLayout.LayoutName
            End Get
            Set(ByVal value As String)
                Db.CurrentLayout = Db.GetLayout(value)
                AcadStandIn.Host.ShowDocument()
            End Set
        End Property

        Public ReadOnly Property LayoutCount As Integer
            Get
                Return Db.Layouts.Count
            End Get
        End Property

        Public Function GetLayoutId(ByVal name As String) As ObjectId
            Return Db.GetLayout(name).ObjectId
        End Function
    End Class

    ''' <summary>A view (only as Editor.GetCurrentView gives it and SetCurrentView takes it).</summary>
    Public Class ViewTableRecord
        Inherits DBObject
        Public Property CenterPoint As Point2d
        Public Property Height As Double
        Public Property Width As Double
    End Class

    Public Class DatabaseIOEventArgs
        Inherits EventArgs
        Public ReadOnly FileName As String

        Friend Sub New(ByVal fileName As String)
            Me.FileName = fileName
        End Sub
    End Class

    Public Delegate Sub DatabaseIOEventHandler(ByVal sender As Object, ByVal e As DatabaseIOEventArgs)

    Public Class Database
        Implements IDisposable
        Friend ReadOnly Entities As New List(Of Entity)
        Friend ReadOnly Layouts As New List(Of Layout)
        Friend CurrentLayout As Layout
        Friend DwgPath As String = ""
        Private NextHandle As Long = &H20
        Private ReadOnly Manager As New TransactionManager

        Friend Sub New()
            Append(New Layout("Model", 0))
            Append(New Layout("Layout1", 1))
            CurrentLayout = Layouts(0)
        End Sub

        ''' <summary>Gives the object the next handle and adds it to the drawing.</summary>
        Friend Sub Append(ByVal o As DBObject)
            o.HandleValue = NextHandle
            NextHandle += 1
            If TypeOf o Is Layout Then Layouts.Add(CType(o, Layout)) Else Entities.Add(CType(o, Entity))
        End Sub

        Friend Function GetLayout(ByVal name As String) As Layout
            Dim found As Layout = Layouts.Find(Function(l) String.Equals(l.LayoutName, name, StringComparison.OrdinalIgnoreCase))
            If found Is Nothing Then Throw New ArgumentException("eInvalidInput: no layout named " & name)
            Return found
        End Function

        Friend Function FindByHandle(ByVal text As String) As Entity
            Dim value As Long
            If Not Long.TryParse(text.Trim(), Globalization.NumberStyles.HexNumber, Nothing, value) Then Return Nothing
            Return Entities.Find(Function(e) e.HandleValue = value)
        End Function

        ''' <summary>The entities of the current layout's space.</summary>
        Friend Function SpaceEntities() As List(Of Entity)
            Return Entities.FindAll(Function(e) e.InPaperSpace = Not TileMode)
        End Function

        ''' <summary>Extents of one space; an empty space gives min 1E+20 above max -1E+20, as AutoCAD does.</summary>
        Private Function Ext(ByVal paper As Boolean, ByVal max As Boolean) As Point3d
            Dim ents As List(Of Entity) = Entities.FindAll(Function(e) e.InPaperSpace = paper)
            If ents.Count = 0 Then Return If(max, New Point3d(-1.0E+20, -1.0E+20, -1.0E+20), New Point3d(1.0E+20, 1.0E+20, 1.0E+20))
            Dim r As Extents3d = ents(0).GeometricExtents
            For Each e As Entity In ents
                r.AddExtents(e.GeometricExtents)
            Next
            Return If(max, r.MaxPoint, r.MinPoint)
        End Function

        Public ReadOnly Property TransactionManager As TransactionManager
            Get
                Return Manager
            End Get
        End Property

        Public ReadOnly Property Filename As String
            Get
                Return DwgPath
            End Get
        End Property

        ''' <summary>True while the Model layout is current; setting it switches between Model and Layout1.</summary>
        Public Property TileMode As Boolean
            Get
                Return CurrentLayout.ModelType
            End Get
            Set(ByVal value As Boolean)
                CurrentLayout = Layouts(If(value, 0, 1))
                AcadStandIn.Host.ShowDocument()
            End Set
        End Property

        Public ReadOnly Property Extmin As Point3d
            Get
                Return Ext(False, False)
            End Get
        End Property

        Public ReadOnly Property Extmax As Point3d
            Get
                Return Ext(False, True)
            End Get
        End Property

        Public ReadOnly Property Pextmin As Point3d
            Get
                Return Ext(True, False)
            End Get
        End Property

        Public ReadOnly Property Pextmax As Point3d
            Get
                Return Ext(True, True)
            End Get
        End Property

        ''' <summary>Writes the drawing file and makes it the drawing's file name.</summary>
        Public Sub SaveAs(ByVal fileName As String, ByVal version As DwgVersion)
            ' The version argument is ignored, so the file is always written in the one text
            ' format, whereas AutoCAD writes the DWG release that the argument names.
            Dim full As String = AcadStandIn.Host.FullPath(fileName)
            AcadStandIn.Drawing.Write(Me, full)
            DwgPath = full
            AcadStandIn.Host.ShowDocument()
            AcadStandIn.Host.Raise(SaveCompleteEvent, Me, New DatabaseIOEventArgs(full))
        End Sub

        ''' <summary>Raised after the drawing was written (to its new name after a save under another name).</summary>
        Public Event SaveComplete As DatabaseIOEventHandler

        ''' <summary>The drawing's preview picture: the model space entities drawn in 160×120 pixels.</summary>
        Public ReadOnly Property ThumbnailBitmap As Bitmap
            Get
                Dim bm As New Bitmap(160, 120), ents As List(Of Entity) = Entities.FindAll(Function(e) Not e.InPaperSpace)
                Using g As Graphics = Graphics.FromImage(bm)
                    g.Clear(Color.FromArgb(33, 40, 48))
                    If ents.Count = 0 Then Return bm
                    Dim x0 As Double = Ext(False, False).X, y0 As Double = Ext(False, False).Y, x1 As Double = Ext(False, True).X, y1 As Double = Ext(False, True).Y
                    Dim k As Double = 0.9 * Math.Min(160 / Math.Max(x1 - x0, 1.0E-09), 120 / Math.Max(y1 - y0, 1.0E-09))
                    For Each e As Entity In ents
                        Dim pts As PointF() = e.Points.Select(Function(p) New PointF(CSng(80 + (p.X - (x0 + x1) / 2) * k), CSng(60 - (p.Y - (y0 + y1) / 2) * k))).ToArray()
                        If TypeOf e Is BlockReference OrElse TypeOf e Is Viewport Then
                            g.DrawRectangle(Pens.Khaki, Math.Min(pts(0).X, pts(1).X), Math.Min(pts(0).Y, pts(1).Y), Math.Abs(pts(1).X - pts(0).X), Math.Abs(pts(1).Y - pts(0).Y))
                        Else
                            g.DrawLines(Pens.Gainsboro, pts)
                        End If
                    Next
                End Using
                Return bm
            End Get
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class TransactionManager
        Public Function StartTransaction() As Transaction
            Return New Transaction
        End Function
    End Class

    Public Class Transaction
        Implements IDisposable

        Public Function GetObject(ByVal id As ObjectId, ByVal mode As OpenMode) As DBObject
            ' A null id throws ArgumentException here, whereas AutoCAD throws its
            ' Runtime.Exception with eNullObjectId. The mode is ignored, so the same object comes
            ' back for read and for write.
            If id.IsNull Then Throw New ArgumentException("eNullObjectId")
            Return id.Obj
        End Function

        ''' <summary>
        ''' Commit and Dispose both do nothing, so changes take effect at once and stay even without
        ''' Commit. AutoCAD undoes the changes of a transaction that is disposed without Commit.
        ''' </summary>
        Public Sub Commit()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Structure TypedValue
        Public ReadOnly TypeCode As Integer
        Public ReadOnly Value As Object

        Public Sub New(ByVal typeCode As Integer, ByVal value As Object)
            Me.TypeCode = typeCode
            Me.Value = value
        End Sub
    End Structure

    Public Structure Extents3d
        Private MinP, MaxP As Point3d

        Public Sub New(ByVal min As Point3d, ByVal max As Point3d)
            [Set](min, max)
        End Sub

        Public ReadOnly Property MinPoint As Point3d
            Get
                Return MinP
            End Get
        End Property

        Public ReadOnly Property MaxPoint As Point3d
            Get
                Return MaxP
            End Get
        End Property

        ''' <summary>Throws when a coordinate of min exceeds that of max (as for an empty drawing's extents).</summary>
        Public Sub [Set](ByVal min As Point3d, ByVal max As Point3d)
            If min.X > max.X OrElse min.Y > max.Y OrElse min.Z > max.Z Then Throw New ArgumentException("eInvalidExtents")
            MinP = min
            MaxP = max
        End Sub

        Public Sub AddExtents(ByVal src As Extents3d)
            MinP = New Point3d(Math.Min(MinP.X, src.MinP.X), Math.Min(MinP.Y, src.MinP.Y), Math.Min(MinP.Z, src.MinP.Z))
            MaxP = New Point3d(Math.Max(MaxP.X, src.MaxP.X), Math.Max(MaxP.Y, src.MaxP.Y), Math.Max(MaxP.Z, src.MaxP.Z))
        End Sub
    End Structure

    Public Structure Extents2d
        Public ReadOnly MinPoint, MaxPoint As Point2d

        Public Sub New(ByVal minX As Double, ByVal minY As Double, ByVal maxX As Double, ByVal maxY As Double)
            MinPoint = New Point2d(minX, minY)
            MaxPoint = New Point2d(maxX, maxY)
        End Sub
    End Structure

End Namespace
