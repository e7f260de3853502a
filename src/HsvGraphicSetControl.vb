''' <summary>
''' Lets the user pick a colour in HSV using three picture boxes: a hue ring, a saturation/value
''' square for the current hue, and an alpha bar, with a swatch showing the opaque result. Mouse
''' handlers turn pointer positions into H, S, V or alpha and write them through the properties.
''' Each setter stores the value, calls ColorRefresh (which updates the swatch and raises
''' ColorChanged), and refreshes the boxes. Their paint handlers draw the cached bitmaps plus a
''' cursor ring. The hue ring bitmap is built once in the constructor, while the SV bitmap is
''' rewritten whenever the hue changes. State lives in _Hsv and _transparency; Color maps between
''' them and RGB with alpha.
''' </summary>
Public Class HsvGraphicSetControl

    ''' <summary>
    ''' Ring radii in pixels. OUTSIDE also sizes the SV plate bitmap to 80x80, the size of
    ''' pboxSVplate.
    ''' </summary>
    Private Const INSIDE As Integer = 60
    Private Const OUTSIDE As Integer = 80

    ''' <summary>
    ''' Radius of the cursor rings drawn on all three boxes.
    ''' </summary>
    Private Const CURSOR_R As Integer = 4

    ''' <summary>
    ''' Built once in the constructor from pboxColorCircle's size at that moment; each hue-ring
    ''' paint only copies it.
    ''' </summary>
    Private _bmpColorCircle As Bitmap
    ''' <summary>
    ''' The SV square for the current H, rewritten in place by MakeSVPlateFast rather than
    ''' reallocated.
    ''' </summary>
    Private _bmpSVPlate As Bitmap

    ''' <summary>
    ''' Current H, S and V as integers. The mouse handlers keep S and V in 0..100, but the property
    ''' setters store whatever they are given without clamping.
    ''' </summary>
    Private _Hsv As New HsvColorSetControl.ColorHSV

    ''' <summary>
    ''' Alpha of the colour, 0..255. Color puts it in the A channel, so 255 is fully opaque and 0
    ''' fully transparent.
    ''' </summary>
    Private _transparency As Integer

    Private _cursorColor As Color

    ''' <summary>
    ''' Raised from ColorRefresh, so once per property set, including every mouse-move step of a
    ''' drag.
    ''' </summary>
    Public Event ColorChanged(ByVal sender As Object, ByVal e As EventArgs)


#Region "メソッド"
    Public Sub New()
        Me.InitializeComponent()

        Me.CursorColor = Color.Gray

        ' Both bitmaps must exist before Color is set below, because its setter rebuilds the SV
        ' plate and refreshes the boxes whose paint handlers draw both bitmaps.
        Me._bmpColorCircle = MakeColorCircleImage(Me.pboxColorCircle.Size, INSIDE, OUTSIDE)

        Me._bmpSVPlate = New Bitmap(OUTSIDE, OUTSIDE)
        ' This first fill uses the default hue in _Hsv; setting Color below fills the plate again
        ' for the converted hue.
        Me.MakeSVPlateFast()

        Me.Color = Color.White

        Me.pboxTransLv.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Returns the direction from center to position in degrees, in (0, 360], measured clockwise on
    ''' screen from the +X axis because screen Y grows downward. Atan2 of the center-minus-position
    ''' vector gives the opposite direction, and adding 180 both flips it and lifts the range. For
    ''' example, a point directly below the centre has dx=0 and dy&lt;0, so Atan2 gives -90 and the
    ''' result is 90; a point directly to the right gives 180+180=360.
    ''' </summary>
    Private Function GetAngle(ByVal center As PointF, ByVal position As PointF) As Single

        Dim a As Single

        Dim dx = center.X - position.X
        Dim dy = center.Y - position.Y

        a = Math.Atan2(dy, dx)
        a = a / Math.PI * 180 + 180

        Return a
    End Function
    ''' <summary>
    ''' True only between a MouseDown that landed on the ring and the next MouseUp. While it is set,
    ''' the hue follows the pointer even outside the ring.
    ''' </summary>
    Private flagColorCircle As Boolean = False

    ''' <summary>
    ''' Paints each pixel whose squared distance from the bitmap centre lies between inRadius² and
    ''' outRadius² with the hue at that angle, at full saturation and value. All other pixels become
    ''' transparent, and both edges of the ring are then outlined in white.
    ''' </summary>
    Private Function MakeColorCircleImage( _
        ByVal size As Size, _
        ByVal inRadius As Single, _
        ByVal outRadius As Single) As Bitmap

        Dim centerPos As PointF
        Dim bmp = New Bitmap(size.Width, size.Height)

        Dim g As Graphics = Graphics.FromImage(bmp)
        g.SmoothingMode = Drawing2D.SmoothingMode.HighSpeed

        centerPos = New PointF(size.Width / 2, size.Height / 2)

        For y As Integer = 0 To size.Height - 1
            For x As Integer = 0 To size.Width - 1
                Dim distance = (x - centerPos.X) * (x - centerPos.X) + (y - centerPos.Y) * (y - centerPos.Y)

                ' Comparing squared distances avoids a square root per pixel; with radii 60 and
                ' 80, a pixel at distance 70 (4900) falls inside the ring.
                If inRadius * inRadius <= distance And distance <= outRadius * outRadius Then
                    Dim c As Color

                    c = HsvColorSetControl.HSVtoRGB(GetAngle(centerPos, New PointF(x, y)), 100, 100)

                    Dim cb = New SolidBrush(c)
                    g.FillRectangle(cb, x, y, 1, 1)
                    cb.Dispose()
                Else
                    Dim sb = New SolidBrush(Color.FromArgb(0, 255, 255, 255))
                    g.FillRectangle(sb, x, y, 1, 1)
                    sb.Dispose()
                End If
            Next
        Next


        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        Dim p = New Pen(Color.White, 2)
        ' Both outlines are positioned as if the centre were at (outRadius, outRadius), so they
        ' line up with the ring only when size is a square of side 2*outRadius.
        g.DrawEllipse(p, 0, 0, outRadius * 2, outRadius * 2)
        g.DrawEllipse(p, outRadius - inRadius, outRadius - inRadius, inRadius * 2, inRadius * 2)
        p.Dispose()

        g.SmoothingMode = Drawing2D.SmoothingMode.Default

        g.Dispose()

        Return bmp
    End Function

    Private Sub MakeSVPlate()
        Dim g As Graphics = Graphics.FromImage(Me._bmpSVPlate)
        g.SmoothingMode = Drawing2D.SmoothingMode.HighSpeed

        For y As Integer = 0 To Me._bmpSVPlate.Height - 1
            For x As Integer = 0 To Me._bmpSVPlate.Width - 1
                Dim c = HsvColorSetControl.HSVtoRGB(Me.H, 100 * x / Me._bmpSVPlate.Width, 100 * y / Me._bmpSVPlate.Height)
                g.FillRectangle(New SolidBrush(c), x, Me._bmpSVPlate.Height - y, 1, 1)
            Next
        Next

        g.Dispose()
    End Sub

    ''' <summary>
    ''' Fills the SV square for the current H by writing pixel bytes directly rather than calling
    ''' FillRectangle per pixel. Saturation grows from left to right and value grows from bottom to
    ''' top.
    ''' </summary>
    Private Sub MakeSVPlateFast()
        Dim rect = New Rectangle(0, 0, Me._bmpSVPlate.Width, Me._bmpSVPlate.Height)
        Dim bd = Me._bmpSVPlate.LockBits(rect, Drawing.Imaging.ImageLockMode.ReadWrite, Drawing.Imaging.PixelFormat.Format32bppArgb)

        Dim ptr = bd.Scan0
        Dim bytes As Integer = Me._bmpSVPlate.Height * Me._bmpSVPlate.Width * 4
        Dim rgbComponent(bytes - 1) As Byte

        Runtime.InteropServices.Marshal.Copy(ptr, rgbComponent, 0, bytes)

        Dim v As Integer
        For y As Integer = 0 To Me._bmpSVPlate.Height - 1
            For x As Integer = 0 To Me._bmpSVPlate.Width - 1
                ' Rows are Width*4 bytes apart, which is the stride of a 32bpp bitmap, and each
                ' pixel sits in memory as B, G, R, A.
                Dim pos = y * 4 * Me._bmpSVPlate.Width + 4 * x
                ' The top row gets v=Height (V=100) and the bottom row v=1. On an 80-pixel plate,
                ' x=40 and y=60 give S=50 and V=100*20/80=25.
                v = Me._bmpSVPlate.Height - y
                Dim c = HsvColorSetControl.HSVtoRGB(Me.H, 100 * x / Me._bmpSVPlate.Width, 100 * v / Me._bmpSVPlate.Height)
                rgbComponent(pos + 0) = c.B   'B
                rgbComponent(pos + 1) = c.G   'G
                rgbComponent(pos + 2) = c.R   'R
                rgbComponent(pos + 3) = 255   'A
            Next
        Next
        ' The modified bytes must be copied back before UnlockBits, or the bitmap keeps its old
        ' pixels.
        Runtime.InteropServices.Marshal.Copy(rgbComponent, 0, ptr, bytes)

        Me._bmpSVPlate.UnlockBits(bd)
    End Sub


    ''' <summary>
    ''' Sets all three components at once, so SVSet causes a single ColorRefresh and ColorChanged
    ''' instead of one per component. It also rebuilds the plate, as the H setter does.
    ''' </summary>
    <ComponentModel.Description("HSV色空間での色です。")> _
    Private Property HSV() As HsvColorSetControl.ColorHSV
        Get
            Return Me._Hsv
        End Get
        Set(ByVal value As HsvColorSetControl.ColorHSV)
            Me._Hsv.H = value.H
            Me._Hsv.S = value.S
            Me._Hsv.V = value.V

            Me.ColorRefresh()

            Me.MakeSVPlateFast()
            Me.pboxColorCircle.Refresh()
            Me.pboxSVplate.Refresh()
            Me.pboxTransLv.Refresh()
        End Set
    End Property

    <ComponentModel.Description("透明度バーの背景画像です")> _
    Public Property TransparencyBackImage() As Image
        Get
            Return Me.pboxTransLv.BackgroundImage
        End Get
        Set(ByVal value As Image)
            Me.pboxTransLv.BackgroundImage = value
        End Set
    End Property

    <ComponentModel.Description("透明度バーび背景画像の配置です")> _
    Public Property TransparencyBackImageLayout() As ImageLayout
        Get
            Return Me.pboxTransLv.BackgroundImageLayout
        End Get
        Set(ByVal value As ImageLayout)
            Me.pboxTransLv.BackgroundImageLayout = value
        End Set
    End Property

