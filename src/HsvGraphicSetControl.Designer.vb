<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HsvGraphicSetControl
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.pboxTransLv = New System.Windows.Forms.PictureBox
        Me.pboxSVplate = New System.Windows.Forms.PictureBox
        Me.pboxColorCircle = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        CType(Me.pboxTransLv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pboxSVplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pboxColorCircle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 170)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "透明度"
        '
        'pboxTransLv
        '
        Me.pboxTransLv.BackColor = System.Drawing.Color.White
        Me.pboxTransLv.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pboxTransLv.Location = New System.Drawing.Point(9, 184)
        Me.pboxTransLv.Name = "pboxTransLv"
        Me.pboxTransLv.Size = New System.Drawing.Size(120, 17)
        Me.pboxTransLv.TabIndex = 2
        Me.pboxTransLv.TabStop = False
        '
        'pboxSVplate
        '
        Me.pboxSVplate.BackColor = System.Drawing.Color.White
        Me.pboxSVplate.Location = New System.Drawing.Point(49, 44)
        Me.pboxSVplate.Name = "pboxSVplate"
        Me.pboxSVplate.Size = New System.Drawing.Size(80, 80)
        Me.pboxSVplate.TabIndex = 1
        Me.pboxSVplate.TabStop = False
        '
        'pboxColorCircle
        '
        Me.pboxColorCircle.Location = New System.Drawing.Point(9, 3)
        Me.pboxColorCircle.Name = "pboxColorCircle"
        Me.pboxColorCircle.Size = New System.Drawing.Size(161, 161)
        Me.pboxColorCircle.TabIndex = 0
        Me.pboxColorCircle.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(135, 166)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(35, 35)
        Me.PictureBox1.TabIndex = 4
        Me.PictureBox1.TabStop = False
        '
        'HsvGraphicSetControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.pboxTransLv)
        Me.Controls.Add(Me.pboxSVplate)
        Me.Controls.Add(Me.pboxColorCircle)
        Me.Controls.Add(Me.Label1)
        Me.Name = "HsvGraphicSetControl"
        Me.Size = New System.Drawing.Size(180, 210)
        CType(Me.pboxTransLv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pboxSVplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pboxColorCircle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pboxColorCircle As System.Windows.Forms.PictureBox
    Friend WithEvents pboxSVplate As System.Windows.Forms.PictureBox
    Friend WithEvents pboxTransLv As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
End Class
