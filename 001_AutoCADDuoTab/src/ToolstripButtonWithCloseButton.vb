''' <summary>
''' DocsPanels 中的一个图纸标签，Tag 为 DocTag（其 doc 为所对应的 Document）。
''' </summary>
Public Class ToolstripButtonWithCloseButton : Inherits ToolStripButton
    Public ActiveDoc As Boolean
    Public Locked As Boolean
End Class

Public Class DocTag
    Public doc As Autodesk.AutoCAD.ApplicationServices.Document
End Class

Public Enum PathTipsEnum
    FullPath
    FileNameAlways
    FileNameAuto
    None
End Enum

''' <summary>
''' 已安装的一个 AutoCAD。
''' </summary>
Public Class CADs
End Class
