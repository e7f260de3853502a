''' <summary>
''' Stamps a brush footprint, held as a rectangle centred on the origin, repeatedly along a segment
''' to draw thick lines. Clicking or left-dragging in the preview box sets the footprint size by
''' mirroring the pointer's distance from the box centre, and Paint shows the result over centre
''' crosshairs. DrawLine picks the ellipse or rectangle stamper from ShapeKind and applies the
''' anti-alias checkbox. The shared stampers can also be called directly with a rectangle or with a
''' width and height.
''' </summary>
Public Class BrushSetControl
    Public Enum Shape
        Ellipse
        Square
        Polygon
    End Enum

    ''' <summary>
    ''' Footprint relative to the stamp point; X and Y are normally negative so the shape is centred
    ''' on it. BrushWidth and BrushHeight change only its size, not this offset.
    ''' </summary>
    Private _drawShape As RectangleF
    Private _shapeKind As Shape
    Private _polygon As Point()
    Public Property ShapeKind() As Shape
        Get
            Return _shapeKind
        End Get
        Set(ByVal value As BrushSetControl.Shape)
            _shapeKind = value
        End Set
    End Property
    Public Property BrushWidth() As Single
        Get
            Return _drawShape.Width
        End Get
        Set(ByVal value As Single)
            _drawShape.Width = value
        End Set
    End Property
    Public Property BrushHeight() As Single
        Get
            Return _drawShape.Height
        End Get
        Set(ByVal value As Single)
            _drawShape.Height = value
        End Set
    End Property
    Public Property AntiAliasVisible() As Boolean
        Get
            Return cboxAntiAlias.Visible
        End Get
        Set(ByVal value As Boolean)
            cboxAntiAlias.Visible = value
        End Set
    End Property
    Public Property AntiAliasChecked() As Boolean
        Get
            Return cboxAntiAlias.Checked
        End Get
        Set(ByVal value As Boolean)
            cboxAntiAlias.Checked = value
        End Set
    End Property
    Private ReadOnly Property DrawShape() As RectangleF
        Get
            Return _drawShape
        End Get
    End Property
    Private Property DrawStyle() As Shape
        Get
            Return _shapeKind
        End Get
        Set(ByVal Value As Shape)
            _shapeKind = Value
        End Set
    End Property
    ''' <summary>
    ''' Saves the caller's SmoothingMode, sets it from the checkbox, and restores it at the end, so
    ''' the Graphics passed in is left as it was.
    ''' </summary>
    Public Sub DrawLine(ByRef g As Graphics, ByVal brush As SolidBrush, ByVal point1 As Point, ByVal point2 As Point)
        Dim beftype As Drawing2D.SmoothingMode = g.SmoothingMode
        If cboxAntiAlias.Checked Then
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        Else
            g.SmoothingMode = Drawing2D.SmoothingMode.Default
        End If
        ' Kinds other than Ellipse and Square draw nothing here.
        Select Case ShapeKind
            Case Shape.Ellipse
                DrawLineByEllipse(g, brush, point1, point2, _drawShape)
            Case Shape.Square
                DrawLineByRectangle(g, brush, point1, point2, _drawShape)
            Case Shape.Polygon
        End Select
        g.SmoothingMode = beftype
    End Sub
    Public Sub DrawLine(ByRef g As Graphics, ByVal color As Color, ByVal point1 As Point, ByVal point2 As Point)
        ' The temporary brush is disposed once the line is drawn.
        Using brush As New SolidBrush(color)
            DrawLine(g, brush, point1, point2)
        End Using
    End Sub

    ''' <summary>
    ''' Steps one pixel along the longer axis. With point1 (0,0) and point2 (4,2), reDraw is 4 and
    ''' five ellipses are filled, at offsets (0,0), (1,0.5), (2,1), (3,1.5) and (4,2). fill is a
    ''' structure copy, so offsetting it leaves the caller's rectangle unchanged.
    ''' </summary>
    Public Shared Sub DrawLineByEllipse(ByRef g As Graphics, ByVal brush As SolidBrush, ByVal point1 As Point, ByVal point2 As Point, ByVal fill As RectangleF)
        Dim dx As Single = point2.X - point1.X
        Dim dy As Single = point2.Y - point1.Y
        Dim reDraw As Single = IIf(Math.Abs(dx) > Math.Abs(dy), Math.Abs(dx), Math.Abs(dy))
        fill.Offset(point1)
        For i As Integer = 0 To reDraw
            g.FillEllipse(brush, fill)
            ' When both points coincide, reDraw is 0, so one stamp is drawn and the division is
            ' skipped.
            If Not (reDraw = 0) Then
                fill.Offset(dx / reDraw, dy / reDraw)
            End If
        Next
    End Sub
    Public Shared Sub DrawLineByEllipse(ByRef g As Graphics, ByVal brush As SolidBrush, ByVal point1 As Point, ByVal point2 As Point, ByVal width As Integer, ByVal height As Integer)
        ' Centres the footprint by truncating half the size toward zero. For example, width 5
        ' gives X = Fix(-2.5) = -2, so the shape spans -2 to 3.
        Dim fill As New RectangleF(Fix((0 - width) / 2), Fix((0 - height) / 2), width, height)
        DrawLineByEllipse(g, brush, point1, point2, fill)
    End Sub
    Public Shared Sub DrawLineByRectangle(ByRef g As Graphics, ByVal brush As SolidBrush, ByVal point1 As Point, ByVal point2 As Point, ByVal fill As RectangleF)
        Dim dx As Single = point2.X - point1.X
        Dim dy As Single = point2.Y - point1.Y
        Dim reDraw As Single = IIf(Math.Abs(dx) > Math.Abs(dy), Math.Abs(dx), Math.Abs(dy))
        fill.Offset(point1)
        For i As Integer = 0 To reDraw
            g.FillRectangle(brush, fill)
            If Not (reDraw = 0) Then
                fill.Offset(dx / reDraw, dy / reDraw)
            End If
        Next
    End Sub
    Public Shared Sub DrawLineByRectangle(ByRef g As Graphics, ByVal brush As SolidBrush, ByVal point1 As Point, ByVal point2 As Point, ByVal width As Integer, ByVal height As Integer)
        Dim fill As New RectangleF(Fix((0 - width) / 2), Fix((0 - height) / 2), width, height)
        DrawLineByRectangle(g, brush, point1, point2, fill)
    End Sub


    ''' <summary>
    ''' Makes the footprint symmetric about the origin. In a 100-wide box, a click at X 70 gives X =
    ''' -20 and Width = 40. Offsets are clamped to half the box and sizes to the whole box.
    ''' </summary>
    Private Sub pboxBrushDisp_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pboxBrushDisp.MouseClick
        Dim x As Single = pboxBrushDisp.Width / 2
        Dim y As Single = pboxBrushDisp.Height / 2
        _drawShape.X = 0 - Math.Abs(x - e.X)
        If _drawShape.X < 0 - x Then _drawShape.X = 0 - x
        _drawShape.Y = 0 - Math.Abs(y - e.Y)
        If _drawShape.Y < 0 - y Then _drawShape.Y = 0 - y
        _drawShape.Width = Math.Abs(x - e.X) * 2
        If _drawShape.Width > pboxBrushDisp.Width Then _drawShape.Width = pboxBrushDisp.Width
        _drawShape.Height = Math.Abs(y - e.Y) * 2
        If _drawShape.Height > pboxBrushDisp.Height Then _drawShape.Height = pboxBrushDisp.Height
        pboxBrushDisp.Refresh()
    End Sub
    Private Sub pboxBrushDisp_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pboxBrushDisp.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Dragging with the left button resizes the footprint continuously.
            pboxBrushDisp_MouseClick(sender, e)
        End If
    End Sub
    Private Sub pboxBrushDisp_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pboxBrushDisp.Paint
        Dim cx As Single = pboxBrushDisp.Width / 2
        Dim cy As Single = pboxBrushDisp.Height / 2
        e.Graphics.DrawLine(Pens.Gray, 0, cy, pboxBrushDisp.Width, cy)
        e.Graphics.DrawLine(Pens.Gray, cx, 0, cx, pboxBrushDisp.Height)
        ' Moves the origin-centred footprint to the box centre. It is always shown as an ellipse,
        ' whatever ShapeKind is.
        Dim fill As New RectangleF(DrawShape.X, DrawShape.Y, DrawShape.Width, DrawShape.Height)
        fill.Offset(pboxBrushDisp.Width / 2, pboxBrushDisp.Height / 2)
        e.Graphics.FillEllipse(Brushes.Black, fill)
    End Sub

End Class
