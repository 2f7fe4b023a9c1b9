Imports System.IO

Namespace Interop
Partial Friend Class DataOperations

    ' Members the screens call that neither build's copy of this class holds.

    Private _pageIndex As Integer = 0

    Friend Sub New(ByVal repository As Flashcards.CardRepository)
        Me.New()
        _dataProvider = repository
    End Sub

    Private Function LoadEntries(ByVal lessonId As Integer, ByVal mode As Items.ItemKind) As SortedList(Of String, SortedList(Of String, Domain.Card))
        Return _dataProvider.GetGroupedCardsByLesson(lessonId, CInt(mode))
    End Function

    Private Function LoadEntriesFiltered(ByVal lessonId As Integer, ByVal mode As Items.ItemKind, ByVal excludeMindset As Boolean, ByVal excludeNew As Boolean, ByVal filterIncorrect As Boolean, ByVal minIncorrect As Byte, ByVal levelMode As Byte, ByVal level As Byte, ByVal maxCount As Integer) As SortedList(Of String, SortedList(Of String, Domain.Card))
        Return _dataProvider.GetCardsByStage(lessonId, CInt(mode), excludeMindset, excludeNew, filterIncorrect, minIncorrect, levelMode, level, maxCount)
    End Function

    ''' <summary>Saves the learning result of a card (level, next date, counts); returns the rows changed.</summary>
    Friend Function SaveLearningResult(ByVal card As Domain.Card, ByVal previous As Domain.Card) As Integer
        If Not card.Compressed OrElse previous Is Nothing Then Return _dataProvider.SaveCardSettings(card)
        Return _dataProvider.SaveCardSettings(card) + _dataProvider.SaveCardSettings(previous)
    End Function

    ''' <summary>Saves only the repetition and error counts of a card.</summary>
    Friend Function SaveRepetitionCounts(ByVal card As Domain.Card) As Integer
        Return _dataProvider.SaveRepetitionCounts(card)
    End Function

    ''' <summary>The full path of a stored media file.</summary>
    Friend Function GetMediaPath(ByVal storedName As String) As String
        Return Path.Combine(GetMediaFolder(), storedName)
    End Function

    Private Shared Function GetMediaFolder() As String
        Return Path.Combine(ErrorHandling2.ErrorReporter.GetAppDirectory(), "Media")
    End Function

    ''' <summary>Copies a sound or picture into the media folder; returns its stored name ("" on failure).</summary>
    Friend Function ImportSound(ByVal sourcePath As String, ByVal showErrors As Boolean) As String
        Try
            Directory.CreateDirectory(GetMediaFolder())
            Dim storedName As String = Guid.NewGuid().ToString("N") & Path.GetExtension(sourcePath)
            File.Copy(sourcePath, GetMediaPath(storedName), True)
            Return storedName
        Catch ex As Exception
            If showErrors Then MessageBox.Show(ex.Message)
            Return ""
        End Try
    End Function

    Friend Function ImportPicture(ByVal sourcePath As String, ByVal showErrors As Boolean) As String
        Return ImportSound(sourcePath, showErrors)
    End Function

    ''' <summary>Stores a new card in the current lesson, with its reversed copy when asked; -1 when the trial limit refuses either of them.</summary>
    Friend Function AddCard(ByVal card As Domain.Card) As Integer
        If IsOverCardLimit() Then
            Return -1
        End If
        If _currentBinding IsNot Nothing Then card.Port = _currentBinding.Timeout
        Dim stored As Integer = 0
        If Not card.Compressed Then
            _dataProvider.BuildRecordScript(card)
            stored += 1
        End If
        If card.Enabled OrElse card.Compressed Then
            If IsOverCardLimit() Then Return -1
            _dataProvider.BuildRecordScript(ReverseOf(card))
            stored += 1
        End If
        Return stored
    End Function

    ''' <summary>The trial's card limit: unlicensed, no card is added past ProductConfig.BufferSize.</summary>
    Private Function IsOverCardLimit() As Boolean
        Return _changeTracker IsNot Nothing AndAlso _changeTracker.GetStatus() <> Licensing2.LicenseStore.LicenseStatus.Licensed AndAlso _dataProvider.CountCards() >= Licensing.ProductConfig.BufferSize
    End Function

    ''' <summary>A copy of the card with question and answer sides (text, pictures, sounds) swapped.</summary>
    Friend Shared Function ReverseOf(ByVal card As Domain.Card) As Domain.Card
        Dim copy As New Domain.Card()
        copy.Port = card.Port
        copy.Title = card.Label
        copy.Label = card.Title
        copy.Salt = card.Hash
        copy.Hash = card.Salt
        copy.Server = card.Address
        copy.Address = card.Server
        copy.Domain = card.Path
        copy.Path = card.Domain
        copy.Width = If(card.Width <> 0, 0, 1)
        copy.Height = If(card.Height <> 0, 0, 1)
        copy.Retries = card.Retries
        copy.TodayDate = card.TodayDate
        copy.Compressed = True
        Return copy
    End Function

    ''' <summary>Adds a user (the start screen offers it on an empty database); Nothing when the name exists.</summary>
    Friend Function AddUser(ByVal name As String) As App.Reporting.ReportDocument
        _itemsByName = Nothing
        Return _dataProvider.InsertUser(name)
    End Function

    Friend Function GetLessonCards(ByVal lessonId As Integer) As DataTable
        Return _dataProvider.GetLessonCards(lessonId)
    End Function

    Friend Function GetLessonCardTable() As DataTable
        If _currentBinding Is Nothing Then Return New DataTable()
        Return _dataProvider.GetLessonCards(_currentBinding.Timeout)
    End Function

    Friend Function RemoveCards(ByVal ids() As Long) As Integer
        Return _dataProvider.RemoveCards(ids)
    End Function

    ''' <summary>Moves the cards to a level; level-0 cards are activated by moving them to 1.</summary>
    Friend Function FindCardIndex(ByVal ids() As Long, ByVal levels() As Integer, ByVal level As Integer) As Integer
        Return _dataProvider.BuildParameterizedRows(ids, levels, level)
    End Function

    ''' <summary>Adds the reversed copies of the cards (ids as keys) that have none yet.</summary>
    Friend Function CopyFilesWithProgress(ByVal owner As Object, ByVal subjectName As String, ByVal lessonName As String, ByVal ids As SortedList(Of String, String)) As Scanning.ScanState
        Dim state As New Scanning.ScanState()
        For Each key As String In ids.Keys
            If IsOverCardLimit() Then Exit For
            Dim card As Domain.Card = _dataProvider.FindCard(CInt(key))
            If card Is Nothing Then Continue For
            Dim reversed As Domain.Card = ReverseOf(card)
            reversed.Compressed = Not card.Compressed
            If _dataProvider.FindCardByLesson(card.Port, reversed.Label) IsNot Nothing AndAlso _dataProvider.FindCardByLesson(card.Port, reversed.Label).Title = reversed.Title Then
                state.Counter14 += 1
            Else
                reversed.Retries = 1
                _dataProvider.BuildRecordScript(reversed)
                state.Counter07 += 1
            End If
        Next
        Return state
    End Function

    ''' <summary>The lessons of the current subject, by name.</summary>
    Friend Function GetEntryIndex() As SortedList(Of String, App.Settings.AppOptions)
        If _activeTable Is Nothing Then Return New SortedList(Of String, App.Settings.AppOptions)
        _bindingsByName = _dataProvider.LoadLessons(_activeTable.Depth)
        Return _bindingsByName
    End Function

    Friend Function DeleteSubject(ByVal id As Integer) As Boolean
        _groupsByName = Nothing
        Return _dataProvider.DeleteSubject(id)
    End Function

    Friend Function LoadCard(ByVal id As Integer) As Domain.Card
        Return _dataProvider.FindCard(id)
    End Function

    Friend Function GetEditCardId() As Integer
        Return _selectedIndex
    End Function

    Friend Function GetCurrentCard() As Domain.Card
        If _selectedIndex < 0 Then Return Nothing
        Return _dataProvider.FindCard(_selectedIndex)
    End Function

    Friend Sub SetIndex(ByVal value As Integer)
        _pageIndex = value
    End Sub

    ''' <summary>Saves an edited card and updates its reversed counterpart (found by the old texts).</summary>
    Friend Function UpdateCard(ByVal card As Domain.Card, ByVal oldCard As Domain.Card, ByRef isNew As Boolean) As Integer
        Return _dataProvider.SaveCard(card, If(oldCard, card), isNew)
    End Function

    Friend Function ResetCardLevel(ByVal card As Domain.Card) As Integer
        card.Retries = 1
        Return _dataProvider.BuildParameterizedRows(New Long() {card.Position}, New Integer() {1}, 1)
    End Function

    Friend Function StoreMediaFile(ByVal sourcePath As String, ByVal overwrite As Boolean) As String
        Return ImportSound(sourcePath, False)
    End Function

    Friend Function GetCurrentSubjectName() As String
        Return GetPath()
    End Function

    Friend Function GetLessonTitle() As String
        Return GetPath()
    End Function

    ''' <summary>The question font size of the settings file (its "question#answer" entry).</summary>
    Friend Function GetQuestionFontSize() As Integer
        Return _fieldCount
    End Function

    Friend Function GetAnswerFontSize() As Integer
        Return _keyIndex
    End Function

End Class
End Namespace
