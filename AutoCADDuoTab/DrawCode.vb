Imports AutoCAD_DuoTab.PureSpace.Common
Module DrawCode
    '定义屏幕句柄设备名称
    Public Declare Function GetDC Lib "user32.dll" (ByVal Wnd As IntPtr) As IntPtr
    '释放屏幕设备名称
    Public Declare Function ReleaseDC Lib "user32.dll" (ByVal Wnd As IntPtr, ByVal DCHwnd As IntPtr) As Integer

    ''' <summary>
    ''' Code_OldP holds the previous window procedure, which receives every message at the end of
    ''' AlipayWndProc.
    ''' </summary>
    Public Code_OldP, Code_Client As IntPtr
    Public Code_CallWProc As CallProc
    ''' <summary>
    ''' Drawing surface for the image; it must be set before any message arrives while the panel
    ''' list is empty.
    ''' </summary>
    Public AlipayG As Graphics
    Private Const WM_MOUSEMOVE As Integer = &H200
    Private Const WM_KILLFOCUS As Integer = &H8,
    WM_SIZE As Integer = &H5, WM_PAINT As Integer = &HF, WM_ERASEBKGND As Integer = &H14,
    WM_SETCURSOR As Integer = &H20, WM_SETFOCUS As Integer = &H7, WM_WINDOWPOSCHANGED As Integer = &H47,
    WM_WINDOWPOSCHANGING As Integer = &H46, WM_MDIGETACTIVE As Integer = &H229
    ''' <summary>
    ''' Draws the image only while DocsPanels is empty, then always passes the message on unchanged.
    ''' </summary>
    Public Function AlipayWndProc(ByVal hWnd As IntPtr, ByVal msg As Integer,
                             ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr

        ' Once Unistalled is set, drawing is skipped.
        If Com.Unistalled = True Then GoTo A

        If Com.TP.DocsPanels.Items.Count = 0 Then
            Select Case msg
                Case WM_SIZE, WM_SETFOCUS, WM_KILLFOCUS, WM_PAINT,
                WM_SETCURSOR
                    ' Redrawn at (10,10), 198x217, on resize, focus, paint and cursor messages.
                    AlipayG.DrawImage(My.Resources.AlipayB, 10, 10, 198, 217)
            End Select
        End If

A:
        ' Returns the previous procedure's result as is.
        Return CallWindowProc(Code_OldP, hWnd, msg, wParam, lParam)
    End Function
End Module
