Imports System.IO
Imports System.Drawing.Imaging

''' <summary>
''' Jobs 1 to 3: PaintBox and LayerPaintBox, the two versions of the canvas, run the same tests.
''' </summary>
Public Class PaintBoxTests
    ''' <summary>
    ''' Each theory runs once for each canvas class listed here.
    ''' </summary>
    Public Shared ReadOnly Canvases As New TheoryData(Of Type) From {GetType(GraphicSet.PaintBox), GetType(GraphicSet.LayerPaintBox)}

    ''' <summary>
    ''' The canvas is returned as Object, so the test bodies call its members late bound and one
    ''' body serves both classes.
    ''' </summary>
    Private Shared Function NewCanvas(ByVal t As Type) As Object
        Dim box As Object = Activator.CreateInstance(t)
        box.BackColor = Color.White
        Return box
    End Function

    ''' <summary>
    ''' Reads the saved picture through Picture rather than the screen, so strokes not yet merged by
    ''' Reflect do not show.
    ''' </summary>
    Private Shared Function At(ByVal box As Object, ByVal x As Integer, ByVal y As Integer) As Integer
        Using bmp As Bitmap = Picture(box)
            Return bmp.GetPixel(x, y).ToArgb()
        End Using
    End Function

    <Theory, MemberData(NameOf(Canvases))>
    Public Sub StrokesShowAtTheirAlphaAndMergeIntoAHistory(ByVal t As Type)
        Dim box As Object = NewCanvas(t)
        ' Half-alpha red over white: the merged pixel keeps red at 255, and green comes to about
        ' 255 × 127/255 = 127, with room left for rounding.
        box.DrawLine(New Pen(Color.FromArgb(128, 255, 0, 0), 3), 0, 10, 90, 10)
        Assert.Equal(Color.White.ToArgb(), At(box, 45, 10))
        box.Reflect()
        Dim red As Color = Color.FromArgb(At(box, 45, 10))
        Assert.Equal(255, CInt(red.R))
        Assert.InRange(CInt(red.G), 120, 135)

        box.DrawLineByEllipse(Color.Blue, New Point(10, 30), New Point(80, 30), 6, 6)
        box.Reflect()
        Assert.Equal(Color.Blue.ToArgb(), At(box, 45, 30))
        box.Undo()
        Assert.Equal(Color.White.ToArgb(), At(box, 45, 30))
        Assert.Equal(red.ToArgb(), At(box, 45, 10))
        box.Redo()
        Assert.Equal(Color.Blue.ToArgb(), At(box, 45, 30))

        ' A new BackColor is expected to cover the whole picture. The two undos that follow reach
        ' the red-only picture and then the blank one.
        box.BackColor = Color.Yellow
        Assert.Equal(Color.Yellow.ToArgb(), At(box, 45, 30))
        box.Undo()
        Assert.Equal(red.ToArgb(), At(box, 45, 10))
        box.Undo()
        Assert.Equal(Color.White.ToArgb(), At(box, 45, 10))
    End Sub

    <Theory, MemberData(NameOf(Canvases))>
    Public Sub HistoryKeepsTheLastFivePicturesAndDropsRedoOnANewStroke(ByVal t As Type)
        Dim box As Object = NewCanvas(t)
        ' Six merged strokes at y = 5 to 30. With five pictures kept, nine undos stop at the one
        ' holding the strokes at y = 5 and 10, and nine redos return to all six.
        For k As Integer = 0 To 5
            box.DrawLine(Pens.Black, 0, 5 + 5 * k, 90, 5 + 5 * k)
            box.Reflect()
        Next
        For k As Integer = 1 To 9
            box.Undo()
        Next
        Assert.Equal(Color.Black.ToArgb(), At(box, 45, 10))
        Assert.Equal(Color.White.ToArgb(), At(box, 45, 15))
        For k As Integer = 1 To 9
            box.Redo()
        Next
        Assert.Equal(Color.Black.ToArgb(), At(box, 45, 30))

        ' Two undos leave the strokes up to y = 20. The red stroke then replaces the redo entries,
        ' so Redo does nothing and the stroke at y = 25 stays gone.
        box.Undo()
        box.Undo()
        box.DrawLine(Pens.Red, 0, 45, 90, 45)
        box.Reflect()
        box.Redo()
        Assert.Equal(Color.Red.ToArgb(), At(box, 45, 45))
        Assert.Equal(Color.White.ToArgb(), At(box, 45, 25))
    End Sub

    <Theory, MemberData(NameOf(Canvases))>
    Public Sub GrowingKeepsThePictureAndTheHistoryAtTheNewSize(ByVal t As Type)
        Dim box As Object = NewCanvas(t)
        box.DrawLine(Pens.Black, 0, 10, 90, 10)
        box.Reflect()
        box.DrawLine(Pens.Black, 0, 20, 90, 20)
        box.Reflect()
        ' Growing keeps the picture. The undone picture is also expected at the new size, with the
        ' added area white, and shrinking later is expected not to crop the saved picture.
        box.Size = New Size(200, 120)
        Assert.Equal(Color.Black.ToArgb(), At(box, 45, 20))
        box.Undo()
        Using bmp As Bitmap = Picture(box)
            Assert.Equal(New Size(200, 120), bmp.Size)
            Assert.Equal(Color.White.ToArgb(), bmp.GetPixel(150, 100).ToArgb())
        End Using
        box.DrawLineByEllipse(Color.Blue, 170, 100, 170, 100, 5, 5)
        box.Reflect()
        Assert.Equal(Color.Blue.ToArgb(), At(box, 170, 100))
        Assert.Equal(Color.Black.ToArgb(), At(box, 45, 10))
        box.Size = New Size(50, 50)
        Assert.Equal(Color.Blue.ToArgb(), At(box, 170, 100))
    End Sub

    <Theory, MemberData(NameOf(Canvases))>
    Public Sub SavesToFilesAndLoadRestartsTheHistory(ByVal t As Type)
        Dim box As Object = NewCanvas(t)
        box.DrawLine(Pens.Green, 0, 10, 90, 10)
        box.Reflect()
        Dim dir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        Directory.CreateDirectory(dir)
        ' The PNG encoder is found by its format Guid for the Save overload that takes an encoder
        ' and parameters; here it gets an empty parameter list.
        Dim png As ImageCodecInfo = Array.Find(ImageCodecInfo.GetImageEncoders(), Function(c) c.FormatID = ImageFormat.Png.Guid)
        box.Save(Path.Combine(dir, "plain.png"))
        box.Save(Path.Combine(dir, "format.bmp"), ImageFormat.Bmp)
        box.Save(Path.Combine(dir, "encoder.png"), png, New EncoderParameters(0))
        For Each name As String In New String() {"plain.png", "format.bmp", "encoder.png"}
            ' A Bitmap made from a file keeps the file open until it is disposed, hence the Using.
            Using bmp As New Bitmap(Path.Combine(dir, name))
                Assert.Equal(Color.Green.ToArgb(), bmp.GetPixel(45, 10).ToArgb())
            End Using
        Next

        Dim other As Object = NewCanvas(t)
        other.DrawLine(Pens.Red, 0, 30, 90, 30)
        other.Reflect()
        ' Load is expected to start a fresh history. Undo cannot reach the red stroke drawn before
        ' it, and a stroke merged after it undoes back to the loaded picture.
        other.Load(Path.Combine(dir, "format.bmp"))
        other.Undo()
        Assert.Equal(Color.Green.ToArgb(), At(other, 45, 10))
        Assert.Equal(Color.White.ToArgb(), At(other, 45, 30))
        other.DrawLine(Pens.Red, 0, 40, 90, 40)
        other.Reflect()
        other.Undo()
        Assert.Equal(Color.White.ToArgb(), At(other, 45, 40))
    End Sub

    <Theory, MemberData(NameOf(Canvases))>
    Public Sub ShowsTheMergedPictureAndTheTopLayerOnScreen(ByVal t As Type)
        Using f As New Form()
            ' The form sits at the screen's top left so CopyFromScreen can capture the canvas;
            ' DoEvents lets it paint first.
            f.StartPosition = FormStartPosition.Manual
            f.Location = Point.Empty
            Dim box As Object = NewCanvas(t)
            box.Size = New Size(160, 120)
            f.Controls.Add(box)
            f.Show()
            box.DrawLineByEllipse(Color.Blue, 10, 30, 150, 30, 8, 8)
            box.Reflect()
            ' This stroke is not merged, yet it is expected on screen, blended with the white
            ' beneath, within a wider green range than the saved picture's check.
            box.DrawLine(New Pen(Color.FromArgb(128, 255, 0, 0), 8), 10, 80, 150, 80)
            Application.DoEvents()
            Using shot As New Bitmap(160, 120), g As Graphics = Graphics.FromImage(shot)
                g.CopyFromScreen(box.PointToScreen(Point.Empty), Point.Empty, shot.Size)
                Assert.Equal(Color.Blue.ToArgb(), shot.GetPixel(80, 30).ToArgb())
                Dim pink As Color = shot.GetPixel(80, 80)
                Assert.Equal(255, CInt(pink.R))
                Assert.InRange(CInt(pink.G), 100, 150)
            End Using
        End Using
    End Sub
End Class
