' Stand-in for AutoCAD: plot settings and plotting. A few devices with their media (sizes and margins in
' mm); the plot engine writes each sheet as a text record to the plot file or to a spool folder, and the
' preview engine shows that record in a window.
Imports System.Collections.Specialized
Imports System.Globalization
Imports Autodesk.AutoCAD.Geometry

Namespace Autodesk.AutoCAD.DatabaseServices

    ''' <summary>
    ''' Imitates AutoCAD's plot settings and plot engine with a small fixed set of devices and
    ''' media, where every size and margin is in mm. The validator's setters write straight into a
    ''' PlotSettings object's fields. PlotInfoValidator then picks the override settings or the
    ''' layout's own and stores them as the validated settings. The plot engine uses a stage counter
    ''' and a shared Busy flag to require the call order, and appends each page's text record. At
    ''' the end of a document it either shows the text in a dialog for a preview or writes it to a
    ''' text file.
    ''' </summary>
    Public Enum PlotType
        Display
        Extents
        Limits
        View
        Window
        Layout
    End Enum

    Public Enum PlotRotation
        Degrees000
        Degrees090
        Degrees180
        Degrees270
    End Enum

    Public Enum PlotPaperUnit
        Inches
        Millimeters
        Pixels
    End Enum

    Public Structure CustomScale
        Public ReadOnly Numerator, Denominator As Double

        Public Sub New(ByVal numerator As Double, ByVal denominator As Double)
            Me.Numerator = numerator
            Me.Denominator = denominator
        End Sub

        Public Overrides Function ToString() As String
            Return String.Format(CultureInfo.InvariantCulture, "{0}:{1}", Numerator, Denominator)
        End Function
    End Structure

    Public Class PlotSettings
        Inherits DBObject
        Public ReadOnly ModelType As Boolean
        Friend Device As String = "None", Media As String = "", StyleSheet As String = ""
        Friend Window As Extents2d, Type As PlotType = PlotType.Extents, Rotation As PlotRotation
        Friend Scale As New CustomScale(1, 1), Centered As Boolean, Origin As Point2d

        Public Sub New(ByVal modelType As Boolean)
            Me.ModelType = modelType
        End Sub

        Public Sub CopyFrom(ByVal other As DBObject)
            Dim o As PlotSettings = CType(other, PlotSettings)
            Device = o.Device : Media = o.Media : StyleSheet = o.StyleSheet : Window = o.Window : Type = o.Type
            Rotation = o.Rotation : Scale = o.Scale : Centered = o.Centered : Origin = o.Origin
        End Sub

        Friend ReadOnly Property Paper As Autodesk.AutoCAD.PlottingServices.PlotMedia
            Get
                Return Autodesk.AutoCAD.PlottingServices.PlotDevice.Find(Device).Media.Find(Function(m) m.Name = Media)
            End Get
        End Property

        ''' <summary>Width and height of the paper in mm (0,0 without paper).</summary>
        Public ReadOnly Property PlotPaperSize As Point2d
            Get
                Dim p As Autodesk.AutoCAD.PlottingServices.PlotMedia = Paper
                Return If(p Is Nothing, New Point2d(0, 0), New Point2d(p.Width, p.Height))
            End Get
        End Property

        ''' <summary>Margins in mm: MinPoint = (left, bottom), MaxPoint = (right, top).</summary>
        Public ReadOnly Property PlotPaperMargins As Extents2d
            Get
                Dim p As Autodesk.AutoCAD.PlottingServices.PlotMedia = Paper
                ' Here all four margins are the media's single Margin value, whereas AutoCAD
                ' reports each side separately and they can differ.
                Return If(p Is Nothing, New Extents2d(0, 0, 0, 0), New Extents2d(p.Margin, p.Margin, p.Margin, p.Margin))
            End Get
        End Property

        ''' <summary>The record the plot engine writes for one sheet: the settings, and what they give on the paper
        ''' (mm): the size of the plotted window (turned by the rotation, times the scale) and where it lies in the
        ''' printable area (centred, or at the origin).</summary>
        Friend Function Record(ByVal copies As Integer) As String
            Dim f As IFormatProvider = CultureInfo.InvariantCulture
            Dim k As Double = Scale.Numerator / Scale.Denominator
            Dim w As Double = (Window.MaxPoint.X - Window.MinPoint.X) * k, h As Double = (Window.MaxPoint.Y - Window.MinPoint.Y) * k
            If Rotation = PlotRotation.Degrees090 OrElse Rotation = PlotRotation.Degrees270 Then
                Dim t As Double = w : w = h : h = t
            End If
            Dim size As Point2d = PlotPaperSize, m As Extents2d = PlotPaperMargins
            Dim o As Point2d = Origin
            If Centered Then o = New Point2d((size.X - m.MinPoint.X - m.MaxPoint.X - w) / 2, (size.Y - m.MinPoint.Y - m.MaxPoint.Y - h) / 2)
            Return "device=" & Device & vbLf & String.Format(f, "paper={0} ({1} x {2} mm)", Media, size.X, size.Y) & vbLf &
                "stylesheet=" & StyleSheet & vbLf & "type=" & Type.ToString() & vbLf &
                String.Format(f, "window={0},{1},{2},{3}", Window.MinPoint.X, Window.MinPoint.Y, Window.MaxPoint.X, Window.MaxPoint.Y) & vbLf &
                "rotation=" & Rotation.ToString() & vbLf & "scale=" & Scale.ToString() & vbLf &
                String.Format(f, "plotted={0} x {1} mm", Math.Round(w, 2), Math.Round(h, 2)) & vbLf &
                String.Format(f, "{0}={1},{2}", If(Centered, "centered", "origin"), Math.Round(o.X, 2), Math.Round(o.Y, 2)) & vbLf &
                "copies=" & copies & vbLf
        End Function
    End Class

    Public Class PlotSettingsValidator
        Implements IDisposable
        Public Shared ReadOnly Current As New PlotSettingsValidator
        Private Shared ReadOnly StyleSheets As String() = {"None", "acad.ctb", "monochrome.ctb"}

        Private Shared Function List(ByVal items As IEnumerable(Of String)) As StringCollection
            Dim c As New StringCollection
            c.AddRange(items.ToArray())
            Return c
        End Function

        Public Function GetPlotDeviceList() As StringCollection
            Return List(Autodesk.AutoCAD.PlottingServices.PlotDevice.All.Select(Function(d) d.Name))
        End Function

        Public Function GetPlotStyleSheetList() As StringCollection
            Return List(StyleSheets)
        End Function

        Public Function GetCanonicalMediaNameList(ByVal ps As PlotSettings) As StringCollection
            Return List(Autodesk.AutoCAD.PlottingServices.PlotDevice.Find(ps.Device).Media.Select(Function(m) m.Name))
        End Function

        Public Function GetLocaleMediaName(ByVal ps As PlotSettings, ByVal name As String) As String
            Dim m As Autodesk.AutoCAD.PlottingServices.PlotMedia = Autodesk.AutoCAD.PlottingServices.PlotDevice.Find(ps.Device).Media.Find(Function(x) x.Name = name)
            If m Is Nothing Then Throw New ArgumentException("eInvalidInput: unknown media " & name)
            Return m.Name.Replace("_", " ")
        End Function

        ''' <summary>
        ''' Empty in this stub, because the device and media lists here are fixed; AutoCAD reloads
        ''' the device, media and style lists for the settings' device.
        ''' </summary>
        Public Sub RefreshLists(ByVal ps As PlotSettings)
        End Sub

        ''' <summary>Sets device and media (Nothing = the device's first media); the plot config manager's current
        ''' config stays as it was.</summary>
        Public Sub SetPlotConfigurationName(ByVal ps As PlotSettings, ByVal plotDeviceName As String, ByVal mediaName As String)
            Dim d As Autodesk.AutoCAD.PlottingServices.PlotDevice = Autodesk.AutoCAD.PlottingServices.PlotDevice.Find(plotDeviceName)
            If d Is Nothing Then Throw New ArgumentException("eInvalidInput: unknown plot device " & plotDeviceName)
            If mediaName Is Nothing Then
                mediaName = If(d.Media.Count = 0, "", d.Media(0).Name)
            ElseIf Not d.Media.Exists(Function(m) m.Name = mediaName) Then
                Throw New ArgumentException("eInvalidInput: " & plotDeviceName & " has no media " & mediaName)
            End If
            ps.Device = d.Name
            ps.Media = mediaName
        End Sub

        Public Sub SetCurrentStyleSheet(ByVal ps As PlotSettings, ByVal styleSheetName As String)
            If Array.IndexOf(StyleSheets, styleSheetName) < 0 Then Throw New ArgumentException("eInvalidInput: unknown plot style table " & styleSheetName)
            ps.StyleSheet = styleSheetName
        End Sub

        ' Sheets are computed in mm with the custom scale, which is what the add-in always asks for.
        Public Sub SetUseStandardScale(ByVal ps As PlotSettings, ByVal useStandard As Boolean)
        End Sub

        ''' <summary>
        ''' The unit is ignored here, so sizes and margins stay in mm whatever is passed, whereas
        ''' AutoCAD's validator records the paper units on the settings.
        ''' </summary>
        Public Sub SetPlotPaperUnits(ByVal ps As PlotSettings, ByVal units As PlotPaperUnit)
        End Sub

        Public Sub SetPlotWindowArea(ByVal ps As PlotSettings, ByVal window As Extents2d)
            ps.Window = window
        End Sub

        Public Sub SetPlotType(ByVal ps As PlotSettings, ByVal type As PlotType)
            ps.Type = type
        End Sub

        Public Sub SetPlotRotation(ByVal ps As PlotSettings, ByVal rotation As PlotRotation)
            ps.Rotation = rotation
        End Sub

        Public Sub SetCustomPrintScale(ByVal ps As PlotSettings, ByVal scale As CustomScale)
            If scale.Numerator <= 0 OrElse scale.Denominator <= 0 Then Throw New ArgumentException("eInvalidInput: scale " & scale.ToString())
            ps.Scale = scale
        End Sub

        Public Sub SetPlotCentered(ByVal ps As PlotSettings, ByVal isCentered As Boolean)
            ps.Centered = isCentered
        End Sub

        Public Sub SetPlotOrigin(ByVal ps As PlotSettings, ByVal origin As Point2d)
            ps.Origin = origin
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace

