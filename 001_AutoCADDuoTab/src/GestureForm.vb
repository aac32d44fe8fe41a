Imports Autodesk.AutoCAD.DatabaseServices

Public Class GestureForm
    ''' <summary>
    ''' Stores 1 or 0 and sets Com.TP.UseGesture, so the choice applies at once.
    ''' </summary>
    Private Sub GestureForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Myreg As Microsoft.Win32.RegistryKey
        Myreg = My.Computer.Registry.CurrentUser.OpenSubKey(HostApplicationServices.Current.RegistryProductRootKey & "\Applications\AutoCAD Duotab.dll", True)
        If UseGesture.Checked = True Then
            Myreg.SetValue("UseGesture", 1)
            Com.TP.UseGesture = True
        Else
            Myreg.SetValue("UseGesture", 0)
            Com.TP.UseGesture = False
        End If
    End Sub

    Private Sub GestureForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.acad_exe
        Dim myreg As Microsoft.Win32.RegistryKey
        myreg = My.Computer.Registry.CurrentUser.OpenSubKey(HostApplicationServices.Current.RegistryProductRootKey & "\Applications\AutoCAD Duotab.dll", True)
        ' A missing value reads as 0, so gestures start switched off.
        Dim UseGesture As Integer = CInt(myreg.GetValue("UseGesture", 0))
        ' The local UseGesture hides the checkbox field, so the checkbox is reached through Me.
        If UseGesture = 0 Then
            Me.UseGesture.Checked = False
        Else
            Me.UseGesture.Checked = True
        End If
        myreg.Close()
    End Sub

End Class
