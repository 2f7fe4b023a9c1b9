
''' <summary>
''' The subject screen on a data store with a user: create, rename and delete subjects.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class SubjectFormTests
    Private _data As Interop.DataOperations
    Private _form As Subjects.SubjectForm
    Private _name As String

    <SetUp>
    Public Sub SetUp()
        Using answer As New DialogAnswerer(DialogResult.OK)
            _data = New Interop.DataOperations()
        End Using
        Dim user As New App.Reporting.ReportDocument()
        user.Index = 1
        _data.SetCurrentItem(user)
        ' "SF" plus tick digits: TearDown removes every subject whose caption starts with SF, so
        ' names from failed runs are removed too.
        _name = "SF" & DateTime.Now.Ticks.ToString().Substring(8)
        _form = New Subjects.SubjectForm()
        _form.SetDataSource(_data)
        _form.Show()
    End Sub

    <TearDown>
    Public Sub TearDown()
        _form.Dispose()
        ' A snapshot of the subjects is taken first, so that deleting does not change the
        ' collection being looped over.
        For Each subject As Queries.Subject In _data.GetTables().Values.ToArray()
            If subject.Caption.StartsWith("SF") Then _data.DeleteSubject(subject.Depth)
        Next
    End Sub

    Private Function Create(ByVal name As String) As Boolean
        _form.txtNewSubject.Text = name
        DialogAnswerer.Tap(_form.cmdNewSubject)
        ' Success is judged only by whether the name appears in the delete list afterwards.
        Return _form.cboDeleteSubject.Items.Contains(name)
    End Function

    <Test>
    Public Sub Create_AddsTheSubjectToBothLists()
        Using answer As New DialogAnswerer(DialogResult.OK)
            Assert.That(Create(_name), Iz.True)
            Assert.That(answer.Seen, Iz.Empty)
        End Using
        Assert.That(_form.cboRenameSubject.Items.Contains(_name), Iz.True)
        Assert.That(_data.GetTables().ContainsKey(_name), Iz.True)
    End Sub

    <Test>
    Public Sub Create_RefusesAnEmptyNameAndATakenName()
        Using answer As New DialogAnswerer(DialogResult.OK)
            ' A blank name is refused with one message. The name is then added once, and adding it
            ' again gives a second message, leaving a single entry.
            Assert.That(Create("   "), Iz.False)
            Assert.That(answer.Seen.Count, Iz.EqualTo(1))
            Assert.That(Create(_name), Iz.True)
            Create(_name)
            Assert.That(answer.Seen.Count, Iz.EqualTo(2))
        End Using
        Assert.That(_form.cboDeleteSubject.Items.Cast(Of String)().Count(Function(s) s = _name), Iz.EqualTo(1))
    End Sub

    <Test>
    Public Sub Create_IsRefusedAtTheTrialLimit()
        Dim limit As Integer = Licensing.ProductConfig.ReadTimeoutSeconds
        ' The limit is static state shared with other tests; at 0, creating is refused, and
        ' Finally restores the value.
        Licensing.ProductConfig.ReadTimeoutSeconds = 0
        Try
            Using answer As New DialogAnswerer(DialogResult.OK)
                Assert.That(Create(_name), Iz.False)
                Assert.That(answer.Seen.Count, Iz.EqualTo(1))
            End Using
            ' The refused name is cleared from the input box.
            Assert.That(_form.txtNewSubject.Text, Iz.EqualTo(""))
        Finally
            Licensing.ProductConfig.ReadTimeoutSeconds = limit
        End Try
    End Sub

    <Test>
    Public Sub Rename_ChangesTheName()
        Using answer As New DialogAnswerer(DialogResult.Yes)
            Create(_name)
            DialogAnswerer.Tap(_form.cmdShowRenameSubject)
            _form.cboRenameSubject.SelectedItem = _name
            ' Choosing a subject in the rename list fills the rename box with its current name.
            Assert.That(_form.txtRenameSubject.Text, Iz.EqualTo(_name))
            _form.txtRenameSubject.Text = _name & "x"
            DialogAnswerer.Tap(_form.cmdRenameSubject)
        End Using
        Assert.That(_form.cboRenameSubject.Items.Contains(_name & "x"), Iz.True)
        Assert.That(_form.cboRenameSubject.Items.Contains(_name), Iz.False)
    End Sub

    <Test>
    Public Sub Delete_RemovesTheSubjectWithItsLessonsAndCards()
        Using answer As New DialogAnswerer(DialogResult.Yes)
            Create(_name)
        End Using
        Dim subject As Queries.Subject = _data.GetTables()(_name)
        _data.SetCurrentGroup(subject)
        Dim lesson As New App.Settings.AppOptions()
        lesson.SetLabel("L1")
        lesson.Port = subject.Depth
        _data.ValidateColumn(lesson)
        lesson = _data.GetEntryIndex()("L1")
        _data.SetCurrentBinding(lesson)
        Dim card As New Domain.Card()
        card.Title = "q"
        card.Label = "a"
        card.Port = lesson.Timeout
        _data.AddCard(card)
        ' The current group is cleared before the delete, and the lesson's cards are counted: one
        ' before, none after.
        _data.SetCurrentGroup(Nothing)
        Assert.That(_data.GetLessonCards(lesson.Timeout).Rows.Count, Iz.EqualTo(1))
        DialogAnswerer.Tap(_form.cmdShowDeleteSubject)
        _form.cboDeleteSubject.SelectedItem = _name
        Using answer As New DialogAnswerer(DialogResult.Yes)
            DialogAnswerer.Tap(_form.cmdDeleteSubject)
            ' Deleting raises two boxes, both answered Yes, and the subject's lesson cards go with
            ' it.
            Assert.That(answer.Seen.Count, Iz.EqualTo(2))
        End Using
        Assert.That(_form.cboDeleteSubject.Items.Contains(_name), Iz.False)
        Assert.That(_data.GetLessonCards(lesson.Timeout).Rows.Count, Iz.EqualTo(0))
    End Sub
End Class