#End Region

#Region "プロパティ"

    <ComponentModel.Description("色相です。")> _
    <ComponentModel.Category("HSV色設定")> _
    Public Property H() As Integer
        Get
            Return Me._Hsv.H
        End Get
        Set(ByVal value As Integer)
            Me._Hsv.H = value

            Me.ColorRefresh()

            ' A new hue changes every SV pixel, so the plate is rebuilt before the repaint.
            ' ColorRefresh has already run, so ColorChanged handlers see the new colour before the
            ' plate is redrawn.
            Me.MakeSVPlateFast()
            Me.pboxColorCircle.Refresh()
            Me.pboxSVplate.Refresh()
            Me.pboxTransLv.Refresh()
        End Set
    End Property

    <ComponentModel.Category("HSV色設定")> _
    <ComponentModel.Description("彩度です。")> _
    Public Property S() As Integer
        Get
            Return Me._Hsv.S
        End Get
        Set(ByVal value As Integer)
            Me._Hsv.S = value

            Me.ColorRefresh()

            ' Only the plate cursor moves when S changes, so the plate bitmap is kept.
            Me.pboxSVplate.Refresh()
            Me.pboxTransLv.Refresh()
        End Set
    End Property

    <ComponentModel.Category("HSV色設定")> _
    <ComponentModel.Description("明度です")> _
    Public Property V() As Integer
        Get
            Return Me._Hsv.V
        End Get
        Set(ByVal value As Integer)
            Me._Hsv.V = value

            Me.ColorRefresh()

            ' As with S, only the cursor moves, so the plate bitmap is kept.
            Me.pboxSVplate.Refresh()
            Me.pboxTransLv.Refresh()
        End Set
    End Property

    <ComponentModel.Description("透明度です")> _
    <ComponentModel.Category("HSV色設定")> _
    Public Property Transparency() As Integer
        Get
            Return Me._transparency
        End Get
        Set(ByVal value As Integer)
            Me._transparency = value

            Me.ColorRefresh()

            ' Only the alpha bar shows transparency; the swatch is always drawn opaque.
            Me.pboxTransLv.Refresh()

        End Set
    End Property

    <ComponentModel.Description("選択位置を表示するカーソルの色です")> _
    Public Property CursorColor() As Color
        Get
            Return Me._cursorColor
        End Get
        Set(ByVal value As Color)
            Me._cursorColor = value

            Me.pboxColorCircle.Refresh()
            Me.pboxSVplate.Refresh()
            Me.pboxTransLv.Refresh()
        End Set
    End Property

    <ComponentModel.Category("RGB色設定")> _
    <ComponentModel.Description("RGB色空間での色です")> _
    Public Property Color() As Color
        Get
            ' Recomputed from H, S and V on each read, with alpha taken from Transparency.
            Dim c = HsvColorSetControl.HSVtoRGB(Me.H, Me.S, Me.V)

            Return Drawing.Color.FromArgb(Me.Transparency, c.R, c.G, c.B)
        End Get
        Set(ByVal value As Color)

            Dim newH As Integer, newS As Integer, newV As Integer
            HsvColorSetControl.RGBtoHSV(value.R, value.G, value.B, newH, newS, newV)

            ' The fields are written directly rather than through the H, S, V and Transparency
            ' setters. This way ColorRefresh and ColorChanged run once, after all four values and
            ' the plate are updated.
            Me._Hsv.H = newH
            Me._Hsv.S = newS
            Me._Hsv.V = newV

            Me._transparency = value.A

            Me.MakeSVPlateFast()

            Me.pboxColorCircle.Refresh()
            Me.pboxSVplate.Refresh()
            Me.pboxTransLv.Refresh()

            Me.ColorRefresh()
        End Set
    End Property

    <ComponentModel.Description("透明度バーのタイトルです")> _
    Public Property TransparencyTitle() As String
        Get
            Return Me.Label1.Text
        End Get
        Set(ByVal value As String)
            Me.Label1.Text = value
        End Set
    End Property

