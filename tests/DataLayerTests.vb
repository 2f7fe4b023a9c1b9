
''' <summary>
''' The data layer (Flashcards.CardRepository, Interop.DataOperations) on a database in a temp folder.
''' </summary>
<TestFixture>
Public Class DataLayerTests

    Private _folder As String
    Private _database As Persistence.Database
    Private _repository As Flashcards.CardRepository
    Private _userId As Integer

    <SetUp>
    Public Sub SetUp()
        ' Each test gets its own folder under the temp path, named with a GUID in "N" format.
        _folder = Path.Combine(Path.GetTempPath(), "datalayer-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(_folder)
        _database = New Persistence.Database(Path.Combine(_folder, "data.sdf"))
        _repository = New Flashcards.CardRepository(_database)
        ' Every test starts with the user Ann. Her Index is kept for subjects and statistics
        ' records.
        _userId = _repository.InsertUser("Ann").Index
    End Sub

    <TearDown>
    Public Sub TearDown()
        ' The database reference is dropped and a full collection runs, with pending finalizers,
        ' before the folder is deleted. An IOException from the delete is swallowed, so a folder
        ' left behind never fails a test.
        _database = Nothing
        GC.Collect()
        GC.WaitForPendingFinalizers()
        Try
            Directory.Delete(_folder, True)
        Catch ex As IOException
        End Try
    End Sub

    ''' <summary>
    ''' After BuildFilterSql, the tests read the new subject's id from Depth, which is 0 when the
    ''' subject is refused.
    ''' </summary>
    Private Function NewSubject(ByVal name As String) As Queries.Subject
        Dim subject As New Queries.Subject()
        subject.Caption = name
        subject.Index = _userId
        _repository.BuildFilterSql(subject)
        Return subject
    End Function

    ''' <summary>
    ''' The lesson is tied to its subject through Port = subject.Depth. Its own id is later read
    ''' from Timeout.
    ''' </summary>
    Private Function NewLesson(ByVal subject As Queries.Subject, ByVal name As String) As App.Settings.AppOptions
        Dim lesson As New App.Settings.AppOptions()
        lesson.SetLabel(name)
        lesson.Port = subject.Depth
        _repository.InsertLesson(lesson)
        Return lesson
    End Function

    ''' <summary>
    ''' The card is tied to the lesson through Port = lesson.Timeout. After BuildRecordScript stores
    ''' it, its Position serves as the card id.
    ''' </summary>
    Private Function NewCard(ByVal lesson As App.Settings.AppOptions, ByVal question As String, ByVal answer As String, ByVal level As Integer) As Domain.Card
        Dim card As New Domain.Card()
        card.Port = lesson.Timeout
        card.Title = question
        card.Label = answer
        card.Retries = level
        _repository.BuildRecordScript(card)
        Return card
    End Function

    <Test>
    Public Sub ListsOfUsersSubjectsAndLessonsWithDueCounts()
        Dim subject As Queries.Subject = NewSubject("Spanish")
        Dim lesson As App.Settings.AppOptions = NewLesson(subject, "Animals")
        ' Levels 1, 2 and 0 are used, so two of the three cards count as due.
        NewCard(lesson, "perro", "dog", 1)
        NewCard(lesson, "gato", "cat", 2)
        NewCard(lesson, "pez", "fish", 0)

        ' LoadStyles, LoadSubjects and LoadLessons all return dictionaries keyed by name.
        Assert.That(_repository.LoadStyles().Keys, Has.Member("Ann"))
        Assert.That(_repository.LoadSubjects(_userId).Keys, [Is].EquivalentTo({"Spanish"}))
        Assert.That(_repository.LoadLessons(subject.Depth)("Animals").Timeout, [Is].EqualTo(lesson.Timeout))
        ' Level-0 cards are not due; due counts by lesson, subject and user agree.
        Assert.That(_repository.FindCardById(lesson.Timeout, 0), [Is].EqualTo(2))
        Assert.That(_repository.InsertCard(subject.Depth, 0), [Is].EqualTo(2))
        Assert.That(_repository.LoadCard(_userId, 0), [Is].EqualTo(2))
    End Sub

    <Test>
    Public Sub DueCardsAndLearningResults()
        Dim lesson As App.Settings.AppOptions = NewLesson(NewSubject("Spanish"), "Animals")
        Dim card As Domain.Card = NewCard(lesson, "perro", "dog", 1)

        Dim due = _repository.GetGroupedCardsByLesson(lesson.Timeout, 0)
        Assert.That(due("1").Values(0).Title, [Is].EqualTo("perro"))
        ' By direction: the card is stored as a reversed card (2), so question-to-answer (1) has none.
        Assert.That(_repository.GetGroupedCardsByLesson(lesson.Timeout, 2).Count, [Is].EqualTo(1))
        Assert.That(_repository.GetGroupedCardsByLesson(lesson.Timeout, 1).Count, [Is].EqualTo(0))

        ' A right answer moves the card up, never past level 6; the next date follows the level.
        card.Retries = 7
        _repository.SaveCardSettings(card)
        Dim stored As Domain.Card = _repository.FindCard(CInt(card.Position))
        Assert.That(stored.Retries, [Is].EqualTo(6))
        Assert.That(stored.TodayDate.Date, [Is].EqualTo(Today.AddDays(32)))
        Assert.That(stored.Offset, [Is].EqualTo(1))
        Assert.That(_repository.GetGroupedCardsByLesson(lesson.Timeout, 0).Count, [Is].EqualTo(0))

        ' A wrong answer sends it back to level 1, due tomorrow, with one more error.
        stored.Retries = 1
        ' Length counts errors. It goes from 0 to 1 here and is stored as given.
        stored.Length += 1
        _repository.SaveCardSettings(stored)
        stored = _repository.FindCard(CInt(card.Position))
        Assert.That(stored.Retries, [Is].EqualTo(1))
        Assert.That(stored.Length, [Is].EqualTo(1))
        Assert.That(stored.TodayDate.Date, [Is].EqualTo(Today.AddDays(1)))
    End Sub

    <Test>
    Public Sub AddRenameDeleteSubjectsAndLessons()
        Dim subject As Queries.Subject = NewSubject("Spanish")
        ' A second subject with the same name gets no id, so its Depth stays 0.
        Assert.That(NewSubject("Spanish").Depth, [Is].EqualTo(0), "a duplicate subject is refused")
        subject.Caption = "Italian"
        Assert.That(_repository.ExecuteUpdate(subject), [Is].True)
        Assert.That(_repository.FindSubject(subject.Depth).Caption, [Is].EqualTo("Italian"))

        Dim lesson As App.Settings.AppOptions = NewLesson(subject, "Food")
        lesson.SetLabel("Drinks")
        Assert.That(_repository.UpdateLesson(lesson), [Is].True)
        Assert.That(_repository.LoadLessons(subject.Depth).Keys, [Is].EquivalentTo({"Drinks"}))
        NewCard(lesson, "vino", "wine", 1)
        Assert.That(_repository.StyleExists(lesson.Timeout), [Is].True)
        Assert.That(_repository.CountCards(), [Is].EqualTo(0))

        ' Deleting the subject leaves no subjects at all, even though it still held a lesson with
        ' a card.
        Assert.That(_repository.DeleteSubject(subject.Depth), [Is].True)
        Assert.That(_repository.CountAllSubjects(), [Is].EqualTo(0))
    End Sub

    <Test>
    Public Sub CardsAddReverseMoveActivateDelete()
        Dim lesson As App.Settings.AppOptions = NewLesson(NewSubject("Spanish"), "Animals")
        Dim card As Domain.Card = NewCard(lesson, "perro", "dog", 0)

        ' The copy swaps question and answer and is marked Compressed, as the assertions on it
        ' show. It is stored as a separate card.
        Dim reversed As Domain.Card = Interop.DataOperations.ReverseOf(card)
        _repository.BuildRecordScript(reversed)
        Assert.That(_repository.FindCard(CInt(reversed.Position)).Title, [Is].EqualTo("dog"))
        Assert.That(_repository.FindCard(CInt(reversed.Position)).Compressed, [Is].True)
        Assert.That(_repository.LoadCardsByIds(New Long() {}).Count, [Is].EqualTo(0), "no ids, no cards")

        ' Activating a level-0 card moves it to level 1; moving goes to any level.
        Assert.That(_repository.BuildParameterizedRows({card.Position}, {0}, 1), [Is].EqualTo(1))
        Assert.That(_repository.FindCard(CInt(card.Position)).Retries, [Is].EqualTo(1))
        _repository.BuildParameterizedRows({card.Position}, {1}, 4)
        Assert.That(_repository.FindCard(CInt(card.Position)).Retries, [Is].EqualTo(4))

        ' Both the card and its reversed copy are deleted by id, and the call returns 2.
        Assert.That(_repository.RemoveCards({card.Position, reversed.Position}), [Is].EqualTo(2))
        Assert.That(_repository.CountCards(), [Is].EqualTo(0))
    End Sub

    <Test>
    Public Sub EditingACardAlsoChangesItsReversedCopy()
        Dim lesson As App.Settings.AppOptions = NewLesson(NewSubject("Spanish"), "Animals")
        Dim old As New Domain.Card()
        old.Port = lesson.Timeout
        old.Title = "perro"
        old.Label = "dog"
        old.Retries = 2
        old.Compressed = False
        _repository.BuildRecordScript(old)
        Dim reversed As Domain.Card = Interop.DataOperations.ReverseOf(old)
        _repository.BuildRecordScript(reversed)

        Dim edited As Domain.Card = _repository.FindCard(CInt(old.Position))
        edited.Label = "hound"
        Dim isNew As Boolean
        ' SaveCard is given both the edited card and its previous state. The reversed copy is
        ' found from these and rewritten with the sides swapped, while the level stays at 2.
        _repository.SaveCard(edited, old, isNew)
        Assert.That(_repository.FindCard(CInt(old.Position)).Label, [Is].EqualTo("hound"))
        Assert.That(_repository.FindCard(CInt(old.Position)).Retries, [Is].EqualTo(2), "the level is kept")
        Assert.That(_repository.FindCard(CInt(reversed.Position)).Title, [Is].EqualTo("hound"))
        Assert.That(_repository.FindCard(CInt(reversed.Position)).Label, [Is].EqualTo("perro"))
    End Sub

    <Test>
    Public Sub UsersAreAddedOnceByName()
        Dim operations As New Interop.DataOperations(_repository)
        Assert.That(operations.GetRecords().Keys, [Is].EquivalentTo({"Ann"}))
        Dim bob As App.Reporting.ReportDocument = operations.AddUser("Bob")
        Assert.That(operations.GetRecords()("Bob").Index, [Is].EqualTo(bob.Index))
        ' A second AddUser with a name already stored returns Nothing instead of a new user.
        Assert.That(operations.AddUser("Bob"), [Is].Null, "a taken name is refused")
    End Sub

    <Test>
    Public Sub StatisticsOfALearningSession()
        Dim record As New e.KeyRef()
        record.Segment02 = _userId
        ' The session lasts from 10:00 to 10:05 on January 2 of the current year, and Segment06
        ' carries 12.
        record.CreatedAt = New Date(Today.Year, 1, 2, 10, 0, 0)
        record.UpdatedAt = record.CreatedAt.AddMinutes(5)
        record.Segment06 = 12
        Assert.That(_repository.SaveRecord(record), [Is].True)

        Dim read = _repository.ReadStatistics(CStr(_userId))
        Assert.That(read.Count, [Is].EqualTo(1))
        Assert.That(read.Values(0).Segment06, [Is].EqualTo(12))
        Assert.That(read.Values(0).Segment02, [Is].EqualTo(_userId))
        ' A period that starts and ends on the session's own day still includes a session at
        ' 10:00.
        Assert.That(_repository.ReadStatisticsByPeriod(_userId, record.CreatedAt, record.CreatedAt).Count, [Is].EqualTo(1), "a session on the period's last day")
    End Sub

    <Test>
    Public Sub SettingsFileIsWrittenAndRead()
        Dim file As String = Path.Combine(ErrorHandling2.ErrorReporter.GetAppDirectory(), ErrorHandling2.ErrorReporter.SettingsFileName)
        ' The settings file is deleted first, so constructing DataOperations has to write a new
        ' one with default values.
        If System.IO.File.Exists(file) Then System.IO.File.Delete(file)

        Dim operations As New Interop.DataOperations(_repository)
        Assert.That(System.IO.File.Exists(file), [Is].True, "first start writes the settings file")
        ' Picture auto show is off and sound auto play on by default.
        Assert.That(operations.GetAutoSave(), [Is].False)
        Assert.That(operations.GetBusy(), [Is].True)

        ' Switched on in the file, picture auto show is on at the next start.
        Dim table As DataTable = operations.GetSettingsTable()
        ' Every setting whose value is "0" is flipped to "1" before the table's DataSet is written
        ' back to the file.
        For Each row As DataRow In table.Rows
            If row(1).ToString() = "0" Then row(1) = "1"
        Next
        table.DataSet.WriteXml(file)
        Assert.That(New Interop.DataOperations(_repository).GetAutoSave(), [Is].True)

        ' Font sizes saved by the options screen are read at the next start.
        Using options As New Options.OptionsForm()
            options.SetSettingsStore(operations)
            options.nudQuestionFont.Value = 12
            options.nudAnswerFont.Value = 14
            options.miSave.PerformClick()
        End Using
        Dim again As New Interop.DataOperations(_repository)
        Assert.That(again.GetQuestionFontSize(), [Is].EqualTo(12))
        Assert.That(again.GetAnswerFontSize(), [Is].EqualTo(14))
    End Sub

    <Test>
    Public Sub TrialLimitRefusesTheNextCard()
        Dim lesson As App.Settings.AppOptions = NewLesson(NewSubject("Spanish"), "Animals")
        ' The lesson is filled to one card below the limit, so the next card reaches the limit
        ' exactly.
        For i As Integer = 1 To Licensing.ProductConfig.BufferSize - 1
            NewCard(lesson, "q" & i, "a" & i, 1)
        Next
        Dim operations As New Interop.DataOperations(_repository)
        operations.SetCurrentBinding(lesson)
        Dim card As New Domain.Card()
        card.Title = "one"
        card.Label = "too many"
        ' One below the limit, the card is stored and its reversed copy refused.
        card.Compressed = False
        card.Enabled = True
        ' AddCard returns -1 even though the card itself is stored, because its reversed copy is
        ' refused. The count therefore rises to exactly BufferSize.
        Assert.That(operations.AddCard(card), [Is].EqualTo(-1))
        Assert.That(_repository.CountCards(), [Is].EqualTo(Licensing.ProductConfig.BufferSize))
        ' At the limit, a repeat add is refused both with Enabled set and with it cleared, and the
        ' count stays at BufferSize.
        Assert.That(operations.AddCard(card), [Is].EqualTo(-1))
        card.Enabled = False
        Assert.That(operations.AddCard(card), [Is].EqualTo(-1))
        Assert.That(_repository.CountCards(), [Is].EqualTo(Licensing.ProductConfig.BufferSize))
    End Sub

    <Test>
    Public Sub TrialLimitRefusesTheNextLesson()
        Dim subject As Queries.Subject = NewSubject("Spanish")
        NewLesson(subject, "Animals")
        Dim operations As New Interop.DataOperations(_repository)
        operations.SetCurrentGroup(subject)
        Dim lesson As New App.Settings.AppOptions()
        lesson.SetLabel("Food")
        lesson.Port = subject.Depth
        ' The lesson limit is a shared setting. It is lowered to 1, which the existing lesson
        ' already reaches, and the Finally block restores it so other tests see the original
        ' value.
        Dim limit As Integer = Licensing.ProductConfig.ConnectTimeoutSeconds
        Try
            Licensing.ProductConfig.ConnectTimeoutSeconds = 1
            Assert.That(operations.ValidateColumn(lesson), [Is].EqualTo(-1))
        Finally
            Licensing.ProductConfig.ConnectTimeoutSeconds = limit
        End Try
        ' The refused lesson is not stored, so only "Animals" remains.
        Assert.That(_repository.LoadLessons(subject.Depth).Keys, [Is].EquivalentTo({"Animals"}))
    End Sub

End Class

''' <summary>A fresh database in a temp folder with one user, subject and empty lesson, handed to a DataOperations.</summary>
Friend Module TestData

    ''' <summary>
    ''' The database is built in the same way as DataLayerTests.SetUp, in its own GUID-named temp
    ''' folder.
    ''' </summary>
    Friend Function NewLesson() As Interop.DataOperations
        Dim folder As String = Path.Combine(Path.GetTempPath(), "testdata-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Dim database As New Persistence.Database(Path.Combine(folder, "data.sdf"))
        Dim repository As New Flashcards.CardRepository(database)
        Dim user As App.Reporting.ReportDocument = repository.InsertUser("Ann")
        Dim subject As New Queries.Subject()
        subject.Caption = "Spanish"
        subject.Index = user.Index
        repository.BuildFilterSql(subject)
        Dim lesson As New App.Settings.AppOptions()
        lesson.SetLabel("Animals")
        lesson.Port = subject.Depth
        repository.InsertLesson(lesson)

        Dim operations As New Interop.DataOperations(repository)
        ' The current user, subject and lesson are set, so cards added through the returned
        ' DataOperations go into the Animals lesson.
        operations.SetCurrentItem(user)
        operations.SetCurrentGroup(subject)
        operations.SetCurrentBinding(lesson)
        Return operations
    End Function

End Module
