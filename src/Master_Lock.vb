''' <summary>
''' Dialog for turning the master password lock on or off and saving that choice. The click handlers
''' keep the two radio buttons opposite, and Load sets them from m_INIData.MASTERmode. On OK the
''' inputs are checked, the shared m_INIData fields are filled, and only then is pass_kari.mdb under
''' DB_Path\data opened, SET_MASTER_DB called without arguments, and the connection closed.
''' </summary>
Public Class Master_Lock
	Private Msg As String
	Private Sub Lock_Radio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Lock_Radio.Click
		Lock_Radio.Checked = True
		Unlock_Radio.Checked = False
	End Sub
	Private Sub Master_Lock_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' Only the exact text "masternouse" shows the unlocked state. Any other value, including
		' an empty one, starts locked.
		If m_INIData.MASTERmode = "masternouse" Then
			Lock_Radio.Checked = False
			Unlock_Radio.Checked = True
		Else
			Lock_Radio.Checked = True
			Unlock_Radio.Checked = False
		End If
	End Sub

	Private Sub Unlock_Radio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Unlock_Radio.Click
		Lock_Radio.Checked = False
		Unlock_Radio.Checked = True
	End Sub

	Private Sub Button_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Cancel.Click
		Me.Close()
		Me.Dispose()
	End Sub

	Private Sub Button_Ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Ok.Click
		' DBクラス
		Dim clsDB As New PassKariTrial.DB_Class

		Dim w_Pass As String
		Dim w_CheckPass As String

		Dim clsPass As New PassKari_Class

		w_Pass = Input_Box.Text
		w_CheckPass = CheckInput_Box.Text

		If Unlock_Radio.Checked = True Then
			' In unlocked mode, any typed password is refused, so the user must either clear it or
			' choose lock.
			If w_Pass <> "" Or w_Pass <> Nothing Then
				Msg = "パスワードの入力をされていますが、" _
					& vbCr & "【ロック使用】にチェックを入れてください。"
				MessageBox.Show(Msg, "パスワード設定確認")
				Exit Sub
			End If
		End If

		If Lock_Radio.Checked = True Then
			' The checks run in a fixed order. The first failure shows a message and returns with
			' the form still open, so nothing is saved. For example, a 31-character password stops
			' at the length check before the confirmation is compared.
			If w_Pass = "" Then
				Msg = "パスワードが未記入です" _
					& vbCr & "確認したうえOKボタンを再び押してください"
				MessageBox.Show(Msg, "パスワード未入力")
				Exit Sub
			End If
			If Len(w_Pass) > 30 Then
				Msg = "パスワードは30文字以下で入力してください。" _
					& vbCr & "確認したうえ登録ボタンを再び押してください"
				MessageBox.Show(Msg, "パスワード文字数")
				Exit Sub
			End If

			If w_CheckPass = "" Then
				Msg = "確認パスワードが未記入です" _
					& vbCr & "確認したうえOKボタンを再び押してください"
				MessageBox.Show(Msg, "確認パスワード未入力")
				Exit Sub
			End If

			If w_Pass <> w_CheckPass Then
				Msg = "パスワードが一致しません" _
					& vbCr & "確認したうえOKボタンを再び押してください"
				MessageBox.Show(Msg, "パスワード不一致")
				Exit Sub
			End If

			If Len(Mail_Box.Text) > 50 Then
				Msg = "メールアドレスは50文字以下で入力してください。" _
	& vbCr & "確認したうえ登録ボタンを再び押してください"
				MessageBox.Show(Msg, "パスワード文字数")
				Exit Sub
			End If

			m_INIData.MASTERmode = "masteruse"
			' By this point the confirmation text equals Input_Box, because it passed the
			' comparison above.
			m_INIData.MASTERPass = CheckInput_Box.Text
			If Mail_Box.Text <> "" Then
				m_INIData.MAILData = Mail_Box.Text
			Else
				m_INIData.MAILData = ""
			End If
			' DB接続
			clsDB.Connect(m_DBData.DB_Path & "\data\pass_kari.mdb", -1)
			' マスターパスワード更新
			clsDB.SET_MASTER_DB()
			' DB切断
			clsDB.Disconnect()

		Else
			' Unlocking stores the fixed text "dummy" as the password and leaves MAILData as it
			' was.
			m_INIData.MASTERmode = "masternouse"
			m_INIData.MASTERPass = "dummy"
			' DB接続
			clsDB.Connect(m_DBData.DB_Path & "\data\pass_kari.mdb", -1)
			' マスターパスワード更新
			clsDB.SET_MASTER_DB()
			' DB切断
			clsDB.Disconnect()
		End If
		clsDB = Nothing
		clsPass = Nothing

		Me.Close()
		Me.Dispose()
	End Sub
End Class
