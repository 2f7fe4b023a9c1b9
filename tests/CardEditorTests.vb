Imports System.Reflection

''' <summary>
''' The card editor (Quiz.MainForm) on a card of a fresh lesson: texts and level, multiple choice,
''' picture and sound, and the checks made before a card is saved.
''' </summary>
<TestFixture, Apartment(System.Threading.ApartmentState.STA)>
Public Class CardEditorTests

    Private _data As Interop.DataOperations
    Private _form As Quiz.MainForm
    ''' <summary>
    ''' Results queued here are handed out one per modal box by AnswerDialogs, in the order they
    ''' were queued.
    ''' </summary>
    Private _answers As New Queue(Of DialogResult)
    Private WithEvents _timer As Timer

    <SetUp>
    Public Sub SetUp()
        _data = TestData.NewLesson()
        ' The timer is enabled from the start, so message boxes raised while the editor opens or
        ' saves are answered, checked every 50 ms.
        _timer = New Timer() With {.Interval = 50, .Enabled = True}
    End Sub

    <TearDown>
    Public Sub TearDown()
        _timer.Dispose()
        If _form IsNot Nothing Then _form.Dispose()
    End Sub

    ' Answers the message boxes the editor shows, in order; any further box gets No.
    Private Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs) Handles _timer.Tick
        ' Only the first modal form other than the editor is answered on each tick. Setting its
        ' DialogResult closes it. With the queue empty, the box gets No.
        For Each f As Form In Application.OpenForms
            If f IsNot _form AndAlso f.Modal Then
                f.DialogResult = If(_answers.Count > 0, _answers.Dequeue(), DialogResult.No)
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' The card is stored at level 3 as a card that is not reversed, with the licence value in
    ''' Version. Its id is found by scanning the lesson card table for the first row whose column 1
    ''' equals the question, and that row's column 0 is returned. If no row matches, the result is
    ''' -1.
    ''' </summary>
    Private Function AddCard(ByVal question As String, ByVal answer As String, Optional ByVal licence As String = "") As Integer
        Dim card As New Domain.Card()
        card.Title = question
        card.Label = answer
        card.Retries = 3
        card.Compressed = False
        card.Version = licence
        _data.AddCard(card)
        For Each row As DataRow In _data.GetLessonCardTable().Rows
            If CStr(row(1)) = question Then Return CInt(row(0))
        Next
        Return -1
    End Function

    ' Opens the editor on a card, answering the boxes its start raises.
    Private Sub Open(ByVal id As Integer, ByVal ParamArray answers() As DialogResult)
        ' Answers are queued before the form exists, so boxes raised during Show are answered too.
        For Each a As DialogResult In answers
            _answers.Enqueue(a)
        Next
        ' The card is selected in the data store before the editor is created and given that
        ' store.
        _data.SetSelectedIndex(id)
        _form = New Quiz.MainForm()
        _form.ApplySettings(_data)
        _form.Show()
        Application.DoEvents()
    End Sub

    Private Sub Type(ByVal box As TextBox, ByVal text As String)
        box.Text = text
        box.Focus()
        ' DoEvents lets the handlers that run on text change and focus finish before the test
        ' continues.
        Application.DoEvents()
    End Sub

    ' Presses the right soft key (save), answering the boxes it raises.
    Private Sub Save(ByVal ParamArray answers() As DialogResult)
        For Each a As DialogResult In answers
            _answers.Enqueue(a)
        Next
        _form.miSave.PerformClick()
        Application.DoEvents()
    End Sub

    Private Shared Sub InvokeClick(ByVal control As Control)
        ' Control.OnClick is protected, so it is reached through reflection to raise Click on
        ' controls such as image buttons.
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(control, New Object() {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    Private Shared Function TempFile(ByVal name As String) As String
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), name)
        ' A .png name gets a real 8x8 PNG file. Any other name gets a three-byte file. Calling it
        ' again with the same name overwrites the earlier file.
        If name.EndsWith(".png") Then
            Using bmp As New Bitmap(8, 8)
                bmp.Save(path, Imaging.ImageFormat.Png)
            End Using
        Else
            File.WriteAllBytes(path, New Byte() {1, 2, 3})
        End If
        Return path
    End Function

    <Test>
    Public Sub ChangesTextsAndKeepsOrResetsTheLevel()
        Dim id As Integer = AddCard("dog", "Hund")
        Open(id)
        Assert.AreEqual("dog", _form.txtQuestion.Text)
        ' Each caption label must be at least as wide and as tall as its text measured in its own
        ' font.
        For Each caption As Label In New Label() {_form.lblNumOfCards, _form.lblAnswer, _form.lblLevel}
            Dim size As Size = TextRenderer.MeasureText(caption.Text, caption.Font)
            Assert.IsTrue(caption.Width >= size.Width AndAlso caption.Height >= size.Height, caption.Name & " has room for its text")
        Next
        Type(_form.txtQuestion, "the dog")
        Type(_form.txtAnswer, "der Hund")
        ' Yes to the question asked on saving keeps the level at 3. No, on the second save, puts
        ' it back to 1.
        Save(DialogResult.Yes)
        Assert.AreEqual(Logging.LogLevel.Active, _form.GetDataStore())
        Assert.AreEqual("der Hund", _data.LoadCard(id).Label)
        Assert.AreEqual(3, _data.LoadCard(id).Retries, "level kept")

        Open(id)
        Type(_form.txtAnswer, "Hund")
        Save(DialogResult.No)
        Assert.AreEqual(1, _data.LoadCard(id).Retries, "level back to 1")

        Open(id)
        ' The card is removed from the data store while the editor is still open. The second
        ' answer, OK, closes the box raised when the save finds the card gone.
        _data.RemoveCards(New Long() {id})
        Type(_form.txtAnswer, "die Hunde")
        Save(DialogResult.No, DialogResult.OK)
        Assert.AreNotEqual(Logging.LogLevel.Active, _form.GetDataStore(), "a card gone from the lesson is not reported saved")
    End Sub

    <Test>
    Public Sub EditsMultipleChoiceAnswers()
        Dim id As Integer = AddCard("2+2", "4")
        Open(id)
        ' The template button is clicked through reflection, which brings up the choice panel.
        InvokeClick(_form.cmdMC_Template)
        Assert.IsTrue(_form.panMC.Visible)
        Assert.IsFalse(_form.panMC.HorizontalScroll.Visible, "the answer boxes fit in their panel")
        Type(_form.txtAnswer1, "3")
        Type(_form.txtAnswer2, "4")
        _form.chkAnswer2.Checked = True
        Save(DialogResult.Yes)

        Open(id)
        Assert.IsTrue(_form.panMC.Visible, "a multiple-choice card opens with its choices")
        Assert.AreEqual("3", _form.txtAnswer1.Text)
        Assert.AreEqual("4", _form.txtAnswer2.Text)
        Assert.IsFalse(_form.chkAnswer1.Checked)
        Assert.IsTrue(_form.chkAnswer2.Checked)
    End Sub

    <Test>
    Public Sub ReplacesAndRemovesPictureAndSound()
        Dim id As Integer = AddCard("house", "Haus")
        Open(id)
        For Each button As Control In New Control() {_form.cmdInsertSound, _form.cmdRemoveSound, _form.cmdInsertPicture, _form.cmdShowPicture, _form.cmdRemovePicture}
            Assert.IsTrue(_form.ClientRectangle.Contains(button.Bounds) AndAlso Not button.Bounds.IntersectsWith(_form.txtAnswer.Bounds), button.Name & " lies in the form, clear of the answer box")
            Assert.IsNotNull(DirectCast(button, Controls.ImageButton).Image, button.Name & " has a picture to show")
        Next
        Assert.LessOrEqual(_form.txtAnswer.Right, _form.ClientSize.Width, "the answer box's scroll bar lies in the form")
        _form.txtQuestion.Focus()
        _form.InsertPicture(TempFile("editor.png"))
        ' The sound chooser is swapped for a function returning the temp file, so no dialog is
        ' shown. The Finally block restores it for later tests.
        Dim chooser As Func(Of String) = bi.PlaybackSession.SoundFileChooser
        Dim chosen As String = TempFile("editor.wav")
        bi.PlaybackSession.SoundFileChooser = Function() chosen
        _form.txtAnswer.Focus()
        Try
            InvokeClick(_form.cmdInsertSound)
        Finally
            bi.PlaybackSession.SoundFileChooser = chooser
        End Try
        Save(DialogResult.Yes)
        Dim card As Domain.Card = _data.LoadCard(id)
        Dim picture As String = _data.GetMediaPath(card.Server)
        Dim sound As String = _data.GetMediaPath(card.Path)
        Assert.IsTrue(File.Exists(picture))
        Assert.IsTrue(File.Exists(sound))

        Open(id)
        Assert.IsNotNull(_form.picInputQ.Image)
        _form.txtQuestion.Focus()
        ' The picture button shows its file dialog first; the picture goes to the side focused before it.
        Using dialog As New OpenFileDialog()
            dialog.ShowDialog()
        End Using
        _form.InsertPicture(TempFile("editor2.png"))
        ' This Yes answers the confirmation box expected from removing the sound.
        _answers.Enqueue(DialogResult.Yes)
        _form.txtAnswer.Focus()
        InvokeClick(_form.cmdRemoveSound)
        Save(DialogResult.Yes)
        card = _data.LoadCard(id)
        Assert.AreEqual("", card.Path)
        Assert.IsFalse(File.Exists(sound), "the removed sound file is deleted")
        Assert.IsFalse(File.Exists(picture), "the replaced picture file is deleted")
        Assert.IsTrue(File.Exists(_data.GetMediaPath(card.Server)))
    End Sub

    <Test>
    Public Sub RefusesEmptySideAndDuplicateAndWarnsOnPublisherCard()
        AddCard("cat", "Katze")
        Dim id As Integer = AddCard("dog", "Hund")
        Open(id)
        _form.txtQuestion.Text = ""
        ' OK closes the error box. The stored question stays "dog", which shows the save was
        ' refused.
        Save(DialogResult.OK)
        Assert.AreEqual("dog", _data.LoadCard(id).Title, "no question: not saved")
        Type(_form.txtQuestion, "cat")
        Type(_form.txtAnswer, "Katze")
        Save(DialogResult.OK)
        Assert.AreEqual("dog", _data.LoadCard(id).Title, "already in the lesson: not saved")
        _form.Dispose()

        ' The single OK queued here must be used up while the editor opens, which the empty queue
        ' then confirms.
        Open(AddCard("tree", "Baum", "PUB-1"), DialogResult.OK)
        Assert.AreEqual(0, _answers.Count, "a publisher's card: its message is shown on opening")
    End Sub

End Class
