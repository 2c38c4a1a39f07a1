''' <summary>
''' Moves settings and stored entries between the program and text files, and each method catches
''' exceptions in its main body and reports them in a message box. Settings are key=value lines in
''' passkari.txt under m_DBData.DB_Path that load into and save from the shared m_INIData object,
''' and a missing file is created with defaults. The two image pickers copy a chosen picture into
''' the application's images folder, put its name in m_INIData and rewrite the whole settings file
''' through FileTextConfig_Save. The entry methods export 管理データ rows to a user-chosen text file as
''' title, 識別 and パスワード lines, and restore them from such a file, replacing the stored rows.
''' </summary>
Public Class File_Class

    ''' <summary>
    ''' Holds the text of the message box a method is about to show. Each method sets it just before
    ''' MessageBox.Show, and no shown code reads it afterwards, so it carries nothing from one call
    ''' to the next.
    ''' </summary>
    Dim Msg As String

#Region "テキストファイル(設定)"
    '-------------------------------------------------------------------------------
    '機能：テキストファイル(設定)読み込み
    '引数：
    '戻値：
    '備考：test
    '-------------------------------------------------------------------------------
    Public Sub FileTextConfig_Load()

        Dim ReadLine As String
        Dim StrValue As String
        ' Holds the pieces of one line split at '='. Element 0 is the key and element 1 the value,
        ' and any further pieces are ignored, so LIST_CHAR=a=b sets the label text to a.
        Dim StrArrayValue() As String
        ' Used only for GetAppPath, the base of the images and music folders that file-name
        ' settings are checked against. The settings file itself is found under m_DBData.DB_Path
        ' instead, so the two locations can differ.
        Dim m_Utility As New User_Class
        Dim m_FilePath As String
        ' Full path built only to test that a named image or sound exists. m_INIData receives the
        ' bare name held in m_FilePath, never this full path.
        Dim m_FilePath1 As String
        Dim strPath As String
        ' Only one of reader and writer is opened in a call, chosen by whether passkari.txt
        ' already exists.
        Dim reader As System.IO.StreamReader
        Dim writer As System.IO.StreamWriter

        ReadLine = ""

        '読み込むファイルのパスを指定してください。
        '相対パスの指定も出来ます。
        'また、フルパス指定で「ドライブ名からの指定」も可能です。
        '(ex."C:\test\test.txt")
        strPath = m_DBData.DB_Path & "\passkari.txt"

        ' Loading is a single pass over passkari.txt. A key that is absent from the file leaves
        ' its m_INIData value as it was, so only the keys present in the file are overwritten.
        Try
            ' When the file is missing, the else branch writes the defaults but does not copy them
            ' into m_INIData. The values in memory stay as they were until a later call reads the
            ' new file.
            If System.IO.File.Exists(strPath) = True Then
                ' The file is read as UTF-8, the encoding that both writers in this class use, so
                ' names written by FileTextConfig_Save read back unchanged.
                reader = New System.IO.StreamReader(strPath, System.Text.Encoding.GetEncoding("utf-8"))

                '読み込みできる文字がなくなるまで繰り返します。
                While reader.Peek() > -1
                    'ファイルを 1 行ずつ読み込む
                    ReadLine = LTrim(reader.ReadLine)
                    ' The trims run before the space removal below. That removal then strips every
                    ' half-width and full-width space in the line, not only those around the '='.
                    ReadLine = RTrim(ReadLine)
                    ' With every space removed, 'KEY =value' and 'KEY = value' both split into the
                    ' bare key that the Select Case compares against. Spaces inside values go too,
                    ' so TITLE_CHAR =My Title is stored as MyTitle.
                    ReadLine = Replace(ReadLine, " ", "")         '半角スペース
                    ReadLine = Replace(ReadLine, "　", "")          '全角スペース

                    'コメントがなければ読み込み
                    If InStr(ReadLine, ";") = 0 Then

                        ' A line is taken only when it has no ';' anywhere, so a value that
                        ' contains ';' drops the whole line, not just the text after it. An empty
                        ' line still gets here and splits into a single empty key that no Case
                        ' matches.
                        StrArrayValue = Split(ReadLine, "=")

                        ' Keys are compared exactly and case-sensitively. An unknown or misspelt
                        ' key is ignored, and when a key appears twice the later line wins,
                        ' because each Case simply overwrites its own field.
                        Select Case StrArrayValue(0)
                            Case "BOTTAN_IMAGE_TYPE"       '1：ノーマル　2：イメージ
                                ' The value is assigned exactly as read. The default file writes 1
                                ' here, and FileTextConfig_Save writes the field back under the
                                ' same key.
                                m_INIData.BOTTANType = StrArrayValue(1)

                            Case "LIST_COLOR"              '文字色（リスト）
                                ' Each colour value is passed on as the text that remains after
                                ' the space removal. The default file writes 000000 for all five
                                ' colour keys.
                                m_INIData.LISTcolor = StrArrayValue(1)
                            Case "TITLE_COLOR"        '文字色（タイトル）
                                m_INIData.TITLEcolor = StrArrayValue(1)
                            Case "ID_COLOR"           '文字色（ID）
                                m_INIData.IDcolor = StrArrayValue(1)
                            Case "PASS_COLOR"         '文字色（PASS）
                                m_INIData.PASScolor = StrArrayValue(1)
                            Case "DOUITSU_COLOR"      '文字色（同一キーワード）
                                m_INIData.DOUITSUcolor = StrArrayValue(1)

                            Case "LIST_CHAR"       '文字名（リスト）
                                ' The label texts go to m_INIData as written, so a label cannot
                                ' keep an inner space once the line has been through the space
                                ' removal above.
                                m_INIData.LISTchar = StrArrayValue(1)
                            Case "TITLE_CHAR"          '文字名（タイトル）
                                m_INIData.TITLEchar = StrArrayValue(1)
                            Case "ID_CHAR"            '文字名（ID）
                                m_INIData.IDchar = StrArrayValue(1)
                            Case "PASS_CHAR"           '文字名（PASS）
                                m_INIData.PASSchar = StrArrayValue(1)
                            Case "DOUITSU_CHAR"       '文字名（同一キーワード）
                                m_INIData.DOUITSUchar = StrArrayValue(1)

                            Case "LISTLABEL_ONOFF"           '非表示設定（リスト）
                                ' Only the exact text True turns a flag on, and true, TRUE, 1 or
                                ' an empty value all give False. FileTextConfig_Save writes 'KEY =
                                ' True' or 'KEY = False', which the space removal turns back into
                                ' the exact form this test expects.
                                StrValue = StrArrayValue(1)
                                If StrValue = "True" Then
                                    m_INIData.LISTLABELonoff = True
                                Else
                                    m_INIData.LISTLABELonoff = False
                                End If
                            Case "TITLELABEL_ONOFF"         '非表示設定（タイトル）
                                ' Same exact-match rule as LISTLABEL_ONOFF. Any value other than
                                ' True switches this label off, including a key left with nothing
                                ' after '='.
                                StrValue = StrArrayValue(1)
                                If StrValue = "True" Then
                                    m_INIData.TITLELABELonoff = True
                                Else
                                    m_INIData.TITLELABELonoff = False
                                End If
                            Case "IDLABEL_ONOFF"           '非表示設定（ID）
                                StrValue = StrArrayValue(1)
                                If StrValue = "True" Then
                                    m_INIData.IDLABELonoff = True
                                Else
                                    m_INIData.IDLABELonoff = False
                                End If
                            Case "PASSLABEL_ONOFF"           '非表示設定（PASS）
                                StrValue = StrArrayValue(1)
                                If StrValue = "True" Then
                                    m_INIData.PASSLABELonoff = True
                                Else
                                    m_INIData.PASSLABELonoff = False
                                End If
                            ' The fifth label flag follows the same rule. A line missing its '='
                            ' does not reach this test, because reading element 1 of the split
                            ' raises an exception first.
                            Case "DOUITSULABEL_ONOFF"           '非表示設定（同一キーワード）
                                StrValue = StrArrayValue(1)
                                If StrValue = "True" Then
                                    m_INIData.DOUITSULABELonoff = True
                                Else
                                    m_INIData.DOUITSULABELonoff = False
                                End If
                            ' FileMainImage_Load sets this flag to True whenever a main image is
                            ' chosen, so after such a pick the saved value reads back as True
                            ' here.
                            Case "MAINIMAGE_ONOFF"
                                StrValue = StrArrayValue(1)
                                If StrValue = "True" Then
                                    m_INIData.MAINIMAGEonoff = True
                                Else
                                    m_INIData.MAINIMAGEonoff = False
                                End If


                            Case "BACKGROUNDIMAGE"     '背景画像
                                m_FilePath = StrArrayValue(1)
                                ' An empty value clears the setting without a message. Only a
                                ' non-empty value goes through the extension and existence checks
                                ' below, and a failure in either check also clears the setting and
                                ' shows a message.
                                If m_FilePath = "" Then
                                    m_INIData.BACKGROUNDImage = ""
                                ElseIf InStr(m_FilePath, ".bmp") <> 0 Or InStr(m_FilePath, ".BMP") <> 0 Or _
                                        InStr(m_FilePath, ".jpg") <> 0 Or InStr(m_FilePath, ".JPG") <> 0 Or _
                                        InStr(m_FilePath, ".png") <> 0 Or InStr(m_FilePath, ".PNG") <> 0 Or _
                                        InStr(m_FilePath, ".gif") <> 0 Or InStr(m_FilePath, ".GIF") <> 0 Then
                                    ' The test above looks for each listed extension, in
                                    ' all-lowercase or all-uppercase form, anywhere in the name.
                                    ' The name is then looked for under GetAppPath, not DB_Path,
                                    ' so back.jpg is checked as GetAppPath\images\back.jpg.
                                    m_FilePath1 = m_Utility.GetAppPath & "\images\" & m_FilePath
                                    If System.IO.File.Exists(m_FilePath1) Then
                                        ' Only the bare name is stored, the same form that
                                        ' FileBackground_Load puts into BACKGROUNDImage.
                                        m_INIData.BACKGROUNDImage = m_FilePath
                                    Else
                                        m_INIData.BACKGROUNDImage = ""
                                        ' A missing file blanks the setting and shows one message
                                        ' for this key. Several bad keys therefore mean several
                                        ' message boxes during one load, and the loop goes on with
                                        ' the next line after each one is dismissed.
                                        Msg = "指定された背景用の画像ファイルが存在しません。" + Chr(13) + _
                                                "インストールした「images」フォルダに画像データが" + Chr(13) + _
                                                "入っていることを確認してください。" + Chr(13)

                                        MessageBox.Show(Msg, "背景用の画像が存在しません")
                                    End If
                                Else
                                    ' The unsupported branch also blanks the field. The next
                                    ' FileTextConfig_Save therefore writes the key empty, and the
                                    ' rejected name disappears from the file.
                                    m_INIData.BACKGROUNDImage = ""
                                    Msg = "指定された背景用の画像は本ソフトでは対応しておりません。" + Chr(13) + _
                                            "または、txtファイルに拡張子の記載がされておりません。（例 .bmp）" + Chr(13) + _
                                            "お手数ですが「imagesフォルダ」「txtファイル」の確認をお願いします。" + Chr(13)

                                    MessageBox.Show(Msg, "背景用の画像 未対応/記述エラー")
                                End If
                            ' MAINIMAGE runs the same empty, extension and existence steps against
                            ' the same images folder. The name it accepts is the same bare name
                            ' that FileMainImage_Load stores in MainImage.
                            Case "MAINIMAGE"     'メイン画像
                                m_FilePath = StrArrayValue(1)
                                If m_FilePath = "" Then
                                    m_INIData.MainImage = ""
                                ElseIf InStr(m_FilePath, ".bmp") <> 0 Or InStr(m_FilePath, ".BMP") <> 0 Or _
                                        InStr(m_FilePath, ".jpg") <> 0 Or InStr(m_FilePath, ".JPG") <> 0 Or _
                                        InStr(m_FilePath, ".png") <> 0 Or InStr(m_FilePath, ".PNG") <> 0 Or _
                                        InStr(m_FilePath, ".gif") <> 0 Or InStr(m_FilePath, ".GIF") <> 0 Then
                                    m_FilePath1 = m_Utility.GetAppPath & "\images\" & m_FilePath
                                    If System.IO.File.Exists(m_FilePath1) Then
                                        ' MainImage is set separately from MAINIMAGE_ONOFF. A file
                                        ' that names an existing image with the flag at False
                                        ' keeps both values as written.
                                        m_INIData.MainImage = m_FilePath
                                    Else
                                        m_INIData.MainImage = ""
                                        Msg = "指定されたメイン用の画像ファイルが存在しません。" + Chr(13) + _
                                                "インストールした「images」フォルダに画像データが" + Chr(13) + _
                                                "入っていることを確認してください。" + Chr(13)

                                        MessageBox.Show(Msg, "メイン用の画像が存在しません")
                                    End If
                                Else
                                    m_INIData.MainImage = ""
                                    Msg = "指定されたメイン用の画像は本ソフトでは対応しておりません。" + Chr(13) + _
                                            "または、txtファイルに拡張子の記載がされておりません。（例 .bmp）" + Chr(13) + _
                                            "お手数ですが「imagesフォルダ」「txtファイル」の確認をお願いします。" + Chr(13)

                                    MessageBox.Show(Msg, "メイン用の画像 未対応/記述エラー")
                                End If

                            ' Each button image key, for the released (_UP) and pressed (_DOWN)
                            ' states, goes through the same steps as BACKGROUNDIMAGE and writes
                            ' only its own m_INIData field. A failure on one key leaves the others
                            ' untouched.
                            Case "BACKUPIMAGE_BOTTAN_UP"     'バックアップボタン(UP)画像
                                m_FilePath = StrArrayValue(1)
                                If m_FilePath = "" Then
                                    m_INIData.BACKUPIMAGEBottan_Up = ""
                                ElseIf InStr(m_FilePath, ".bmp") <> 0 Or InStr(m_FilePath, ".BMP") <> 0 Or _
                                        InStr(m_FilePath, ".jpg") <> 0 Or InStr(m_FilePath, ".JPG") <> 0 Or _
                                        InStr(m_FilePath, ".png") <> 0 Or InStr(m_FilePath, ".PNG") <> 0 Or _
                                        InStr(m_FilePath, ".gif") <> 0 Or InStr(m_FilePath, ".GIF") <> 0 Then
                                    m_FilePath1 = m_Utility.GetAppPath & "\images\" & m_FilePath
                                    If System.IO.File.Exists(m_FilePath1) Then
                                        ' The accepted name is stored bare, for example add.png
                                        ' for a file at GetAppPath\images\add.png.
                                        m_INIData.BACKUPIMAGEBottan_Up = m_FilePath
                                    Else
                                        m_INIData.BACKUPIMAGEBottan_Up = ""
                                        Msg = "指定されたバックアップボタン(UP)用の画像ファイルが存在しません。" + Chr(13) + _
                                                "インストールした「images」フォルダに画像データが" + Chr(13) + _
                                                "入っていることを確認してください。" + Chr(13)

                                        MessageBox.Show(Msg, "タイトルボタン(UP)用の画像が存在しません")
                                    End If
                                Else
                                    m_INIData.BACKUPIMAGEBottan_Up = ""
                                    Msg = "指定されたバックアップボタン(UP)用の画像は本ソフトでは対応しておりません。" + Chr(13) + _
                                            "または、txtファイルに拡張子の記載がされておりません。（例 .bmp）" + Chr(13) + _
                                            "お手数ですが「imagesフォルダ」「txtファイル」の確認をお願いします。" + Chr(13)

                                    MessageBox.Show(Msg, "タイトルボタン(UP)用の画像 未対応/記述エラー")
                                End If

                            ' Each key here matches a line of the same key in FileTextConfig_Save
                            ' and in the default file. If a key is renamed in only one of those
                            ' places, the saved value is no longer read back and the field keeps
                            ' its earlier value.
                            Case "BACKUPLOADIMAGE_BOTTAN_UP"     '復元ボタン(UP)画像
                                m_FilePath = StrArrayValue(1)
                                If m_FilePath = "" Then
                                    m_INIData.BACKUPLOADIMAGEBottan_Up = ""
                                ElseIf InStr(m_FilePath, ".bmp") <> 0 Or InStr(m_FilePath, ".BMP") <> 0 Or _
                                        InStr(m_FilePath, ".jpg") <> 0 Or InStr(m_FilePath, ".JPG") <> 0 Or _
                                        InStr(m_FilePath, ".png") <> 0 Or InStr(m_FilePath, ".PNG") <> 0 Or _
                                        InStr(m_FilePath, ".gif") <> 0 Or InStr(m_FilePath, ".GIF") <> 0 Then
                                    m_FilePath1 = m_Utility.GetAppPath & "\images\" & m_FilePath
                                    If System.IO.File.Exists(m_FilePath1) Then
                                        m_INIData.BACKUPLOADIMAGEBottan_Up = m_FilePath
                                    Else
                                        m_INIData.BACKUPLOADIMAGEBottan_Up = ""
                                        Msg = "指定された復元ボタン(UP)用の画像ファイルが存在しません。" + Chr(13) + _
                                                "インストールした「images」フォルダに画像データが" + Chr(13) + _
                                                "入っていることを確認してください。" + Chr(13)

                                        MessageBox.Show(Msg, "復元ボタン(UP)用の画像が存在しません")
                                    End If
                                Else
                                    m_INIData.BACKUPLOADIMAGEBottan_Up = ""
                                    Msg = "指定された復元ボタン(UP)用の画像は本ソフトでは対応しておりません。" + Chr(13) + _
                                            "または、txtファイルに拡張子の記載がされておりません。（例 .bmp）" + Chr(13) + _
                                            "お手数ですが「imagesフォルダ」「txtファイル」の確認をお願いします。" + Chr(13)

                                    MessageBox.Show(Msg, "復元ボタン(UP)用の画像 未対応/記述エラー")
                                End If

                            ' The checks are independent per key, so the same file name may be
                            ' given to several buttons. Each key checks it again and stores its
                            ' own copy.
                            Case "DELETEIMAGE_BOTTAN_UP"     '削除ボタン(UP)画像
                                m_FilePath = StrArrayValue(1)
                                If m_FilePath = "" Then
                                    m_INIData.DELETEIMAGEBottan_Up = ""
                                ElseIf InStr(m_FilePath, ".bmp") <> 0 Or InStr(m_FilePath, ".BMP") <> 0 Or _
                                        InStr(m_FilePath, ".jpg") <> 0 Or InStr(m_FilePath, ".JPG") <> 0 Or _
                                        InStr(m_FilePath, ".png") <> 0 Or InStr(m_FilePath, ".PNG") <> 0 Or _
                                        InStr(m_FilePath, ".gif") <> 0 Or InStr(m_FilePath, ".GIF") <> 0 Then
                                    m_FilePath1 = m_Utility.GetAppPath & "\images\" & m_FilePath
                                    If System.IO.File.Exists(m_FilePath1) Then
                                        m_INIData.DELETEIMAGEBottan_Up = m_FilePath
                                    Else
                                        ' A name that passes the extension test but is missing
                                        ' from the images folder ends here. The key becomes empty
                                        ' in memory until the file is saved or edited.
                                        m_INIData.DELETEIMAGEBottan_Up = ""
                                        Msg = "指定された削除ボタン(UP)用の画像ファイルが存在しません。" + Chr(13) + _
                                                "インストールした「images」フォルダに画像データが" + Chr(13) + _
                                                "入っていることを確認してください。" + Chr(13)

                                        MessageBox.Show(Msg, "削除ボタン(UP)用の画像が存在しません")
                                    End If
                                Else
                                    m_INIData.DELETEIMAGEBottan_Up = ""
                                    Msg = "指定された削除ボタン(UP)用の画像は本ソフトでは対応しておりません。" + Chr(13) + _
                                            "または、txtファイルに拡張子の記載がされておりません。（例 .bmp）" + Chr(13) + _
                                            "お手数ですが「imagesフォルダ」「txtファイル」の確認をお願いします。" + Chr(13)

                                    MessageBox.Show(Msg, "削除ボタン(UP)用の画像 未対応/記述エラー")
                                End If

                            ' ADDIMAGE_BOTTAN_UP fills ADDIMAGEBottan_Up. The image is looked for
                            ' in the images folder, even though the settings file is read from
                            ' DB_Path.
                            Case "ADDIMAGE_BOTTAN_UP"     '登録ボタン(UP)画像
                                m_FilePath = StrArrayValue(1)
                                If m_FilePath = "" Then
                                    m_INIData.ADDIMAGEBottan_Up = ""
                                ElseIf InStr(m_FilePath, ".bmp") <> 0 Or InStr(m_FilePath, ".BMP") <> 0 Or _
                                        InStr(m_FilePath, ".jpg") <> 0 Or InStr(m_FilePath, ".JPG") <> 0 Or _
                                        InStr(m_FilePath, ".png") <> 0 Or InStr(m_FilePath, ".PNG") <> 0 Or _
                                        InStr(m_FilePath, ".gif") <> 0 Or InStr(m_FilePath, ".GIF") <> 0 Then
                                    m_FilePath1 = m_Utility.GetAppPath & "\images\" & m_FilePath
                                    If System.IO.File.Exists(m_FilePath1) Then
                                        m_INIData.ADDIMAGEBottan_Up = m_FilePath
                                    Else
                                        m_INIData.ADDIMAGEBottan_Up = ""
                                        Msg = "指定された登録ボタン(UP)用の画像ファイルが存在しません。" + Chr(13) + _
                                                "インストールした「images」フォルダに画像データが" + Chr(13) + _
                                                "入っていることを確認してください。" + Chr(13)

                                        MessageBox.Show(Msg, "登録ボタン(UP)用の画像が存在しません")
                                    End If
                                Else
                                    m_INIData.ADDIMAGEBottan_Up = ""
                                    Msg = "指定された登録ボタン(UP)用の画像は本ソフトでは対応しておりません。" + Chr(13) + _
                                            "または、txtファイルに拡張子の記載がされておりません。（例 .bmp）" + Chr(13) + _
                                            "お手数ですが「imagesフォルダ」「txtファイル」の確認をお願いします。" + Chr(13)

                                    MessageBox.Show(Msg, "登録ボタン(UP)用の画像 未対応/記述エラー")
                                End If

                            ' The key is TITLECOPY_BOTTAN_UP while the field is
                            ' TITLECOPYIMAGEBottan_Up. FileTextConfig_Save writes the same key for
                            ' that field, so a rename must change both places together.
                            Case "TITLECOPY_BOTTAN_UP"     'タイトルコピーボタン(UP)画像
                                m_FilePath = StrArrayValue(1)
                                If m_FilePath = "" Then
                                    m_INIData.TITLECOPYIMAGEBottan_Up = ""
                                ElseIf InStr(m_FilePath, ".bmp") <> 0 Or InStr(m_FilePath, ".BMP") <> 0 Or _
                                        InStr(m_FilePath, ".jpg") <> 0 Or InStr(m_FilePath, ".JPG") <> 0 Or _
                                        InStr(m_FilePath, ".png") <> 0 Or InStr(m_FilePath, ".PNG") <> 0 Or _
                                        InStr(m_FilePath, ".gif") <> 0 Or InStr(m_FilePath, ".GIF") <> 0 Then
                                    m_FilePath1 = m_Utility.GetAppPath & "\images\" & m_FilePath
                                    If System.IO.File.Exists(m_FilePath1) Then
                                        m_INIData.TITLECOPYIMAGEBottan_Up = m_FilePath
                                    Else
                                        m_INIData.TITLECOPYIMAGEBottan_Up = ""
                                        Msg = "指定されたタイトルコピーボタン(UP)用の画像ファイルが存在しません。" + Chr(13) + _
                                                "インストールした「images」フォルダに画像データが" + Chr(13) + _
                                                "入っていることを確認してください。" + Chr(13)

                                        MessageBox.Show(Msg, "タイトルコピーボタン(UP)用の画像が存在しません")
                                    End If
                                Else
                                    m_INIData.TITLECOPYIMAGEBottan_Up = ""
                                    Msg = "指定されたタイトルコピーボタン(UP)用の画像は本ソフトでは対応しておりません。" + Chr(13) + _
                                            "または、txtファイルに拡張子の記載がされておりません。（例 .bmp）" + Chr(13) + _
                                            "お手数ですが「imagesフォルダ」「txtファイル」の確認をお願いします。" + Chr(13)

                                    MessageBox.Show(Msg, "タイトルコピーボタン(UP)用の画像 未対応/記述エラー")
                                End If

                            ' IDCOPY_BOTTAN_UP maps to IDCOPYIMAGEBottan_Up, following the same
                            ' key-to-field naming as the title copy button.
                            Case "IDCOPY_BOTTAN_UP"     'IDコピーボタン(UP)画像
                                m_FilePath = StrArrayValue(1)
                                If m_FilePath = "" Then
                                    m_INIData.IDCOPYIMAGEBottan_Up = ""
                                ElseIf InStr(m_FilePath, ".bmp") <> 0 Or InStr(m_FilePath, ".BMP") <> 0 Or _
                                        InStr(m_FilePath, ".jpg") <> 0 Or InStr(m_FilePath, ".JPG") <> 0 Or _
                                        InStr(m_FilePath, ".png") <> 0 Or InStr(m_FilePath, ".PNG") <> 0 Or _
                                        InStr(m_FilePath, ".gif") <> 0 Or InStr(m_FilePath, ".GIF") <> 0 Then
                                    m_FilePath1 = m_Utility.GetAppPath & "\images\" & m_FilePath
                                    If System.IO.File.Exists(m_FilePath1) Then
                                        m_INIData.IDCOPYIMAGEBottan_Up = m_FilePath
                                    Else
                                        m_INIData.IDCOPYIMAGEBottan_Up = ""
                                        Msg = "指定されたIDコピーボタン(UP)用の画像ファイルが存在しません。" + Chr(13) + _
                                                "インストールした「images」フォルダに画像データが" + Chr(13) + _
                                                "入っていることを確認してください。" + Chr(13)

                                        MessageBox.Show(Msg, "IDコピーボタン(UP)用の画像が存在しません")
                                    End If
                                Else
                                    m_INIData.IDCOPYIMAGEBottan_Up = ""
                                    Msg = "指定されたIDコピーボタン(UP)用の画像は本ソフトでは対応しておりません。" + Chr(13) + _
                                            "または、txtファイルに拡張子の記載がされておりません。（例 .bmp）" + Chr(13) + _
                                            "お手数ですが「imagesフォルダ」「txtファイル」の確認をお願いします。" + Chr(13)

                                    MessageBox.Show(Msg, "IDコピーボタン(UP)用の画像 未対応/記述エラー")
                                End If

                            ' PASSCOPY_BOTTAN_UP is the last released-state key. The pressed-state
                            ' keys that follow use their own _Down fields, so each state can be
                            ' set or left empty independently.
                            Case "PASSCOPY_BOTTAN_UP"     'PASSコピーボタン(UP)画像
                                m_FilePath = StrArrayValue(1)
                                If m_FilePath = "" Then
                                    m_INIData.PASSCOPYIMAGEBottan_Up = ""
                                ElseIf InStr(m_FilePath, ".bmp") <> 0 Or InStr(m_FilePath, ".BMP") <> 0 Or _
                                        InStr(m_FilePath, ".jpg") <> 0 Or InStr(m_FilePath, ".JPG") <> 0 Or _
                                        InStr(m_FilePath, ".png") <> 0 Or InStr(m_FilePath, ".PNG") <> 0 Or _
                                        InStr(m_FilePath, ".gif") <> 0 Or InStr(m_FilePath, ".GIF") <> 0 Then
                                    m_FilePath1 = m_Utility.GetAppPath & "\images\" & m_FilePath
                                    If System.IO.File.Exists(m_FilePath1) Then
                                        m_INIData.PASSCOPYIMAGEBottan_Up = m_FilePath
                                    Else
                                        m_INIData.PASSCOPYIMAGEBottan_Up = ""
                                        Msg = "指定されたPASSコピーボタン(UP)用の画像ファイルが存在しません。" + Chr(13) + _
                                                "インストールした「images」フォルダに画像データが" + Chr(13) + _
                                                "入っていることを確認してください。" + Chr(13)

                                        MessageBox.Show(Msg, "PASSコピーボタン(UP)用の画像が存在しません")
                                    End If
                                Else
                                    m_INIData.PASSCOPYIMAGEBottan_Up = ""
                                    Msg = "指定されたPASSコピーボタン(UP)用の画像は本ソフトでは対応しておりません。" + Chr(13) + _
                                            "または、txtファイルに拡張子の記載がされておりません。（例 .bmp）" + Chr(13) + _
                                            "お手数ですが「imagesフォルダ」「txtファイル」の確認をお願いします。" + Chr(13)

                                    MessageBox.Show(Msg, "PASSコピーボタン(UP)用の画像 未対応/記述エラー")
                                End If

                            ' Pressed-state images are checked exactly like the released ones. An
                            ' empty _DOWN value next to a valid _UP value is accepted without a
                            ' message.
                            Case "BACKUPIMAGE_BOTTAN_DOWN"     'バックアップボタン(DOWN)画像
                                m_FilePath = StrArrayValue(1)
                                If m_FilePath = "" Then
                                    m_INIData.BACKUPIMAGEBottan_Down = ""
                                ElseIf InStr(m_FilePath, ".bmp") <> 0 Or InStr(m_FilePath, ".BMP") <> 0 Or _
                                        InStr(m_FilePath, ".jpg") <> 0 Or InStr(m_FilePath, ".JPG") <> 0 Or _
                                        InStr(m_FilePath, ".png") <> 0 Or InStr(m_FilePath, ".PNG") <> 0 Or _
                                        InStr(m_FilePath, ".gif") <> 0 Or InStr(m_FilePath, ".GIF") <> 0 Then
                                    m_FilePath1 = m_Utility.GetAppPath & "\images\" & m_FilePath
                                    If System.IO.File.Exists(m_FilePath1) Then
                                        ' The accepted pressed-state name goes to
                                        ' BACKUPIMAGEBottan_Down only. The _Up field set by the
                                        ' earlier key is not changed.
                                        m_INIData.BACKUPIMAGEBottan_Down = m_FilePath
                                    Else
                                        m_INIData.BACKUPIMAGEBottan_Down = ""
                                        Msg = "指定されたバックアップボタン(DOWN)用の画像ファイルが存在しません。" + Chr(13) + _
                                                "インストールした「images」フォルダに画像データが" + Chr(13) + _
                                                "入っていることを確認してください。" + Chr(13)

                                        MessageBox.Show(Msg, "バックアップボタン(DOWN)用の画像が存在しません")
                                    End If
                                Else
                                    m_INIData.BACKUPIMAGEBottan_Down = ""
                                    Msg = "指定されたバックアップボタン(DOWN)用の画像は本ソフトでは対応しておりません。" + Chr(13) + _
                                            "または、txtファイルに拡張子の記載がされておりません。（例 .bmp）" + Chr(13) + _
                                            "お手数ですが「imagesフォルダ」「txtファイル」の確認をお願いします。" + Chr(13)

                                    MessageBox.Show(Msg, "バックアップボタン(DOWN)用の画像 未対応/記述エラー")
                                End If

                            ' BACKUPLOADIMAGE_BOTTAN_DOWN fills BACKUPLOADIMAGEBottan_Down by the
                            ' same steps. Its messages name the restore button's pressed state,
                            ' which tells the user which line to fix.
                            Case "BACKUPLOADIMAGE_BOTTAN_DOWN"     '復元ボタン(DOWN)画像
                                m_FilePath = StrArrayValue(1)
                                If m_FilePath = "" Then
                                    m_INIData.BACKUPLOADIMAGEBottan_Down = ""
                                ElseIf InStr(m_FilePath, ".bmp") <> 0 Or InStr(m_FilePath, ".BMP") <> 0 Or _
                                        InStr(m_FilePath, ".jpg") <> 0 Or InStr(m_FilePath, ".JPG") <> 0 Or _
                                        InStr(m_FilePath, ".png") <> 0 Or InStr(m_FilePath, ".PNG") <> 0 Or _
                                        InStr(m_FilePath, ".gif") <> 0 Or InStr(m_FilePath, ".GIF") <> 0 Then
                                    m_FilePath1 = m_Utility.GetAppPath & "\images\" & m_FilePath
                                    If System.IO.File.Exists(m_FilePath1) Then
                                        m_INIData.BACKUPLOADIMAGEBottan_Down = m_FilePath
                                    Else
                                        m_INIData.BACKUPLOADIMAGEBottan_Down = ""
                                        Msg = "指定された復元ボタン(DOWN)用の画像ファイルが存在しません。" + Chr(13) + _
                                                "インストールした「images」フォルダに画像データが" + Chr(13) + _
                                                "入っていることを確認してください。" + Chr(13)

                                        MessageBox.Show(Msg, "復元ボタン(DOWN)用の画像が存在しません")
                                    End If
                                Else
                                    m_INIData.BACKUPLOADIMAGEBottan_Down = ""
                                    Msg = "指定された復元ボタン(DOWN)用の画像は本ソフトでは対応しておりません。" + Chr(13) + _
                                            "または、txtファイルに拡張子の記載がされておりません。（例 .bmp）" + Chr(13) + _
                                            "お手数ですが「imagesフォルダ」「txtファイル」の確認をお願いします。" + Chr(13)

                                    MessageBox.Show(Msg, "復元ボタン(DOWN)用の画像 未対応/記述エラー")
                                End If

                            ' DELETEIMAGE_BOTTAN_DOWN fills DELETEIMAGEBottan_Down. The order of
                            ' keys in the file does not matter, because each line is handled on
                            ' its own.
                            Case "DELETEIMAGE_BOTTAN_DOWN"     '削除ボタン(DOWN)画像
                                m_FilePath = StrArrayValue(1)
                                If m_FilePath = "" Then
                                    m_INIData.DELETEIMAGEBottan_Down = ""
                                ElseIf InStr(m_FilePath, ".bmp") <> 0 Or InStr(m_FilePath, ".BMP") <> 0 Or _
                                        InStr(m_FilePath, ".jpg") <> 0 Or InStr(m_FilePath, ".JPG") <> 0 Or _
                                        InStr(m_FilePath, ".png") <> 0 Or InStr(m_FilePath, ".PNG") <> 0 Or _
                                        InStr(m_FilePath, ".gif") <> 0 Or InStr(m_FilePath, ".GIF") <> 0 Then
                                    m_FilePath1 = m_Utility.GetAppPath & "\images\" & m_FilePath
                                    If System.IO.File.Exists(m_FilePath1) Then
                                        m_INIData.DELETEIMAGEBottan_Down = m_FilePath
                                    Else
                                        m_INIData.DELETEIMAGEBottan_Down = ""
                                        Msg = "指定された削除ボタン(DOWN)用の画像ファイルが存在しません。" + Chr(13) + _
                                                "インストールした「images」フォルダに画像データが" + Chr(13) + _
                                                "入っていることを確認してください。" + Chr(13)

                                        MessageBox.Show(Msg, "削除ボタン(DOWN)用の画像が存在しません")
                                    End If
                                Else
                                    m_INIData.DELETEIMAGEBottan_Down = ""
                                    Msg = "指定された削除ボタン(DOWN)用の画像は本ソフトでは対応しておりません。" + Chr(13) + _
                                            "または、txtファイルに拡張子の記載がされておりません。（例 .bmp）" + Chr(13) + _
                                            "お手数ですが「imagesフォルダ」「txtファイル」の確認をお願いします。" + Chr(13)

                                    MessageBox.Show(Msg, "削除ボタン(DOWN)用の画像 未対応/記述エラー")
                                End If

                            ' ADDIMAGE_BOTTAN_DOWN fills ADDIMAGEBottan_Down. A value such as
                            ' add_on.GIF passes the extension test through its all-uppercase form.
                            Case "ADDIMAGE_BOTTAN_DOWN"     '登録ボタン(DOWN)画像
                                m_FilePath = StrArrayValue(1)
                                If m_FilePath = "" Then
                                    m_INIData.ADDIMAGEBottan_Down = ""
                                ElseIf InStr(m_FilePath, ".bmp") <> 0 Or InStr(m_FilePath, ".BMP") <> 0 Or _
                                        InStr(m_FilePath, ".jpg") <> 0 Or InStr(m_FilePath, ".JPG") <> 0 Or _
                                        InStr(m_FilePath, ".png") <> 0 Or InStr(m_FilePath, ".PNG") <> 0 Or _
                                        InStr(m_FilePath, ".gif") <> 0 Or InStr(m_FilePath, ".GIF") <> 0 Then
                                    m_FilePath1 = m_Utility.GetAppPath & "\images\" & m_FilePath
                                    If System.IO.File.Exists(m_FilePath1) Then
                                        m_INIData.ADDIMAGEBottan_Down = m_FilePath
                                    Else
                                        m_INIData.ADDIMAGEBottan_Down = ""
                                        Msg = "指定された登録ボタン(DOWN)用の画像ファイルが存在しません。" + Chr(13) + _
                                                "インストールした「images」フォルダに画像データが" + Chr(13) + _
                                                "入っていることを確認してください。" + Chr(13)

                                        MessageBox.Show(Msg, "登録ボタン(DOWN)用の画像が存在しません")
                                    End If
                                Else
                                    m_INIData.ADDIMAGEBottan_Down = ""
                                    Msg = "指定された登録ボタン(DOWN)用の画像は本ソフトでは対応しておりません。" + Chr(13) + _
                                            "または、txtファイルに拡張子の記載がされておりません。（例 .bmp）" + Chr(13) + _
                                            "お手数ですが「imagesフォルダ」「txtファイル」の確認をお願いします。" + Chr(13)

                                    MessageBox.Show(Msg, "登録ボタン(DOWN)用の画像 未対応/記述エラー")
                                End If


                            ' TITLECOPY_BOTTAN_DOWN maps to TITLECOPYIMAGEBottan_Down, which has
                            ' the same key-to-field difference as the _UP key.
                            Case "TITLECOPY_BOTTAN_DOWN"     'タイトルコピーボタン(DOWN)画像
                                m_FilePath = StrArrayValue(1)
                                If m_FilePath = "" Then
                                    m_INIData.TITLECOPYIMAGEBottan_Down = ""
                                ElseIf InStr(m_FilePath, ".bmp") <> 0 Or InStr(m_FilePath, ".BMP") <> 0 Or _
                                        InStr(m_FilePath, ".jpg") <> 0 Or InStr(m_FilePath, ".JPG") <> 0 Or _
                                        InStr(m_FilePath, ".png") <> 0 Or InStr(m_FilePath, ".PNG") <> 0 Or _
                                        InStr(m_FilePath, ".gif") <> 0 Or InStr(m_FilePath, ".GIF") <> 0 Then
                                    m_FilePath1 = m_Utility.GetAppPath & "\images\" & m_FilePath
                                    If System.IO.File.Exists(m_FilePath1) Then
                                        m_INIData.TITLECOPYIMAGEBottan_Down = m_FilePath
                                    Else
                                        m_INIData.TITLECOPYIMAGEBottan_Down = ""
                                        Msg = "指定されたタイトルコピーボタン(DOWN)用の画像ファイルが存在しません。" + Chr(13) + _
                                                "インストールした「images」フォルダに画像データが" + Chr(13) + _
                                                "入っていることを確認してください。" + Chr(13)

                                        MessageBox.Show(Msg, "タイトルコピーボタン(DOWN)用の画像が存在しません")
                                    End If
                                Else
                                    m_INIData.TITLECOPYIMAGEBottan_Down = ""
                                    Msg = "指定されたタイトルコピーボタン(DOWN)用の画像は本ソフトでは対応しておりません。" + Chr(13) + _
                                            "または、txtファイルに拡張子の記載がされておりません。（例 .bmp）" + Chr(13) + _
                                            "お手数ですが「imagesフォルダ」「txtファイル」の確認をお願いします。" + Chr(13)

                                    MessageBox.Show(Msg, "タイトルコピーボタン(DOWN)用の画像 未対応/記述エラー")
                                End If

                            ' IDCOPY_BOTTAN_DOWN maps to IDCOPYIMAGEBottan_Down.
                            Case "IDCOPY_BOTTAN_DOWN"     'IDコピーボタン(DOWN)画像
                                m_FilePath = StrArrayValue(1)
                                If m_FilePath = "" Then
                                    m_INIData.IDCOPYIMAGEBottan_Down = ""
                                ElseIf InStr(m_FilePath, ".bmp") <> 0 Or InStr(m_FilePath, ".BMP") <> 0 Or _
                                        InStr(m_FilePath, ".jpg") <> 0 Or InStr(m_FilePath, ".JPG") <> 0 Or _
                                        InStr(m_FilePath, ".png") <> 0 Or InStr(m_FilePath, ".PNG") <> 0 Or _
                                        InStr(m_FilePath, ".gif") <> 0 Or InStr(m_FilePath, ".GIF") <> 0 Then
                                    m_FilePath1 = m_Utility.GetAppPath & "\images\" & m_FilePath
                                    If System.IO.File.Exists(m_FilePath1) Then
                                        m_INIData.IDCOPYIMAGEBottan_Down = m_FilePath
                                    Else
                                        m_INIData.IDCOPYIMAGEBottan_Down = ""
                                        Msg = "指定されたIDコピーボタン(DOWN)用の画像ファイルが存在しません。" + Chr(13) + _
                                                "インストールした「images」フォルダに画像データが" + Chr(13) + _
                                                "入っていることを確認してください。" + Chr(13)

                                        MessageBox.Show(Msg, "IDコピーボタン(DOWN)用の画像が存在しません")
                                    End If
                                Else
                                    m_INIData.IDCOPYIMAGEBottan_Down = ""
                                    Msg = "指定されたIDコピーボタン(DOWN)用の画像は本ソフトでは対応しておりません。" + Chr(13) + _
                                            "または、txtファイルに拡張子の記載がされておりません。（例 .bmp）" + Chr(13) + _
                                            "お手数ですが「imagesフォルダ」「txtファイル」の確認をお願いします。" + Chr(13)

                                    MessageBox.Show(Msg, "IDコピーボタン(DOWN)用の画像 未対応/記述エラー")
                                End If

                            ' PASSCOPY_BOTTAN_DOWN is the last image key. After it only the sound
                            ' keys are recognised.
                            Case "PASSCOPY_BOTTAN_DOWN"     'PASSコピーボタン(DOWN)画像
                                m_FilePath = StrArrayValue(1)
                                If m_FilePath = "" Then
                                    m_INIData.PASSCOPYIMAGEBottan_Down = ""
                                ElseIf InStr(m_FilePath, ".bmp") <> 0 Or InStr(m_FilePath, ".BMP") <> 0 Or _
                                        InStr(m_FilePath, ".jpg") <> 0 Or InStr(m_FilePath, ".JPG") <> 0 Or _
                                        InStr(m_FilePath, ".png") <> 0 Or InStr(m_FilePath, ".PNG") <> 0 Or _
                                        InStr(m_FilePath, ".gif") <> 0 Or InStr(m_FilePath, ".GIF") <> 0 Then
                                    m_FilePath1 = m_Utility.GetAppPath & "\images\" & m_FilePath
                                    If System.IO.File.Exists(m_FilePath1) Then
                                        m_INIData.PASSCOPYIMAGEBottan_Down = m_FilePath
                                    Else
                                        m_INIData.PASSCOPYIMAGEBottan_Down = ""
                                        Msg = "指定されたPASSコピーボタン(DOWN)用の画像ファイルが存在しません。" + Chr(13) + _
                                                "インストールした「images」フォルダに画像データが" + Chr(13) + _
                                                "入っていることを確認してください。" + Chr(13)

                                        MessageBox.Show(Msg, "PASSコピーボタン(DOWN)用の画像が存在しません")
                                    End If
                                Else
                                    m_INIData.PASSCOPYIMAGEBottan_Down = ""
                                    Msg = "指定されたPASSコピーボタン(DOWN)用の画像は本ソフトでは対応しておりません。" + Chr(13) + _
                                            "または、txtファイルに拡張子の記載がされておりません。（例 .bmp）" + Chr(13) + _
                                            "お手数ですが「imagesフォルダ」「txtファイル」の確認をお願いします。" + Chr(13)

                                    MessageBox.Show(Msg, "PASSコピーボタン(DOWN)用の画像 未対応/記述エラー")
                                End If

                            '音
                            Case "BACKUPMUSIC_BOTTAN"     'バックアップボタン音
                                ' Sound names are checked against the music folder under
                                ' GetAppPath. The accepted extensions are .mp3, .wma, .midi and
                                ' .wav in all-lowercase or all-uppercase form, so beep.wav passes
                                ' and beep.ogg gets the unsupported message.
                                m_FilePath = StrArrayValue(1)
                                If m_FilePath = "" Then
                                    m_INIData.BACKUPMUSICBottan = ""
                                ElseIf InStr(m_FilePath, ".mp3") <> 0 Or InStr(m_FilePath, ".MP3") <> 0 Or _
                                        InStr(m_FilePath, ".wma") <> 0 Or InStr(m_FilePath, ".WMA") <> 0 Or _
                                        InStr(m_FilePath, ".midi") <> 0 Or InStr(m_FilePath, ".MIDI") <> 0 Or _
                                        InStr(m_FilePath, ".wav") <> 0 Or InStr(m_FilePath, ".WAV") <> 0 Then
                                    ' For example, beep.wav is looked for as
                                    ' GetAppPath\music\beep.wav, and only beep.wav is stored.
                                    m_FilePath1 = m_Utility.GetAppPath & "\music\" & m_FilePath
                                    If System.IO.File.Exists(m_FilePath1) Then
                                        m_INIData.BACKUPMUSICBottan = m_FilePath
                                    Else
                                        m_INIData.BACKUPMUSICBottan = ""
                                        Msg = "指定されたバックアップボタン用の音楽ファイルが存在しません。" + Chr(13) + _
                                                "インストールした「music」フォルダに音楽データが" + Chr(13) + _
                                                "入っていることを確認してください。" + Chr(13)

                                        MessageBox.Show(Msg, "バックアップボタン用の音楽が存在しません")
                                    End If
                                Else
                                    m_INIData.BACKUPMUSICBottan = ""
                                    Msg = "指定されたバックアップボタン用の音楽は本ソフトでは対応しておりません。" + Chr(13) + _
                                            "または、txtファイルに拡張子の記載がされておりません。（例 .bmp）" + Chr(13) + _
                                            "お手数ですが「imagesフォルダ」「txtファイル」の確認をお願いします。" + Chr(13)

                                    MessageBox.Show(Msg, "バックアップボタン用の音楽 未対応/記述エラー")
                                End If
                            ' An empty count falls back to the text 1, the value the default file
                            ' writes. Any other value, numeric or not, is stored unchanged, so
                            ' BACKUPMUSIC_NUM =3 stores 3.
                            Case "BACKUPMUSIC_NUM"     '音数
                                m_FilePath = StrArrayValue(1)
                                If m_FilePath = "" Then
                                    m_INIData.BACKUPMUSICNum = "1"
                                Else
                                    m_INIData.BACKUPMUSICNum = m_FilePath
                                End If

                            ' The restore button's sound follows the same music-folder checks as
                            ' BACKUPMUSIC_BOTTAN. Its count key is read separately just below.
                            Case "BACKUPLOADMUSIC_BOTTAN"     '復元ボタン音
                                m_FilePath = StrArrayValue(1)
                                If m_FilePath = "" Then
                                    m_INIData.BACKUPLOADMUSICBottan = ""
                                ElseIf InStr(m_FilePath, ".mp3") <> 0 Or InStr(m_FilePath, ".MP3") <> 0 Or _
                                        InStr(m_FilePath, ".wma") <> 0 Or InStr(m_FilePath, ".WMA") <> 0 Or _
                                        InStr(m_FilePath, ".midi") <> 0 Or InStr(m_FilePath, ".MIDI") <> 0 Or _
                                        InStr(m_FilePath, ".wav") <> 0 Or InStr(m_FilePath, ".WAV") <> 0 Then
                                    m_FilePath1 = m_Utility.GetAppPath & "\music\" & m_FilePath
                                    If System.IO.File.Exists(m_FilePath1) Then
                                        m_INIData.BACKUPLOADMUSICBottan = m_FilePath
                                    Else
                                        m_INIData.BACKUPLOADMUSICBottan = ""
                                        Msg = "指定された復元ボタン用の音楽ファイルが存在しません。" + Chr(13) + _
                                                "インストールした「music」フォルダに音楽データが" + Chr(13) + _
                                                "入っていることを確認してください。" + Chr(13)

                                        MessageBox.Show(Msg, "復元ボタン用の音楽が存在しません")
                                    End If
                                Else
                                    m_INIData.BACKUPLOADMUSICBottan = ""
                                    Msg = "指定された復元ボタン用の音楽は本ソフトでは対応しておりません。" + Chr(13) + _
                                            "または、txtファイルに拡張子の記載がされておりません。（例 .bmp）" + Chr(13) + _
                                            "お手数ですが「imagesフォルダ」「txtファイル」の確認をお願いします。" + Chr(13)

                                    MessageBox.Show(Msg, "復元ボタン用の音楽 未対応/記述エラー")
                                End If

                            ' Each count key is independent of its sound key. A count is stored
                            ' even when the sound beside it was rejected or left empty.
                            Case "BACKUPLOADMUSIC_NUM"     '音数
                                m_FilePath = StrArrayValue(1)
                                If m_FilePath = "" Then
                                    m_INIData.BACKUPLOADMUSICNum = "1"
                                Else
                                    m_INIData.BACKUPLOADMUSICNum = m_FilePath
                                End If

                            ' DELETEMUSIC_BOTTAN fills DELETEMUSICBottan under the same extension
                            ' and existence rules.
                            Case "DELETEMUSIC_BOTTAN"     '削除ボタン音
                                m_FilePath = StrArrayValue(1)
                                If m_FilePath = "" Then
                                    m_INIData.DELETEMUSICBottan = ""
                                ElseIf InStr(m_FilePath, ".mp3") <> 0 Or InStr(m_FilePath, ".MP3") <> 0 Or _
                                        InStr(m_FilePath, ".wma") <> 0 Or InStr(m_FilePath, ".WMA") <> 0 Or _
                                        InStr(m_FilePath, ".midi") <> 0 Or InStr(m_FilePath, ".MIDI") <> 0 Or _
                                        InStr(m_FilePath, ".wav") <> 0 Or InStr(m_FilePath, ".WAV") <> 0 Then
                                    m_FilePath1 = m_Utility.GetAppPath & "\music\" & m_FilePath
                                    If System.IO.File.Exists(m_FilePath1) Then
                                        m_INIData.DELETEMUSICBottan = m_FilePath
                                    Else
                                        m_INIData.DELETEMUSICBottan = ""
                                        Msg = "指定された削除ボタン用の音楽ファイルが存在しません。" + Chr(13) + _
                                                "インストールした「music」フォルダに音楽データが" + Chr(13) + _
                                                "入っていることを確認してください。" + Chr(13)

                                        MessageBox.Show(Msg, "削除ボタン用の音楽が存在しません")
                                    End If
                                Else
                                    m_INIData.DELETEMUSICBottan = ""
                                    Msg = "指定された削除ボタン用の音楽は本ソフトでは対応しておりません。" + Chr(13) + _
                                            "または、txtファイルに拡張子の記載がされておりません。（例 .bmp）" + Chr(13) + _
                                            "お手数ですが「imagesフォルダ」「txtファイル」の確認をお願いします。" + Chr(13)

                                    MessageBox.Show(Msg, "削除ボタン用の音楽 未対応/記述エラー")
                                End If
                            ' DELETEMUSIC_NUM gets the same empty-to-1 fallback as the other count
                            ' keys.
                            Case "DELETEMUSIC_NUM"     '音数
                                m_FilePath = StrArrayValue(1)
                                If m_FilePath = "" Then
                                    m_INIData.DELETEMUSICNum = "1"
                                Else
                                    m_INIData.DELETEMUSICNum = m_FilePath
                                End If

                            ' ADDMUSIC_BOTTAN fills ADDMUSICBottan. A missing file blanks it and
                            ' shows a message naming the register button.
                            Case "ADDMUSIC_BOTTAN"     '登録ボタン音
                                m_FilePath = StrArrayValue(1)
                                If m_FilePath = "" Then
                                    m_INIData.ADDMUSICBottan = ""
                                ElseIf InStr(m_FilePath, ".mp3") <> 0 Or InStr(m_FilePath, ".MP3") <> 0 Or _
                                        InStr(m_FilePath, ".wma") <> 0 Or InStr(m_FilePath, ".WMA") <> 0 Or _
                                        InStr(m_FilePath, ".midi") <> 0 Or InStr(m_FilePath, ".MIDI") <> 0 Or _
                                        InStr(m_FilePath, ".wav") <> 0 Or InStr(m_FilePath, ".WAV") <> 0 Then
                                    m_FilePath1 = m_Utility.GetAppPath & "\music\" & m_FilePath
                                    If System.IO.File.Exists(m_FilePath1) Then
                                        m_INIData.ADDMUSICBottan = m_FilePath
                                    Else
                                        m_INIData.ADDMUSICBottan = ""
                                        Msg = "指定された登録ボタン用の音楽ファイルが存在しません。" + Chr(13) + _
                                                "インストールした「music」フォルダに音楽データが" + Chr(13) + _
                                                "入っていることを確認してください。" + Chr(13)

                                        MessageBox.Show(Msg, "登録ボタン用の音楽が存在しません")
                                    End If
                                Else
                                    m_INIData.ADDMUSICBottan = ""
                                    Msg = "指定された登録ボタン用の音楽は本ソフトでは対応しておりません。" + Chr(13) + _
                                            "または、txtファイルに拡張子の記載がされておりません。（例 .bmp）" + Chr(13) + _
                                            "お手数ですが「imagesフォルダ」「txtファイル」の確認をお願いします。" + Chr(13)

                                    MessageBox.Show(Msg, "登録ボタン用の音楽 未対応/記述エラー")
                                End If
                            ' ADDMUSIC_NUM stores its text unchanged, or 1 when it is empty.
                            Case "ADDMUSIC_NUM"     '音数
                                m_FilePath = StrArrayValue(1)
                                If m_FilePath = "" Then
                                    m_INIData.ADDMUSICNum = "1"
                                Else
                                    m_INIData.ADDMUSICNum = m_FilePath
                                End If

                            ' TITLECOPYMUSIC_BOTTAN fills TITLECOPYMUSICBottan. Unlike the image
                            ' key, this key contains MUSIC just as its field name does.
                            Case "TITLECOPYMUSIC_BOTTAN"     'タイトルコピーボタン音
                                m_FilePath = StrArrayValue(1)
                                If m_FilePath = "" Then
                                    m_INIData.TITLECOPYMUSICBottan = ""
                                ElseIf InStr(m_FilePath, ".mp3") <> 0 Or InStr(m_FilePath, ".MP3") <> 0 Or _
                                        InStr(m_FilePath, ".wma") <> 0 Or InStr(m_FilePath, ".WMA") <> 0 Or _
                                        InStr(m_FilePath, ".midi") <> 0 Or InStr(m_FilePath, ".MIDI") <> 0 Or _
                                        InStr(m_FilePath, ".wav") <> 0 Or InStr(m_FilePath, ".WAV") <> 0 Then
                                    m_FilePath1 = m_Utility.GetAppPath & "\music\" & m_FilePath
                                    If System.IO.File.Exists(m_FilePath1) Then
                                        m_INIData.TITLECOPYMUSICBottan = m_FilePath
                                    Else
                                        m_INIData.TITLECOPYMUSICBottan = ""
                                        Msg = "指定されたタイトルコピーボタン用の音楽ファイルが存在しません。" + Chr(13) + _
                                                "インストールした「music」フォルダに音楽データが" + Chr(13) + _
                                                "入っていることを確認してください。" + Chr(13)

                                        MessageBox.Show(Msg, "タイトルコピーボタン用の音楽が存在しません")
                                    End If
                                Else
                                    m_INIData.TITLECOPYMUSICBottan = ""
                                    Msg = "指定されたタイトルコピーボタン用の音楽は本ソフトでは対応しておりません。" + Chr(13) + _
                                            "または、txtファイルに拡張子の記載がされておりません。（例 .bmp）" + Chr(13) + _
                                            "お手数ですが「imagesフォルダ」「txtファイル」の確認をお願いします。" + Chr(13)

                                    MessageBox.Show(Msg, "タイトルコピーボタン用の音楽 未対応/記述エラー")
                                End If
                            ' TITLECOPYMUSIC_NUM follows the same fallback rule.
                            Case "TITLECOPYMUSIC_NUM"     '音数
                                m_FilePath = StrArrayValue(1)
                                If m_FilePath = "" Then
                                    m_INIData.TITLECOPYMUSICNum = "1"
                                Else
                                    m_INIData.TITLECOPYMUSICNum = m_FilePath
                                End If

                            ' IDCOPYMUSIC_BOTTAN fills IDCOPYMUSICBottan by the same steps.
                            Case "IDCOPYMUSIC_BOTTAN"     'IDコピーボタン音
                                m_FilePath = StrArrayValue(1)
                                If m_FilePath = "" Then
                                    m_INIData.IDCOPYMUSICBottan = ""
                                ElseIf InStr(m_FilePath, ".mp3") <> 0 Or InStr(m_FilePath, ".MP3") <> 0 Or _
                                        InStr(m_FilePath, ".wma") <> 0 Or InStr(m_FilePath, ".WMA") <> 0 Or _
                                        InStr(m_FilePath, ".midi") <> 0 Or InStr(m_FilePath, ".MIDI") <> 0 Or _
                                        InStr(m_FilePath, ".wav") <> 0 Or InStr(m_FilePath, ".WAV") <> 0 Then
                                    m_FilePath1 = m_Utility.GetAppPath & "\music\" & m_FilePath
                                    If System.IO.File.Exists(m_FilePath1) Then
                                        m_INIData.IDCOPYMUSICBottan = m_FilePath
                                    Else
                                        m_INIData.IDCOPYMUSICBottan = ""
                                        Msg = "指定されたIDコピーボタン用の音楽ファイルが存在しません。" + Chr(13) + _
                                                "インストールした「music」フォルダに音楽データが" + Chr(13) + _
                                                "入っていることを確認してください。" + Chr(13)

                                        MessageBox.Show(Msg, "IDコピーボタン用の音楽が存在しません")
                                    End If
                                Else
                                    m_INIData.IDCOPYMUSICBottan = ""
                                    Msg = "指定されたIDコピーボタン用の音楽は本ソフトでは対応しておりません。" + Chr(13) + _
                                            "または、txtファイルに拡張子の記載がされておりません。（例 .bmp）" + Chr(13) + _
                                            "お手数ですが「imagesフォルダ」「txtファイル」の確認をお願いします。" + Chr(13)

                                    MessageBox.Show(Msg, "IDコピーボタン用の音楽 未対応/記述エラー")
                                End If
                            ' IDCOPYMUSIC_NUM stores its text, or 1 when it is empty.
                            Case "IDCOPYMUSIC_NUM"     '音数
                                m_FilePath = StrArrayValue(1)
                                If m_FilePath = "" Then
                                    m_INIData.IDCOPYMUSICNum = "1"
                                Else
                                    m_INIData.IDCOPYMUSICNum = m_FilePath
                                End If

                            ' PASSCOPYMUSIC_BOTTAN is the last sound key. Any key after it in the
                            ' file is ignored by the Select Case.
                            Case "PASSCOPYMUSIC_BOTTAN"     'PASSコピーボタン音
                                m_FilePath = StrArrayValue(1)
                                If m_FilePath = "" Then
                                    m_INIData.PASSCOPYMUSICBottan = ""
                                ElseIf InStr(m_FilePath, ".mp3") <> 0 Or InStr(m_FilePath, ".MP3") <> 0 Or _
                                        InStr(m_FilePath, ".wma") <> 0 Or InStr(m_FilePath, ".WMA") <> 0 Or _
                                        InStr(m_FilePath, ".midi") <> 0 Or InStr(m_FilePath, ".MIDI") <> 0 Or _
                                        InStr(m_FilePath, ".wav") <> 0 Or InStr(m_FilePath, ".WAV") <> 0 Then
                                    m_FilePath1 = m_Utility.GetAppPath & "\music\" & m_FilePath
                                    If System.IO.File.Exists(m_FilePath1) Then
                                        m_INIData.PASSCOPYMUSICBottan = m_FilePath
                                    Else
                                        m_INIData.PASSCOPYMUSICBottan = ""
                                        Msg = "指定されたPASSコピーボタン用の音楽ファイルが存在しません。" + Chr(13) + _
                                                "インストールした「music」フォルダに音楽データが" + Chr(13) + _
                                                "入っていることを確認してください。" + Chr(13)

                                        MessageBox.Show(Msg, "PASSコピーボタン用の音楽が存在しません")
                                    End If
                                Else
                                    m_INIData.PASSCOPYMUSICBottan = ""
                                    Msg = "指定されたPASSコピーボタン用の音楽は本ソフトでは対応しておりません。" + Chr(13) + _
                                            "または、txtファイルに拡張子の記載がされておりません。（例 .bmp）" + Chr(13) + _
                                            "お手数ですが「imagesフォルダ」「txtファイル」の確認をお願いします。" + Chr(13)

                                    MessageBox.Show(Msg, "PASSコピーボタン用の音楽 未対応/記述エラー")
                                End If
                            ' PASSCOPYMUSIC_NUM is the last count key and follows the same rule as
                            ' the others.
                            Case "PASSCOPYMUSIC_NUM"     '音数
                                m_FilePath = StrArrayValue(1)
                                If m_FilePath = "" Then
                                    m_INIData.PASSCOPYMUSICNum = "1"
                                Else
                                    m_INIData.PASSCOPYMUSICNum = m_FilePath
                                End If

                        End Select


                    End If

                End While

                ' StreamReader を閉じる
                reader.Close()

            Else

                ' The default file is written with append set to False, to the same path the read
                ' branch uses. Its keys appear in the same order as those written by
                ' FileTextConfig_Save.
                writer = New System.IO.StreamWriter(strPath, False, System.Text.Encoding.GetEncoding("utf-8"))

                writer.WriteLine(";-------------------------------------------------------------------------------")
                writer.WriteLine(";　ボタン関係")
                writer.WriteLine(";-------------------------------------------------------------------------------")
                writer.WriteLine("; 1：ノーマル　2：イメージ")
                ' BOTTAN_IMAGE_TYPE defaults to 1. The comment line above it is skipped when
                ' reading because it contains ';'.
                writer.WriteLine("BOTTAN_IMAGE_TYPE =1")
                writer.WriteLine("")

                writer.WriteLine(";-------------------------------------------------------------------------------")
                writer.WriteLine(";　文字関係")
                writer.WriteLine(";-------------------------------------------------------------------------------")
                writer.WriteLine(";文字色")
                ' Each colour default is the text 000000, which the loader copies into m_INIData
                ' as text.
                writer.WriteLine("LIST_COLOR =000000")
                writer.WriteLine("TITLE_COLOR =000000")
                writer.WriteLine("ID_COLOR =000000")
                writer.WriteLine("PASS_COLOR =000000")
                writer.WriteLine("DOUITSU_COLOR =000000")
                writer.WriteLine("")
                writer.WriteLine(";文字名")
                ' The default label texts contain no spaces, so the space removal on reading
                ' leaves them intact.
                writer.WriteLine("LIST_CHAR =リスト")
                writer.WriteLine("TITLE_CHAR =タイトル")
                ' ID_CHAR is written without a space before '='. The reader removes spaces anyway,
                ' so both layouts parse the same.
                writer.WriteLine("ID_CHAR=ID")
                writer.WriteLine("PASS_CHAR =PASS")
                writer.WriteLine("DOUITSU_CHAR =同一のキーワード")
                writer.WriteLine("")

                writer.WriteLine(";-------------------------------------------------------------------------------")
                writer.WriteLine(";　表示関係")
                writer.WriteLine(";　True：表示　False：非表示")
                writer.WriteLine(";-------------------------------------------------------------------------------")
                writer.WriteLine("; 各メニュー文字")
                ' All five label flags and MAINIMAGE_ONOFF default to True, the only value the
                ' reader turns into True.
                writer.WriteLine("LISTLABEL_ONOFF =True")
                writer.WriteLine("TITLELABEL_ONOFF =True")
                writer.WriteLine("IDLABEL_ONOFF =True")
                writer.WriteLine("PASSLABEL_ONOFF =True")
                writer.WriteLine("DOUITSULABEL_ONOFF =True")
                writer.WriteLine("")
                writer.WriteLine("; メイン画像")
                writer.WriteLine("MAINIMAGE_ONOFF =True")
                writer.WriteLine("")

                writer.WriteLine(";-------------------------------------------------------------------------------")
                writer.WriteLine(";　カスタム関係")
                writer.WriteLine(";-------------------------------------------------------------------------------")
                writer.WriteLine("; 下記画像の指定はファイル名を指定してください。")
                writer.WriteLine("; ファイル保存場所はインストールした場所の「images」フォルダに格納してください")
                writer.WriteLine("; フルパスで指定する必要はありません。")
                writer.WriteLine("; 例）c:\pass_kari\images\back.jpg")
                writer.WriteLine("; back.jpgのみで可能です。")
                writer.WriteLine("; ※注意として、BMP、JPG、GIFのみが使用可能です")
                writer.WriteLine("; 　それ以外は対応しておりません。")
                writer.WriteLine(";　 エラーが出て強制終了に伴いデータが消えても一切の責任は負いかねます。")
                writer.WriteLine(";-------------------------------------------------------------------------------")
                writer.WriteLine("; 背景画像")
                ' Every image and sound key is written with an empty value. The reader turns that
                ' into an empty setting without showing a message.
                writer.WriteLine("BACKGROUNDIMAGE =")
                writer.WriteLine("; メイン画像")
                writer.WriteLine("MAINIMAGE =")
                writer.WriteLine("")

                writer.WriteLine("; 離しているときの画像")
                writer.WriteLine("; バックアップボタン画像")
                ' The released-state image keys come first and the pressed-state keys follow,
                ' matching the order used by FileTextConfig_Save.
                writer.WriteLine("BACKUPIMAGE_BOTTAN_UP =")
                writer.WriteLine("; 復元ボタン画像")
                writer.WriteLine("BACKUPLOADIMAGE_BOTTAN_UP =")
                writer.WriteLine("; 削除ボタン画像")
                writer.WriteLine("DELETEIMAGE_BOTTAN_UP =")
                writer.WriteLine("; 登録ボタン画像")
                writer.WriteLine("ADDIMAGE_BOTTAN_UP =")
                writer.WriteLine("; タイトルコピーボタン画像")
                writer.WriteLine("TITLECOPY_BOTTAN_UP =")
                writer.WriteLine("; IDコピーボタン画像")
                writer.WriteLine("IDCOPY_BOTTAN_UP =")
                writer.WriteLine("; PASSコピーボタン画像")
                writer.WriteLine("PASSCOPY_BOTTAN_UP =")
                writer.WriteLine("")

                writer.WriteLine("; 押したときの画像")
                writer.WriteLine("; バックアップボタン画像")
                writer.WriteLine("BACKUPIMAGE_BOTTAN_DOWN =")
                writer.WriteLine("; 復元ボタン画像")
                writer.WriteLine("BACKUPLOADIMAGE_BOTTAN_DOWN =")
                writer.WriteLine("; 削除ボタン画像")
                writer.WriteLine("DELETEIMAGE_BOTTAN_DOWN =")
                writer.WriteLine("; 登録ボタン画像")
                writer.WriteLine("ADDIMAGE_BOTTAN_DOWN =")
                writer.WriteLine("; タイトルコピーボタン画像")
                writer.WriteLine("TITLECOPY_BOTTAN_DOWN =")
                writer.WriteLine("; IDコピーボタン画像")
                writer.WriteLine("IDCOPY_BOTTAN_DOWN =")
                writer.WriteLine("; PASSコピーボタン画像")
                writer.WriteLine("PASSCOPY_BOTTAN_DOWN =")
                writer.WriteLine("")


                writer.WriteLine(";-------------------------------------------------------------------------------")
                writer.WriteLine("; 音関係")
                writer.WriteLine("; 下記音楽の指定はファイル名を指定してください。")
                writer.WriteLine("; ファイル保存場所はインストールした場所の「music」フォルダに格納してください")
                writer.WriteLine("; フルパスで指定する必要はありません。")
                writer.WriteLine("; 例）c:\pass_kari\music\music.wav")
                writer.WriteLine("; music.wavのみで可能です。")
                writer.WriteLine("; ※注意として、MP3、WAVのみが使用可能です")
                writer.WriteLine("; 　それ以外は対応しておりません。")
                writer.WriteLine(";　 エラーが出て強制終了に伴いデータが消えても一切の責任は負いかねます。")
                writer.WriteLine(";-------------------------------------------------------------------------------")
                writer.WriteLine("; バックアップボタン")
                writer.WriteLine("BACKUPMUSIC_BOTTAN =")
                ' Each sound key is followed by its count key with the default 1, the same value
                ' the reader falls back to for an empty count.
                writer.WriteLine("BACKUPMUSIC_NUM =1")
                writer.WriteLine("; 復元ボタン")
                writer.WriteLine("BACKUPLOADMUSIC_BOTTAN =")
                writer.WriteLine("BACKUPLOADMUSIC_NUM =1")
                writer.WriteLine("; 削除ボタン")
                writer.WriteLine("DELETEMUSIC_BOTTAN =")
                writer.WriteLine("DELETEMUSIC_NUM =1")
                writer.WriteLine("; 登録ボタン")
                writer.WriteLine("ADDMUSIC_BOTTAN =")
                writer.WriteLine("ADDMUSIC_NUM =1")
                writer.WriteLine("; タイトルコピーボタン")
                writer.WriteLine("TITLECOPYMUSIC_BOTTAN =")
                writer.WriteLine("TITLECOPYMUSIC_NUM =1")
                writer.WriteLine("; IDコピーボタン")
                writer.WriteLine("IDCOPYMUSIC_BOTTAN =")
                writer.WriteLine("IDCOPYMUSIC_NUM =1")
                writer.WriteLine("; PASSコピーボタン")
                writer.WriteLine("PASSCOPYMUSIC_BOTTAN =")
                writer.WriteLine("PASSCOPYMUSIC_NUM =1")
                writer.WriteLine("")
                ' The writer is closed on success. These defaults reach m_INIData only when the
                ' file is next read.
                writer.Close()

            End If

        Catch ex As Exception
            ' One message covers every failure, including a listed key without '='. Settings
            ' already applied from earlier lines are kept, and the file is closed.
            If reader IsNot Nothing Then reader.Close()
            ' The same text is shown whatever the cause, so the user sees one generic message for
            ' a bad line and for an I/O error alike.
            Msg = "ファイル読み込みに失敗しました。。" + Chr(13) + _
                      "お手数ですが製作者までご連絡ください。"

            MessageBox.Show(Msg, "不都合")

        End Try

        '後処理
        m_Utility = Nothing

    End Sub

    '-------------------------------------------------------------------------------
    '機能：テキストファイル(設定)書き込み
    '引数：
    '戻値：
    '備考：
    '-------------------------------------------------------------------------------
    Public Sub FileTextConfig_Save()

        ' Rewrites passkari.txt in full from the current m_INIData values. Every key the loader
        ' knows is written, so a field that was never loaded is saved with whatever it holds at
        ' the time.
        Dim strPath As String
        Dim writer As System.IO.StreamWriter

        strPath = m_DBData.DB_Path & "\passkari.txt"

        Try

            ' Opening with append set to False replaces the old file, including any comment lines
            ' or unknown keys the user added by hand.
            writer = New System.IO.StreamWriter(strPath, False, System.Text.Encoding.GetEncoding("utf-8"))

            writer.WriteLine(";-------------------------------------------------------------------------------")
            writer.WriteLine(";　ボタン関係")
            writer.WriteLine(";-------------------------------------------------------------------------------")
            writer.WriteLine("; 1：ノーマル　2：イメージ")
            ' BOTTANType is joined as its text form. The loader reads it back as the text after
            ' '='.
            writer.WriteLine("BOTTAN_IMAGE_TYPE =" & m_INIData.BOTTANType)
            writer.WriteLine("")
            writer.WriteLine(";-------------------------------------------------------------------------------")
            writer.WriteLine(";　文字関係")
            writer.WriteLine(";-------------------------------------------------------------------------------")
            writer.WriteLine(";文字色")
            writer.WriteLine("LIST_COLOR =" & m_INIData.LISTcolor)
            writer.WriteLine("TITLE_COLOR =" & m_INIData.TITLEcolor)
            writer.WriteLine("ID_COLOR =" & m_INIData.IDcolor)
            writer.WriteLine("PASS_COLOR =" & m_INIData.PASScolor)
            writer.WriteLine("DOUITSU_COLOR =" & m_INIData.DOUITSUcolor)
            writer.WriteLine("")
            writer.WriteLine(";文字名")
            writer.WriteLine("LIST_CHAR =" & m_INIData.LISTchar)
            writer.WriteLine("TITLE_CHAR =" & m_INIData.TITLEchar)
            ' ID_CHAR is written without the space the other keys have. Reading removes spaces, so
            ' both forms come back alike.
            writer.WriteLine("ID_CHAR=" & m_INIData.IDchar)
            writer.WriteLine("PASS_CHAR =" & m_INIData.PASSchar)
            writer.WriteLine("DOUITSU_CHAR =" & m_INIData.DOUITSUchar)
            writer.WriteLine("")

            writer.WriteLine(";-------------------------------------------------------------------------------")
            writer.WriteLine(";　表示関係")
            writer.WriteLine(";　True：表示　False：非表示")
            writer.WriteLine(";-------------------------------------------------------------------------------")
            writer.WriteLine("; 各メニュー文字")
            ' Flags are written as 'KEY = True' or 'KEY = False'. Once the reader removes the
            ' spaces they become the exact True or False it compares with, so a flag keeps its
            ' value across a save and load.
            If m_INIData.LISTLABELonoff Then
                writer.WriteLine("LISTLABEL_ONOFF = True")
            Else
                writer.WriteLine("LISTLABEL_ONOFF = False")
            End If

            If m_INIData.TITLELABELonoff Then
                writer.WriteLine("TITLELABEL_ONOFF = True")
            Else
                writer.WriteLine("TITLELABEL_ONOFF = False")
            End If

            If m_INIData.IDLABELonoff Then
                writer.WriteLine("IDLABEL_ONOFF = True")
            Else
                writer.WriteLine("IDLABEL_ONOFF = False")
            End If

            If m_INIData.PASSLABELonoff Then
                writer.WriteLine("PASSLABEL_ONOFF = True")
            Else
                writer.WriteLine("PASSLABEL_ONOFF = False")
            End If

            If m_INIData.DOUITSULABELonoff Then
                writer.WriteLine("DOUITSULABEL_ONOFF = True")
            Else
                writer.WriteLine("DOUITSULABEL_ONOFF = False")
            End If
            writer.WriteLine("")
            writer.WriteLine("; メイン画像")
            ' MAINIMAGE_ONOFF is written in its own block, just like in the default file.
            ' FileMainImage_Load sets it to True just before calling this method.
            If m_INIData.MAINIMAGEonoff Then
                writer.WriteLine("MAINIMAGE_ONOFF = True")
            Else
                writer.WriteLine("MAINIMAGE_ONOFF = False")
            End If
            writer.WriteLine("")

            writer.WriteLine(";-------------------------------------------------------------------------------")
            writer.WriteLine(";　カスタム関係")
            writer.WriteLine(";-------------------------------------------------------------------------------")
            writer.WriteLine("; 下記画像の指定はファイル名を指定してください。")
            writer.WriteLine("; ファイル保存場所はインストールした場所の「images」フォルダに格納してください")
            writer.WriteLine("; フルパスで指定する必要はありません。")
            writer.WriteLine("; 例）c:\pass_kari\images\back.jpg")
            writer.WriteLine("; back.jpgのみで可能です。")
            writer.WriteLine("; ※注意として、BMP、JPG、GIFのみが使用可能です")
            writer.WriteLine("; 　それ以外は対応しておりません。")
            writer.WriteLine(";　 エラーが出て強制終了に伴いデータが消えても一切の責任は負いかねます。")
            writer.WriteLine("")
            writer.WriteLine("; 背景画像")
            ' Image settings hold bare file names, either checked by the loader or set by the
            ' image pickers. An empty field writes 'KEY =', which reads back as empty without a
            ' message.
            writer.WriteLine("BACKGROUNDIMAGE =" & m_INIData.BACKGROUNDImage)
            writer.WriteLine("; メイン画像")
            writer.WriteLine("MAINIMAGE =" & m_INIData.MainImage)
            writer.WriteLine("")

            writer.WriteLine("; 離しているときの画像")
            writer.WriteLine("; バックアップボタン画像")
            writer.WriteLine("BACKUPIMAGE_BOTTAN_UP =" & m_INIData.BACKUPIMAGEBottan_Up)
            writer.WriteLine("; 復元ボタン画像")
            writer.WriteLine("BACKUPLOADIMAGE_BOTTAN_UP =" & m_INIData.BACKUPLOADIMAGEBottan_Up)
            writer.WriteLine("; 削除ボタン画像")
            writer.WriteLine("DELETEIMAGE_BOTTAN_UP =" & m_INIData.DELETEIMAGEBottan_Up)
            writer.WriteLine("; 登録ボタン画像")
            writer.WriteLine("ADDIMAGE_BOTTAN_UP =" & m_INIData.ADDIMAGEBottan_Up)
            writer.WriteLine("; タイトルコピーボタン画像")
            ' TITLECOPY_BOTTAN_UP is written from TITLECOPYIMAGEBottan_Up, the same pairing the
            ' loader uses, so the value survives a round trip.
            writer.WriteLine("TITLECOPY_BOTTAN_UP =" & m_INIData.TITLECOPYIMAGEBottan_Up)
            writer.WriteLine("; IDコピーボタン画像")
            writer.WriteLine("IDCOPY_BOTTAN_UP =" & m_INIData.IDCOPYIMAGEBottan_Up)
            writer.WriteLine("; PASSコピーボタン画像")
            writer.WriteLine("PASSCOPY_BOTTAN_UP =" & m_INIData.PASSCOPYIMAGEBottan_Up)
            writer.WriteLine("")

            writer.WriteLine("; 押したときの画像")
            writer.WriteLine("; バックアップボタン画像")
            writer.WriteLine("BACKUPIMAGE_BOTTAN_DOWN =" & m_INIData.BACKUPIMAGEBottan_Down)
            writer.WriteLine("; 復元ボタン画像")
            writer.WriteLine("BACKUPLOADIMAGE_BOTTAN_DOWN =" & m_INIData.BACKUPLOADIMAGEBottan_Down)
            writer.WriteLine("; 削除ボタン画像")
            writer.WriteLine("DELETEIMAGE_BOTTAN_DOWN =" & m_INIData.DELETEIMAGEBottan_Down)
            writer.WriteLine("; 登録ボタン画像")
            writer.WriteLine("ADDIMAGE_BOTTAN_DOWN =" & m_INIData.ADDIMAGEBottan_Down)
            writer.WriteLine("; タイトルコピーボタン画像")
            ' The pressed-state title copy image uses the same key-to-field pairing as its
            ' released-state line.
            writer.WriteLine("TITLECOPY_BOTTAN_DOWN =" & m_INIData.TITLECOPYIMAGEBottan_Down)
            writer.WriteLine("; IDコピーボタン画像")
            writer.WriteLine("IDCOPY_BOTTAN_DOWN =" & m_INIData.IDCOPYIMAGEBottan_Down)
            writer.WriteLine("; PASSコピーボタン画像")
            writer.WriteLine("PASSCOPY_BOTTAN_DOWN =" & m_INIData.PASSCOPYIMAGEBottan_Down)
            writer.WriteLine("")


            writer.WriteLine("; 音関係")
            writer.WriteLine("; 下記音楽の指定はファイル名を指定してください。")
            writer.WriteLine("; ファイル保存場所はインストールした場所の「music」フォルダに格納してください")
            writer.WriteLine("; フルパスで指定する必要はありません。")
            writer.WriteLine("; 例）c:\pass_kari\music\music.wav")
            writer.WriteLine("; music.wavのみで可能です。")
            writer.WriteLine("; ※注意として、MP3、WAVのみが使用可能です")
            writer.WriteLine("; 　それ以外は対応しておりません。")
            writer.WriteLine(";　 エラーが出て強制終了に伴いデータが消えても一切の責任は負いかねます。")
            writer.WriteLine("; バックアップボタン")
            writer.WriteLine("BACKUPMUSIC_BOTTAN =" & m_INIData.BACKUPMUSICBottan)
            ' Count values are written as held. An empty count is written as 'KEY =' and becomes 1
            ' again on the next load.
            writer.WriteLine("BACKUPMUSIC_NUM =" & m_INIData.BACKUPMUSICNum)
            writer.WriteLine("; 復元ボタン")
            writer.WriteLine("BACKUPLOADMUSIC_BOTTAN =" & m_INIData.BACKUPLOADMUSICBottan)
            writer.WriteLine("BACKUPLOADMUSIC_NUM =" & m_INIData.BACKUPLOADMUSICNum)
            writer.WriteLine("; 削除ボタン")
            writer.WriteLine("DELETEMUSIC_BOTTAN =" & m_INIData.DELETEMUSICBottan)
            writer.WriteLine("DELETEMUSIC_NUM =" & m_INIData.DELETEMUSICNum)
            writer.WriteLine("; 登録ボタン")
            writer.WriteLine("ADDMUSIC_BOTTAN =" & m_INIData.ADDMUSICBottan)
            writer.WriteLine("ADDMUSIC_NUM =" & m_INIData.ADDMUSICNum)
            writer.WriteLine("; タイトルコピーボタン")
            writer.WriteLine("TITLECOPYMUSIC_BOTTAN =" & m_INIData.TITLECOPYMUSICBottan)
            writer.WriteLine("TITLECOPYMUSIC_NUM =" & m_INIData.TITLECOPYMUSICNum)
            writer.WriteLine("; IDコピーボタン")
            writer.WriteLine("IDCOPYMUSIC_BOTTAN =" & m_INIData.IDCOPYMUSICBottan)
            writer.WriteLine("IDCOPYMUSIC_NUM =" & m_INIData.IDCOPYMUSICNum)
            writer.WriteLine("; PASSコピーボタン")
            writer.WriteLine("PASSCOPYMUSIC_BOTTAN =" & m_INIData.PASSCOPYMUSICBottan)
            writer.WriteLine("PASSCOPYMUSIC_NUM =" & m_INIData.PASSCOPYMUSICNum)
            writer.WriteLine("")
            ' Closing the writer completes the file. An exception before this point is reported
            ' with the generic message below.
            writer.Close()

        Catch ex As Exception
            ' The message is the same whatever failed, so the cause of the failure is not shown.
            Msg = "ファイル書き込みに失敗しました。。" + Chr(13) + _
                    "お手数ですが製作者までご連絡ください。"

            MessageBox.Show(Msg, "不都合")

        End Try

    End Sub
