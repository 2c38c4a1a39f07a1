''' <summary>
''' Holds the program's shared state as module-level instances of four structures, so any form reads
''' and writes the same values without passing them around. m_INIData carries settings such as
''' colours, label switches, button images and sounds, plus the version flags that the Type_Select
''' dialog writes. m_DBData carries run state, such as the product value that Passkari_Production
''' reads to pick its title. m_DBSaveData describes one stored record with a title, id and pass, and
''' m_MOUSEData holds three parallel groups of position, text, start and length values.
''' </summary>
Module PassKari_Module

    '自動CHACKUPに用いる自己実行ファイル定義
    Public Const AppEXE As String = "AutoUpdate_PassKariTrial.exe"

    'INIデータ構造
    Public Structure INIData
        Public keydata As String       'アプリ終了時データを書き込まれるキーデータ
        Public MASTERmode As String    'マスターモード有無
        Public MASTERPass As String    'マスターモードパスワード
        Public MAILData As String      'MAILアドレス格納

        ''' <summary>
        ''' Stays 0 until the Type_Select dialog closes: its OK button sets 1 and its Cancel button
        ''' sets 2, so a caller can tell a confirmed choice from a cancelled one.
        ''' </summary>
        Public VERSIONFlg As Long      'VERシーションフラグ
        ''' <summary>
        ''' Written only on OK in Type_Select, 1 for the 1.0 radio and 2 for the 1.1 radio; a cancel
        ''' leaves the previous value in place.
        ''' </summary>
        Public VERSIONCheck As Long    'VERシーションチェック
        Public MASTERCheck As Long     'マスターモードPassチェック

        '画面デザインモード
        Public DESIGNmode As String         'デザインモード
        ''' <summary>
        ''' Colours here and below are kept as strings, and nothing in this module parses them.
        ''' </summary>
        Public LISTcolor As String          'リスト背景色
        Public TITLEcolor As String         'タイトル色
        Public IDcolor As String            '個人index色
        Public PASScolor As String          'パス背景色
        Public DOUITSUcolor As String       '同一構文色

        'フォント色
        Public LISTchar As String           'リスト色
        Public TITLEchar As String          'タイトル色
        Public IDchar As String             '個人index色
        Public PASSchar As String           'パス背景色
        Public DOUITSUchar As String        '同一構文色

        'ラベル表示
        Public LISTLABELonoff As Boolean    'リストラベル表示オンオフ
        Public TITLELABELonoff As Boolean   'タイトルラベル表示オンオフ
        Public IDLABELonoff As Boolean      '顧客Idラベル表示オンオフ
        Public PASSLABELonoff As Boolean     'パスラベル表示オンオフ
        Public DOUITSULABELonoff As Boolean '同一構文ラベル表示オンオフ
        Public MAINIMAGEonoff As Boolean    'メイン画像表示オンオフ

        'ボタンデザイン
        Public BOTTANType As String         'ボタン選択フラグ
        Public BACKGROUNDImage As String    'バックグラウンド画像
        Public MainImage As String          'メイン画像
        ''' <summary>
        ''' Each button has an Up image field here and a matching Down field below with the same
        ''' prefix.
        ''' </summary>
        Public BACKUPIMAGEBottan_Up As String      'バックアップボタン画像
        Public BACKUPLOADIMAGEBottan_Up As String  'バックアップロードボタン画像
        Public DELETEIMAGEBottan_Up As String      '削除ボタン画像
        Public ADDIMAGEBottan_Up As String         '追加ボタン画像
        Public TITLECOPYIMAGEBottan_Up As String   '題目コピーボタン画像
        Public IDCOPYIMAGEBottan_Up As String      '顧客Idコピーボタン画像
        Public PASSCOPYIMAGEBottan_Up As String    'パスコピーボタン画像
        Public BACKUPIMAGEBottan_Down As String      'バックアップボタン画像
        Public BACKUPLOADIMAGEBottan_Down As String  'バックアップロードボタン画像
        Public DELETEIMAGEBottan_Down As String      '削除ボタン画像
        Public ADDIMAGEBottan_Down As String         '追加ボタン画像
        Public TITLECOPYIMAGEBottan_Down As String   '題目コピーボタン画像
        Public IDCOPYIMAGEBottan_Down As String      '顧客Idコピーボタン画像
        Public PASSCOPYIMAGEBottan_Down As String    'パスコピーボタン画像

        '音楽データ
        Public BACKUPMUSICBottan As String          'バックアップボタン音楽
        ''' <summary>
        ''' Each button pairs a Bottan field with a Num field, and both are strings.
        ''' </summary>
        Public BACKUPMUSICNum As String      'バックアップボタン音楽
        Public BACKUPLOADMUSICBottan As String      'バックアップロードボタン音楽
        Public BACKUPLOADMUSICNum As String      'バックアップロードボタン音楽
        Public DELETEMUSICBottan As String      '削除ボタン音楽
        Public DELETEMUSICNum As String      '削除ボタン音楽
        Public ADDMUSICBottan As String         '追加ボタン音楽
        Public ADDMUSICNum As String         '追加ボタン音楽
        Public TITLECOPYMUSICBottan As String   '題目コピーボタン音楽
        Public TITLECOPYMUSICNum As String   '題目コピーボタン音楽
        Public IDCOPYMUSICBottan As String      '顧客Idコピーボタン音楽
        Public IDCOPYMUSICNum As String      '顧客Idコピーボタン音楽
        Public PASSCOPYMUSICBottan As String    'パスコピーボタン音楽
        Public PASSCOPYMUSICNum As String    'パスコピーボタン音楽
    End Structure

    ''' <summary>
    ''' Because INIData is a Structure, assigning m_INIData to a local makes a copy, so changes must
    ''' be written through this field for other forms to see them.
    ''' </summary>
    Public m_INIData As INIData

    Public Structure DBData
        ''' <summary>
        ''' Read by Passkari_Production on load to choose its title text.
        ''' </summary>
        Public DB_product As Long   '制限かかるProdct格納
        Public DB_limit As Long     '制限数変数
        Public DB_NowID As Integer  'ListBox上の格納Id
        Public DB_Path As String      'データベースパス格納
        Public DB_FileActFlg As Long      'データベースフォルダ選択ダイアログ起動状況
        Public DB_FileActDirName As String       'データベースフォルダ選択ダイアログ格納変数
        Public DB_DialogFlg As Long       'インメモリデータ作成Dialogフラグ
        Public DB_DecryptFlg As Long      '復号フラグ
        Public DB_IDCount As Long       '全体フォルダ数
        Public DB_MusicName As String     '不使用変数

    End Structure
    Public m_DBData As DBData

    'データベース内データ構造
    Public Structure DBSaveData
        Public DB_BaseID As Integer             'データベースコレクションID(個数)
        Public DB_Id As Integer             'データベースコレクションID(個数)
        Public DB_Passkari_Title As String
        Public DB_Passkari_Id As String
        Public DB_Passkari_Pass As String

    End Structure
    Public m_DBSaveData As DBSaveData

    Public Structure MOUSEData
        Public TitleLeft As Long
        Public TitleLeftText As String
        Public TitleLeftStart As Integer
        Public TitleLeftLength As Integer
        Public IdLeft As Long
        Public IdLeftText As String
        Public IdLeftStart As Integer
        Public IdLeftLength As Integer
        Public PassLeft As Long
        Public PassLeftText As String
        Public PassLeftStart As Integer
        Public PassLeftLength As Integer

    End Structure
    Public m_MOUSEData As MOUSEData

End Module