Namespace Autodesk.AutoCAD.PlottingServices

    Public Enum PlotToFileCapability
        NoPlotToFile
        PlotToFileAllowed
        MustPlotToFile
    End Enum

    Public Enum MatchingPolicy
        MatchDisabled
        MatchEnabled
    End Enum

    Friend Class PlotMedia
        Friend Name As String, Width, Height, Margin As Double
    End Class

    ''' <summary>The plot devices: "None" (it has paper sizes for page setups but does not plot), a file device
    ''' and a printer, each with its media, and a plotter whose driver offers no media.</summary>
    Friend Class PlotDevice
        Friend Name, Extension As String, Capability As PlotToFileCapability, Media As New List(Of PlotMedia)
        Friend Shared ReadOnly All As New List(Of PlotDevice) From {
            New PlotDevice("None", "", PlotToFileCapability.NoPlotToFile, "ISO_A4_(210.00_x_297.00_MM) 210 297 0|ISO_A3_(297.00_x_420.00_MM) 297 420 0"),
            New PlotDevice("DWG To PDF.pc3", ".pdf", PlotToFileCapability.MustPlotToFile,
                           "ISO_full_bleed_A4_(297.00_x_210.00_MM) 297 210 0|ISO_full_bleed_A3_(420.00_x_297.00_MM) 420 297 0|ISO_A2_(594.00_x_420.00_MM) 594 420 5"),
            New PlotDevice("Office Laser", ".prn", PlotToFileCapability.PlotToFileAllowed, "A4 210 297 4.2|A3 297 420 4.2"),
            New PlotDevice("Old Plotter.pc3", ".plt", PlotToFileCapability.PlotToFileAllowed, "")}

        Private Sub New(ByVal name As String, ByVal extension As String, ByVal capability As PlotToFileCapability, ByVal media As String)
            Me.Name = name : Me.Extension = extension : Me.Capability = capability
            For Each m As String In media.Split({"|"c}, StringSplitOptions.RemoveEmptyEntries)
                Dim w As String() = m.Split(" "c)
                Me.Media.Add(New PlotMedia With {.Name = w(0), .Width = Val(w(1)), .Height = Val(w(2)), .Margin = Val(w(3))})
            Next
        End Sub

        Friend Shared Function Find(ByVal name As String) As PlotDevice
            Return All.Find(Function(d) d.Name = name)
        End Function
    End Class

    Public Class PlotConfig
        Friend ReadOnly Device As PlotDevice

        Friend Sub New(ByVal device As PlotDevice)
            Me.Device = device
        End Sub

        Public ReadOnly Property PlotToFileCapability As PlotToFileCapability
            Get
                Return Device.Capability
            End Get
        End Property
    End Class

    Public Class PlotConfigManager
        ''' <summary>The configuration of the device last set by SetCurrentConfig.</summary>
        Friend Shared Property CurrentConfig As New PlotConfig(PlotDevice.All(0))

        Public Shared Function SetCurrentConfig(ByVal deviceName As String) As PlotConfig
            Dim d As PlotDevice = PlotDevice.Find(deviceName)
            If d Is Nothing Then Throw New ArgumentException("eInvalidInput: unknown plot device " & deviceName)
            CurrentConfig = New PlotConfig(d)
            Return CurrentConfig
        End Function
    End Class

    Public Class PlotInfo
        Public Property Layout As Autodesk.AutoCAD.DatabaseServices.ObjectId
        Public Property OverrideSettings As Autodesk.AutoCAD.DatabaseServices.PlotSettings
        Friend Validated As Autodesk.AutoCAD.DatabaseServices.PlotSettings
    End Class

    Public Class PlotInfoValidator
        Public Property MediaMatchingPolicy As MatchingPolicy

        ''' <summary>Takes the override settings, or the layout's own; refuses the device "None" and a missing paper.</summary>
        Public Sub Validate(ByVal info As PlotInfo)
            Dim s As Autodesk.AutoCAD.DatabaseServices.PlotSettings = info.OverrideSettings
            If s Is Nothing Then s = CType(info.Layout.Obj, Autodesk.AutoCAD.DatabaseServices.PlotSettings)
            If s Is Nothing Then Throw New ArgumentException("eInvalidInput: no layout to plot")
            If s.Device = "None" Then Throw New InvalidOperationException("eInvalidPlotInfo: the plot device is None")
            If s.Media = "" Then
                If MediaMatchingPolicy = MatchingPolicy.MatchDisabled Then Throw New InvalidOperationException("eInvalidPlotInfo: no paper")
                s.Media = PlotDevice.Find(s.Device).Media(0).Name
            End If
            info.Validated = s
        End Sub
    End Class

    Public Class PlotPageInfo
    End Class

    Public Class PlotFactory
        Public Shared Function CreatePublishEngine() As PlotEngine
            Return New PlotEngine(False)
        End Function

        Public Shared Function CreatePreviewEngine(ByVal previewFlags As Integer) As PlotEngine
            Return New PlotEngine(True)
        End Function
    End Class

    ''' <summary>Plots in the order BeginPlot, BeginDocument, (BeginPage, Begin/EndGenerateGraphics, EndPage)…,
    ''' EndDocument, EndPlot; any other order throws. One plot at a time.</summary>
    Public Class PlotEngine
        Implements IDisposable
        Friend Shared Busy As Boolean
        Private ReadOnly IsPreview As Boolean
        Private Stage As Integer
        Private Document, FileName, Extension As String, Copies As Integer, ToFile As Boolean
        Private ReadOnly Sheets As New Text.StringBuilder

        Friend Sub New(ByVal preview As Boolean)
            IsPreview = preview
        End Sub

        Private Sub Move(ByVal from As Integer, ByVal [to] As Integer)
            If Stage <> from Then Throw New InvalidOperationException("eInvalidPlotState: plot engine call out of order")
            Stage = [to]
        End Sub

        Public Sub BeginPlot(ByVal plotProgressDialog As Object, ByVal parameters As Object)
            If Busy Then Throw New InvalidOperationException("eAnotherPlotInProgress")
            Move(0, 1)
            Busy = True
        End Sub

        Public Sub BeginDocument(ByVal plotInfo As PlotInfo, ByVal documentName As String, ByVal parameters As Object,
                                 ByVal copies As Integer, ByVal plotToFile As Boolean, ByVal fileName As String)
            Move(1, 2)
            If plotInfo.Validated Is Nothing Then Throw New InvalidOperationException("eInvalidPlotInfo: not validated")
            Extension = PlotDevice.Find(plotInfo.Validated.Device).Extension
            Document = documentName : Me.Copies = copies : ToFile = plotToFile : Me.FileName = fileName
            Sheets.Length = 0
        End Sub

        Public Sub BeginPage(ByVal pageInfo As PlotPageInfo, ByVal plotInfo As PlotInfo, ByVal lastPage As Boolean, ByVal parameters As Object)
            Move(2, 3)
            Dim layout As Autodesk.AutoCAD.DatabaseServices.Layout = TryCast(plotInfo.Layout.Obj, Autodesk.AutoCAD.DatabaseServices.Layout)
            Sheets.Append("document=" & Document & vbLf & "layout=" & If(layout Is Nothing, "", layout.LayoutName) & vbLf & plotInfo.Validated.Record(Copies) & vbLf)
        End Sub

        Public Sub BeginGenerateGraphics(ByVal parameters As Object)
            Move(3, 4)
        End Sub

        Public Sub EndGenerateGraphics(ByVal parameters As Object)
            Move(4, 5)
        End Sub

        Public Sub EndPage(ByVal parameters As Object)
            Move(5, 2)
        End Sub

        ''' <summary>Shows the preview, or writes the sheets to the plot file (the device's extension added) or the spool folder.</summary>
        Public Sub EndDocument(ByVal parameters As Object)
            Move(2, 1)
            Dim text As String = Sheets.ToString().Replace(vbLf, vbCrLf)
            If IsPreview Then
                Dim f As New Form With {.Text = "Plot Preview - " & IO.Path.GetFileName(Document), .Size = New Size(420, 360)}
                f.Controls.Add(New TextBox With {.Multiline = True, .ReadOnly = True, .Dock = DockStyle.Fill, .Text = text})
                f.ShowDialog(AcadStandIn.Host.MainForm)
                f.Dispose()
                Return
            End If
            Dim path As String
            If ToFile Then
                path = AcadStandIn.Host.FullPath(FileName)
                If IO.Path.GetExtension(path) = "" Then path &= Extension
            Else
                Dim n As Integer = 1
                Do
                    path = IO.Path.Combine(AcadStandIn.Host.SpoolFolder, IO.Path.GetFileNameWithoutExtension(Document) & " " & n & ".txt")
                    n += 1
                Loop While IO.File.Exists(path)
            End If
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(path))
            ' Only the text record is written, never drawn output, even for the PDF device, where
            ' AutoCAD would write the device's real plot data.
            IO.File.WriteAllText(path, text)
        End Sub

        Public Sub EndPlot(ByVal parameters As Object)
            Move(1, 0)
            Busy = False
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If Stage <> 0 Then Busy = False
            Stage = 0
        End Sub
    End Class

End Namespace
