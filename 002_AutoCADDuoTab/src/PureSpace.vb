Namespace PureSpace
    ''' <summary>
    ''' 基础模式：把标签栏放进 AutoCAD 主窗口（user32）。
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
        ''' 与 GestureClass.Api.SetWindowLong 相同，但新窗口过程是本模块的 CallProc（DrawCode 使用的类型）。
        ''' </summary>
        <System.Runtime.InteropServices.DllImport("user32.dll")> Public Function SetWindowLong(ByVal hWnd As IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As CallProc) As Integer
        End Function
        Private Const GWL_WNDPROC As Integer = -4, WM_SIZE As Integer = &H5, SIZE_MINIMIZED As Integer = 1

        ''' <summary>
        ''' 主窗口及其窗口过程；委托放在字段中，避免在原生窗口仍调用时被回收。
        ''' </summary>
        Private Frame, Frame_OldP As IntPtr
        Private Frame_CallWProc As CallProc

        ''' <summary>
        ''' 把 Com.PureN 放进主窗口，从图纸区（MDI 客户区）的顶部（IsBaseLoc = 0）或底部让出它的高度；
        ''' 子类化图纸区，没有打开的图纸时由 DrawCode.AlipayWndProc 绘图；子类化主窗口，使标签栏随窗口改变大小。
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
        ''' 主窗口的排布（原窗口过程处理 WM_SIZE 时）把图纸区铺满后，再从中让出标签栏。
        ''' 最小化时不排布；卸载后不再让出，图纸区在下次排布时恢复原大小。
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
