' Shared state and helpers for the document-tab palette: module fields hold the panel (TP),
' palettes, bitmaps, colors and hook handles that the rest of the program reads and writes. The
' icon helpers read a file type's DefaultIcon entry from HKEY_CLASSES_ROOT and extract a 16x16
' image through shell32. A thread keyboard hook (SetHook → MyKeyboardProc) turns Ctrl, Shift and
' Alt combinations into tab, layout and menu actions and draws number badges on the tabs while Alt
' is held. A low-level mouse hook (SetMouseHook → MyMouseProc) fades the window held in CurrentMM
' by cursor distance. Each Set/Un pair uses its stored hook handle, where zero means not
' installed.
Imports Autodesk.AutoCAD.ApplicationServices
Imports System.IO.Packaging
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Net

Module Com
    ''' <summary>
    ''' Plain record of five values handed in through the constructor in the same order as the
    ''' fields.
    ''' </summary>
    Public Structure ExtraButtonInfo
        Public Name As String
        Public Kind As Short
        Public Args As String
        Public ICO As String
        Public Tips As String

        Public Sub New(ByVal Nam As String, ByVal Kin As Short, ByVal Arg As String, ByVal IC As String, ByVal Tip As String)
            Name = Nam
            Kind = Kin
            Args = Arg
            ICO = IC
            Tips = Tip
        End Sub
    End Structure


    Public DTP As Autodesk.AutoCAD.Windows.PaletteSet
    Public Unistalled As Boolean = False
    Public HoldInis As Boolean = False
    Public TP As DocumentsTabPanel = Nothing
    Public C_R As Single
    Public C_G As Single
    Public C_B As Single
    Public C_W As Single
    Public LL As Bitmap = My.Resources.L
    Public ML As Bitmap = My.Resources.M
    Public RL As Bitmap = My.Resources.R
    Public LL2 As Bitmap = My.Resources.L2
    Public ML2 As Bitmap = My.Resources.M2
    Public RL2 As Bitmap = My.Resources.R2
    Public ASFiles() As String = {}
    Public ASHStyle As AutoSweeperClass.ASHandleStyle
    ''' <summary>
    ''' Two default colors, black then white.
    ''' </summary>
    Public Rm_Color() As Color = New Color() {Color.Black, Color.White}
    ''' <summary>
    ''' Three close-button bitmaps, indexed 0 to 2.
    ''' </summary>
    Public CloseB() As Bitmap = New Bitmap() {My.Resources.Close0, My.Resources.Close1, My.Resources.Close2}
    ''' <summary>
    ''' Four work-group bitmaps: the plain one followed by three larger ones.
    ''' </summary>
    Public WG() As Bitmap = New Bitmap() {My.Resources.WorkGrou, My.Resources.WorkGrouBig1, My.Resources.WorkGrouBig2, My.Resources.WorkGrouBig3}
    Public BTpadding As Padding
    Public WGS As FavGroup

    Public PM As Autodesk.AutoCAD.Runtime.ProgressMeter


    ''' <summary>
    ''' Four colors, the second transparent, with the first and last the same gray.
    ''' </summary>
    Public RecPen() As Color = New Color() {Color.FromArgb(196, 196, 196), Color.Transparent, Color.FromArgb(254, 254, 254), Color.FromArgb(196, 196, 196)}
    Public TitlePen As Color = Color.Transparent
    Public BBclr As Color

    Public ChangeShow As New Autodesk.AutoCAD.Windows.Pane
    Public FindNewVersion As Boolean = False
    ''' <summary>
    ''' Three strings, all empty until something fills them.
    ''' </summary>
    Public NewVersion() As String = New String() {"", "", ""}
    Public UseHotKey As Boolean = False

    ''' <summary>
    ''' Ten tab badges, indexed by tab position. Index 0 is msgbox_icon1 and index 9 is
    ''' msgbox_icon0, so the badge drawn on a tab matches the Alt+digit key that MyKeyboardProc uses
    ''' to select it (Alt+1 → tab 0, Alt+0 → tab 9).
    ''' </summary>
    Public MsgBoxIcon() As Bitmap = New Bitmap() _
        {My.Resources.msgbox_icon1, My.Resources.msgbox_icon2, My.Resources.msgbox_icon3, My.Resources.msgbox_icon4, My.Resources.msgbox_icon5, _
         My.Resources.msgbox_icon6, My.Resources.msgbox_icon7, My.Resources.msgbox_icon8, My.Resources.msgbox_icon9, My.Resources.msgbox_icon0}

    Public JSPanel As Autodesk.AutoCAD.Windows.PaletteSet
    Public ZipPackaging As ZipPackage
    Public HasRecPen As Boolean


    ''' <summary>
    ''' Win32 imports used by the icon helpers and the two hooks. Handles from ExtractIconEx must be
    ''' released with DestroyIcon once they have been copied into a managed Icon.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("user32.dll")> Public Function SetForegroundWindow(ByVal hwnd As IntPtr) As Integer
    End Function
    Public PureN As Form
    <System.Runtime.InteropServices.DllImport("shell32.dll")> Public Function ExtractIcon(ByVal src As IntPtr, ByVal strFileName As String, ByVal uiIconIndex As Integer) As IntPtr
    End Function
    <System.Runtime.InteropServices.DllImport("shell32.dll")> Public Function ExtractIconEx(ByVal fileName As String, ByVal index As Integer, ByVal hIconLarge As Integer, ByRef hIconSmall As IntPtr, ByVal nIcons As Integer) As IntPtr
    End Function
    <System.Runtime.InteropServices.DllImport("user32.dll")> Public Function DestroyIcon(ByVal hIcon As IntPtr) As Integer
    End Function
    <System.Runtime.InteropServices.DllImport("kernel32", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> _
    Public Function GetCurrentThreadId() As Integer
    End Function
    ''' <summary>
    ''' Two overloads of the same SetWindowsHookExA entry point, one per delegate type, so the
    ''' keyboard and mouse callbacks can both be marshalled as function pointers.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("user32", EntryPoint:="SetWindowsHookExA", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> _
    Public Function SetWindowsHookEx(ByVal idHook As HookType, ByVal lpfn As CallBack, ByVal hmod As Integer, ByVal dwThreadId As Integer) As Integer
    End Function
    <System.Runtime.InteropServices.DllImport("user32", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> _
    Public Function UnhookWindowsHookEx(ByVal hHook As Integer) As Integer
    End Function
    ''' <summary>
    ''' CallNextHookEx also comes in two shapes: Integer parameters for the keyboard hook and
    ''' pointer-sized ones for the low-level mouse hook.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("user32", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> _
    Public Function CallNextHookEx(ByVal hHook As Integer, ByVal ncode As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    End Function
    <System.Runtime.InteropServices.DllImport("user32", EntryPoint:="SetWindowsHookExA", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> _
    Public Function SetWindowsHookEx(ByVal idHook As HookType, ByVal lpfn As MouseCallBack, ByVal hmod As Integer, ByVal dwThreadId As Integer) As Integer
    End Function
    <System.Runtime.InteropServices.DllImport("user32", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> _
    Public Function CallNextHookEx(ByVal hHook As Integer, ByVal ncode As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
    End Function


    ''' <summary>
    ''' Win32 hook identifiers. SetHook uses WH_KEYBOARD for the calling thread and SetMouseHook
    ''' uses WH_MOUSE_LL for the whole desktop.
    ''' </summary>
    Public Enum HookType As Integer
        WH_KEYBOARD = 2
        WH_KEYBOARD_LL = 13
        WH_MOUSE_LL = 14
    End Enum

    ''' <summary>
    ''' Sequential layout so Marshal.PtrToStructure can copy the native record behind the mouse
    ''' hook's lParam. MyMouseProc reads only pt, the first field.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Public Class MouseHookStruct
        Public pt As Point
        Public hwnd As Integer
        Public wHitTestCode As Integer
        Public dwExtraInfo As Integer
    End Class


    ''' <summary>
    ''' Signature of the thread keyboard hook callback (MyKeyboardProc), with 32-bit wParam and
    ''' lParam.
    ''' </summary>
    Public Delegate Function CallBack(ByVal nCode As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    ''' <summary>
    ''' The low-level mouse hook's lParam points to its structure, so both parameters are pointer-sized (64 bits in a
    ''' 64-bit host).
    ''' </summary>
    Public Delegate Function MouseCallBack(ByVal nCode As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
    ''' <summary>
    ''' Starts empty and is assigned elsewhere.
    ''' </summary>
    Public BatchW As BatchWindow = Nothing


    ''' <summary>
    ''' Adds a 16x16 icon for a file extension to TP.FileIcon, keyed by the extension. The registry
    ''' value for the extension names a class, and that class's DefaultIcon value has the form
    ''' "path,index", e.g. "C:\x.exe,3" → path C:\x.exe, icon 3. Any failure (no class, no
    ''' DefaultIcon, a bad index) adds the NullFile placeholder under the same key, so every call
    ''' leaves an entry.
    ''' </summary>
    Public Sub GetFileIcon(ByVal FileType As String)
        Try
            Dim Str1 As String = My.Computer.Registry.GetValue("Hkey_classes_root\" & FileType, Nothing, Nothing)
            Dim Str2 As String = My.Computer.Registry.GetValue("Hkey_classes_root\" & Str1 & "\DefaultIcon", Nothing, Nothing)
            Dim Ss() As String = Str2.Split(",")
            Str2 = Ss(0)
            ' A DefaultIcon value with no comma yields one element. Growing the array leaves Ss(1)
            ' as Nothing, which Convert.ToInt32 turns into 0, so the first icon in the file is
            ' used.
            If Ss.Length = 1 Then ReDim Preserve Ss(1)
            Dim hIconSmall As IntPtr
            ExtractIconEx(Str2, Convert.ToInt32(Ss(1)), 0, hIconSmall, 1)

            ' The sized Icon is built from the native handle before DestroyIcon releases it.
            ' Swapping these steps would read a freed handle.
            Dim Ic As Icon = Icon.FromHandle(hIconSmall)
            Ic = New Icon(Ic, 16, 16)
            DestroyIcon(hIconSmall)
            TP.FileIcon.Images.Add(FileType, Ic.ToBitmap)
        Catch ex As Exception
            TP.FileIcon.Images.Add(FileType, My.Resources.NullFile)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the first small icon stored in an executable as a 16x16 bitmap. There is no Try, so
    ''' a missing file or missing icon surfaces as an exception to the caller.
    ''' </summary>
    Public Function GetExeIcon(ByVal Exe As String) As Bitmap
        Dim hIconSmall1 As IntPtr
        ExtractIconEx(Exe, 0, 0, hIconSmall1, 1)
        Dim Icon1 As Icon = Icon.FromHandle(hIconSmall1)
        Icon1 = New Icon(Icon1, 16, 16)
        DestroyIcon(hIconSmall1)
        Return Icon1.ToBitmap()
    End Function
    ''' <summary>
    ''' Same registry lookup and extraction as GetFileIcon, but it returns the bitmap instead of
    ''' filling TP.FileIcon, and it lets every failure propagate instead of substituting NullFile.
    ''' </summary>
    Public Function GetFileIconEx(ByVal FileType As String) As Bitmap
        Dim Str1 As String = My.Computer.Registry.GetValue("Hkey_classes_root\" & FileType, Nothing, Nothing)
        Dim Str2 As String = My.Computer.Registry.GetValue("Hkey_classes_root\" & Str1 & "\DefaultIcon", Nothing, Nothing)
        Dim Ss() As String = Str2.Split(",")
        Str2 = Ss(0)
        If Ss.Length = 1 Then ReDim Preserve Ss(1)
        Dim hIconSmall As IntPtr
        ExtractIconEx(Str2, Convert.ToInt32(Ss(1)), 0, hIconSmall, 1)
        Dim Ic As Icon = Icon.FromHandle(hIconSmall)
        Ic = New Icon(Ic, 16, 16)
        DestroyIcon(hIconSmall)
        Return Ic.ToBitmap
    End Function
    ''' <summary>
    ''' Directory icon: the same "path,index" parsing as the file helpers, read from the Directory
    ''' class's DefaultIcon value. Failures propagate.
    ''' </summary>
    Public Function GetDirectoryIcon() As Bitmap
        Dim Str1 As String = My.Computer.Registry.GetValue("Hkey_classes_root\Directory", Nothing, Nothing)
        Dim Str2 As String = My.Computer.Registry.GetValue("Hkey_classes_root\Directory\DefaultIcon", Nothing, Nothing)
        Dim Ss() As String = Str2.Split(",")
        Str2 = Ss(0)
        If Ss.Length = 1 Then ReDim Preserve Ss(1)
        Dim hIconSmall As IntPtr
        ExtractIconEx(Str2, Convert.ToInt32(Ss(1)), 0, hIconSmall, 1)
        Dim Ic As Icon = Icon.FromHandle(hIconSmall)
        Ic = New Icon(Ic, 16, 16)
        DestroyIcon(hIconSmall)
        Return Ic.ToBitmap
    End Function
    ''' <summary>
    ''' Maps a DWG header version code to a release name, case-insensitively through UCase ("ac1015"
    ''' → "2000"). Two codes give "2004", and any code not listed returns "未知".
    ''' </summary>
    Public Function ConvertVersion(ByVal S As String) As String
        Select Case UCase(S)
            Case "AC1009"
                Return "R12"
            Case "AC1014"
                Return "R14"
            Case "AC1015"
                Return "2000"
            Case "AC1018"
                Return "2004"
            Case "AC1800"
                Return "2004"
            Case "AC1021"
                Return "2007"
            Case "AC1024"
                Return "2010"
            Case "AC1027"
                Return "2013"
            Case Else
                Return "未知"
        End Select
    End Function
    ''' <summary>
    ''' Redraws the image onto itself through a color matrix whose diagonal multiplies red, green
    ''' and blue by 3 and leaves alpha at 1. The passed image is changed in place, and the same
    ''' instance is returned.
    ''' </summary>
    Public Function ColorMatrixBrightness(ByVal img As Image) As Image
        Dim g As Graphics = Graphics.FromImage(img)
        Dim ia As New System.Drawing.Imaging.ImageAttributes()
        Dim cm As New System.Drawing.Imaging.ColorMatrix(New Single()() _
            {New Single() {3, 0, 0, 0, -(128 * (3 - 1))}, _
             New Single() {0, 3, 0, 0, -(128 * (3 - 1))}, _
             New Single() {0, 0, 3, 0, -(128 * (3 - 1))}, _
             New Single() {0, 0, 0, 1, 0}, _
             New Single() {0, 0, 0, 0, 1}})
        ia.SetColorMatrix(cm, Drawing.Imaging.ColorMatrixFlag.[Default], Drawing.Imaging.ColorAdjustType.Default)
        g.DrawImage(img, New Drawing.Rectangle(0, 0, img.Width, img.Height), 0, 0, img.Width, img.Height, Drawing.GraphicsUnit.Pixel, ia)
        g.Dispose()
        Return img
    End Function
    ''' <summary>
    ''' Returns a recolored copy, leaving the input bitmap untouched; Nothing gives Nothing. It
    ''' needs at least four offsets, otherwise indexing throws. offset(0), offset(1) and offset(2)
    ''' are the shares that the other two channels feed into red, green and blue, and offset(3)
    ''' scales everything. (0,0,0,1) is the identity. (1/3,1/3,1/3,1) makes R' = R/3 + G/3 + B/3,
    ''' and likewise for G' and B', which gives gray.
    ''' </summary>
    Public Function ColorChange(ByVal img As Bitmap, ByVal ParamArray offset() As Single) As Bitmap
        If img Is Nothing Then Return Nothing
        Dim bmp As Bitmap = img.Clone()
        Dim g As Graphics = Graphics.FromImage(bmp)
        Dim ia As New System.Drawing.Imaging.ImageAttributes()
        ' GDI+ multiplies a row vector [r g b a 1] by this matrix, so row n says where input
        ' channel n goes. Row 1 sends red to red at (1-o1-o2)·o3, to green at o1·o3 and to blue at
        ' o2·o3.
        Dim cm As New System.Drawing.Imaging.ColorMatrix(New Single()() _
            {New Single() {(1 - offset(1) - offset(2)) * offset(3), offset(1) * offset(3), offset(2) * offset(3), 0, 0}, _
             New Single() {offset(0) * offset(3), (1 - offset(0) - offset(2)) * offset(3), offset(2) * offset(3), 0, 0}, _
             New Single() {offset(0) * offset(3), offset(1) * offset(3), (1 - offset(0) - offset(1)) * offset(3), 0, 0}, _
             New Single() {0, 0, 0, 1, 0}, _
             New Single() {0, 0, 0, 0, 1}})
        ia.SetColorMatrix(cm, Drawing.Imaging.ColorMatrixFlag.[Default], Drawing.Imaging.ColorAdjustType.Default)
        g.DrawImage(bmp, New Drawing.Rectangle(0, 0, bmp.Width, bmp.Height), 0, 0, bmp.Width, bmp.Height, Drawing.GraphicsUnit.Pixel, ia)
        g.Dispose()
        Return bmp
    End Function
    ''' <summary>
    ''' Straight-line distance in pixels, e.g. (0,0) to (3,4) → 5. MyMouseProc uses it for the
    ''' corner regions around the menu.
    ''' </summary>
    Public Function Point2Point(ByVal A As Point, ByVal B As Point) As Double
        Return Math.Sqrt((A.X - B.X) ^ 2 + (A.Y - B.Y) ^ 2)
    End Function
    ''' <summary>
    ''' StringToByte and ByteToString use UTF-8 in both directions, so text survives a round trip
    ''' through them.
    ''' </summary>
    Public Function StringToByte(ByVal s As String) As Byte()
        Return System.Text.Encoding.UTF8.GetBytes(s)
    End Function
    Public Function ByteToString(ByVal b As Byte()) As String
        Return New String(System.Text.Encoding.UTF8.GetChars(b))
    End Function
    ''' <summary>
    ''' Human-readable size with two decimals, in B, KB, MB or GB chosen by 1024-based thresholds,
    ''' e.g. 1536 → "1.50 KB" and 500 → "500 B".
    ''' </summary>
    Public Function BtoGB(ByVal B As Long) As String
        BtoGB = 0
        If B < 1024 Then
            BtoGB = B & " B"
        ElseIf (B >= 1024) And (B < 1048576) Then
            BtoGB = Format(B / 1024, "#0.00 KB")
        ElseIf (B >= 1048576) And (B < 1073741824) Then
            BtoGB = Format(B / 1024 / 1024, "#0.00 MB")
        ElseIf (B >= 1073741824) And (B < 1099511627776) Then
            BtoGB = Format(B / 1024 / 1024 / 1024, "#0.00 GB")
        End If
        Return BtoGB
    End Function
    ''' <summary>
    ''' Integer division comes before And, so this shifts right 16 bits and keeps 16 bits. For
    ''' 196610 (&amp;H30002), HIWORD gives 3 and LOWORD gives 2.
    ''' </summary>
    Public Function HIWORD(ByVal lparam As Long) As Long
        Return lparam \ 65536 And 65535
    End Function
    Public Function LOWORD(ByVal lparam As Long) As Long
        Return lparam And 65535
    End Function
    ''' <summary>
    ''' Sends an anonymous usage ping. A GUID is read from this add-in's registry key, or a new one
    ''' is created and written back so it stays the same on later runs. The body is
    ''' "GUID|application version" in UTF-8, sent by HTTP POST. The response is opened and
    ''' discarded. Every failure is swallowed, including a missing registry key or no network.
    ''' </summary>
    Public Sub UseCollect()
        Try
            Dim Reg As Microsoft.Win32.RegistryKey
            Reg = My.Computer.Registry.CurrentUser.OpenSubKey(Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.Current.UserRegistryProductRootKey + "\Applications\AutoCAD Duotab.dll", True)
            Dim GUscomid As String = Reg.GetValue("GUID", Guid.NewGuid().ToString())
            Reg.SetValue("GUID", GUscomid)
            Reg.Close()

            ' The length must be fixed before GetRequestStream, because ContentLength has to match
            ' the bytes written.
            Dim p As Byte() = System.Text.Encoding.UTF8.GetBytes(GUscomid & "|" & Core.Application.Version.ToString)

            Dim request As System.Net.HttpWebRequest
            Dim dataStream As System.IO.Stream
            request = CType(WebRequest.Create("http://www.usagestats.example/usecollect/collect.ashx"), HttpWebRequest)
            request.Method = "POST"
            request.ContentLength = p.Length

            dataStream = request.GetRequestStream()

            dataStream.Write(p, 0, p.Length)
            dataStream.Close()

            Dim responseStream As New System.IO.StreamReader(request.GetResponse.GetResponseStream())
            responseStream.Close()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the ChangeShow pane icon with the open-tab count drawn over the base icon. The
    ''' filecount strip is cut into 5x16 glyphs, with digit d taken from source x = d·5. With zero
    ''' tabs the plain base icon is used.
    ''' </summary>
    Public Sub SetFileCountIcon()
        Dim FileC As Integer = TP.DocsPanels.Items.Count
        If FileC = 0 Then
            ChangeShow.Icon = Icon.FromHandle(My.Resources.dt.GetHicon)
        Else
            Dim bm As Bitmap = My.Resources.dt.Clone()
            Dim ig As Graphics = Graphics.FromImage(bm)
            ' One digit is drawn centered at x 6 to 11. The three points give the top-left,
            ' top-right and bottom-left corners of the destination, which makes a plain 5x16
            ' rectangle.
            If FileC < 10 Then
                ig.DrawImage(My.Resources.filecount, _
                             New Point() {New Point(6, 0), New Point(11, 0), New Point(6, 16)}, _
                             New Rectangle(FileC * 5, 0, 5, 16), GraphicsUnit.Pixel)
            Else
                ' Only the last two digits are shown. For 123 tabs: 23 → tens 2 from source x 10,
                ' drawn at x 4, and ones 3 from source x 15, drawn at x 9.
                FileC = FileC Mod 100
                Dim FileC10 As Integer = FileC \ 10
                Dim FileC1 As Integer = FileC Mod 10

                ig.DrawImage(My.Resources.filecount, _
                             New Point() {New Point(4, 0), New Point(9, 0), New Point(4, 16)}, _
                             New Rectangle(FileC10 * 5, 0, 5, 16), GraphicsUnit.Pixel)

                ig.DrawImage(My.Resources.filecount, _
                             New Point() {New Point(9, 0), New Point(14, 0), New Point(9, 16)}, _
                             New Rectangle(FileC1 * 5, 0, 5, 16), GraphicsUnit.Pixel)
            End If
            ig.Dispose()
            ' The pane icon is made from the composed bitmap's HICON before the bitmap is
            ' disposed.
            ChangeShow.Icon = Icon.FromHandle(bm.GetHicon)
            bm.Dispose()
        End If
    End Sub

    Public Const Key_UP As Integer = &H8000

    ''' <summary>
    ''' Handle of the installed keyboard hook, with 0 meaning none. UnHook resets it so SetHook can
    ''' install again.
    ''' </summary>
    Public hnexthookproc As Integer
    ''' <summary>
    ''' The delegate stays in a module field so the garbage collector cannot reclaim it while native
    ''' code still holds the callback pointer.
    ''' </summary>
    Public HookProc As CallBack

    Public Sub UnHook()
        If hnexthookproc <> 0 Then
            UnhookWindowsHookEx(hnexthookproc)
            hnexthookproc = 0
        End If
    End Sub

    Public shieldAlt As Boolean = False
    ''' <summary>
    ''' Installs the keyboard hook for the calling thread only. It does nothing if a hook is already
    ''' installed, so repeated calls never stack hooks.
    ''' </summary>
    Public Sub SetHook()
        If hnexthookproc <> 0 Then Exit Sub
        HookProc = New CallBack(AddressOf MyKeyboardProc)
        hnexthookproc = SetWindowsHookEx(HookType.WH_KEYBOARD, HookProc, IntPtr.Zero, GetCurrentThreadId)
    End Sub
    Public IsBase As Boolean = True
    Public IsBaseLoc As Byte = 1
    ''' <summary>
    ''' Keyboard hook callback. Returning 1 swallows the key so AutoCAD never sees it. A key it lets
    ''' through, like a negative nCode, is passed on to CallNextHookEx, whose answer is returned.
    ''' </summary>
    Public Function MyKeyboardProc(ByVal nCode As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
        ' 0 means the key was not handled, so it is forwarded at the end. Any branch that sets 1
        ' swallows the key.
        Dim Reult As Integer = 0
        If nCode < 0 Then
            Reult = CallNextHookEx(hnexthookproc, nCode, wParam, lParam)
        Else
            ' For WH_KEYBOARD, bit 31 of lParam is clear on key-down, bit 30 is clear when the key
            ' was up before, and the low word is the repeat count. Requiring exactly 1 in these
            ' masked bits matches only the first, unrepeated press, so holding a key does not fire
            ' an action again.
            If (lParam > 0) And ((lParam And &HC0000001) = 1) Then
                ' ModifierKeys must equal the combination exactly, so Ctrl+Shift never reaches the
                ' Ctrl-only branch. Every branch first offers the key to CheckMagicHook, and a
                ' match there takes priority over the built-in keys.
                Select Case Control.ModifierKeys
                    Case Keys.Control
                        Dim MchookStr As MagicHookStr
                        If CheckMagicHook(Keys.Control, wParam, MchookStr) = True Then
                            TP.HandleMagicHook(MchookStr)
                            Reult = 1
                            Return Reult
                        End If

                        Select Case wParam
                            Case Keys.Up
                                Try
                                    ' Ctrl+Up opens a new drawing from the acadiso.dwt template.
                                    ' Failures are ignored, but the key is still swallowed.
                                    Autodesk.AutoCAD.ApplicationServices.DocumentCollectionExtension.Add(Core.Application.DocumentManager, "acadiso.dwt")
                                Catch ex As Exception
                                End Try
                                Reult = 1
                            Case Keys.Left
                                TP.Panel2Scroll2Zero()
                                Reult = 1
                            Case Keys.Right
                                TP.Panel2Scroll2Last()
                                Reult = 1
                            Case Keys.Down
                                TP.Panel2Scroll2Cur()
                                Reult = 1
                            Case Keys.Oemtilde
                                ' Ctrl+` toggles the menu bar and ExtraCMD together and stores the
                                ' choice as HideMenu (1 hidden, 0 shown), so it survives a
                                ' restart.
                                Dim Reg As Microsoft.Win32.RegistryKey
                                Reg = My.Computer.Registry.CurrentUser.OpenSubKey(Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.Current.UserRegistryProductRootKey + "\Applications\AutoCAD Duotab.dll", True)
                                If TP.HideMenu Then
                                    Reg.SetValue("HideMenu", 0)
                                    TP.HideMenu = False
                                    TP.MenuBa.Visible = True
                                    TP.ExtraCMD.Visible = True
                                Else
                                    Reg.SetValue("HideMenu", 1)
                                    TP.HideMenu = True
                                    TP.MenuBa.Visible = False
                                    TP.ExtraCMD.Visible = False
                                End If
                                Reg.Close()
                                Reult = 1
                            Case Keys.Tab
                                ' Ctrl+Tab moves to the tab after the active one and wraps around.
                                ' With 3 tabs and the active one at index 2, i becomes 3, equals
                                ' the count, and goes back to 0.
                                If TP.DocsPanels.Items.Count > 0 Then
                                    Dim i As Integer
                                    For i = 0 To TP.DocsPanels.Items.Count - 1
                                        If DirectCast(TP.DocsPanels.Items(i), ToolstripButtonWithCloseButton).ActiveDoc Then Exit For
                                    Next
                                    i += 1
                                    If i = TP.DocsPanels.Items.Count Then i = 0
                                    Try
                                        Core.Application.DocumentManager.MdiActiveDocument = TP.DocsPanels.Items(i).Tag.doc
                                    Catch ex As Exception
                                    End Try
                                End If

                                Reult = 1
                        End Select
                    Case Keys.Shift
                        Dim MchookStr As MagicHookStr
                        If CheckMagicHook(Keys.Shift, wParam, MchookStr) = True Then
                            TP.HandleMagicHook(MchookStr)
                            Reult = 1
                            Return Reult
                        End If

                        ' Shift+Tab steps to the layout whose TabOrder is one higher. From the
                        ' last tab order (LayoutCount - 1) it goes back to model space. The switch
                        ' runs inside a document lock, and errors are shown in a message box.
                        Select Case wParam
                            Case Keys.Tab
                                Try
                                    Dim moveon As Boolean = False
                                    Dim doc As Document = Core.Application.DocumentManager.MdiActiveDocument
                                    Dim adoc = DocumentExtension.GetAcadDocument(Core.Application.DocumentManager.MdiActiveDocument)
                                    Dim sps = adoc.layouts
                                    Dim lam = Autodesk.AutoCAD.DatabaseServices.LayoutManager.Current
                                    Dim tord As Integer = adoc.ActiveLayout.TabOrder
                                    Using doc.LockDocument

                                        If tord = lam.LayoutCount - 1 Then
                                            lam.CurrentLayout = "model"
                                        Else
                                            tord += 1
                                            For Each s As Object In sps
                                                If s.TabOrder = tord Then
                                                    lam.CurrentLayout = s.name
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    End Using
                                Catch ex As Exception
                                    MsgBox(ex.Message)
                                End Try
                                Reult = 1
                        End Select

                    Case Keys.Alt
                        Dim MchookStr As MagicHookStr
                        If CheckMagicHook(Keys.Alt, wParam, MchookStr) = True Then
                            TP.HandleMagicHook(MchookStr)
                            Reult = 1
                            Return Reult
                        End If

                        Select Case wParam
                            ' Alt+1 to Alt+9 select tabs 0 to 8 (wParam - Keys.D1), and Alt+0
                            ' selects tab 9. A missing tab throws, which is ignored, and the key
                            ' is still swallowed.
                            Case Keys.D1, Keys.D2, Keys.D3, Keys.D4, Keys.D5, Keys.D6, Keys.D7, Keys.D8, Keys.D9
                                Try
                                    Core.Application.DocumentManager.MdiActiveDocument = TP.DocsPanels.Items(wParam - Keys.D1).Tag.doc
                                Catch ex As Exception
                                End Try
                                Reult = 1
                            Case Keys.D0
                                Try
                                    Core.Application.DocumentManager.MdiActiveDocument = TP.DocsPanels.Items(9).Tag.doc
                                Catch ex As Exception
                                End Try
                                Reult = 1
                            Case Else
                                ' Any other Alt key paints number badges over at most the first
                                ' ten tabs (MsgBoxIcon has ten entries), then the mouse-menu
                                ' on/off marker in the menu bar's corner. These are drawn straight
                                ' onto the controls, so a Refresh erases them.
                                Dim g1 As Graphics = TP.DocsPanels.CreateGraphics
                                Dim i As Integer
                                For i = 0 To TP.DocsPanels.Items.Count - 1
                                    If i > 9 Then Exit For
                                    Dim TBC As ToolstripButtonWithCloseButton = TP.DocsPanels.Items(i)
                                    g1.DrawImage(MsgBoxIcon(i), TBC.Bounds.Location.X, TBC.Bounds.Y, 16, 16)
                                Next
                                g1.Dispose()

                                g1 = TP.MenuBa.CreateGraphics
                                If UseMM Then
                                    g1.DrawImage(My.Resources.MMon, 2, 1, 5, 5)
                                Else
                                    g1.DrawImage(My.Resources.MMoff, 2, 1, 5, 5)
                                End If
                                ' Alt+` turns the mouse hook on or off and stores the choice as 1
                                ' or 0 under UseMM.
                                If wParam = Keys.Oemtilde Then
                                    UseMM = Not UseMM
                                    If UseMM Then SetMouseHook() Else UnMouseHook()
                                    Try
                                        Dim Reg As Microsoft.Win32.RegistryKey
                                        Reg = My.Computer.Registry.CurrentUser.OpenSubKey(Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.Current.UserRegistryProductRootKey + "\Applications\AutoCAD Duotab.dll", True)
                                        Reg.SetValue("UseMM", IIf(UseMM, 1, 0))
                                        Reg.Close()
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        ' Turning off hides and clears CurrentMM. Turning on calls
                                        ' SelectChange so a menu can be set up straight away.
                                        If UseMM = False Then
                                            Try
                                                CurrentMM.Hide()
                                            Catch ex As Exception
                                            End Try
                                            CurrentMM = Nothing
                                        Else
                                            SelectChange(Nothing, Nothing, True)
                                        End If
                                    Catch ex As Exception
                                    End Try
                                    ' Refresh wipes what was painted earlier, so the marker is
                                    ' drawn again to show the new state.
                                    TP.MenuBa.Refresh()
                                    If UseMM Then
                                        g1.DrawImage(My.Resources.MMon, 2, 1, 5, 5)
                                    Else
                                        g1.DrawImage(My.Resources.MMoff, 2, 1, 5, 5)
                                    End If
                                    Reult = 1
                                End If
                                g1.Dispose()
                        End Select

                        ' With shieldAlt set, every first Alt press is swallowed, even when
                        ' nothing above handled it.
                        If shieldAlt = True Then Reult = 1
                    ' Combinations of two or three modifiers only trigger CheckMagicHook entries.
                    ' Anything else is passed on.
                    Case (Keys.Control Or Keys.Alt)
                        Dim MchookStr As MagicHookStr
                        If CheckMagicHook(Keys.Control Or Keys.Alt, wParam, MchookStr) = True Then
                            TP.HandleMagicHook(MchookStr)
                            Reult = 1
                        End If
                    Case (Keys.Shift Or Keys.Control)
                        Dim MchookStr As MagicHookStr
                        If CheckMagicHook(Keys.Shift Or Keys.Control, wParam, MchookStr) = True Then
                            TP.HandleMagicHook(MchookStr)
                            Reult = 1
                        End If
                    Case (Keys.Shift Or Keys.Alt)
                        Dim MchookStr As MagicHookStr
                        If CheckMagicHook(Keys.Shift Or Keys.Alt, wParam, MchookStr) = True Then
                            TP.HandleMagicHook(MchookStr)
                            Reult = 1
                        End If
                    Case (Keys.Shift Or Keys.Control Or Keys.Alt)
                        Dim MchookStr As MagicHookStr
                        If CheckMagicHook(Keys.Shift Or Keys.Control Or Keys.Alt, wParam, MchookStr) = True Then
                            TP.HandleMagicHook(MchookStr)
                            Reult = 1
                        End If
                End Select
            ElseIf (lParam > 0) And ((lParam And &H40000000) = &H40000000) Then
                If Control.ModifierKeys = Keys.Alt Then
                    Dim g1 As Graphics = TP.DocsPanels.CreateGraphics
                    Dim i As Integer
                    For i = 0 To TP.DocsPanels.Items.Count - 1
                        If i > 9 Then Exit For
                        Dim TBC As ToolstripButtonWithCloseButton = TP.DocsPanels.Items(i)
                        g1.DrawImage(MsgBoxIcon(i), TBC.Bounds.Location.X, TBC.Bounds.Y, 16, 16)
                    Next
                    g1.Dispose()
                End If
            Else
                ' The remaining cases, mostly key releases. If only Alt is still held, the badges
                ' and marker are repainted. Otherwise a Refresh of both controls clears the
                ' painted overlays.
                If Control.ModifierKeys = Keys.Alt Then
                    Dim g1 As Graphics = TP.DocsPanels.CreateGraphics
                    Dim i As Integer

                    For i = 0 To TP.DocsPanels.Items.Count - 1
                        If i > 9 Then Exit For
                        Dim TBC As ToolstripButtonWithCloseButton = TP.DocsPanels.Items(i)
                        g1.DrawImage(MsgBoxIcon(i), TBC.Bounds.Location.X, TBC.Bounds.Y, 16, 16)
                    Next
                    g1.Dispose()

                    g1 = TP.MenuBa.CreateGraphics
                    If UseMM Then
                        g1.DrawImage(My.Resources.MMon, 2, 1, 5, 5)
                    Else
                        g1.DrawImage(My.Resources.MMoff, 2, 1, 5, 5)
                    End If
                    g1.Dispose()

                    If shieldAlt Then Reult = 1
                ElseIf Control.ModifierKeys <> Keys.Alt Then
                    TP.DocsPanels.Refresh()
                    TP.MenuBa.Refresh()
                End If
            End If
            ' Releasing the Alt key itself (Keys.Menu with bit 31 set) always clears the overlays.
            If (lParam < 0) AndAlso (wParam = Keys.Menu) Then
                TP.DocsPanels.Refresh()
                TP.MenuBa.Refresh()
            End If
            If Reult = 0 Then Reult = CallNextHookEx(hnexthookproc, nCode, wParam, lParam)
        End If
        Return Reult
    End Function

    ''' <summary>
    ''' Handle of the mouse hook, with 0 meaning none. It follows the same rules as the keyboard
    ''' hook handle.
    ''' </summary>
    Dim HnextMouseHookProc As Integer = 0
    Public Sub UnMouseHook()
        If HnextMouseHookProc <> 0 Then
            UnhookWindowsHookEx(HnextMouseHookProc)
            HnextMouseHookProc = 0
        End If
    End Sub
    ''' <summary>
    ''' Kept in a field for the same garbage-collection reason as HookProc.
    ''' </summary>
    Public MouseHookProc As MouseCallBack
    Public Const WM_MOUSEMOVE As Integer = &H200
    ''' <summary>
    ''' Installs a desktop-wide low-level mouse hook (thread id 0). It does nothing if one is
    ''' already installed.
    ''' </summary>
    Public Sub SetMouseHook()
        If HnextMouseHookProc <> 0 Then Exit Sub
        MouseHookProc = New MouseCallBack(AddressOf MyMouseProc)
        HnextMouseHookProc = SetWindowsHookEx(HookType.WH_MOUSE_LL, MouseHookProc, IntPtr.Zero, 0)
    End Sub
    ''' <summary>
    ''' Mouse hook callback. It never swallows input, passing every event on to the next hook, and
    ''' only reacts to moves while a mouse menu is shown.
    ''' </summary>
    Public Function MyMouseProc(ByVal nCode As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
        Dim Result As IntPtr = IntPtr.Zero
        If nCode < 0 Then
            Result = CallNextHookEx(HnextMouseHookProc, nCode, wParam, lParam)
        Else
            ' Only moves are examined, and only while a menu is set. The cursor position is
            ' compared with the menu's screen rectangle.
            If (CurrentMM IsNot Nothing) AndAlso wParam.ToInt32() = WM_MOUSEMOVE Then
                Dim mh As MouseHookStruct
                mh = Marshal.PtrToStructure(lParam, GetType(MouseHookStruct))

                Dim rect As stucts.RECT
                rect = New stucts.RECT
                rect.Left = CurrentMM.Left
                rect.Top = CurrentMM.Top
                rect.Right = CurrentMM.Left + CurrentMM.Width
                rect.Bottom = CurrentMM.Top + CurrentMM.Height

                Dim MPoint As Point = mh.pt
                ' With MM_Lost set, moving more than 305 px from the edge (LostDistance past the
                ' 5 px margin) hides the menu and clears CurrentMM, which stops all fading until a
                ' menu is set again.
                Dim LostDistance As Integer = 300

                ' Nine regions: the four corner regions use the straight-line distance to the
                ' nearest corner, the four side regions use the perpendicular distance to that
                ' edge, and inside the rectangle the menu is fully opaque. The first 5 px are a
                ' margin at full opacity (MM_Op percent). Opacity then falls linearly to 0.1 over
                ' DisOver = MM_Dis - 5 pixels. Example: MM_Op 90, MM_Dis 105, 55 px from the edge
                ' → Dis 50 → 0.9 - 0.8·50/100 = 0.5.
                Dim Dis As Double = 0.0
                Dim DisOver As Double = MM_Dis - 5
                Select Case True
                    Case MPoint.X < rect.Left
                        Select Case True
                            Case MPoint.Y < rect.Top
                                Dis = Point2Point(MPoint, New Point(rect.Left, rect.Top))
                                Dis -= 5
                                If Dis < 0 Then
                                    CurrentMM.Opacity = MM_Op / 100
                                ElseIf Dis > DisOver Then
                                    CurrentMM.Opacity = 0.1
                                    If MM_Lost AndAlso Dis > LostDistance Then
                                        CurrentMM.Hide()
                                        CurrentMM = Nothing
                                    End If
                                Else
                                    CurrentMM.Opacity = MM_Op / 100 - ((MM_Op / 100 - 0.1) * Dis) / DisOver
                                End If
                            Case MPoint.Y > rect.Bottom
                                Dis = Point2Point(MPoint, New Point(rect.Left, rect.Bottom))
                                Dis -= 5
                                If Dis < 0 Then
                                    CurrentMM.Opacity = MM_Op / 100
                                ElseIf Dis > DisOver Then
                                    CurrentMM.Opacity = 0.1
                                    If MM_Lost AndAlso Dis > LostDistance Then
                                        CurrentMM.Hide()
                                        CurrentMM = Nothing
                                    End If
                                Else
                                    CurrentMM.Opacity = MM_Op / 100 - ((MM_Op / 100 - 0.1) * Dis) / DisOver
                                End If
                            Case Else
                                Dis = rect.Left - MPoint.X
                                Dis -= 5
                                If Dis < 0 Then
                                    CurrentMM.Opacity = MM_Op / 100
                                ElseIf Dis > DisOver Then
                                    CurrentMM.Opacity = 0.1
                                    If MM_Lost AndAlso Dis > LostDistance Then
                                        CurrentMM.Hide()
                                        CurrentMM = Nothing
                                    End If
                                Else
                                    CurrentMM.Opacity = MM_Op / 100 - ((MM_Op / 100 - 0.1) * Dis) / DisOver
                                End If
                        End Select
                    Case MPoint.X > rect.Right
                        Select Case True
                            Case MPoint.Y < rect.Top
                                Dis = Point2Point(MPoint, New Point(rect.Right, rect.Top))
                                Dis -= 5
                                If Dis < 0 Then
                                    CurrentMM.Opacity = MM_Op / 100
                                ElseIf Dis > DisOver Then
                                    CurrentMM.Opacity = 0.1
                                    If MM_Lost AndAlso Dis > LostDistance Then
                                        CurrentMM.Hide()
                                        CurrentMM = Nothing
                                    End If
                                Else
                                    CurrentMM.Opacity = MM_Op / 100 - ((MM_Op / 100 - 0.1) * Dis) / DisOver
                                End If
                            Case MPoint.Y > rect.Bottom
                                Dis = Point2Point(MPoint, New Point(rect.Right, rect.Bottom))
                                Dis -= 5
                                If Dis < 0 Then
                                    CurrentMM.Opacity = MM_Op / 100
                                ElseIf Dis > DisOver Then
                                    CurrentMM.Opacity = 0.1
                                    If MM_Lost AndAlso Dis > LostDistance Then
                                        CurrentMM.Hide()
                                        CurrentMM = Nothing
                                    End If
                                Else
                                    CurrentMM.Opacity = MM_Op / 100 - ((MM_Op / 100 - 0.1) * Dis) / DisOver
                                End If
                            Case Else
                                Dis = MPoint.X - rect.Right
                                Dis -= 5
                                If Dis < 0 Then
                                    CurrentMM.Opacity = MM_Op / 100
                                ElseIf Dis > DisOver Then
                                    CurrentMM.Opacity = 0.1
                                    If MM_Lost AndAlso Dis > LostDistance Then
                                        CurrentMM.Hide()
                                        CurrentMM = Nothing
                                    End If
                                Else
                                    CurrentMM.Opacity = MM_Op / 100 - ((MM_Op / 100 - 0.1) * Dis) / DisOver
                                End If
                        End Select
                    Case Else
                        Select Case True
                            Case MPoint.Y < rect.Top
                                Dis = rect.Top - MPoint.Y
                                Dis -= 5
                                If Dis < 0 Then
                                    CurrentMM.Opacity = MM_Op / 100
                                ElseIf Dis > DisOver Then
                                    CurrentMM.Opacity = 0.1
                                    If MM_Lost AndAlso Dis > LostDistance Then
                                        CurrentMM.Hide()
                                        CurrentMM = Nothing
                                    End If
                                Else
                                    CurrentMM.Opacity = MM_Op / 100 - ((MM_Op / 100 - 0.1) * Dis) / DisOver
                                End If
                            Case MPoint.Y > rect.Bottom
                                Dis = MPoint.Y - rect.Bottom
                                Dis -= 5
                                If Dis < 0 Then
                                    CurrentMM.Opacity = MM_Op / 100
                                ElseIf Dis > DisOver Then
                                    CurrentMM.Opacity = 0.1
                                    If MM_Lost AndAlso Dis > LostDistance Then
                                        CurrentMM.Hide()
                                        CurrentMM = Nothing
                                    End If
                                Else
                                    CurrentMM.Opacity = MM_Op / 100 - ((MM_Op / 100 - 0.1) * Dis) / DisOver
                                End If
                            Case Else
                                CurrentMM.Opacity = MM_Op / 100
                        End Select
                End Select
            End If
            ' Every event, handled or not, is forwarded to the next hook, so mouse input is never
            ' blocked.
            Result = CallNextHookEx(HnextMouseHookProc, nCode, wParam, lParam)
        End If
        Return Result
    End Function
End Module
