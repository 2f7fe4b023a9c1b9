Imports System.Reflection

''' <summary>
''' The new-card screen (Quiz2.QuizForm) against a fresh lesson: storing cards, multiple choice,
''' pictures and sounds, and the checks made before a card is stored.
''' </summary>
<TestFixture, Apartment(System.Threading.ApartmentState.STA)>
Public Class NewCardFormTests

    Private _data As Interop.DataOperations
    Private _form As Quiz2.QuizForm
    ''' <summary>
    ''' Results queued by Save or directly by a test. AnswerDialogs takes one per modal box, in the
    ''' order the boxes appear.
    ''' </summary>
    Private _answers As New Queue(Of DialogResult)
    ''' <summary>
    ''' Ticks every 50 ms, including while a modal box runs its own message loop and the test thread
    ''' is blocked inside PerformClick; that is the only way the boxes get closed.
    ''' </summary>
    Private WithEvents _timer As Timer
    ''' <summary>
    ''' Keeps the sound chooser as it was before any test replaces it, so TearDown can put it back
    ''' and later tests are not left with a test lambda.
    ''' </summary>
    Private _chooser As Func(Of String) = bi.PlaybackSession.SoundFileChooser

    <SetUp>
    Public Sub SetUp()
        ' The timer is enabled before the form is shown, so a box raised during Show or DoEvents
        ' is already answered.
        _timer = New Timer() With {.Interval = 50, .Enabled = True}
        _data = TestData.NewLesson()
        _form = New Quiz2.QuizForm()
        _form.SetItem(_data)
        _form.Show()
        ' Lets pending load and paint messages run before a test touches the controls.
        Application.DoEvents()
    End Sub

    <TearDown>
    Public Sub TearDown()
        bi.PlaybackSession.SoundFileChooser = _chooser
        _timer.Dispose()
        If _form IsNot Nothing Then _form.Dispose()
    End Sub

    ' Answers the message boxes the screen shows, in order; any further box gets No.
    Private Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs) Handles _timer.Tick
        ' Only the first modal form other than the screen is handled per tick, and Return stops
        ' the loop, so a second box waits for the next tick and each queued result reaches exactly
        ' one box.
        For Each f As Form In Application.OpenForms
            If f IsNot _form AndAlso f.Modal Then
                ' Setting DialogResult on a modal form closes it. With Save(No, OK), the first box
                ' gets No and the second gets OK.
                f.DialogResult = If(_answers.Count > 0, _answers.Dequeue(), DialogResult.No)
                Return
            End If
        Next
    End Sub

    Private Sub Type(ByVal box As TextBox, ByVal text As String)
        box.Text = text
        ' Focus and DoEvents let any focus-driven handlers of the form run, as after real typing,
        ' before the next step reads the screen.
        box.Focus()
        Application.DoEvents()
    End Sub

    ' Presses the right soft key (store the card), answering the boxes it raises.
    Private Sub Save(ByVal ParamArray answers() As DialogResult)
        For Each a As DialogResult In answers
            _answers.Enqueue(a)
        Next
        ' The store handler runs synchronously. The boxes it shows are closed by the timer from
        ' inside their own modal loops, so the queue must hold their answers before the click.
        _form.miSave.PerformClick()
        Application.DoEvents()
    End Sub

    Private Function Cards() As DataTable
        ' Read afresh on each call, so every assertion sees the store after the last Save. The
        ' lesson is picked by the Timeout of the current binding.
        Return _data.GetLessonCards(_data.GetCurrentBinding().Timeout)
    End Function

    Private Function FindCard(ByVal question As String) As DataRow
        For Each row As DataRow In Cards().Rows
            ' Column 1 is the question, matched exactly. The tests read column 2 as the answer,
            ' column 3 as the level and column 0 as the id. Returns Nothing when absent, so
            ' indexing the result then throws.
            If CStr(row(1)) = question Then Return row
        Next
        Return Nothing
    End Function

    <Test>
    Public Sub AddsCardAndItsReverse()
        Type(_form.txtQuestion, "dog")
        Type(_form.txtAnswer, "Hund")
        ' Answering No here leaves one card. The cat save answers Yes, and three rows follow: the
        ' third has Katze as its question and cat as its answer, so Yes also stores the reversed
        ' card.
        Save(DialogResult.No)
        Assert.AreEqual("Hund", CStr(FindCard("dog")(2)))
        Assert.AreEqual(1, CInt(FindCard("dog")(3)), "level")
        Type(_form.txtQuestion, "cat")
        Type(_form.txtAnswer, "Katze")
        Save(DialogResult.Yes)
        Assert.AreEqual(3, Cards().Rows.Count)
        Assert.AreEqual("cat", CStr(FindCard("Katze")(2)))
        Assert.AreEqual("", _form.txtQuestion.Text, "the form is cleared for the next card")
    End Sub

    <Test>
    Public Sub AddsMultipleChoiceCardFromTheTickedBoxes()
        Type(_form.txtQuestion, "2+2")
        Assert.IsNotNull(_form.cmdMC_Template.Image, "the button has a picture to show")
        InvokeClick(_form.cmdMC_Template)
        Assert.IsTrue(_form.panMC.Visible)
        Assert.IsFalse(_form.panMC.HorizontalScroll.Visible, "the answer boxes fit in their panel")
        Type(_form.txtAnswer1, "3")
        Type(_form.txtAnswer2, "4")
        _form.chkAnswer2.Checked = True
        Save()
        Dim answer As String = CStr(FindCard("2+2")(2))
        ' The stored answer holds one CRLF-separated line per choice, with empty lines dropped.
        ' Swapping 3 for 4 in the first line must not give the second, so the ticked choice's line
        ' carries a different mark.
        Dim lines() As String = answer.Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
        Assert.AreEqual(2, lines.Length)
        StringAssert.Contains("3", lines(0))
        StringAssert.Contains("4", lines(1))
        Assert.AreNotEqual(lines(0).Replace("3", "4"), lines(1), "the ticked answer is marked otherwise")
    End Sub

    Private Shared Function TempFile(ByVal name As String) As String
        ' Writes an 8x8 PNG into the temp folder, overwriting any earlier file of that name. The
        ' .wav name gets PNG data too.
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), name)
        Using bmp As New Bitmap(8, 8)
            bmp.Save(path, Imaging.ImageFormat.Png)
        End Using
        Return path
    End Function

    ' Stands for the file dialog: a window of its own, which under mono leaves the focus off the text
    ' box when it closes.
    Private Shared Function ChooseInDialog(ByVal path As String) As String
        Using dialog As New Form()
            ' ShowDialog blocks until the timer's AnswerDialogs sets a result on it, because it is
            ' a modal form other than the screen.
            dialog.ShowDialog()
        End Using
        Return path
    End Function

    <Test>
    Public Sub AttachesAndRemovesPictureAndSound()
        Dim picture As String = TempFile("newcard.png")
        Dim sound As String = TempFile("newcard.wav")
        Type(_form.txtAnswer, "Haus")
        Type(_form.txtQuestion, "house")
        bi.PlaybackSession.SoundFileChooser = Function() sound
        InvokeClick(_form.cmdInsertSound)
        _form.InsertPicture(Function() ChooseInDialog(picture))
        Assert.IsNotNull(_form.picInputQ.Image)
        Assert.IsTrue(_form.cmdPlaySound.Visible)
        _answers.Enqueue(DialogResult.Yes)
        ' Focus is put back on the question box before each button, because the dialog window may
        ' have left it elsewhere. Each removal raises one box, answered Yes.
        _form.txtQuestion.Focus()
        InvokeClick(_form.cmdRemovePicture)
        _answers.Enqueue(DialogResult.Yes)
        _form.txtQuestion.Focus()
        InvokeClick(_form.cmdRemoveSound)
        Assert.IsNull(_form.picInputQ.Image)
        Assert.IsFalse(_form.cmdPlaySound.Visible)
        _form.txtQuestion.Focus()
        ' A second round attaches both again, so that the stored card carries a picture and a
        ' sound.
        InvokeClick(_form.cmdInsertSound)
        _form.InsertPicture(Function() ChooseInDialog(picture))
        Save(DialogResult.No)
        ' Column 0 is the card id. Server and Domain are the media names whose files must exist on
        ' disk after the save.
        Dim card As Domain.Card = _data.LoadCard(CInt(FindCard("house")(0)))
        Assert.IsTrue(IO.File.Exists(_data.GetMediaPath(card.Server)), "question picture")
        Assert.IsTrue(IO.File.Exists(_data.GetMediaPath(card.Domain)), "question sound")
        Assert.IsNull(_form.picInputQ.Image, "the form is cleared for the next card")
    End Sub

    <Test>
    Public Sub TrialLimitStaysInForce()
        ' BufferSize is shared static state, so it is restored in Finally and a failed assertion
        ' cannot leave the limit at 0 for later tests.
        Dim limit As Integer = Licensing.ProductConfig.BufferSize
        Try
            Licensing.ProductConfig.BufferSize = 0
            Type(_form.txtQuestion, "dog")
            Type(_form.txtAnswer, "Hund")
            ' With the limit at 0, the two boxes get No and then OK, and no card may be stored.
            Save(DialogResult.No, DialogResult.OK)
            Assert.AreEqual(0, Cards().Rows.Count)
        Finally
            Licensing.ProductConfig.BufferSize = limit
        End Try
    End Sub

    <Test>
    Public Sub RefusesEmptyQuestionOrAnswerAndAsksForDuplicates()
        Type(_form.txtAnswer, "Hund")
        Save(DialogResult.OK)
        Assert.AreEqual(0, Cards().Rows.Count, "no question")
        Type(_form.txtQuestion, "dog")
        _form.txtAnswer.Text = ""
        Save(DialogResult.OK)
        Assert.AreEqual(0, Cards().Rows.Count, "no answer")
        Type(_form.txtAnswer, "Hund")
        Save(DialogResult.No)
        ' Differs from the stored dog/Hund only in case and a trailing space. Both boxes are
        ' answered No and the count stays at 1, so this counts as a duplicate and the form is
        ' still cleared.
        Type(_form.txtQuestion, "Dog ")
        Type(_form.txtAnswer, "hund")
        Save(DialogResult.No, DialogResult.No)
        Assert.AreEqual(1, Cards().Rows.Count, "a card already in the lesson is stored only on Yes")
        Assert.AreEqual("", _form.txtAnswer.Text)
    End Sub

    Private Shared Sub InvokeClick(ByVal control As Control)
        ' Reflection calls the protected Control.OnClick, raising Click on any control type.
        ' DoEvents then runs whatever the handler posted.
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(control, New Object() {EventArgs.Empty})
        Application.DoEvents()
    End Sub

End Class
