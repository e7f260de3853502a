Imports GraphicSet

''' <summary>Job 7: the brush editor.</summary>
Public Class BrushSetControlTests
    ''' <summary>
    ''' Expects the brush size to be twice the click's distance from the preview's centre on each
    ''' axis, capped at the preview's own size, and a right-button drag to change nothing.
    ''' </summary>
    <Fact>
    Public Sub ClickAndLeftDragOnThePreviewSetTheSize()
        Dim b As New BrushSetControl()
        ' The preview's size follows the display's font scaling, so the clicks are placed from it.
        Dim box As Control = Part(b, "pboxBrushDisp")
        ' For a 100 by 80 preview the click lands at (60, 35), 10 and 5 pixels from the centre, so
        ' the expected brush is 20 by 10. An odd width such as 101 gives 19, as the integer
        ' halving rounds down.
        Dim x As Integer = box.Width \ 2 + 10
        Dim y As Integer = box.Height \ 2 - 5
        Click(b, "pboxBrushDisp", x, y)
        Assert.Equal(New SizeF(Math.Abs(box.Width / 2.0F - x) * 2, Math.Abs(box.Height / 2.0F - y) * 2), New SizeF(b.BrushWidth, b.BrushHeight))
        ' This point is one and a half preview sizes from the centre on each axis, so doubling
        ' would give three times the preview; the expected result is the preview's size itself.
        Drag(b, "pboxBrushDisp", box.Width * 2, -box.Height)
        Assert.Equal(New SizeF(box.Width, box.Height), New SizeF(b.BrushWidth, b.BrushHeight))
        Drag(b, "pboxBrushDisp", x, y, MouseButtons.Right)
        Assert.Equal(New SizeF(box.Width, box.Height), New SizeF(b.BrushWidth, b.BrushHeight))
    End Sub

    ''' <summary>
    ''' A 10x10 brush, its corner on the point, from (10,20) to (30,20); returns the colours at
    ''' (11,20), inside the first square but outside the first ellipse, and (20,25), and how many
    ''' colours the picture holds.
    ''' </summary>
    Private Shared Function Stroke(ByVal kind As BrushSetControl.Shape, ByVal antiAlias As Boolean) As String
        Dim b As New BrushSetControl()
        b.BrushWidth = 10
        b.BrushHeight = 10
        b.ShapeKind = kind
        b.AntiAliasChecked = antiAlias
        Using bmp As New Bitmap(40, 40), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            ' Set to None so the assert after the stroke can show that DrawLine gives the graphics
            ' back with the caller's smoothing mode, even when it anti-aliases.
            g.SmoothingMode = Drawing2D.SmoothingMode.None
            b.DrawLine(g, Color.Red, New Point(10, 20), New Point(30, 20))
            Assert.Equal(Drawing2D.SmoothingMode.None, g.SmoothingMode)
            Dim colours As New HashSet(Of Integer)
            For x As Integer = 0 To 39
                For y As Integer = 0 To 39
                    colours.Add(bmp.GetPixel(x, y).ToArgb())
                Next
            Next
            ' The colour count is capped at 3 so an anti-aliased stroke, with its many blended
            ' edge shades, still compares as one fixed string.
            Return bmp.GetPixel(11, 20).Name & " " & bmp.GetPixel(20, 25).Name & " " & Math.Min(colours.Count, 3)
        End Using
    End Function

    <Fact>
    Public Sub DrawLineStampsTheChosenShapeWithTheChosenSmoothing()
        Assert.Equal("ffff0000 ffff0000 2", Stroke(BrushSetControl.Shape.Square, False))
        Assert.Equal("ffffffff ffff0000 2", Stroke(BrushSetControl.Shape.Ellipse, False))
        Assert.Equal("ffffffff ffff0000 3", Stroke(BrushSetControl.Shape.Ellipse, True))
    End Sub

    <Fact>
    Public Sub SharedHelpersCentreTheShapeOnEachPoint()
        Using bmp As New Bitmap(20, 20), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            ' Start and end are the same point, so each call stamps one 5 by 5 shape centred on
            ' it: the square spans 7.5 to 12.5, filling pixels 8 to 12 and leaving 7 and 13 white.
            BrushSetControl.DrawLineByRectangle(g, New SolidBrush(Color.Blue), New Point(10, 5), New Point(10, 5), 5, 5)
            BrushSetControl.DrawLineByEllipse(g, New SolidBrush(Color.Red), New Point(10, 15), New Point(10, 15), 5, 5)
            Assert.Equal("ffffffff ff0000ff ff0000ff ffffffff", String.Join(" ", Array.ConvertAll(New Integer() {7, 8, 12, 13}, Function(x) bmp.GetPixel(x, 5).Name)))
            Assert.Equal("ffffffff ffff0000 ffffffff", String.Join(" ", Array.ConvertAll(New Integer() {7, 10, 13}, Function(x) bmp.GetPixel(x, 15).Name)))
        End Using
    End Sub
End Class
