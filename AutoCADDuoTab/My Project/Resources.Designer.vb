Option Strict On
Option Explicit On

Namespace My.Resources

    '<summary>
    ' The add-in's strongly typed resources: the pictures in My Project\Resources and two strings.
    '</summary>
    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("AutoCAD_DuoTab.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property acad_exe() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("acad_exe"), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property DouTabChangelog() As String
            Get
                Return ResourceManager.GetString("DouTabChangelog")
            End Get
        End Property

        Friend ReadOnly Property BuildTime() As String
            Get
                Return ResourceManager.GetString("BuildTime")
            End Get
        End Property

        Friend ReadOnly Property AddCmd() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("AddCmd"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property AddSel() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("AddSel"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property AddSelDown() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("AddSelDown"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Alipay() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Alipay"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property AlipayB() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("AlipayB"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property AlipayCode() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("AlipayCode"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property AllClip() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("AllClip"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property AllClipDown() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("AllClipDown"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ArrowD() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ArrowD"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property AutoSweeper() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("AutoSweeper"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Barket() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Barket"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Choose() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Choose"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ClearAll() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ClearAll"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ClearAllDown() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ClearAllDown"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Clipboard() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Clipboard"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Close0() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Close0"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Close1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Close1"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Close2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Close2"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Copy() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Copy"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CopyDown() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CopyDown"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Default_Button() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Default_Button"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Down1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Down1"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property EmailLogo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("EmailLogo"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Gesture_down() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Gesture_down"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Gesture_downleft() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Gesture_downleft"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Gesture_downright() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Gesture_downright"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Gesture_downup() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Gesture_downup"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Gesture_left() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Gesture_left"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Gesture_leftdown() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Gesture_leftdown"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Gesture_leftrightleft() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Gesture_leftrightleft"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Gesture_right() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Gesture_right"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Gesture_rightdown() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Gesture_rightdown"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Gesture_rightleft() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Gesture_rightleft"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Gesture_rightup() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Gesture_rightup"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Gesture_up() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Gesture_up"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Gesture_updown() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Gesture_updown"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property HideMe() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("HideMe"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property L() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("L"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property L2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("L2"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Layout() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Layout"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property M() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("M"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property M2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("M2"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MMClose0() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MMClose0"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MMClose1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MMClose1"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MMClose2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MMClose2"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MMoff() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MMoff"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MMon() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MMon"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property NullFile() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("NullFile"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OffEye() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OffEye"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OffEyeDown() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OffEyeDown"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OneEye() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OneEye"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OneEyeDown() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OneEyeDown"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OneSel() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OneSel"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OneSelDown() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OneSelDown"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OnlyCAD() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OnlyCAD"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OnlyCADDown() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OnlyCADDown"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PareToV() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PareToV"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Paste() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Paste"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PasteDown() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PasteDown"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Pick() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Pick"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property QQlogo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("QQlogo"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property QQqunlogo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("QQqunlogo"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property R() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("R"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property R2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("R2"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RemoveSel() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("RemoveSel"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RemoveSel_Down() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("RemoveSel_Down"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Removes() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Removes"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SaveAll() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SaveAll"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SaveAs() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SaveAs"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Saveme() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Saveme"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SelectDown() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SelectDown"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Settings() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Settings"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Settings22() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Settings22"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Stick() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Stick"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Symbol_Player_Record() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Symbol_Player_Record"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ver3() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Ver3"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property WorkGrou() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("WorkGrou"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property WorkGrouBig1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("WorkGrouBig1"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property WorkGrouBig2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("WorkGrouBig2"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property WorkGrouBig3() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("WorkGrouBig3"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _Select() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_Select"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property bk() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("bk"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property csreview_N() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("csreview_N"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property curPointer() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("curPointer"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property delete_down() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("delete_down"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property dt() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("dt"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ecfile() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ecfile"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property filecount() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("filecount"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property helpchm() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("helpchm"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property loading() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("loading"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msgbox_icon0() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msgbox_icon0"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msgbox_icon1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msgbox_icon1"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msgbox_icon2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msgbox_icon2"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msgbox_icon3() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msgbox_icon3"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msgbox_icon4() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msgbox_icon4"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msgbox_icon5() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msgbox_icon5"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msgbox_icon6() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msgbox_icon6"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msgbox_icon7() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msgbox_icon7"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msgbox_icon8() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msgbox_icon8"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msgbox_icon9() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msgbox_icon9"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property openinnew() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("openinnew"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property paper1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("paper1"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property paper2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("paper2"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property paper3() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("paper3"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property paper4() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("paper4"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property pareToH() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("pareToH"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property plugin() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("plugin"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property printer() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("printer"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property remark() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("remark"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property sort0() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("sort0"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property sort1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("sort1"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property sort2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("sort2"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property sort3() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("sort3"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property sort4() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("sort4"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property sort5() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("sort5"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property sort6() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("sort6"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property sort7() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("sort7"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property up1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("up1"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property workgroup() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("workgroup"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