#End Region

#Region "pboxColorCircleのイベント"

    Private Sub pboxColorCircle_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pboxColorCircle.MouseDown
        Dim center As New PointF(Me.pboxColorCircle.Width / 2, Me.pboxColorCircle.Height / 2)
        Dim distance = (e.X - center.X) * (e.X - center.X) + (e.Y - center.Y) * (e.Y - center.Y)
        ' Presses off the ring leave the flag clear, so they never start a hue drag. There is no
        ' button check, so any button can start one.
        If INSIDE * INSIDE > distance Or distance > OUTSIDE * OUTSIDE Then Exit Sub

        flagColorCircle = True
    End Sub

    Private Sub pboxColorCircle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pboxColorCircle.MouseUp
        flagColorCircle = False

    End Sub


    Private Sub pboxColorCircle_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pboxColorCircle.MouseClick
        If flagColorCircle Then ColorCircleSet(sender, e)
    End Sub

    Private Sub pboxColorCircle_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pboxColorCircle.MouseMove
        If flagColorCircle Then ColorCircleSet(sender, e)
    End Sub

    Private Sub ColorCircleSet(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim center As New PointF(Me.pboxColorCircle.Width / 2, Me.pboxColorCircle.Height / 2)

        ' The Single angle is converted to Integer when assigned to H.
        Dim newH = GetAngle(center, New PointF(e.X, e.Y))

        Me.H = newH
    End Sub
#End Region

#Region "pboxSVplateのイベント"
    Private Sub pboxSVplate_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pboxSVplate.MouseClick
        SVSet(sender, e)
    End Sub
    Private Sub pboxSVplate_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pboxSVplate.MouseMove
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub

        SVSet(sender, e)
    End Sub


    Private Sub SVSet(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim newS As Integer
        ' Clamping is needed because, while a button is held, the control keeps receiving moves
        ' outside its bounds, with negative or oversized coordinates. On an 80x80 box, e.X=40
        ' gives S=50 and e.Y=20 gives V=100*60/80=75.
        newS = 100.0F * e.X / Me.pboxSVplate.Width
        If newS < 0 Then newS = 0
        If newS > 100 Then newS = 100

        Dim newV As Integer
        newV = 100.0F * (Me.pboxSVplate.Height - e.Y) / Me.pboxSVplate.Height
        If newV < 0 Then newV = 0
        If newV > 100 Then newV = 100

        ' Passes the unchanged H, so only S and V change.
        Me.HSV = New HsvColorSetControl.ColorHSV(Me.H, newS, newV)
    End Sub
#End Region

#Region "pboxTransLvのイベント"
    Private Sub pboxTransLv_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pboxTransLv.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Left Then SetTransparency(sender, e)
    End Sub
    Private Sub pboxTransLv_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pboxTransLv.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then SetTransparency(sender, e)
    End Sub

    Private Sub SetTransparency(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim newTrans As Integer
        ' On a 120-pixel bar, e.X=60 gives 127.5, which the Integer conversion rounds to even,
        ' giving 128.
        newTrans = 255.0F * e.X / pboxTransLv.Width

        If newTrans < 0 Then newTrans = 0
        If newTrans > 255 Then newTrans = 255

        Me.Transparency = newTrans
    End Sub
#End Region

#Region "ペイントイベント"
    Private Sub pboxColorCircle_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pboxColorCircle.Paint
        e.Graphics.DrawImage(Me._bmpColorCircle, 0, 0, Me._bmpColorCircle.Width, Me._bmpColorCircle.Height)
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        Dim p As New Pen(Me.CursorColor, 3)
        ' A radius of 70 puts the cursor midway between INSIDE and OUTSIDE. The angle uses the
        ' same clockwise convention as GetAngle, so H=90 draws the cursor below the centre.
        Dim cursorCenter_x As Single = 70 * Math.Cos(Me.H / 180 * Math.PI) + Me.pboxColorCircle.Width / 2
        Dim cursorCenter_y As Single = 70 * Math.Sin(Me.H / 180 * Math.PI) + Me.pboxColorCircle.Height / 2
        e.Graphics.DrawEllipse(p, cursorCenter_x - CURSOR_R, cursorCenter_y - CURSOR_R, CURSOR_R * 2, CURSOR_R * 2)

        p.Dispose()

    End Sub

    Private Sub pboxSVplate_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pboxSVplate.Paint
        e.Graphics.DrawImage(Me._bmpSVPlate, 0, 0, Me._bmpSVPlate.Width, Me._bmpSVPlate.Height)
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        Dim p As New Pen(Me.CursorColor, 3)
        Dim cursorCenter_x As Single = Me.S * Me.pboxSVplate.Width / 100.0F
        ' V is inverted because screen Y grows downward, matching SVSet.
        Dim cursorCenter_y As Single = Me.pboxSVplate.Height - Me.V * Me.pboxSVplate.Height / 100.0F

        e.Graphics.DrawEllipse(p, cursorCenter_x - CURSOR_R, cursorCenter_y - CURSOR_R, CURSOR_R * 2, CURSOR_R * 2)

        p.Dispose()
    End Sub

    Private Sub pboxTransLv_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pboxTransLv.Paint

        For x As Integer = 0 To Me.pboxTransLv.Width - 1
            ' Each column's alpha rises from 0 at the left edge toward 255, previewing the colour
            ' at each transparency over TransparencyBackImage. Color is re-evaluated on every
            ' access inside the loop.
            Dim p As New Pen(Color.FromArgb(x / Me.pboxTransLv.Width * 255, Me.Color.R, Me.Color.G, Me.Color.B))
            e.Graphics.DrawLine(p, x, 0, x, Me.pboxTransLv.Height)
            p.Dispose()
        Next

        ' Inverse of SetTransparency, so the cursor sits where the click that set the value
        ' landed.
        Dim cursorCenter_x = CInt(Me.Transparency * Me.pboxTransLv.Width / 255.0F)
        Dim cursorCenter_y = CInt(Me.pboxTransLv.Height / 2)

        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        Dim p2 As New Pen(Me.CursorColor, 3)

        e.Graphics.DrawEllipse(p2, cursorCenter_x - CURSOR_R, cursorCenter_y - CURSOR_R, CURSOR_R * 2, CURSOR_R * 2)

        p2.Dispose()

    End Sub

#End Region

    Private Sub ColorRefresh()
        ' The swatch is forced to alpha 255, and ColorChanged is raised only after the swatch
        ' repaints.
        Me.PictureBox1.BackColor = System.Drawing.Color.FromArgb(255, Me.Color.R, Me.Color.G, Me.Color.B)
        Me.PictureBox1.Refresh()

        RaiseEvent ColorChanged(Me, New EventArgs)
    End Sub
End Class
