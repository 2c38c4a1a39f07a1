<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PassKari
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PassKari))
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.Setting_Menu = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackgroundImage_Menu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainImage_Menu = New System.Windows.Forms.ToolStripMenuItem()
        Me.Design_Menu = New System.Windows.Forms.ToolStripMenuItem()
        Me.Lock_Menu = New System.Windows.Forms.ToolStripMenuItem()
        Me.Help_Menu = New System.Windows.Forms.ToolStripMenuItem()
        Me.Version_Menu = New System.Windows.Forms.ToolStripMenuItem()
        Me.List_Label = New System.Windows.Forms.Label()
        Me.Title_Label = New System.Windows.Forms.Label()
        Me.Id_Label = New System.Windows.Forms.Label()
        Me.Pass_Label = New System.Windows.Forms.Label()
        Me.Douitsu_Label = New System.Windows.Forms.Label()
        Me.TitleCombo = New System.Windows.Forms.ComboBox()
        Me.TitleText = New System.Windows.Forms.TextBox()
        Me.IdText = New System.Windows.Forms.TextBox()
        Me.PassText = New System.Windows.Forms.TextBox()
        Me.DouitsuList = New System.Windows.Forms.ListBox()
        Me.Button_TitleCopy = New System.Windows.Forms.Button()
        Me.Button_IdCopy = New System.Windows.Forms.Button()
        Me.Button_PassCopy = New System.Windows.Forms.Button()
        Me.Button_Add = New System.Windows.Forms.Button()
        Me.Button_Delete = New System.Windows.Forms.Button()
        Me.Button_Backup = New System.Windows.Forms.Button()
        Me.Button_BackupLoad = New System.Windows.Forms.Button()
        Me.MainImage_Picture = New System.Windows.Forms.PictureBox()
        Me.MenuStrip.SuspendLayout()
        CType(Me.MainImage_Picture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Setting_Menu, Me.Help_Menu})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(464, 24)
        Me.MenuStrip.TabIndex = 0
        '
        'Setting_Menu
        '
        Me.Setting_Menu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BackgroundImage_Menu, Me.MainImage_Menu, Me.Design_Menu, Me.Lock_Menu})
        Me.Setting_Menu.Name = "Setting_Menu"
        Me.Setting_Menu.Text = "設定"
        '
        'BackgroundImage_Menu
        '
        Me.BackgroundImage_Menu.Name = "BackgroundImage_Menu"
        Me.BackgroundImage_Menu.Text = "背景画像"
        '
        'MainImage_Menu
        '
        Me.MainImage_Menu.Name = "MainImage_Menu"
        Me.MainImage_Menu.Text = "メイン画像"
        '
        'Design_Menu
        '
        Me.Design_Menu.Name = "Design_Menu"
        Me.Design_Menu.Text = "デザインモード"
        '
        'Lock_Menu
        '
        Me.Lock_Menu.Name = "Lock_Menu"
        Me.Lock_Menu.Text = "パスワード設定"
        '
        'Help_Menu
        '
        Me.Help_Menu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Version_Menu})
        Me.Help_Menu.Name = "Help_Menu"
        Me.Help_Menu.Text = "ヘルプ"
        '
        'Version_Menu
        '
        Me.Version_Menu.Name = "Version_Menu"
        Me.Version_Menu.Text = "バージョン情報"
        '
        'List_Label
        '
        Me.List_Label.AutoSize = True
        Me.List_Label.BackColor = System.Drawing.Color.Transparent
        Me.List_Label.Location = New System.Drawing.Point(12, 38)
        Me.List_Label.Name = "List_Label"
        Me.List_Label.Text = "リスト"
        '
        'Title_Label
        '
        Me.Title_Label.AutoSize = True
        Me.Title_Label.BackColor = System.Drawing.Color.Transparent
        Me.Title_Label.Location = New System.Drawing.Point(12, 68)
        Me.Title_Label.Name = "Title_Label"
        Me.Title_Label.Text = "タイトル"
        '
        'Id_Label
        '
        Me.Id_Label.AutoSize = True
        Me.Id_Label.BackColor = System.Drawing.Color.Transparent
        Me.Id_Label.Location = New System.Drawing.Point(12, 98)
        Me.Id_Label.Name = "Id_Label"
        Me.Id_Label.Text = "ID"
        '
        'Pass_Label
        '
        Me.Pass_Label.AutoSize = True
        Me.Pass_Label.BackColor = System.Drawing.Color.Transparent
        Me.Pass_Label.Location = New System.Drawing.Point(12, 128)
        Me.Pass_Label.Name = "Pass_Label"
        Me.Pass_Label.Text = "PASS"
        '
        'Douitsu_Label
        '
        Me.Douitsu_Label.AutoSize = True
        Me.Douitsu_Label.BackColor = System.Drawing.Color.Transparent
        Me.Douitsu_Label.Location = New System.Drawing.Point(12, 158)
        Me.Douitsu_Label.Name = "Douitsu_Label"
        Me.Douitsu_Label.Text = "同一のキーワード"
        '
        'TitleCombo
        '
        Me.TitleCombo.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(211, Byte), Integer))
        Me.TitleCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TitleCombo.Location = New System.Drawing.Point(100, 35)
        Me.TitleCombo.Name = "TitleCombo"
        Me.TitleCombo.Size = New System.Drawing.Size(230, 20)
        Me.TitleCombo.TabIndex = 1
        '
        'TitleText
        '
        Me.TitleText.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(211, Byte), Integer))
        Me.TitleText.Location = New System.Drawing.Point(100, 65)
        Me.TitleText.Name = "TitleText"
        Me.TitleText.Size = New System.Drawing.Size(230, 19)
        Me.TitleText.TabIndex = 2
        '
        'IdText
        '
        Me.IdText.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(211, Byte), Integer))
        Me.IdText.Location = New System.Drawing.Point(100, 95)
        Me.IdText.Name = "IdText"
        Me.IdText.Size = New System.Drawing.Size(230, 19)
        Me.IdText.TabIndex = 3
        '
        'PassText
        '
        Me.PassText.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(211, Byte), Integer))
        Me.PassText.Location = New System.Drawing.Point(100, 125)
        Me.PassText.Name = "PassText"
        Me.PassText.Size = New System.Drawing.Size(230, 19)
        Me.PassText.TabIndex = 4
        '
        'DouitsuList
        '
        Me.DouitsuList.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(211, Byte), Integer))
        Me.DouitsuList.ItemHeight = 12
        Me.DouitsuList.Location = New System.Drawing.Point(12, 176)
        Me.DouitsuList.Name = "DouitsuList"
        Me.DouitsuList.Size = New System.Drawing.Size(318, 76)
        Me.DouitsuList.TabIndex = 8
        '
        'Button_TitleCopy
        '
        Me.Button_TitleCopy.Location = New System.Drawing.Point(340, 64)
        Me.Button_TitleCopy.Name = "Button_TitleCopy"
        Me.Button_TitleCopy.Size = New System.Drawing.Size(110, 23)
        Me.Button_TitleCopy.TabIndex = 5
        Me.Button_TitleCopy.Text = "タイトルコピー"
        Me.Button_TitleCopy.UseVisualStyleBackColor = True
        '
        'Button_IdCopy
        '
        Me.Button_IdCopy.Location = New System.Drawing.Point(340, 94)
        Me.Button_IdCopy.Name = "Button_IdCopy"
        Me.Button_IdCopy.Size = New System.Drawing.Size(110, 23)
        Me.Button_IdCopy.TabIndex = 6
        Me.Button_IdCopy.Text = "IDコピー"
        Me.Button_IdCopy.UseVisualStyleBackColor = True
        '
        'Button_PassCopy
        '
        Me.Button_PassCopy.Location = New System.Drawing.Point(340, 124)
        Me.Button_PassCopy.Name = "Button_PassCopy"
        Me.Button_PassCopy.Size = New System.Drawing.Size(110, 23)
        Me.Button_PassCopy.TabIndex = 7
        Me.Button_PassCopy.Text = "PASSコピー"
        Me.Button_PassCopy.UseVisualStyleBackColor = True
        '
        'Button_Add
        '
        Me.Button_Add.Location = New System.Drawing.Point(12, 266)
        Me.Button_Add.Name = "Button_Add"
        Me.Button_Add.Size = New System.Drawing.Size(100, 23)
        Me.Button_Add.TabIndex = 9
        Me.Button_Add.Text = "登録"
        Me.Button_Add.UseVisualStyleBackColor = True
        '
        'Button_Delete
        '
        Me.Button_Delete.Location = New System.Drawing.Point(118, 266)
        Me.Button_Delete.Name = "Button_Delete"
        Me.Button_Delete.Size = New System.Drawing.Size(100, 23)
        Me.Button_Delete.TabIndex = 10
        Me.Button_Delete.Text = "削除"
        Me.Button_Delete.UseVisualStyleBackColor = True
        '
        'Button_Backup
        '
        Me.Button_Backup.Location = New System.Drawing.Point(244, 266)
        Me.Button_Backup.Name = "Button_Backup"
        Me.Button_Backup.Size = New System.Drawing.Size(100, 23)
        Me.Button_Backup.TabIndex = 11
        Me.Button_Backup.Text = "バックアップ"
        Me.Button_Backup.UseVisualStyleBackColor = True
        '
        'Button_BackupLoad
        '
        Me.Button_BackupLoad.Location = New System.Drawing.Point(350, 266)
        Me.Button_BackupLoad.Name = "Button_BackupLoad"
        Me.Button_BackupLoad.Size = New System.Drawing.Size(100, 23)
        Me.Button_BackupLoad.TabIndex = 12
        Me.Button_BackupLoad.Text = "復元"
        Me.Button_BackupLoad.UseVisualStyleBackColor = True
        '
        'MainImage_Picture
        '
        Me.MainImage_Picture.BackColor = System.Drawing.Color.Transparent
        Me.MainImage_Picture.Location = New System.Drawing.Point(340, 158)
        Me.MainImage_Picture.Name = "MainImage_Picture"
        Me.MainImage_Picture.Size = New System.Drawing.Size(110, 94)
        Me.MainImage_Picture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.MainImage_Picture.TabStop = False
        '
        'PassKari
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(464, 301)
        Me.Controls.Add(Me.MainImage_Picture)
        Me.Controls.Add(Me.Button_BackupLoad)
        Me.Controls.Add(Me.Button_Backup)
        Me.Controls.Add(Me.Button_Delete)
        Me.Controls.Add(Me.Button_Add)
        Me.Controls.Add(Me.Button_PassCopy)
        Me.Controls.Add(Me.Button_IdCopy)
        Me.Controls.Add(Me.Button_TitleCopy)
        Me.Controls.Add(Me.DouitsuList)
        Me.Controls.Add(Me.PassText)
        Me.Controls.Add(Me.IdText)
        Me.Controls.Add(Me.TitleText)
        Me.Controls.Add(Me.TitleCombo)
        Me.Controls.Add(Me.Douitsu_Label)
        Me.Controls.Add(Me.Pass_Label)
        Me.Controls.Add(Me.Id_Label)
        Me.Controls.Add(Me.Title_Label)
        Me.Controls.Add(Me.List_Label)
        Me.Controls.Add(Me.MenuStrip)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip
        Me.MaximizeBox = False
        Me.Name = "PassKari"
        Me.Text = "パスかり 試用版"
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        CType(Me.MainImage_Picture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents Setting_Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackgroundImage_Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MainImage_Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Design_Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Lock_Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Help_Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Version_Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents List_Label As System.Windows.Forms.Label
    Friend WithEvents Title_Label As System.Windows.Forms.Label
    Friend WithEvents Id_Label As System.Windows.Forms.Label
    Friend WithEvents Pass_Label As System.Windows.Forms.Label
    Friend WithEvents Douitsu_Label As System.Windows.Forms.Label
    Friend WithEvents TitleCombo As System.Windows.Forms.ComboBox
    Friend WithEvents TitleText As System.Windows.Forms.TextBox
    Friend WithEvents IdText As System.Windows.Forms.TextBox
    Friend WithEvents PassText As System.Windows.Forms.TextBox
    Friend WithEvents DouitsuList As System.Windows.Forms.ListBox
    Friend WithEvents Button_TitleCopy As System.Windows.Forms.Button
    Friend WithEvents Button_IdCopy As System.Windows.Forms.Button
    Friend WithEvents Button_PassCopy As System.Windows.Forms.Button
    Friend WithEvents Button_Add As System.Windows.Forms.Button
    Friend WithEvents Button_Delete As System.Windows.Forms.Button
    Friend WithEvents Button_Backup As System.Windows.Forms.Button
    Friend WithEvents Button_BackupLoad As System.Windows.Forms.Button
    Friend WithEvents MainImage_Picture As System.Windows.Forms.PictureBox
End Class
