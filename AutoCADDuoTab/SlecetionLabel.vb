''' <summary>
''' A saved selection set; Tag is its drawing's name. A double-click replaces (0) or adds to (1) the current selection by SelSty.
''' </summary>
Public Class SlecetionLabel : Inherits Button
    Public ClipData As Autodesk.AutoCAD.DatabaseServices.ObjectId()
    Public Sub New()
        SetStyle(ControlStyles.StandardClick Or ControlStyles.StandardDoubleClick, True)
    End Sub
    Protected Overrides Sub OnDoubleClick(ByVal e As System.EventArgs)
        MyBase.OnDoubleClick(e)
        Dim Ed As Autodesk.AutoCAD.EditorInput.Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
        Dim Ids As Autodesk.AutoCAD.DatabaseServices.ObjectId() = ClipData
        If CommonUse.SelSty = 1 Then
            Dim Res As Autodesk.AutoCAD.EditorInput.PromptSelectionResult = Ed.SelectImplied
            If Res.Status = Autodesk.AutoCAD.EditorInput.PromptStatus.OK Then
                ' First the objects selected now, then the saved ones, each only once
                Dim IdList As New List(Of Autodesk.AutoCAD.DatabaseServices.ObjectId)(Res.Value.GetObjectIds)
                For Each Id As Autodesk.AutoCAD.DatabaseServices.ObjectId In ClipData
                    If Not IdList.Contains(Id) Then IdList.Add(Id)
                Next
                Ids = IdList.ToArray
            End If
        End If
        Ed.SetImpliedSelection(Ids)
    End Sub
End Class
