Imports System.Reflection

''' <summary>
''' The learn screen (Flashcards2.FlashcardForm) on the due cards of a fresh lesson: learning,
''' multiple choice, typed answer, slide show, picture and sound, and the card editor.
''' </summary>
<TestFixture, Apartment(System.Threading.ApartmentState.STA)>
Public Class FlashcardFormTests

    Private _data As Interop.DataOperations
    Private _form As Flashcards2.FlashcardForm
    ''' <summary>
    ''' Declared WithEvents so that CloseDialogs handles Tick. The timer runs on the UI thread and
    ''' also ticks inside modal loops.
    ''' </summary>
    Private WithEvents _timer As Timer

    <SetUp>
    Public Sub SetUp()
        _data = TestData.NewLesson()
        _timer = New Timer() With {.Interval = 50, .Enabled = True}
    End Sub

    <TearDown>
    Public Sub TearDown()
        If _timer IsNot Nothing Then _timer.Dispose()
        If _form IsNot Nothing Then _form.Dispose()
    End Sub

    ' Closes any modal window the form opens (message boxes, the card editor).
    Private Sub CloseDialogs(ByVal sender As Object, ByVal e As EventArgs) Handles _timer.Tick
        For Each f As Form In Application.OpenForms
            If f IsNot _form AndAlso f.Modal Then
                ' Cancel closes each modal window, one per tick, so a message box or the card
                ' editor that the learn screen opens ends without a choice.
                f.DialogResult = DialogResult.Cancel
                Return
            End If
        Next
    End Sub

    Private Function AddCard(ByVal question As String, ByVal answer As String, ByVal level As Integer) As Integer
        Dim card As New Domain.Card()
        card.Title = question
        card.Label = answer
        card.Retries = level
        ' Setting TodayDate to today makes the card due at once, so the form shows it when it
        ' opens.
        card.TodayDate = Today
        card.Compressed = False
        _data.AddCard(card)
        For Each row As DataRow In _data.GetLessonCardTable().Rows
            ' The id is found by scanning the lesson's card table by question text, with column 0
            ' as id. The first matching row wins, and -1 means no row matched.
            If CStr(row(1)) = question Then Return CInt(row(0))
        Next
        Return -1
    End Function

    Private Sub Open()
        _form = New Flashcards2.FlashcardForm()
        ' The store is set before Show, so the form loads the lesson's due cards as it opens.
        _form.SetStore(_data)
        _form.Show()
        Application.DoEvents()
    End Sub

    ' A soft key press; the short delay that guards against double presses is skipped.
    Private Sub Press(ByVal item As MenuItem)
        _form.timButtonDelay.Enabled = False
        item.PerformClick()
        Application.DoEvents()
    End Sub

    Private Shared Sub Click(ByVal control As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(control, New Object() {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    Private Sub Tick(ByVal handler As String)
        ' Runs a private handler by name, with Nothing as sender, so a timer's work happens at
        ' once without waiting for its interval. A misspelt name makes GetMethod return Nothing,
        ' and Invoke then fails.
        GetType(Flashcards2.FlashcardForm).GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(_form, New Object() {Nothing, EventArgs.Empty})
        Application.DoEvents()
    End Sub

    Private Shared Function Marked(ByVal text As String, ByVal isRight As Boolean) As String
        If isRight Then
            ' Wraps the text in one pair of markers for a right choice and a different pair for a
            ' wrong choice. The learn screen reads these markers to build its multiple-choice
            ' rows.
            Return TextHelpers.DecodeBase64Unicode("ewAjAA==") & text & TextHelpers.DecodeBase64Unicode("IwB9AA==")
        End If
        Return TextHelpers.DecodeBase64Unicode("ewA+AA==") & text & TextHelpers.DecodeBase64Unicode("PAB9AA==")
    End Function

    <Test>
    Public Sub LearnShowsRevealsMarksAndFinishes()
        Dim ids As New Dictionary(Of String, Integer)
        ids("perro") = AddCard("perro", "dog", 2)
        ids("gato") = AddCard("gato", "cat", 2)
        Open()

        ' The order of the cards is not fixed, so each round reads the shown question and checks
        ' it against the cards not yet seen.
        For Each round As Integer In {1, 2}
            Dim question As String = _form.txtQuestion.Text
            Assert.That(ids.Keys, Has.Member(question))
            Assert.That(_form.txtAnswer.Text, [Is].Empty)
            ' The first press reveals the answer, and the second marks the card as known.
            Press(_form.miRight)
            Assert.That(_form.txtAnswer.Text, [Is].EqualTo(If(question = "perro", "dog", "cat")))
            Press(_form.miRight)
            Dim stored As Domain.Card = _data.LoadCard(ids(question))
            ' Known moves the card from level 2 to 3 and puts its next date after today. The card
            ' is then dropped so that each card is checked once.
            Assert.That(stored.Retries, [Is].EqualTo(3), "known: one level up")
            Assert.That(stored.TodayDate.Date, [Is].GreaterThan(Today))
            ids.Remove(question)
        Next
        Assert.That(_form.panFinish.Visible, [Is].True)
    End Sub

    <Test>
    Public Sub NotKnownSendsTheCardBackToLevelOne()
        Dim id As Integer = AddCard("perro", "dog", 4)
        Open()
        ' Right reveals the answer, then Left marks the card as not known, and level 4 drops to 1.
        Press(_form.miRight)
        Press(_form.miLeft)
        Assert.That(_data.LoadCard(id).Retries, [Is].EqualTo(1))
    End Sub

    <Test>
    Public Sub LessonWithoutDueCardsShowsTheFinishPanel()
        Open()
        Assert.That(_form.panFinish.Visible, [Is].True)
        Assert.That(_form.txtQuestion.Text, [Is].Empty)
    End Sub

    <Test>
    Public Sub MultipleChoiceGradesTheTickedBoxesAndLocksThem()
        ' The choices are joined by CRLF in the answer text, and blue is the only right one.
        Dim id As Integer = AddCard("color of the sky", Marked("blue", True) & vbCrLf & Marked("green", False) & vbCrLf & Marked("red", False), 2)
        Open()
        Assert.That(_form.MultipleChoicePanel.Visible, [Is].True)
        Dim rows() As TextBox = {_form.txtAnswer1, _form.txtAnswer2, _form.txtAnswer3}
        Dim checks() As CheckBox = {_form.chkAnswer1, _form.chkAnswer2, _form.chkAnswer3}
        Assert.That(rows.Select(Function(r) r.Text), [Is].EquivalentTo({"blue", "green", "red"}))
        ' The rows' order on screen is not fixed, so the box for blue is found by its text before
        ' it is ticked.
        checks(Array.FindIndex(rows, Function(r) r.Text = "blue")).Checked = True

        Press(_form.miRight)
        Assert.That(checks.All(Function(c) Not c.Enabled), [Is].True, "graded boxes are locked")
        ' Only the right choice is ticked, so the card is known and goes from level 2 to 3.
        Assert.That(_data.LoadCard(id).Retries, [Is].EqualTo(3))
    End Sub

    <Test>
    Public Sub MultipleChoiceWithAWrongTickIsNotKnown()
        Dim id As Integer = AddCard("color of the sky", Marked("blue", True) & vbCrLf & Marked("green", False), 3)
        Open()
        Dim rows() As TextBox = {_form.txtAnswer1, _form.txtAnswer2}
        Dim checks() As CheckBox = {_form.chkAnswer1, _form.chkAnswer2}
        checks(Array.FindIndex(rows, Function(r) r.Text = "green")).Checked = True
        Press(_form.miRight)
        ' The wrong choice is ticked, so the card is not known and drops from level 3 to 1.
        Assert.That(_data.LoadCard(id).Retries, [Is].EqualTo(1))
    End Sub

    <Test>
    Public Sub TypedAnswerIsComparedWithTheAnswer()
        AddCard("perro", "dog", 2)
        ' With this setting on, the learn screen shows the typed-answer box.
        _data.SetShowWarnings(True)
        Open()
        Assert.That(_form.txtInput.Visible, [Is].True)
        ' Surrounding spaces and a capital letter still match "dog". A match turns the box light
        ' green (128, 255, 128).
        _form.txtInput.Text = " Dog "
        Press(_form.miRight)
        Assert.That(_form.txtInput.BackColor, [Is].EqualTo(Color.FromArgb(128, 255, 128)))
    End Sub

    <Test>
    Public Sub WrongTypedAnswerIsMarked()
        AddCard("perro", "dog", 2)
        AddCard("gato", "cat", 2)
        _data.SetShowWarnings(True)
        Open()
        _form.txtInput.Text = "pez"
        Press(_form.miRight)
        ' A wrong typed answer turns the box light red (255, 160, 160).
        Assert.That(_form.txtInput.BackColor, [Is].EqualTo(Color.FromArgb(255, 160, 160)))
        ' Left moves on to the next card, whose box is still white.
        Press(_form.miLeft)
        Assert.That(_form.txtInput.BackColor, [Is].EqualTo(Color.White), "the next card's box is not marked yet")
    End Sub

    <Test>
    Public Sub SlideShowAdvancesFasterSlowerPause()
        AddCard("perro", "dog", 2)
        AddCard("gato", "cat", 2)
        ' SetIsDirty turns the slide show on in this test, and SetTimeoutMs gives it a 5000 ms
        ' interval.
        _data.SetIsDirty(True)
        _data.SetTimeoutMs(5000)
        Open()
        Assert.That(_form.timSlideShow.Enabled, [Is].True)
        Assert.That(_form.timSlideShow.Interval, [Is].EqualTo(5000))

        ' Three slide-show ticks are run at once. Whichever card is then shown, the answer box
        ' holds that card's own answer.
        Tick("HandleTimerTick2")
        Tick("HandleTimerTick2")
        Tick("HandleTimerTick2")
        Assert.That(_form.txtAnswer.Text, [Is].EqualTo(If(_form.txtQuestion.Text = "perro", "dog", "cat")), "the answer follows the question")

        ' The first item slows the show by 1000 ms, from 5000 to 6000, and writes the new value to
        ' the store. The second item takes it back to 5000, and the third pauses the show, then
        ' resumes it on the next press.
        _form.miRight.MenuItems(0).PerformClick()
        Assert.That(_form.timSlideShow.Interval, [Is].EqualTo(6000))
        Assert.That(_data.GetTimeoutMs(), [Is].EqualTo(6000))
        _form.miRight.MenuItems(1).PerformClick()
        Assert.That(_form.timSlideShow.Interval, [Is].EqualTo(5000))
        _form.miRight.MenuItems(2).PerformClick()
        Assert.That(_form.timSlideShow.Enabled, [Is].False)
        _form.miRight.MenuItems(2).PerformClick()
        Assert.That(_form.timSlideShow.Enabled, [Is].True)
    End Sub

    <Test>
    Public Sub PictureAndSoundOfTheCardAreShownAndPlayed()
        Dim picture As String = Guid.NewGuid().ToString("N") & ".png"
        Dim sound As String = Guid.NewGuid().ToString("N") & ".wav"
        Dim card As New Domain.Card()
        card.Title = "perro"
        card.Label = "dog"
        card.Retries = 2
        card.TodayDate = Today
        card.Server = picture
        card.Domain = sound
        card.Compressed = False
        _data.AddCard(card)
        ' The media folder is created before the files are written, since a fresh lesson may not
        ' have it yet.
        Directory.CreateDirectory(Path.GetDirectoryName(_data.GetMediaPath(picture)))
        Using bmp As New Bitmap(40, 30)
            bmp.Save(_data.GetMediaPath(picture), Imaging.ImageFormat.Png)
        End Using
        ' New Byte(43) gives 44 zero bytes, which is enough for a sound file that only has to
        ' exist.
        File.WriteAllBytes(_data.GetMediaPath(sound), New Byte(43) {})
        _data.SetDeferred(True)

        ' Opened as the program opens it: the card is set up before the modal window shows, and
        ' the window is looked at once the picture delay has run.
        _form = New Flashcards2.FlashcardForm()
        _form.SetStore(_data)
        Dim failure As Exception = Nothing
        ' The checks run from a timer because ShowPickerForm shows the form modally and does not
        ' return until it closes. The 2000 ms interval leaves time for the picture delay to pass.
        Dim look As New Timer() With {.Interval = 2000, .Enabled = True}
        AddHandler look.Tick, Sub()
                                  look.Dispose()
                                  Try
                                      LookAtPictureAndSound(_data.GetMediaPath(sound))
                                  Catch ex As Exception
                                      failure = ex
                                  End Try
                                  ' Closing the window ends ShowPickerForm whether or not the
                                  ' checks passed.
                                  _form.DialogResult = DialogResult.Cancel
                              End Sub
        Client.Views.ViewHost.ShowPickerForm(_form)
        If failure IsNot Nothing Then Throw failure
    End Sub

    Private Sub LookAtPictureAndSound(ByVal sound As String)
        For Each c As Control In _form.Controls
            ' Each visible control must lie inside the client area, and the counter label's
            ' preferred width must fit its width, so nothing is cut off.
            If c.Visible Then Assert.That(_form.ClientRectangle.Contains(c.Bounds), [Is].True, "inside the window: " & c.Name & " " & c.Text)
        Next
        Assert.That(_form.lblNumOfCardsToDo.PreferredSize.Width, [Is].LessThanOrEqualTo(_form.lblNumOfCardsToDo.Width), _form.lblNumOfCardsToDo.Text)
        Assert.That(_form.picInput.Visible, [Is].True, "picture shown at once")
        ' The player is a private field, read by reflection. Its URL shows which file was last
        ' started.
        Dim player As WMPLib.WindowsMediaPlayer = CType(GetType(Flashcards2.FlashcardForm).GetField("_mediaPlayer", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(_form), WMPLib.WindowsMediaPlayer)
        Assert.That(player.URL, [Is].EqualTo(sound), "sound played at once")

        Click(_form.picInput)
        ' The picture may take a moment to close, so messages are pumped for up to two seconds
        ' until it hides.
        Dim until As Date = Now.AddSeconds(2)
        Do While _form.picInput.Visible AndAlso Now < until
            Application.DoEvents()
        Loop
        Assert.That(_form.picInput.Visible, [Is].False, "picture closed")
        For Each button As Control In {_form.cmdShowPicture, _form.cmdPlaySound}
            Assert.That(button.Visible AndAlso button.Enabled, [Is].True)
            Assert.That(DirectCast(button, Controls.ImageButton).Image, [Is].Not.Null, "a picture to show")
            ' Hit testing at the button's centre must find the button itself, so no other control
            ' covers it.
            Assert.That(_form.GetChildAtPoint(Point.Add(button.Location, New Size(button.Width \ 2, button.Height \ 2))), [Is].SameAs(button))
        Next
        Click(_form.cmdShowPicture)
        Assert.That(_form.picInput.Visible, [Is].True)
        Assert.That(_form.picInput.Image.Width, [Is].EqualTo(40))

        ' URL is cleared first, so the next check shows that the sound button started the file
        ' again.
        player.URL = ""
        Click(_form.cmdPlaySound)
        Assert.That(player.URL, [Is].EqualTo(sound))

        ' The answer box leaves the picture button uncovered once the answer is shown.
        Press(_form.miRight)
        Dim picture As Control = _form.cmdShowPicture
        Assert.That(_form.GetChildAtPoint(Point.Add(picture.Location, New Size(picture.Width \ 2, picture.Height \ 2))), [Is].SameAs(picture))
    End Sub

    <Test>
    Public Sub CardWithoutMediaHidesPictureAndSoundButtons()
        AddCard("perro", "dog", 2)
        Open()
        Assert.That(_form.cmdShowPicture.Visible, [Is].False)
        Assert.That(_form.cmdPlaySound.Visible, [Is].False)
    End Sub

    <Test>
    Public Sub PictureButtonDrawsItsWholeAreaAfterAResize()
        ' The blue host makes any area the button fails to paint show up in the pixel check.
        Using host As New Form With {.BackColor = Color.Blue}
            Dim button As New Controls.ImageButton()
            host.Controls.Add(button)
            host.Show()
            Using shot As New Bitmap(40, 40)
                button.DrawToBitmap(shot, button.ClientRectangle)
                button.Size = New Size(40, 40)
                ' The button is drawn at its first size, resized to 40 by 40 and drawn again. The
                ' pixel at (35, 35), within the area the resize adds, must come out as the host's
                ' blue.
                button.DrawToBitmap(shot, button.ClientRectangle)
                Assert.That(shot.GetPixel(35, 35).ToArgb(), [Is].EqualTo(Color.Blue.ToArgb()))
            End Using
        End Using
    End Sub

    <Test>
    Public Sub MissingSoundFileIsNotPlayed()
        Dim session As New bi.PlaybackSession()
        ' A path built from a fresh GUID does not exist, so Prepare finds no file.
        session.Prepare(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".wav"))
        ' No player is chosen, shown by kind 0, and the error is kept as a FileNotFoundException
        ' in LastError.
        Assert.That(session.PlayerKind, [Is].EqualTo(0))
        Assert.That(session.LastError, [Is].InstanceOf(Of FileNotFoundException)())
    End Sub

    <Test>
    Public Sub EditButtonOpensTheEditorOnTheCurrentCard()
        Dim id As Integer = AddCard("perro", "dog", 2)
        Open()
        ' The selection is cleared first, so the id read after the click can only have been set by
        ' the edit button.
        _data.SetSelectedIndex(-1)
        Click(_form.cmdEditCard)
        Assert.That(_data.GetEditCardId(), [Is].EqualTo(id))
    End Sub

End Class
