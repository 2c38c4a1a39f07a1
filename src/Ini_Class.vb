''' <summary>
''' Wraps the Win32 private-profile functions so the program can read and write string entries in
''' one INI file chosen at construction. The path given to New is kept in a field and passed to
''' every API call, so each read and write goes directly to the file and nothing is cached.
''' GetIniString fills a fixed-size buffer through GetPrivateProfileString, and SetIniString passes
''' its arguments to WritePrivateProfileString.
''' </summary>
Public Class Ini_Class
	'
	' [ iniファイル操作クラス ]
	'
	Private Const BUFF_LEN As Integer = 256	'バッファサイズ()
	''' <summary>
	''' A name with no directory part makes the profile functions look in the Windows directory, not
	''' the current directory.
	''' </summary>
	Private m_strIniFileName As String		'INIファイルのフルパス名
	'****************************************************************************
	'* 外部宣言
	'****************************************************************************
	Private Declare Auto Function GetPrivateProfileString Lib "kernel32.dll" _
																		(ByVal lpApplicationName As String, _
																		ByVal lpKeyName As String, _
																		ByVal lpDefault As String, _
																		ByVal lpReturnedString As System.Text.StringBuilder, _
																		ByVal nSize As UInt32, _
																		ByVal lpFileName As String) As UInt32
	<System.Runtime.InteropServices.DllImport("kernel32.dll", EntryPoint:="WritePrivateProfileString")> _
	Private Shared Function WritePrivateProfileString(ByVal lpApplicationName As String, _
																		 ByVal lpKeyName As String, _
																		 ByVal lpString As String, _
																		 ByVal lpFilename As String) As Boolean
	End Function
	'****************************************************************************
	'* コンストラクタ
	'*  引数：		INIファイル名
	'*　戻値：		なし
	'****************************************************************************
	Public Sub New(ByVal strIniFileName As String)
		m_strIniFileName = strIniFileName
	End Sub
	'****************************************************************************
	'* クローズ処理
	'*  引数：		なし
	'*　戻値：		なし
	'****************************************************************************
	Public Sub Close()
		Finalize()
	End Sub
	'****************************************************************************
	'* データを取得する(文字列)
	'*  引数：		[In] セクション名
	'*					[In] エントリ名
	'*					[In] デフォルト値
	'*　戻値：		文字列
	'****************************************************************************
	Public Function GetIniString(ByVal lpszSection As String, ByVal lpszEntry As String, Optional ByVal lpszDefault As String = vbNullString) As String
		' The API writes at most nSize characters, counting the terminating null. With a capacity
		' of 256, a longer value comes back cut to its first 255 characters.
		Dim sbBuffer As New System.Text.StringBuilder(BUFF_LEN)
		' If the section or entry is missing, the default is copied into the buffer instead. The
		' optional vbNullString default is passed as a null pointer, which yields an empty string.
		Dim lngSize As UInteger = GetPrivateProfileString(lpszSection, lpszEntry, lpszDefault, sbBuffer, Convert.ToUInt32(sbBuffer.Capacity), m_strIniFileName)
		Return sbBuffer.ToString
	End Function
	'****************************************************************************
	'* データを変更する(文字列)
	'*  引数：		[In] セクション名
	'*					[In] エントリ名
	'*					[In] 文字列
	'*　戻値：		true:変更成功
	'*           false:変更失敗
	'****************************************************************************
	Public Function SetIniString(ByVal lpszSection As String, ByVal lpszEntry As String, ByVal lpszString As String) As Boolean
		' Returns False when the API call fails. A missing file or section is created, and passing
		' Nothing as the entry or the string deletes the section or the entry.
		Return WritePrivateProfileString(lpszSection, lpszEntry, lpszString, m_strIniFileName)
	End Function
End Class
