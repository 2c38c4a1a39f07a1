''' <summary>
''' Starts the program's main window as the program does, and answers the modal windows it opens.
''' </summary>
Friend Module Helpers

    Public ReadOnly AppPath As String = New User_Class().GetAppPath

    ''' <summary>
    ''' A first run: no data folder and no passkari.txt. The images and music folders, which the build
    ''' puts beside the program, are made beside the tests.
    ''' </summary>
    Public Function StartFresh() As PassKari
        answering.ForEach(Sub(t) t.Stop())
        Unanswered.Clear()
        IO.Directory.CreateDirectory(AppPath & "/images")
        IO.Directory.CreateDirectory(AppPath & "/music")
        If IO.Directory.Exists(AppPath & "/data") Then IO.Directory.Delete(AppPath & "/data", True)
        IO.File.Delete(AppPath & "/passkari.txt")
        ' The backup and restore dialogs open on the desktop; where it and the last folder used are
        ' missing, Mono's dialog shows the missing desktop and refuses the name typed there.
        IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.Desktop))
        Return Start()
    End Function

    ''' <summary>
    ''' Captions of modal windows that no answer took: each is closed after a few seconds, so that a
    ''' test fails instead of hanging.
    ''' </summary>
    Public ReadOnly Unanswered As New List(Of String)
    Private ReadOnly seen As New HashSet(Of Form)
    Private watchdog As Timer

    ''' <summary>
    ''' A start with the module's shared records empty, as in a new process.
    ''' </summary>
    Public Function Start() As PassKari
        If watchdog Is Nothing Then
            watchdog = New Timer With {.Interval = 3000}
            AddHandler watchdog.Tick,
                Sub()
                    For Each f In Application.OpenForms.Cast(Of Form).Where(Function(d) d.Modal).ToList()
                        If Not seen.Add(f) Then
                            Unanswered.Add(f.Text)
                            f.Close()
                        End If
                    Next
                End Sub
            watchdog.Start()
        End If
        m_INIData = Nothing
        m_DBData = Nothing
        m_DBSaveData = Nothing
        Dim main As PassKari = PassKariTrial.My.MyProject.Forms.PassKari
        main.Show()
        Return main
    End Function

    Public Function Restart(ByVal main As PassKari) As PassKari
        main.Close()
        Return Start()
    End Function

    Public Sub AddEntry(ByVal main As PassKari, ByVal title As String, ByVal id As String, ByVal pass As String)
        main.TitleCombo.SelectedIndex = 0
        main.TitleText.Text = title
        main.IdText.Text = id
        main.PassText.Text = pass
        main.Button_Add.PerformClick()
    End Sub

    Public Sub Choose(ByVal main As PassKari, ByVal title As String)
        main.TitleCombo.SelectedIndex = main.TitleCombo.FindStringExact(title)
    End Sub

    Public Function Titles(ByVal main As PassKari) As String()
        Return main.TitleCombo.Items.Cast(Of Object).Skip(1).Select(Function(item) item.ToString()).ToArray()
    End Function

    ''' <summary>
    ''' Answers the modal windows that open next, in order, one action each; a window is answered
    ''' again once another was answered after it. The captions of the windows answered are added to
    ''' the list returned.
    ''' </summary>
    Private ReadOnly answering As New List(Of Timer)

    Public Function Answer(ByVal ParamArray answers() As Action(Of Form)) As List(Of String)
        Dim captions As New List(Of String)
        Dim pending As New Queue(Of Action(Of Form))(answers)
        Dim last As Form = Nothing, waiting As Form = Nothing, since As Date
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                Dim dialog As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
                If dialog Is Nothing OrElse dialog Is last Then Exit Sub
                ' Mono's file dialog makes thumbnails of the pictures it lists on a thread that waits on
                ' this one, and hangs when it is closed meanwhile: it is answered after half a second.
                If dialog IsNot waiting Then
                    waiting = dialog
                    since = Date.Now
                End If
                If Date.Now < since.AddMilliseconds(500) AndAlso Descendants(dialog).Any(Function(c) c.GetType().Name = "MWFFileView") Then Exit Sub
                last = dialog
                captions.Add(dialog.Text)
                Dim act As Action(Of Form) = pending.Dequeue()
                If pending.Count = 0 Then timer.Stop()
                ' Run after this tick returns, so that a window the answer opens is answered too.
                dialog.BeginInvoke(act, dialog)
            End Sub
        answering.Add(timer)
        timer.Start()
        Return captions
    End Function

    Private Function Descendants(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(Descendants(c)))
    End Function

    Public Function Press(ByVal button As String) As Action(Of Form)
        Return Sub(f) Descendants(f).OfType(Of Button).First(Function(b) b.Text = button).PerformClick()
    End Function

    ''' <summary>
    ''' Types into the window's first text box or editable combo box (a file dialog's file name), then
    ''' presses the button.
    ''' </summary>
    Public Function Fill(ByVal value As String, ByVal button As String) As Action(Of Form)
        Return Sub(f)
                   Descendants(f).First(Function(c) c.GetType() Is GetType(TextBox) OrElse (c.GetType() Is GetType(ComboBox) AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown)).Text = value
                   Press(button)(f)
               End Sub
    End Function

End Module

''' <summary>
''' A test on the main window of a first run; the window is closed after it, and the test fails
''' when a window was left unanswered.
''' </summary>
Public MustInherit Class MainWindowTest
    Implements IDisposable

    Protected main As PassKari = StartFresh()

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        main.Close()
        Assert.Empty(Unanswered)
    End Sub
End Class
