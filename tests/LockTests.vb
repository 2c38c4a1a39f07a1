''' <summary>
''' Password lock, mail reminder and version information.
''' </summary>
Public Class LockTests
    Inherits MainWindowTest

    ''' <summary>
    ''' Builds an answer for the lock dialog. It picks the radio button first, then fills the
    ''' password, confirmation and mail boxes, then presses OK.
    ''' </summary>
    Private Function LockSetting(ByVal locked As Boolean, ByVal pass As String, ByVal check As String, ByVal mail As String) As Action(Of Form)
        Return Sub(f)
                   Dim dialog = CType(f, Master_Lock)
                   If locked Then dialog.Lock_Radio.PerformClick() Else dialog.Unlock_Radio.PerformClick()
                   dialog.Input_Box.Text = pass
                   dialog.CheckInput_Box.Text = check
                   dialog.Mail_Box.Text = mail
                   dialog.Button_Ok.PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' Loaded from beside the tests with an empty password. The SMTP receiver presents it, and the
    ''' mail test's validation callback accepts only a certificate with its hash.
    ''' </summary>
    Private ReadOnly certificate As New Security.Cryptography.X509Certificates.X509Certificate2(AppPath & "/localhost.pfx", "")

    ''' <summary>
    ''' A one-session SMTP receiver on this machine that offers STARTTLS with the test certificate;
    ''' gives back what the client sent.
    ''' </summary>
    Private Function Receive() As Threading.Tasks.Task(Of String)
        ' Listening starts before the task is returned, so the port is bound before the program
        ' connects.
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 25)
        listener.Start()
        Return Threading.Tasks.Task.Run(
            Function()
                Using client = listener.AcceptTcpClient(), stream = client.GetStream()
                    ' Stopping after the first accept limits the receiver to one session.
                    listener.Stop()
                    ' SMTP lines end in CRLF; AutoFlush sends each reply at once.
                    Dim reader As New IO.StreamReader(stream), writer As New IO.StreamWriter(stream) With {.AutoFlush = True, .NewLine = vbCrLf}
                    Dim received As New Text.StringBuilder
                    writer.WriteLine("220 localhost")
                    Do
                        Dim line = reader.ReadLine()
                        received.AppendLine(line)
                        If line.StartsWith("EHLO") Then
                            ' "250-" continues a multi-line reply and "250 " ends it, so STARTTLS
                            ' is announced as the last extension.
                            writer.WriteLine("250-localhost")
                            writer.WriteLine("250 STARTTLS")
                        ElseIf line.StartsWith("STARTTLS") Then
                            writer.WriteLine("220 go on")
                            ' The TLS handshake runs over the same socket stream. The reader and
                            ' writer are then replaced so that later commands are read after
                            ' decryption.
                            Dim tls As New Net.Security.SslStream(stream)
                            tls.AuthenticateAsServer(certificate)
                            reader = New IO.StreamReader(tls)
                            writer = New IO.StreamWriter(tls) With {.AutoFlush = True, .NewLine = vbCrLf}
                        ElseIf line.StartsWith("DATA") Then
                            writer.WriteLine("354 go on")
                            ' Message lines are recorded until a line holding only ".", which ends
                            ' the DATA part.
                            Do
                                line = reader.ReadLine()
                                received.AppendLine(line)
                            Loop Until line = "."
                            writer.WriteLine("250 ok")
                        ElseIf line.StartsWith("QUIT") Then
                            writer.WriteLine("221 bye")
                            ' QUIT ends the session and becomes the task's result; MAIL FROM, RCPT
                            ' TO and other commands just get "250 ok".
                            Return received.ToString()
                        Else
                            writer.WriteLine("250 ok")
                        End If
                    Loop
                End Using
            End Function)
    End Function

    <Fact>
    Public Sub TheLockAsksThePasswordAtStartAndRefusesAWrongOne()
        Answer(LockSetting(True, "pw1", "pw1", ""))
        main.Lock_Menu.PerformClick()
        AddEntry(main, "Mail", "me", "pw")

        ' Queued for the password prompt that the lock opens at the next start; the correct
        ' password leaves MASTERCheck at 1.
        Answer(Fill("pw1", "OK"))
        main = Restart(main)
        Assert.Equal(1, m_INIData.MASTERCheck)
        Assert.Equal({"Mail"}, Titles(main))

        ' The wrong password is followed by a message with an OK button. Both windows carry the
        ' same caption, and the window is disposed instead of shown.
        Dim captions = Answer(Fill("bad", "OK"), Press("OK"))
        main = Restart(main)
        Assert.Equal({"パスワード確認", "パスワード確認"}, captions)
        Assert.True(main.IsDisposed)
        Assert.Equal(0, m_INIData.MASTERCheck)

        ' Two answers are queued: the password prompt opened by Start, then the lock dialog opened
        ' by the menu, which turns the lock off. Start is used instead of Restart because the
        ' previous window is already disposed.
        Answer(Fill("pw1", "OK"), LockSetting(False, "", "", ""))
        main = Start()
        main.Lock_Menu.PerformClick()
        main = Restart(main)
        Assert.Equal("masternouse", m_INIData.MASTERmode)
        Assert.True(main.Visible)
    End Sub

    <Fact>
    Public Sub TheLockSettingRefusesBadInput()
        ' Each bad setting is followed by OK on its error message: an empty password, 31
        ' characters, a missing confirmation, a mismatch, a 51-character mail address, and
        ' unlocking with a password typed. CANCEL then closes the dialog, giving 13 captions in
        ' total.
        Dim captions = Answer(LockSetting(True, "", "", ""), Press("OK"),
                              Sub(f) LockSetting(True, New String("a"c, 31), "", "")(f), Press("OK"),
                              Sub(f) LockSetting(True, "pw", "", "")(f), Press("OK"),
                              Sub(f) LockSetting(True, "pw", "px", "")(f), Press("OK"),
                              Sub(f) LockSetting(True, "pw", "pw", New String("m"c, 51))(f), Press("OK"),
                              Sub(f) LockSetting(False, "pw", "", "")(f), Press("OK"),
                              Press("CANCEL"))
        main.Lock_Menu.PerformClick()

        Assert.Equal({"パスワード設定", "パスワード未入力", "パスワード設定", "パスワード文字数", "パスワード設定", "確認パスワード未入力",
                      "パスワード設定", "パスワード不一致", "パスワード設定", "パスワード文字数", "パスワード設定", "パスワード設定確認", "パスワード設定"}, captions)
        main = Restart(main)
        ' Nothing from the refused input was saved.
        Assert.Equal("masternouse", m_INIData.MASTERmode)
    End Sub

    <Fact>
    Public Sub TheForgottenPasswordIsMailedThroughTheSmtpServerTyped()
        Answer(LockSetting(True, "pw1", "pw1", "me@example.org"))
        main.Lock_Menu.PerformClick()
        ' Started before the restart so that the listener is already bound when the program sends.
        Dim mail = Receive()
        ' The receiver's certificate is accepted only when its hash matches the test certificate.
        Net.ServicePointManager.ServerCertificateValidationCallback = Function(sender, cert, chain, errors) cert.GetCertHashString() = certificate.GetCertHashString()

        ' The answers are, in order: Yes to the first window; the mail window with the SMTP box
        ' left empty; OK on its error; the mail window again with "localhost"; then the password
        ' prompt.
        Dim captions = Answer(Press("Yes"), Sub(f) CType(f, Master_Mail).Button_Ok.PerformClick(), Press("OK"),
                              Sub(f)
                                  CType(f, Master_Mail).Smtp_Box.Text = "localhost"
                                  CType(f, Master_Mail).Button_Ok.PerformClick()
                              End Sub, Fill("pw1", "OK"))
        main = Restart(main)

        Assert.Equal({"パスワード送信", "Mail", "SMTP未入力", "Mail", "パスワード確認"}, captions)
        Assert.True(mail.Wait(10000))
        Assert.Contains("STARTTLS", mail.Result)
        Assert.Contains("RCPT TO:<me@example.org>", mail.Result)
        ' The first line after the first empty line, where the headers end, is decoded as Base64
        ' UTF-8 and must contain the password in brackets.
        Dim body = mail.Result.Split({vbLf & vbLf}, 2, StringSplitOptions.None)(1).Split(vbLf)(0)
        Assert.Contains("【pw1】", Text.Encoding.UTF8.GetString(Convert.FromBase64String(body)))
        Assert.True(main.Visible)
    End Sub

    <Fact>
    Public Sub AMailAddressThatIsNoAddressGivesTheSendErrorAndTheLockGoesOn()
        ' "me" is not a mail address, so sending fails with an error message. The password prompt
        ' still follows, and the window then shows.
        Answer(LockSetting(True, "pw1", "pw1", "me"))
        main.Lock_Menu.PerformClick()

        Dim captions = Answer(Press("Yes"),
                              Sub(f)
                                  CType(f, Master_Mail).Smtp_Box.Text = "localhost"
                                  CType(f, Master_Mail).Button_Ok.PerformClick()
                              End Sub, Press("OK"), Fill("pw1", "OK"))
        main = Restart(main)

        Assert.Equal({"パスワード送信", "Mail", "送信エラー", "パスワード確認"}, captions)
        Assert.True(main.Visible)
    End Sub

    <Fact>
    Public Sub VersionInformationShowsTheTrialTitleAndClosesBackToTheWindow()
        ' The version window is modal, so its title is captured inside the answer before OK closes
        ' it.
        Dim title As String = Nothing
        Answer(Sub(f)
                   title = CType(f, Passkari_Production).Title_Label.Text
                   CType(f, Passkari_Production).Button_Ok.PerformClick()
               End Sub)
        main.Version_Menu.PerformClick()

        Assert.Equal("とってもパスかります 試用版", title)
        Assert.True(main.Visible And main.Enabled)
        AddEntry(main, "Mail", "me", "pw")
        Assert.Equal({"Mail"}, Titles(main))
    End Sub

End Class
