''' <summary>
''' Backup to text and restore from text, answered through the program's own dialogs.
''' </summary>
Public Class BackupTests
    Inherits MainWindowTest

    ''' <summary>
    ''' xUnit makes a new instance for each test, so every test gets its own empty temp folder.
    ''' </summary>
    Private ReadOnly folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName

    ''' <summary>
    ''' The folder is removed with all its files before the base class disposes the main window.
    ''' </summary>
    Public Overrides Sub Dispose()
        IO.Directory.Delete(folder, True)
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Builds the answer to Type_Select: Version_1_1 for a backup with stored-form values and
    ''' Version_1_0 for plain text, then OK.
    ''' </summary>
    Private Function Encrypted(ByVal choice As Boolean) As Action(Of Form)
        Return Sub(f)
                   Dim dialog = CType(f, Type_Select)
                   If choice Then dialog.Version_1_1_Radio.PerformClick() Else dialog.Version_1_0_Radio.PerformClick()
                   dialog.Button_Ok.PerformClick()
               End Sub
    End Function

    Private Function Backup(ByVal encrypt As Boolean) As String
        Dim file = IO.Path.Combine(folder, If(encrypt, "enc.txt", "plain.txt"))
        ' The answers are given before the click because the dialogs opened by the click are
        ' modal.
        Answer(Encrypted(encrypt), Fill(file, "Save"))
        main.Button_Backup.PerformClick()
        Return file
    End Function

    Private Function Restore(ByVal file As String, ByVal encrypt As Boolean, ByVal ParamArray more() As Action(Of Form)) As List(Of String)
        ' The choice of form and the file dialog come first; any extra answers handle message
        ' boxes that follow, and their captions are returned.
        Dim captions = Answer({Encrypted(encrypt), Fill(file, "Open")}.Concat(more).ToArray())
        main.Button_BackupLoad.PerformClick()
        Return captions
    End Function

    <Fact>
    Public Sub BackupWritesPlainOrStoredValuesInTheTextLayout()
        AddEntry(main, "Tom's", "me", "pw")

        Dim plain = IO.File.ReadAllText(Backup(False))
        Dim enc = IO.File.ReadAllText(Backup(True))

        ' Line endings are made CRLF on both sides, so the layout check holds with either ending:
        ' ■ then the title, then the ID and password each after a full-width space, then a blank
        ' line.
        Assert.Equal("■Tom's" & vbCrLf & "　me" & vbCrLf & "　pw" & vbCrLf & vbCrLf, plain.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf))
        Dim p As New PassKari_Class
        ' The same text always gives the same stored form, so the exact encrypted password can be
        ' searched for.
        Assert.Contains("　" & p.DBString_set("pw"), enc)
        Assert.DoesNotContain("　pw", enc)
    End Sub

    <Fact>
    Public Sub RestoreReplacesTheEntriesFromEitherForm()
        AddEntry(main, "Mail", "me", "pw")
        AddEntry(main, "Bank", "me", "pin")
        Dim plain = Backup(False)
        Dim enc = Backup(True)
        Choose(main, "Bank")
        main.Button_Delete.PerformClick()
        AddEntry(main, "Other", "x", "y")

        ' After the restore, Other is gone and Bank is back, so a restore replaces the entries
        ' rather than merging with them.
        Restore(enc, True)
        Assert.Equal({"Bank", "Mail"}, Titles(main))
        Choose(main, "Mail")
        Assert.Equal({"me", "pw"}, {main.IdText.Text, main.PassText.Text})

        Restore(plain, False)
        ' The title shows the trial edition and the restored count of 2.
        Assert.Equal("パスかり 試用版【2件】", main.Text)
        Choose(main, "Bank")
        Assert.Equal({"me", "pin"}, {main.IdText.Text, main.PassText.Text})
    End Sub

    <Theory>
    <InlineData("shift_jis")>
    <InlineData("euc-jp")>
    Public Sub RestoreReadsJapaneseCodePages(ByVal name As String)
        Dim file = IO.Path.Combine(folder, name & ".txt")
        ' Written without a byte-order mark in the named code page, so the restore has to detect
        ' the character set from the bytes.
        IO.File.WriteAllText(file, "■銀行" & vbCrLf & "　山田" & vbCrLf & "　パス" & vbCrLf, Text.Encoding.GetEncoding(name))

        Restore(file, False)

        Choose(main, "銀行")
        Assert.Equal({"山田", "パス"}, {main.IdText.Text, main.PassText.Text})
    End Sub

    <Fact>
    Public Sub APlainFileRestoredAsEncryptedStopsWithAMessage()
        Dim p As New PassKari_Class
        Dim file = IO.Path.Combine(folder, "mixed.txt")
        IO.File.WriteAllText(file, "■A" & vbLf & "　" & p.DBString_set("a") & vbLf & "　" & p.DBString_set("1") & vbLf & vbLf & "■B" & vbLf & "　b" & vbLf & "　2" & vbLf)

        ' A is restored, then B's plain values fail decryption, so the restore stops with the 復元確認
        ' message.
        Dim captions = Restore(file, True, Press("OK"))

        Assert.Equal("復元確認", captions.Last())
        Assert.Equal({"A"}, Titles(main))

        ' A file whose first entry fails, or one with no entry, leaves the stored entries as they were.
        Dim plain = IO.Path.Combine(folder, "plain.txt")
        IO.File.WriteAllText(plain, "■B" & vbLf & "　b" & vbLf & "　2" & vbLf)
        Assert.Equal("復元確認", Restore(plain, True, Press("OK")).Last())
        Dim empty = IO.Path.Combine(folder, "empty.txt")
        IO.File.WriteAllText(empty, "")
        Restore(empty, False)
        Assert.Equal({"A"}, Titles(main))
    End Sub

    <Fact>
    Public Sub RestoreRenumbersAndTheTrialKeepsThreeEntries()
        Dim file = IO.Path.Combine(folder, "four.txt")
        ' Entries separated only by ■ without a blank line are still read as separate entries.
        IO.File.WriteAllText(file, String.Join(vbLf, {"■A", "　a", "　1", "", "■B", "　b", "　2", "■C", "　c", "　3", "■D", "　d", "　4"}))
        AddEntry(main, "Old", "o", "0")

        Restore(file, False)

        ' The trial keeps only the first three entries, Old is replaced, and the IDs start again
        ' at 1.
        Assert.Equal({"A", "B", "C"}, Titles(main))
        Assert.Equal({"1", "2", "3"}, main.TitleCombo.Items.OfType(Of MyComboBoxItem).Select(Function(i) i.Id))
        ' With three entries in the trial, 登録 is disabled after the reload.
        Assert.False(main.Button_Add.Enabled)
    End Sub

    <Fact>
    Public Sub CancelInTheChoiceDoesNothing()
        AddEntry(main, "Mail", "me", "pw")
        Answer(Press("CANCEL"))
        main.Button_BackupLoad.PerformClick()

        Assert.Equal({"Mail"}, Titles(main))
        ' Cancel leaves VERSIONFlg at 2, so the restore never runs and the list is unchanged.
        Assert.Equal(2, m_INIData.VERSIONFlg)
    End Sub

End Class
