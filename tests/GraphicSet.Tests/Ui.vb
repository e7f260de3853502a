Imports System.IO
Imports System.Reflection

' The controls share one display connection, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives a control's inner boxes and buttons the way the user's mouse does, by raising their
''' protected On... event methods.
''' </summary>
Friend Module Ui
    Public Function Part(ByVal owner As Control, ByVal name As String) As Control
        Return owner.Controls.Find(name, True)(0)
    End Function

    Public Sub Raise(ByVal target As Control, ByVal method As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, New Object() {e})
    End Sub

    Public Sub Click(ByVal owner As Control, ByVal name As String, ByVal x As Integer, ByVal y As Integer)
        Raise(Part(owner, name), "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
    End Sub

    Public Sub Drag(ByVal owner As Control, ByVal name As String, ByVal x As Integer, ByVal y As Integer, Optional ByVal button As MouseButtons = MouseButtons.Left)
        Raise(Part(owner, name), "OnMouseMove", New MouseEventArgs(button, 0, x, y, 0))
    End Sub

    Public Sub Press(ByVal owner As Control, ByVal name As String)
        Raise(Part(owner, name), "OnClick", EventArgs.Empty)
    End Sub

    ''' <summary>The picture a canvas saves, read back through its Save to a stream.</summary>
    Public Function Picture(ByVal canvas As Object) As Bitmap
        Dim ms As New MemoryStream()
        canvas.Save(ms, Imaging.ImageFormat.Png)
        ms.Position = 0
        Return New Bitmap(ms)
    End Function

End Module
