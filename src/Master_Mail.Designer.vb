<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Master_Mail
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Master_Mail))
		Me.Smtp_Box = New System.Windows.Forms.TextBox()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Button_Cancel = New System.Windows.Forms.Button()
		Me.Button_Ok = New System.Windows.Forms.Button()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.SuspendLayout()
		'
		'Smtp_Box
		'
		Me.Smtp_Box.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(211, Byte), Integer))
		Me.Smtp_Box.Location = New System.Drawing.Point(29, 31)
		Me.Smtp_Box.Name = "Smtp_Box"
		Me.Smtp_Box.Size = New System.Drawing.Size(240, 19)
		Me.Smtp_Box.TabIndex = 6
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Location = New System.Drawing.Point(12, 9)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(68, 12)
		Me.Label1.TabIndex = 8
		Me.Label1.Text = "SMTPを指定"
		'
		'Button_Cancel
		'
		Me.Button_Cancel.Location = New System.Drawing.Point(212, 161)
		Me.Button_Cancel.Name = "Button_Cancel"
		Me.Button_Cancel.Size = New System.Drawing.Size(75, 23)
		Me.Button_Cancel.TabIndex = 13
		Me.Button_Cancel.Text = "CANCEL"
		Me.Button_Cancel.UseVisualStyleBackColor = True
		'
		'Button_Ok
		'
		Me.Button_Ok.Location = New System.Drawing.Point(131, 161)
		Me.Button_Ok.Name = "Button_Ok"
		Me.Button_Ok.Size = New System.Drawing.Size(75, 23)
		Me.Button_Ok.TabIndex = 12
		Me.Button_Ok.Text = "送信"
		Me.Button_Ok.UseVisualStyleBackColor = True
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Location = New System.Drawing.Point(86, 56)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(195, 12)
		Me.Label2.TabIndex = 14
		Me.Label2.Text = "※ご自身のメールソフト等に使われている"
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Location = New System.Drawing.Point(106, 79)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(175, 12)
		Me.Label3.TabIndex = 15
		Me.Label3.Text = "　SMTPサーバーを入力してください。"
		'
		'Master_Mail
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackgroundImage = My.Resources.Resources.BackGround2
		Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
		Me.ClientSize = New System.Drawing.Size(294, 196)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Button_Cancel)
		Me.Controls.Add(Me.Button_Ok)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Smtp_Box)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Name = "Master_Mail"
		Me.Text = "Mail"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents Smtp_Box As System.Windows.Forms.TextBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Button_Cancel As System.Windows.Forms.Button
	Friend WithEvents Button_Ok As System.Windows.Forms.Button
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
