Imports System.Data.SqlServerCe

''' <summary>
''' The database (Persistence.Database on the SqlServerCe stand-in) made from Schema.sql, used
''' through the program's data class.
''' </summary>
<TestFixture>
Public Class DatabaseTests

    Private _folder As String
    Private _database As Persistence.Database
    Private _repository As Flashcards.CardRepository
    Private _userId As Integer

    <SetUp>
    Public Sub SetUp()
        _folder = Path.Combine(Path.GetTempPath(), "database-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(_folder)
        _database = New Persistence.Database(Path.Combine(_folder, "data.sdf"))
        _repository = New Flashcards.CardRepository(_database)
        ' The user is inserted with parameterized SQL. The highest id in tabUser is taken as this
        ' user's id, since the fresh table holds only this row.
        Dim user As New Dictionary(Of String, Object) From {{"@name", "Ann"}}
        _database.ExecuteNonQuery("INSERT INTO tabUser ([User]) VALUES (@name)", user)
        _userId = _database.GetCount("SELECT MAX(id) FROM tabUser")
    End Sub

    <TearDown>
    Public Sub TearDown()
        _database = Nothing
        ' No garbage collection is forced here, so a file that is still open can make Delete
        ' throw. That IOException is ignored.
        Try
            Directory.Delete(_folder, True)
        Catch ex As IOException
        End Try
    End Sub

    Private Function AddSubject(ByVal name As String) As Queries.Subject
        Dim subject As New Queries.Subject()
        subject.Caption = name
        subject.Index = _userId
        _repository.BuildFilterSql(subject)
        Return subject
    End Function

    Private Function AddLesson(ByVal subject As Queries.Subject, ByVal name As String) As App.Settings.AppOptions
        Dim lesson As New App.Settings.AppOptions()
        lesson.SetLabel(name)
        lesson.Port = subject.Depth
        _repository.InsertLesson(lesson)
        Return lesson
    End Function

    Private Function AddCard(ByVal lesson As App.Settings.AppOptions, ByVal question As String, ByVal answer As String) As Domain.Card
        Dim card As New Domain.Card()
        card.Port = lesson.Timeout
        card.Title = question
        card.Label = answer
        card.Retries = 1
        _repository.BuildRecordScript(card)
        Return card
    End Function

    <Test>
    Public Sub SubjectsLessonAndCardsAreStoredAndReadBack()
        Dim spanish As Queries.Subject = AddSubject("Spanish")
        AddSubject("French")
        Dim animals As App.Settings.AppOptions = AddLesson(spanish, "Animals")
        AddCard(animals, "perro", "dog")
        AddCard(animals, "gato", "cat")

        Assert.That(_repository.LoadSubjects(_userId).Keys, [Is].EquivalentTo({"French", "Spanish"}))
        ' QueryEntriesForUser lists the lessons under the user's subjects, and CountRecords counts
        ' Spanish's lessons, which is one.
        Assert.That(_repository.QueryEntriesForUser(_userId).Keys, [Is].EqualTo({"Animals"}))
        Assert.That(_repository.CountRecords(spanish.Depth), [Is].EqualTo(1))
        ' The cards come back in a dictionary keyed by text, so they are compared as sets, without
        ' order.
        Dim cards As Dictionary(Of String, Domain.Card) = _repository.GetCardsByLesson(animals.Timeout)
        Assert.That(cards.Values.Select(Function(c) c.Title), [Is].EquivalentTo({"perro", "gato"}))
        Assert.That(cards.Values.Select(Function(c) c.Label), [Is].EquivalentTo({"dog", "cat"}))
    End Sub

    <Test>
    Public Sub BadStatementSurfacesAsSqlCeException()
        _database.ExecuteNonQuery("DROP TABLE tabCard")
        ' Catch accepts any exception type, and the next line checks that it is the SqlCeException
        ' itself, showing that the repository passes it on without wrapping it.
        Dim ex As Exception = Assert.Catch(Of Exception)(Sub() _repository.CountCards())
        Assert.That(ex, [Is].InstanceOf(Of SqlCeException)())
    End Sub

    <Test>
    Public Sub FailedBatchLeavesNoStatementDone()
        Dim lesson As App.Settings.AppOptions = AddLesson(AddSubject("Spanish"), "Animals")
        AddCard(lesson, "perro", "dog")
        ' The first statement on its own would delete the card. The second fails on a missing
        ' table, and the whole batch is rolled back, so the card is still counted.
        Assert.Throws(Of SqlCeException)(Sub() _database.ExecuteInTransaction({"DELETE FROM tabCard", "DELETE FROM tabMissing"}))
        Assert.That(_repository.CountCards(), [Is].EqualTo(1))
    End Sub

    <Test>
    Public Sub BinaryValuesAreStoredThroughParameters()
        Dim lesson As App.Settings.AppOptions = AddLesson(AddSubject("Spanish"), "Animals")
        Dim card As Domain.Card = AddCard(lesson, "perro", "dog")
        ' The bytes include 0 and 255, which a round trip through text could change. They are
        ' passed as a parameter and must come back equal.
        Dim values As New Dictionary(Of String, Object) From {{"@rtf", New Byte() {123, 92, 114, 116, 102, 0, 255}}, {"@id", card.Position}}
        Assert.That(_database.ExecuteNonQuery("UPDATE tabCard SET rtfQuestion = @rtf WHERE id = @id", values), [Is].EqualTo(1))
        Assert.That(_database.getDataTByQuery("SELECT rtfQuestion FROM tabCard").Rows(0)(0), [Is].EqualTo(New Byte() {123, 92, 114, 116, 102, 0, 255}))
    End Sub

End Class
