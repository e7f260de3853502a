<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ColorSetControl2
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
        Dim ColorHSV2 As GraphicSet.HsvColorSetControl.ColorHSV = New GraphicSet.HsvColorSetControl.ColorHSV
        Me.btnChangeMode = New System.Windows.Forms.Button
        Me.HsvGraphicSetControl1 = New GraphicSet.HsvGraphicSetControl
        Me.RgbColorSetControl1 = New GraphicSet.RGBColorSetControl
        Me.SuspendLayout()
        ' 
        ' btnChangeMode
        ' 
        Me.btnChangeMode.Location = New System.Drawing.Point(9, 206)
        Me.btnChangeMode.Name = "btnChangeMode"
        Me.btnChangeMode.Size = New System.Drawing.Size(75, 23)
        Me.btnChangeMode.TabIndex = 1
        Me.btnChangeMode.Text = "モード切替"
        Me.btnChangeMode.UseVisualStyleBackColor = True
        ' 
        ' HsvGraphicSetControl1
        ' 
        Me.HsvGraphicSetControl1.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.HsvGraphicSetControl1.CursorColor = System.Drawing.Color.Gray
        Me.HsvGraphicSetControl1.H = 0
        Me.HsvGraphicSetControl1.Location = New System.Drawing.Point(9, 0)
        Me.HsvGraphicSetControl1.Name = "HsvGraphicSetControl1"
        Me.HsvGraphicSetControl1.S = 0
        Me.HsvGraphicSetControl1.Size = New System.Drawing.Size(180, 210)
        Me.HsvGraphicSetControl1.TabIndex = 0
        Me.HsvGraphicSetControl1.Transparency = 255
        Me.HsvGraphicSetControl1.TransparencyTitle = "透明度"
        Me.HsvGraphicSetControl1.V = 100
        ' 
        ' RgbColorSetControl1
        ' 
        Me.RgbColorSetControl1.ButtonVisible = True
        Me.RgbColorSetControl1.Color = System.Drawing.Color.White
        Me.RgbColorSetControl1.Location = New System.Drawing.Point(1, 17)
        Me.RgbColorSetControl1.Name = "RgbColorSetControl1"
        Me.RgbColorSetControl1.Size = New System.Drawing.Size(200, 170)
        Me.RgbColorSetControl1.TabIndex = 0
        ' 
        ' ColorSetControl2
        ' 
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnChangeMode)
        Me.Controls.Add(Me.HsvGraphicSetControl1)
        Me.Controls.Add(Me.RgbColorSetControl1)
        Me.Name = "ColorSetControl2"
        Me.Size = New System.Drawing.Size(200, 235)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HsvGraphicSetControl1 As GraphicSet.HsvGraphicSetControl
    Friend WithEvents RgbColorSetControl1 As GraphicSet.RGBColorSetControl
    Friend WithEvents btnChangeMode As System.Windows.Forms.Button

End Class
