''' <summary>
''' The main window's entry jobs, run through the program's own start.
''' </summary>
Public Class EntryTests
    Inherits MainWindowTest

    <Fact>
    Public Sub FirstStartMakesTheDatabaseAndSettingsAndListsNothing()
        ' Runs on the window opened by StartFresh, with no data folder and no settings file.
        Assert.Equal("パスかり 試用版【0件】", main.Text)
        ' Item 0 is the new-entry item that Titles skips; nothing else is listed.
        Assert.Equal({"新規作成"}, main.TitleCombo.Items.Cast(Of Object).Select(Function(i) i.ToString()))
        Assert.True(IO.File.Exists(AppPath & "/data/pass_kari.mdb"))
        Assert.True(IO.File.Exists(AppPath & "/passkari.txt"))
        Assert.Equal("masternouse", m_INIData.MASTERmode)
        Assert.Equal("designuse", m_INIData.DESIGNmode)
    End Sub

    <Fact>
    Public Sub AddedEntriesAreKeptAcrossARestart()
        AddEntry(main, "Mail", "me@example.org", "secret")
        AddEntry(main, "Bank", "1234", "pin")

        main = Restart(main)

        Assert.Equal("パスかり 試用版【2件】", main.Text)
        ' After the restart the titles come back as Bank then Mail, not in the order they were
        ' added.
        Assert.Equal({"Bank", "Mail"}, Titles(main))
    End Sub

    <Fact>
    Public Sub TheTrialStopsAtThreeEntriesButStillEdits()
        AddEntry(main, "A", "a", "1")
        AddEntry(main, "B", "b", "2")
        Assert.True(main.Button_Add.Enabled)
        AddEntry(main, "C", "c", "3")

        Assert.Equal("パスかり 試用版【3件】", main.Text)
        ' After the third entry the Add button is disabled.
        Assert.False(main.Button_Add.Enabled)

        Choose(main, "B")
        ' Choosing an existing entry enables Add again, and the click then saves the edit instead
        ' of adding a fourth entry, so the list still holds three titles.
        Assert.True(main.Button_Add.Enabled)
        main.PassText.Text = "22"
        main.Button_Add.PerformClick()
        Choose(main, "B")
        Assert.Equal("22", main.PassText.Text)
        Assert.Equal({"A", "B", "C"}, Titles(main))
    End Sub

    <Fact>
    Public Sub ASameEntryIsRefused()
        AddEntry(main, "Mail", "me", "pw")
        ' Queued before the second identical add so its message is answered. The single caption
        ' shows that only one window opened.
        Dim captions = Answer(Press("OK"))
        AddEntry(main, "Mail", "me", "pw")

        Assert.Equal({"登録確認"}, captions)
        Assert.Equal({"Mail"}, Titles(main))
    End Sub

    <Fact>
    Public Sub ViewingShowsTheEntryAndTheOthersWithItsIdAndPassword()
        AddEntry(main, "Mail", "me", "pw")
        AddEntry(main, "Shop", "me", "pw")
        AddEntry(main, "Bank", "me", "other")

        Choose(main, "Mail")

        Assert.Equal({"Mail", "me", "pw"}, {main.TitleText.Text, main.IdText.Text, main.PassText.Text})
        ' The list holds the other entries sharing this id and password: Shop matches, while Bank
        ' differs in password.
        Assert.Equal({"Shop"}, main.DouitsuList.Items.Cast(Of String))

        ' Selecting the new-entry item empties the boxes and the list and sets DB_BaseID back to
        ' -1.
        main.TitleCombo.SelectedIndex = 0
        Assert.Equal({"", "", ""}, {main.TitleText.Text, main.IdText.Text, main.PassText.Text})
        Assert.Empty(main.DouitsuList.Items)
        Assert.Equal(-1, m_DBSaveData.DB_BaseID)
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheChosenEntry()
        AddEntry(main, "Mail", "me", "pw")
        AddEntry(main, "Bank", "me", "pin")

        Choose(main, "Mail")
        main.Button_Delete.PerformClick()

        Assert.Equal({"Bank"}, Titles(main))
        Assert.Equal("パスかり 試用版【1件】", main.Text)
    End Sub

    <Fact>
    Public Sub CopyPutsTheBoxOnTheClipboardAndAnEmptyBoxNothing()
        AddEntry(main, "Mail", "me", "pw")
        Choose(main, "Mail")

        main.Button_IdCopy.PerformClick()
        Assert.Equal("me", Clipboard.GetText())
        main.Button_PassCopy.PerformClick()
        Assert.Equal("pw", Clipboard.GetText())

        ' Copying an empty box leaves the clipboard as it was, so it still holds "pw".
        main.TitleText.Clear()
        main.Button_TitleCopy.PerformClick()
        Assert.Equal("pw", Clipboard.GetText())
    End Sub

    <Fact>
    Public Sub EntriesAreStoredEncrypted()
        AddEntry(main, "Mail", "me", "pw")

        ' Reads the database file directly, outside the window, to see the stored form.
        Dim db As New DB_Class
        db.Connect(m_DBData.DB_Path & "\data\pass_kari.mdb")
        Dim row = db.GetTxt_PasskariDB().Rows(0)
        db.Disconnect()

        ' The title is stored as typed, but the id is stored in a form that DBString_reed turns
        ' back into "me".
        Assert.Equal("Mail", row("タイトル"))
        Assert.NotEqual("me", row("識別"))
        Assert.Equal("me", New PassKari_Class().DBString_reed(row("識別").ToString))
        Assert.Equal("", New PassKari_Class().DBString_set(""))
    End Sub

End Class
