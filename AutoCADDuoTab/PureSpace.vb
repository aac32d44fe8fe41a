Namespace PureSpace
    ''' <summary>
    ''' Docked mode: puts the strip into AutoCAD's main window (user32).
    ''' </summary>
    Public Module Common
        Public Delegate Function CallProc(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
        <System.Runtime.InteropServices.DllImport("user32.dll")> Public Function CallWindowProc(ByVal lpPrevWndFunc As IntPtr, ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
        End Function
        <System.Runtime.InteropServices.DllImport("user32.dll")> Public Function GetWindowRect(ByVal hWnd As IntPtr, ByRef lpRect As stucts.RECT) As Boolean
        End Function
        <System.Runtime.InteropServices.DllImport("user32.dll")> Public Function SendMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
        End Function
        <System.Runtime.InteropServices.DllImport("user32.dll", CharSet:=System.Runtime.InteropServices.CharSet.Auto)> Public Function FindWindowEx(ByVal hWndParent As IntPtr, ByVal hWndChildAfter As IntPtr, ByVal lpszClass As String, ByVal lpszWindow As String) As IntPtr
        End Function
        <System.Runtime.InteropServices.DllImport("user32.dll")> Public Function SetParent(ByVal hWndChild As IntPtr, ByVal hWndNewParent As IntPtr) As IntPtr
        End Function
        <System.Runtime.InteropServices.DllImport("user32.dll")> Public Function ScreenToClient(ByVal hWnd As IntPtr, ByRef lpPoint As Point) As Boolean
        End Function
        <System.Runtime.InteropServices.DllImport("user32.dll")> Public Function MoveWindow(ByVal hWnd As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal bRepaint As Boolean) As Boolean
        End Function
        ''' <summary>
        ''' The same as GestureClass.Api.SetWindowLong, but the new window procedure is this module's CallProc (the type DrawCode uses).
        ''' </summary>
        Public Sub SetWindowLong(ByVal hWnd As IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As CallProc)
            If IntPtr.Size = 8 Then SetWindowLongPtr(hWnd, nIndex, dwNewLong) Else SetWindowLong32(hWnd, nIndex, dwNewLong)
        End Sub
        <System.Runtime.InteropServices.DllImport("user32.dll", EntryPoint:="SetWindowLong")> Private Function SetWindowLong32(ByVal hWnd As IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As CallProc) As Integer
        End Function
        <System.Runtime.InteropServices.DllImport("user32.dll")> Private Function SetWindowLongPtr(ByVal hWnd As IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As CallProc) As IntPtr
        End Function
        Friend Const GWL_WNDPROC As Integer = -4
        Private Const WM_SIZE As Integer = &H5, SIZE_MINIMIZED As Integer = 1

        ''' <summary>
        ''' The main window and its window procedure; the delegates are kept in fields so they are not collected while the native window still calls them.
        ''' </summary>
        Private Frame, Frame_OldP As IntPtr
        Private Frame_CallWProc As CallProc

        ''' <summary>
        ''' Puts Com.PureN into the main window, taking its height from the top (IsBaseLoc = 0) or bottom of the drawing area (the MDI client);
        ''' subclasses the drawing area, painted by DrawCode.AlipayWndProc when no drawing is open; subclasses the main window so the strip resizes with it.
        ''' </summary>
        Public Sub AddPureN()
            Frame = Autodesk.AutoCAD.ApplicationServices.Core.Application.MainWindow.Handle
            Code_Client = FindWindowEx(Frame, IntPtr.Zero, "MDIClient", Nothing)
            SetParent(Com.PureN.Handle, Frame)
            PlacePureN()
            Com.PureN.Show()

            AlipayG = Graphics.FromHwnd(Code_Client)
            Code_CallWProc = New CallProc(AddressOf AlipayWndProc)
            Code_OldP = GestureClass.Api.GetWindowLong(Code_Client, GWL_WNDPROC)
            SetWindowLong(Code_Client, GWL_WNDPROC, Code_CallWProc)

            Frame_CallWProc = New CallProc(AddressOf FrameWndProc)
            Frame_OldP = GestureClass.Api.GetWindowLong(Frame, GWL_WNDPROC)
            SetWindowLong(Frame, GWL_WNDPROC, Frame_CallWProc)
        End Sub

        ''' <summary>
        ''' After the main window's layout (the original window procedure handling WM_SIZE) has filled the drawing area, the strip's room is taken from it.
        ''' No layout when minimised; after uninstalling no room is taken, and the drawing area gets its full size back at the next layout.
        ''' </summary>
        Private Function FrameWndProc(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
            Dim Result As IntPtr = CallWindowProc(Frame_OldP, hWnd, msg, wParam, lParam)
            If msg = WM_SIZE AndAlso wParam.ToInt32 <> SIZE_MINIMIZED AndAlso Not Com.Unistalled Then PlacePureN()
            Return Result
        End Function

        Private Sub PlacePureN()
            Dim ClientRect As New stucts.RECT
            GetWindowRect(Code_Client, ClientRect)
            Dim ClientPoint As New Point(ClientRect.Left, ClientRect.Top)
            ScreenToClient(Frame, ClientPoint)
            Dim ClientWidth As Integer = ClientRect.Right - ClientRect.Left, ClientHeight As Integer = ClientRect.Bottom - ClientRect.Top, PH As Integer = Com.PureN.Height
            If Com.IsBaseLoc = 0 Then
                MoveWindow(Code_Client, ClientPoint.X, ClientPoint.Y + PH, ClientWidth, ClientHeight - PH, True)
                Com.PureN.SetBounds(ClientPoint.X, ClientPoint.Y, ClientWidth, PH)
            Else
                MoveWindow(Code_Client, ClientPoint.X, ClientPoint.Y, ClientWidth, ClientHeight - PH, True)
                Com.PureN.SetBounds(ClientPoint.X, ClientPoint.Y + ClientHeight - PH, ClientWidth, PH)
            End If
        End Sub
    End Module
End Namespace

Namespace stucts
    <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential)> Public Structure RECT
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure
End Namespace
