' Provides a two-layer drawing surface and a recorder of pen strokes. LayerPaintBox draws each
' stroke fully opaque onto a transparent top bitmap and keeps the pen's alpha aside, so OnPaint
' can show the top layer over the base picture at one shared opacity. Reflect then merges the top
' layer into the base picture and pushes a copy onto a short undo/redo history, and Save writes
' only the base picture. PointsMemory keeps a list of point sequences, each with its own pen color
' and width, plus a current index that Add writes to and LineStart truncates after. PointsMemory
' is written and read with BinaryFormatter, reading through a binder that accepts only the types a
' saved PointsMemory is made of.
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D

''' <summary>
''' Drawing happens on two bitmaps of equal size: strokes go to the top layer and only become part
''' of the base picture, the history and what Save writes when Reflect is called. Both bitmaps grow
''' with the control but never shrink.
''' </summary>
Public Class LayerPaintBox
    Inherits PictureBox



    '下絵の保存数
    Private Const StockCount As Integer = 5
    ''' <summary>
    ''' Committed picture, filled with BackColor under its content; Save writes it, and Undo and
    ''' Redo replace it with history copies.
    ''' </summary>
    Private _baseBmp As Bitmap


    ''' <summary>
    ''' Pending stroke layer on a fully transparent background; its pixels are drawn at alpha 255,
    ''' and their shared opacity comes from _transparent.
    ''' </summary>
    Private _topImage As Bitmap
    ''' <summary>
    ''' Blank template of the current size; Reflect and SizeChanged clone it to get a fresh top
    ''' layer.
    ''' </summary>
    Private _transparentImage As Bitmap
    ''' <summary>
    ''' Alpha factor applied to the whole top layer, set through Transparent as pen alpha / 255, so
    ''' alpha 128 gives about 0.502.
    ''' </summary>
    Private _transparent As Single = 100


    ''' <summary>
    ''' Base picture copies, oldest first, at most StockCount of them; only clones of the entries
    ''' are handed to the base picture.
    ''' </summary>
    Private stockImage As New List(Of Bitmap)
    ''' <summary>
    ''' Index in stockImage of the entry the base picture currently matches; entries after it are
    ''' Redo targets.
    ''' </summary>
    Private _drawNo As Integer = 0

    ''' <summary>
    ''' Largest width and height seen so far; the bitmaps keep this size, so shrinking the control
    ''' does not crop the picture.
    ''' </summary>
    Private maxW, maxH As Integer

    ''' <summary>
    ''' The bitmaps take the size the control has at construction; SizeChanged enlarges them later.
    ''' </summary>
    Sub New()

        _topImage = New Bitmap(Me.Width, Me.Height)
        _baseBmp = New Bitmap(Me.Width, Me.Height)
        ' The base layer starts as plain BackColor, so OnPaint covers the whole control surface
        ' with it.
        ClearBackImage(_baseBmp, Me.BackColor)

        _transparentImage = New Bitmap(Me.Width, Me.Height)
        MakeTransparentImage(_transparentImage)
        maxH = Me.Height
        maxW = Me.Width
    End Sub


    ''' <summary>
    ''' 上位の図形を下の図形と合成する
    ''' </summary>
    Sub Reflect()

        ' The picture as it was before the first merge becomes the first entry, so the first
        ' stroke can be undone too.
        If stockImage.Count = 0 Then SetStock(_baseBmp)

        '下絵に上絵を書き込む
        Dim g As Graphics = Graphics.FromImage(_baseBmp)
        Dim u As Bitmap = CType(Me._topImage.Clone, System.Drawing.Bitmap)
        Dim ca As ColorMatrix = New ColorMatrix
        ca.Matrix00 = 1
        ca.Matrix11 = 1
        ca.Matrix22 = 1
        ' Matrix33 multiplies each pixel's alpha by _transparent while the other diagonal entries
        ' keep colors unchanged; a stroke pixel at alpha 255 from a pen of alpha 128 merges at
        ' about 128.
        ca.Matrix33 = _transparent
        ca.Matrix44 = 1
        Dim ia As ImageAttributes = New ImageAttributes
        ia.SetColorMatrix(ca)

        ' SourceOver blends the stroke onto the base picture, so transparent parts of the top
        ' layer leave the base pixels unchanged.
        g.CompositingMode = CompositingMode.SourceOver
        g.DrawImage(u, New Rectangle(0, 0, u.Width, u.Height), 0, 0, u.Width, u.Height, GraphicsUnit.Pixel, ia)

        g.Dispose()
        u.Dispose()
        ia.Dispose()

        ' The merged layer is released and replaced by a blank clone, so the next stroke starts
        ' empty and the merged stroke is not drawn twice by OnPaint.
        Me._topImage.Dispose()
        Me._topImage = CType(Me._transparentImage.Clone, System.Drawing.Bitmap)
        ' The merged result becomes the newest history entry; SetStock drops any Redo entries
        ' first.
        SetStock(_baseBmp)
    End Sub
   
    ''' <summary>
    ''' Steps back one history entry; at the first entry nothing changes. The top layer is left as
    ''' it is, so unmerged lines still show over the restored picture.
    ''' </summary>
    Sub Undo()
        If _drawNo <= 0 Then Return
        _drawNo -= 1
        _baseBmp.Dispose()
        ' A clone is used so later merges into the base picture do not alter the stored entry.
        _baseBmp = CType(stockImage(_drawNo).Clone, System.Drawing.Bitmap)
        Me.Refresh()
    End Sub
    Sub Redo()
        ' Redo has something to do only after Undo with no Reflect or Load in between, since both
        ' leave _drawNo on the last entry.
        If _drawNo >= stockImage.Count - 1 Then Return
        _drawNo += 1
        _baseBmp.Dispose()
        _baseBmp = CType(stockImage(_drawNo).Clone, System.Drawing.Bitmap)
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' 半透明のペンの不透明度をクリアする
    ''' </summary>
    ''' <param name="p">指定するペン</param>
    ''' <param name="pt1">開始点</param>
    ''' <param name="pt2">終了点</param>
    Sub DrawLine(ByVal p As Pen, ByVal pt1 As Point, ByVal pt2 As Point)

        ' The stroke is drawn fully opaque and its alpha goes to Transparent instead, so where
        ' lines of one stroke overlap the opacity does not build up; a pen of alpha 100 gives
        ' pixels of alpha 255 shown at 100/255.
        Dim c As Color = Color.FromArgb(255, p.Color.R, p.Color.G, p.Color.B)
        ' The caller's pen is cloned, so its own color is left as given.
        Dim drawPen As Pen = CType(p.Clone(), Pen)
        drawPen.Color = c
        ' This factor covers the whole top layer, so it also changes how earlier unmerged lines on
        ' it are shown.
        Transparent = p.Color.A

        '上絵に書き込む
        Dim g As Graphics = Graphics.FromImage(_topImage)
        g.DrawLine(drawPen, pt1, pt2)
        g.Dispose()

        drawPen.Dispose()

        Me.Refresh()
    End Sub

    ''' <summary>
    ''' 半透明のペンの不透明度をクリアする 
    ''' </summary>
    ''' <param name="p">指定するペン</param>
    ''' <param name="x1">開始点</param>
    ''' <param name="y1">開始点</param>
    ''' <param name="x2">終了点</param>
    ''' <param name="y2">終了点</param>
    Sub DrawLine(ByVal p As Pen, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)
        DrawLine(p, New Point(x1, y1), New Point(x2, y2))

    End Sub

    ''' <summary>
    ''' 楕円塗のラインを表示する
    ''' </summary>
    ''' <param name="color">設定する色</param>
    ''' <param name="point1">始点</param>
    ''' <param name="point2">終点</param>
    ''' <param name="width">楕円の幅</param>
    ''' <param name="height">楕円の高さ</param>
    ''' <param name="smooth">スムージングの設定</param>
    Sub DrawLineByEllipse(ByVal color As Color, ByVal point1 As Point, ByVal point2 As Point, ByVal width As Integer, _
                     ByVal height As Integer, Optional ByVal smooth As SmoothingMode = SmoothingMode.AntiAlias)

        ' As in DrawLine, the color's alpha becomes the layer-wide factor and the ellipses are
        ' filled opaque.
        Me.Transparent = color.A

        Dim brush As New SolidBrush(Color.FromArgb(255, color.R, color.G, color.B))


        Dim x, y, a As Single
        '四角を書く
        Dim rect As New RectangleF(-width / 2, -height / 2, width, height)
        ' The rectangle is centered on point1: its corner starts at minus half the size, so width
        ' 6 and height 4 give (-3, -2) before the offset.
        rect.Offset(point1)   'X,Yだけずらす
        x = point2.X - point1.X
        y = point2.Y - point1.Y
        ' a is the larger of |dx| and |dy|, so each step moves at most one pixel along the longer
        ' axis and the stamps leave no gaps.
        a = IIf(Math.Abs(x) > Math.Abs(y), Math.Abs(x), Math.Abs(y))
        Dim g As Graphics = Graphics.FromImage(_topImage)
        ' The smoothing mode is set only on this Graphics, created here for the top layer.
        g.SmoothingMode = smooth
        ' The loop stamps a + 1 ellipses; for point1 (0,0) and point2 (4,2), a = 4 and steps of
        ' (1, 0.5) put centers at (0,0), (1,0.5), (2,1), (3,1.5) and (4,2). With equal points a =
        ' 0 and one ellipse lands on point1.
        For i As Integer = 0 To CInt(a)
            g.FillEllipse(brush, rect)
            ' Guards the division by a; with a = 0 there is only one stamp, so no offset is
            ' needed.
            If Not a = 0 Then
                rect.Offset(x / a, y / a)   'X,Yだけずらす
            End If
        Next
        g.Dispose()
        brush.Dispose()

        Me.Refresh()


    End Sub

    ''' <summary>
    ''' 楕円塗のラインを表示する
    ''' </summary>
    ''' <param name="color">設定する色</param>
    ''' <param name="x1">開始点</param>
    ''' <param name="y1">開始点</param>
    ''' <param name="x2">終了点</param>
    ''' <param name="y2">終了点</param>
    ''' <param name="width">楕円の幅</param>
    ''' <param name="height">楕円の高さ</param>
    ''' <param name="smooth">スムージングの設定</param>
    Sub DrawLineByEllipse(ByVal color As Color, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, _
                     ByVal width As Integer, ByVal height As Integer, Optional ByVal smooth As SmoothingMode = SmoothingMode.AntiAlias)
        DrawLineByEllipse(color, New Point(x1, y1), New Point(x2, y2), width, height, smooth)
    End Sub


    ''' <summary>
    ''' イメージを保存する
    ''' </summary>
    ''' <param name="fileName">ファイルパス</param>
    Sub Save(ByVal fileName As String)
        ' Only the base picture is written; strokes still on the top layer are left out until
        ' Reflect merges them.
        _baseBmp.Save(fileName)
    End Sub

    ''' <summary>
    ''' イメージを形式を指定して保存する
    ''' </summary>
    ''' <param name="filename">ファイルパス</param>
    ''' <param name="format">イメージ形式</param>
    Sub Save(ByVal filename As String, ByVal format As ImageFormat)
        Me._baseBmp.Save(filename, format)
    End Sub

    ''' <summary>
    ''' The remaining overloads pass the same base picture to the matching Bitmap.Save overload.
    ''' </summary>
    Sub Save(ByVal filename As String, ByVal encoder As ImageCodecInfo, ByVal encoderParams As EncoderParameters)
        Me._baseBmp.Save(filename, encoder, encoderParams)
    End Sub
    Sub Save(ByVal stream As System.IO.Stream, ByVal format As ImageFormat)
        Me._baseBmp.Save(stream, format)
    End Sub
    Sub Save(ByVal stream As System.IO.Stream, ByVal encoder As ImageCodecInfo, ByVal encoderParams As EncoderParameters)
        Me._baseBmp.Save(stream, encoder, encoderParams)
    End Sub
    ''' <summary>
    ''' ファイルから読み込む
    ''' </summary>
    ''' <param name="fileName">ファイルパス</param>
    Public Sub Load(ByVal fileName As String)
        ' Loading resets the history, so the loaded picture is its only entry and Undo has nothing
        ' before it. The picture is a copy, so the file's image can be disposed and the file is not
        ' kept locked.
        Dim loaded As Image = System.Drawing.Image.FromFile(fileName)
        _baseBmp.Dispose()
        ' The new base picture has the file's pixel size, which can differ from the top layer and
        ' from maxW and maxH.
        _baseBmp = New Bitmap(loaded)
        loaded.Dispose()
        stockImage.Clear()
        _drawNo = 0
        SetStock(_baseBmp)
    End Sub


    ''' <summary>
    ''' Converts between a 0–255 alpha and the 0–1 factor in _transparent; the getter multiplies
    ''' back, so 0.5 gives 127.5, which CInt rounds to 128.
    ''' </summary>
    Private Property Transparent() As Integer
        Get
            Return CInt(_transparent * 255)
        End Get
        Set(ByVal Value As Integer)
            _transparent = CSng(Value) / 255
        End Set
    End Property

    ''' <summary>
    ''' Adds a copy of bmp as the newest entry. Entries after _drawNo are removed first, then the
    ''' oldest is dropped if StockCount are held. With five entries and _drawNo = 2, entries 3 and 4
    ''' go, nothing is dropped, and the copy becomes entry 3 with _drawNo = 3.
    ''' </summary>
    Private Sub SetStock(ByVal bmp As Bitmap)

        If _drawNo < stockImage.Count - 1 Then
            stockImage.RemoveRange(_drawNo + 1, stockImage.Count - _drawNo - 1)
        End If

        ' With five entries and _drawNo = 4, entry 0 is dropped, the rest shift down, and the copy
        ' lands at index 4, so _drawNo stays 4.
        If stockImage.Count >= StockCount Then
            stockImage.RemoveAt(0)
        End If
        stockImage.Add(CType(bmp.Clone, System.Drawing.Bitmap))
        _drawNo = stockImage.Count - 1

    End Sub


    ''' <summary>
    ''' 色が変更されたとき、全体の背景となる画像を作り直す
    ''' </summary>
    Protected Overrides Sub OnBackColorChanged(ByVal e As System.EventArgs)
        MyBase.OnBackColorChanged(e)
        ' The whole base picture, drawn content included, is refilled with the new color; history
        ' entries are not changed.
        ClearBackImage(_baseBmp, Me.BackColor)
    End Sub


    ''' <summary>
    ''' 図形を塗り合成する
    ''' </summary>
    ''' <param name="pe">塗りのためのオブジェクト</param>
    Protected Overrides Sub OnPaint(ByVal pe As PaintEventArgs)


        ' The base picture is filled with BackColor, so drawing it over the control surface gives
        ' the same picture for any opaque BackColor.
        pe.Graphics.DrawImage(_baseBmp, 0, 0)


        ' The top layer is drawn with the same alpha-scaling matrix as Reflect, so what shows
        ' while drawing matches what the merge produces.
        Dim u As Bitmap = CType(_topImage.Clone, System.Drawing.Bitmap)
        Dim ca As ColorMatrix = New ColorMatrix
        ca.Matrix00 = 1
        ca.Matrix11 = 1
        ca.Matrix22 = 1
        ca.Matrix33 = _transparent
        ca.Matrix44 = 1
        Dim ia As ImageAttributes = New ImageAttributes
        ia.SetColorMatrix(ca)

        ' SourceOver lets the base picture show through transparent and translucent top pixels.
        pe.Graphics.CompositingMode = CompositingMode.SourceOver
        pe.Graphics.DrawImage( _
         u, _
         New Rectangle(0, 0, u.Width, u.Height), _
         0, 0, _
         u.Width, u.Height, _
         GraphicsUnit.Pixel, _
         ia _
        )
        u.Dispose()
        ia.Dispose()

    End Sub

    ''' <summary>
    ''' Picをリサイズする。
    ''' </summary>
    Private Sub LayerPaintBox_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Nothing is rebuilt unless the new size exceeds the stored maximum in at least one
        ' dimension; shrinking, or growing within the maximum, keeps the bitmaps.
        If maxH >= Me.Height And maxW >= Me.Width Then Return

        ' Each maximum only grows: resizing to 250x400 with maxima 300x200 gives bitmaps of
        ' 300x400.
        If maxH <= Me.Height Then maxH = Me.Height
        If maxW <= Me.Width Then maxW = Me.Width


        ' The old base picture is copied before it is disposed, then drawn back at the top-left of
        ' the larger bitmap.
        Dim tmp As Bitmap = DirectCast(_baseBmp.Clone, System.Drawing.Bitmap)

        '透け透け
        _transparentImage = New Bitmap(maxW, maxH)
        MakeTransparentImage(_transparentImage)
        '上写像
        _topImage = CType(_transparentImage.Clone, System.Drawing.Bitmap)
        '下写像を書き込み
        _baseBmp.Dispose()
        _baseBmp = New Bitmap(maxW, maxH)
        ' The area beyond the old picture gets BackColor, like the rest of the base layer.
        ClearBackImage(_baseBmp, Me.BackColor)
        Dim g As Graphics = Graphics.FromImage(_baseBmp)
        g.DrawImage(tmp, 0, 0)
        g.Dispose()
        tmp.Dispose()


        ' History copies are widened the same way, with the new area in BackColor.
        For n As Integer = 0 To stockImage.Count - 1
            ' Each entry is replaced in place, and the old bitmap is disposed after copying, so
            ' every history entry matches the base picture's size.
            Dim v As Bitmap = stockImage(n)
            stockImage(n) = New Bitmap(maxW, maxH)
            ClearBackImage(stockImage(n), Me.BackColor)
            Dim h As Graphics = Graphics.FromImage(stockImage(n))
            h.DrawImage(v, 0, 0)
            h.Dispose()
            v.Dispose()
        Next
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' 指定サイズの透過画像を作成する
    ''' </summary>
    ''' <param name="bmp">作成する位置</param>
    Private Sub MakeTransparentImage(ByRef bmp As Bitmap)

        ' SourceCopy matters here: under blending, a fill at alpha 0 would leave the pixels
        ' unchanged instead of making them transparent.
        Dim col As Color = Color.FromArgb(0, 255, 255, 255)
        Dim br As SolidBrush = New SolidBrush(col)
        Dim g As Graphics = Graphics.FromImage(bmp)
        g.CompositingMode = CompositingMode.SourceCopy
        g.FillRectangle(br, New Rectangle(0, 0, bmp.Width, bmp.Height))
        br.Dispose()
        g.Dispose()
    End Sub

    ''' <summary>
    ''' 指定サイズ・色の背景を作成する
    ''' </summary>
    ''' <param name="bmp">作成する位置</param>
    ''' <param name="col">作成する色</param>
    Public Sub ClearBackImage(ByRef bmp As Bitmap, ByVal col As Color)
        ' SourceCopy writes the color as it is, so a translucent BackColor replaces the old pixels
        ' instead of blending with them.
        Dim br As SolidBrush = New SolidBrush(col)
        Dim g As Graphics = Graphics.FromImage(bmp)
        g.CompositingMode = CompositingMode.SourceCopy
        g.FillRectangle(br, New Rectangle(0, 0, bmp.Width, bmp.Height))
        br.Dispose()
        g.Dispose()
    End Sub

End Class


''' <summary>
''' ラインの起点・終点を順次記録・再生するようにして、キーイベントによる操作性の高い
''' ライン描画機能を与えるクラス
''' </summary>
<Serializable()> _
Public Class PointsMemory

    ''' <summary>
    ''' 一行を構成する座標データ
    ''' </summary>
    <Serializable()> _
    Private Class LineSegment
        ''' <summary>
        ''' Points of one line in the order added; drawing needs at least two.
        ''' </summary>
        Private _points As List(Of Point)

        ''' <summary>
        ''' The pen is kept as color and integer width instead of a Pen object so the segment can be
        ''' serialized; CInt rounds the width, so 2.5 becomes 2.
        ''' </summary>
        Private _color As Color
        Private _width As Integer
        ''' <summary>
        ''' Gives a black pen of width 1, the width a Pen built from a color alone has.
        ''' </summary>
        Public Sub New()
            Me.Pen = New Pen(Color.Black)
            _points = New List(Of Point)
        End Sub

        Public Sub New(ByVal color As Color)
            Me.Pen = New Pen(color)
            _points = New List(Of Point)
        End Sub
        Public Property Pen() As Pen
            Get
                ' Every read creates a new Pen, which the caller disposes.
                Return New Pen(_color, _width)
            End Get
            Set(ByVal value As Pen)
                ' Only color and width are copied; other pen settings such as dash style or caps
                ' are not kept.
                _color = value.Color
                _width = CInt(value.Width)
            End Set
        End Property

 
        Public Sub Add(ByVal p As Point)
            _points.Add(New Point(p.X, p.Y))
        End Sub
        Public Sub Clear()
            _points.Clear()
        End Sub
        ''' <summary>
        ''' Draws one joined polyline through all points; segments with fewer than two points are
        ''' skipped.
        ''' </summary>
        Public Sub DrawLines(ByRef g As Graphics)
            If _points.Count <= 1 Then Return
            Using p As Pen = Pen
                g.DrawLines(p, _points.ToArray)
            End Using

        End Sub


        ''' <summary>
        ''' Rotation about center comes from translate, rotate, translate back; each call prepends
        ''' to the current transform, so the same three calls with -angle afterwards restore g's
        ''' transform. The segment is drawn by DrawLine, one line per point pair.
        ''' </summary>
        Public Sub DrawLinesRotate(ByRef g As Graphics, ByVal center As PointF, ByVal angle As Single)
            If _points.Count <= 1 Then Return
            g.TranslateTransform(center.X, center.Y)
            g.RotateTransform(angle)
            g.TranslateTransform(-center.X, -center.Y)
            DrawLine(g)
            g.TranslateTransform(center.X, center.Y)
            g.RotateTransform(-angle)
            g.TranslateTransform(-center.X, -center.Y)
        End Sub

        ''' <summary>
        ''' Same rotation wrapping as DrawLinesRotate, with the pairwise drawing written inline.
        ''' </summary>
        Public Sub DrawLineRotate(ByRef g As Graphics, ByVal center As PointF, ByVal angle As Single)
            If _points.Count <= 1 Then Return
            g.TranslateTransform(center.X, center.Y)
            g.RotateTransform(angle)
            g.TranslateTransform(-center.X, -center.Y)
            Using p As Pen = Pen
                For i As Integer = 0 To _points.Count - 2
                    g.DrawLine(p, _points(i), _points(i + 1))
                Next
            End Using
            g.TranslateTransform(center.X, center.Y)
            g.RotateTransform(-angle)
            g.TranslateTransform(-center.X, -center.Y)
        End Sub

        ''' <summary>
        ''' Draws each consecutive pair as its own line, so a wide pen shows caps at every point
        ''' instead of the joins of DrawLines.
        ''' </summary>
        Public Sub DrawLine(ByRef g As Graphics)
            If _points.Count <= 1 Then Return
            Using p As Pen = Pen
                For i As Integer = 0 To _points.Count - 2
                    g.DrawLine(p, _points(i), _points(i + 1))
                Next
            End Using
        End Sub
        ''' <summary>
        ''' Draws a cardinal spline through the points with the default tension of
        ''' Graphics.DrawCurve.
        ''' </summary>
        Public Sub DrawCurve(ByRef g As Graphics)
            If _points.Count <= 1 Then Return
            Using p As Pen = Pen
                g.DrawCurve(p, _points.ToArray)
            End Using
        End Sub

        ''' <summary>
        ''' tension sets how much the spline bends between points; 0 gives straight segments.
        ''' </summary>
        Public Sub DrawCurve(ByRef g As Graphics, ByVal tension As Single)
            If _points.Count <= 1 Then Return
            Using p As Pen = Pen
                g.DrawCurve(p, _points.ToArray, tension)
            End Using
        End Sub
    End Class

    ''' <summary>
    ''' 読み込み時に想定した型だけを許可する
    ''' </summary>
    Private NotInheritable Class PointsMemoryBinder
        Inherits System.Runtime.Serialization.SerializationBinder

        ''' <summary>
        ''' Resolves the recorded type name in its assembly and throws when it cannot be resolved or
        ''' is outside the allowed set, which stops deserialization at that type.
        ''' </summary>
        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            Dim t As Type = Type.GetType(typeName & ", " & assemblyName)
            If t Is Nothing OrElse Not IsAllowed(t) Then
                Throw New System.Runtime.Serialization.SerializationException("Unexpected type: " & typeName)
            End If
            Return t
        End Function

        ''' <summary>
        ''' Arrays and List(Of T) are checked by their element type, recursively; any other generic
        ''' type is refused. Otherwise only PointsMemory, LineSegment, Point, Color, primitives and
        ''' String pass, so List(Of Point) is accepted and Dictionary(Of String, Point) is not.
        ''' </summary>
        Private Shared Function IsAllowed(ByVal t As Type) As Boolean
            If t.IsArray Then Return IsAllowed(t.GetElementType())
            If t.IsGenericType Then
                If t.GetGenericTypeDefinition() IsNot GetType(List(Of )) Then Return False
                Return IsAllowed(t.GetGenericArguments()(0))
            End If
            Return t Is GetType(PointsMemory) OrElse t Is GetType(LineSegment) OrElse _
                t Is GetType(Point) OrElse t Is GetType(Color) OrElse _
                t.IsPrimitive OrElse t Is GetType(String)
        End Function
    End Class

    ''' <summary>
    ''' The constructor and ClearAll each leave one empty segment here, so the list is not empty
    ''' after either.
    ''' </summary>
    Private AllSegments As New List(Of LineSegment)
    ''' <summary>
    ''' Index of the segment Add writes to; segments after it are still drawn by the DrawAll
    ''' methods, but LineStart removes them.
    ''' </summary>
    Private _nowNo As Integer
    ''' <summary>
    ''' Starts with one empty segment using the default black pen, so Add works before any
    ''' LineStart.
    ''' </summary>
    Sub New()
        AllSegments.Add(New LineSegment)
        _nowNo = 0
    End Sub
    ''' <summary>
    ''' Each Add appends to the current segment, which need not be the last one.
    ''' </summary>
    Public Sub Add(ByVal p As Point)
        NowSegment.Add(New Point(p.X, p.Y))
    End Sub
    Public Sub Add(ByVal x As Integer, ByVal y As Integer)
        NowSegment.Add(New Point(x, y))
    End Sub
    Public Sub Add(ByVal e As System.Windows.Forms.MouseEventArgs)
        NowSegment.Add(New Point(e.X, e.Y))
    End Sub
    ''' <summary>
    ''' Removes segments after the current one, then opens a new segment at the end and makes it
    ''' current. With segments 0–4 and NowLineNo 2, segments 3 and 4 are removed and the new one
    ''' becomes 3.
    ''' </summary>
    Public Sub LineStart(ByVal pen As Pen)
        If LastLineNo > NowLineNo Then
            AllSegments.RemoveRange(NowLineNo + 1, LastLineNo - NowLineNo)
        End If

        AllSegments.Add(New LineSegment)
        _nowNo += 1
        ' The segment keeps only this clone's color and width.
        NowSegment.Pen = CType(pen.Clone, Pen)
    End Sub

    Public Sub LineEnd()

    End Sub
    ''' <summary>
    ''' Returns to the same state as a new instance.
    ''' </summary>
    Public Sub ClearAll()
        AllSegments.Clear()
        AllSegments.Add(New LineSegment)
        _nowNo = 0
    End Sub

    Public ReadOnly Property LineCount() As Integer
        Get
            Return AllSegments.Count
        End Get
    End Property
    ''' <summary>
    ''' This is -1 only for an empty list, which LastSegment turns into Nothing.
    ''' </summary>
    Public ReadOnly Property LastLineNo() As Integer
        Get
            Return AllSegments.Count - 1
        End Get
    End Property

    ''' <summary>
    ''' Line draws each point pair as a separate line; Lines draws one joined polyline.
    ''' </summary>
    Public Enum LineType
        Line
        Lines
    End Enum

    ''' <summary>
    ''' Moving this back hides later segments from the DrawToNow methods, and the next LineStart
    ''' removes them; the setter accepts 0 to LineCount - 1 and throws ArgumentException otherwise.
    ''' </summary>
    Public Property NowLineNo() As Integer
        Get
            Return _nowNo
        End Get
        Set(ByVal no As Integer)
            If no >= AllSegments.Count Or no < 0 Then
                Throw New ArgumentException()
            End If
            _nowNo = no
        End Set
    End Property
    Private ReadOnly Property NowSegment() As LineSegment
        Get
            ' Throws ArgumentOutOfRangeException when _nowNo lies outside the list, before any
            ' indexing.
            If _nowNo > AllSegments.Count - 1 Or _nowNo < 0 Then
                Throw New ArgumentOutOfRangeException()
            End If

            Return AllSegments(_nowNo)
        End Get
    End Property

    Private ReadOnly Property LastSegment() As LineSegment
        Get
            If LastLineNo < 0 Then Return Nothing
            Return AllSegments(LastLineNo)
        End Get
    End Property

    Public Sub DrawLine(ByVal no As Integer, ByRef g As Graphics, Optional ByVal mode As LineType = LineType.Lines)
        ' Indices at or past the end are ignored; a negative one reaches the list indexer, which
        ' throws.
        If no >= AllSegments.Count Then Return
        Select Case mode
            Case LineType.Line
                AllSegments(no).DrawLine(g)
            Case LineType.Lines
                AllSegments(no).DrawLines(g)
        End Select
    End Sub

    ''' <summary>
    ''' Draws the last segment whatever NowLineNo is.
    ''' </summary>
    Public Sub DrawLastLine(ByRef g As Graphics, Optional ByVal mode As LineType = LineType.Lines)
        Select Case mode
            Case LineType.Line
                LastSegment.DrawLine(g)
            Case LineType.Lines
                LastSegment.DrawLines(g)
        End Select
    End Sub
    Public Sub DrawNowLine(ByRef g As Graphics, Optional ByVal mode As LineType = LineType.Lines)
        Select Case mode
            Case LineType.Line
                NowSegment.DrawLine(g)
            Case LineType.Lines
                NowSegment.DrawLines(g)
        End Select
    End Sub
    ''' <summary>
    ''' Draws every segment, including those after NowLineNo.
    ''' </summary>
    Public Sub DrawAllLine(ByRef g As Graphics, Optional ByVal mode As LineType = LineType.Lines)
        For Each segment As LineSegment In AllSegments
            Select Case mode
                Case LineType.Line
                    segment.DrawLine(g)
                Case LineType.Lines
                    segment.DrawLines(g)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Each segment applies and removes its own rotation, so g's transform is back as it was after
    ''' each one.
    ''' </summary>
    Public Sub DrawAllLineRotate(ByRef g As Graphics, ByVal center As PointF, ByVal angle As Single, Optional ByVal mode As LineType = LineType.Lines)
        For Each segment As LineSegment In AllSegments
            Select Case mode
                Case LineType.Line
                    segment.DrawLineRotate(g, center, angle)
                Case LineType.Lines
                    segment.DrawLinesRotate(g, center, angle)
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Draws segments 0 through NowLineNo, so NowLineNo 2 draws three segments and hides any after
    ''' them.
    ''' </summary>
    Public Sub DrawToNowLine(ByRef g As Graphics, Optional ByVal mode As LineType = LineType.Lines)
        For i As Integer = 0 To NowLineNo
            DrawLine(i, g, mode)
        Next
    End Sub
    Public Sub DrawCurve(ByVal no As Integer, ByRef g As Graphics)
        If no >= AllSegments.Count Then Return
        AllSegments(no).DrawCurve(g)
    End Sub

    Public Sub DrawNowCurve(ByRef g As Graphics)
        NowSegment.DrawCurve(g)
    End Sub
    Public Sub DrawAllCurve(ByRef g As Graphics)
        For Each segment As LineSegment In AllSegments
            segment.DrawCurve(g)
        Next
    End Sub

    ''' <summary>
    ''' Curve counterpart of DrawToNowLine, drawing segments 0 through NowLineNo.
    ''' </summary>
    Public Sub DrawToNowCurve(ByRef g As Graphics)
        For i As Integer = 0 To NowLineNo
            DrawCurve(i, g)
        Next
    End Sub

    Public Sub DrawLastCurve(ByRef g As Graphics)
        LastSegment.DrawCurve(g)

    End Sub


    ''' <summary>
    ''' FileMode.Create overwrites an existing file; the whole object graph, every segment with its
    ''' points and pen data, is written.
    ''' </summary>
    Public Shared Sub Save(ByVal filename As String, ByVal obj As PointsMemory)
        Dim fs As New System.IO.FileStream(filename, System.IO.FileMode.Create, System.IO.FileAccess.Write)
        Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        bf.Serialize(fs, obj)
        fs.Close()
    End Sub

    ''' <summary>
    ''' The stream is closed in Finally even when Deserialize throws. Deserialization does not run
    ''' the constructor, so AllSegments and _nowNo come from the file, and CType throws if the root
    ''' object is not a PointsMemory.
    ''' </summary>
    Public Shared Function Load(ByVal filename As String) As PointsMemory
        Dim fs As New System.IO.FileStream(filename, System.IO.FileMode.Open)
        Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        bf.Binder = New PointsMemoryBinder
        Dim obj As Object
        Try
            obj = bf.Deserialize(fs)
        Finally
            fs.Close()
        End Try
        Return CType(obj, PointsMemory)
    End Function
End Class
