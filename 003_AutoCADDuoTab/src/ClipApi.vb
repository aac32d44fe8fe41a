''' <summary>
''' 剪贴板监听（user32）。
''' </summary>
Module ClipApi
    Public Const WM_CLIPBOARDUPDATE As Integer = &H31D
    Public Const WM_DRAWCLIPBOARD As Integer = &H308
    ''' <summary>每一项的高度（注册表 ClipHeight）。</summary>
    Public ClipHeight As Integer = 100
    ''' <summary>为 False 时下一次剪贴板变化不被捕捉（面板自己放入的内容）。</summary>
    Public GetClipBoard As Boolean = True
    <System.Runtime.InteropServices.DllImport("user32.dll")> Public Function AddClipboardFormatListener(ByVal hwnd As IntPtr) As Boolean
    End Function
    <System.Runtime.InteropServices.DllImport("user32.dll")> Public Function RemoveClipboardFormatListener(ByVal hwnd As IntPtr) As Boolean
    End Function
    <System.Runtime.InteropServices.DllImport("user32.dll")> Public Function SetClipboardViewer(ByVal hWndNewViewer As IntPtr) As IntPtr
    End Function
    <System.Runtime.InteropServices.DllImport("user32.dll")> Public Function ChangeClipboardChain(ByVal hWndRemove As IntPtr, ByVal hWndNewNext As IntPtr) As Boolean
    End Function
End Module
