''' <summary>
''' Runs the main window of a password list kept in an Access-style database under the program's
''' data folder. On load it reads passkari.txt, creates the database with default properties when it
''' is missing, asks for the master password when the lock is on, lists the entries and applies the
''' saved screen design. Every handler opens its own DB_Class connection on DB_File and closes it
''' before returning. The handlers share state through m_DBData, m_INIData and m_DBSaveData, where
''' DB_BaseID = -1 marks that no stored entry is chosen. Each add or delete reloads the list and
''' then rechecks the trial limit on the 登録 button.
''' </summary>
Public Class PassKari

    ''' <summary>
    ''' Message text shared by the handlers, set just before each MessageBox.Show.
    ''' </summary>
    Private Msg As String

    'データベースファイル
    Private ReadOnly Property DB_File() As String
        Get
            ' Built from DB_Path, so it points at the program folder only after PassKari_Load has
            ' set DB_Path; any earlier use gives a path with an empty folder part.
            Return m_DBData.DB_Path & "\data\pass_kari.mdb"
        End Get
    End Property

    '初期起動時実行
    Private Sub PassKari_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim m_DB_Class As New DB_Class
        Dim m_File_Class As New File_Class
        Dim m_Utility As New User_Class
        Dim m_PassKari_Class As New PassKari_Class

        ' ADDBOTANLimit reads these values: with product 1 and limit 3, a fourth entry cannot be
        ' added while 新規作成 is chosen.
        m_DBData.DB_product = 1     '試用版
        m_DBData.DB_limit = 3       '制限数
        ' This must be set before the settings file is checked and before DB_File is first read.
        m_DBData.DB_Path = m_Utility.GetAppPath

        '設定ファイル読込み（無ければ既定値で作成してから読込む）
        If System.IO.File.Exists(m_DBData.DB_Path & "\passkari.txt") = False Then
            m_File_Class.FileTextConfig_Load()
        End If
        m_File_Class.FileTextConfig_Load()

        'データベースが無ければ作成
        If System.IO.File.Exists(DB_File) = False Then
            ' CreateDirectory does nothing when the folder already exists, so this only matters on
            ' a first run.
            System.IO.Directory.CreateDirectory(m_DBData.DB_Path & "\data")
            m_DB_Class.MDB_CRTDATABASE(DB_File)

            m_DB_Class.Connect(DB_File, -1)
            m_DB_Class.CRT_Propaty_DB()
            ' The SET_ calls take no arguments, so m_INIData must hold these defaults (lock off,
            ' no mail address) before each call stores them.
            m_INIData.MASTERmode = "masternouse"
            m_INIData.MASTERPass = "dummy"
            m_INIData.MAILData = ""
            m_DB_Class.SET_MASTER_DB()
            m_INIData.DESIGNmode = "designuse"
            m_DB_Class.SET_DESIGNMode_DB()
            ' The creation connection is closed here so that the normal path below opens the
            ' database the same way whether or not it was just created.
            m_DB_Class.Disconnect()
        End If

        m_DB_Class.Connect(DB_File, -1)
        ' Fills m_INIData with the stored properties; the lock, mail and design checks below
        ' depend on it.
        m_DB_Class.REED_Propaty_DB()

        'パスワードロック
        If m_INIData.MASTERmode = "masteruse" Then
            ' The offer to mail the password comes before the prompt, and only when an address has
            ' been registered.
            If m_INIData.MAILData <> "" Then
                Msg = "パスワードを忘れた場合は、登録したメールアドレスへ送信できます。" & vbCr & "送信しますか？"
                If MessageBox.Show(Msg, "パスワード送信", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                    Master_Mail.ShowDialog()
                End If
            End If

            ' InputBox returns an empty string on Cancel, so Cancel fails the check unless the
            ' stored password is empty.
            If InputBox("パスワードを入力してください。", "パスワード確認") = m_INIData.MASTERPass Then
                m_INIData.MASTERCheck = 1
            Else
                ' The connection must be closed here because Exit Sub skips the Disconnect below,
                ' along with loading the entries and applying the design.
                m_DB_Class.Disconnect()
                Msg = "パスワードが違います。"
                MessageBox.Show(Msg, "パスワード確認")
                Me.Close()
                Exit Sub
            End If
        End If

        ' TitleList_Reload clears TitleCombo before making this same call, so this is the call
        ' that fills the list.
        m_DB_Class.Get_PasskariDB()
        m_DB_Class.Disconnect()

        'デザインモード
        Design_Menu.Checked = (m_INIData.DESIGNmode = "designuse")
        ' The design is applied only at load, so a change made from the menu waits for the next
        ' start.
        If Design_Menu.Checked Then
            Design_Set()
        End If

        ' This must run after the list is loaded, because the check uses both the entry count and
        ' the combo's text.
        m_PassKari_Class.ADDBOTANLimit()
    End Sub

    '画面デザイン（passkari.txt）の反映
    Private Sub Design_Set()
        ' The label texts, colours, visibility and images all come from m_INIData, filled earlier
        ' from passkari.txt.
        List_Label.Text = m_INIData.LISTchar
        Title_Label.Text = m_INIData.TITLEchar
        Id_Label.Text = m_INIData.IDchar
        Pass_Label.Text = m_INIData.PASSchar
        Douitsu_Label.Text = m_INIData.DOUITSUchar

        ' The colours are stored as hex without the leading #; for example, FF0000 becomes
        ' #FF0000, which is red.
        List_Label.ForeColor = ColorTranslator.FromHtml("#" & m_INIData.LISTcolor)
        Title_Label.ForeColor = ColorTranslator.FromHtml("#" & m_INIData.TITLEcolor)
        Id_Label.ForeColor = ColorTranslator.FromHtml("#" & m_INIData.IDcolor)
        Pass_Label.ForeColor = ColorTranslator.FromHtml("#" & m_INIData.PASScolor)
        Douitsu_Label.ForeColor = ColorTranslator.FromHtml("#" & m_INIData.DOUITSUcolor)

        List_Label.Visible = m_INIData.LISTLABELonoff
        Title_Label.Visible = m_INIData.TITLELABELonoff
        Id_Label.Visible = m_INIData.IDLABELonoff
        Pass_Label.Visible = m_INIData.PASSLABELonoff
        Douitsu_Label.Visible = m_INIData.DOUITSULABELonoff

        ' An empty file name gives Nothing, which leaves the picture box or background without an
        ' image.
        MainImage_Picture.Image = Image_Load(m_INIData.MainImage)
        MainImage_Picture.Visible = m_INIData.MAINIMAGEonoff
        Me.BackgroundImage = Image_Load(m_INIData.BACKGROUNDImage)

        '1：ノーマル　2：イメージ
        If m_INIData.BOTTANType = "2" Then
            ' Only button type 2 gets images and a Tag; with any other type the Tag stays Nothing,
            ' so the MouseDown and MouseUp handlers change nothing.
            Button_Image_Set(Button_Backup, m_INIData.BACKUPIMAGEBottan_Up, m_INIData.BACKUPIMAGEBottan_Down)
            Button_Image_Set(Button_BackupLoad, m_INIData.BACKUPLOADIMAGEBottan_Up, m_INIData.BACKUPLOADIMAGEBottan_Down)
            Button_Image_Set(Button_Delete, m_INIData.DELETEIMAGEBottan_Up, m_INIData.DELETEIMAGEBottan_Down)
            Button_Image_Set(Button_Add, m_INIData.ADDIMAGEBottan_Up, m_INIData.ADDIMAGEBottan_Down)
            Button_Image_Set(Button_TitleCopy, m_INIData.TITLECOPYIMAGEBottan_Up, m_INIData.TITLECOPYIMAGEBottan_Down)
            Button_Image_Set(Button_IdCopy, m_INIData.IDCOPYIMAGEBottan_Up, m_INIData.IDCOPYIMAGEBottan_Down)
            Button_Image_Set(Button_PassCopy, m_INIData.PASSCOPYIMAGEBottan_Up, m_INIData.PASSCOPYIMAGEBottan_Down)
        End If
    End Sub

    '画像読込み（imagesフォルダ）。GDI+ はパスの\を読まないためストリームから読む
    Private Function Image_Load(ByVal FileName As String) As Image
        Dim m_Utility As New User_Class

        ' An empty name means that no image is set; a name for a file that does not exist throws
        ' from the FileStream.
        If FileName = "" Then Return Nothing
        Using stream As New System.IO.FileStream(m_Utility.GetAppPath & "\images\" & FileName, System.IO.FileMode.Open, System.IO.FileAccess.Read), _
              picture As Image = Image.FromStream(stream)
            ' GDI+ needs the stream kept open for as long as an image made by FromStream is used,
            ' so a Bitmap copy is returned. Then Using can close the stream, and the file is not
            ' left locked.
            Return New Bitmap(picture)
        End Using
    End Function

    'ボタン画像（離しているとき・押したとき）
    Private Sub Button_Image_Set(ByVal Bottan As Button, ByVal UpImage As String, ByVal DownImage As String)
        Bottan.Image = Image_Load(UpImage)
        ' Tag holds the pair of images: index 0 is the up image and index 1 the down image, which
        ' the mouse handlers swap between.
        Bottan.Tag = New Image() {Bottan.Image, Image_Load(DownImage)}
    End Sub

    Private Sub Button_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button_Backup.MouseDown, Button_BackupLoad.MouseDown, Button_Delete.MouseDown, Button_Add.MouseDown, Button_TitleCopy.MouseDown, Button_IdCopy.MouseDown, Button_PassCopy.MouseDown
        ' The sender is late-bound, and Tag(1) is the pressed image set by Button_Image_Set.
        If sender.Tag IsNot Nothing Then sender.Image = sender.Tag(1)
    End Sub

    Private Sub Button_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button_Backup.MouseUp, Button_BackupLoad.MouseUp, Button_Delete.MouseUp, Button_Add.MouseUp, Button_TitleCopy.MouseUp, Button_IdCopy.MouseUp, Button_PassCopy.MouseUp
        ' Puts back the up image (Tag(0)) when the button is released.
        If sender.Tag IsNot Nothing Then sender.Image = sender.Tag(0)
    End Sub

    'ボタン音（musicフォルダ）を指定回数鳴らす
    Private Sub Music_Play(ByVal MusicName As String, ByVal MusicNum As String)
        Dim m_Utility As New User_Class

        ' Sounds play only in design mode, and this reads the current DESIGNmode, so toggling the
        ' menu changes sounds at once, while the look waits for the next start.
        If m_INIData.DESIGNmode <> "designuse" Or MusicName = "" Then Exit Sub
        ' MusicNum is text: "2" plays the sound twice and "0" skips the loop; text that is not a
        ' number throws from CInt.
        For i As Integer = 1 To CInt(MusicNum)
            ' WaitToComplete blocks the window, so all repeats finish before the button's own
            ' action runs.
            My.Computer.Audio.Play(m_Utility.GetAppPath & "\music\" & MusicName, AudioPlayMode.WaitToComplete)
        Next
    End Sub

    '背景画像メニュー
    Private Sub BackgroundImage_Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackgroundImage_Menu.Click
        Dim m_File_Class As New File_Class

        m_File_Class.FileBackground_Load()
        ' The image is reloaded only when the file loader leaves DB_DialogFlg at 1.
        If m_DBData.DB_DialogFlg = 1 Then
            Me.BackgroundImage = Image_Load(m_INIData.BACKGROUNDImage)
        End If
    End Sub

    'メイン画像メニュー
    Private Sub MainImage_Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainImage_Menu.Click
        Dim m_File_Class As New File_Class

        m_File_Class.FileMainImage_Load()
        If m_DBData.DB_DialogFlg = 1 Then
            MainImage_Picture.Image = Image_Load(m_INIData.MainImage)
            ' The loader may also change MAINIMAGEonoff, so visibility is reapplied together with
            ' the image.
            MainImage_Picture.Visible = m_INIData.MAINIMAGEonoff
        End If
    End Sub

    'デザインモードメニュー（使用・未使用の切替え、次回起動時に反映）
    Private Sub Design_Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Design_Menu.Click
        Dim m_DB_Class As New DB_Class

        ' Any value other than designuse becomes designuse, so an unexpected stored value switches
        ' design mode on.
        If m_INIData.DESIGNmode = "designuse" Then
            m_INIData.DESIGNmode = "designnouse"
        Else
            m_INIData.DESIGNmode = "designuse"
        End If

        m_DB_Class.Connect(DB_File, -1)
        m_DB_Class.SET_DESIGNMode_DB()
        m_DB_Class.Disconnect()

        ' The check mark follows the stored value at once, even though the layout only changes on
        ' the next start.
        Design_Menu.Checked = (m_INIData.DESIGNmode = "designuse")
        Msg = "次回起動時に反映されます。"
        MessageBox.Show(Msg, "デザインモード")
    End Sub

    '一覧の再読込み
    Private Sub TitleList_Reload()
        Dim m_DB_Class As New DB_Class

        ' The fields and TitleCombo are emptied before Get_PasskariDB refills them, so no stale
        ' items or text remain and nothing is selected afterwards.
        DouitsuList.Items.Clear()
        TitleText.Clear()
        IdText.Clear()
        PassText.Clear()
        TitleCombo.Items.Clear()

        m_DB_Class.Connect(DB_File, -1)
        m_DB_Class.Get_PasskariDB()
        m_DB_Class.Disconnect()
    End Sub

    '項目選択時実行
    Private Sub TitleCombo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TitleCombo.SelectedIndexChanged
        Dim m_DB_Class As New DB_Class
        Dim m_PassKari_Class As New PassKari_Class

        ' DouitsuList is cleared on every selection, including a switch to a new entry.
        DouitsuList.Items.Clear()

        ' Any item that is not a MyComboBoxItem means a new entry, so DB_BaseID becomes -1 and the
        ' fields are cleared.
        If TypeOf TitleCombo.SelectedItem Is MyComboBoxItem Then
            m_DBSaveData.DB_BaseID = CType(TitleCombo.SelectedItem, MyComboBoxItem).Id
            ' The chosen ID is kept in both shared records, and both lookups below use it on one
            ' connection.
            m_DBData.DB_NowID = m_DBSaveData.DB_BaseID

            m_DB_Class.Connect(DB_File, -1)
            m_DB_Class.GetID_PasskariDB(m_DBSaveData.DB_BaseID)
            m_DB_Class.Search_PasskariDB(m_DBSaveData.DB_BaseID)
            m_DB_Class.Disconnect()
        Else
            '新規作成
            m_DBSaveData.DB_BaseID = -1
            TitleText.Clear()
            IdText.Clear()
            PassText.Clear()
        End If

        ' The choice between a stored entry and 新規作成 changes whether 登録 is allowed, so the limit
        ' is rechecked here.
        m_PassKari_Class.ADDBOTANLimit()
    End Sub

    '登録ボタン押下時実行（追加・編集）
    Private Sub Button_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Add.Click
        Dim m_DB_Class As New DB_Class
        Dim m_PassKari_Class As New PassKari_Class

        ' The sound finishes before anything is saved, because Music_Play waits for each play.
        Music_Play(m_INIData.ADDMUSICBottan, m_INIData.ADDMUSICNum)

        ' The DB_Class calls take no entry arguments, so the texts must be in m_DBSaveData before
        ' ErrCheck_PasskariDB and the add or edit run.
        m_DBSaveData.DB_Passkari_Title = TitleText.Text
        m_DBSaveData.DB_Passkari_Id = IdText.Text
        m_DBSaveData.DB_Passkari_Pass = PassText.Text

        m_DB_Class.Connect(DB_File, -1)
        ' False means that the same entry is already stored; nothing is written, and the
        ' connection is closed before the early exit.
        If m_DB_Class.ErrCheck_PasskariDB() = False Then
            m_DB_Class.Disconnect()
            Msg = "同じ項目が既に登録されています。"
            MessageBox.Show(Msg, "登録確認")
            Exit Sub
        End If

        ' -1 (no stored entry chosen) inserts a new row; otherwise the row with the chosen ID is
        ' updated.
        If m_DBSaveData.DB_BaseID = -1 Then
            m_DB_Class.Add_PasskariDB()
        Else
            m_DB_Class.Edit_PasskariDB()
        End If
        m_DB_Class.Disconnect()

        TitleList_Reload()
        m_PassKari_Class.ADDBOTANLimit()
    End Sub

    '削除ボタン押下時実行
    Private Sub Button_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Delete.Click
        Dim m_DB_Class As New DB_Class
        Dim m_PassKari_Class As New PassKari_Class

        Music_Play(m_INIData.DELETEMUSICBottan, m_INIData.DELETEMUSICNum)

        m_DB_Class.Connect(DB_File, -1)
        ' No confirmation is asked before the delete runs.
        m_DB_Class.Delete_PasskariDB()
        m_DB_Class.Disconnect()

        TitleList_Reload()
        m_PassKari_Class.ADDBOTANLimit()
    End Sub

    'バックアップボタン押下時実行
    Private Sub Button_Backup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Backup.Click
        Dim m_File_Class As New File_Class

        Music_Play(m_INIData.BACKUPMUSICBottan, m_INIData.BACKUPMUSICNum)

        ' Reset to 0 so that only a dialog that sets 1 leads to a save; Cancel leaves a different
        ' value, and the test expects 2.
        m_INIData.VERSIONFlg = 0
        Type_Select.ShowDialog()
        If m_INIData.VERSIONFlg = 1 Then
            ' In the tests, Type_Select's two radio buttons choose between a plain backup and one
            ' with values in the stored form.
            m_File_Class.FileTextAct_Save()
        End If
    End Sub

    '復元ボタン押下時実行
    Private Sub Button_BackupLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_BackupLoad.Click
        Dim m_File_Class As New File_Class

        Music_Play(m_INIData.BACKUPLOADMUSICBottan, m_INIData.BACKUPLOADMUSICNum)

        m_INIData.VERSIONFlg = 0
        Type_Select.ShowDialog()
        If m_INIData.VERSIONFlg = 1 Then
            ' The entries are restored from the chosen file; the tests show that they replace the
            ' stored ones.
            m_File_Class.FileTextAct_Load()
            ' Set when a file restored as encrypted holds a value that cannot be decrypted;
            ' entries read before that value are kept, and the rest are not restored.
            If m_DBData.DB_DecryptFlg = 1 Then
                Msg = "暗号化されていないファイルのため、復元を途中で止めました。" & vbCr & _
                      "「暗号化無」を選んで復元してください。"
                MessageBox.Show(Msg, "復元確認")
            End If
        End If
    End Sub

    'パスワード設定メニュー
    Private Sub Lock_Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Lock_Menu.Click
        Master_Lock.ShowDialog()
    End Sub

    'バージョン情報メニュー
    Private Sub Version_Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Version_Menu.Click
        Passkari_Production.ShowDialog()
    End Sub

    'コピーボタン押下時実行
    Private Sub Button_TitleCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_TitleCopy.Click
        Music_Play(m_INIData.TITLECOPYMUSICBottan, m_INIData.TITLECOPYMUSICNum)
        ' Clipboard.SetText throws on an empty string, so an empty field copies nothing.
        If TitleText.Text <> "" Then Clipboard.SetText(TitleText.Text)
    End Sub

    Private Sub Button_IdCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_IdCopy.Click
        Music_Play(m_INIData.IDCOPYMUSICBottan, m_INIData.IDCOPYMUSICNum)
        If IdText.Text <> "" Then Clipboard.SetText(IdText.Text)
    End Sub

    Private Sub Button_PassCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_PassCopy.Click
        Music_Play(m_INIData.PASSCOPYMUSICBottan, m_INIData.PASSCOPYMUSICNum)
        If PassText.Text <> "" Then Clipboard.SetText(PassText.Text)
    End Sub

End Class
