Namespace Flashcards
Partial Friend Class CardRepository

    ' Rows that the screens need and no given query covers: users, subjects, lessons, new and edited cards,
    ' learning results and level moves. Values go in as parameters; reads filter in memory.

#Region "Users"

    ''' <summary>
    ''' Loads every user row and keys it by Title. The SortedList orders keys with its own string
    ''' comparer, so that comparer, not the query's ORDER BY, sets the final order. A repeated title
    ''' keeps the first row read.
    ''' </summary>
    Friend Function LoadStyles() As SortedList(Of String, App.Reporting.ReportDocument)
        Dim result As New SortedList(Of String, App.Reporting.ReportDocument)
        For Each row As DataRow In _database.getDataTByQuery("SELECT * FROM tabUser ORDER BY [User]").Rows
            Dim user As App.Reporting.ReportDocument = ParseFont(New App.Reporting.ReportDocument(), row)
            If Not result.ContainsKey(user.Title) Then result.Add(user.Title, user)
        Next
        Return result
    End Function

    ''' <summary>
    ''' Fills the given object in place (Index from id, Title from User) and returns that same
    ''' instance.
    ''' </summary>
    Friend Function ParseFont(ByVal user As App.Reporting.ReportDocument, ByVal row As DataRow) As App.Reporting.ReportDocument
        user.Index = CInt(row("id"))
        user.Title = row("User").ToString()
        Return user
    End Function

    ''' <summary>Adds a user; returns the new user, Nothing when a user of that name exists.</summary>
    Friend Function InsertUser(ByVal name As String) As App.Reporting.ReportDocument
        ' The duplicate check is an exact key lookup in the SortedList, unlike the
        ' case-insensitive checks for subjects and lessons. After the insert the whole table is
        ' reloaded to fetch the new user by name.
        If LoadStyles().ContainsKey(name) Then Return Nothing
        Dim parameters As New Dictionary(Of String, Object)
        parameters.Add("@name", name)
        _database.ExecuteNonQuery("INSERT INTO tabUser ([User]) VALUES (@name)", parameters)
        Return LoadStyles()(name)
    End Function

#End Region

