<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HsvColorSetControl
    Inherits System.Windows.Forms.UserControl

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblHLv = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblSLv = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblVLv = New System.Windows.Forms.Label
        Me.btnHLvUp = New System.Windows.Forms.Button
        Me.btnHLvDown = New System.Windows.Forms.Button
        Me.btnSLvDown = New System.Windows.Forms.Button
        Me.btnSLvUp = New System.Windows.Forms.Button
        Me.btnVLvUp = New System.Windows.Forms.Button
        Me.btnVLvDown = New System.Windows.Forms.Button
        Me.pboxVLv = New System.Windows.Forms.PictureBox
        Me.pboxSLv = New System.Windows.Forms.PictureBox
        Me.pboxHLv = New System.Windows.Forms.PictureBox
        CType(Me.pboxVLv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pboxSLv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pboxHLv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(23, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(13, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "H"
        '
        'lblHLv
        '
        Me.lblHLv.Location = New System.Drawing.Point(72, 9)
        Me.lblHLv.Name = "lblHLv"
        Me.lblHLv.Size = New System.Drawing.Size(43, 12)
        Me.lblHLv.TabIndex = 2
        Me.lblHLv.Text = "360"
        Me.lblHLv.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(23, 47)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(12, 12)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "S"
        '
        'lblSLv
        '
        Me.lblSLv.Location = New System.Drawing.Point(72, 47)
        Me.lblSLv.Name = "lblSLv"
        Me.lblSLv.Size = New System.Drawing.Size(43, 12)
        Me.lblSLv.TabIndex = 2
        Me.lblSLv.Text = "360"
        Me.lblSLv.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(23, 88)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(13, 12)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "V"
        '
        'lblVLv
        '
        Me.lblVLv.Location = New System.Drawing.Point(72, 88)
        Me.lblVLv.Name = "lblVLv"
        Me.lblVLv.Size = New System.Drawing.Size(43, 12)
        Me.lblVLv.TabIndex = 2
        Me.lblVLv.Text = "360"
        Me.lblVLv.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnHLvUp
        '
        Me.btnHLvUp.FlatAppearance.BorderSize = 0
        Me.btnHLvUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHLvUp.Font = New System.Drawing.Font("MS UI Gothic", 7.0!)
        Me.btnHLvUp.Location = New System.Drawing.Point(176, 21)
        Me.btnHLvUp.Name = "btnHLvUp"
        Me.btnHLvUp.Size = New System.Drawing.Size(20, 20)
        Me.btnHLvUp.TabIndex = 3
        Me.btnHLvUp.Text = "▲"
        Me.btnHLvUp.UseVisualStyleBackColor = True
        '
        'btnHLvDown
        '
        Me.btnHLvDown.FlatAppearance.BorderSize = 0
        Me.btnHLvDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHLvDown.Font = New System.Drawing.Font("MS UI Gothic", 7.0!)
        Me.btnHLvDown.Location = New System.Drawing.Point(3, 19)
        Me.btnHLvDown.Name = "btnHLvDown"
        Me.btnHLvDown.Size = New System.Drawing.Size(20, 20)
        Me.btnHLvDown.TabIndex = 3
        Me.btnHLvDown.Text = "▼"
        Me.btnHLvDown.UseVisualStyleBackColor = True
        '
        'btnSLvDown
        '
        Me.btnSLvDown.FlatAppearance.BorderSize = 0
        Me.btnSLvDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSLvDown.Font = New System.Drawing.Font("MS UI Gothic", 7.0!)
        Me.btnSLvDown.Location = New System.Drawing.Point(3, 59)
        Me.btnSLvDown.Name = "btnSLvDown"
        Me.btnSLvDown.Size = New System.Drawing.Size(20, 20)
        Me.btnSLvDown.TabIndex = 3
        Me.btnSLvDown.Text = "▼"
        Me.btnSLvDown.UseVisualStyleBackColor = True
        '
        'btnSLvUp
        '
        Me.btnSLvUp.FlatAppearance.BorderSize = 0
        Me.btnSLvUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSLvUp.Font = New System.Drawing.Font("MS UI Gothic", 7.0!)
        Me.btnSLvUp.Location = New System.Drawing.Point(176, 60)
        Me.btnSLvUp.Name = "btnSLvUp"
        Me.btnSLvUp.Size = New System.Drawing.Size(20, 20)
        Me.btnSLvUp.TabIndex = 3
        Me.btnSLvUp.Text = "▲"
        Me.btnSLvUp.UseVisualStyleBackColor = True
        '
        'btnVLvUp
        '
        Me.btnVLvUp.FlatAppearance.BorderSize = 0
        Me.btnVLvUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnVLvUp.Font = New System.Drawing.Font("MS UI Gothic", 7.0!)
        Me.btnVLvUp.Location = New System.Drawing.Point(177, 100)
        Me.btnVLvUp.Name = "btnVLvUp"
        Me.btnVLvUp.Size = New System.Drawing.Size(20, 20)
        Me.btnVLvUp.TabIndex = 3
        Me.btnVLvUp.Text = "▲"
        Me.btnVLvUp.UseVisualStyleBackColor = True
        '
        'btnVLvDown
        '
        Me.btnVLvDown.FlatAppearance.BorderSize = 0
        Me.btnVLvDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnVLvDown.Font = New System.Drawing.Font("MS UI Gothic", 7.0!)
        Me.btnVLvDown.Location = New System.Drawing.Point(3, 100)
        Me.btnVLvDown.Name = "btnVLvDown"
        Me.btnVLvDown.Size = New System.Drawing.Size(20, 20)
        Me.btnVLvDown.TabIndex = 3
        Me.btnVLvDown.Text = "▼"
        Me.btnVLvDown.UseVisualStyleBackColor = True
        '
        'pboxVLv
        '
        Me.pboxVLv.BackgroundImage = Global.GraphicSet.My.Resources.Resources.valueBar
        Me.pboxVLv.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pboxVLv.Location = New System.Drawing.Point(25, 103)
        Me.pboxVLv.Name = "pboxVLv"
        Me.pboxVLv.Size = New System.Drawing.Size(150, 15)
        Me.pboxVLv.TabIndex = 0
        Me.pboxVLv.TabStop = False
        '
        'pboxSLv
        '
        Me.pboxSLv.BackgroundImage = Global.GraphicSet.My.Resources.Resources.valueBar
        Me.pboxSLv.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pboxSLv.Location = New System.Drawing.Point(25, 62)
        Me.pboxSLv.Name = "pboxSLv"
        Me.pboxSLv.Size = New System.Drawing.Size(150, 15)
        Me.pboxSLv.TabIndex = 0
        Me.pboxSLv.TabStop = False
        '
        'pboxHLv
        '
        Me.pboxHLv.BackgroundImage = Global.GraphicSet.My.Resources.Resources.colorBar
        Me.pboxHLv.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pboxHLv.Location = New System.Drawing.Point(25, 24)
        Me.pboxHLv.Name = "pboxHLv"
        Me.pboxHLv.Size = New System.Drawing.Size(150, 15)
        Me.pboxHLv.TabIndex = 0
        Me.pboxHLv.TabStop = False
        '
        'HsvColorSetControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnVLvDown)
        Me.Controls.Add(Me.btnVLvUp)
        Me.Controls.Add(Me.btnSLvUp)
        Me.Controls.Add(Me.btnSLvDown)
        Me.Controls.Add(Me.btnHLvDown)
        Me.Controls.Add(Me.btnHLvUp)
        Me.Controls.Add(Me.pboxVLv)
        Me.Controls.Add(Me.pboxSLv)
        Me.Controls.Add(Me.pboxHLv)
        Me.Controls.Add(Me.lblVLv)
        Me.Controls.Add(Me.lblSLv)
        Me.Controls.Add(Me.lblHLv)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Name = "HsvColorSetControl"
        Me.Size = New System.Drawing.Size(200, 138)
        CType(Me.pboxVLv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pboxSLv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pboxHLv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pboxHLv As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblHLv As System.Windows.Forms.Label
    Friend WithEvents pboxSLv As System.Windows.Forms.PictureBox
    Friend WithEvents pboxVLv As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblSLv As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblVLv As System.Windows.Forms.Label
    Friend WithEvents btnHLvUp As System.Windows.Forms.Button
    Friend WithEvents btnHLvDown As System.Windows.Forms.Button
    Friend WithEvents btnSLvDown As System.Windows.Forms.Button
    Friend WithEvents btnSLvUp As System.Windows.Forms.Button
    Friend WithEvents btnVLvUp As System.Windows.Forms.Button
    Friend WithEvents btnVLvDown As System.Windows.Forms.Button
End Class
