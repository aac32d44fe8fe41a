''' <summary>
''' A panel that paints a tiled bitmap strip across its top 20 pixels inside a grey one-pixel
''' border, then draws its stored caption in black, vertically centred.
''' </summary>
Public Class TitleLabel : Inherits Panel
    Dim MyText1 As String
    Public Property MyText() As String
        Get
            Return MyText1
        End Get
        Set(ByVal value As String)
            MyText1 = value
            ' Refresh repaints immediately, so the new caption appears at once.
            Refresh()
        End Set
    End Property

    Protected Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaintBackground(pevent)
        Dim g As Graphics = pevent.Graphics
        ' TileFlipX mirrors alternate tiles horizontally, and the Using block disposes the bitmap,
        ' brush and pen after each paint.
        Using Bk As Bitmap = My.Resources.bk, BkBrush As New TextureBrush(Bk, Drawing2D.WrapMode.TileFlipX), BorderPen As New Pen(Color.FromArgb(139, 139, 139))
            g.FillRectangle(BkBrush, 1, 1, Me.Width - 2, 20)
            ' DrawRectangle spans one pixel more than the given size, so Width-1 and Height-1 keep
            ' the right and bottom edges visible.
            g.DrawRectangle(BorderPen, 0, 0, Me.Width - 1, Me.Height - 1)
        End Using
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Dim g As Graphics = e.Graphics
        Dim hh As Double = g.MeasureString(MyText1, Me.Font).Height
        ' CLng rounds before the integer division: a height of 30 and a text height of 14.6 give
        ' (30-15)\2 = 7.
        g.DrawString(MyText1, Me.Font, Brushes.Black, 3, (CLng(Me.Height - hh)) \ 2)
    End Sub

End Class
