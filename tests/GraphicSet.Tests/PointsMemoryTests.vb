Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports GraphicSet

''' <summary>Jobs 4 and 5: the stroke recorder and its files.</summary>
Public Class PointsMemoryTests
    ''' <summary>Red from (0,10) to (35,10), then green from (0,30) to (35,30).</summary>
    Private Shared Function TwoStrokes() As PointsMemory
        ' Two strokes of two points each, added through the Point, x-y and MouseEventArgs
        ' overloads of Add; Lime is full green, ff00ff00.
        Dim m As New PointsMemory()
        m.LineStart(New Pen(Color.Red, 3))
        m.Add(New Point(0, 10))
        m.Add(35, 10)
        m.LineStart(New Pen(Color.Lime, 3))
        m.Add(New MouseEventArgs(MouseButtons.Left, 1, 0, 30, 0))
        m.Add(35, 30)
        Return m
    End Function

    ''' <summary>The colours at (15,10), (15,20) and (15,30) after drawing on a white 40x40 picture.</summary>
    Private Shared Function Drawn(ByVal draw As Action(Of Graphics), Optional ByVal x As Integer = 15) As String
        ' Sampling column x, 15 by default, at rows 10, 20 and 30 shows which of three horizontal
        ' strokes were drawn; Name gives the ARGB value in hex.
        Using bmp As New Bitmap(40, 40), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            draw(g)
            Return String.Join(" ", Array.ConvertAll(New Integer() {10, 20, 30}, Function(y) bmp.GetPixel(x, y).Name))
        End Using
    End Function

    <Fact>
    Public Sub RecordsSegmentsAndRedrawsThem()
        Dim m As PointsMemory = TwoStrokes()
        ' LineCount runs one above the recorded strokes: two strokes give 3, and after ClearAll it
        ' is 1.
        Assert.Equal(3, m.LineCount)
        Assert.Equal("ffff0000 ffffffff ff00ff00", Drawn(Sub(g) m.DrawAllLine(g)))
        ' With NowLineNo left where recording put it, DrawNowLine draws only the green stroke.
        Assert.Equal("ffffffff ffffffff ff00ff00", Drawn(Sub(g) m.DrawNowLine(g, PointsMemory.LineType.Line)))
        Assert.Equal("ffff0000 ffffffff ff00ff00", Drawn(Sub(g) m.DrawAllCurve(g)))

        ' NowLineNo 1 limits the To-now drawings to the red stroke, while DrawLastLine still draws
        ' the green one.
        m.NowLineNo = 1
        Assert.Equal("ffff0000 ffffffff ffffffff", Drawn(Sub(g) m.DrawToNowLine(g)))
        Assert.Equal("ffff0000 ffffffff ffffffff", Drawn(Sub(g) m.DrawToNowCurve(g)))
        Assert.Equal("ffffffff ffffffff ff00ff00", Drawn(Sub(g) m.DrawLastLine(g)))
        ' Recording after NowLineNo was moved back replaces the green stroke with the blue one, so
        ' LineCount stays 3.
        m.LineStart(New Pen(Color.Blue, 3))
        m.Add(0, 20)
        m.Add(30, 20)
        Assert.Equal(3, m.LineCount)
        Assert.Equal("ffff0000 ff0000ff ffffffff", Drawn(Sub(g) m.DrawAllLine(g, PointsMemory.LineType.Line)))
        Assert.Equal("ffffffff ff0000ff ffffffff", Drawn(Sub(g) m.DrawLastCurve(g)))

        m.ClearAll()
        Assert.Equal(1, m.LineCount)
        Assert.Equal("ffffffff ffffffff ffffffff", Drawn(Sub(g) m.DrawAllLine(g)))
    End Sub

    <Fact>
    Public Sub DrawAllLineRotateTurnsEverySegment()
        Dim m As PointsMemory = TwoStrokes()
        ' Both line modes are expected to give the same pixels.
        For Each mode As PointsMemory.LineType In New PointsMemory.LineType() {PointsMemory.LineType.Line, PointsMemory.LineType.Lines}
            Assert.Equal("ffff0000 ffffffff ff00ff00", Drawn(Sub(g) m.DrawAllLineRotate(g, New PointF(20, 20), 0, mode)))
            ' A quarter turn about (20,20) stands red upright at x = 30 and green at x = 10.
            Assert.Equal("ffff0000 ffff0000 ffff0000", Drawn(Sub(g) m.DrawAllLineRotate(g, New PointF(20, 20), 90, mode), 30))
            Assert.Equal("ff00ff00 ff00ff00 ff00ff00", Drawn(Sub(g) m.DrawAllLineRotate(g, New PointF(20, 20), 90, mode), 10))
        Next
    End Sub

    <Fact>
    Public Sub NowLineNoTakesOnlyExistingSegments()
        Dim m As PointsMemory = TwoStrokes()
        ' Valid values run from 0 to LineCount - 1, the last of them being LastLineNo.
        Assert.Throws(Of ArgumentException)(Sub() m.NowLineNo = -1)
        Assert.Throws(Of ArgumentException)(Sub() m.NowLineNo = m.LineCount)
        m.NowLineNo = m.LastLineNo
        Assert.Equal(2, m.NowLineNo)
    End Sub

    <Fact>
    Public Sub SaveAndLoadKeepTheStrokes()
        Dim file As String = Path.GetTempFileName()
        Dim m As PointsMemory = TwoStrokes()
        m.NowLineNo = 1
        ' The file is expected to keep NowLineNo as well as the strokes and their pen colours.
        PointsMemory.Save(file, m)
        Dim back As PointsMemory = PointsMemory.Load(file)
        Assert.Equal(1, back.NowLineNo)
        Assert.Equal("ffff0000 ffffffff ff00ff00", Drawn(Sub(g) back.DrawAllLine(g)))
    End Sub

    <Fact>
    Public Sub LoadRefusesAFileHoldingAnotherType()
        ' Files written by BinaryFormatter that hold an ArrayList or a Dictionary are expected to
        ' make Load throw SerializationException instead of returning them.
        For Each other As Object In New Object() {New ArrayList(), New Dictionary(Of String, Integer)()}
            Dim file As String = Path.GetTempFileName()
            ' FileMode.Create overwrites the empty file that GetTempFileName made.
            Using fs As New FileStream(file, FileMode.Create)
                Call New BinaryFormatter().Serialize(fs, other)
            End Using
            Assert.Throws(Of SerializationException)(Function() PointsMemory.Load(file))
        Next
    End Sub
End Class
