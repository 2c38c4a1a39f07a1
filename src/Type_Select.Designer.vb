<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Type_Select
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Type_Select))
        Me.Button_Cancel = New System.Windows.Forms.Button()
        Me.Button_Ok = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Title_Label = New System.Windows.Forms.Label()
        Me.Version_1_1_Radio = New System.Windows.Forms.RadioButton()
        Me.Version_1_0_Radio = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        '
        'Button_Cancel
        '
        Me.Button_Cancel.Location = New System.Drawing.Point(212, 161)
        Me.Button_Cancel.Name = "Button_Cancel"
        Me.Button_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.Button_Cancel.TabIndex = 25
        Me.Button_Cancel.Text = "CANCEL"
        Me.Button_Cancel.UseVisualStyleBackColor = True
        '
        'Button_Ok
        '
        Me.Button_Ok.Location = New System.Drawing.Point(131, 161)
        Me.Button_Ok.Name = "Button_Ok"
        Me.Button_Ok.Size = New System.Drawing.Size(75, 23)
        Me.Button_Ok.TabIndex = 24
        Me.Button_Ok.Text = "OK"
        Me.Button_Ok.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(53, 41)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(126, 12)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "にチェックを付けてください。"
        '
        'Title_Label
        '
        Me.Title_Label.AutoSize = True
        Me.Title_Label.BackColor = System.Drawing.Color.Transparent
        Me.Title_Label.Location = New System.Drawing.Point(53, 19)
        Me.Title_Label.Name = "Title_Label"
        Me.Title_Label.Size = New System.Drawing.Size(109, 12)
        Me.Title_Label.TabIndex = 22
        Me.Title_Label.Text = "テキストへの保存方法"
        '
        'Version_1_1_Radio
        '
        Me.Version_1_1_Radio.AutoSize = True
        Me.Version_1_1_Radio.BackColor = System.Drawing.Color.Transparent
        Me.Version_1_1_Radio.Location = New System.Drawing.Point(131, 106)
        Me.Version_1_1_Radio.Name = "Version_1_1_Radio"
        Me.Version_1_1_Radio.Size = New System.Drawing.Size(71, 16)
        Me.Version_1_1_Radio.TabIndex = 21
        Me.Version_1_1_Radio.TabStop = True
        Me.Version_1_1_Radio.Text = "暗号化有"
        Me.Version_1_1_Radio.UseVisualStyleBackColor = False
        '
        'Version_1_0_Radio
        '
        Me.Version_1_0_Radio.AutoSize = True
        Me.Version_1_0_Radio.BackColor = System.Drawing.Color.Transparent
        Me.Version_1_0_Radio.Location = New System.Drawing.Point(131, 78)
        Me.Version_1_0_Radio.Name = "Version_1_0_Radio"
        Me.Version_1_0_Radio.Size = New System.Drawing.Size(71, 16)
        Me.Version_1_0_Radio.TabIndex = 20
        Me.Version_1_0_Radio.TabStop = True
        Me.Version_1_0_Radio.Text = "暗号化無"
        Me.Version_1_0_Radio.UseVisualStyleBackColor = False
        '
        'Type_Select
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.BackGround2
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(294, 196)
        Me.Controls.Add(Me.Button_Cancel)
        Me.Controls.Add(Me.Button_Ok)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Title_Label)
        Me.Controls.Add(Me.Version_1_1_Radio)
        Me.Controls.Add(Me.Version_1_0_Radio)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Type_Select"
        Me.Text = "保存方法選択"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button_Cancel As System.Windows.Forms.Button
    Friend WithEvents Button_Ok As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Title_Label As System.Windows.Forms.Label
    Friend WithEvents Version_1_1_Radio As System.Windows.Forms.RadioButton
    Friend WithEvents Version_1_0_Radio As System.Windows.Forms.RadioButton
End Class
