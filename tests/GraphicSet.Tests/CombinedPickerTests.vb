Imports GraphicSet

''' <summary>Jobs 10 to 12: the HSV wheel and the two pickers built from the others.</summary>
Public Class CombinedPickerTests
    ''' <summary>
    ''' CInt rounds the coordinates to whole pixels; the event carries the left button and a click
    ''' count of one, whichever method it is sent to.
    ''' </summary>
    Private Shared Sub Mouse(ByVal box As Control, ByVal method As String, ByVal x As Single, ByVal y As Single)
        Raise(box, method, New MouseEventArgs(MouseButtons.Left, 1, CInt(x), CInt(y), 0))
    End Sub

    <Fact>
    Public Sub WheelRingPlateAndTransparencyBarSetTheColour()
        Dim c As New HsvGraphicSetControl()
        Dim events As Integer = 0
        AddHandler c.ColorChanged, Sub(s, e) events += 1
        Dim ring As Control = Part(c, "pboxColorCircle")
        Dim cx As Single = ring.Width / 2.0F
        Dim cy As Single = ring.Height / 2.0F
        ' Pressed on the ring below the centre, then dragged to the ring's left side.
        Mouse(ring, "OnMouseDown", cx, cy + 70)
        ' The ring's left side is expected to read as hue 180.
        Mouse(ring, "OnMouseMove", cx - 70, cy)
        Assert.Equal(180, c.H)
        Mouse(ring, "OnMouseUp", cx - 70, cy)
        ' The event still reports the left button, yet after the release this move is expected to
        ' leave the hue alone, so the drag ends on mouse up.
        Mouse(ring, "OnMouseMove", cx, cy + 70)
        Assert.Equal(180, c.H)
        ' A press inside the ring starts no drag.
        Mouse(ring, "OnMouseDown", cx, cy)
        Mouse(ring, "OnMouseMove", cx, cy + 70)
        Assert.Equal(180, c.H)

        Dim plate As Control = Part(c, "pboxSVplate")
        ' The plate's top right corner is expected to give full saturation and value, so
        ' saturation grows to the right and value upwards.
        Click(c, "pboxSVplate", plate.Width, 0)
        Assert.Equal("100 100", c.S & " " & c.V)
        ' The bar's left end gives alpha 0, and hue 180 at full saturation and value is cyan.
        Click(c, "pboxTransLv", 0, 5)
        Assert.Equal(Color.FromArgb(0, 0, 255, 255).ToArgb(), c.Color.ToArgb())
        Assert.Equal(3, events)

        c.Color = Color.FromArgb(70, 0, 0, 255)
        Assert.Equal("240 100 100 70", String.Join(" ", c.H, c.S, c.V, c.Transparency))
    End Sub

    <Fact>
    Public Sub WheelPlateAndBarClampDragsPastTheirEdges()
        Dim c As New HsvGraphicSetControl()
        Dim plate As Control = Part(c, "pboxSVplate")
        ' Points left of and below the plate, and past either end of the bar, are expected to
        ' clamp to the nearest edge rather than be ignored.
        Drag(c, "pboxSVplate", -50, plate.Height * 2)
        Assert.Equal("0 0", c.S & " " & c.V)
        Drag(c, "pboxTransLv", -50, 5)
        Assert.Equal(0, c.Transparency)
        Drag(c, "pboxTransLv", 5000, 5)
        Assert.Equal(255, c.Transparency)
    End Sub

    <Fact>
    Public Sub CombinedPickerKeepsItsEditorsInStepWithOneEventAChange()
        Dim c As New ColorSetControl()
        Dim rgb As RGBColorSetControl = CType(Part(c, "RgbSet"), RGBColorSetControl)
        Dim hsv As HsvColorSetControl = CType(Part(c, "HsvSet"), HsvColorSetControl)
        Dim events As Integer = 0
        AddHandler c.ColorChanged, Sub(s, e) events += 1

        ' Setting the combined Color is expected to reach the RGB editor. Each of the three
        ' changes here raises ColorChanged once, though both inner editors update.
        c.Color = Color.FromArgb(80, 255, 255, 255)
        Assert.Equal(c.Color.ToArgb(), rgb.Color.ToArgb())
        ' Red at 0 turns the white into cyan and keeps alpha 80; the HSV editor is expected to
        ' follow with 180, 100, 100.
        Click(c, "pboxRedLv", 0, 5)
        Assert.Equal(Color.FromArgb(80, 0, 255, 255).ToArgb(), c.Color.ToArgb())
        Assert.Equal("180 100 100", String.Join(" ", hsv.HSV.H, hsv.HSV.S, hsv.HSV.V))
        Click(c, "pboxVLv", 0, 5)
        Assert.Equal(Color.FromArgb(80, 0, 0, 0).ToArgb(), c.Color.ToArgb())
        Assert.Equal(c.Color.ToArgb(), rgb.Color.ToArgb())
        Assert.Equal(3, events)
    End Sub

    <Fact>
    Public Sub TwoModePickerPassesEachChangeToTheHiddenView()
        ' A child's Visible reads true only once its form is shown, and the checks on which view
        ' is up depend on it.
        Using f As New Form()
            Dim c As New ColorSetControl2()
            f.Controls.Add(c)
            f.Show()
            Dim wheel As HsvGraphicSetControl = CType(Part(c, "HsvGraphicSetControl1"), HsvGraphicSetControl)
            Dim rgb As RGBColorSetControl = CType(Part(c, "RgbColorSetControl1"), RGBColorSetControl)
            Dim events As Integer = 0
            AddHandler c.ColorChanged, Sub(s, e) events += 1
            Assert.True(wheel.Visible And Not rgb.Visible)

            ' With the wheel's starting hue, the plate's top right corner and the bar's left end
            ' give red at alpha 0, and the hidden RGB view is expected to hold it too.
            Click(c, "pboxSVplate", Part(c, "pboxSVplate").Width, 0)
            Click(c, "pboxTransLv", 0, 5)
            Assert.Equal(Color.FromArgb(0, 255, 0, 0).ToArgb(), rgb.Color.ToArgb())
            Assert.Equal(rgb.Color.ToArgb(), c.Color.ToArgb())
            Assert.Equal(2, events)

            Press(c, "btnChangeMode")
            Assert.True(rgb.Visible And Not wheel.Visible)
            ' Blue at full in the RGB view turns the red into magenta, and the hidden wheel is
            ' expected to follow with hue 300.
            Click(c, "pboxBlueLv", Part(c, "pboxBlueLv").Width, 5)
            Assert.Equal(Color.FromArgb(0, 255, 0, 255).ToArgb(), c.Color.ToArgb())
            Assert.Equal("300 0", wheel.H & " " & wheel.Transparency)
            Assert.Equal(3, events)

            ' Setting Color and setting V each count as one change, which brings the events to
            ' five.
            c.Color = Color.Lime
            Assert.Equal(120, c.H)
            c.V = 0
            Assert.Equal(Color.Black.ToArgb(), c.Color.ToArgb())
            Assert.Equal(0, wheel.V)
            Assert.Equal(5, events)
            Dim back As New Bitmap(2, 2)
            c.TransparencyBackImage = back
            Assert.Same(back, CType(Part(c, "pboxTransLv"), PictureBox).BackgroundImage)
            Press(c, "btnChangeMode")
            Assert.Equal(Color.Black.ToArgb(), c.Color.ToArgb())
        End Using
    End Sub
End Class
