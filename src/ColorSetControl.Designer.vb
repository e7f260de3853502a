<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ColorSetControl
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim ColorHSV1 As GraphicSet.HsvColorSetControl.ColorHSV = New GraphicSet.HsvColorSetControl.ColorHSV
        Me.RgbSet = New GraphicSet.RGBColorSetControl
        Me.HsvSet = New GraphicSet.HsvColorSetControl
        Me.SuspendLayout()
        '
        'RgbSet
        '
        Me.RgbSet.ButtonVisible = True
        Me.RgbSet.Color = System.Drawing.Color.White
        Me.RgbSet.Location = New System.Drawing.Point(-1, 0)
        Me.RgbSet.Name = "RgbSet"
        Me.RgbSet.Size = New System.Drawing.Size(200, 170)
        Me.RgbSet.TabIndex = 7
        '
        'HsvSet
        '
        Me.HsvSet.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        ColorHSV1.H = 0
        ColorHSV1.S = 0
        ColorHSV1.V = 100
        Me.HsvSet.HSV = ColorHSV1
        Me.HsvSet.Location = New System.Drawing.Point(-1, 167)
        Me.HsvSet.Name = "HsvSet"
        Me.HsvSet.Size = New System.Drawing.Size(200, 130)
        Me.HsvSet.TabIndex = 6
        '
        'ColorSetControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.RgbSet)
        Me.Controls.Add(Me.HsvSet)
        Me.Name = "ColorSetControl"
        Me.Size = New System.Drawing.Size(200, 300)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HsvSet As GraphicSet.HsvColorSetControl
    Friend WithEvents RgbSet As GraphicSet.RGBColorSetControl

End Class