#End Region

#Region "テキストファイル(データ)"
    '-------------------------------------------------------------------------------
    '機能：テキストファイル保存
    '引数：
    '戻値：
    '備考：test
    '-------------------------------------------------------------------------------
    Public Sub FileTextAct_Save()

        ' Exports every 管理データ row returned by GetTxt_PasskariDB to a text file the user names, in
        ' the block layout that FileTextAct_Load reads back.
        Dim m_DB_Class As New DB_Class
        Dim StrDouitsu As String
        Dim StrPass As String
        Dim StrTitle As String
        Dim i As Integer
        Dim m_Datatable As System.Data.DataTable
        Dim m_Utility As New User_Class
        Dim m_PassKari_Class As PassKari_Class
        Dim SaveFile As String

        ' The PassKari_Class instance supplies DBString_reed, which is called only when
        ' VERSIONCheck is 1.
        m_PassKari_Class = New PassKari_Class
        SaveFile = ""


        '読み書きするファイル

        m_DBData.DB_DialogFlg = 0


        Try

            ' The rows are fetched and the connection closed before the dialog opens, so the
            ' database is not held open while the user picks a path. A cancelled dialog still
            ' costs one query.
            m_DB_Class.Connect(m_DBData.DB_Path & "\data\pass_kari.mdb", -1)

            '一覧リストボックス用データ取得
            m_Datatable = m_DB_Class.GetTxt_PasskariDB()

            m_DB_Class.Disconnect()

            ' The suggested file name is preset, and the starting folder is set to the desktop
            ' just below.
            Dim sfd As New SaveFileDialog()
            sfd.FileName = "とってもパスかります.txt"

            '初期表示するディレクトリ
            sfd.InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop)

            ' Only .txt files are offered, the same filter that FileTextAct_Load uses.
            sfd.Filter = _
                "Textファイル(*.txt)|*.txt"
            sfd.FilterIndex = 2
            'タイトルを設定します
            sfd.Title = "保存先を選択してください"
            'ダイアログを閉じる前に現在のディレクトリを復元するようにする
            sfd.RestoreDirectory = True
            '既に存在するファイル名を指定したとき警告する
            'デフォルトでTrueなので指定する必要はない
            sfd.OverwritePrompt = True
            '存在しないパスが指定されたとき警告を表示する
            'デフォルトでTrueなので指定する必要はない
            sfd.CheckPathExists = True

            'ダイアログを表示する
            If sfd.ShowDialog() = DialogResult.OK Then

                ' DB_DialogFlg becomes 1 only after OK, and it stays 1 even if writing fails
                ' afterwards.
                m_DBData.DB_DialogFlg = 1

                'OKボタンがクリックされたとき
                '「ファイルを保存する」などの処理をする
                Dim stream As System.IO.Stream
                ' OpenFile creates or truncates the chosen file for writing. The StreamWriter on
                ' top of it writes UTF-8, which the loader also falls back to for any code GetCode
                ' does not name.
                stream = sfd.OpenFile()

                ' Nothing is written when no stream comes back, and the database is not touched
                ' again in that case.
                If Not stream Is Nothing Then

                    ' StreamWriter はUTF-8で書き込む
                    Dim writer As New System.IO.StreamWriter(stream, System.Text.Encoding.GetEncoding("utf-8"))

                    '   データー作成
                    i = 0
                    ' Writes one block per row, in the order GetTxt_PasskariDB returns the rows.
                    ' With zero rows the file is created but left empty.
                    For i = 0 To m_Datatable.Rows.Count - 1
                        StrDouitsu = ""
                        StrPass = ""
                        ' Every row sets all three strings anew before they are written.
                        StrTitle = ""
                        ' The lines below are written in the order title, 識別, パスワード, which is
                        ' the order FileTextAct_Load reads them in. With VERSIONCheck = 1 the two
                        ' secret columns are decoded through DBString_reed; the title never is.
                        If m_INIData.VERSIONCheck = 1 Then  '暗号チェック有の場合
                            StrDouitsu = m_PassKari_Class.DBString_reed(m_Datatable.Rows(i).Item("識別").ToString)
                            StrPass = m_PassKari_Class.DBString_reed(m_Datatable.Rows(i).Item("パスワード").ToString)
                            StrTitle = m_Datatable.Rows(i).Item("タイトル").ToString
                            ' A title holding ’ is exported with ', the reverse of the replacement
                            ' FileTextAct_Load makes before inserting. For example, Mail’s becomes
                            ' Mail's in the file and Mail’s again after a restore.
                            StrTitle = StrTitle.Replace("’", "'")
                        Else '暗号チェック無の場合
                            StrDouitsu = m_Datatable.Rows(i).Item("識別").ToString
                            StrPass = m_Datatable.Rows(i).Item("パスワード").ToString
                            StrTitle = m_Datatable.Rows(i).Item("タイトル").ToString
                            StrTitle = StrTitle.Replace("’", "'")
                        End If

                        ' Rows with an empty title are left out of the file, so a restore from it
                        ' holds fewer entries than the table had.
                        If StrTitle = "" Then

                        Else
                            ' ■ marks the title line and a full-width space indents the next two
                            ' lines. The loader groups lines by counting non-empty lines, not by
                            ' these marks, and it removes every ■ from the title.
                            writer.WriteLine("■" & StrTitle)
                            writer.WriteLine("　" & StrDouitsu)
                            writer.WriteLine("　" & StrPass)
                            ' The blank separator is skipped by the loader and does not count
                            ' toward the three lines of an entry.
                            writer.WriteLine("")
                        End If

                    Next
                    ' Closing the writer flushes the buffered text and also closes the underlying
                    ' stream, so the stream Close that follows has nothing left to do.
                    writer.Close()

                    ' ストリームを閉じる
                    stream.Close()

                End If

            End If

            ''後処理
            m_DB_Class = Nothing
            m_Utility = Nothing
            m_PassKari_Class = Nothing
            sfd = Nothing

        Catch ex As Exception
            ' Any exception during fetch, dialog or write ends the export with this one message.
            ' DB_DialogFlg keeps whatever value it had reached.
            Msg = "ファイル保存（保存）に失敗しました。。" + Chr(13) + _
                    "お手数ですが製作者までご連絡ください。"

            MessageBox.Show(Msg, "不都合")

        End Try

    End Sub

    '-------------------------------------------------------------------------------
    '機能：テキストファイル復元
    '引数：
    '戻値：
    '備考：test
    '-------------------------------------------------------------------------------
    Public Sub FileTextAct_Load()

        ' Restores entries into 管理データ from a text file the user chooses, replacing all rows. The
        ' steps run in this order: detect the file's character set, then add the entries in file
        ' order, emptying the table and resetting its counter just before the first one.
        Dim m_DB_Class As New DB_Class
        Dim SQLstr As String
        Dim ReadLine As String
        Dim Title As String
        Dim StrDouitsu As String
        Dim StrId As String
        Dim StrPass As String
        Dim MusuLine As Integer
        Dim m_Utility As New User_Class
        Dim m_PassKari_Class As PassKari_Class
        ' Counts the entries added so far. A count of 0 means the table has not been emptied yet,
        ' and 3 is the limit checked at the top of the loop when DB_product is 1.
        Dim m_extension As Long

        Dim OpenFile As String
        Dim reader As System.IO.StreamReader

        m_PassKari_Class = New PassKari_Class
        OpenFile = ""
        Title = ""
        MusuLine = 0

        m_extension = 0

        '読み書きするファイル
        m_DBData.DB_DialogFlg = 0
        ' DB_DecryptFlg starts at 0 and becomes 1 only when the VERSIONCheck 2 test rejects an
        ' entry. It keeps that value after this method returns.
        m_DBData.DB_DecryptFlg = 0

        Try

            ' The dialog offers only .txt files and starts on the desktop, where FileTextAct_Save
            ' suggests saving.
            Dim ofd As New OpenFileDialog()
            ofd.FileName = ""

            '初期表示するディレクトリ
            ofd.InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop)

            ofd.Filter = _
                "Textファイル(*.txt)|*.txt"
            ofd.FilterIndex = 2
            'タイトルを設定します
            ofd.Title = "開くファイルを選択してください"
            'ダイアログを閉じる前に現在のディレクトリを復元するようにする
            ofd.RestoreDirectory = True
            '存在しないファイル名が指定されたとき警告を表示する
            'デフォルトでTrueなので指定する必要はない
            ofd.CheckFileExists = True
            '存在しないパスが指定されたとき警告を表示する
            'デフォルトでTrueなので指定する必要はない
            ofd.CheckPathExists = True


            'ダイアログを表示する
            If ofd.ShowDialog() = DialogResult.OK Then

                ' DB_DialogFlg is 1 from here on, even if the restore later stops early or fails.
                m_DBData.DB_DialogFlg = 1

                'OKボタンがクリックされたとき
                '「ファイルを開く」などの処理をする
                Dim stream As System.IO.Stream
                ' The chosen path is kept for the second, byte-level read below. The text itself
                ' is later read from the dialog's stream.
                OpenFile = ofd.FileName
                stream = ofd.OpenFile()

                If Not stream Is Nothing Then
                    ' The whole file is read a second time into buf only so that GetCode can
                    ' choose the character set. The file must fit in memory, and an empty file
                    ' gives a zero-length buffer.
                    Dim fs As New System.IO.FileStream(OpenFile, System.IO.FileMode.Open, System.IO.FileAccess.Read)

                    Dim buf(0 To fs.Length - 1) As Byte
                    fs.Read(buf, 0, buf.Length)
                    fs.Close()

                    '文字コードチェック
                    Dim code As String
                    ' GetCode's answer maps to an encoding name: EUC to euc-jp, SJIS to shift_jis
                    ' and UTF8 to utf-8. Any other answer also maps to utf-8, the encoding
                    ' FileTextAct_Save writes.
                    code = m_Utility.GetCode(buf)
                    Dim aplCode As String
                    aplCode = ""
                    Select Case code
                        Case "EUC"
                            aplCode = "euc-jp"
                        Case "SJIS"
                            aplCode = "shift_jis"
                        Case "UTF8"
                            aplCode = "utf-8"
                        Case Else
                            aplCode = "utf-8"
                    End Select

                    ' The reader wraps the dialog's stream, which is still at its start because
                    ' only the separate FileStream was read.
                    reader = New System.IO.StreamReader(stream, System.Text.Encoding.GetEncoding(aplCode))

                    ' The database is opened only after the user has picked a file and the encoding
                    ' is known, and emptied only when the file's first entry is about to be added.
                    ' Cancelling the dialog, getting no stream, or a file with no entry to add
                    ' leaves the stored entries untouched.
                    m_DB_Class.Connect(m_DBData.DB_Path & "\data\pass_kari.mdb", -1)

                    ' The list is fetched and the connection closed, and then a new connection is
                    ' opened for the insertions. That second connection stays open for the whole
                    ' loop and is closed after it or in the Catch.
                    m_DB_Class.Get_PasskariDB()  '一覧取得

                    m_DB_Class.Disconnect()

                    m_DB_Class.Connect(m_DBData.DB_Path & "\data\pass_kari.mdb", -1)

                    '   データー作成
                    Dim reed As Integer
                    reed = 0

                    ' Position of the next non-empty line within an entry: 0 is the title, 1 is 識別
                    ' and 2 is パスワード. It reaches 3 once an entry is complete and is then set back
                    ' to 0.
                    Dim reedLine As Long
                    reedLine = 0

                    ' The entry strings are set once here and then overwritten line by line, so
                    ' each complete entry uses only values from its own three lines.
                    Title = ""
                    StrDouitsu = ""
                    StrId = ""
                    StrPass = ""

                    ' Peek returns -1 at the end of the file, so a file that ends partway through
                    ' an entry drops its last one or two lines without a message. For example,
                    ' seven non-empty lines give two entries and the seventh line is ignored.
                    Do While reader.Peek() > -1

                        ' With DB_product at 1 the loop ends once three entries are in, before a
                        ' fourth line is read. The rest of the file is ignored, and the lists are
                        ' still refilled below as after a full restore.
                        If m_extension = 3 Then
                            If m_DBData.DB_product = 1 Then  '体験版の場合は認証キーでエラー
                                Exit Do
                            End If
                        End If

                        'ファイルを 1 行ずつ読み込む
                        ReadLine = LTrim(reader.ReadLine)
                        ' Only the line's outer spaces are trimmed. Spaces inside the title, 識別 or
                        ' パスワード are kept as they are.
                        ReadLine = RTrim(ReadLine)


                        ' Blank lines are skipped wherever they occur, so the blank separators can
                        ' be missing or doubled without changing how lines group into entries.
                        If ReadLine = "" Then

                        Else
                            If reedLine = 0 Then
                                ' The title line is recognised by its position, not by its ■.
                                ' Every ■ in it is removed and each ASCII apostrophe becomes ’
                                ' before insertion, so ■Bob's Mail gives Bob’s Mail.
                                Title = LTrim(ReadLine)
                                Title = RTrim(Title)
                                Title = Replace(Title, "■", "")
                                Title = Replace(Title, "'", "’")

                                reedLine = reedLine + 1
                            ElseIf reedLine = 1 Then
                                StrDouitsu = LTrim(ReadLine)
                                StrDouitsu = RTrim(StrDouitsu)
                                reedLine = reedLine + 1
                            ElseIf reedLine = 2 Then
                                ' The password line completes an entry, so the test at reedLine =
                                ' 3 runs in the same pass that reads it.
                                StrPass = LTrim(ReadLine)
                                StrPass = RTrim(StrPass)
                                reedLine = reedLine + 1
                            End If
                        End If

                        ' An entry is handled in the pass that reads its third line. Nothing is
                        ' inserted for the first two lines on their own.
                        If reedLine = 3 Then

                            If m_INIData.VERSIONCheck = 2 Then  '暗号化の復元
                                ' With VERSIONCheck = 2, a result of 1 from Decrypt2Checked on the
                                ' third line sets DB_DecryptFlg and ends the restore before this
                                ' entry is added. Entries inserted before it stay; when it is the
                                ' first entry, nothing has been deleted.
                                If m_Utility.Decrypt2Checked(StrPass) = 1 Then

                                    m_DBData.DB_DecryptFlg = 1
                                    Exit Do

                                End If
                            End If

                            ' The stored entries are emptied just before the first entry is added.
                            If m_extension = 0 Then
                                '各データ削除
                                Try
                                    ' Every row of 管理データ is removed once the file's first entry is
                                    ' read and checked. A restore that stops after it, hits the trial
                                    ' limit or raises an exception keeps only the entries added up to
                                    ' that point. This Try only reports a failed delete, and the
                                    ' restore then goes on adding to whatever rows remain.
                                    SQLstr = "delete from 管理データ"

                                    ' The delete runs in its own transaction and is committed
                                    ' before the counter reset, so a failing reset does not bring
                                    ' the deleted rows back.
                                    m_DB_Class.BeginTransaction()
                                    m_DB_Class.ExecuteSql(SQLstr, -1)
                                    m_DB_Class.CommitTransaction()
                                Catch ex As Exception
                                    Msg = "削除に失敗しました。。" + Chr(13) + _
                                              "お手数ですが製作者までご連絡ください。"

                                    MessageBox.Show(Msg, "不都合")

                                End Try

                                Try
                                    'カウンタ初期化
                                    SQLstr = "ALTER TABLE 管理データ ALTER COLUMN ID AUTOINCREMENT(1, 1)"

                                    ' The AUTOINCREMENT seed and step are both set to 1 on the
                                    ' table that was just emptied, so the restored entries are
                                    ' numbered from 1 in file order.
                                    m_DB_Class.BeginTransaction()
                                    m_DB_Class.ExecuteSql(SQLstr, -1)
                                    m_DB_Class.CommitTransaction()

                                Catch ex As Exception
                                    Msg = "追加に失敗しました。。" + Chr(13) + _
                                              "お手数ですが製作者までご連絡ください。"

                                    MessageBox.Show(Msg, "不都合")

                                End Try
                            End If


                            If m_INIData.VERSIONCheck = 1 Then  '暗号チェック有の場合
                                ' With VERSIONCheck 1, the 識別 and パスワード texts go through
                                ' DBString_set before insertion, while FileTextAct_Save passes the
                                ' same columns through DBString_reed on export. The title is
                                ' stored as read in either case.
                                m_DB_Class.AddTex_PasskariDB(Title, m_PassKari_Class.DBString_set(StrDouitsu), m_PassKari_Class.DBString_set(StrPass))
                                m_extension = m_extension + 1
                            Else '暗号チェック無の場合
                                ' Any other VERSIONCheck value, 2 included, stores the texts as
                                ' they appear in the file.
                                m_DB_Class.AddTex_PasskariDB(Title, StrDouitsu, StrPass)
                                m_extension = m_extension + 1
                            End If

                            ' Setting this back to 0 makes the next non-empty line the title of a
                            ' new entry.
                            reedLine = 0   '初期化

                        End If


                    Loop
                    ' StreamReader を閉じる
                    reader.Close()
                    ' The reader and the stream are both closed, and the insert connection is
                    ' released, before the form is touched.
                    stream.Close()
                    m_DB_Class.Disconnect()

                    'ListBox1をクリア（全項目を削除)する
                    PassKari.DouitsuList.Items.Clear()

                    '指定されたテキストボックスをクリアする
                    PassKari.TitleText.Clear()
                    ' The title, ID and password boxes and both lists on PassKari are emptied
                    ' whether or not any entry was added, including when the decrypt check stopped
                    ' the loop.
                    PassKari.IdText.Clear()
                    PassKari.PassText.Clear()


                    'COMBO BOX1をクリア（全項目を削除)する
                    PassKari.TitleCombo.Items.Clear()

                    ' A fresh connection is opened for Get_PasskariDB after the controls have been
                    ' cleared, and it is closed again straight after.
                    m_DB_Class.Connect(m_DBData.DB_Path & "\data\pass_kari.mdb", -1)

                    '一覧リストボックス用データ取得
                    m_DB_Class.Get_PasskariDB()

                    m_DB_Class.Disconnect()


                    'ボタン使用制限
                    m_PassKari_Class.ADDBOTANLimit()

                End If

            End If

            ''後処理
            m_DB_Class = Nothing
            m_Utility = Nothing
            m_PassKari_Class = Nothing
            ofd = Nothing

        Catch ex As Exception
            ' An exception after the delete leaves the table with only the rows added so far. The
            ' form controls then keep their earlier contents, because the clearing above is
            ' skipped. The file and the database are closed here.
            If reader IsNot Nothing Then reader.Close()
            m_DB_Class.Disconnect()
            Msg = "ファイル読み込み（復元）に失敗しました。。" + Chr(13) + _
                    "お手数ですが製作者までご連絡ください。"

            MessageBox.Show(Msg, "不都合")

        End Try

    End Sub

