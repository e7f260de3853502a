<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RGBColorSetControl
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblRedLv = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblGreenLv = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblBlueLv = New System.Windows.Forms.Label()
        Me.btnRedLvUp = New System.Windows.Forms.Button()
        Me.btnRedLvDown = New System.Windows.Forms.Button()
        Me.btnGreenLvUp = New System.Windows.Forms.Button()
        Me.btnGreenLvDown = New System.Windows.Forms.Button()
        Me.btnBlueLvUp = New System.Windows.Forms.Button()
        Me.btnBlueLvDown = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblAlfaLv = New System.Windows.Forms.Label()
        Me.btnAlfaLvUp = New System.Windows.Forms.Button()
        Me.btnAlfaLvDown = New System.Windows.Forms.Button()
        Me.pboxSelected = New System.Windows.Forms.PictureBox()
        Me.pboxAlfaLv = New System.Windows.Forms.PictureBox()
        Me.pboxBlueLv = New System.Windows.Forms.PictureBox()
        Me.pboxGreenLv = New System.Windows.Forms.PictureBox()
        Me.pboxRedLv = New System.Windows.Forms.PictureBox()
        Me.pboxColorSelect = New System.Windows.Forms.PictureBox()
        CType(Me.pboxSelected, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pboxAlfaLv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pboxBlueLv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pboxGreenLv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pboxRedLv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pboxColorSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(4, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(13, 12)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "R"
        '
        'lblRedLv
        '
        Me.lblRedLv.BackColor = System.Drawing.Color.Transparent
        Me.lblRedLv.Location = New System.Drawing.Point(23, 5)
        Me.lblRedLv.Name = "lblRedLv"
        Me.lblRedLv.Size = New System.Drawing.Size(39, 12)
        Me.lblRedLv.TabIndex = 3
        Me.lblRedLv.Text = "255"
        Me.lblRedLv.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.ForeColor = System.Drawing.Color.Green
        Me.Label3.Location = New System.Drawing.Point(4, 45)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(13, 12)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "G"
        '
        'lblGreenLv
        '
        Me.lblGreenLv.BackColor = System.Drawing.Color.Transparent
        Me.lblGreenLv.Location = New System.Drawing.Point(23, 45)
        Me.lblGreenLv.Name = "lblGreenLv"
        Me.lblGreenLv.Size = New System.Drawing.Size(39, 12)
        Me.lblGreenLv.TabIndex = 3
        Me.lblGreenLv.Text = "255"
        Me.lblGreenLv.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(4, 85)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(13, 12)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "B"
        '
        'lblBlueLv
        '
        Me.lblBlueLv.BackColor = System.Drawing.Color.Transparent
        Me.lblBlueLv.Location = New System.Drawing.Point(23, 85)
        Me.lblBlueLv.Name = "lblBlueLv"
        Me.lblBlueLv.Size = New System.Drawing.Size(39, 12)
        Me.lblBlueLv.TabIndex = 3
        Me.lblBlueLv.Text = "255"
        Me.lblBlueLv.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnRedLvUp
        '
        Me.btnRedLvUp.FlatAppearance.BorderSize = 0
        Me.btnRedLvUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRedLvUp.Location = New System.Drawing.Point(62, 9)
        Me.btnRedLvUp.Name = "btnRedLvUp"
        Me.btnRedLvUp.Size = New System.Drawing.Size(17, 17)
        Me.btnRedLvUp.TabIndex = 4
        Me.btnRedLvUp.Text = "▲"
        Me.btnRedLvUp.UseVisualStyleBackColor = True
        '
        'btnRedLvDown
        '
        Me.btnRedLvDown.FlatAppearance.BorderSize = 0
        Me.btnRedLvDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRedLvDown.Location = New System.Drawing.Point(62, 27)
        Me.btnRedLvDown.Name = "btnRedLvDown"
        Me.btnRedLvDown.Size = New System.Drawing.Size(17, 17)
        Me.btnRedLvDown.TabIndex = 4
        Me.btnRedLvDown.Text = "▼"
        Me.btnRedLvDown.UseVisualStyleBackColor = True
        '
        'btnGreenLvUp
        '
        Me.btnGreenLvUp.FlatAppearance.BorderSize = 0
        Me.btnGreenLvUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGreenLvUp.Location = New System.Drawing.Point(62, 49)
        Me.btnGreenLvUp.Name = "btnGreenLvUp"
        Me.btnGreenLvUp.Size = New System.Drawing.Size(17, 17)
        Me.btnGreenLvUp.TabIndex = 4
        Me.btnGreenLvUp.Text = "▲"
        Me.btnGreenLvUp.UseVisualStyleBackColor = True
        '
        'btnGreenLvDown
        '
        Me.btnGreenLvDown.FlatAppearance.BorderSize = 0
        Me.btnGreenLvDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGreenLvDown.Location = New System.Drawing.Point(62, 67)
        Me.btnGreenLvDown.Name = "btnGreenLvDown"
        Me.btnGreenLvDown.Size = New System.Drawing.Size(17, 17)
        Me.btnGreenLvDown.TabIndex = 4
        Me.btnGreenLvDown.Text = "▼"
        Me.btnGreenLvDown.UseVisualStyleBackColor = True
        '
        'btnBlueLvUp
        '
        Me.btnBlueLvUp.FlatAppearance.BorderSize = 0
        Me.btnBlueLvUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBlueLvUp.Location = New System.Drawing.Point(62, 90)
        Me.btnBlueLvUp.Name = "btnBlueLvUp"
        Me.btnBlueLvUp.Size = New System.Drawing.Size(17, 17)
        Me.btnBlueLvUp.TabIndex = 4
        Me.btnBlueLvUp.Text = "▲"
        Me.btnBlueLvUp.UseVisualStyleBackColor = True
        '
        'btnBlueLvDown
        '
        Me.btnBlueLvDown.FlatAppearance.BorderSize = 0
        Me.btnBlueLvDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBlueLvDown.Location = New System.Drawing.Point(62, 108)
        Me.btnBlueLvDown.Name = "btnBlueLvDown"
        Me.btnBlueLvDown.Size = New System.Drawing.Size(17, 17)
        Me.btnBlueLvDown.TabIndex = 4
        Me.btnBlueLvDown.Text = "▼"
        Me.btnBlueLvDown.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(4, 125)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(17, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "α"
        '
        'lblAlfaLv
        '
        Me.lblAlfaLv.BackColor = System.Drawing.Color.Transparent
        Me.lblAlfaLv.Location = New System.Drawing.Point(23, 125)
        Me.lblAlfaLv.Name = "lblAlfaLv"
        Me.lblAlfaLv.Size = New System.Drawing.Size(39, 12)
        Me.lblAlfaLv.TabIndex = 3
        Me.lblAlfaLv.Text = "255"
        Me.lblAlfaLv.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnAlfaLvUp
        '
        Me.btnAlfaLvUp.FlatAppearance.BorderSize = 0
        Me.btnAlfaLvUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAlfaLvUp.Location = New System.Drawing.Point(62, 130)
        Me.btnAlfaLvUp.Name = "btnAlfaLvUp"
        Me.btnAlfaLvUp.Size = New System.Drawing.Size(17, 17)
        Me.btnAlfaLvUp.TabIndex = 4
        Me.btnAlfaLvUp.Text = "▲"
        Me.btnAlfaLvUp.UseVisualStyleBackColor = True
        '
        'btnAlfaLvDown
        '
        Me.btnAlfaLvDown.FlatAppearance.BorderSize = 0
        Me.btnAlfaLvDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAlfaLvDown.Location = New System.Drawing.Point(62, 148)
        Me.btnAlfaLvDown.Name = "btnAlfaLvDown"
        Me.btnAlfaLvDown.Size = New System.Drawing.Size(17, 17)
        Me.btnAlfaLvDown.TabIndex = 4
        Me.btnAlfaLvDown.Text = "▼"
        Me.btnAlfaLvDown.UseVisualStyleBackColor = True
        '
        'pboxSelected
        '
        Me.pboxSelected.BackColor = System.Drawing.Color.White
        Me.pboxSelected.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pboxSelected.Location = New System.Drawing.Point(90, 134)
        Me.pboxSelected.Name = "pboxSelected"
        Me.pboxSelected.Size = New System.Drawing.Size(102, 23)
        Me.pboxSelected.TabIndex = 5
        Me.pboxSelected.TabStop = False
        '
        'pboxAlfaLv
        '
        Me.pboxAlfaLv.BackColor = System.Drawing.Color.White
        Me.pboxAlfaLv.BackgroundImage = My.Resources.Resources.黒
        Me.pboxAlfaLv.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pboxAlfaLv.Location = New System.Drawing.Point(6, 138)
        Me.pboxAlfaLv.Name = "pboxAlfaLv"
        Me.pboxAlfaLv.Size = New System.Drawing.Size(51, 15)
        Me.pboxAlfaLv.TabIndex = 1
        Me.pboxAlfaLv.TabStop = False
        '
        'pboxBlueLv
        '
        Me.pboxBlueLv.BackColor = System.Drawing.Color.White
        Me.pboxBlueLv.BackgroundImage = My.Resources.Resources.青
        Me.pboxBlueLv.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pboxBlueLv.Location = New System.Drawing.Point(6, 98)
        Me.pboxBlueLv.Name = "pboxBlueLv"
        Me.pboxBlueLv.Size = New System.Drawing.Size(51, 15)
        Me.pboxBlueLv.TabIndex = 1
        Me.pboxBlueLv.TabStop = False
        '
        'pboxGreenLv
        '
        Me.pboxGreenLv.BackColor = System.Drawing.Color.White
        Me.pboxGreenLv.BackgroundImage = My.Resources.Resources.緑
        Me.pboxGreenLv.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pboxGreenLv.Location = New System.Drawing.Point(6, 58)
        Me.pboxGreenLv.Name = "pboxGreenLv"
        Me.pboxGreenLv.Size = New System.Drawing.Size(51, 15)
        Me.pboxGreenLv.TabIndex = 1
        Me.pboxGreenLv.TabStop = False
        '
        'pboxRedLv
        '
        Me.pboxRedLv.BackColor = System.Drawing.Color.White
        Me.pboxRedLv.BackgroundImage = My.Resources.Resources.赤
        Me.pboxRedLv.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pboxRedLv.Location = New System.Drawing.Point(6, 18)
        Me.pboxRedLv.Name = "pboxRedLv"
        Me.pboxRedLv.Size = New System.Drawing.Size(51, 15)
        Me.pboxRedLv.TabIndex = 1
        Me.pboxRedLv.TabStop = False
        '
        'pboxColorSelect
        '
        Me.pboxColorSelect.BackColor = System.Drawing.Color.White
        Me.pboxColorSelect.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pboxColorSelect.Image = My.Resources.Resources.色
        Me.pboxColorSelect.Location = New System.Drawing.Point(90, 18)
        Me.pboxColorSelect.Name = "pboxColorSelect"
        Me.pboxColorSelect.Size = New System.Drawing.Size(102, 102)
        Me.pboxColorSelect.TabIndex = 0
        Me.pboxColorSelect.TabStop = False
        '
        'RGBColorSetControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pboxSelected)
        Me.Controls.Add(Me.pboxAlfaLv)
        Me.Controls.Add(Me.pboxBlueLv)
        Me.Controls.Add(Me.pboxGreenLv)
        Me.Controls.Add(Me.pboxRedLv)
        Me.Controls.Add(Me.btnAlfaLvDown)
        Me.Controls.Add(Me.btnBlueLvDown)
        Me.Controls.Add(Me.btnGreenLvDown)
        Me.Controls.Add(Me.btnAlfaLvUp)
        Me.Controls.Add(Me.btnRedLvDown)
        Me.Controls.Add(Me.btnBlueLvUp)
        Me.Controls.Add(Me.btnGreenLvUp)
        Me.Controls.Add(Me.lblAlfaLv)
        Me.Controls.Add(Me.btnRedLvUp)
        Me.Controls.Add(Me.lblBlueLv)
        Me.Controls.Add(Me.lblGreenLv)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblRedLv)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pboxColorSelect)
        Me.Name = "RGBColorSetControl"
        Me.Size = New System.Drawing.Size(200, 170)
        CType(Me.pboxSelected, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pboxAlfaLv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pboxBlueLv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pboxGreenLv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pboxRedLv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pboxColorSelect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pboxColorSelect As System.Windows.Forms.PictureBox
    Friend WithEvents pboxRedLv As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblRedLv As System.Windows.Forms.Label
    Friend WithEvents pboxGreenLv As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblGreenLv As System.Windows.Forms.Label
    Friend WithEvents pboxBlueLv As System.Windows.Forms.PictureBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblBlueLv As System.Windows.Forms.Label
    Friend WithEvents btnRedLvUp As System.Windows.Forms.Button
    Friend WithEvents btnRedLvDown As System.Windows.Forms.Button
    Friend WithEvents btnGreenLvUp As System.Windows.Forms.Button
    Friend WithEvents btnGreenLvDown As System.Windows.Forms.Button
    Friend WithEvents btnBlueLvUp As System.Windows.Forms.Button
    Friend WithEvents btnBlueLvDown As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblAlfaLv As System.Windows.Forms.Label
    Friend WithEvents btnAlfaLvUp As System.Windows.Forms.Button
    Friend WithEvents btnAlfaLvDown As System.Windows.Forms.Button
    Friend WithEvents pboxAlfaLv As System.Windows.Forms.PictureBox
    Friend WithEvents pboxSelected As System.Windows.Forms.PictureBox

End Class
