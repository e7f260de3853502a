''' <summary>
''' Provides a Windows Forms control for picking a color through three horizontal bars for hue,
''' saturation and value, each with a label and up/down buttons. The current color is kept in one
''' ColorHSV object, and every user action builds a new one and assigns it through the HSV property,
''' which repaints the bars, refreshes the labels and raises ColorChanged. The Color property
''' converts between that HSV state and RGB with the shared conversion routines. RGB written in is
''' rounded to integer HSV, so it may not read back identically. The NoEvent properties do the same
''' updates without raising the event.
''' </summary>
Public Class HsvColorSetControl
    ''' <summary>
    ''' HSV色表色系(Hue-Saturation-Value) :色相,彩度,明度
    ''' </summary>
    Public Class ColorHSV
        ''' <summary>
        ''' Defaults of hue 0 with full saturation and value make a new ColorHSV convert to pure
        ''' red, 255,0,0.
        ''' </summary>
        Private _h As Integer = 0
        Private _s As Integer = 100
        Private _v As Integer = 100

        Public Sub New()
        End Sub

        Public Sub New(ByVal H As Integer, ByVal S As Integer, ByVal V As Integer)
            ' The constructor and the setters apply the same ranges, so no instance can hold an
            ' out-of-range component.
            If H < 0 Or H > 360 Then Throw New ArgumentException("引数の指定が範囲外です。", "H")
            If S < 0 Or S > 100 Then Throw New ArgumentException("引数の指定が範囲外です。", "S")
            If V < 0 Or V > 100 Then Throw New ArgumentException("引数の指定が範囲外です。", "V")
            _h = H
            _s = S
            _v = V
        End Sub
        ''' <summary>
        ''' Hue色相(0～360)
        ''' </summary>
        Public Property H() As Integer
            Get
                Return _h
            End Get
            Set(ByVal value As Integer)
                If value < 0 Or value > 360 Then Throw New ArgumentException("値の指定が範囲外です。")
                _h = value
            End Set
        End Property
        ''' <summary>
        ''' Saturation彩度(0～100)
        ''' </summary>
        Public Property S() As Integer
            Get
                Return _s
            End Get
            Set(ByVal value As Integer)
                If value < 0 Or value > 100 Then Throw New ArgumentException("値の指定が範囲外です。")
                _s = value
            End Set
        End Property
        ''' <summary>Value 明度(0～100)</summary>
        Public Property V() As Integer
            Get
                Return _v
            End Get
            Set(ByVal value As Integer)
                If value < 0 Or value > 100 Then Throw New ArgumentException("値の指定が範囲外です。")
                _v = value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' RGB値 → HSV値<br/>
    ''' S＝赤緑青の輝度の差を最大値で割った値<br/>
    ''' </summary>
    ''' <param name="R">Red (0～255)</param>
    ''' <param name="G">Green(0～255)</param>
    ''' <param name="B">Blue (0～255)</param>
    ''' <param name="H">hue(0～360度)</param>
    ''' <param name="S">Saturation(0～100)</param>
    ''' <param name="V">Value(0～100)</param>
    Public Shared Sub RGBtoHSV(ByVal R As Integer, ByVal G As Integer, ByVal B As Integer, ByRef H As Integer, ByRef S As Integer, ByRef V As Integer)
        If R < 0 Or R > 255 Then Throw New ArgumentException("引数の指定が範囲外です。", "R")
        If G < 0 Or G > 255 Then Throw New ArgumentException("引数の指定が範囲外です。", "G")
        If B < 0 Or B > 255 Then Throw New ArgumentException("引数の指定が範囲外です。", "B")
        ' Each channel is scaled to 0..1, so max becomes V directly and max - min over max becomes
        ' S.
        Dim rr As Double = R / 255
        Dim gg As Double = G / 255
        Dim bb As Double = B / 255
        'サイトの説明では max((r,g,b) が V、それから min(r,g,b) を最大値 max(r,g,b)の割合で引く
        'HとSは文献によって異なる
        '文献1 H …max((r,g,b)がHの最大値、一見わかりにくいがv=0と360が同色
        '      V …(255 / max(r,g,b)) * min(r,g,b)
        'Wikipediaの説明
        'http://ja.wikipedia.org/wiki/HSV%E8%89%B2%E7%A9%BA%E9%96%93
        Dim max As Double = rr
        ' The flag remembers which channel is largest, which picks the hue sector below; because
        ' the comparisons are strict, ties keep the earlier channel, R before G before B.
        Dim flag As ColorFlag = ColorFlag.R
        If gg > max Then max = gg : flag = ColorFlag.G
        If bb > max Then max = bb : flag = ColorFlag.B
        Dim min As Double = rr : If gg < min Then min = gg
        If bb < min Then min = bb
        ' Grays, where all channels are equal, get hue 0; max - min is zero here, so S is 0
        ' whether or not max is zero, and the zero check only avoids dividing by zero.
        If max = min Then
            H = 0
            If max = 0 Then
                S = 0
            Else
                S = CInt(100 * (max - min) / max)
            End If
            V = CInt(100 * max)
        Else
            Select Case flag
                Case ColorFlag.R
                    ' With red largest the result lies between -60 and 60. For example, 255,0,128
                    ' gives 60 * (0 - 0.502) / 1, about -30, which becomes 330 below.
                    H = CInt(60 * (gg - bb) / (max - min))
                Case ColorFlag.G
                    H = CInt(60 * (bb - rr) / (max - min) + 120)
                Case ColorFlag.B
                    H = CInt(60 * (rr - gg) / (max - min) + 240)
            End Select
            ' CInt rounds to the nearest integer, with halves going to the even one, so a small
            ' negative like -0.4 becomes 0 and is left alone, and the hue never reaches 360.
            If H < 0 Then H += 360
            S = CInt(100 * (max - min) / max)
            V = CInt(100 * max)
        End If
    End Sub
    ''' <summary>
    ''' Names the channel that holds the maximum in RGBtoHSV.
    ''' </summary>
    Private Enum ColorFlag
        R
        G
        B
    End Enum
    ''' <summary>
    ''' HSV値 → RGB値
    ''' </summary>
    ''' <param name="H">hue(0～360度)</param>
    ''' <param name="S">Saturation(0～100)</param>
    ''' <param name="V">Value(0～100)</param>
    ''' <param name="R">Red (0～255)</param>
    ''' <param name="G">Green(0～255)</param>
    ''' <param name="B">Blue (0～255)</param>
    Public Shared Sub HSVtoRGB(ByVal H As Integer, ByVal S As Integer, ByVal V As Integer, ByRef R As Integer, ByRef G As Integer, ByRef B As Integer)
        If H < 0 Or H > 360 Then Throw New ArgumentException("引数の指定が範囲外です。", "H")
        If S < 0 Or S > 100 Then Throw New ArgumentException("引数の指定が範囲外です。", "S")
        If V < 0 Or V > 100 Then Throw New ArgumentException("引数の指定が範囲外です。", "V")
        '色以外の計算
        Dim hh As Double = V / 100
        Dim ll As Double = (V / 100 - S / 100 * V / 100)
        ' This happens when S or V is zero, and all three channels get the same gray level.
        If hh = ll Then
            'VとSが完全に強さゼロの場合、色はない
            R = CInt(255 * hh)
            G = CInt(255 * hh)
            B = CInt(255 * hh)
        Else
            'H      : Hueの値
            Select Case H
                Case 0 To 59
                    R = CInt(255 * hh)
                    G = CInt(255 * (H / 60 * (hh - ll) + ll))
                    B = CInt(255 * ll)
                Case 60 To 119
                    R = CInt(255 * (ll - (H - 120) / 60 * (hh - ll)))
                    G = CInt(255 * hh)
                    B = CInt(255 * ll)
                Case 120 To 179
                    R = CInt(255 * ll)
                    G = CInt(255 * hh)
                    B = CInt(255 * ((H - 120) / 60 * (hh - ll) + ll))
                Case 180 To 239
                    R = CInt(255 * ll)
                    G = CInt(255 * (ll - (H - 240) / 60 * (hh - ll)))
                    B = CInt(255 * hh)
                Case 240 To 299
                    R = CInt(255 * ((H - 240) / 60 * (hh - ll) + ll))
                    G = CInt(255 * ll)
                    B = CInt(255 * hh)
                ' Shifting H into -60..0 makes blue fall from hh at 300 to ll at 360, so 360
                ' yields the same color as 0.
                Case 300 To 360
                    H -= 360
                    R = CInt(255 * hh)
                    G = CInt(255 * ll)
                    B = CInt(255 * (ll - H / 60 * (hh - ll)))
            End Select
        End If
    End Sub
    ''' <summary>
    ''' HSV値 → カラーコード
    ''' </summary>
    ''' <param name="H">hue(0～360度)</param>
    ''' <param name="S">Saturation(0～100)</param>
    ''' <param name="V">Value(0～100)</param>
    Public Shared Function HSVtoRGB(ByVal H As Integer, ByVal S As Integer, ByVal V As Integer) As Color
        Dim R As Integer : Dim G As Integer : Dim B As Integer
        HSVtoRGB(H, S, V, R, G, B)
        ' Alpha is always fully opaque.
        Return Color.FromArgb(255, R, G, B)
    End Function
    Private _Hsv As New ColorHSV
    ''' <summary>
    ''' Assigning a new object is what refreshes the display and raises ColorChanged; changing H, S
    ''' or V on the returned object directly does neither.
    ''' </summary>
    Public Property HSV() As ColorHSV
        Get
            Return _Hsv
        End Get
        Set(ByVal value As ColorHSV)
            _Hsv = value
            SetValueToControls()
            RaiseEvent ColorChanged(Me, New EventArgs)
        End Set
    End Property
    ''' <summary>
    ''' イベントを起こさない実装用
    ''' </summary>
    Friend Property HSVNoEvent() As ColorHSV
        Get
            Return _Hsv
        End Get
        Set(ByVal value As ColorHSV)
            _Hsv = value
            SetValueToControls()
        End Set
    End Property
    Public Event ColorChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Property Color() As Color
        Get
            Return HSVtoRGB(HSV.H, HSV.S, HSV.V)
        End Get
        Set(ByVal value As Color)
            ' The RGB is converted to integer HSV first, and the HSV setter then takes care of the
            ' display and the event.
            Dim H As Integer : Dim S As Integer : Dim V As Integer
            RGBtoHSV(value.R, value.G, value.B, H, S, V)
            HSV = New ColorHSV(H, S, V)
        End Set
    End Property
    ''' <summary>
    ''' イベントを起こさない実装用
    ''' </summary>
    Friend Property ColorNoEvent() As Color
        Get
            Return HSVtoRGB(HSV.H, HSV.S, HSV.V)
        End Get
        Set(ByVal value As Color)
            Dim H As Integer : Dim S As Integer : Dim V As Integer
            RGBtoHSV(value.R, value.G, value.B, H, S, V)
            HSVNoEvent = New ColorHSV(H, S, V)
        End Set
    End Property
    Public Sub New()
        InitializeComponent()
        ' Has to come after InitializeComponent, because the HSV setter refreshes the picture
        ' boxes and labels; white converts to H 0, S 0, V 100.
        Me.Color = Color.White
    End Sub
    ''' <summary>
    ''' Refresh repaints each bar at once, so its marker and gradient follow the new HSV, and each
    ''' label shows the matching number.
    ''' </summary>
    Private Sub SetValueToControls()
        pboxHLv.Refresh()
        lblHLv.Text = HSV.H
        pboxSLv.Refresh()
        lblSLv.Text = HSV.S
        pboxVLv.Refresh()
        lblVLv.Text = HSV.V
    End Sub

    Private Sub pboxHLv_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pboxHLv.MouseClick
        ' Rejects positions outside the bar, which can arrive while a drag continues past its
        ' edges.
        If e.X < 0 Or e.X > pboxHLv.Width Then Return
        ' The click position scales across the bar width to 0..360, so on a 200-pixel bar X = 50
        ' gives 90.
        Dim h As Integer = CInt(e.X / pboxHLv.Width * 360)
        HSV = New ColorHSV(h, HSV.S, HSV.V)       'ヘッダ反映
    End Sub
    Private Sub pboxHLv_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pboxHLv.MouseMove
        ' Only a drag with the left button held moves the value, and it reuses the click logic.
        If e.Button <> Windows.Forms.MouseButtons.Left Then Return
        pboxHLv_MouseClick(sender, e)
    End Sub

    Private Sub pboxSLv_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pboxSLv.MouseClick
        If e.X < 0 Or e.X > pboxSLv.Width Then Return
        ' Scales the same way as hue but to 0..100; the ColorHSV constructor still checks the
        ' result.
        Dim s As Integer = CInt(e.X / pboxSLv.Width * 100)
        HSV = New ColorHSV(HSV.H, s, HSV.V)       'ヘッダ反映
    End Sub
    Private Sub pboxSLv_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pboxSLv.MouseMove
        If e.Button <> Windows.Forms.MouseButtons.Left Then Return
        pboxSLv_MouseClick(sender, e)
    End Sub


    Private Sub pboxVLv_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pboxVLv.MouseClick
        If e.X < 0 Or e.X > pboxVLv.Width Then Return
        ' Maps the click onto value from 0 to 100.
        Dim v As Integer = CInt(e.X / pboxVLv.Width * 100)
        HSV = New ColorHSV(HSV.H, HSV.S, v)           'ヘッダ反映
    End Sub
    Private Sub pboxVLv_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pboxVLv.MouseMove
        If e.Button <> System.Windows.Forms.MouseButtons.Left Then Return
        pboxVLv_MouseClick(sender, e)
    End Sub


    Private Sub pboxHLv_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pboxHLv.Paint
        ' This bar is drawn here only as a white marker at the current hue.
        Dim x As Integer = CInt(HSV.H * pboxHLv.Width / 360)
        e.Graphics.DrawLine(Pens.White, x, 0, x, pboxHLv.Height)
    End Sub
    Private Sub pboxSLv_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pboxSLv.Paint
        Dim x As Integer = CInt(HSV.S * pboxSLv.Width / 100)
        ' Draws one column per pixel, holding the current hue and value while saturation runs from
        ' 0 toward 100, so the bar previews what each position would select.
        For i As Integer = 0 To pboxSLv.Width - 1
            Dim pen As New Pen(HSVtoRGB(HSV.H, CInt(100 * i / pboxSLv.Width), HSV.V))
            e.Graphics.DrawLine(pen, i, 0, i, pboxSLv.Height)
            ' Each column creates its own pen, which is disposed straight away.
            pen.Dispose()
        Next
        ' The marker is drawn last so it stays on top of the gradient.
        e.Graphics.DrawLine(Pens.White, x, 0, x, pboxSLv.Height)
    End Sub

    Private Sub pboxVLv_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pboxVLv.Paint
        Dim x As Integer = CInt(HSV.V * pboxVLv.Width / 100)
        ' Draws the same kind of gradient as the saturation bar, this time varying value while hue
        ' and saturation stay fixed.
        For i As Integer = 0 To pboxVLv.Width - 1
            Dim pen As New Pen(HSVtoRGB(HSV.H, HSV.S, CInt(100 * i / pboxVLv.Width)))
            e.Graphics.DrawLine(pen, i, 0, i, pboxVLv.Height)
            pen.Dispose()
        Next
        e.Graphics.DrawLine(Pens.White, x, 0, x, pboxVLv.Height)
    End Sub

    Private Sub btnHLvUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHLvUp.Click
        ' Stops at the top of the range, because ColorHSV would throw for 361.
        If HSV.H >= 360 Then Return
        HSV = New ColorHSV(HSV.H + 1, HSV.S, HSV.V)
    End Sub
    Private Sub btnHLvDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHLvDown.Click
        ' Stops at 0, so the hue does not wrap around to 360.
        If HSV.H <= 0 Then Return
        HSV = New ColorHSV(HSV.H - 1, HSV.S, HSV.V)
    End Sub

    Private Sub btnSLvUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSLvUp.Click
        ' Keeps saturation within the 0..100 range that ColorHSV accepts.
        If HSV.S >= 100 Then Return
        HSV = New ColorHSV(HSV.H, HSV.S + 1, HSV.V)
    End Sub
    Private Sub btnSLvDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSLvDown.Click
        If HSV.S <= 0 Then Return
        HSV = New ColorHSV(HSV.H, HSV.S - 1, HSV.V)
    End Sub


    Private Sub btnVLvUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVLvUp.Click
        ' Steps value by one and stops at the upper limit of 100.
        If HSV.V >= 100 Then Return
        HSV = New ColorHSV(HSV.H, HSV.S, HSV.V + 1)
    End Sub
    Private Sub btnVLvDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVLvDown.Click
        If HSV.V <= 0 Then Return
        HSV = New ColorHSV(HSV.H, HSV.S, HSV.V - 1)
    End Sub
End Class
