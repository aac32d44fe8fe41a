''' <summary>
''' Clipboard listener (user32).
''' </summary>
Module ClipApi
    Public Const WM_CLIPBOARDUPDATE As Integer = &H31D
    Public Const WM_DRAWCLIPBOARD As Integer = &H308
    Public Const WM_CHANGECBCHAIN As Integer = &H30D
    ''' <summary>The height of each entry (registry ClipHeight).</summary>
    Public ClipHeight As Integer = 100
    ''' <summary>When False, the next clipboard change is not captured (what the palette put there itself).</summary>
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
