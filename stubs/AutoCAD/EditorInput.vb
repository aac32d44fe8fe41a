' Stand-in for AutoCAD: the Editor of Autodesk.AutoCAD.EditorInput. Prompts take the next line entered at
' the command line (lines queued ahead first); an empty line or Esc cancels. Entities are named by their
' handles; the selected rows of the drawing list are the pickfirst selection.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

Namespace Autodesk.AutoCAD.EditorInput

    Public Enum PromptStatus
        None
        OK
        Cancel
        [Error]
    End Enum

    Public Class PromptResult
        Public ReadOnly Status As PromptStatus
        Public ReadOnly StringResult As String

        Friend Sub New(ByVal status As PromptStatus, ByVal text As String)
            Me.Status = status
            StringResult = text
        End Sub
    End Class

    Public Class PromptEntityResult
        Inherits PromptResult
        Public ReadOnly ObjectId As ObjectId

        Friend Sub New(ByVal status As PromptStatus, ByVal id As ObjectId)
            MyBase.New(status, "")
            ObjectId = id
        End Sub
    End Class

    Public Class PromptPointResult
        Inherits PromptResult
        Public ReadOnly Value As Point3d

        Friend Sub New(ByVal status As PromptStatus, ByVal value As Point3d)
            MyBase.New(status, "")
            Me.Value = value
        End Sub
    End Class

    Public Class PromptSelectionResult
        Public ReadOnly Status As PromptStatus
        Public ReadOnly Value As SelectionSet

        Friend Sub New(ByVal ents As List(Of Entity))
            Status = If(ents.Count = 0, PromptStatus.Error, PromptStatus.OK)
            If ents.Count > 0 Then Value = New SelectionSet(ents)
        End Sub

        Friend Sub New(ByVal status As PromptStatus)
            Me.Status = status
        End Sub
    End Class

    Public Class SelectionSet
        Private ReadOnly Ids As ObjectId()

        Friend Sub New(ByVal ents As List(Of Entity))
            Ids = ents.Select(Function(e) e.ObjectId).ToArray()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Ids.Length
            End Get
        End Property

        Public Function GetObjectIds() As ObjectId()
            Return CType(Ids.Clone(), ObjectId())
        End Function
    End Class

    Public Class PromptStringOptions
        Friend ReadOnly Message As String
        Public AllowSpaces As Boolean

        Public Sub New(ByVal message As String)
            Me.Message = message
        End Sub
    End Class

    Public Class PromptEntityOptions
        Friend ReadOnly Message As String
        Friend RejectMessage As String = "Invalid selection."
        Friend ReadOnly Allowed As New List(Of Type)

        Public Sub New(ByVal message As String)
            Me.Message = message
        End Sub

        Public Sub SetRejectMessage(ByVal message As String)
            RejectMessage = message
        End Sub

        ''' <summary>With exactMatch False, subclasses of the type are allowed too.</summary>
        Public Sub AddAllowedClass(ByVal type As Type, ByVal exactMatch As Boolean)
            ' exactMatch is ignored, so GetEntity accepts subclasses of every allowed class.
            ' AutoCAD, with exactMatch True, takes only the class itself. AutoCAD also throws when
            ' AddAllowedClass comes before SetRejectMessage, and this stub does not.
            Allowed.Add(type)
        End Sub
    End Class

    Public Class PromptSelectionOptions
        Public MessageForAdding As String = "Select objects:"
        Public MessageForRemoval As String = "Remove objects:"
    End Class

    ''' <summary>DXF filter: code 0 = entity type (LINE, LWPOLYLINE, INSERT, VIEWPORT), code 2 = block name, both
    ''' with wildcards and commas; code -4 groups "&lt;or" … "or&gt;", "&lt;and" … "and&gt;", "&lt;not" … "not&gt;".</summary>
    Public Class SelectionFilter
        Private ReadOnly Values As TypedValue()

        Public Sub New(ByVal value As TypedValue())
            Values = value
        End Sub

        Friend Function Matches(ByVal e As Entity) As Boolean
            Return Group(e, 0, "and>")
        End Function

        Private Function Group(ByVal e As Entity, ByRef i As Integer, ByVal closer As String) As Boolean
            Dim isOr As Boolean = closer = "or>"
            Dim result As Boolean = Not isOr
            Do While i < Values.Length
                Dim tv As TypedValue = Values(i)
                i += 1
                Dim r As Boolean
                If tv.TypeCode = -4 Then
                    Dim op As String = CStr(tv.Value).ToLowerInvariant()
                    If op.EndsWith(">") Then Exit Do
                    r = Group(e, i, op.Substring(1) & ">")
                ElseIf tv.TypeCode = 0 Then
                    r = NameLike(AcadStandIn.Drawing.DxfName(e), CStr(tv.Value))
                ElseIf tv.TypeCode = 2 Then
                    r = TypeOf e Is BlockReference AndAlso NameLike(CType(e, BlockReference).BlockName, CStr(tv.Value))
                End If
                ' Type codes other than -4, 0 and 2 leave r False, so inside an and-group they
                ' make every entity fail. AutoCAD tests such codes, for example layer or colour.
                result = If(isOr, result Or r, result And r)
            Loop
            Return If(closer = "not>", Not result, result)
        End Function

        Private Shared Function NameLike(ByVal name As String, ByVal patterns As String) As Boolean
            ' Uses Visual Basic's Like, so only *, ? and # act as wildcards and brackets follow
            ' Like's rules. AutoCAD also treats @, ., ~ and the backquote escape as wildcard
            ' characters, and this stub does not.
            Return patterns.Split(","c).Any(Function(p) name.ToUpperInvariant() Like p.Trim().ToUpperInvariant())
        End Function
    End Class

    Public Class Editor
        Private ReadOnly Doc As Document

        Friend Sub New(ByVal doc As Document)
            Me.Doc = doc
        End Sub

        Private ReadOnly Property Db As Database
            Get
                Return Doc.Database
            End Get
        End Property

        Public Sub WriteMessage(ByVal message As String, ByVal ParamArray parameter() As Object)
            AcadStandIn.Host.Write(If(parameter.Length = 0, message, String.Format(message, parameter)))
        End Sub

        Public Function GetString(ByVal options As PromptStringOptions) As PromptResult
            Dim s As String = AcadStandIn.Host.Prompt(options.Message)
            If String.IsNullOrEmpty(s) Then Return New PromptResult(PromptStatus.Cancel, "")
            If Not options.AllowSpaces AndAlso s.Contains(" ") Then s = s.Substring(0, s.IndexOf(" "c))
            Return New PromptResult(PromptStatus.OK, s)
        End Function

        ''' <summary>The drawing's view: the centre, height and width of its shown window.</summary>
        Public Function GetCurrentView() As ViewTableRecord
            Dim v As Double() = Doc.ShownView()
            Return New ViewTableRecord With {.CenterPoint = New Point2d((v(0) + v(2)) / 2, (v(1) + v(3)) / 2), .Height = v(3) - v(1), .Width = v(2) - v(0)}
        End Function

        Public Sub SetCurrentView(ByVal value As ViewTableRecord)
            Dim c As Point2d = value.CenterPoint
            Doc.View = {c.X - value.Width / 2, c.Y - value.Height / 2, c.X + value.Width / 2, c.Y + value.Height / 2}
            AcadStandIn.Host.Form.Canvas.Invalidate()
        End Sub

        ''' <summary>Takes "x,y[,z]" or "x y [z]".</summary>
        Public Function GetPoint(ByVal message As String) As PromptPointResult
            Do
                Dim s As String = AcadStandIn.Host.Prompt(message)
                If String.IsNullOrEmpty(s) Then Return New PromptPointResult(PromptStatus.Cancel, New Point3d)
                Dim v As New List(Of Double)
                For Each w As String In s.Split({","c, " "c}, StringSplitOptions.RemoveEmptyEntries)
                    Dim d As Double
                    If Double.TryParse(w, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, d) Then v.Add(d) Else v.Clear() : Exit For
                Next
                If v.Count = 2 OrElse v.Count = 3 Then Return New PromptPointResult(PromptStatus.OK, New Point3d(v(0), v(1), If(v.Count = 3, v(2), 0)))
                WriteMessage(vbLf & "Invalid point.")
            Loop
        End Function

        Public Function GetEntity(ByVal message As String) As PromptEntityResult
            Return GetEntity(New PromptEntityOptions(message))
        End Function

        ''' <summary>Takes a handle; asks again for an unknown handle or a class not allowed.</summary>
        Public Function GetEntity(ByVal options As PromptEntityOptions) As PromptEntityResult
            Do
                Dim s As String = AcadStandIn.Host.Prompt(options.Message)
                If String.IsNullOrEmpty(s) Then Return New PromptEntityResult(PromptStatus.Cancel, Nothing)
                Dim e As Entity = Db.FindByHandle(s)
                If e Is Nothing OrElse Not Db.SpaceEntities().Contains(e) Then
                    WriteMessage(vbLf & "Nothing selected.")
                ElseIf options.Allowed.Count > 0 AndAlso Not options.Allowed.Any(Function(t) t.IsInstanceOfType(e)) Then
                    WriteMessage(vbLf & options.RejectMessage)
                Else
                    Return New PromptEntityResult(PromptStatus.OK, e.ObjectId)
                End If
            Loop
        End Function

        Public Function GetSelection() As PromptSelectionResult
            Return Selection(New PromptSelectionOptions, Nothing)
        End Function

        Public Function GetSelection(ByVal options As PromptSelectionOptions) As PromptSelectionResult
            Return Selection(options, Nothing)
        End Function

        Public Function GetSelection(ByVal filter As SelectionFilter) As PromptSelectionResult
            Return Selection(New PromptSelectionOptions, filter)
        End Function

        ''' <summary>Takes handles separated by spaces or commas; an empty line takes the selected rows.</summary>
        Private Function Selection(ByVal options As PromptSelectionOptions, ByVal filter As SelectionFilter) As PromptSelectionResult
            Dim s As String = AcadStandIn.Host.Prompt(options.MessageForAdding)
            If s Is Nothing OrElse (s.Trim() = "" AndAlso Doc.Selection.Count = 0) Then Return New PromptSelectionResult(PromptStatus.Cancel)
            Dim ents As New List(Of Entity)
            If s.Trim() = "" Then ents.AddRange(Doc.Selection)
            For Each h As String In s.Split({" "c, ","c}, StringSplitOptions.RemoveEmptyEntries)
                Dim e As Entity = Db.FindByHandle(h)
                If e Is Nothing OrElse Not Db.SpaceEntities().Contains(e) Then
                    WriteMessage(vbLf & h & " was not found.")
                ElseIf Not ents.Contains(e) Then
                    ents.Add(e)
                End If
            Next
            If filter IsNot Nothing Then ents = ents.FindAll(Function(e) filter.Matches(e))
            WriteMessage(vbLf & ents.Count & " found")
            Return New PromptSelectionResult(ents)
        End Function

        Public Function SelectImplied() As PromptSelectionResult
            Return New PromptSelectionResult(Doc.Selection.ToList())
        End Function

        Public Sub SetImpliedSelection(ByVal selectedObjects As ObjectId())
            AcadStandIn.Host.SetSelection(Doc, selectedObjects.Select(Function(id) CType(id.Obj, Entity)).ToList())
        End Sub

        Public Function SelectWindow(ByVal pt1 As Point3d, ByVal pt2 As Point3d) As PromptSelectionResult
            Return SelectWindow(pt1, pt2, Nothing)
        End Function

        ''' <summary>The entities of the current space lying wholly inside the window, filtered.</summary>
        Public Function SelectWindow(ByVal pt1 As Point3d, ByVal pt2 As Point3d, ByVal filter As SelectionFilter) As PromptSelectionResult
            Dim x1 As Double = Math.Min(pt1.X, pt2.X), x2 As Double = Math.Max(pt1.X, pt2.X)
            Dim y1 As Double = Math.Min(pt1.Y, pt2.Y), y2 As Double = Math.Max(pt1.Y, pt2.Y)
            ' The shown view is ignored, so entities outside the drawing window are taken too.
            ' AutoCAD's SelectWindow finds only what is visible on screen.
            Return New PromptSelectionResult(Db.SpaceEntities().FindAll(
                Function(e) e.Points.All(Function(p) p.X >= x1 AndAlso p.X <= x2 AndAlso p.Y >= y1 AndAlso p.Y <= y2) AndAlso
                            (filter Is Nothing OrElse filter.Matches(e))))
        End Function
    End Class

End Namespace