#Region "Subjects"

    Friend Function LoadSubjects(ByVal userId As Integer) As SortedList(Of String, Queries.Subject)
        Dim result As New SortedList(Of String, Queries.Subject)
        ' The query reads the whole table. QueryRows then keeps only rows whose User equals
        ' userId, so the filtering happens in memory.
        For Each row As DataRow In QueryRows("SELECT * FROM tabSubject ORDER BY Subject", "User", userId)
            Dim subject As Queries.Subject = ReadSubject(row)
            If Not result.ContainsKey(subject.Caption) Then result.Add(subject.Caption, subject)
        Next
        Return result
    End Function

    Friend Function FindSubject(ByVal id As Integer) As Queries.Subject
        ' Returns the first row whose id matches, or Nothing when no row does.
        For Each row As DataRow In QueryRows("SELECT * FROM tabSubject", "id", id)
            Return ReadSubject(row)
        Next
        Return Nothing
    End Function

    Friend Function CountAllSubjects() As Integer
        ' Counts subjects across all users, not just one.
        Return _database.GetCount("SELECT COUNT(id) FROM tabSubject")
    End Function

    ''' <summary>Adds a subject for its user (Index); returns the new id, 0 when the user has a subject of that name.</summary>
    Friend Function BuildFilterSql(ByVal subject As Queries.Subject) As Integer
        Dim parameters As New Dictionary(Of String, Object)
        parameters.Add("@user", subject.Index)
        parameters.Add("@name", subject.Caption)
        ' A name counts as taken when it matches ignoring case, so "Math" blocks "math" for the
        ' same user. Other users' subjects are not checked.
        For Each row As DataRow In QueryRows("SELECT * FROM tabSubject", "User", subject.Index)
            If String.Compare(row("Subject").ToString(), subject.Caption, True) = 0 Then Return 0
        Next
        _database.ExecuteNonQuery("INSERT INTO tabSubject ([User], Subject) VALUES (@user, @name)", parameters)
        ' The new id is read as MAX(id) after the insert. This relies on the new row holding the
        ' largest id. The id is written back to subject.Depth before being returned.
        subject.Depth = _database.GetCount("SELECT MAX(id) FROM tabSubject")
        Return subject.Depth
    End Function

    ''' <summary>
    ''' Renames the subject whose id is in Depth without checking for a duplicate name. Returns True
    ''' when a row changed.
    ''' </summary>
    Friend Function ExecuteUpdate(ByVal subject As Queries.Subject) As Boolean
        Dim parameters As New Dictionary(Of String, Object)
        parameters.Add("@name", subject.Caption)
        parameters.Add("@id", subject.Depth)
        Return _database.ExecuteNonQuery("UPDATE tabSubject SET Subject = @name WHERE id = @id", parameters) > 0
    End Function

    Friend Function DeleteSubject(ByVal id As Integer) As Boolean
        Dim parameters As New Dictionary(Of String, Object)
        parameters.Add("@id", id)
        ' Cards are deleted first, then lessons, then the subject, so no step removes a parent
        ' while its children remain. Only the last delete decides the return value.
        _database.ExecuteNonQuery("DELETE FROM tabCard WHERE Lesson IN (SELECT id FROM tabLesson WHERE Subject = @id)", parameters)
        _database.ExecuteNonQuery("DELETE FROM tabLesson WHERE Subject = @id", parameters)
        Return _database.ExecuteNonQuery("DELETE FROM tabSubject WHERE id = @id", parameters) > 0
    End Function

    Private Function ReadSubject(ByVal row As DataRow) As Queries.Subject
        Dim subject As New Queries.Subject()
        subject.Depth = CInt(row("id"))
        subject.Caption = row("Subject").ToString()
        subject.Index = CInt(row("User"))
        Return subject
    End Function

#End Region

#Region "Lessons"

    Friend Function LoadLessons(ByVal subjectId As Integer) As SortedList(Of String, App.Settings.AppOptions)
        Dim result As New SortedList(Of String, App.Settings.AppOptions)
        ' Maps Timeout from id, the label from Lesson, and Port from Subject. A repeated label
        ' keeps the first row.
        For Each row As DataRow In QueryRows("SELECT * FROM tabLesson ORDER BY Lesson", "Subject", subjectId)
            Dim lesson As New App.Settings.AppOptions()
            lesson.Timeout = CInt(row("id"))
            lesson.SetLabel(row("Lesson").ToString())
            lesson.Port = CInt(row("Subject"))
            If Not result.ContainsKey(lesson.GetLabel()) Then result.Add(lesson.GetLabel(), lesson)
        Next
        Return result
    End Function

    ''' <summary>Adds a lesson to its subject (Port); returns the new id, 0 when the subject has a lesson of that name.</summary>
    Friend Function InsertLesson(ByVal lesson As App.Settings.AppOptions) As Integer
        Dim parameters As New Dictionary(Of String, Object)
        parameters.Add("@subject", lesson.Port)
        parameters.Add("@name", lesson.GetLabel())
        ' Names are compared ignoring case, and only within the same subject (Port).
        For Each row As DataRow In QueryRows("SELECT * FROM tabLesson", "Subject", lesson.Port)
            If String.Compare(row("Lesson").ToString(), lesson.GetLabel(), True) = 0 Then Return 0
        Next
        _database.ExecuteNonQuery("INSERT INTO tabLesson (Lesson, Subject) VALUES (@name, @subject)", parameters)
        ' As with subjects, the new id is taken as MAX(id) after the insert and stored in Timeout.
        lesson.Timeout = _database.GetCount("SELECT MAX(id) FROM tabLesson")
        Return lesson.Timeout
    End Function

    ''' <summary>
    ''' Can move a lesson to another subject through Port; no duplicate-name check is made.
    ''' </summary>
    Friend Function UpdateLesson(ByVal lesson As App.Settings.AppOptions) As Boolean
        Dim parameters As New Dictionary(Of String, Object)
        parameters.Add("@name", lesson.GetLabel())
        parameters.Add("@subject", lesson.Port)
        parameters.Add("@id", lesson.Timeout)
        Return _database.ExecuteNonQuery("UPDATE tabLesson SET Lesson = @name, Subject = @subject WHERE id = @id", parameters) > 0
    End Function

    ''' <summary>Deletes a lesson and its cards.</summary>
    Friend Function StyleExists(ByVal id As Integer) As Boolean
        Dim parameters As New Dictionary(Of String, Object)
        parameters.Add("@id", id)
        ' Cards go before the lesson. The Boolean reflects only whether the lesson row was
        ' removed.
        _database.ExecuteNonQuery("DELETE FROM tabCard WHERE Lesson = @id", parameters)
        Return _database.ExecuteNonQuery("DELETE FROM tabLesson WHERE id = @id", parameters) > 0
    End Function

