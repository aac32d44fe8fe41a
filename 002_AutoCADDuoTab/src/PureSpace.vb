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
        Public Sub AddPureN()
            Throw New NotImplementedException()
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
