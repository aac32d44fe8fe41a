' Keeps the gesture checkbox in step with a per-user registry value under the host product's root
' key: loading the form reads the value into the checkbox, and closing it writes the value back
' and sets Com.TP.UseGesture for the running session.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Windows
Imports Microsoft.Win32
Imports Autodesk.AutoCAD.DatabaseServices

Public Class GestureForm
    Private Sub GestureForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim regRoot As RegistryKey
        regRoot = My.Computer.Registry.CurrentUser.OpenSubKey(HostApplicationServices.Current.UserRegistryProductRootKey & "\Applications\AutoCAD Duotab.dll", True)
        If UseGesture.Checked = True Then
            ' The value is stored as 1 or 0, which Load reads back through CInt.
            regRoot.SetValue("UseGesture", 1)
            Com.TP.UseGesture = True
        Else
            regRoot.SetValue("UseGesture", 0)
            Com.TP.UseGesture = False
        End If
        regRoot.Close()
    End Sub

    Private Sub GestureForm_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Me.Icon = Autodesk.AutoCAD.ApplicationServices.Core.Application.MainWindow.GetIcon()
        Dim regRoot As RegistryKey
        regRoot = My.Computer.Registry.CurrentUser.OpenSubKey(HostApplicationServices.Current.UserRegistryProductRootKey & "\Applications\AutoCAD Duotab.dll", True)
        ' A missing value defaults to 0, so the box starts unchecked, and any nonzero value counts
        ' as checked.
        Dim Gesture As Integer = CInt(regRoot.GetValue("UseGesture", 0))
        If Gesture = 0 Then
            UseGesture.Checked = False
        Else
            UseGesture.Checked = True
        End If
        regRoot.Close()
    End Sub

End Class
