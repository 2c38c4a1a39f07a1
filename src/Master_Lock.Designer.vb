<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Master_Lock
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Master_Lock))
		Me.Password_Label = New System.Windows.Forms.Label()
		Me.Input_Box = New System.Windows.Forms.TextBox()
		Me.Password2_Label = New System.Windows.Forms.Label()
		Me.CheckInput_Box = New System.Windows.Forms.TextBox()
		Me.Button_Cancel = New System.Windows.Forms.Button()
		Me.Button_Ok = New System.Windows.Forms.Button()
		Me.Lock_Radio = New System.Windows.Forms.RadioButton()
		Me.Unlock_Radio = New System.Windows.Forms.RadioButton()
		Me.Mail_Box = New System.Windows.Forms.TextBox()
		Me.Mail_Label = New System.Windows.Forms.Label()
		Me.Mail2_Label = New System.Windows.Forms.Label()
		Me.SuspendLayout()
		'
		'Password_Label
		'
		Me.Password_Label.AutoSize = True
		Me.Password_Label.BackColor = System.Drawing.Color.Transparent
		Me.Password_Label.Location = New System.Drawing.Point(12, 32)
		Me.Password_Label.Name = "Password_Label"
		Me.Password_Label.Size = New System.Drawing.Size(52, 12)
		Me.Password_Label.TabIndex = 6
		Me.Password_Label.Text = "パスワード"
		'
		'Input_Box
		'
		Me.Input_Box.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(211, Byte), Integer))
		Me.Input_Box.Location = New System.Drawing.Point(104, 29)
		Me.Input_Box.Name = "Input_Box"
		Me.Input_Box.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.Input_Box.Size = New System.Drawing.Size(168, 19)
		Me.Input_Box.TabIndex = 5
		'
		'Password2_Label
		'
		Me.Password2_Label.AutoSize = True
		Me.Password2_Label.BackColor = System.Drawing.Color.Transparent
		Me.Password2_Label.Location = New System.Drawing.Point(12, 57)
		Me.Password2_Label.Name = "Password2_Label"
		Me.Password2_Label.Size = New System.Drawing.Size(84, 12)
		Me.Password2_Label.TabIndex = 8
		Me.Password2_Label.Text = "パスワード(確認)"
		'
		'CheckInput_Box
		'
		Me.CheckInput_Box.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(211, Byte), Integer))
		Me.CheckInput_Box.Location = New System.Drawing.Point(104, 53)
		Me.CheckInput_Box.Name = "CheckInput_Box"
		Me.CheckInput_Box.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.CheckInput_Box.Size = New System.Drawing.Size(168, 19)
		Me.CheckInput_Box.TabIndex = 9
		'
		'Button_Cancel
		'
		Me.Button_Cancel.BackColor = System.Drawing.SystemColors.Control
		Me.Button_Cancel.Location = New System.Drawing.Point(212, 161)
		Me.Button_Cancel.Name = "Button_Cancel"
		Me.Button_Cancel.Size = New System.Drawing.Size(75, 23)
		Me.Button_Cancel.TabIndex = 11
		Me.Button_Cancel.Text = "CANCEL"
		Me.Button_Cancel.UseVisualStyleBackColor = True
		'
		'Button_Ok
		'
		Me.Button_Ok.BackColor = System.Drawing.SystemColors.Control
		Me.Button_Ok.Location = New System.Drawing.Point(131, 161)
		Me.Button_Ok.Name = "Button_Ok"
		Me.Button_Ok.Size = New System.Drawing.Size(75, 23)
		Me.Button_Ok.TabIndex = 10
		Me.Button_Ok.Text = "OK"
		Me.Button_Ok.UseVisualStyleBackColor = True
		'
		'Lock_Radio
		'
		Me.Lock_Radio.AutoSize = True
		Me.Lock_Radio.BackColor = System.Drawing.Color.Transparent
		Me.Lock_Radio.Location = New System.Drawing.Point(12, 7)
		Me.Lock_Radio.Name = "Lock_Radio"
		Me.Lock_Radio.Size = New System.Drawing.Size(71, 16)
		Me.Lock_Radio.TabIndex = 12
		Me.Lock_Radio.TabStop = True
		Me.Lock_Radio.Text = "ロック使用"
		Me.Lock_Radio.UseVisualStyleBackColor = False
		'
		'Unlock_Radio
		'
		Me.Unlock_Radio.AutoSize = True
		Me.Unlock_Radio.BackColor = System.Drawing.Color.Transparent
		Me.Unlock_Radio.Location = New System.Drawing.Point(112, 7)
		Me.Unlock_Radio.Name = "Unlock_Radio"
		Me.Unlock_Radio.Size = New System.Drawing.Size(83, 16)
		Me.Unlock_Radio.TabIndex = 13
		Me.Unlock_Radio.TabStop = True
		Me.Unlock_Radio.Text = "ロック未使用"
		Me.Unlock_Radio.UseVisualStyleBackColor = False
		'
		'Mail_Box
		'
		Me.Mail_Box.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(211, Byte), Integer))
		Me.Mail_Box.Location = New System.Drawing.Point(104, 120)
		Me.Mail_Box.Name = "Mail_Box"
		Me.Mail_Box.Size = New System.Drawing.Size(168, 19)
		Me.Mail_Box.TabIndex = 14
		'
		'Mail_Label
		'
		Me.Mail_Label.AutoSize = True
		Me.Mail_Label.BackColor = System.Drawing.Color.Transparent
		Me.Mail_Label.Location = New System.Drawing.Point(57, 81)
		Me.Mail_Label.Name = "Mail_Label"
		Me.Mail_Label.Size = New System.Drawing.Size(134, 12)
		Me.Mail_Label.TabIndex = 15
		Me.Mail_Label.Text = "(任意)メールアドレスを入力"
		'
		'Mail2_Label
		'
		Me.Mail2_Label.AutoSize = True
		Me.Mail2_Label.BackColor = System.Drawing.Color.Transparent
		Me.Mail2_Label.ForeColor = System.Drawing.Color.Red
		Me.Mail2_Label.Location = New System.Drawing.Point(57, 101)
		Me.Mail2_Label.Name = "Mail2_Label"
		Me.Mail2_Label.Size = New System.Drawing.Size(215, 12)
		Me.Mail2_Label.TabIndex = 16
		Me.Mail2_Label.Text = "ﾊﾟｽﾜｰﾄﾞを忘れてしまった時に送信できます。"
		'
		'Master_Lock
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.Black
		Me.BackgroundImage = My.Resources.Resources.BackGround3
		Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
		Me.ClientSize = New System.Drawing.Size(294, 196)
		Me.Controls.Add(Me.Mail2_Label)
		Me.Controls.Add(Me.Mail_Label)
		Me.Controls.Add(Me.Mail_Box)
		Me.Controls.Add(Me.Unlock_Radio)
		Me.Controls.Add(Me.Lock_Radio)
		Me.Controls.Add(Me.Button_Cancel)
		Me.Controls.Add(Me.Button_Ok)
		Me.Controls.Add(Me.CheckInput_Box)
		Me.Controls.Add(Me.Password2_Label)
		Me.Controls.Add(Me.Password_Label)
		Me.Controls.Add(Me.Input_Box)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "Master_Lock"
		Me.Text = "パスワード設定"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents Password_Label As System.Windows.Forms.Label
	Friend WithEvents Input_Box As System.Windows.Forms.TextBox
	Friend WithEvents Password2_Label As System.Windows.Forms.Label
	Friend WithEvents CheckInput_Box As System.Windows.Forms.TextBox
	Friend WithEvents Button_Cancel As System.Windows.Forms.Button
	Friend WithEvents Button_Ok As System.Windows.Forms.Button
	Friend WithEvents Lock_Radio As System.Windows.Forms.RadioButton
	Friend WithEvents Unlock_Radio As System.Windows.Forms.RadioButton
	Friend WithEvents Mail_Box As System.Windows.Forms.TextBox
	Friend WithEvents Mail_Label As System.Windows.Forms.Label
	Friend WithEvents Mail2_Label As System.Windows.Forms.Label
End Class
