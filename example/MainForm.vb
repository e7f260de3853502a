''' <summary>
''' The host program's part: a canvas, a colour picker and a brush editor. A left drag on the canvas
''' draws in the picked colour and brush size; releasing the button merges the stroke.
''' </summary>
Public Class MainForm
    Inherits Form

    Private WithEvents Canvas As New GraphicSet.PaintBox With {.BackColor = Color.White, .Bounds = New Rectangle(8, 8, 400, 360)}
    Private ReadOnly Picker As New GraphicSet.ColorSetControl2 With {.Location = New Point(416, 8)}
    Private ReadOnly Brush As New GraphicSet.BrushSetControl With {.Location = New Point(416, 300)}
    Private lastPoint As Point

    Public Sub New()
        Text = "GraphicSet example"
        ClientSize = New Size(640, 376)
        Controls.AddRange(New Control() {Canvas, Picker, Brush})
    End Sub

    Private Sub Canvas_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Canvas.MouseDown
        lastPoint = e.Location
    End Sub

    Private Sub Canvas_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Canvas.MouseMove
        If e.Button <> MouseButtons.Left Then Return
        Canvas.DrawLineByEllipse(Picker.Color, lastPoint, e.Location, CInt(Brush.BrushWidth), CInt(Brush.BrushHeight))
        lastPoint = e.Location
    End Sub

    Private Sub Canvas_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Canvas.MouseUp
        Canvas.Reflect()
    End Sub

    <STAThread>
    Public Shared Sub Main()
        Application.Run(New MainForm())
    End Sub
End Class
