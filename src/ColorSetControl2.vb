''' <summary>
''' A color picker control that holds an HSV graphic picker and an RGB picker and shows just one of
''' them, chosen by Mode, while keeping the two in sync. A color change in the visible child is
''' copied into the hidden child and raised again as this control's ColorChanged. The handlers check
''' the mode, so events from the hidden child are ignored and a copy into it does not loop back.
''' Color reads and writes whichever child is active, H, S and V always go through the HSV child,
''' and the mode button switches between the two views.
''' </summary>
Public Class ColorSetControl2

#Region "カラーモードタイプ"
    Public Enum ColorMode
        RGB = 0
        HSV = 1
    End Enum
#End Region


#Region "メンバー変数など"
    ''' <summary>
    ''' The initializer sets only the field, not the child visibility, so the constructor also
    ''' assigns Mode through the property to show the HSV view and hide the RGB one.
    ''' </summary>
    Private _mode As ColorMode = ColorMode.HSV

    Public Event ColorChanged(ByVal sender As Object, ByVal e As EventArgs)
#End Region

    Public Sub New()
        Me.InitializeComponent()

        Me.Mode = ColorMode.HSV
        ' The RGB child's own button starts hidden; RgbButtonVisible can show it again.
        Me.RgbColorSetControl1.ButtonVisible = False
    End Sub

    Public Property Mode() As ColorMode
        Get
            Return Me._mode
        End Get
        Set(ByVal value As ColorMode)
            Me._mode = value

            ' Only the two enum values change visibility; any other value is stored, but the views
            ' stay as they were.
            Select Case value
                Case ColorMode.HSV
                    Me.HsvGraphicSetControl1.Visible = True
                    Me.RgbColorSetControl1.Visible = False
                Case ColorMode.RGB
                    Me.HsvGraphicSetControl1.Visible = False
                    Me.RgbColorSetControl1.Visible = True
            End Select
        End Set
    End Property

    Public Property RgbButtonVisible() As Boolean
        Get
            Return Me.RgbColorSetControl1.ButtonVisible
        End Get
        Set(ByVal value As Boolean)
            Me.RgbColorSetControl1.ButtonVisible = value
        End Set
    End Property

    <System.ComponentModel.Category("RGB色設定"), System.ComponentModel.Description("RGB色空間での色です。")> _
    Public Property Color() As System.Drawing.Color
        Get
            ' Reads from the active child only. The Else branch returns Nothing, which for the
            ' Color structure is Color.Empty.
            Select Case Me.Mode
                Case ColorMode.HSV
                    Return Me.HsvGraphicSetControl1.Color

                Case ColorMode.RGB
                    Return Me.RgbColorSetControl1.Color

                Case Else
                    Return Nothing

            End Select
        End Get
        Set(ByVal value As System.Drawing.Color)
            ' Writes only to the active child; the hidden child is updated by the active child's
            ' ColorChanged handler below, when that child raises the event.
            Select Case Me.Mode
                Case ColorMode.HSV
                    Me.HsvGraphicSetControl1.Color = value

                Case ColorMode.RGB
                    Me.RgbColorSetControl1.Color = value

            End Select
        End Set
    End Property

    ''' <summary>
    ''' H, S and V always go to the HSV view; in RGB mode the RGB view is updated too and
    ''' ColorChanged is raised, since the HSV view's own event is then ignored.
    ''' </summary>
    <System.ComponentModel.Description("色相です"), System.ComponentModel.Category("HSV色設定")> _
    Public Property H() As Integer
        Get
            Return Me.HsvGraphicSetControl1.H
        End Get
        Set(ByVal value As Integer)
            Me.HsvGraphicSetControl1.H = value
            If Me.Mode = ColorMode.RGB Then Me.RgbColorSetControl1.ColorNoEvent = Me.HsvGraphicSetControl1.Color : RaiseEvent ColorChanged(Me, New EventArgs)
        End Set
    End Property

    <System.ComponentModel.Category("HSV色設定"), System.ComponentModel.Description("彩度です")> _
    Public Property S() As Integer
        Get
            Return Me.HsvGraphicSetControl1.S
        End Get
        Set(ByVal value As Integer)
            Me.HsvGraphicSetControl1.S = value
            If Me.Mode = ColorMode.RGB Then Me.RgbColorSetControl1.ColorNoEvent = Me.HsvGraphicSetControl1.Color : RaiseEvent ColorChanged(Me, New EventArgs)
        End Set
    End Property

    <System.ComponentModel.Category("HSV色設定"), System.ComponentModel.Description("明度です")> _
    Public Property V() As Integer
        Get
            Return Me.HsvGraphicSetControl1.V
        End Get
        Set(ByVal value As Integer)
            Me.HsvGraphicSetControl1.V = value
            If Me.Mode = ColorMode.RGB Then Me.RgbColorSetControl1.ColorNoEvent = Me.HsvGraphicSetControl1.Color : RaiseEvent ColorChanged(Me, New EventArgs)
        End Set
    End Property

    <System.ComponentModel.Description("モード切替ボタンの表示設定です")> _
    Public Property ModeButtonVisible() As Boolean
        Get
            Return Me.btnChangeMode.Visible
        End Get
        Set(ByVal value As Boolean)
            Me.btnChangeMode.Visible = value
        End Set
    End Property

    Private Sub HsvGraphicSetControl1_ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HsvGraphicSetControl1.ColorChanged
        ' Runs only when the HSV view is active, so HSV changes made while in RGB mode are handled
        ' by the H/S/V setters instead.
        If (Me.Mode = ColorMode.HSV) Then
            With Me.HsvGraphicSetControl1
                ' The alpha comes from the HSV child's Transparency, not from its Color; for
                ' example, Transparency 128 and Color (255,0,0) give ARGB (128,255,0,0) in the RGB
                ' child.
                Me.RgbColorSetControl1.Color = System.Drawing.Color.FromArgb(.Transparency, .Color.R, .Color.G, .Color.B)
            End With

            RaiseEvent ColorChanged(Me, New EventArgs)
        End If
    End Sub

    Private Sub RgbColorSetControl1_ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RgbColorSetControl1.ColorChanged
        ' Runs only in RGB mode, so a copy made by the HSV handler into the hidden RGB child is
        ' not sent back.
        If (Me.Mode = ColorMode.RGB) Then
            ' The whole Color, alpha included, is passed to the HSV child.
            Me.HsvGraphicSetControl1.Color = Me.RgbColorSetControl1.Color

            RaiseEvent ColorChanged(Me, New EventArgs)
        End If
    End Sub

    ''' <summary>
    ''' 選択位置を表すカーソルの色
    ''' </summary>
    <System.ComponentModel.Description("選択位置を表示するカーソルの色です")>
    Public Property CursorColor() As System.Drawing.Color
        Get
            Return Me.HsvGraphicSetControl1.CursorColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            Me.HsvGraphicSetControl1.CursorColor = value
        End Set
    End Property


    <System.ComponentModel.Description("透明度バーのタイトルです")>
    Public Property TransparencyTitle() As String
        Get
            Return Me.HsvGraphicSetControl1.TransparencyTitle
        End Get
        Set(ByVal value As String)
            Me.HsvGraphicSetControl1.TransparencyTitle = value
        End Set
    End Property


    <System.ComponentModel.Description("透明度バーの背景画像です")>
    Public Property TransparencyBackImage() As Image
        Get
            ' Goes directly to the HSV child's transparency picture box, so the image belongs to
            ' that inner control.
            Return Me.HsvGraphicSetControl1.pboxTransLv.BackgroundImage
        End Get
        Set(ByVal value As Image)
            Me.HsvGraphicSetControl1.pboxTransLv.BackgroundImage = value
        End Set
    End Property

    <System.ComponentModel.Description("透明度バーび背景画像の配置です")>
    Public Property TransparencyBackImageLayout() As System.Windows.Forms.ImageLayout
        Get
            Return Me.HsvGraphicSetControl1.pboxTransLv.BackgroundImageLayout
        End Get
        Set(ByVal value As System.Windows.Forms.ImageLayout)
            Me.HsvGraphicSetControl1.pboxTransLv.BackgroundImageLayout = value
        End Set
    End Property

    Private Sub btnChangeMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangeMode.Click
        ' Switching modes copies no color; it relies on the handlers having kept both children in
        ' sync, and visibility changes only through the Mode setter.
        Select Case Me.Mode
            Case ColorMode.HSV
                Me.Mode = ColorMode.RGB

            Case ColorMode.RGB
                Me.Mode = ColorMode.HSV

        End Select
    End Sub
End Class
