Public Class PassKari

    Private Msg As String

    'データベースファイル
    Private ReadOnly Property DB_File() As String
        Get
            Return m_DBData.DB_Path & "\data\pass_kari.mdb"
        End Get
    End Property

    '初期起動時実行
    Private Sub PassKari_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim m_DB_Class As New DB_Class
        Dim m_File_Class As New File_Class
        Dim m_Utility As New User_Class

        m_DBData.DB_product = 1     '試用版
        m_DBData.DB_limit = 3       '制限数
        m_DBData.DB_Path = m_Utility.GetAppPath

        '設定ファイル読込み（無ければ既定値で作成してから読込む）
        If System.IO.File.Exists(m_DBData.DB_Path & "\passkari.txt") = False Then
            m_File_Class.FileTextConfig_Load()
        End If
        m_File_Class.FileTextConfig_Load()

        'データベースが無ければ作成
        If System.IO.File.Exists(DB_File) = False Then
            System.IO.Directory.CreateDirectory(m_DBData.DB_Path & "\data")
            m_DB_Class.MDB_CRTDATABASE(DB_File)

            m_DB_Class.Connect(DB_File, -1)
            m_DB_Class.CRT_Propaty_DB()
            m_INIData.MASTERmode = "masternouse"
            m_INIData.MASTERPass = "dummy"
            m_INIData.MAILData = ""
            m_DB_Class.SET_MASTER_DB()
            m_INIData.DESIGNmode = "designuse"
            m_DB_Class.SET_DESIGNMode_DB()
            m_DB_Class.Disconnect()
        End If

        m_DB_Class.Connect(DB_File, -1)
        m_DB_Class.REED_Propaty_DB()
        m_DB_Class.Get_PasskariDB()
        m_DB_Class.Disconnect()

        Dim m_PassKari_Class As New PassKari_Class
        m_PassKari_Class.ADDBOTANLimit()
    End Sub

    '一覧の再読込み
    Private Sub TitleList_Reload()
        Dim m_DB_Class As New DB_Class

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

        DouitsuList.Items.Clear()

        If TypeOf TitleCombo.SelectedItem Is MyComboBoxItem Then
            m_DBSaveData.DB_BaseID = CType(TitleCombo.SelectedItem, MyComboBoxItem).Id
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

        m_PassKari_Class.ADDBOTANLimit()
    End Sub

    '登録ボタン押下時実行（追加・編集）
    Private Sub Button_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Add.Click
        Dim m_DB_Class As New DB_Class
        Dim m_PassKari_Class As New PassKari_Class

        m_DBSaveData.DB_Passkari_Title = TitleText.Text
        m_DBSaveData.DB_Passkari_Id = IdText.Text
        m_DBSaveData.DB_Passkari_Pass = PassText.Text

        m_DB_Class.Connect(DB_File, -1)
        If m_DB_Class.ErrCheck_PasskariDB() = False Then
            m_DB_Class.Disconnect()
            Msg = "同じ項目が既に登録されています。"
            MessageBox.Show(Msg, "登録確認")
            Exit Sub
        End If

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

        m_DB_Class.Connect(DB_File, -1)
        m_DB_Class.Delete_PasskariDB()
        m_DB_Class.Disconnect()

        TitleList_Reload()
        m_PassKari_Class.ADDBOTANLimit()
    End Sub

    'バックアップボタン押下時実行
    Private Sub Button_Backup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Backup.Click
        Dim m_File_Class As New File_Class

        m_INIData.VERSIONFlg = 0
        Type_Select.ShowDialog()
        If m_INIData.VERSIONFlg = 1 Then
            m_File_Class.FileTextAct_Save()
        End If
    End Sub

    '復元ボタン押下時実行
    Private Sub Button_BackupLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_BackupLoad.Click
        Dim m_File_Class As New File_Class

        m_INIData.VERSIONFlg = 0
        Type_Select.ShowDialog()
        If m_INIData.VERSIONFlg = 1 Then
            m_File_Class.FileTextAct_Load()
            If m_DBData.DB_DecryptFlg = 1 Then
                Msg = "暗号化されていないファイルのため、復元を途中で止めました。" & vbCr & _
                      "「暗号化無」を選んで復元してください。"
                MessageBox.Show(Msg, "復元確認")
            End If
        End If
    End Sub

    'コピーボタン押下時実行
    Private Sub Button_TitleCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_TitleCopy.Click
        If TitleText.Text <> "" Then Clipboard.SetText(TitleText.Text)
    End Sub

    Private Sub Button_IdCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_IdCopy.Click
        If IdText.Text <> "" Then Clipboard.SetText(IdText.Text)
    End Sub

    Private Sub Button_PassCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_PassCopy.Click
        If PassText.Text <> "" Then Clipboard.SetText(PassText.Text)
    End Sub

End Class
