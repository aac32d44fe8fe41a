''' <summary>
''' An entry in the clipboard history: a snapshot image or text (ending in an ellipsis when too long). A double-click puts it back on the system clipboard,
''' and for drawing data with DbMode 1 then sends the paste command.
''' </summary>
Public Class ClipLabel : Inherits Button
    Public ClipS As ClipBoardContent.ClipStyle
    Public Image0 As Bitmap
    Dim Data As DataObject
    Public Sub New(ByVal SnapShot As Bitmap, ByVal Clips As ClipBoardContent.ClipStyle)
        Image0 = SnapShot
        Me.ClipS = Clips
        SetStyle(ControlStyles.StandardClick Or ControlStyles.StandardDoubleClick, True)
        If SnapShot Is Nothing Then
            TextAlign = ContentAlignment.TopLeft
        Else
            BackgroundImage = SnapShot
            BackgroundImageLayout = ImageLayout.Zoom
            TextAlign = ContentAlignment.BottomLeft
        End If
    End Sub
    ''' <summary>
    ''' Copies the data of each format when captured, so later clipboard changes do not affect this entry.
    ''' </summary>
    Public Property ClipData As DataObject
        Get
            Return Data
        End Get
        Set(ByVal value As DataObject)
            Data = Nothing
            If value Is Nothing Then Exit Property
            Data = New DataObject
            For Each FormatName As String In value.GetFormats(False)
                Try
                    Data.SetData(FormatName, False, value.GetData(FormatName, False))
                Catch ex As Exception

                End Try
            Next
        End Set
    End Property
    Protected Overrides Sub OnDoubleClick(ByVal e As System.EventArgs)
        MyBase.OnDoubleClick(e)
        ' What the palette puts there itself is not captured again.
        ClipApi.GetClipBoard = False
        If Not Data Is Nothing Then
            Clipboard.SetDataObject(Data, True)
        ElseIf ClipS = ClipBoardContent.ClipStyle.Image Then
            Clipboard.SetImage(Image0)
        Else
            Clipboard.SetText(Text)
        End If
        If CommonUse.DbMode = 1 AndAlso ClipS = ClipBoardContent.ClipStyle.AutoCADData Then
            Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.SendStringToExecute("_PASTECLIP ", True, False, True)
        End If
    End Sub
End Class
