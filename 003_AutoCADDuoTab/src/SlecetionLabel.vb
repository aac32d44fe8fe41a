''' <summary>
''' 一个保存的选择集，Tag 为所属图纸名。双击时按 SelSty 重载（0）或叠加（1）到当前选择集。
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
                ' 先是当前选择的对象，再是保存的对象，重复的只留一个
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
