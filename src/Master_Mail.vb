Imports System.Net.Mail
Public Class Master_Mail
	Private Msg As String
	Private Sub Button_Ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Ok.Click

		Dim w_Smtp As String
		w_Smtp = Smtp_Box.Text

		If w_Smtp = "" Then
			Msg = "SMTPが未記入です" _
				& vbCr & "確認したうえOKボタンを再び押してください"
			MessageBox.Show(Msg, "SMTP未入力")
			Exit Sub
		End If

		Dim mailMsg As MailMessage = Nothing
		Dim addrFrom As MailAddress
		Dim addrTo As MailAddress

		' SMTPオブジェクト（STARTTLS で暗号化して送る）
		Dim client As New SmtpClient(Smtp_Box.Text)
		client.EnableSsl = True

		Try
			' MailAddress throws on an empty or malformed MAILData, and that goes to the same
			' catch as a bad SMTP host, so both cases show one message. The same address is used
			' as both sender and recipient.
			addrFrom = New MailAddress(m_INIData.MAILData)
			addrTo = New MailAddress(m_INIData.MAILData)
			mailMsg = New MailMessage(addrFrom, addrTo)
			mailMsg.Subject = "【パスかり】パスワード"
			mailMsg.BodyEncoding = System.Text.Encoding.UTF8
			mailMsg.Body = "登録されているパスワード【" & m_INIData.MASTERPass & "】"

			client.Send(mailMsg)

		Catch ex As Exception
			Msg = "SMTPが正しくありません。" _
	& vbCr & "または、プログラム上のエラーで送信できませんでした。"
			MessageBox.Show(Msg, "送信エラー")
		End Try

		' Cleanup runs after both success and failure. mailMsg may still be Nothing if the
		' exception happened before it was built.
		addrFrom = Nothing
		addrTo = Nothing
		If mailMsg IsNot Nothing Then mailMsg.Dispose()
		mailMsg = Nothing
		client.Dispose()
		client = Nothing

		' The form closes even when sending failed.
		Me.Close()
		Me.Dispose()
	End Sub

	Private Sub Button_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Cancel.Click
		Me.Close()
		Me.Dispose()
	End Sub

	Private Sub Master_Mail_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
		Me.Close()
	End Sub
End Class
