''' <summary>
''' Wraps one Jet OLE DB connection and at most one open transaction for an Access file that holds a
''' 管理データ table of title, identifier and password rows and a one-row プロパティ settings table.
''' MDB_CRTDATABASE builds the file through ADOX, and CRT_Propaty_DB adds the settings table to it.
''' Connect must succeed before any query, because ExecuteSql and ExecuteSqlWithParams hand the
''' shared _con and _trn to every command the other methods issue. Read methods fill the PassKari
''' form's controls and the module records m_DBData and m_INIData. Write methods take values from
''' m_DBSaveData or m_INIData and wrap one statement in Begin and Commit; on failure they roll back
''' and show a message box instead of throwing.
''' </summary>
Public Class DB_Class

    '****************************************************************************
    '　変数定義
    '****************************************************************************
    Private _con As System.Data.OleDb.OleDbConnection = Nothing
    ''' <summary>
    ''' Set by BeginTransaction and passed to every command built in ExecuteSql and
    ''' ExecuteSqlWithParams, so statements issued between Begin and Commit or Rollback join it;
    ''' Nothing means commands run without a transaction.
    ''' </summary>
    Private _trn As System.Data.OleDb.OleDbTransaction = Nothing

    ''' <summary>
    ''' Scratch text for the failure message box; each catch block overwrites it and nothing reads
    ''' it later.
    ''' </summary>
    Private Msg As String

    '****************************************************************************
    '　関数定義
    '****************************************************************************
    Public Function MDB_CRTDATABASE(ByVal PistrMakPath As String) As Boolean
        ' Stays False unless the file, the table and the primary key are all created; any
        ' exception shows a message box and the caller gets False.
        Dim blnRtn As Boolean = False

        Dim objMakCat As ADOX.Catalog
        Dim objColumn As ADOX.Column
        Dim objIndex As ADOX.Index
        Dim objMakTbl As ADOX.Table

        '-- 接続文字列の作成
        Dim strConnect As String
        ' Engine Type=5 selects the Jet 4.0 file format; if a file already exists at the path,
        ' Catalog.Create raises an error that lands in the catch.
        strConnect = "Provider=Microsoft.Jet.OLEDB.4.0" _
                    + ";Data Source=" + PistrMakPath _
                    + ";Jet OLEDB:Engine Type=5" _
                    + ";"

        Try
            objMakCat = New ADOX.Catalog

            '-- データベースを作成する
            objMakCat.Create(strConnect)


            '-- テーブルを作成する
            Dim strTable As String
            strTable = "管理データ"


            objMakTbl = New ADOX.Table
            With objMakTbl

                '-- テーブルの名前を設定する
                .Name = strTable

                '-- テーブルを所有するカタログを設定する
                .ParentCatalog = objMakCat

                '-- 列の作成
                .Columns.Append("ID", ADOX.DataTypeEnum.adInteger)
                ' Provider properties such as AutoIncrement can only be reached once ParentCatalog
                ' is set, which is why it is assigned earlier in this With block.
                .Columns("ID").Properties("AutoIncrement").Value = True
                ' adVarWChar with 200 gives Unicode text columns of up to 200 characters.
                .Columns.Append("タイトル", ADOX.DataTypeEnum.adVarWChar, 200)
                .Columns.Append("識別", ADOX.DataTypeEnum.adVarWChar, 200)
                .Columns.Append("パスワード", ADOX.DataTypeEnum.adVarWChar, 200)

                ' Makes the three text columns nullable so a row can be inserted with any of them
                ' empty; ID keeps its default attributes.
                .Columns("タイトル").Attributes = ADOX.ColumnAttributesEnum.adColNullable
                .Columns("識別").Attributes = ADOX.ColumnAttributesEnum.adColNullable
                .Columns("パスワード").Attributes = ADOX.ColumnAttributesEnum.adColNullable

            End With


            '-- テーブル作成
            objMakCat.Tables.Append(objMakTbl)

            '-- キーの作成
            objMakCat.Tables(strTable).Keys.Append("keyname", ADOX.KeyTypeEnum.adKeyPrimary, "ID")

            blnRtn = True


        Catch ex As Exception
            Msg = "作成に失敗しました。。" + vbCr + "お手数ですが製作者までご連絡ください。"
            MessageBox.Show(Msg, "不都合")
        End Try

        objMakCat = Nothing
        objIndex = Nothing
        objColumn = Nothing

        Return blnRtn

    End Function

    ''' <summary>
    ''' DBへ接続
    ''' </summary>
    ''' <param name="dsn"></param>
    ''' <param name="tot"></param>
    ''' <remarks></remarks>
    Public Sub Connect(ByVal dsn As String, Optional ByVal tot As Integer = -1)

        Try
            ' Reuses the existing connection object, but the connection string is rebuilt on every
            ' call; if the connection is already open, assigning ConnectionString throws and
            ' surfaces as "Connect Error".
            If (_con Is Nothing) Then
                _con = New System.Data.OleDb.OleDbConnection
            End If

            Dim strCon As String = ""
            Dim strPassword As String = "YOUR_DB_PASSWORD"

            strCon &= "Provider=Microsoft.Jet.OLEDB.4.0"
            strCon &= ";Data Source=" & dsn
            strCon &= ";Jet OLEDB:Database Password=" & strPassword

            ' The default -1 keeps the provider's timeout; for example tot = 30 appends ";Connect
            ' Timeout=30".
            If (tot > -1) Then
                strCon &= ";Connect Timeout=" & tot.ToString
            End If

            _con.ConnectionString = strCon
            _con.Open()
        Catch ex As System.Exception
            Throw New Exception("Connect Error", ex)
        End Try
    End Sub

    ''' <summary>
    ''' 切断処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Disconnect()

        Try
            ' _con is not set to Nothing, so a later Connect reopens the same object.
            If (_con IsNot Nothing) Then
                _con.Close()
            End If
        Catch ex As System.Exception
            Throw New Exception("Disconnect Error", ex)
        End Try
    End Sub

    ''' <summary>
    ''' SQL実行
    ''' </summary>
    ''' <param name="sql"></param>
    ''' <param name="tot"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ExecuteSql(ByVal sql As String, Optional ByVal tot As Integer = -1) As System.Data.DataTable
        Dim ds As DataTable = New System.Data.DataTable

        Try
            Dim dp2 As System.Data.OleDb.OleDbDataAdapter
            Dim cmd As System.Data.OleDb.OleDbCommand

            ' OleDb refuses a command on a connection with a pending transaction unless the
            ' command carries it, so _trn is always passed, Nothing or not. Fill returns the rows
            ' of a SELECT; for CREATE, INSERT or DELETE the table comes back empty, which is how
            ' CRT_Propaty_DB and Delete_PasskariDB use it.
            cmd = New System.Data.OleDb.OleDbCommand(sql, _con, _trn)

            ' The default -1 leaves CommandTimeout at its default.
            If (tot > -1) Then
                cmd.CommandTimeout = tot
            End If

            dp2 = New System.Data.OleDb.OleDbDataAdapter(cmd)

            dp2.Fill(ds)
            dp2.Dispose()
            cmd.Dispose()
        Catch ex As System.Exception
            Throw New Exception("ExecuteSql Error", ex)
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' パラメータ付きSQL実行
    ''' </summary>
    ''' <param name="sql"></param>
    ''' <param name="values"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ExecuteSqlWithParams(ByVal sql As String, ByVal ParamArray values() As String) As System.Data.DataTable
        Dim ds As DataTable = New System.Data.DataTable

        Try
            Dim dp2 As System.Data.OleDb.OleDbDataAdapter
            Dim cmd As System.Data.OleDb.OleDbCommand

            cmd = New System.Data.OleDb.OleDbCommand(sql, _con, _trn)

            ' OleDb parameters are positional, so each name "?" is ignored and values bind to the
            ' placeholders in the order given; callers must list them in SQL order. A Nothing
            ' value becomes an empty string, and every value goes in as text, even the integer ID
            ' that CRT_Propaty_DB passes as "1".
            For Each value As String In values
                cmd.Parameters.AddWithValue("?", If(value, ""))
            Next

            dp2 = New System.Data.OleDb.OleDbDataAdapter(cmd)

            dp2.Fill(ds)
            dp2.Dispose()
            cmd.Dispose()
        Catch ex As System.Exception
            Throw New Exception("ExecuteSql Error", ex)
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' トランザクションの開始
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub BeginTransaction()
        ' Needs an open _con; before Connect the call fails on Nothing and is rethrown as
        ' "BeginTransaction Error".
        Try
            ' ２つ同時には立ち上げない
            _trn = _con.BeginTransaction
        Catch ex As System.Exception
            Throw New Exception("BeginTransaction Error", ex)
        End Try
    End Sub

    ''' <summary>
    ''' コミット
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CommitTransaction()
        Try
            ' Commit with no open transaction is a no-op.
            If (_trn IsNot Nothing) Then
                _trn.Commit()
            End If
            ' _trn is cleared only after a commit; when Commit throws it stays, so the caller's
            ' RollbackTransaction ends it.
            _trn = Nothing
        Catch ex As System.Exception
            Throw New Exception("CommitTransaction Error", ex)
        End Try
    End Sub

    ''' <summary>
    ''' ロールバック
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RollbackTransaction()
        Try
            If (_trn IsNot Nothing) Then
                _trn.Rollback()
            End If
        Catch ex As System.Exception
            Throw New Exception("RollbackTransaction Error", ex)
        Finally
            ' Clears _trn even when Rollback throws, so the next BeginTransaction does not see a
            ' finished transaction.
            _trn = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' パスかりDBより情報を読み込む
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Get_PasskariDB()
        Dim HIIDText As String     '識別
        Dim PassText As String     'パスワード
        Dim DB_CS As String
        Dim TitleText As String    'タイトル
        Dim DBList As MyComboBoxItem

        Dim passclas As New PassKari_Class      'クラス宣言


        ' The count is rebuilt from scratch as the rows are read below.
        PassKari_Module.m_DBData.DB_IDCount = 0

        ' The "新規作成" entry goes in first, so it sits above every record in the combo box.
        PassKari.TitleCombo.Items.Add("新規作成")       'コンボボックスに一番上に追加
        PassKari.TitleCombo.Text = "新規作成"            'コンボボックスのテキスト位置をセット

        Dim i As Integer
        i = 0

        'パスかりDB から情報を読み込み
        Dim dt As DataTable = Me.ExecuteSql("select * from 管理データ order by タイトル")

        ' Rows arrive sorted by title, and no Try surrounds the query, so a failure propagates as
        ' "ExecuteSql Error".
        For i = 0 To dt.Rows.Count - 1

            If m_DBData.DB_product = 1 Then                        '試用版
                ' In the DB_product 1 case the loop leaves at i = 3, so only the first three
                ' titles in sort order are listed.
                If i >= 3 Then Exit For                       '三件まで読込み
            End If

            DB_CS = ""
            HIIDText = ""
            PassText = ""
            TitleText = ""

            ' The ID text is paired with the title in the combo item; the single-record methods
            ' later take this ID as an integer.
            DB_CS = dt.Rows(i).Item("ID").ToString
            '識別の読込み
            HIIDText = passclas.DBString_reed(dt.Rows(i).Item("識別").ToString)

            'パスワードの読込み
            PassText = passclas.DBString_reed(dt.Rows(i).Item("パスワード").ToString)

            'タイトルの読込み

            TitleText = dt.Rows(i).Item("タイトル").ToString
            ' Titles are stored with ’ in place of the ASCII apostrophe (see Add_PasskariDB and
            ' Edit_PasskariDB); this puts the apostrophe back for display.
            TitleText = TitleText.Replace("’", "'")

            'ID、タイトルを取得し入れ込む
            DBList = New MyComboBoxItem(DB_CS, TitleText)

            'コンボボックスに追加
            PassKari.TitleCombo.Items.Add(DBList)


            'IDのカウントを上げる
            m_DBData.DB_IDCount += 1
        Next

        Select Case m_DBData.DB_product               '製品版数
            Case 1                        '試用版
                If m_DBData.DB_IDCount >= 4 Then         '三件以上の場合
                    m_DBData.DB_IDCount = 3
                End If

        End Select

        Select Case m_DBData.DB_product               '製品版数
            Case 1                              '試用版
                ' For example, three loaded rows give "パスかり 試用版【3件】"; a DB_product other than 1 or
                ' 2 leaves the window text unchanged.
                PassKari.Text = "パスかり 試用版【" & m_DBData.DB_IDCount & "件】"
            Case 2                              '製品版
                PassKari.Text = "パスかり【" & m_DBData.DB_IDCount & "件】"
        End Select


        passclas = Nothing
        DBList = Nothing



    End Sub


    ''' <summary>
    ''' Returns every row in stored form: identifier and password are not passed through
    ''' DBString_reed and titles keep ’. On failure it shows a message box and returns Nothing.
    ''' </summary>
    Public Function GetTxt_PasskariDB() As DataTable

        Dim passclas As New PassKari_Class      'クラス宣言

        Try


            Dim dt As DataTable = Me.ExecuteSql("select * from 管理データ order by タイトル")


            passclas = Nothing

            Return dt

        Catch ex As Exception
            passclas = Nothing
            Msg = "読み込みに失敗しました。。" + vbCr + "お手数ですが製作者までご連絡ください。"
            MessageBox.Show(Msg, "不都合")
        End Try

        Return Nothing

    End Function


    ''' <summary>
    ''' パスかりDBより一件情報を読み込む
    ''' </summary>
    ''' <param name="GetID"></param>
    ''' <remarks></remarks>
    Public Sub GetID_PasskariDB(ByVal GetID As Integer)
        Dim HIIDText As String              '識別
        Dim PassText As String              'パスワード
        Dim TitleText As String             'タイトル

        Dim passclas As New PassKari_Class  'クラス呼出し

        Try

            ' GetID is an Integer, so the concatenation produces a numeric literal in the SQL.
            Dim sql As String = "SELECT * from 管理データ where  ID = " & GetID  '検索文

            'パスかり DＢより該当のデータを読込み
            Dim dt As DataTable = Me.ExecuteSql(sql)

            'タイトルの読込み
            TitleText = dt.Rows(0).Item("タイトル").ToString
            TitleText = TitleText.Replace("’", "'")
            '識別の読込み
            HIIDText = passclas.DBString_reed(dt.Rows(0).Item("識別").ToString)
            'パスワードの読込み
            PassText = passclas.DBString_reed(dt.Rows(0).Item("パスワード").ToString)

            PassKari.TitleText.Text = TitleText     'タイトル
            PassKari.IdText.Text = HIIDText         '識別
            PassKari.PassText.Text = PassText       'パスワド
        Catch ex As Exception
            Msg = "検索に失敗しました。。" + vbCr + "お手数ですが製作者までご連絡ください。"
            MessageBox.Show(Msg, "不都合")
        End Try

        passclas = Nothing
    End Sub

    ''' <summary>
    ''' 重複する項目を検索し読込む
    ''' </summary>
    ''' <param name="GetID"></param>
    ''' <remarks></remarks>
    Public Sub Search_PasskariDB(ByVal GetID As Integer)
        Dim HIIDText As String      '識別
        Dim PassText As String      'パスワード
        Dim TitleText As String     'タイトル

        Dim passclas As New PassKari_Class      'クラス宣言

        Try

            ' Reads the record first to learn its identifier and password.
            Dim sql As String = "SELECT * from 管理データ where  ID = " & GetID
            '該当データを検索                                     '検索文

            'パスかり DBより該当のデータを読込み
            Dim dt As DataTable = Me.ExecuteSql(sql)

            'タイトルの読込み
            TitleText = dt.Rows(0).Item("タイトル").ToString
            TitleText = TitleText.Replace("’", "'")
            '識別の読込み
            HIIDText = dt.Rows(0).Item("識別").ToString
            'パスワードの読込み
            PassText = dt.Rows(0).Item("パスワード").ToString

            ' Finds other records that share both the identifier and the password, leaving out the
            ' record itself by its ID.
            sql = "SELECT * from 管理データ where  識別 = ? AND  パスワード = ? AND  ID <> " & GetID
            '重複があるか検索

            Dim i As Integer = 0
            dt = Me.ExecuteSqlWithParams(sql, HIIDText, PassText)                   'DB検索実行

            For i = 0 To dt.Rows.Count - 1
                'タイトルの読込み
                TitleText = dt.Rows(i).Item("タイトル").ToString
                TitleText = TitleText.Replace("’", "'")

                ' DouitsuList is only appended to, one title per matching record.
                PassKari.DouitsuList.Items.Add(TitleText)       '結果をコンボボックスに出力
            Next

        Catch ex As Exception
            Msg = "検索に失敗しました。。" + vbCr + "お手数ですが製作者までご連絡ください。"
            MessageBox.Show(Msg, "不都合")
        End Try

        passclas = Nothing
    End Sub

    ''' <summary>
    ''' 重複する項目を検索し読込む
    ''' </summary>
    ''' <remarks></remarks>
    Public Function ErrCheck_PasskariDB() As Boolean

        Dim passclas As New PassKari_Class      'クラス宣言

        Try
            Dim sqlcmd As String    '検索文

            ' DB_BaseID = -1 marks an add; when editing, the record being edited is excluded so
            ' that saving it unchanged is not counted as a duplicate.
            If PassKari_Module.m_DBSaveData.DB_BaseID = -1 Then
                '追加時
                sqlcmd = "SELECT * from 管理データ where  タイトル = ? AND  識別 = ? AND  パスワード = ?"
            Else
                '編集 
                sqlcmd = "SELECT * from 管理データ where  タイトル = ? AND  識別 = ? AND  パスワード = ? AND  ID <> " & PassKari_Module.m_DBSaveData.DB_BaseID
            End If


            'パスかり DBより該当のデータを読込み
            Dim dt As DataTable = Me.ExecuteSqlWithParams(sqlcmd, PassKari.TitleText.Text.Replace("'", "’"), passclas.DBString_set(PassKari.IdText.Text), passclas.DBString_set(PassKari.PassText.Text))


            passclas = Nothing

            ' True means no other row has the same title, identifier and password. For example,
            ' editing ID 7 whose values match only row 7 returns 0 rows and so True. The inputs
            ' get the same apostrophe swap and DBString_set as in Add and Edit, so they match
            ' stored forms.
            If dt.Rows.Count = 0 Then               '該当する項目が無ければ
                Return True                         'Trueを返す
            Else
                Return False
            End If

        Catch ex As Exception
            passclas = Nothing
            Msg = "エラーチェックに失敗しました。。" + vbCr + "お手数ですが製作者までご連絡ください。"
            MessageBox.Show(Msg, "不都合")
        End Try

        ' Reached only after a failure, so an error reads to the caller the same as a duplicate.
        Return False
    End Function


    ''' <summary>
    ''' 項目追加
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Add_PasskariDB()

        Dim passclas As New PassKari_Class      'クラス宣言

        'IDのカウントを初期化する
        PassKari_Module.m_DBData.DB_IDCount = 0


        Dim DB_Id As String         '識別
        Dim DB_Pass As String       'パスワード

        DB_Id = ""
        DB_Pass = ""


        '識別の登録
        DB_Id = passclas.DBString_set(PassKari_Module.m_DBSaveData.DB_Passkari_Id)

        'パスワードの登録
        DB_Pass = passclas.DBString_set(PassKari_Module.m_DBSaveData.DB_Passkari_Pass)

        ' Both DBString_set conversions above run outside the Try, so an exception from them
        ' reaches the caller with no message box.
        Try
            Dim sqlcmd As String    '検索文
            ' ID is left out of the column list; AutoIncrement assigns it.
            sqlcmd = "insert into 管理データ(タイトル,識別,パスワード) values(?, ?, ?)"


            BeginTransaction()

            ExecuteSqlWithParams(sqlcmd, PassKari_Module.m_DBSaveData.DB_Passkari_Title.Replace("'", "’"), DB_Id, DB_Pass)

            CommitTransaction()

        Catch ex As Exception
            ' Ends the transaction, including the case where Commit threw and _trn was left set.
            RollbackTransaction()
            Msg = "登録に失敗しました。。" + vbCr + "お手数ですが製作者までご連絡ください。"
            MessageBox.Show(Msg, "不都合")
        End Try

        passclas = Nothing
    End Sub

    ''' <summary>
    ''' DBを文字列で追加
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub AddTex_PasskariDB(ByVal TitleDate As String, ByVal IDDate As String, ByVal PassDate As String)

        Dim passclas As New PassKari_Class      'クラス宣言

        'IDのカウントを初期化する
        PassKari_Module.m_DBData.DB_IDCount = 0


        'DBに登録
        Try
            Dim sqlcmd As String    '検索文
            ' The values are inserted as given, with no apostrophe swap or DBString_set, so
            ' callers must pass them already in stored form, the form GetTxt_PasskariDB returns.
            sqlcmd = "insert into 管理データ(タイトル,識別,パスワード) values(?, ?, ?)"


            BeginTransaction()

            ExecuteSqlWithParams(sqlcmd, TitleDate, IDDate, PassDate)

            CommitTransaction()

        Catch ex As Exception
            RollbackTransaction()

            Msg = "登録に失敗しました。。" + vbCr + "お手数ですが製作者までご連絡ください。"
            MessageBox.Show(Msg, "不都合")
        End Try

        passclas = Nothing

    End Sub


    ''' <summary>
    ''' 項目編集
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Edit_PasskariDB()

        Dim passclas As New PassKari_Class      'クラス宣言

        Try
            Dim DB_Id As String         '識別
            Dim DB_Pass As String       'パスワード

            DB_Id = ""
            DB_Pass = ""

            '識別の登録
            DB_Id = passclas.DBString_set(PassKari_Module.m_DBSaveData.DB_Passkari_Id)

            'パスワードの登録
            DB_Pass = passclas.DBString_set(PassKari_Module.m_DBSaveData.DB_Passkari_Pass)

            Dim sqlcmd As String        '検索文

            ' If no row has DB_BaseID, the update changes nothing and raises no error.
            sqlcmd = "update 管理データ set タイトル = ?, 識別 = ?, パスワード = ? where ID = " & PassKari_Module.m_DBSaveData.DB_BaseID & ""

            BeginTransaction()

            ExecuteSqlWithParams(sqlcmd, PassKari_Module.m_DBSaveData.DB_Passkari_Title.Replace("'", "’"), DB_Id, DB_Pass)

            CommitTransaction()

        Catch ex As Exception
            RollbackTransaction()

            Msg = "編集に失敗しました。。" + vbCr + "お手数ですが製作者までご連絡ください。"
            MessageBox.Show(Msg, "不都合")
        End Try

        passclas = Nothing
    End Sub

    Public Sub SET_DESIGNMode_DB()

        Dim passclas As New PassKari_Class      'クラス宣言

        '情報を取得
        Try
            Dim DESIGNMode As String        '設計モード

            DESIGNMode = ""

            '設計モードの登録
            DESIGNMode = passclas.DBMasterString_set(PassKari_Module.m_INIData.DESIGNmode)

            Dim sqlcmd As String        '検索文

            ' Always targets the ID 1 row that CRT_Propaty_DB inserts; without that row the update
            ' changes nothing. Settings go through DBMasterString_set rather than DBString_set.
            sqlcmd = "update プロパティ set DESIGNMode = ? where ID = 1"

            BeginTransaction()

            ExecuteSqlWithParams(sqlcmd, DESIGNMode)

            CommitTransaction()

        Catch ex As Exception
            RollbackTransaction()

            Msg = "編集（情報）に失敗しました。。" + vbCr + "お手数ですが製作者までご連絡ください。"
            MessageBox.Show(Msg, "不都合")
        End Try

        passclas = Nothing
    End Sub

    Public Sub SET_MASTER_DB()

        Dim passclas As New PassKari_Class      'クラス宣言

        '情報を取得
        Try
            Dim MASTERMode As String    'マスターモード
            Dim MASTERPass As String    'マスターパスワード
            Dim MailData As String      'メール認証

            MASTERMode = ""
            MASTERPass = ""

            MailData = ""

            'マスターモードの登録
            MASTERMode = passclas.DBMasterString_set(PassKari_Module.m_INIData.MASTERmode)

            'マスターパスワードの登録
            MASTERPass = passclas.DBMasterString_set(PassKari_Module.m_INIData.MASTERPass)

            'メール認証の登録
            MailData = passclas.DBMasterString_set(PassKari_Module.m_INIData.MAILData)

            Dim sqlcmd As String        '検索文

            ' The three values are passed below in the same order as these placeholders.
            sqlcmd = "update プロパティ set MASTERMode = ?, MASTERPass = ?, MAILData = ? where ID = 1"

            BeginTransaction()

            ExecuteSqlWithParams(sqlcmd, MASTERMode, MASTERPass, MailData)

            CommitTransaction()

        Catch ex As Exception
            RollbackTransaction()

            Msg = "編集（情報）に失敗しました。。" + vbCr + "お手数ですが製作者までご連絡ください。"
            MessageBox.Show(Msg, "不都合")
        End Try

        passclas = Nothing
    End Sub


    ''' <summary>
    ''' プロパティ作成（ID 1 の行を一件持つ）
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CRT_Propaty_DB()

        ' There is no Try here, and the CREATE runs before BeginTransaction, so it is outside the
        ' transaction; an error such as an existing table propagates as "ExecuteSql Error".
        ExecuteSql("create table プロパティ (ID INTEGER, DESIGNMode TEXT(255), MASTERMode TEXT(255), MASTERPass TEXT(255), MAILData TEXT(255))")

        BeginTransaction()
        ' Inserts the single row with ID 1 and every other column null; the SET and REED methods
        ' depend on this row.
        ExecuteSqlWithParams("insert into プロパティ(ID) values(?)", "1")
        CommitTransaction()

    End Sub

    ''' <summary>
    ''' プロパティより情報を読み込む
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub REED_Propaty_DB()

        Dim passclas As New PassKari_Class      'クラス宣言

        Dim i As Integer
        i = 0


        'プロパティ から情報を読み込み
        Dim dt As DataTable = Me.ExecuteSql("select * from プロパティ where ID = 1")

        For i = 0 To dt.Rows.Count - 1
            '設計モードの読込み
            m_INIData.DESIGNmode = passclas.DBMasterString_reed(dt.Rows(i).Item("DESIGNMode").ToString)

            'マスターモードの読込み
            m_INIData.MASTERmode = passclas.DBMasterString_reed(dt.Rows(i).Item("MASTERmode").ToString)

            'マスターパスワードの読み込み
            m_INIData.MASTERPass = passclas.DBMasterString_reed(dt.Rows(i).Item("MASTERPass").ToString)


            'メールデータの読込み
            m_INIData.MAILData = passclas.DBMasterString_reed(dt.Rows(i).Item("MAILData").ToString)

        Next

        passclas = Nothing


    End Sub

    ''' <summary>
    ''' 項目削除
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Delete_PasskariDB()

        Dim passclas As New PassKari_Class      'クラス宣言

        Try
            Dim sqlcmd As String    '検索文
            ' Plain ExecuteSql is enough here because the only value is the numeric DB_BaseID.
            sqlcmd = "delete from 管理データ where ID = " & PassKari_Module.m_DBSaveData.DB_BaseID & ""

            BeginTransaction()

            ExecuteSql(sqlcmd)

            CommitTransaction()

        Catch ex As Exception
            RollbackTransaction()

            Msg = "削除に失敗しました。。" + vbCr + "お手数ですが製作者までご連絡ください。"
            MessageBox.Show(Msg, "不都合")
        End Try

        passclas = Nothing
    End Sub

End Class