#End Region

#Region "Cards"

    ''' <summary>Stores a new card in its lesson (Port); returns the new id.</summary>
    Friend Function BuildRecordScript(ByVal card As Domain.Card) As Integer
        ' Writes all 21 values from CardParameters. The new id is then read as MAX(id) into
        ' Position, relying on the new row holding the largest id.
        _database.ExecuteNonQuery("INSERT INTO tabCard (Lesson, Question, Answer, rtfQuestion, rtfAnswer, [Level], LastDate, NextDate, Reverse, PicOwner, SoundOwner, MediaFileQuestion, MediaFileAnswer, PictureFileQuestion, PictureFileAnswer, Repetition, Uncorrect, ModifycationDate, OriginDate, LicenceId, BandId) " & _
            "VALUES (@lesson, @question, @answer, @rtfQuestion, @rtfAnswer, @level, @lastDate, @nextDate, @reverse, @picOwner, @soundOwner, @mediaQuestion, @mediaAnswer, @pictureQuestion, @pictureAnswer, @repetition, @uncorrect, @modified, @created, @licence, @band)", CardParameters(card))
        card.Position = _database.GetCount("SELECT MAX(id) FROM tabCard")
        Return CInt(card.Position)
    End Function

    ''' <summary>Saves an edited card: texts, rich texts, pictures, sounds and change date; returns the rows changed.</summary>
    Friend Function UpdateCardRecord(ByVal card As Domain.Card) As Integer
        ' CardParameters supplies more names than this statement uses. Only the text, rich text,
        ' media and picture fields and the change date are written.
        Dim parameters As Dictionary(Of String, Object) = CardParameters(card)
        parameters.Add("@id", card.Position)
        Return _database.ExecuteNonQuery("UPDATE tabCard SET Question = @question, Answer = @answer, rtfQuestion = @rtfQuestion, rtfAnswer = @rtfAnswer, PicOwner = @picOwner, SoundOwner = @soundOwner, MediaFileQuestion = @mediaQuestion, MediaFileAnswer = @mediaAnswer, PictureFileQuestion = @pictureQuestion, PictureFileAnswer = @pictureAnswer, ModifycationDate = @modified WHERE id = @id", parameters)
    End Function

    ''' <summary>Saves a learning result: the level (at most 6), the next date, the repetition and error counts.</summary>
    Friend Function SaveCardSettings(ByVal card As Domain.Card) As Integer
        ' Retries is clamped to 1 through 6 before anything else. For example, 0 becomes 1 and is
        ' due tomorrow, while 4 is due in 8 days.
        If card.Retries > 6 Then card.Retries = 6
        If card.Retries < 1 Then card.Retries = 1
        card.LastUpdated = Now
        card.TodayDate = Today.AddDays(NextInterval(card.Retries))
        ' The repetition count rises on every save. The parameters are built after these changes
        ' so that @level and @repetition carry the clamped and incremented values.
        card.Offset += 1
        Dim parameters As Dictionary(Of String, Object) = CardParameters(card)
        parameters.Add("@id", card.Position)
        Return _database.ExecuteNonQuery("UPDATE tabCard SET [Level] = @level, LastDate = @lastDate, NextDate = @nextDate, Repetition = @repetition, Uncorrect = @uncorrect WHERE id = @id", parameters)
    End Function

    ''' <summary>Days until a card of this level is due again: 1, 2, 4, 8, 16, 32.</summary>
    Friend Shared Function NextInterval(ByVal level As Integer) As Integer
        ' Out-of-range levels are clamped first: level 0 gives 2^0, which is 1 day, and level 9
        ' gives 2^5, which is 32 days.
        Return CInt(2 ^ (Math.Max(1, Math.Min(6, level)) - 1))
    End Function

    ''' <summary>Moves the cards to a level (0 to 6), due today; returns how many moved.</summary>
    Friend Function BuildParameterizedRows(ByVal ids() As Long, ByVal levels() As Integer, ByVal level As Integer) As Integer
        ' Each id gets its own statement and parameter dictionary. All of them share the same
        ' level and today's date. The level is not clamped here, and an empty ids array gives
        ' empty batches.
        Dim sqls(ids.Length - 1) As String
        Dim parameters(ids.Length - 1) As Dictionary(Of String, Object)
        For i As Integer = 0 To ids.Length - 1
            sqls(i) = "UPDATE tabCard SET [Level] = @level, NextDate = @nextDate WHERE id = @id"
            parameters(i) = New Dictionary(Of String, Object)
            parameters(i).Add("@level", level)
            parameters(i).Add("@nextDate", FormatDateTime(Today))
            parameters(i).Add("@id", ids(i))
        Next
        Return _database.ExecuteNonQueryBatch(sqls, parameters)
    End Function

    Private Function CardParameters(ByVal card As Domain.Card) As Dictionary(Of String, Object)
        Dim parameters As New Dictionary(Of String, Object)
        parameters.Add("@lesson", card.Port)
        parameters.Add("@question", card.Title)
        parameters.Add("@answer", card.Label)
        ' If with two arguments returns card.Salt unless it is Nothing, in which case it returns
        ' DBNull, so a missing rich text is stored as NULL.
        parameters.Add("@rtfQuestion", If(card.Salt, CObj(DBNull.Value)))
        parameters.Add("@rtfAnswer", If(card.Hash, CObj(DBNull.Value)))
        parameters.Add("@level", card.Retries)
        parameters.Add("@lastDate", card.FormatStamp)
        parameters.Add("@nextDate", card.FormatDate)
        ' The Boolean is stored as 1 or 0.
        parameters.Add("@reverse", If(card.Compressed, 1, 0))
        parameters.Add("@picOwner", card.Width)
        parameters.Add("@soundOwner", card.Height)
        parameters.Add("@mediaQuestion", card.Domain)
        parameters.Add("@mediaAnswer", card.Path)
        parameters.Add("@pictureQuestion", card.Server)
        parameters.Add("@pictureAnswer", card.Address)
        parameters.Add("@repetition", card.Offset)
        parameters.Add("@uncorrect", card.Length)
        parameters.Add("@modified", card.FormatCutoff)
        parameters.Add("@created", card.FormatCreated)
        parameters.Add("@licence", card.Version)
        parameters.Add("@band", card.Priority)
        Return parameters
    End Function

    ''' <summary>The rows of a query without values whose column holds the given value.</summary>
    Private Function QueryRows(ByVal sql As String, ByVal column As String, ByVal value As Integer) As DataRow()
        ' Loads every row of the query, then keeps those whose column converts to the given value,
        ' preserving the query's row order. CInt throws when the column holds DBNull.
        Return _database.getDataTByQuery(sql).Rows.Cast(Of DataRow)().Where(Function(row) CInt(row(column)) = value).ToArray()
    End Function

#End Region

End Class
End Namespace
