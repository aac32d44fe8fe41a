''' <summary>
''' Asks for a name not yet taken, prefilled with a suggested name.
''' </summary>
Public Class GetName : Inherits CeDialog
    ''' <summary>
    ''' SName is set only when OK accepts a name, so callers read it after the dialog returns OK.
    ''' </summary>
    Public SName As String
    Dim Taken As List(Of String)
    Dim NameBox As New TextBox
    Public Sub New(ByVal DefaultName As String, ByVal Taken As List(Of String))
        MyBase.New("保存选择集", New Size(260, 84), "名称：")
        Me.Taken = Taken
        NameBox.Text = DefaultName
        NameBox.SetBounds(60, 12, 190, 21)
        Controls.Add(NameBox)
    End Sub
    Private Sub OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CeButton1.Click
        ' The name is trimmed before checking, so "  A " is compared and saved as "A".
        Dim NewName As String = NameBox.Text.Trim
        If NewName = "" Then
            MsgBox("名称不能为空！", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "提示")
        ElseIf Taken.Contains(NewName) Then
            MsgBox("名称 " & NewName & " 已被使用，请换一个名称！", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "提示")
        Else
            SName = NewName
            ' Setting DialogResult closes the modal dialog; after the two message boxes it stays
            ' open for another try.
            DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub
End Class
