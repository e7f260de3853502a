<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BrushSetControl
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
        Me.pboxBrushDisp = New System.Windows.Forms.PictureBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cboxAntiAlias = New System.Windows.Forms.CheckBox
        CType(Me.pboxBrushDisp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pboxBrushDisp
        '
        Me.pboxBrushDisp.BackColor = System.Drawing.Color.White
        Me.pboxBrushDisp.Location = New System.Drawing.Point(0, 0)
        Me.pboxBrushDisp.Name = "pboxBrushDisp"
        Me.pboxBrushDisp.Size = New System.Drawing.Size(40, 40)
        Me.pboxBrushDisp.TabIndex = 0
        Me.pboxBrushDisp.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.pboxBrushDisp)
        Me.Panel1.Location = New System.Drawing.Point(4, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(44, 44)
        Me.Panel1.TabIndex = 1
        '
        'cboxAntiAlias
        '
        Me.cboxAntiAlias.Appearance = System.Windows.Forms.Appearance.Button
        Me.cboxAntiAlias.Checked = True
        Me.cboxAntiAlias.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cboxAntiAlias.Location = New System.Drawing.Point(54, 4)
        Me.cboxAntiAlias.Name = "cboxAntiAlius"
        Me.cboxAntiAlias.Size = New System.Drawing.Size(84, 44)
        Me.cboxAntiAlias.TabIndex = 2
        Me.cboxAntiAlias.Text = "アンチエイリアス"
        Me.cboxAntiAlias.UseVisualStyleBackColor = True
        '
        'BrushSetControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cboxAntiAlias)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "BrushSetControl"
        Me.Size = New System.Drawing.Size(143, 53)
        CType(Me.pboxBrushDisp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pboxBrushDisp As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cboxAntiAlias As System.Windows.Forms.CheckBox

End Class
