Imports GraphicSet

''' <summary>Job 6: the image history. Each image is told apart by its width.</summary>
Public Class ImageReminderTests
    Private Shared Function Width(ByVal r As ImageReminder) As Integer
        Return r.GetImage().Width
    End Function

    <Fact>
    Public Sub KeepsCopiesAndStepsThroughThem()
        Dim r As New ImageReminder()
        Dim first As New Bitmap(1, 1)
        ' Changing the bitmap after Add is expected not to reach the history, so the undone
        ' picture still holds the new bitmap's zero ARGB pixel.
        r.Add(first)
        first.SetPixel(0, 0, Color.Red)
        r.Add(New Bitmap(2, 1))
        Assert.Equal(2, Width(r))
        r.Undo()
        Assert.Equal(0, CType(r.GetImage(), Bitmap).GetPixel(0, 0).ToArgb())
        r.Redo()
        Assert.Equal(2, Width(r))
        r.clear()
        Assert.Null(r.GetImage())
    End Sub

    <Fact>
    Public Sub DropsTheOldestPastMaxNumAndTheRedoEntriesOnAdd()
        ' With room for three, the first of the four pictures is dropped. Undo stops at width 2
        ' and redo at width 4, and adding after two undos throws away the redo entries.
        Dim r As New ImageReminder(3)
        For w As Integer = 1 To 4
            r.Add(New Bitmap(w, 1))
        Next
        For k As Integer = 1 To 5
            r.Undo()
        Next
        Assert.Equal(2, Width(r))
        For k As Integer = 1 To 5
            r.Redo()
        Next
        Assert.Equal(4, Width(r))
        r.Undo()
        r.Undo()
        r.Add(New Bitmap(9, 1))
        r.Redo()
        Assert.Equal(9, Width(r))
        r.Undo()
        Assert.Equal(2, Width(r))
    End Sub

    <Fact>
    Public Sub RefusesMaxNumBelowOneAndNothing()
        Assert.Throws(Of ArgumentException)(Function() New ImageReminder(0))
        Assert.Throws(Of ArgumentNullException)(Sub() Call New ImageReminder().Add(Nothing))
    End Sub
End Class
