Imports System.Reflection

''' <summary>
''' Answers every modal window (message boxes, the card editor) with a fixed result while it is
''' alive, and notes the type and caption of each one.
''' </summary>
Friend Class DialogAnswerer
    Implements IDisposable

    ''' <summary>
    ''' A Windows Forms timer ticks on the UI thread's message loop, so while code is blocked in
    ''' ShowDialog or a message box, the dialog's own loop keeps these ticks running and the open
    ''' window gets answered.
    ''' </summary>
    Private ReadOnly _timer As New System.Windows.Forms.Timer()
    ''' <summary>
    ''' Holds one "TypeName:Caption" entry for each modal form found on a tick; the tests count
    ''' these entries or match their prefixes to learn which dialogs appeared.
    ''' </summary>
    Friend ReadOnly Seen As New List(Of String)

    Friend Sub New(ByVal answer As DialogResult)
        _timer.Interval = 50
        AddHandler _timer.Tick, Sub()
                                    ' Walks a copied array so that forms closing during the walk
                                    ' cannot change the collection being enumerated.
                                    For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                        If f.Modal Then
                                            Seen.Add(f.GetType().Name & ":" & f.Text)
                                            ' Setting DialogResult on a modal form ends its
                                            ' ShowDialog with that value, just as pressing the
                                            ' matching button would.
                                            f.DialogResult = answer
                                        End If
                                    Next
                                End Sub
        _timer.Start()
    End Sub

    ''' <summary>Raises a control's Click as a tap does (also on a disabled or hidden control).</summary>
    Friend Shared Sub Tap(ByVal control As Control)
        ' Calls the protected OnClick directly, with no hit-testing, so a DataGrid acts on
        ' whatever CurrentRowIndex the caller set beforehand.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Raises KeyDown or KeyUp for k through the protected handlers; the tests use it to hold Ctrl
    ''' down around a tap.
    ''' </summary>
    Friend Shared Sub Key(ByVal control As Control, ByVal down As Boolean, ByVal k As Keys)
        Dim name As String = If(down, "OnKeyDown", "OnKeyUp")
        GetType(Control).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, New Object() {New KeyEventArgs(k)})
    End Sub

    ''' <summary>
    ''' Once stopped, later dialogs go unanswered, so each Using block answers only the windows
    ''' opened inside it.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Stop()
        _timer.Dispose()
    End Sub
End Class

''' <summary>
''' A user, a subject with one lesson of three cards, made through DataOperations, and the card
''' browser opened on them.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class CardBrowserTests
    Private _data As Interop.DataOperations
    Private _user As App.Reporting.ReportDocument
    Private _subjectName As String
    ''' <summary>
    ''' After it is read back from the database, its Timeout is the lesson key that cards are linked
    ''' to and queried by.
    ''' </summary>
    Private _lesson As App.Settings.AppOptions
    Private _browser As Flashcards3.CardBrowser

    <SetUp>
    Public Sub SetUp()
        ' Any modal window the DataOperations constructor opens is answered OK, so SetUp does not
        ' hang waiting on it.
        Using answer As New DialogAnswerer(DialogResult.OK)
            _data = New Interop.DataOperations()
        End Using
        _user = New App.Reporting.ReportDocument()
        _user.Index = 1
        _data.SetCurrentItem(_user)
        ' The tick digits after the first eight make the name differ from one run to the next, so
        ' it cannot collide with a subject left behind by an earlier run.
        _subjectName = "CB" & DateTime.Now.Ticks.ToString().Substring(8)
        Dim subject As New Queries.Subject()
        subject.Caption = _subjectName
        Assert.That(_data.CheckTableAccess(subject), Iz.GreaterThan(0))
        ' Re-reads the stored subject by name to get its Depth, which becomes the lesson's Port
        ' and is later passed to DeleteSubject.
        subject = _data.GetTables()(_subjectName)
        _data.SetCurrentGroup(subject)
        _lesson = New App.Settings.AppOptions()
        _lesson.SetLabel("L1")
        _lesson.Port = subject.Depth
        Assert.That(_data.ValidateColumn(_lesson), Iz.GreaterThan(0))
        _lesson = _data.GetEntryIndex()("L1")
        _data.SetCurrentBinding(_lesson)
        ' Three cards, all created with Retries 1; the move test expects every level to read 1
        ' before anything is moved.
        For Each pair As String() In {New String() {"q1", "a1"}, New String() {"q2", "a2"}, New String() {"q3", "a3"}}
            Dim card As New Domain.Card()
            card.Title = pair(0)
            card.Label = pair(1)
            card.Port = _lesson.Timeout
            card.Retries = 1
            Assert.That(_data.AddCard(card), Iz.GreaterThan(0))
        Next
        _data.SetCurrentGroup(Nothing)
        _browser = New Flashcards3.CardBrowser()
        _browser.SetCardStore(_data)
        ' The form is shown before the subject text is set; that setting is what fills the lesson
        ' combo with L1 and the grid with the three cards.
        _browser.Show()
        _browser.cboSelectSubject.Text = _subjectName
    End Sub

    <TearDown>
    Public Sub TearDown()
        _browser.Dispose()
        ' Looks the subject up again by name and deletes it, so the shared database does not
        ' collect test subjects.
        _data.DeleteSubject(_data.GetTables()(_subjectName).Depth)
    End Sub

    Private Function Levels() As Integer()
        ' Column 3 of each card row of the lesson, in row order, which is the order the array
        ' assertions compare against.
        Return _data.GetLessonCards(_lesson.Timeout).Rows.Cast(Of DataRow)().Select(Function(r) CInt(r(3))).ToArray()
    End Function

    Private Shared Function Selected(ByVal count As Integer) As String
        ' Builds the label text the browser should show for count selected cards.
        Return String.Format(App.Resources.Strings2.SelectedCardsText, count)
    End Function

    <Test>
    Public Sub Browse_ShowsTheLessonsCards_AndSelectsOneOrMany()
        Dim grid As DataGrid = _browser.dgCards
        Assert.That(_browser.cboSelectLesson.Text, Iz.EqualTo("L1"))
        Assert.That(CType(grid.DataSource, DataTable).Rows.Count, Iz.EqualTo(3))
        ' Columns 1 and 2 of row 1 hold the second card's question and answer; EquivalentTo
        ' ignores their order.
        Assert.That(New String() {grid(1, 1).ToString(), grid(1, 2).ToString()}, Iz.EquivalentTo(New String() {"q2", "a2"}))
        ' a tap selects that row alone
        grid.CurrentRowIndex = 2
        DialogAnswerer.Tap(grid)
        Assert.That(_browser.lblNumOfSelectedCards.Text, Iz.EqualTo(Selected(1)))
        Assert.That(grid.IsSelected(2), Iz.True)
        ' with Ctrl held a tap adds the row
        DialogAnswerer.Key(_browser, True, Keys.ControlKey)
        grid.CurrentRowIndex = 0
        DialogAnswerer.Tap(grid)
        DialogAnswerer.Key(_browser, False, Keys.ControlKey)
        Assert.That(_browser.lblNumOfSelectedCards.Text, Iz.EqualTo(Selected(2)))
        Assert.That(grid.IsSelected(0) AndAlso grid.IsSelected(2), Iz.True)
        _browser.miSelectAll.PerformClick()
        Assert.That(_browser.lblNumOfSelectedCards.Text, Iz.EqualTo(Selected(3)))
        Assert.That(Enumerable.Range(0, 3).All(Function(i) grid.IsSelected(i)), Iz.True)
    End Sub

    <Test>
    Public Sub Delete_RemovesTheSelectedCards_AfterYes_ButKeepsAPublishersCard()
        ' a publisher's card (Version longer than 2 characters) among the selected ones
        Dim card As New Domain.Card()
        card.Title = "pq"
        card.Label = "pa"
        card.Port = _lesson.Timeout
        card.Retries = 1
        card.Version = "PUB-1"
        card.Compressed = False
        Assert.That(_data.AddCard(card), Iz.GreaterThan(0))
        ' The card was added straight through DataOperations; stepping the index to -1 and back to
        ' 0 raises a change that reloads the grid with four cards.
        _browser.cboSelectLesson.SelectedIndex = -1
        _browser.cboSelectLesson.SelectedIndex = 0
        _browser.miSelectAll.PerformClick()
        Assert.That(_browser.lblNumOfSelectedCards.Text, Iz.EqualTo(Selected(4)))
        Using answer As New DialogAnswerer(DialogResult.No)
            _browser.miDeleteCards.PerformClick()
        End Using
        Assert.That(Levels().Length, Iz.EqualTo(4))
        Using answer As New DialogAnswerer(DialogResult.Yes)
            _browser.miDeleteCards.PerformClick()
            ' Answering Yes lets two modal windows pass; afterwards only the card with the longer
            ' Version, pq, is left in both the database and the grid.
            Assert.That(answer.Seen.Count, Iz.EqualTo(2))
        End Using
        Dim rows = _data.GetLessonCards(_lesson.Timeout).Rows.Cast(Of DataRow)()
        Assert.That(rows.Select(Function(r) r(1).ToString()), Iz.EqualTo(New String() {"pq"}))
        Assert.That(CType(_browser.dgCards.DataSource, DataTable).Rows.Count, Iz.EqualTo(1))
    End Sub

    <Test>
    Public Sub Move_ToALevel_ThenActivateLevelZero()
        _browser.miSelectAll.PerformClick()
        ' levels above 1 need the user's permission (Alignment); without it nothing moves
        Using answer As New DialogAnswerer(DialogResult.Yes)
            _browser.miLevel4.PerformClick()
            ' Without Alignment set, exactly one window appears and every level stays at 1.
            Assert.That(answer.Seen.Count, Iz.EqualTo(1))
        End Using
        Assert.That(Levels(), Iz.EqualTo(New Integer() {1, 1, 1}))
        ' Changed on the same object that was handed to SetCurrentItem, so the browser sees the
        ' permission without any reload.
        _user.Alignment = 1
        Using answer As New DialogAnswerer(DialogResult.Yes)
            _browser.miLevel4.PerformClick()
        End Using
        Assert.That(Levels(), Iz.EqualTo(New Integer() {4, 4, 4}))
        ' Every action is preceded by a fresh Select All.
        _browser.miSelectAll.PerformClick()
        Using answer As New DialogAnswerer(DialogResult.Yes)
            _browser.miLevel0.PerformClick()
        End Using
        Assert.That(Levels(), Iz.EqualTo(New Integer() {0, 0, 0}))
        _browser.miSelectAll.PerformClick()
        Using answer As New DialogAnswerer(DialogResult.OK)
            ' Activating moves the level-0 cards back to level 1.
            _browser.miActivateCards.PerformClick()
        End Using
        Assert.That(Levels(), Iz.EqualTo(New Integer() {1, 1, 1}))
    End Sub

    <Test>
    Public Sub Reverse_AddsACardWithQuestionAndAnswerSwapped()
        _browser.dgCards.CurrentRowIndex = 1
        DialogAnswerer.Tap(_browser.dgCards)
        Using answer As New DialogAnswerer(DialogResult.Yes)
            _browser.miAddReverseCard.PerformClick()
        End Using
        Dim rows = _data.GetLessonCards(_lesson.Timeout).Rows.Cast(Of DataRow)()
        Assert.That(rows.Count(), Iz.EqualTo(4))
        ' The reversed copy of q2/a2 reads a2q2, so together with the original exactly two rows
        ' match.
        Assert.That(rows.Count(Function(r) r(1).ToString() & r(2).ToString() = "a2q2" OrElse r(1).ToString() & r(2).ToString() = "q2a2"), Iz.EqualTo(2))
    End Sub

    <Test>
    Public Sub EditCard_OpensTheEditorOnTheSelectedCard()
        Dim grid As DataGrid = _browser.dgCards
        grid.CurrentRowIndex = 2
        DialogAnswerer.Tap(grid)
        Using answer As New DialogAnswerer(DialogResult.Cancel)
            _browser.miEditCard.PerformClick()
            ' The card editor opens as a modal MainForm and is cancelled.
            Assert.That(answer.Seen, Has.Some.StartsWith("MainForm:"))
        End Using
        ' GetSelectedIndex is compared with column 0 of row 2, which holds the selected card's id.
        Assert.That(_data.GetSelectedIndex(), Iz.EqualTo(CInt(grid(2, 0))))
    End Sub

    <Test>
    Public Sub EditCard_WithSeveralSelected_IsRefused()
        _browser.miSelectAll.PerformClick()
        Using answer As New DialogAnswerer(DialogResult.OK)
            _browser.miEditCard.PerformClick()
            ' With three cards selected, exactly one window appears, and it is not the editor.
            Assert.That(answer.Seen.Count, Iz.EqualTo(1))
            Assert.That(answer.Seen, Has.None.StartsWith("MainForm:"))
        End Using
    End Sub
End Class
