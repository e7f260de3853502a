Imports GraphicSet

''' <summary>
''' Jobs 8 and 9: the RGB and HSV pickers. The bars' sizes follow the display's font scaling, so
''' the clicks land at their ends, read from the bars themselves.
''' </summary>
Public Class RgbHsvPickerTests

    <Fact>
    Public Sub RgbPaletteBarsAndButtonsSetTheColour()
        Dim c As New RGBColorSetControl()
        Dim events As Integer = 0
        AddHandler c.ColorChanged, Sub(s, e) events += 1
        c.Color = Color.FromArgb(100, 0, 0, 0)
        ' The palette click is expected to take the colour of the palette image's pixel under the
        ' click while keeping alpha 100.
        Click(c, "pboxColorSelect", 40, 50)
        Dim spot As Color = CType(CType(Part(c, "pboxColorSelect"), PictureBox).Image, Bitmap).GetPixel(40, 50)
        Assert.Equal(Color.FromArgb(100, spot).ToArgb(), c.Color.ToArgb())
        Assert.True(spot.G > spot.R AndAlso spot.G > spot.B)
        Assert.Equal(3, events)

        ' The red bar's width serves for every bar. A click at that width gives 255 and a click at
        ' 0 gives 0, so the colour becomes alpha 0, red 255, green 0, blue 255.
        Dim w As Integer = Part(c, "pboxRedLv").Width
        Click(c, "pboxRedLv", w, 5)
        Click(c, "pboxGreenLv", 0, 5)
        Click(c, "pboxBlueLv", w, 5)
        Click(c, "pboxAlfaLv", 0, 5)
        Assert.Equal(Color.FromArgb(0, 255, 0, 255).ToArgb(), c.Color.ToArgb())
        ' Each press steps one channel by 1: red and blue fall to 254, green rises to 1, and alpha
        ' rises twice to 2.
        For Each name As String In New String() {"btnRedLvDown", "btnGreenLvUp", "btnBlueLvDown", "btnAlfaLvUp", "btnAlfaLvUp"}
            Press(c, name)
        Next
        Assert.Equal(Color.FromArgb(2, 254, 1, 254).ToArgb(), c.Color.ToArgb())
        ' Each of the four bar clicks and five presses adds one event, taking the count from 3 to
        ' 12.
        Assert.Equal(12, events)
    End Sub

    <Fact>
    Public Sub RgbStepsAndBarsStayWithin0To255()
        Dim c As New RGBColorSetControl()
        c.Color = Color.FromArgb(0, 255, 0, 0)
        ' At the ends the step buttons do nothing, and drags far past a bar clamp to 0 or 255.
        Press(c, "btnRedLvUp")
        Press(c, "btnAlfaLvDown")
        Drag(c, "pboxGreenLv", 1000, 5)
        Drag(c, "pboxBlueLv", -1000, 5)
        Assert.Equal(Color.FromArgb(0, 255, 255, 0).ToArgb(), c.Color.ToArgb())
        ' A right-button drag and a palette click at (100, 100) are expected to leave the colour
        ' unchanged.
        Drag(c, "pboxBlueLv", 1000, 5, MouseButtons.Right)
        Click(c, "pboxColorSelect", 100, 100)
        Drag(c, "pboxColorSelect", 40, 50, MouseButtons.Right)
        Assert.Equal(Color.FromArgb(0, 255, 255, 0).ToArgb(), c.Color.ToArgb())
    End Sub

    <Fact>
    Public Sub HidingTheRgbButtonsWidensTheBars()
        Using f As New Form()
            Dim c As New RGBColorSetControl()
            f.Controls.Add(c)
            f.Show()
            ' Hiding the buttons widens the bars to 75 pixels, and a click at x = 75 gives full
            ' red; showing them again narrows the bars back to 51.
            c.ButtonVisible = False
            Assert.False(Part(c, "btnRedLvUp").Visible)
            Assert.Equal(75, Part(c, "pboxAlfaLv").Width)
            Click(c, "pboxRedLv", 75, 5)
            Assert.Equal(255, CInt(c.Color.R))
            c.ButtonVisible = True
            Assert.True(Part(c, "btnAlfaLvDown").Visible)
            Assert.Equal(51, Part(c, "pboxRedLv").Width)
        End Using
    End Sub

    <Fact>
    Public Sub HsvBarsAndButtonsSetHsvAndColour()
        Dim c As New HsvColorSetControl()
        Dim events As Integer = 0
        AddHandler c.ColorChanged, Sub(s, e) events += 1
        Dim w As Integer = Part(c, "pboxHLv").Width
        ' The right ends give H 360 and S 100 and the left end gives V 0. One press each then
        ' steps H and S down by 1, and two presses step V up to 2.
        Click(c, "pboxHLv", w, 5)
        Click(c, "pboxSLv", w, 5)
        Click(c, "pboxVLv", 0, 5)
        Assert.Equal("360 100 0", String.Join(" ", c.HSV.H, c.HSV.S, c.HSV.V))
        For Each name As String In New String() {"btnHLvDown", "btnSLvDown", "btnVLvUp", "btnVLvUp"}
            Press(c, name)
        Next
        Assert.Equal("359 99 2", String.Join(" ", c.HSV.H, c.HSV.S, c.HSV.V))
        Assert.Equal(7, events)

        ' The alpha of 128 is expected not to survive: the colour read back is opaque cyan.
        c.Color = Color.FromArgb(128, 0, 255, 255)
        Assert.Equal("180 100 100", String.Join(" ", c.HSV.H, c.HSV.S, c.HSV.V))
        Assert.Equal(Color.Cyan.ToArgb(), c.Color.ToArgb())
        c.HSV = New HsvColorSetControl.ColorHSV(240, 100, 100)
        Assert.Equal(Color.Blue.ToArgb(), c.Color.ToArgb())
        Assert.Equal(9, events)
    End Sub

    <Fact>
    Public Sub HsvStepsStopAtTheEndsAndClicksPastABarAreIgnored()
        Dim c As New HsvColorSetControl()
        ' Each step button is pressed at its own end and does nothing. Drags one pixel past either
        ' end of a bar are ignored rather than clamped, unlike the RGB bars.
        c.HSV = New HsvColorSetControl.ColorHSV(360, 0, 100)
        Press(c, "btnHLvUp")
        Press(c, "btnSLvDown")
        Press(c, "btnVLvUp")
        Drag(c, "pboxSLv", Part(c, "pboxSLv").Width + 1, 5)
        Drag(c, "pboxVLv", -1, 5)
        Assert.Equal("360 0 100", String.Join(" ", c.HSV.H, c.HSV.S, c.HSV.V))
    End Sub

    <Fact>
    Public Sub ConversionsRoundTripAtTheSectorBorders()
        Dim expected As Color() = {Color.Red, Color.Yellow, Color.Lime, Color.Cyan, Color.Blue, Color.Magenta, Color.Red}
        ' Hues 0, 60, ..., 360 hit the six pure colours; 360 gives red again and converts back to
        ' hue 0.
        For k As Integer = 0 To 6
            Dim rgb As Color = HsvColorSetControl.HSVtoRGB(60 * k, 100, 100)
            Assert.Equal(expected(k).ToArgb(), rgb.ToArgb())
            Dim h, s, v As Integer
            HsvColorSetControl.RGBtoHSV(rgb.R, rgb.G, rgb.B, h, s, v)
            Assert.Equal((60 * k) Mod 360 & " 100 100", String.Join(" ", h, s, v))
        Next
        Dim hh, ss, vv As Integer
        ' Full red with half blue lies short of 360: the usual hue formula gives 60 × (0 - 128) /
        ' 255, about -30, wrapped to 330.
        HsvColorSetControl.RGBtoHSV(255, 0, 128, hh, ss, vv)
        Assert.Equal(330, hh)
        ' Greys have no hue or saturation, so both are expected as 0, and V is 128/255 rounded to
        ' 50. Going back, saturation 0 ignores the hue, and 50% of 255 rounds to 128.
        HsvColorSetControl.RGBtoHSV(128, 128, 128, hh, ss, vv)
        Assert.Equal("0 0 50", String.Join(" ", hh, ss, vv))
        HsvColorSetControl.RGBtoHSV(0, 0, 0, hh, ss, vv)
        Assert.Equal("0 0 0", String.Join(" ", hh, ss, vv))
        Assert.Equal(Color.FromArgb(128, 128, 128).ToArgb(), HsvColorSetControl.HSVtoRGB(200, 0, 50).ToArgb())
    End Sub

    <Fact>
    Public Sub ConversionsAndColorHsvRefuseValuesOutOfRange()
        Dim r, g, b As Integer
        ' Valid ranges are 0 to 255 for each RGB channel, 0 to 360 for H and 0 to 100 for S and V;
        ' the ColorHSV constructor and setters are expected to enforce the same.
        For Each bad As Integer() In New Integer()() {New Integer() {256, 0, 0}, New Integer() {0, -1, 0}, New Integer() {0, 0, 256}}
            Assert.Throws(Of ArgumentException)(Sub() HsvColorSetControl.RGBtoHSV(bad(0), bad(1), bad(2), r, g, b))
        Next
        For Each bad As Integer() In New Integer()() {New Integer() {361, 0, 0}, New Integer() {-1, 0, 0}, New Integer() {0, 101, 0}, New Integer() {0, 0, -1}}
            Assert.Throws(Of ArgumentException)(Sub() HsvColorSetControl.HSVtoRGB(bad(0), bad(1), bad(2), r, g, b))
            Assert.Throws(Of ArgumentException)(Function() New HsvColorSetControl.ColorHSV(bad(0), bad(1), bad(2)))
        Next
        Dim hsv As New HsvColorSetControl.ColorHSV()
        Assert.Throws(Of ArgumentException)(Sub() hsv.H = 361)
        Assert.Throws(Of ArgumentException)(Sub() hsv.S = -1)
        Assert.Throws(Of ArgumentException)(Sub() hsv.V = 101)
    End Sub
End Class
