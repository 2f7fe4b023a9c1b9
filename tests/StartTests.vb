
''' <summary>
''' The navigation loop of the start (ImportForm.RunImport) with its screens, driven by a timer
''' that acts on the topmost modal screen as a user would. Any other modal window (a message) is noted
''' and closed.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class StartTests

    Private WithEvents _timer As Timer
    ''' <summary>
    ''' The script of expected screens: each entry pairs a form type with the action to run on it,
    ''' and entries are consumed strictly in order by the tick handler.
    ''' </summary>
    Private _steps As Queue(Of KeyValuePair(Of Type, Action(Of Form)))
    ''' <summary>
    ''' Names of forms matched by the script, in the order they were handled; compared with the
    ''' expected sequence after the loop.
    ''' </summary>
    Private _seen As List(Of String)
    ''' <summary>
    ''' Names of modal forms that did not match the head of the script and were closed.
    ''' </summary>
    Private _others As List(Of String)
    Private _database As Persistence.Database
    ''' <summary>
    ''' The test user's name, unique per run. It also names the subject AddLesson creates and is the
    ''' prefix used in cleanup.
    ''' </summary>
    Private _user As String

    <SetUp>
    Public Sub SetUp()
        _database = New Persistence.Database()
        ' Drops the first eight digits of the tick count, keeping the fast-changing tail. For
        ' example, "638400000012345678" gives "Start0012345678".
        _user = "Start" & DateTime.Now.Ticks.ToString().Substring(8)
        Dim parameters As New Dictionary(Of String, Object)
        parameters.Add("@name", _user)
        ' The user row must exist before the start screen or AddLesson looks the user up by name.
        _database.ExecuteNonQuery("INSERT INTO tabUser ([User]) VALUES (@name)", parameters)
        _steps = New Queue(Of KeyValuePair(Of Type, Action(Of Form)))
        _seen = New List(Of String)
        _others = New List(Of String)
        ' Not started here: each test starts it itself, and RunLoop stops it once the loop
        ' returns.
        _timer = New Timer() With {.Interval = 50}
    End Sub

    <TearDown>
    Public Sub TearDown()
        ' Running during cleanup, so any modal box raised while deleting is closed rather than
        ' blocking TearDown.
        _timer.Start()
        Dim data As New Interop.DataOperations()
        data.SetCurrentItem(data.GetRecords()(_user))
        ' The subject carries the user's name and exists only if AddLesson ran, hence the
        ' ContainsKey check.
        If data.GetTables().ContainsKey(_user) Then data.DeleteSubject(data.GetTables()(_user).Depth)
        Dim parameters As New Dictionary(Of String, Object)
        parameters.Add("@name", _user)
        ' The LIKE prefix also removes users derived from this name, such as the one with "b"
        ' appended that a test adds.
        parameters.Add("@prefix", _user & "%")
        _database.ExecuteNonQuery("DELETE FROM tabUser WHERE [User] = @name OR [User] LIKE @prefix", parameters)
        _timer.Dispose()
    End Sub

    Private Sub Expect(Of T As Form)(ByVal act As Action(Of T))
        ' Wraps the typed action in an Action(Of Form) with a DirectCast, so one queue can hold
        ' steps for different form types. The key is compared with Is, so only the exact type
        ' matches, not a subclass.
        _steps.Enqueue(New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(f) act(DirectCast(f, T))))
    End Sub

    Private Sub _timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _timer.Tick
        ' Reversing OpenForms visits the newest form first, the topmost modal one. ToArray takes a
        ' snapshot because Close changes the collection during the loop.
        For Each f As Form In Application.OpenForms.Cast(Of Form)().Reverse().ToArray()
            If Not f.Modal OrElse Not f.Visible Then Continue For
            ' Only the head of the script is matched. A form of an expected type that arrives out
            ' of order counts as other and is closed.
            If _steps.Count > 0 AndAlso _steps.Peek().Key Is f.GetType() Then
                _seen.Add(f.GetType().Name)
                _steps.Dequeue().Value.Invoke(f)
            Else
                ' A message or a screen the script did not expect: noted and closed.
                _others.Add(f.GetType().Name)
                f.Close()
            End If
            ' One form per tick, so a screen opened by an action is handled on a later tick, once
            ' its modal loop is running.
            Exit For
        Next
    End Sub

    ''' <summary>
    ''' A subject with one lesson of two new cards for the test user, made through the data store.
    ''' </summary>
    Private Function AddLesson() As Interop.DataOperations
        Dim data As New Interop.DataOperations()
        data.SetCurrentItem(data.GetRecords()(_user))
        Dim subject As New Queries.Subject()
        subject.Caption = _user
        ' Creates the subject with the user's name as caption, then fetches it back by that name
        ' from GetTables to make it the current group.
        data.CheckTableAccess(subject)
        data.SetCurrentGroup(data.GetTables()(_user))
        Dim lesson As New App.Settings.AppOptions()
        lesson.SetLabel("L1")
        ' Ties the lesson to the subject through the subject's Depth. The lesson is then fetched
        ' by its label to become the current binding.
        lesson.Port = data.GetCurrentGroup().Depth
        data.ValidateColumn(lesson)
        data.SetCurrentBinding(data.GetEntryIndex()("L1"))
        For Each question As String In {"q1", "q2"}
            Dim card As New Domain.Card()
            card.Title = question
            card.Label = "a"
            card.Retries = 1
            ' Two cards with Retries 1. The selection test expects them to be listed as "L1 (2)".
            data.AddCard(card)
        Next
        Return data
    End Function

    Private Sub RunLoop()
        _timer.Start()
        Dim import As New Importing.ImportForm()
        ' RunImport blocks while it shows the screens modally, so only the already running timer
        ' can act on them. Stopping it afterwards keeps later forms untouched.
        import.RunImport()
        _timer.Stop()
    End Sub

    Private Sub ChooseUser(ByVal start As LessonApp.MainForm)
        ' Selecting by text works only because SetUp inserted the user row.
        start.lstUser.SelectedItem = _user
    End Sub

    <Test>
    Public Sub LoopRunsFromStartThroughExtrasToClose()
        Expect(Of LessonApp.MainForm)(Sub(f)
                                          ChooseUser(f)
                                          f.cmdExtras.PerformClick()
                                      End Sub)
        Expect(Of Flashcards4.HomeForm)(Sub(f) f.miBack.PerformClick())
        Expect(Of LessonApp.MainForm)(Sub(f) f.miClose.PerformClick())

        RunLoop()

        Assert.That(_seen, Iz.EqualTo(New String() {"MainForm", "HomeForm", "MainForm"}))
        Assert.That(_others, Has.No.Member("MainForm").And.No.Member("HomeForm"))
    End Sub

    <Test>
    Public Sub StartScreenGoesOnOnlyWithAUser()
        ' The click is posted, so that the timer is free to close the message it shows.
        Expect(Of LessonApp.MainForm)(Sub(f)
                                          ' With no user selected, the learn click may only show a
                                          ' message. The loop then comes back to the start screen,
                                          ' which the second step closes.
                                          f.lstUser.SelectedIndex = -1
                                          f.BeginInvoke(New MethodInvoker(AddressOf f.cmdLearn.PerformClick))
                                      End Sub)
        Expect(Of LessonApp.MainForm)(Sub(f) f.miClose.PerformClick())

        RunLoop()

        ' The learn button only showed its message: the loop never reached the selection screen.
        Assert.That(_seen, Iz.EqualTo(New String() {"MainForm", "MainForm"}))
        Assert.That(_others, Has.Member("MessageBoxForm").And.No.Member("SelectionDialog"))
    End Sub

    <Test>
    Public Sub StartScreenAddsANewUserOnceAndSelectsIt()
        ' No loop runs here, so the timer alone closes any message box the form shows and records
        ' it in _others.
        _timer.Start()
        Dim data As New Interop.DataOperations()
        ' Cleared so that only boxes raised by the clicks below are counted.
        _others.Clear()
        Using start As New LessonApp.MainForm()
            start.SetPlayer(data)
            start.Show()
            start.txtNewUser.Text = _user & "b"
            start.cmdNewUser.PerformClick()
            Assert.That(start.lstUser.SelectedItem, Iz.EqualTo(_user & "b"))
            Assert.That(_others, Iz.Empty)

            ' Adding the same name a second time must raise exactly one message and leave a single
            ' entry in the list.
            start.txtNewUser.Text = _user & "b"
            start.cmdNewUser.PerformClick()

            Assert.That(_others, Iz.EqualTo(New String() {"MessageBoxForm"}))
            Assert.That(start.lstUser.Items.Cast(Of String)().Count(Function(name) name = _user & "b"), Iz.EqualTo(1))
        End Using
    End Sub

    <Test>
    Public Sub OptionsAreSavedToTheSettingsFileAndReadAgain()
        _timer.Start()
        Dim data As New Interop.DataOperations()
        ' The current values are read first so that Finally can write them back, leaving the
        ' settings file as it was.
        Dim questionFont As Integer = data.GetMaxRetries()
        Dim picture As Boolean = data.GetAutoSave()
        Try
            Using options As New Options.OptionsForm()
                options.SetSettingsStore(data)
                options.Show()
                ' Picks a value sure to differ: 11 if the size is already 12, otherwise 12.
                options.nudQuestionFont.Value = If(questionFont = 12, 11, 12)
                options.chkPicture.Checked = Not picture
                options.miSave.PerformClick()
            End Using

            ' A fresh data store reads the settings again, so the assertions show the values
            ' reached the file and are not only held in memory.
            Dim again As New Interop.DataOperations()
            Assert.That(again.GetMaxRetries(), Iz.EqualTo(If(questionFont = 12, 11, 12)))
            Assert.That(again.GetAutoSave(), Iz.EqualTo(Not picture))
        Finally
            Using options As New Options.OptionsForm()
                options.SetSettingsStore(data)
                options.nudQuestionFont.Value = questionFont
                options.chkPicture.Checked = picture
                options.miSave.PerformClick()
            End Using
        End Try
    End Sub

    <Test>
    Public Sub SelectionShowsDueCardsAndAcceptLeadsToLearning()
        _timer.Start()
        AddLesson()
        Dim lessons As String() = Nothing
        Expect(Of LessonApp.MainForm)(Sub(f)
                                          ChooseUser(f)
                                          f.cmdLearn.PerformClick()
                                      End Sub)
        Expect(Of an.SelectionDialog)(Sub(f)
                                          ' The list is captured while the dialog is still open.
                                          ' "L1 (2)" is the label followed by the count of its two
                                          ' cards.
                                          lessons = f.lstLesson.Items.Cast(Of String)().ToArray()
                                          f.miLearn.PerformClick()
                                      End Sub)
        ' Closing the learn screen returns the loop to the selection dialog, which the next step
        ' expects.
        Expect(Of Flashcards2.FlashcardForm)(Sub(f) f.Close())
        Expect(Of an.SelectionDialog)(Sub(f) f.miBack.PerformClick())
        Expect(Of LessonApp.MainForm)(Sub(f) f.miClose.PerformClick())

        RunLoop()

        Assert.That(lessons, Iz.EqualTo(New String() {"L1 (2)"}))
        Assert.That(_seen, Iz.EqualTo(New String() {"MainForm", "SelectionDialog", "FlashcardForm", "SelectionDialog", "MainForm"}))
    End Sub

    <Test>
    Public Sub ChosenWayToLearnReachesTheLearnScreen()
        _timer.Start()
        AddLesson()
        Dim typed As Boolean, typedInSlides As Boolean, slides As Boolean
        Expect(Of LessonApp.MainForm)(Sub(f)
                                          ChooseUser(f)
                                          f.cmdLearn.PerformClick()
                                      End Sub)
        Expect(Of an.SelectionDialog)(Sub(f)
                                          ' The mode is chosen by item text. Each run is then
                                          ' checked by whether the typed-answer box is visible and
                                          ' the slide timer is enabled.
                                          f.cboMode.SelectedItem = "Lernen mit Eingabe"
                                          f.miLearn.PerformClick()
                                      End Sub)
        Expect(Of Flashcards2.FlashcardForm)(Sub(f)
                                                 typed = f.txtInput.Visible
                                                 f.Close()
                                             End Sub)
        Expect(Of an.SelectionDialog)(Sub(f)
                                          f.cboMode.SelectedItem = "Diashow"
                                          f.miLearn.PerformClick()
                                      End Sub)
        Expect(Of Flashcards2.FlashcardForm)(Sub(f)
                                                 typedInSlides = f.txtInput.Visible
                                                 slides = f.timSlideShow.Enabled
                                                 f.Close()
                                             End Sub)
        Expect(Of an.SelectionDialog)(Sub(f) f.miBack.PerformClick())
        Expect(Of LessonApp.MainForm)(Sub(f) f.miClose.PerformClick())

        RunLoop()

        Assert.That(_seen, Iz.EqualTo(New String() {"MainForm", "SelectionDialog", "FlashcardForm", "SelectionDialog", "FlashcardForm", "SelectionDialog", "MainForm"}))
        Assert.That(typed, Iz.True, "typed answer box")
        Assert.That(typedInSlides, Iz.False, "no typed answer box in the slide show")
        Assert.That(slides, Iz.True, "slide show timer")
    End Sub

    <Test>
    Public Sub ManageMenuOpensNewCardsForTheChosenLesson()
        _timer.Start()
        AddLesson()
        Dim heading As String = Nothing
        Expect(Of LessonApp.MainForm)(Sub(f)
                                          ChooseUser(f)
                                          f.cmdManage.PerformClick()
                                      End Sub)
        Expect(Of am.ListDialog)(Sub(f) f.cmdNewCards.PerformClick())
        Expect(Of Quiz2.QuizForm)(Sub(f)
                                      ' Read while the screen is open, before Close disposes it;
                                      ' it must name the lesson L1.
                                      heading = f.lblSubjectLesson.Text
                                      f.Close()
                                  End Sub)
        Expect(Of am.ListDialog)(Sub(f) f.miBack.PerformClick())
        Expect(Of LessonApp.MainForm)(Sub(f) f.miClose.PerformClick())

        RunLoop()

        Assert.That(_seen, Iz.EqualTo(New String() {"MainForm", "ListDialog", "QuizForm", "ListDialog", "MainForm"}))
        Assert.That(heading, Does.Contain("L1"))
    End Sub

    <Test>
    Public Sub LessonScreenAddsALessonAndRefusesATakenName()
        _timer.Start()
        Dim data As Interop.DataOperations = AddLesson()
        _others.Clear()
        ' Shown modeless, so the test keeps running while the timer closes any message box.
        Using dialog As New bu.ExportDialog()
            dialog.SetDataStore(data)
            dialog.Show()
            dialog.txtName.Text = "L2"
            dialog.cmdAdd.PerformClick()
            ' Differs from L2 only in case. It is refused with one message, and the list stays L1,
            ' L2.
            dialog.txtName.Text = "l2"
            dialog.cmdAdd.PerformClick()

            Assert.That(dialog.lstLesson.Items.Cast(Of String)().ToArray(), Iz.EqualTo(New String() {"L1", "L2"}))
            Assert.That(_others, Iz.EqualTo(New String() {"MessageBoxForm"}))
        End Using
    End Sub

End Class
