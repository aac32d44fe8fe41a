''' <summary>
''' The clipboard palette's shared state.
''' </summary>
Module CommonUse
    Public ClipBoardPanel As Autodesk.AutoCAD.Windows.PaletteSet
    Public ClipBoardC As ClipBoardContent
    ''' <summary>The clipboard list's height (registry ClipBoardHeight).</summary>
    Public ClipBoardHeight As Integer
    ''' <summary>Whether the palette was visible before the last drawing closed.</summary>
    Public PreVi As Boolean
    ''' <summary>Double-click action: 1 sends the paste command, 0 copies to the system clipboard (registry DBMODE).</summary>
    Public DbMode As Integer = 1
    ''' <summary>1 captures all data, 0 only AutoCAD entities (registry AllClip).</summary>
    Public AllClip As Integer = 0
    ''' <summary>Selection set mode: 0 replace, 1 add (registry SelSty).</summary>
    Public SelSty As Integer = 0
    ''' <summary>1 captures only while the palette is visible, 0 always (this session only).</summary>
    Public OneEyeMode As Integer = 0
    ''' <summary>The format name of the drawing data AutoCAD puts on the clipboard, by version (AutoCAD.r20 for R20).</summary>
    Public ReadOnly Property Fs As String
        Get
            Return "AutoCAD.r" & Autodesk.AutoCAD.ApplicationServices.Core.Application.Version.Major
        End Get
    End Property
End Module
