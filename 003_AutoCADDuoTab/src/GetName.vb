''' <summary>
''' 询问一个未被占用的名称，预填建议的名称。
''' </summary>
Public Class GetName : Inherits Form
    Public SName As String
    Dim Taken As List(Of String)
    Dim NameBox As New TextBox
    Public Sub New(ByVal DefaultName As String, ByVal Taken As List(Of String))
        Me.Taken = Taken
        Text = "保存选择集"
        FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(260, 84)
        Dim Tip As New Label With {.Text = "名称：", .AutoSize = True, .Location = New Point(10, 15)}
        NameBox.Text = DefaultName
        NameBox.SetBounds(60, 12, 190, 21)
        Dim OK As New Button With {.Text = "确定", .Location = New Point(94, 50)}
        Dim Cancel As New Button With {.Text = "取消", .Location = New Point(175, 50), .DialogResult = Windows.Forms.DialogResult.Cancel}
        AddHandler OK.Click, AddressOf OK_Click
        Controls.AddRange(New Control() {Tip, NameBox, OK, Cancel})
        AcceptButton = OK
        CancelButton = Cancel
    End Sub
    Private Sub OK_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim N As String = NameBox.Text.Trim
        If N = "" Then
            MsgBox("名称不能为空！", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "提示")
        ElseIf Taken.Contains(N) Then
            MsgBox("名称 " & N & " 已被使用，请换一个名称！", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "提示")
        Else
            SName = N
            DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub
End Class
