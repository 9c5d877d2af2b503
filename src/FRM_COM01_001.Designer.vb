<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_COM01_001
    Inherits System.Windows.Forms.Form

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
        Me.pnlTitle = New System.Windows.Forms.Panel()
        Me.lblFrmTitle = New System.Windows.Forms.Label()
        Me.pnl1 = New System.Windows.Forms.Panel()
        Me.pnlFoot = New System.Windows.Forms.Panel()
        Me.btnF1 = New System.Windows.Forms.Button()
        Me.btnF2 = New System.Windows.Forms.Button()
        Me.btnF3 = New System.Windows.Forms.Button()
        Me.btnF4 = New System.Windows.Forms.Button()
        Me.btnF5 = New System.Windows.Forms.Button()
        Me.btnF6 = New System.Windows.Forms.Button()
        Me.btnF7 = New System.Windows.Forms.Button()
        Me.btnF8 = New System.Windows.Forms.Button()
        Me.btnF9 = New System.Windows.Forms.Button()
        Me.btnF10 = New System.Windows.Forms.Button()
        Me.btnF11 = New System.Windows.Forms.Button()
        Me.btnF12 = New System.Windows.Forms.Button()
        Me.pnlTitle.SuspendLayout()
        Me.pnlFoot.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTitle
        '
        Me.pnlTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.pnlTitle.Controls.Add(Me.lblFrmTitle)
        Me.pnlTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTitle.Location = New System.Drawing.Point(0, 0)
        Me.pnlTitle.Name = "pnlTitle"
        Me.pnlTitle.Size = New System.Drawing.Size(792, 34)
        Me.pnlTitle.TabIndex = 0
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFrmTitle.ForeColor = System.Drawing.Color.White
        Me.lblFrmTitle.Location = New System.Drawing.Point(12, 2)
        Me.lblFrmTitle.Name = "lblFrmTitle"
        Me.lblFrmTitle.Size = New System.Drawing.Size(600, 30)
        Me.lblFrmTitle.TabIndex = 0
        Me.lblFrmTitle.Text = "タイトル"
        Me.lblFrmTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnl1
        '
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Name = "pnl1"
        Me.pnl1.Size = New System.Drawing.Size(792, 490)
        Me.pnl1.TabIndex = 1
        '
        'pnlFoot
        '
        Me.pnlFoot.Controls.Add(Me.btnF1)
        Me.pnlFoot.Controls.Add(Me.btnF2)
        Me.pnlFoot.Controls.Add(Me.btnF3)
        Me.pnlFoot.Controls.Add(Me.btnF4)
        Me.pnlFoot.Controls.Add(Me.btnF5)
        Me.pnlFoot.Controls.Add(Me.btnF6)
        Me.pnlFoot.Controls.Add(Me.btnF7)
        Me.pnlFoot.Controls.Add(Me.btnF8)
        Me.pnlFoot.Controls.Add(Me.btnF9)
        Me.pnlFoot.Controls.Add(Me.btnF10)
        Me.pnlFoot.Controls.Add(Me.btnF11)
        Me.pnlFoot.Controls.Add(Me.btnF12)
        Me.pnlFoot.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFoot.Location = New System.Drawing.Point(0, 524)
        Me.pnlFoot.Name = "pnlFoot"
        Me.pnlFoot.Size = New System.Drawing.Size(792, 42)
        Me.pnlFoot.TabIndex = 2
        '
        'btnF1
        '
        Me.btnF1.Location = New System.Drawing.Point(4, 4)
        Me.btnF1.Name = "btnF1"
        Me.btnF1.Size = New System.Drawing.Size(60, 34)
        Me.btnF1.TabIndex = 0
        Me.btnF1.Text = "F1"
        Me.btnF1.UseVisualStyleBackColor = True
        '
        'btnF2
        '
        Me.btnF2.Location = New System.Drawing.Point(68, 4)
        Me.btnF2.Name = "btnF2"
        Me.btnF2.Size = New System.Drawing.Size(60, 34)
        Me.btnF2.TabIndex = 1
        Me.btnF2.Text = "F2"
        Me.btnF2.UseVisualStyleBackColor = True
        '
        'btnF3
        '
        Me.btnF3.Location = New System.Drawing.Point(132, 4)
        Me.btnF3.Name = "btnF3"
        Me.btnF3.Size = New System.Drawing.Size(60, 34)
        Me.btnF3.TabIndex = 2
        Me.btnF3.Text = "F3"
        Me.btnF3.UseVisualStyleBackColor = True
        '
        'btnF4
        '
        Me.btnF4.Location = New System.Drawing.Point(196, 4)
        Me.btnF4.Name = "btnF4"
        Me.btnF4.Size = New System.Drawing.Size(60, 34)
        Me.btnF4.TabIndex = 3
        Me.btnF4.Text = "F4"
        Me.btnF4.UseVisualStyleBackColor = True
        '
        'btnF5
        '
        Me.btnF5.Location = New System.Drawing.Point(266, 4)
        Me.btnF5.Name = "btnF5"
        Me.btnF5.Size = New System.Drawing.Size(60, 34)
        Me.btnF5.TabIndex = 4
        Me.btnF5.Text = "F5"
        Me.btnF5.UseVisualStyleBackColor = True
        '
        'btnF6
        '
        Me.btnF6.Location = New System.Drawing.Point(330, 4)
        Me.btnF6.Name = "btnF6"
        Me.btnF6.Size = New System.Drawing.Size(60, 34)
        Me.btnF6.TabIndex = 5
        Me.btnF6.Text = "F6"
        Me.btnF6.UseVisualStyleBackColor = True
        '
        'btnF7
        '
        Me.btnF7.Location = New System.Drawing.Point(394, 4)
        Me.btnF7.Name = "btnF7"
        Me.btnF7.Size = New System.Drawing.Size(60, 34)
        Me.btnF7.TabIndex = 6
        Me.btnF7.Text = "F7"
        Me.btnF7.UseVisualStyleBackColor = True
        '
        'btnF8
        '
        Me.btnF8.Location = New System.Drawing.Point(458, 4)
        Me.btnF8.Name = "btnF8"
        Me.btnF8.Size = New System.Drawing.Size(60, 34)
        Me.btnF8.TabIndex = 7
        Me.btnF8.Text = "F8"
        Me.btnF8.UseVisualStyleBackColor = True
        '
        'btnF9
        '
        Me.btnF9.Location = New System.Drawing.Point(528, 4)
        Me.btnF9.Name = "btnF9"
        Me.btnF9.Size = New System.Drawing.Size(60, 34)
        Me.btnF9.TabIndex = 8
        Me.btnF9.Text = "F9"
        Me.btnF9.UseVisualStyleBackColor = True
        '
        'btnF10
        '
        Me.btnF10.Location = New System.Drawing.Point(592, 4)
        Me.btnF10.Name = "btnF10"
        Me.btnF10.Size = New System.Drawing.Size(60, 34)
        Me.btnF10.TabIndex = 9
        Me.btnF10.Text = "F10"
        Me.btnF10.UseVisualStyleBackColor = True
        '
        'btnF11
        '
        Me.btnF11.Location = New System.Drawing.Point(656, 4)
        Me.btnF11.Name = "btnF11"
        Me.btnF11.Size = New System.Drawing.Size(60, 34)
        Me.btnF11.TabIndex = 10
        Me.btnF11.Text = "F11"
        Me.btnF11.UseVisualStyleBackColor = True
        '
        'btnF12
        '
        Me.btnF12.Location = New System.Drawing.Point(720, 4)
        Me.btnF12.Name = "btnF12"
        Me.btnF12.Size = New System.Drawing.Size(60, 34)
        Me.btnF12.TabIndex = 11
        Me.btnF12.Text = "終了"
        Me.btnF12.UseVisualStyleBackColor = True
        '
        'FRM_COM01_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Controls.Add(Me.pnl1)
        Me.Controls.Add(Me.pnlFoot)
        Me.Controls.Add(Me.pnlTitle)
        Me.KeyPreview = True
        Me.Name = "FRM_COM01_001"
        Me.Text = "FRM_COM01_001"
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlFoot.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTitle As System.Windows.Forms.Panel
    Friend WithEvents lblFrmTitle As System.Windows.Forms.Label
    Friend WithEvents pnl1 As System.Windows.Forms.Panel
    Friend WithEvents pnlFoot As System.Windows.Forms.Panel
    Friend WithEvents btnF1 As System.Windows.Forms.Button
    Friend WithEvents btnF2 As System.Windows.Forms.Button
    Friend WithEvents btnF3 As System.Windows.Forms.Button
    Friend WithEvents btnF4 As System.Windows.Forms.Button
    Friend WithEvents btnF5 As System.Windows.Forms.Button
    Friend WithEvents btnF6 As System.Windows.Forms.Button
    Friend WithEvents btnF7 As System.Windows.Forms.Button
    Friend WithEvents btnF8 As System.Windows.Forms.Button
    Friend WithEvents btnF9 As System.Windows.Forms.Button
    Friend WithEvents btnF10 As System.Windows.Forms.Button
    Friend WithEvents btnF11 As System.Windows.Forms.Button
    Friend WithEvents btnF12 As System.Windows.Forms.Button
End Class
