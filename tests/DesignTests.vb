''' <summary>
''' passkari.txt, pictures, button sounds and design mode on the main window.
''' </summary>
Public Class DesignTests
    Inherits MainWindowTest

    ''' <summary>
    ''' Paths of files the tests create under the program folder and elsewhere. Dispose deletes them
    ''' all; File.Delete does nothing for a path that does not exist.
    ''' </summary>
    Private ReadOnly made As New List(Of String)

    Public Overrides Sub Dispose()
        ' Files are deleted before the base Dispose closes the window and checks that no modal
        ' window was left unanswered.
        made.ForEach(AddressOf IO.File.Delete)
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Only pixel (0,0) of the 4×4 PNG gets the colour, so the tests identify a loaded picture by
    ''' reading back that one pixel.
    ''' </summary>
    Private Function Picture(ByVal path As String, ByVal colour As Color) As String
        Using bmp As New Bitmap(4, 4)
            bmp.SetPixel(0, 0, colour)
            bmp.Save(path, Imaging.ImageFormat.Png)
        End Using
        made.Add(path)
        Return path
    End Function

    ''' <summary>
    ''' Each argument replaces the whole existing line for its key in passkari.txt. For example,
    ''' "TITLE_COLOR=FF0000" gives the key "TITLE_COLOR", which matches both "TITLE_COLOR=…" and
    ''' "TITLE_COLOR =…" lines. A key not already present in the file is not added.
    ''' </summary>
    Private Sub Settings(ByVal ParamArray lines() As String)
        Dim text As String = IO.File.ReadAllText(AppPath & "/passkari.txt")
        For Each line In lines
            Dim key = line.Split("="c)(0)
            ' (?m) makes ^ and $ match at each line, so only that key's line changes.
            text = System.Text.RegularExpressions.Regex.Replace(text, "(?m)^" & key & " ?=.*$", line)
        Next
        IO.File.WriteAllText(AppPath & "/passkari.txt", text)
    End Sub

    Private Function Wave() As String
        Dim path = AppPath & "/music/beep.wav"
        ' Writes a minimal PCM WAVE file with eight silent samples. The RIFF size is 36 header
        ' bytes after the size field plus 8 data bytes. The fmt chunk gives format 1, one channel,
        ' 8000 samples per second, 8000 bytes per second, block align 1 and 8 bits per sample.
        Using w As New IO.BinaryWriter(IO.File.Create(path))
            w.Write(System.Text.Encoding.ASCII.GetBytes("RIFF")) : w.Write(36 + 8) : w.Write(System.Text.Encoding.ASCII.GetBytes("WAVEfmt "))
            w.Write(16) : w.Write(CShort(1)) : w.Write(CShort(1)) : w.Write(8000) : w.Write(8000) : w.Write(CShort(1)) : w.Write(CShort(8))
            w.Write(System.Text.Encoding.ASCII.GetBytes("data")) : w.Write(8) : w.Write(New Byte(7) {})
        End Using
        made.Add(path)
        Return path
    End Function

    <Fact>
    Public Sub TheSettingsFileIsAppliedAtTheNextStart()
        Picture(AppPath & "/images/main.png", Color.Red)
        Picture(AppPath & "/images/up.png", Color.Green)
        Picture(AppPath & "/images/down.png", Color.Blue)
        Wave()
        ' The settings are written to the file while the window is open, so they can only show
        ' after the restart on the next line.
        Settings("LIST_CHAR=一覧", "TITLE_COLOR=FF0000", "IDLABEL_ONOFF=False", "MAINIMAGE=main.png", "BOTTAN_IMAGE_TYPE=2",
                 "ADDIMAGE_BOTTAN_UP=up.png", "ADDIMAGE_BOTTAN_DOWN=down.png", "ADDMUSIC_BOTTAN=beep.wav", "ADDMUSIC_NUM=2")

        main = Restart(main)

        Assert.Equal("一覧", main.List_Label.Text)
        Assert.Equal(Color.FromArgb(255, 0, 0).ToArgb(), main.Title_Label.ForeColor.ToArgb())
        Assert.False(main.Id_Label.Visible)
        ' Only the id label is switched off; the password label stays visible.
        Assert.True(main.Pass_Label.Visible)
        Assert.Equal(Color.Red.ToArgb(), CType(main.MainImage_Picture.Image, Bitmap).GetPixel(0, 0).ToArgb())
        Dim add = main.Button_Add
        Assert.Equal(Color.Green.ToArgb(), CType(add.Image, Bitmap).GetPixel(0, 0).ToArgb())
        ' The up picture is expected on the Add button only; Delete keeps no image.
        Assert.Null(main.Button_Delete.Image)

        ' PerformClick raises no mouse events, so the protected OnMouseDown and OnMouseUp are
        ' called through reflection. The Add image must turn blue on press and back to green on
        ' release.
        Dim press = New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)
        add.GetType().GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(add, {press})
        Assert.Equal(Color.Blue.ToArgb(), CType(add.Image, Bitmap).GetPixel(0, 0).ToArgb())
        add.GetType().GetMethod("OnMouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(add, {press})
        Assert.Equal(Color.Green.ToArgb(), CType(add.Image, Bitmap).GetPixel(0, 0).ToArgb())

        ' Checks that adding an entry still works with all these settings applied.
        AddEntry(main, "Mail", "me", "pw")
        Assert.Equal({"Mail"}, Titles(main))
    End Sub

    <Fact>
    Public Sub AMissingPictureGivesTheLoadersMessageAndTheWindowOpens()
        ' One picture names a file that does not exist, and the other names a file that is not an
        ' image; each is expected to raise its own message while the program starts.
        Settings("BACKGROUNDIMAGE=missing.png", "MAINIMAGE=main.txt")
        ' The answers are queued before the restart because both messages open during startup.
        ' They are answered in order, and their captions are collected.
        Dim captions = Answer(Press("OK"), Press("OK"))

        main = Restart(main)

        Assert.Equal({"背景用の画像が存在しません", "メイン用の画像 未対応/記述エラー"}, captions)
        ' The title with zero entries shows that the window still opened after both errors.
        Assert.Equal("パスかり 試用版【0件】", main.Text)
        Assert.Null(main.BackgroundImage)
    End Sub

    <Fact>
    Public Sub AChosenPictureShowsAtOnceAndAfterARestart()
        ' A random name in the temp folder means the picture cannot already be in the images
        ' folder.
        Dim picked = Picture(IO.Path.Combine(IO.Path.GetTempPath(), "back-" & IO.Path.GetRandomFileName() & ".png"), Color.Blue)
        ' The same file name under the images folder is queued for deletion too, so a copy placed
        ' there is removed after the test.
        made.Add(AppPath & "/images/" & IO.Path.GetFileName(picked))

        ' The answer must be queued before the click, because the click blocks until the file
        ' dialog closes. The timer then answers it from the message loop.
        Answer(Fill(picked, "Open"))
        main.BackgroundImage_Menu.PerformClick()
        Assert.Equal(Color.Blue.ToArgb(), CType(main.BackgroundImage, Bitmap).GetPixel(0, 0).ToArgb())

        Answer(Fill(picked, "Open"))
        main.MainImage_Menu.PerformClick()
        Assert.NotNull(main.MainImage_Picture.Image)

        main = Restart(main)
        Assert.Equal(Color.Blue.ToArgb(), CType(main.BackgroundImage, Bitmap).GetPixel(0, 0).ToArgb())
        Assert.NotNull(main.MainImage_Picture.Image)
    End Sub

    <Fact>
    Public Sub DesignModeOffKeepsTheDesignerLookAcrossARestart()
        Settings("LIST_CHAR=一覧")
        ' A first run starts with design mode on.
        Assert.True(main.Design_Menu.Checked)

        ' Turning design mode off opens a message that is answered with OK.
        Answer(Press("OK"))
        main.Design_Menu.PerformClick()
        main = Restart(main)

        Assert.Equal("designnouse", m_INIData.DESIGNmode)
        Assert.False(main.Design_Menu.Checked)
        ' With design mode off, the label keeps its default text even though the settings file
        ' holds "一覧". Turning the mode back on shows the file's value again after a restart.
        Assert.Equal("リスト", main.List_Label.Text)

        Answer(Press("OK"))
        main.Design_Menu.PerformClick()
        main = Restart(main)
        Assert.Equal("一覧", main.List_Label.Text)
    End Sub

End Class
