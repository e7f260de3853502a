' A PictureBox that keeps a committed picture and a separate stroke layer, with a short undo
' history. Drawing calls paint opaque colour onto the stroke layer and store the colour's alpha as
' one opacity for the whole layer. OnPaint shows the layer over the picture at that opacity.
' Reflect merges the layer into the picture, clears the layer and records the result, and Undo and
' Redo then swap recorded copies back in. Saving writes only the committed picture, and the canvas
' bitmaps grow with the control but never shrink.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D

Public Class PaintBox
    Inherits PictureBox

    ''' <summary>
    ''' The most history entries kept; when the list is full, the oldest is dropped before a new one
    ''' is added.
    ''' </summary>
    Private Const StockCount As Integer = 5

    ' メイン画像
    Private _baseBmp As Bitmap

    ' トップレイヤー
    Private _topImage As Bitmap
    ''' <summary>
    ''' A fully transparent bitmap of canvas size, cloned whenever the stroke layer has to be reset.
    ''' </summary>
    Private _transparentImage As Bitmap
    '透過度
    Private _transparent As Single = 100
    ''' <summary>
    ''' Picture copies, oldest first; the list owns each entry and only clones of it are handed to
    ''' _baseBmp.
    ''' </summary>
    Private stockImage As New List(Of Bitmap)
    ''' <summary>
    ''' Index in stockImage of the entry that matches the current picture; Undo and Redo move it,
    ''' and SetStock puts it on the newest entry.
    ''' </summary>
    Private _drawNo As Integer = 0
    ''' <summary>
    ''' The largest width and height the canvas has reached; bitmaps are sized to these, not to the
    ''' current control size.
    ''' </summary>
    Private maxW As Integer
    Private maxH As Integer

    ''' <summary>
    ''' Bitmaps take the control's size at construction; the picture starts filled with BackColor
    ''' and the stroke layer fully transparent.
    ''' </summary>
    Public Sub New()
        _topImage = New Bitmap(Me.Width, Me.Height)
        _baseBmp = New Bitmap(Me.Width, Me.Height)
        ClearBackImage(_baseBmp, Me.BackColor)
        _transparentImage = New Bitmap(Me.Width, Me.Height)
        MakeTransparentImage(_transparentImage)
        maxH = Me.Height
        maxW = Me.Width

    End Sub

    Public Sub Reflect()
        ' The picture as it was before the first merge becomes the first entry, so the first
        ' stroke can be undone too.
        If stockImage.Count = 0 Then SetStock(_baseBmp)
        Dim g As Graphics = Graphics.FromImage(_baseBmp)
        Dim copyImage As Bitmap = DirectCast(_topImage.Clone(), Bitmap)
        ' Matrix33 scales each pixel's alpha while the other diagonal entries keep the colour;
        ' with alpha 128, every opaque stroke pixel merges at about half coverage, so overlapping
        ' parts of one stroke do not darken each other.
        Dim cm As New ColorMatrix()

        cm.Matrix00 = 1.0F
        cm.Matrix11 = 1.0F
        cm.Matrix22 = 1.0F
        cm.Matrix33 = _transparent
        cm.Matrix44 = 1.0F

        Dim ia As New ImageAttributes()
        ia.SetColorMatrix(cm)

        ' SourceOver blends the layer onto the picture, so transparent layer pixels leave the
        ' picture unchanged.
        g.CompositingMode = CompositingMode.SourceOver

        g.DrawImage(copyImage, New Rectangle(0, 0, copyImage.Width, copyImage.Height), _
            0, 0, copyImage.Width, copyImage.Height, GraphicsUnit.Pixel, ia)
        g.Dispose()
        copyImage.Dispose()
        ia.Dispose()

        ' The stroke layer becomes a fresh transparent copy, ready for the next stroke.
        _topImage.Dispose()
        _topImage = DirectCast(_transparentImage.Clone(), Bitmap)

        ' Recording after the merge makes the newest entry equal the picture now shown; the first
        ' Reflect leaves two entries with _drawNo at 1.
        SetStock(_baseBmp)

    End Sub

    Public Sub Undo()
        ' At index 0 there is no older entry to return to.
        If _drawNo <= 0 Then : Return : End If

        _drawNo -= 1
        _baseBmp.Dispose()
        ' A clone is used so that disposing _baseBmp later never disposes the stored entry.
        _baseBmp = DirectCast(stockImage.Item(_drawNo).Clone, Bitmap)
        Me.Refresh()
    End Sub

    Public Sub Redo()
        ' Stops at the newest entry; SetStock discards entries past the current one, so after
        ' Reflect nothing lies beyond it.
        If _drawNo >= stockImage.Count - 1 Then : Return : End If

        _drawNo += 1
        _baseBmp.Dispose()
        _baseBmp = DirectCast(stockImage.Item(_drawNo).Clone, Bitmap)
        Me.Refresh()
    End Sub

    Public Sub DrawLine(ByVal p As Pen, ByVal pt1 As Point, ByVal pt2 As Point)
        ' 色、不透明度
        Dim tmpCol As Color = Color.FromArgb(255, p.Color.R, p.Color.G, p.Color.B)

        Dim g As Graphics
        ' The pen is cloned so the caller's pen keeps its colour; the line is drawn with the same
        ' colour at full alpha.
        Dim drawPen As Pen = DirectCast(p.Clone, Pen)
        drawPen.Color = tmpCol

        ' The pen's alpha becomes the opacity of the whole stroke layer, including earlier
        ' unmerged strokes, so the latest call's alpha decides how all of it looks.
        Transparent = p.Color.A
        g = Graphics.FromImage(_topImage)

        g.DrawLine(drawPen, pt1, pt2)
        g.Dispose()
        drawPen.Dispose()

        Me.Refresh()

    End Sub

    Public Sub DrawLine(ByVal p As Pen, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)
        DrawLine(p, New Point(x1, y1), New Point(x2, y2))
    End Sub

    Public Sub DrawLineByEllipse(ByVal color As Color, ByVal point1 As Point, ByVal point2 As Point, _
                                 ByVal width As Integer, ByVal height As Integer, _
                                 Optional ByVal smooth As Drawing2D.SmoothingMode = SmoothingMode.AntiAlias)
        ' The same opacity rule as DrawLine applies: the alpha goes to the layer, and the ellipses
        ' are filled opaque.
        Transparent = color.A
        Dim b As New SolidBrush(Color.FromArgb(255, color.R, color.G, color.B))

        ' The rectangle is centred on the origin, then moved so the first ellipse is centred on
        ' point1.
        Dim ellipseRect As RectangleF = New RectangleF(-width / 2.0F, -height / 2.0F, width, height)

        ellipseRect.Offset(point1)
        Dim xLen As Single = point2.X - point1.X
        Dim yLen As Single = point2.Y - point1.Y
        ' The step count is the longer axis distance, so the centre moves at most one pixel per
        ' step along it. For (0,0) to (10,4) it is 10, which gives 11 ellipses with steps of (1,
        ' 0.4), the last centred on (10,4).
        Dim loopCount As Single = IIf((Math.Abs(xLen) > Math.Abs(yLen)), Math.Abs(xLen), Math.Abs(yLen))
        Dim gra As System.Drawing.Graphics = Graphics.FromImage(_topImage)
        gra.SmoothingMode = smooth
        For i As Integer = 0 To CInt(loopCount)
            gra.FillEllipse(b, ellipseRect)
            ' Equal points give zero steps, so one ellipse is drawn and the division is skipped.
            If loopCount <> 0 Then
                ellipseRect.Offset(xLen / loopCount, yLen / loopCount)
            End If
        Next
        gra.Dispose()
        b.Dispose()

        Me.Refresh()
    End Sub

    Public Sub DrawLineByEllipse(ByVal color As Color, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, _
                                 ByVal width As Integer, ByVal height As Integer, _
                                 Optional ByVal smooth As Drawing2D.SmoothingMode = SmoothingMode.AntiAlias)
        DrawLineByEllipse(color, New Point(x1, y1), New Point(x2, y2), width, height, smooth)
    End Sub

    ''' <summary>
    ''' These overloads write only the committed picture; strokes not yet merged by Reflect are left
    ''' out.
    ''' </summary>
    Public Overloads Sub Save(ByVal fileName As String)
        _baseBmp.Save(fileName)
    End Sub

    Public Overloads Sub Save(ByVal filename As String, ByVal format As _
    System.Drawing.Imaging.ImageFormat)
        _baseBmp.Save(filename, format)
    End Sub

    Public Overloads Sub Save(ByVal filename As String, ByVal encoder As _
    System.Drawing.Imaging.ImageCodecInfo, _
    ByVal encoderParams As System.Drawing.Imaging.EncoderParameters)
        _baseBmp.Save(filename, encoder, encoderParams)
    End Sub

    Public Overloads Sub Save(ByVal stream As System.IO.Stream, ByVal format As _
    System.Drawing.Imaging.ImageFormat)
        _baseBmp.Save(stream, format)
    End Sub

    Public Overloads Sub Save(ByVal stream As System.IO.Stream, _
    ByVal encoder As System.Drawing.Imaging.ImageCodecInfo, _
    ByVal encoderParams As System.Drawing.Imaging.EncoderParameters)
        _baseBmp.Save(stream, encoder, encoderParams)
    End Sub

    ''' <summary>
    ''' History restarts with the loaded image alone. The picture is copied from the file's image,
    ''' which is then disposed, so the file is not kept locked.
    ''' </summary>
    Public Sub Load(ByVal fileName As String)
        Dim loaded As Image = Bitmap.FromFile(fileName)
        _baseBmp.Dispose()
        ' The picture takes the loaded image's size rather than the canvas size.
        _baseBmp = New Bitmap(loaded)
        loaded.Dispose()
        stockImage.Clear()
        _drawNo = 0
        SetStock(_baseBmp)
    End Sub

    ''' <summary>
    ''' Converts between 0–255 alpha and the 0–1 scale: setting 128 stores about 0.502, and reading
    ''' gives CInt(0.502 * 255) = 128.
    ''' </summary>
    Private Property Transparent() As Integer
        Get
            Return CInt(_transparent * 255F)
        End Get
        Set(ByVal value As Integer)
            _transparent = value / 255F
        End Set
    End Property

    Private Sub SetStock(ByVal bmp As Bitmap)
        ' After Undo the current entry is not the newest, so everything after it is discarded. For
        ' example, 5 entries at index 2 keep 3, and the add then makes 4 with _drawNo at 3.
        If _drawNo < stockImage.Count - 1 Then
            stockImage.RemoveRange(_drawNo + 1, stockImage.Count - (_drawNo + 1))
        End If
        ' Once five entries exist, each new one pushes out the oldest, so Undo can go back at most
        ' four steps.
        If stockImage.Count >= StockCount Then : stockImage.RemoveAt(0) : End If

        ' A clone is stored so the entry stays independent of _baseBmp, which is disposed and
        ' replaced elsewhere.
        stockImage.Add(DirectCast(bmp.Clone(), Bitmap))
        _drawNo = stockImage.Count - 1
    End Sub

    Protected Overrides Sub OnBackColorChanged(ByVal e As System.EventArgs)
        MyBase.OnBackColorChanged(e)
        ' The whole picture is overwritten with the new colour, erasing what was drawn; history
        ' entries keep their own copies.
        ClearBackImage(_baseBmp, BackColor)

    End Sub

    Protected Overrides Sub OnPaint(ByVal pe As PaintEventArgs)
        ' The picture is filled with BackColor, so drawing it over the background gives the same
        ' picture for any opaque BackColor before the top layer is blended over it.
        pe.Graphics.DrawImage(_baseBmp, 0, 0)
        Dim copyImage As Bitmap = DirectCast(_topImage.Clone(), Bitmap)
        ' This is the same alpha scaling as Reflect, so what is shown matches what a merge will
        ' produce.
        Dim cm As New ColorMatrix()

        cm.Matrix00 = 1.0F
        cm.Matrix11 = 1.0F
        cm.Matrix22 = 1.0F
        cm.Matrix33 = _transparent
        cm.Matrix44 = 1.0F

        Dim ia As New ImageAttributes()
        ia.SetColorMatrix(cm)

        pe.Graphics.CompositingMode = CompositingMode.SourceOver

        pe.Graphics.DrawImage(copyImage, New Rectangle(0, 0, copyImage.Width, copyImage.Height), _
            0, 0, copyImage.Width, copyImage.Height, GraphicsUnit.Pixel, ia)
        copyImage.Dispose()
        ia.Dispose()

    End Sub

    Private Sub PaintBox_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' If the control fits within the largest size so far, the bitmaps are kept, so shrinking
        ' and growing again loses nothing outside the visible area.
        If maxH >= Me.Height And maxW >= Me.Width Then : Exit Sub : End If
        Dim tmpIMG As Bitmap
        Dim g As Graphics

        ' Each dimension grows separately: with a 100x50 maximum, an 80x70 control gives 100x70
        ' bitmaps.
        If maxH <= Me.Height Then : maxH = Me.Height : End If
        If maxW <= Me.Width Then : maxW = Me.Width : End If
        tmpIMG = DirectCast(_baseBmp.Clone(), Bitmap)
        _transparentImage = New Bitmap(maxW, maxH)
        MakeTransparentImage(_transparentImage)
        ' The stroke layer is recreated empty, so unmerged strokes are dropped when the canvas
        ' grows.
        _topImage = DirectCast(_transparentImage.Clone(), Bitmap)
        _baseBmp.Dispose()
        _baseBmp = New Bitmap(maxW, maxH)
        ClearBackImage(_baseBmp, Me.BackColor)
        g = Graphics.FromImage(_baseBmp)
        ' The old picture is copied to the top-left, and the added strip stays BackColor.
        g.DrawImage(tmpIMG, 0, 0)
        g.Dispose()
        tmpIMG.Dispose()

        ' History copies are widened too, with the new area in BackColor, so Undo and Redo swap in
        ' bitmaps of the current canvas size.
        For n As Integer = 0 To stockImage.Count - 1

            tmpIMG = stockImage(n)
            stockImage(n) = New Bitmap(maxW, maxH)
            ClearBackImage(stockImage(n), Me.BackColor)
            g = Graphics.FromImage(stockImage(n))
            g.DrawImage(tmpIMG, 0, 0)
            g.Dispose()
            tmpIMG.Dispose()
        Next

        Me.Refresh()
    End Sub

    Private Sub MakeTransparentImage(ByRef bmp As Bitmap)
        Dim g As Graphics
        Dim col As Color = Color.FromArgb(0, 255, 255, 255)
        Dim solid As New SolidBrush(col)

        g = Graphics.FromImage(bmp)
        ' SourceCopy writes the zero-alpha colour directly, whereas blending with alpha 0 would
        ' leave the pixels unchanged.
        g.CompositingMode = CompositingMode.SourceCopy

        g.FillRectangle(solid, 0, 0, bmp.Width, bmp.Height)
        solid.Dispose()
        g.Dispose()
    End Sub

    Public Sub ClearBackImage(ByRef bmp As Bitmap, ByVal col As Color)
        Dim g As Graphics
        Dim solid As New SolidBrush(col)


        g = Graphics.FromImage(bmp)
        ' SourceCopy replaces pixels, so a partly transparent colour is stored as is instead of
        ' being blended over the old picture.
        g.CompositingMode = CompositingMode.SourceCopy

        g.FillRectangle(solid, 0, 0, bmp.Width, bmp.Height)
        solid.Dispose()
        g.Dispose()
    End Sub
End Class