#End Region

#Region "背景画像"
    '-------------------------------------------------------------------------------
    '機能：背景画像
    '引数：
    '戻値：
    '備考：test
    '-------------------------------------------------------------------------------
    Public Sub FileBackground_Load()

        ' Lets the user pick an image and copies it into GetAppPath\images unless a file of that
        ' name is already there. It then stores the bare name as BACKGROUNDImage and rewrites the
        ' whole settings file.
        Dim SaveFilePath As String
        Dim m_FileName As String
        Dim m_INI As Ini_Class
        Dim m_Utility As New User_Class
        m_INI = New Ini_Class(m_Utility.GetAppPath & "\PassKari.ini") '読み込むIniファイル名

        ' DB_DialogFlg stays 0 when the dialog is cancelled and becomes 1 once OK is chosen.
        m_DBData.DB_DialogFlg = 0


        Try

            Dim ofd As New OpenFileDialog()
            ofd.FileName = ""

            '初期表示するディレクトリ
            ofd.InitialDirectory = m_Utility.GetAppPath & "\images\"

            ' The filter offers jpg, bmp, gif and png, the same set of extensions the settings
            ' loader accepts for image keys.
            ofd.Filter = _
                "Textファイル(*.jpg;*.bmp;*.gif;*.png)|*.jpg;*.bmp;*.gif;*.png"
            ofd.FilterIndex = 2
            'タイトルを設定します
            ofd.Title = "開くファイルを選択してください"
            'ダイアログを閉じる前に現在のディレクトリを復元するようにする
            ofd.RestoreDirectory = True
            '存在しないファイル名が指定されたとき警告を表示する
            'デフォルトでTrueなので指定する必要はない
            ofd.CheckFileExists = True
            '存在しないパスが指定されたとき警告を表示する
            'デフォルトでTrueなので指定する必要はない
            ofd.CheckPathExists = True


            'ダイアログを表示する
            If ofd.ShowDialog() = DialogResult.OK Then

                ' From here the flag reads 1 even if the copy or the save below fails.
                m_DBData.DB_DialogFlg = 1
                'OKボタンがクリックされたとき
                '「ファイルを開く」などの処理をする
                Dim stream As System.IO.Stream
                stream = ofd.OpenFile()

                If Not stream Is Nothing Then

                    Dim reader As New System.IO.StreamReader(stream)

                    ' SafeFileName is the name without its folder, for example sky.jpg for
                    ' D:\pics\sky.jpg. It serves both as the name of the copy and as the stored
                    ' setting.
                    m_FileName = ofd.SafeFileName


                    ''''イメージデータコピー'''

                    '画像のコピー先を指定してください。
                    SaveFilePath = m_Utility.GetAppPath & "\images\" & ofd.SafeFileName

                    '既に同名のファイルが存在する場合、後の処理がうまくいかない場合があります。
                    If System.IO.File.Exists(SaveFilePath) = True Then

                    Else

                        ' When images already holds a file of the same name, that file is kept and
                        ' the chosen one is not copied. Choosing a different sky.jpg therefore
                        ' leaves the old picture in place, and choosing a file from the images
                        ' folder itself also skips the copy.
                        System.IO.File.Copy(ofd.FileName, SaveFilePath)

                    End If

                    ' Closing the reader also closes the dialog's stream, so the stream Close that
                    ' follows has nothing left to do.
                    reader.Close()
                    ' ストリームを閉じる
                    stream.Close()

                    'INIファイル書き込み
                    m_INIData.BACKGROUNDImage = m_FileName
                    ' FileTextConfig_Save writes every m_INIData field, so the other settings must
                    ' already be loaded in memory. Otherwise their current values replace what the
                    ' file held.
                    FileTextConfig_Save()

                End If

            End If


            ''後処理
            m_Utility = Nothing
            m_INI = Nothing
            ofd = Nothing

        Catch ex As Exception

            ' A failed copy or save ends here. BACKGROUNDImage may already hold the new name if
            ' only the save failed.
            Msg = "ファイル読み込み（背景画像）に失敗しました。。" + Chr(13) + _
                    "お手数ですが製作者までご連絡ください。"

            MessageBox.Show(Msg, "不都合")

        End Try

    End Sub
