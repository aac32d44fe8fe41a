' Subclasses the drawing-area child of each given window, which is the first descendant whose
' class name starts with "Afx:". Once subclassed, wheel turns over the tab panel scroll it
' sideways, and right-button drags become gestures that switch documents or layouts or run
' commands. AddGesture finds that child through Api.GetHwndLikeName and installs CallWndProc,
' recording the prior procedure in OldWndProc and its own in NewWndProc. ChageGesture puts the
' hook back if something else has replaced it. CallWndProc runs a state machine over the shared
' IsRbuttonHold and IsGesturing flags and MousePosList: a press records the start point, a move
' beyond 20 starts the gesture, later moves add and draw trail points, and the release passes the
' list to MatchGesture. Every message not swallowed is chained to the saved procedure of that
' window.
Imports System.Collections.Generic
Imports Autodesk.AutoCAD.ApplicationServices
Public Class GestureClass
    Private Shared IsRbuttonHold1 As Boolean
    ''' <summary>
    ''' Setting this to either value also clears IsGesturing, so each place that ends a hold also
    ''' ends any gesture, and every new press starts in the not-yet-gesturing state.
    ''' </summary>
    Public Shared Property IsRbuttonHold As Boolean
        Get
            Return IsRbuttonHold1
        End Get
        Set(value As Boolean)
            IsRbuttonHold1 = value
            IsGesturing = False
        End Set
    End Property
    Private Shared IsGesturing1 As Boolean
    ''' <summary>
    ''' True only from the move that passes the distance threshold until the hold ends.
    ''' </summary>
    Public Shared Property IsGesturing As Boolean
        Get
            Return IsGesturing1
        End Get
        Set(value As Boolean)
            IsGesturing1 = value
        End Set
    End Property
    Private Shared Doc As Autodesk.AutoCAD.ApplicationServices.Document
    Private Shared Editor As Autodesk.AutoCAD.EditorInput.Editor
    Private Shared SelectS As Autodesk.AutoCAD.EditorInput.SelectionSet
    Public Shared UseGesture As Boolean = False
    Public Shared OldDC, OldAfx As IntPtr
    ''' <summary>
    ''' Graphics over the device context from DrawCode.GetDC(0), created once with the type; the
    ''' trail is drawn on it with screen coordinates from Control.MousePosition.
    ''' </summary>
    Public Shared DrawGC As System.Drawing.Graphics = System.Drawing.Graphics.FromHdc(DrawCode.GetDC(0))
    ''' <summary>
    ''' Cursor positions of the current hold in screen coordinates; entry 0 is always the press
    ''' point, because the list is cleared and refilled at each press.
    ''' </summary>
    Public Shared MousePosList As New List(Of System.Drawing.Point)
    ''' <summary>
    ''' Keyed by the subclassed child handle; the value is the procedure that was in place before
    ''' CallWndP, and every chained call goes to it.
    ''' </summary>
    Public Shared OldWndProc As New Hashtable
    ''' <summary>
    ''' Keyed the same way; holds the pointer read back just after installing CallWndP, so
    ''' ChageGesture can see whether another hook has been placed in front.
    ''' </summary>
    Public Shared NewWndProc As New Hashtable
    Public Const WM_RBUTTONDOWN = &H204
    Public Const WM_RBUTTONUP = &H205
    Public Const WM_MOUSEMOVE = &H200
    Public Const WM_INPUT As Int32 = &HFF
    Public Const WM_KEYDOWN = &H100
    Public Const WM_KILLFOCUS = &H8
    Public Const WM_SETCURSOR = &H20
    Public Const WM_MOUSELEAVE = &H2A3
    Public Const WM_TIMER = &H113
    Public Const WM_CONTEXTMENU = &H7B
    Public Const WM_DESTROY = &H2
    Public Const WM_NCDESTROY = &H82
    Public Const WM_ENTERIDLE As Int32 = &H121
    Public Const WM_MOUSEWHEEL = &H20A
    Public Const WM_KEYUP = &H101
    Public Const WM_CHAR = &H102
    ''' <summary>
    ''' Kept in a shared field so the delegate given to SetWindowLong stays reachable while native
    ''' code keeps calling it; a collected delegate would leave the window with a dead procedure.
    ''' </summary>
    Public Shared CallWndP As New Api.CallProc(AddressOf CallWndProc)
    ''' <summary>
    ''' Reused by the WM_INPUT check only; the wheel branch declares its own local RECT.
    ''' </summary>
    Private Shared REC As stucts.RECT
    ''' <summary>
    ''' Maps each handle passed to AddGesture to the child subclassed for it, and stops the same
    ''' handle from being subclassed twice.
    ''' </summary>
    Public Shared AfxIntptrTable As New Hashtable

    ''' <summary>
    ''' Result of MatchGesture. The release is swallowed for all four values; only CANCEL also makes
    ''' CallWndProc send Esc.
    ''' </summary>
    Enum GestureStyle As Integer
        OK
        DUMP
        CANCEL
        NONE
    End Enum
    ''' <summary>
    ''' Exits when Hwnd is already registered or has no "Afx:" child. The old procedure must be read
    ''' before SetWindowLong and the new one after it, or both tables would hold the same pointer.
    ''' </summary>
    Public Shared Sub AddGesture(ByVal Hwnd As IntPtr)
        If AfxIntptrTable.ContainsKey(Hwnd) Then Exit Sub
        Dim ParentIntptr As IntPtr = Api.GetHwndLikeName(Hwnd)
        If ParentIntptr = IntPtr.Zero Then Exit Sub
        AfxIntptrTable.Add(Hwnd, ParentIntptr)
        ' The previous procedure is saved before replacement so every unhandled message can be
        ' chained to it.
        OldWndProc.Add(ParentIntptr, Api.GetWindowLong(ParentIntptr, PureSpace.Common.GWL_WNDPROC))
        Api.SetWindowLong(ParentIntptr, PureSpace.Common.GWL_WNDPROC, CallWndP)
        NewWndProc.Add(ParentIntptr, Api.GetWindowLong(ParentIntptr, PureSpace.Common.GWL_WNDPROC))
    End Sub
    ''' <summary>
    ''' If the child's current procedure differs from the one in NewWndProc, another subclass sits
    ''' in front; that one becomes the chain target and CallWndP is installed ahead of it again. Any
    ''' exception is swallowed.
    ''' </summary>
    Public Shared Sub ChageGesture(ByVal Hwnd As IntPtr)
        Try
            Dim ParentIntptr As IntPtr = AfxIntptrTable(Hwnd)
            Dim ResultIntptr As IntPtr = Api.GetWindowLong(ParentIntptr, PureSpace.Common.GWL_WNDPROC)
            If (ResultIntptr <> NewWndProc(ParentIntptr)) Then
                OldWndProc(ParentIntptr) = ResultIntptr
                Api.SetWindowLong(ParentIntptr, PureSpace.Common.GWL_WNDPROC, CallWndP)
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Runs as the procedure of every subclassed child, so hWnd is that child and OldWndProc(hWnd)
    ''' is its own previous procedure. Returning IntPtr.Zero without chaining hides the message from
    ''' the host.
    ''' </summary>
    Private Shared Function CallWndProc(ByVal hWnd As IntPtr, ByVal msg As Integer, _
                                        ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
        ' After Com.Unistalled is set the hook stays installed but only forwards.
        If Com.Unistalled Then
            Return PureSpace.Common.CallWindowProc(OldWndProc(hWnd), hWnd, msg, wParam, lParam)
        End If
        '-----------------------编辑器滚轮事件---------------------------------------
        If msg = WM_MOUSEWHEEL Then
            ' Wheel turns are taken only while the cursor lies inside the Com.TP window rectangle,
            ' both in screen coordinates; otherwise the message falls through and is chained like
            ' any other.
            Dim REC As New stucts.RECT
            PureSpace.Common.GetWindowRect(Com.TP.Handle, REC)
            Dim mousepos As System.Drawing.Point = System.Windows.Forms.Control.MousePosition
            If mousepos.X >= REC.Left And mousepos.Y >= REC.Top And _
             mousepos.X <= REC.Right And mousepos.Y <= REC.Bottom Then
                Dim sign As Int16

                Com.TP.Rmenu.Close()
                Try
                    ' Extracts the signed wheel delta from the high word of wParam by writing the
                    ' low 32 bits as hex and cutting the last four digits. &H00780000 gives "78",
                    ' parsed as 120; &HFF880000 gives "FF88", which as Int16 is -120. With a zero
                    ' high word the string has four digits or fewer, Substring or Parse throws,
                    ' and the catch skips the scroll.
                    Dim wStr As String = Hex(wParam.ToInt64() And &HFFFFFFFFL)
                    wStr = wStr.Substring(0, wStr.Length - 4)
                    sign = Int16.Parse(wStr, Globalization.NumberStyles.AllowHexSpecifier)

                    ' Each 120 notch moves Panel2 24 pixels, a positive delta to the left. The
                    ' clamp keeps Left at or below 0 and Panel2's right edge at or beyond
                    ' Panel1's; with Panel1 500 wide and Panel2 800, Left stays within -300..0. If
                    ' Panel2 is narrower, the second check wins and Left becomes positive.
                    Com.TP.Panel2Left = Com.TP.Panel2.Left
                    Com.TP.Panel2Left -= sign \ 5
                    If Com.TP.Panel2Left > 0 Then Com.TP.Panel2Left = 0
                    If Com.TP.Panel2Left < Com.TP.Panel1.Width - Com.TP.Panel2.Width Then
                        Com.TP.Panel2Left = Com.TP.Panel1.Width - Com.TP.Panel2.Width
                    End If
                    Com.TP.Panel2.Left = Com.TP.Panel2Left
                Catch ex As Exception
                End Try
                ' The wheel message is consumed here even when parsing failed.
                Return IntPtr.Zero
            End If
        End If
        '----------------------------手势部分---------------------------------------
        If Not Com.TP.UseGesture Then
            Return PureSpace.Common.CallWindowProc(OldWndProc(hWnd), hWnd, msg, wParam, lParam)
        End If
        If IsRbuttonHold Then  'r键已经按下
            If IsGesturing Then  '正在手势
                Select Case msg
                    Case WM_MOUSEMOVE
                        ' The new point is joined to the one before it; the press point is always
                        ' present, so index Count - 2 exists from the first recorded move on.
                        MousePosList.Add(System.Windows.Forms.Control.MousePosition)
                        Try
                            Using TrailPen As New System.Drawing.Pen(Drawing.Color.FromArgb(100, 136, 255), 3)
                                DrawGC.DrawLine(TrailPen, MousePosList(MousePosList.Count - 1), MousePosList(MousePosList.Count - 2))
                            End Using
                        Catch ex As Exception
                        End Try
                        ' Moves are swallowed throughout the gesture, so the host sees no cursor
                        ' motion.
                        Return IntPtr.Zero
                    ' A key, focus loss or release ends the hold and the gesture through the
                    ' setter. Only the release is matched, and every GestureStyle returns Zero, so
                    ' the release never reaches the host; key and focus messages are still chained
                    ' below.
                    Case WM_KEYDOWN, WM_KILLFOCUS, WM_RBUTTONUP
                        IsRbuttonHold = False
                        If msg = WM_RBUTTONUP Then
                            Select Case MatchGesture(MousePosList) '手势匹配
                                Case GestureStyle.OK
                                    Return IntPtr.Zero
                                Case GestureStyle.DUMP
                                    Return IntPtr.Zero
                                Case GestureStyle.CANCEL
                                    ' A down gesture cancels the current command by sending Esc
                                    ' as keydown, char and keyup. The lParam gives repeat
                                    ' count 1 and scan code 1.
                                    PureSpace.Common.SendMessage(hWnd, WM_KEYDOWN, _
                                                                      New IntPtr(Keys.Escape), New IntPtr(&H10001))
                                    PureSpace.Common.SendMessage(hWnd, WM_CHAR, _
                                                                       New IntPtr(Keys.Escape), New IntPtr(&H10001))
                                    PureSpace.Common.SendMessage(hWnd, WM_KEYUP, _
                                                                       New IntPtr(Keys.Escape), New IntPtr(&H10001))
                                    Return IntPtr.Zero
                                Case GestureStyle.NONE
                                    Return IntPtr.Zero
                            End Select
                        End If
                    ' Raw input during a gesture is used to notice the cursor leaving the window:
                    ' outside its rectangle the hold is dropped without matching and the message
                    ' is chained.
                    Case WM_INPUT
                        PureSpace.Common.GetWindowRect(hWnd, REC)
                        Dim ix, iy As Integer
                        ix = System.Windows.Forms.Control.MousePosition.X
                        iy = System.Windows.Forms.Control.MousePosition.Y
                        If Not (ix >= REC.Left And ix <= REC.Right And _
                           iy >= REC.Top And iy <= REC.Bottom) Then IsRbuttonHold = False
                    ' Timer messages are swallowed while a gesture is in progress.
                    Case WM_TIMER
                        Return IntPtr.Zero
                End Select
                Return PureSpace.Common.CallWindowProc(OldWndProc(hWnd), hWnd, msg, wParam, lParam)
            Else  '没有进行手势操作
                Select Case msg
                    Case WM_MOUSEMOVE  '鼠标移动，距离超过一定长度则认为开始手势操作
                        ' Each move during a hold kills timer 38 on the window; timer 5 is killed
                        ' only by the move that starts the gesture.
                        Api.KillTimer(hWnd, 38)
                        Try
                            ' The gesture starts once Com.Point2Point from the press point exceeds
                            ' 20. Smaller moves are swallowed but not recorded, so the trail
                            ' begins at the press point.
                            If Com.Point2Point(System.Windows.Forms.Control.MousePosition, MousePosList(0)) > 20 Then
                                Api.KillTimer(hWnd, 5)
                                IsGesturing = True
                            End If
                        Catch ex As Exception
                        End Try
                        Return IntPtr.Zero
                    ' These end the hold without a gesture and are still chained to the host.
                    Case WM_MOUSELEAVE, WM_CONTEXTMENU, WM_ENTERIDLE
                        IsRbuttonHold = False
                    ' This is a plain right click. When SHORTCUTMENU is 0 the press was swallowed
                    ' earlier, so it is replayed here before the release goes on, and the host
                    ' still sees a full click. The hold ends with the release.
                    Case WM_RBUTTONUP
                        If Autodesk.AutoCAD.ApplicationServices.Core.Application.GetSystemVariable("SHORTCUTMENU") = 0 Then  '暂停菜单
                            PureSpace.Common.SendMessage(hWnd, WM_RBUTTONDOWN, wParam, lParam)
                        End If
                        IsRbuttonHold = False
                End Select
                Return PureSpace.Common.CallWindowProc(OldWndProc(hWnd), hWnd, msg, wParam, lParam)
            End If
        Else
            Select Case msg
                ' A press starts a hold and restarts the list at the press point. With
                ' SHORTCUTMENU 0 the press is swallowed; the matching release then either replays
                ' it or is consumed by a gesture.
                Case WM_RBUTTONDOWN 'r键按下=鼠标按下及鼠标移动
                    IsRbuttonHold = True
                    MousePosList.Clear()
                    MousePosList.Add(System.Windows.Forms.Control.MousePosition)
                    If Autodesk.AutoCAD.ApplicationServices.Core.Application.GetSystemVariable("SHORTCUTMENU") = 0 Then Return IntPtr.Zero  '暂停菜单
            End Select
            Return PureSpace.Common.CallWindowProc(OldWndProc(hWnd), hWnd, msg, wParam, lParam)
        End If
    End Function
    ''' <summary>
    ''' Turns the cursor trail into strokes and carries out the action bound to the stroke sequence.
    ''' Fewer than two points produce no strokes and give NONE.
    ''' </summary>
    Public Shared Function MatchGesture(ByVal PosList As List(Of System.Drawing.Point)) As GestureStyle
        Dim VecList As New List(Of Vector)
        ' Each step between neighbouring points becomes a Vector. A step with the same Direction
        ' as the last stored stroke increments that stroke's Count; a different one is stored as a
        ' new stroke; steps with Direction None are never stored, so a run broken only by them
        ' still merges. While VecList is empty the index -1 throws and the catch stores the step.
        For i As Integer = 1 To PosList.Count - 1
            Dim v As New Vector(PosList(i - 1), PosList(i))
            Try
                Dim Lastv As Vector = VecList(VecList.Count - 1)
                If Lastv.Direction = v.Direction Then
                    Lastv.Count += 1
                Else
                    If v.Direction <> VectorDirection.None Then VecList.Add(v)
                End If
            Catch ex As Exception
                If v.Direction <> VectorDirection.None Then VecList.Add(v)
            End Try
        Next
        ' Strokes with Count under 2 are dropped, and neighbours that become equal are not merged
        ' again: Right, a short Up, Right leaves Right, Right, which matches nothing and gives
        ' NONE.
        Dim Gestur As New List(Of Vector)
        For Each vec As Vector In VecList
            If vec.Count >= 2 Then Gestur.Add(vec)
        Next
        ' One stroke: Left and Right step through the document tabs, Up creates a drawing from
        ' acadiso.dwt, and Down returns CANCEL.
        If Gestur.Count = 1 Then
            Select Case Gestur(0).Direction
                Case VectorDirection.Left '切换上一个文档
                    Dim cindex As Integer
                    ' Finds the tab whose ActiveDoc is set; if none is set, the loop ends with
                    ' cindex equal to the item count, so Left then activates the last tab.
                    For cindex = 0 To Com.TP.DocsPanels.Items.Count - 1
                        If CType(Com.TP.DocsPanels.Items(cindex), ToolstripButtonWithCloseButton).ActiveDoc Then Exit For
                    Next
                    ' On the first tab nothing switches and DUMP is returned; switching errors are
                    ' swallowed and OK is still returned.
                    If cindex <> 0 Then
                        Try
                            Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument = _
                                             Com.TP.DocsPanels.Items(cindex - 1).Tag.doc
                        Catch ex As Exception
                        End Try
                        Return GestureStyle.OK
                    Else
                        Return GestureStyle.DUMP
                    End If
                Case VectorDirection.Right '切换下一个文档
                    Dim cindex As Integer
                    For cindex = 0 To Com.TP.DocsPanels.Items.Count - 1
                        If CType(Com.TP.DocsPanels.Items(cindex), ToolstripButtonWithCloseButton).ActiveDoc Then Exit For
                    Next
                    ' On the last tab DUMP is returned; otherwise the next tab's document is made
                    ' active, with errors swallowed and OK still returned.
                    If cindex <> Com.TP.DocsPanels.Items.Count - 1 Then
                        Try
                            Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument = _
                                              Com.TP.DocsPanels.Items(cindex + 1).Tag.doc
                        Catch ex As Exception
                        End Try
                        Return GestureStyle.OK
                    Else
                        Return GestureStyle.DUMP
                    End If
                Case VectorDirection.Up '--新建图形
                    Try
                        Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.Add("acadiso.dwt")
                    Catch ex As Exception
                    End Try
                    Return GestureStyle.OK
                Case VectorDirection.Down
                    Return GestureStyle.CANCEL
            End Select
        ElseIf Gestur.Count = 2 Then '2步                
            Select Case Gestur(0).Direction
                Case VectorDirection.Up
                    Select Case Gestur(1).Direction
                        Case VectorDirection.Down
                            Autodesk.AutoCAD.ApplicationServices.Application.AcadApplication.WindowState = 2
                            Return GestureStyle.OK
                    End Select
                Case VectorDirection.Down
                    Select Case Gestur(1).Direction
                        Case VectorDirection.Up
                            ' Commands are queued on the active document, with a line feed to
                            ' submit them, instead of running inside this message handler.
                            Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument _
                                                        .SendStringToExecute("new" + vbLf, True, False, True)
                            Return GestureStyle.OK
                        Case VectorDirection.Right '--关闭当前图形
                            Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument _
                                                         .Window.Close()
                            Return GestureStyle.OK
                        Case VectorDirection.Left '切换到模型
                            Dim layout As Autodesk.AutoCAD.DatabaseServices.LayoutManager = _
                          Autodesk.AutoCAD.DatabaseServices.LayoutManager.Current
                            ' Changing the current layout needs the document lock, held only for
                            ' this assignment.
                            Using acLckDoc As _
                               Autodesk.AutoCAD.ApplicationServices.DocumentLock = _
                                Autodesk.AutoCAD.ApplicationServices.Core.Application _
                                                .DocumentManager.MdiActiveDocument.LockDocument()
                                layout.CurrentLayout = "model"
                            End Using
                            Return GestureStyle.OK

                    End Select
                Case VectorDirection.Left
                    Select Case Gestur(1).Direction
                        Case VectorDirection.Down '切换到左一布局
                            Try
                                Dim acDocObj As Object, LayoutObj As Object
                                Dim acCurDoc As Autodesk.AutoCAD.ApplicationServices.Document
                                Dim Layout As Autodesk.AutoCAD.DatabaseServices.LayoutManager
                                Dim Index As Integer
                                acCurDoc = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
                                acDocObj = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.GetAcadDocument()
                                LayoutObj = acDocObj.layouts
                                Layout = Autodesk.AutoCAD.DatabaseServices.LayoutManager.Current
                                ' The position comes from the COM document's TabOrder; the
                                ' previous tab is the layout whose TabOrder is one less. At
                                ' TabOrder 0 nothing changes, but OK is still returned.
                                Index = acDocObj.ActiveLayout.TabOrder
                                Using acLckDoc As Autodesk.AutoCAD.ApplicationServices.DocumentLock = _
                                acCurDoc.LockDocument()
                                    If Index <> 0 Then
                                        Index -= 1
                                        For Each Lay As Object In LayoutObj
                                            If Lay.TabOrder = Index Then
                                                Layout.CurrentLayout = Lay.name
                                                Exit For
                                            End If
                                        Next
                                    End If
                                End Using
                            Catch ex As Exception
                            End Try
                            Return GestureStyle.OK
                    End Select
                Case VectorDirection.Right
                    Select Case Gestur(1).Direction
                        Case VectorDirection.Left '--打开上一次关闭的图形
                            ' Searches Com.TP.ClosedFile from its end, so the latest added path
                            ' that still exists is opened and then removed; missing paths are
                            ' skipped and left in the list. OK is returned once an existing file
                            ' is found, even if Open throws, and DUMP when none exists.
                            For i As Integer = Com.TP.ClosedFile.Count - 1 To 0 Step -1
                                If IO.File.Exists(Com.TP.ClosedFile(i)) Then
                                    Try
                                        Autodesk.AutoCAD.ApplicationServices. _
                                              Core.Application.DocumentManager.Open(Com.TP.ClosedFile(i), False)
                                        Com.TP.ClosedFile.RemoveAt(i)
                                    Catch ex As Exception
                                    End Try
                                    Return GestureStyle.OK
                                End If
                            Next
                            Return GestureStyle.DUMP
                        Case VectorDirection.Down '切换到右一布局
                            Try
                                Dim acDocObj As Object, LayoutObj As Object
                                Dim acCurDoc As Autodesk.AutoCAD.ApplicationServices.Document
                                Dim Layout As Autodesk.AutoCAD.DatabaseServices.LayoutManager
                                Dim Index As Integer
                                acCurDoc = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
                                acDocObj = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.GetAcadDocument()
                                LayoutObj = acDocObj.layouts
                                Layout = Autodesk.AutoCAD.DatabaseServices.LayoutManager.Current
                                Index = acDocObj.ActiveLayout.TabOrder
                                Using acLckDoc As Autodesk.AutoCAD.ApplicationServices.DocumentLock = _
                                acCurDoc.LockDocument()
                                    ' Stops at the last tab, whose TabOrder is LayoutCount - 1; OK
                                    ' is returned either way.
                                    If Index <> Layout.LayoutCount - 1 Then
                                        Index += 1
                                        For Each Lay As Object In LayoutObj
                                            If Lay.TabOrder = Index Then
                                                Layout.CurrentLayout = Lay.name
                                                Exit For
                                            End If
                                        Next
                                    End If
                                End Using
                            Catch ex As Exception
                            End Try
                            Return GestureStyle.OK
                        Case VectorDirection.Up '打开图形
                            Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument _
                                       .SendStringToExecute("open" + vbLf, True, False, True)
                            Return GestureStyle.OK
                    End Select
            End Select
        ElseIf Gestur.Count = 3 Then
            Select Case Gestur(0).Direction
                Case VectorDirection.Left
                    Select Case Gestur(1).Direction
                        Case VectorDirection.Down, VectorDirection.Right
                            Select Case Gestur(2).Direction
                                Case VectorDirection.Left
                                    Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument _
                                        .SendStringToExecute("qsave" + vbLf, True, False, True)
                                    Return GestureStyle.OK
                            End Select
                    End Select
            End Select
        End If
        ' Reached by every sequence not bound above, including any of four or more strokes.
        Return GestureStyle.NONE
    End Function
    Public Class Api
        ''' <summary>
        ''' Same parameters as a Win32 window procedure, so an instance can be installed through
        ''' SetWindowLong.
        ''' </summary>
        Public Delegate Function CallProc(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
        <System.Runtime.InteropServices.DllImport("user32.dll")> Public Shared Function CallWindowProc(ByVal lpPrevWndFunc As IntPtr, ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
        End Function
        Declare Function GetWindowLong32 Lib "user32.dll" Alias "GetWindowLong" (ByVal hwnd As IntPtr, ByVal nIndex As Integer) As IntPtr
        Declare Function SetWindowLong32 Lib "user32.dll" Alias "SetWindowLong" (ByVal hwnd As IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As CallProc) As Integer
        Declare Function GetWindowLongPtr Lib "user32.dll" Alias "GetWindowLongPtr" (ByVal hwnd As IntPtr, ByVal nIndex As Integer) As IntPtr
        Declare Function SetWindowLongPtr Lib "user32.dll" Alias "SetWindowLongPtr" (ByVal hwnd As IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As CallProc) As IntPtr
        ''' <summary>
        ''' A 64-bit host keeps the window procedure in a pointer-sized slot, which only the Ptr forms read and
        ''' write whole; a 32-bit user32 has no Ptr forms.
        ''' </summary>
        Public Shared Function GetWindowLong(ByVal hwnd As IntPtr, ByVal nIndex As Integer) As IntPtr
            If IntPtr.Size = 8 Then Return GetWindowLongPtr(hwnd, nIndex)
            Return GetWindowLong32(hwnd, nIndex)
        End Function
        ''' <summary>
        ''' The previous procedure returned by either call is dropped, so callers must read it first
        ''' with GetWindowLong.
        ''' </summary>
        Public Shared Sub SetWindowLong(ByVal hwnd As IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As CallProc)
            If IntPtr.Size = 8 Then SetWindowLongPtr(hwnd, nIndex, dwNewLong) Else SetWindowLong32(hwnd, nIndex, dwNewLong)
        End Sub
        Declare Function GetClassName Lib "user32.dll" Alias "GetClassName" (ByVal hwnd As IntPtr, ByVal lpClassName As System.Text.StringBuilder, ByVal nMaxCount As Integer) As Integer
        Declare Function IsWindow Lib "user32.dll" Alias "IsWindow" (ByVal hwnd As IntPtr) As Boolean
        <System.Runtime.InteropServices.DllImport("user32.dll")> Public Shared Function KillTimer(ByVal hwnd As IntPtr, ByVal ID As Integer) As Boolean
        End Function
        ''' <summary>
        ''' Result slot for the enumeration callback, reset to Zero before each search.
        ''' </summary>
        Public Shared AfxIntPtr As IntPtr = IntPtr.Zero
        Public Delegate Function EnumChildCallBack(ByVal hwnd As IntPtr, ByVal lParam As Integer) As Boolean
        <System.Runtime.InteropServices.DllImport("user32.dll")> _
        Public Shared Function EnumChildWindows(ByVal hWndParent As System.IntPtr, ByVal lpfn As EnumChildCallBack, ByVal lParam As Integer) As Integer
        End Function
        ''' <summary>
        ''' Returning False ends the enumeration at the first class name starting with "Afx:".
        ''' EnumChildWindows visits all descendants, so the match may lie deeper than a direct
        ''' child.
        ''' </summary>
        Shared Function EnumChildCallBackFunction(ByVal hwnd As IntPtr, ByVal lParam As Integer) As Boolean
            Dim name As New System.Text.StringBuilder(&HFF)
            GetClassName(hwnd, name, name.Capacity + 1)
            If name.ToString.StartsWith("Afx:") Then
                AfxIntPtr = hwnd : Return False
            Else
                Return True
            End If
        End Function
        ''' <summary>
        ''' Returns the first matching descendant in enumeration order, or IntPtr.Zero when none
        ''' matches. The result passes through shared AfxIntPtr, so two searches must not overlap.
        ''' </summary>
        Public Shared Function GetHwndLikeName(ByVal Parent As IntPtr) As IntPtr
            AfxIntPtr = IntPtr.Zero
            EnumChildWindows(Parent, AddressOf EnumChildCallBackFunction, 0)
            Return AfxIntPtr
        End Function
    End Class
End Class
