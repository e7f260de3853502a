''' <summary>
''' A WinForms user control that lets the user pick an ARGB color. The user can click or drag on a
''' palette image, drag on a bar for each channel, or nudge a channel by one with its up and down
''' buttons. Every path ends in the Color property setter (or ColorNoEvent). That setter stores the
''' value, refreshes the four bars, labels and swatch, and raises ColorChanged. The private R, G, B
''' and A properties each rebuild the whole color from the current one, so changing one channel
''' keeps the other three.
''' </summary>
Public Class RGBColorSetControl
    ''' <summary>
    ''' Palette pixel last picked, in picture-box coordinates; the Paint handler draws its cross
    ''' marker from it.
    ''' </summary>
    Private selectedPoint As Point

    Private _color As Color
    Private _LightLv As Integer
    ''' <summary>
    ''' Stays False until the first left click, so no marker is drawn before the user has picked
    ''' from the palette.
    ''' </summary>
    Private _DrawCross As Boolean

    Public Event ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    Private Sub pboxColorSelect_MouseClick(ByVal sender As Object, ByVal e As  _
    System.Windows.Forms.MouseEventArgs) Handles pboxColorSelect.MouseClick
        ' Only the left button picks; the MouseMove handler reuses this method and relies on this
        ' check as well.
        If e.Button <> Windows.Forms.MouseButtons.Left Then Return
        _DrawCross = True
        ' The palette pixel brings its own alpha, so the current alpha is saved here and put back
        ' after the pick.
        Dim alfa As Integer = A

        selectedPoint.X = e.X
        selectedPoint.Y = e.Y

        ' While dragging, the mouse can report points outside the image, and GetPixel throws for
        ' out-of-range coordinates. Each read of the resource makes a new bitmap, so it is read once
        ' and disposed.
        Dim palette As Bitmap = My.Resources.色
        If selectedPoint.X < 0 Or selectedPoint.Y < 0 Or selectedPoint.X >= palette.Width _
        Or selectedPoint.Y >= palette.Height Then palette.Dispose() : Return

        Color = palette.GetPixel(selectedPoint.X, selectedPoint.Y)
        palette.Dispose()


        ' Putting the alpha back goes through the Color setter a second time, so one palette pick
        ' raises ColorChanged twice.
        A = alfa
        ' Repaints the palette so the cross marker moves to the new point.
        pboxColorSelect.Refresh()
    End Sub

    Private Sub pboxColorSelect_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pboxColorSelect.MouseMove
        ' Handles drags only: moving with the left button held repeats the click logic at each
        ' mouse position.
        If e.Button <> Windows.Forms.MouseButtons.Left Then Return
        pboxColorSelect_MouseClick(sender, e)
    End Sub

    Private Sub pboxColorSelect_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pboxColorSelect.Paint
        If _DrawCross Then
            ' Two 9-pixel black lines centred on the picked point form the cross.
            e.Graphics.DrawLine(Pens.Black, selectedPoint.X - 4, selectedPoint.Y, selectedPoint.X + 4, selectedPoint.Y)
            e.Graphics.DrawLine(Pens.Black, selectedPoint.X, selectedPoint.Y - 4, selectedPoint.X, selectedPoint.Y + 4)

        End If


    End Sub

    <System.ComponentModel.Description("選択した色を取得/設定します")> _
    <System.ComponentModel.Category("表示")> _
 Public Property Color() As Color
        Get
            Return _color
        End Get
        Set(ByVal value As Color)
            ' The stored color feeds the bar markers, the labels and the swatch, so all of them
            ' are refreshed or reset here.
            _color = value
            pboxAlfaLv.Refresh()
            pboxRedLv.Refresh()
            pboxGreenLv.Refresh()
            pboxBlueLv.Refresh()
            lblRedLv.Text = CStr(_color.R)
            lblBlueLv.Text = CStr(_color.B)
            lblGreenLv.Text = CStr(_color.G)
            lblAlfaLv.Text = CStr(_color.A)

            ' The swatch is forced opaque, so alpha is shown only by its label and bar.
            pboxSelected.BackColor = Color.FromArgb(255, _color.R, _color.G, _color.B)

            ' Raised on every assignment, even when the new value equals the old one.
            RaiseEvent ColorChanged(Me, New System.EventArgs())

        End Set
    End Property

    Private flagShowBtn As Boolean
    <System.ComponentModel.Category("表示")> _
    Public Property ButtonVisible() As Boolean
        Get
            Return flagShowBtn
        End Get
        Set(ByVal value As Boolean)
            flagShowBtn = value
            ' Besides storing the flag, this resizes the bars, which changes the marker positions.
            SetButtonState(value)
        End Set
    End Property

    Private Sub SetButtonState(ByVal flag As Boolean)
        Dim ctlBtns As Button() = New Button() {btnAlfaLvDown, btnAlfaLvUp, btnBlueLvDown, btnBlueLvUp, btnGreenLvDown, btnGreenLvUp, btnRedLvDown, btnRedLvUp}
        Dim ctlPics As PictureBox() = New PictureBox() {pboxAlfaLv, pboxBlueLv, pboxGreenLv, pboxRedLv}

        ' Hiding the buttons widens the bars from 51 to 75 pixels to use the freed space. The
        ' marker and click mapping scale by width, so they follow the change.
        If Not flag Then
            For Each t As Button In ctlBtns
                t.Visible = False
            Next

            For Each t As PictureBox In ctlPics
                t.Width = 75
            Next
        Else
            For Each t As Button In ctlBtns
                t.Visible = True
            Next

            For Each t As PictureBox In ctlPics
                t.Width = 51
            Next
        End If

    End Sub

    ''' <summary>
    ''' Same updates as the Color setter but without raising ColorChanged, for use inside the
    ''' assembly where no notification is wanted.
    ''' </summary>
    Friend Property ColorNoEvent() As Color
        Get
            Return _color
        End Get
        Set(ByVal value As Color)
            _color = value
            pboxAlfaLv.Refresh()
            pboxRedLv.Refresh()
            pboxGreenLv.Refresh()
            pboxBlueLv.Refresh()
            lblRedLv.Text = CStr(_color.R)
            lblBlueLv.Text = CStr(_color.B)
            lblGreenLv.Text = CStr(_color.G)
            lblAlfaLv.Text = CStr(_color.A)

            pboxSelected.BackColor = Color.FromArgb(255, _color.R, _color.G, _color.B)

        End Set
    End Property


    ''' <summary>
    ''' Reads from and writes through the public Color property, so each set raises ColorChanged and
    ''' refreshes the display.
    ''' </summary>
    Private Property R() As Integer
        Get
            Return Color.R
        End Get
        Set(ByVal value As Integer)
            Color = Color.FromArgb(Color.A, value, Color.G, Color.B)
        End Set
    End Property

    Private Property G() As Integer
        Get
            Return Color.G
        End Get
        Set(ByVal value As Integer)
            Color = Color.FromArgb(Color.A, Color.R, value, Color.B)
        End Set
    End Property

    Private Property B() As Integer
        Get
            Return Color.B
        End Get
        Set(ByVal value As Integer)
            Color = Color.FromArgb(Color.A, Color.R, Color.G, value)
        End Set
    End Property

    Private Property A() As Integer
        Get
            Return Color.A
        End Get
        Set(ByVal value As Integer)
            Color = Color.FromArgb(value, Color.R, Color.G, Color.B)
        End Set
    End Property

    Private Sub pboxRedLv_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pboxRedLv.Paint

        Dim x As Integer
        ' Maps 0..255 onto 0..Width-1. For example, with a width of 51 and R = 128, 128*50/255 =
        ' 25.1, which rounds to pixel 25.
        x = CInt(Color.R * (pboxRedLv.Width - 1) / 255)
        e.Graphics.DrawLine(Pens.White, x, 0, x, pboxRedLv.Height)
    End Sub

    Private Sub pboxGreenLv_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pboxGreenLv.Paint


        Dim x As Integer
        x = CInt(Color.G * (pboxGreenLv.Width - 1) / 255)
        e.Graphics.DrawLine(Pens.White, x, 0, x, pboxGreenLv.Height)
    End Sub

    Private Sub pboxBlueLv_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pboxBlueLv.Paint


        Dim x As Integer
        x = CInt(Color.B * (pboxBlueLv.Width - 1) / 255)
        e.Graphics.DrawLine(Pens.White, x, 0, x, pboxBlueLv.Height)
    End Sub

    Private Sub pboxAlfaLv_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pboxAlfaLv.Paint
        Dim xAlfa As Integer = CInt(Color.A * (pboxAlfaLv.Width - 1) / 255)
        e.Graphics.DrawLine(Pens.White, xAlfa, 0, xAlfa, pboxAlfaLv.Height)
    End Sub


    Private Sub btnRedLvUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRedLvUp.Click
        Dim lv As Integer = R
        lv += 1
        ' Keeps the value in 0..255, because Color.FromArgb throws for components outside that
        ' range. Up at 255 stays 255 and down at 0 stays 0.
        If lv > 255 Then lv = 255
        If lv < 0 Then lv = 0
        R = lv
    End Sub

    Private Sub btnRedLvDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRedLvDown.Click
        Dim lv As Integer = R
        lv -= 1
        If lv > 255 Then lv = 255
        If lv < 0 Then lv = 0
        R = lv
    End Sub

    Private Sub btnGreenLvUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGreenLvUp.Click
        Dim lv As Integer = G
        lv += 1
        If lv > 255 Then lv = 255
        If lv < 0 Then lv = 0
        G = lv
    End Sub

    Private Sub btnGreenLvDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGreenLvDown.Click
        Dim lv As Integer = G
        lv -= 1
        If lv > 255 Then lv = 255
        If lv < 0 Then lv = 0
        G = lv
    End Sub

    Private Sub btnBlueLvUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBlueLvUp.Click
        Dim lv As Integer = B
        lv += 1
        If lv > 255 Then lv = 255
        If lv < 0 Then lv = 0
        B = lv
    End Sub

    Private Sub btnBlueLvDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBlueLvDown.Click
        Dim lv As Integer = B
        lv -= 1
        If lv > 255 Then lv = 255
        If lv < 0 Then lv = 0
        B = lv
    End Sub

    Private Sub btnAlfaLvUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlfaLvUp.Click
        Dim lv As Integer = A
        lv += 1
        If lv > 255 Then lv = 255
        If lv < 0 Then lv = 0
        A = lv
    End Sub

    Private Sub btnAlfaLvDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlfaLvDown.Click
        Dim lv As Integer = A
        lv -= 1
        If lv > 255 Then lv = 255
        If lv < 0 Then lv = 0
        A = lv
    End Sub

    Private Sub pboxLv_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pboxRedLv.MouseClick, pboxGreenLv.MouseClick, pboxBlueLv.MouseClick
        ' Converts the mouse X to a level. For example, X = 25 on a width of 51 gives 25/51*255 =
        ' 125. When a drag leaves the bar, X can be negative or past the width, and the clamps
        ' below catch that.
        Dim val As Integer = CInt(e.X / pboxAlfaLv.Width * 255)
        If val > 255 Then val = 255
        If val < 0 Then val = 0

        ' Select Case True runs the first branch whose sender comparison is true, routing the
        ' shared handler to the channel of the bar that was clicked.
        Select Case True
            Case pboxRedLv Is sender
                R = val
            Case pboxGreenLv Is sender
                G = val
            Case pboxBlueLv Is sender
                B = val
        End Select
    End Sub

    Private Sub pboxLv_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pboxRedLv.MouseMove, pboxGreenLv.MouseMove, pboxBlueLv.MouseMove
        If e.Button <> Windows.Forms.MouseButtons.Left Then Return
        pboxLv_MouseClick(sender, e)
    End Sub

    Private Sub pboxAlfaLv_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pboxAlfaLv.MouseClick
        ' Same mapping and clamping as for the colour bars, applied to alpha.
        Dim val As Integer = CInt(e.X / pboxAlfaLv.Width * 255)
        If val > 255 Then val = 255
        If val < 0 Then val = 0

        A = val
    End Sub

    Private Sub pboxAlfaLv_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pboxAlfaLv.MouseMove
        ' Left-button drags on the alpha bar repeat the click, so alpha follows the mouse.
        If e.Button <> Windows.Forms.MouseButtons.Left Then Return
        pboxAlfaLv_MouseClick(sender, e)
    End Sub

End Class
