''' <summary>
''' Joins an RGB editor and an HSV editor into one colour picker that keeps both in step and reports
''' a single ColorChanged. An edit in either child updates the other through its ColorNoEvent
''' setter, stores the new colour and raises ColorChanged. Setting Color from outside updates both
''' children the same way and raises the event once.
''' </summary>
Public Class ColorSetControl
    Private _Color As Color
    Public Event ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Sub New()

        ' この呼び出しは、 Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加してください。
        _Color = Color.White
        RgbSet.Color = Color.White
        HsvSet.Color = Color.White
    End Sub

    <ComponentModel.Category("表示")> _
    Public Property Color() As Color
        Get

            Return _Color
        End Get
        Set(ByVal value As System.Drawing.Color)
            _Color = value
            RgbSet.ColorNoEvent = value
            HsvSet.ColorNoEvent = value
            RaiseEvent ColorChanged(Me, New System.EventArgs())
        End Set
    End Property
    <ComponentModel.Category("表示"), _
    ComponentModel.Description("数値を変更するボタンの表示有無")> _
Public Property BottonVisible() As Boolean
        Get
            Return RgbSet.ButtonVisible
        End Get
        Set(ByVal value As Boolean)
            RgbSet.ButtonVisible = value
        End Set
    End Property

    Private Sub RgbSet_ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RgbSet.ColorChanged
        HsvSet.ColorNoEvent = RgbSet.Color
        _Color = RgbSet.Color
        RaiseEvent ColorChanged(Me, New System.EventArgs())
    End Sub

    Private Sub HsvSet_ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HsvSet.ColorChanged
        ' Alpha is kept from the RGB editor, and only red, green and blue come from the HSV
        ' editor.
        RgbSet.ColorNoEvent = Color.FromArgb(RgbSet.Color.A, HsvSet.Color.R, HsvSet.Color.G, HsvSet.Color.B)
        _Color = Color.FromArgb(RgbSet.Color.A, HsvSet.Color.R, HsvSet.Color.G, HsvSet.Color.B)
        RaiseEvent ColorChanged(Me, New System.EventArgs())
    End Sub

    Private Sub RaiseEvents()
        RaiseEvent ColorChanged(Me, New System.EventArgs())
    End Sub
End Class
