Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
''' <summary>
''' 多图打印的图框分析。
''' </summary>
Public Class CoplotClass
    Public Shared PlotForm As CoPlotForm
    Public Shared Function GetSelectExtent3d(ByVal Tr As Transaction, ByVal IDs As ObjectId()) As Extents3d
        Throw New NotImplementedException()
    End Function
    Public Shared Function FiltrateIDs(ByVal Tr As Transaction, ByVal Ed As Editor, ByVal IDs As ObjectId()) As ObjectId()
        Throw New NotImplementedException()
    End Function
    Public Shared Function GetTKList(ByVal Tr As Transaction, ByVal IDs As ObjectId()) As List(Of Extents3d)
        Throw New NotImplementedException()
    End Function
End Class