#End Region

#Region "メイン画像"
    '-------------------------------------------------------------------------------
    '機能：メイン画像
    '引数：
    '戻値：
    '備考：test
    '-------------------------------------------------------------------------------
    Public Sub FileMainImage_Load()

        ' Runs the same pick, copy and save steps as FileBackground_Load for the main image. It
        ' also turns MAINIMAGEonoff on, so the saved file carries MAINIMAGE_ONOFF = True.
        Dim SaveFilePath As String
        Dim m_FileName As String
        Dim m_INI As Ini_Class
        Dim m_Utility As New User_Class
        m_INI = New Ini_Class(m_Utility.GetAppPath & "\PassKari.ini") '読み込むIniファイル名

        ' DB_DialogFlg starts at 0 and becomes 1 only after the user confirms the dialog.
        m_DBData.DB_DialogFlg = 0


        Try

            Dim ofd As New OpenFileDialog()
            ofd.FileName = ""

            '初期表示するディレクトリ
            ofd.InitialDirectory = m_Utility.GetAppPath & "\images\"

            ' Offers the same image extensions as the background picker, all of which the settings
            ' loader accepts for MAINIMAGE.
            ofd.Filter = _
                "Textファイル(*.jpg;*.bmp;*.gif;*.png)|*.jpg;*.bmp;*.gif;*.png"
            ofd.FilterIndex = 2
            'タイトルを設定します
            ofd.Title = "開くファイルを選択してください"
            'ダイアログを閉じる前に現在のディレクトリを復元するようにする
            ofd.RestoreDirectory = True
            '存在しないファイル名が指定されたとき警告を表示する
            'デフォルトでTrueなので指定する必要はない
            ofd.CheckFileExists = True
            '存在しないパスが指定されたとき警告を表示する
            'デフォルトでTrueなので指定する必要はない
            ofd.CheckPathExists = True


            'ダイアログを表示する
            If ofd.ShowDialog() = DialogResult.OK Then

                m_DBData.DB_DialogFlg = 1
                'OKボタンがクリックされたとき
                '「ファイルを開く」などの処理をする
                Dim stream As System.IO.Stream
                ' The stream is opened from the dialog and closed again below. The copy itself
                ' works from the file path.
                stream = ofd.OpenFile()

                If Not stream Is Nothing Then

                    Dim reader As New System.IO.StreamReader(stream)

                    ' The bare name, such as logo.png, becomes both the copy's name in the images
                    ' folder and the value stored in MainImage.
                    m_FileName = ofd.SafeFileName


                    ''''イメージデータコピー'''

                    '画像のコピー先を指定してください。
                    SaveFilePath = m_Utility.GetAppPath & "\images\" & ofd.SafeFileName

                    '既に同名のファイルが存在する場合、後の処理がうまくいかない場合があります。
                    If System.IO.File.Exists(SaveFilePath) = True Then

                    Else

                        ' An existing file of the same name in the images folder is kept instead
                        ' of being replaced by the chosen one.
                        System.IO.File.Copy(ofd.FileName, SaveFilePath)

                    End If

                    reader.Close()
                    ' ストリームを閉じる
                    stream.Close()

                    'INIファイル書き込み
                    m_INIData.MainImage = m_FileName

                    ' Choosing a main image switches its display flag on, whatever the flag was
                    ' before, so an earlier False is overwritten.
                    m_INIData.MAINIMAGEonoff = True

                    ' Both the name and the flag are written together with every other setting
                    ' currently held in m_INIData.
                    FileTextConfig_Save()

                End If

            End If


            ''後処理
            m_Utility = Nothing
            m_INI = Nothing
            ofd = Nothing

        Catch ex As Exception

            ' A failed copy or save ends here. MainImage and MAINIMAGEonoff may already hold their
            ' new values if only the save failed.
            Msg = "ファイル読み込み（メイン画像）に失敗しました。。" + Chr(13) + _
                    "お手数ですが製作者までご連絡ください。"

            MessageBox.Show(Msg, "不都合")

        End Try

    End Sub
#End Region


End Class
