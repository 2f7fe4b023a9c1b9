Namespace Flashcards
Partial Friend Class CardRepository

    'ket qua la mot dictionary
    '1 - Card            key la LessonID
    '2 - Interaction     key la ID
    '3 - Example         key la ID
    '4 - Feedback        key la ID
    '5 - Reference       key la ID
    Friend Function GetGroupedCardsByLesson(ByVal lessonId As Integer, ByVal reverseMode As Integer) As Collections.Generic.SortedList(Of String, System.Collections.Generic.SortedList(Of String, Domain.Card))
        ' Builds one query text for the lesson from fixed fragments, lessonId, the current
        ' timestamp and the reverse fragment, runs it through _database.getDataTByQuery and sorts
        ' each card by its Retries value 1 to 5 into its own SortedList; only lists that received
        ' cards are put into the result, so a caller has to test for a bucket key before reading
        ' it.
        Dim query As String = ""

        Dim result As New System.Collections.Generic.SortedList(Of String, System.Collections.Generic.SortedList(Of String, Domain.Card))
        ' Each bucket is keyed by card.Position, so its cards come out in key order, not row
        ' order, and a Position seen twice makes SortedList.Add throw ArgumentException and abort
        ' the whole call.
        Dim cards As New System.Collections.Generic.SortedList(Of String, Domain.Card)
        Dim interactions As New System.Collections.Generic.SortedList(Of String, Domain.Card)
        Dim examples As New System.Collections.Generic.SortedList(Of String, Domain.Card)
        Dim feedbacks As New System.Collections.Generic.SortedList(Of String, Domain.Card)
        Dim references As New System.Collections.Generic.SortedList(Of String, Domain.Card)
        Dim table As System.Data.DataTable = Nothing
        Dim reverseFilter As String = ""

        ' reverseMode 1 appends the fixed fragment followed by 0, reverseMode 2 the same fragment
        ' followed by 1; any other value, 0 included, appends nothing.
        Select Case reverseMode
            Case 1
                reverseFilter = TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsAUgBlAHYAZQByAHMAZQBdACAAPQAgAA==") & 0
            Case 2
                reverseFilter = TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsAUgBlAHYAZQByAHMAZQBdACAAPQAgAA==") & 1
            Case Else
                reverseFilter = ""
        End Select

        ' The pieces are concatenated in a fixed order, reverseFilter after the other conditions
        ' and the closing fragment last, so a new condition belongs before the closing fragment.
        query = TextHelpers.DecodeBase64Unicode("UwBFAEwARQBDAFQAIAAqACAARgBSAE8ATQAgAHQAYQBiAEMAYQByAGQA")
        ' lessonId is turned into its decimal text by &, so lesson 42 adds the characters 42
        ' directly to the query.
        query = query & TextHelpers.DecodeBase64Unicode("IABXAEgARQBSAEUAIABbAEwAZQBzAHMAbwBuAF0AIAA9ACAA") & lessonId
        ' FormatCurrentTimestamp is called once while the text is built and its result sits
        ' between two fixed fragments, so the value reflects the build moment.
        query = query & TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATgBlAHgAdABEAGEAdABlAF0AIAA8AD0AIAAnAA==") & FormatCurrentTimestamp() & TextHelpers.DecodeBase64Unicode("JwA=")
        query = query & TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA8ACAANgA=")
        query = query & TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA+ACAAMAA=")
        query = query & reverseFilter
        query = query & TextHelpers.DecodeBase64Unicode("IABPAFIARABFAFIAIABCAFkAIABbAEwAZQB2AGUAbABdAA==")

        table = _database.getDataTByQuery(query)

        ' A Nothing table is turned into an ArgumentNullException here, so the loop below never
        ' sees Nothing.
        If table Is Nothing Then
            Throw New System.ArgumentNullException(TextHelpers.DecodeBase64Unicode("ZABhAHQAYQBUAGEAYgBsAGUA"))
        End If
        Dim counter As Integer = 0

        Dim card As Domain.Card
        For Each row As System.Data.DataRow In table.Rows
            counter += 1
            ' counter reaches 11 on rows 11, 22, 33 and so on, resets to 0 and yields to the
            ' message loop; other event handlers can therefore run while this loop is still
            ' filling the lists.
            If counter > 10 Then
                counter = 0
                System.Windows.Forms.Application.DoEvents()
            End If
            card = Nothing
            ' ReadCard turns the row into a card; its Retries value alone decides the bucket.
            card = Me.ReadCard(row)
            Select Case card.Retries
                Case 1
                    cards.Add(card.Position, card)
                Case 2
                    interactions.Add(card.Position, card)
                Case 3
                    examples.Add(card.Position, card)
                Case 4
                    feedbacks.Add(card.Position, card)
                Case 5
                    references.Add(card.Position, card)
                ' Retries 6, like 0 or any value above 6, matches no bucket here, so such cards
                ' are read but left out of the result.
                Case 6
                    'tam: khong co trang Mindset
            End Select
        Next row
        ' With no rows, or none with Retries 1 to 5, the result is an empty SortedList, never
        ' Nothing.
        If cards.Count > 0 Then
            result.Add(TextHelpers.DecodeBase64Unicode("MQA="), cards)
        End If
        If interactions.Count > 0 Then
            result.Add(TextHelpers.DecodeBase64Unicode("MgA="), interactions)
        End If
        If examples.Count > 0 Then
            result.Add(TextHelpers.DecodeBase64Unicode("MwA="), examples)
        End If
        If feedbacks.Count > 0 Then
            result.Add(TextHelpers.DecodeBase64Unicode("NAA="), feedbacks)
        End If
        If references.Count > 0 Then
            result.Add(TextHelpers.DecodeBase64Unicode("NQA="), references)
        End If

        ' The table is disposed only after every card has been read, and any exception from
        ' Dispose is swallowed so the built result is still returned.
        Try
            table.Dispose()
        Catch ex As System.Exception

        End Try

        Return result

    End Function

    ''' <summary>
    ''' Puts three session settings on _database, runs GetCardsByLesson while they are in place and
    ''' clears them in the Finally block, so they are reset to False and empty strings even when the
    ''' lookup throws.
    ''' </summary>
    Friend Function GetFilteredCards(ByVal lessonId As Integer, ByVal primaryFilter As String, ByVal secondaryFilter As String) As System.Collections.Generic.Dictionary(Of String, Domain.Card)
        ' The settings are applied before the call so that they are on _database when
        ' GetCardsByLesson queries it.
        _database.SetSessionMode(True)
        _database.SetSessionQuery(primaryFilter)
        _database.SetSessionEndQuery(secondaryFilter)
        Try
            Return Me.GetCardsByLesson(lessonId)
        Finally
            _database.SetSessionMode(False)
            _database.SetSessionQuery("")
            _database.SetSessionEndQuery("")
        End Try
    End Function

    ''' <summary>
    ''' Runs one query built from lessonId and two fixed fragments, with no timestamp or reverse
    ''' fragment, and returns the cards in a Dictionary keyed by Position.
    ''' </summary>
    Friend Function GetCardsByLesson(ByVal lessonId As Integer) As Collections.Generic.Dictionary(Of String, Domain.Card)
        Dim result As New System.Collections.Generic.Dictionary(Of String, Domain.Card)
        Dim table As System.Data.DataTable = Nothing
        Dim query As String = TextHelpers.DecodeBase64Unicode("UwBFAEwARQBDAFQAIAAqACAARgBSAE8ATQAgAHQAYQBiAEMAYQByAGQAIABXAEgARQBSAEUAIABbAEwAZQBzAHMAbwBuAF0AIAA9ACAA") & lessonId & TextHelpers.DecodeBase64Unicode("IABPAFIARABFAFIAIABCAFkAIABSAGUAdgBlAHIAcwBlACAARABFAFMAQwA=")
        table = _database.getDataTByQuery(query)
        If table Is Nothing Then
            Throw New System.ArgumentNullException(TextHelpers.DecodeBase64Unicode("ZABhAHQAYQBUAGEAYgBsAGUA"))
        End If
        Dim card As Domain.Card
        For Each row As System.Data.DataRow In table.Rows
            card = Nothing
            card = Me.ReadCard(row)
            ' A repeated Position keeps the first row returned and drops the later ones instead of
            ' throwing, unlike the SortedList loaders.
            If Not result.ContainsKey(card.Position) Then
                result.Add(card.Position, card)
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' Queries by lessonId with its own fixed text and fills each card field by field instead of
    ''' through ReadCard, returning a Dictionary keyed by Position.
    ''' </summary>
    Friend Function LoadCardDetails(ByVal lessonId As Integer) As Collections.Generic.Dictionary(Of String, Domain.Card)
        Dim result As New System.Collections.Generic.Dictionary(Of String, Domain.Card)
        Dim table As System.Data.DataTable = Nothing
        ' The selected columns are fixed in this text, so the name and index reads below must
        ' match them.
        Dim query As String = TextHelpers.DecodeBase64Unicode("UwBFAEwARQBDAFQAIABbAGkAZABdACwAIABbAFEAdQBlAHMAdABpAG8AbgBdACwAIABbAEEAbgBzAHcAZQByAF0ALAAgAFsAUgBlAHYAZQByAHMAZQBdACwAIABbAEwAZQB2AGUAbABdACwAIABbAEwAYQBzAHQARABhAHQAZQBdACwAIABbAE8AcgBpAGcAaQBuAEQAYQB0AGUAXQAsACAAWwBOAGUAeAB0AEQAYQB0AGUAXQAsACAAWwBMAGkAYwBlAG4AYwBlAEkAZABdACAARgBSAE8ATQAgAHQAYQBiAEMAYQByAGQAIABXAEgARQBSAEUAIABbAEwAZQBzAHMAbwBuAF0AIAA9ACAA") & lessonId & TextHelpers.DecodeBase64Unicode("IABPAFIARABFAFIAIABCAFkAIABSAGUAdgBlAHIAcwBlACAARABFAFMAQwA=")
        table = _database.getDataTByQuery(query)
        If table Is Nothing Then
            Throw New System.ArgumentNullException(TextHelpers.DecodeBase64Unicode("ZABhAHQAYQBUAGEAYgBsAGUA"))
        End If
        Dim card As Domain.Card
        For Each row As System.Data.DataRow In table.Rows
            card = New Domain.Card
            ' Position, TodayDate and CreatedAt are taken by column index 0, 8 and 22, so they
            ' depend on the column order of the returned table; the rest are read by column name.
            card.Position = CType(row(0), Long)
            card.Label = row(TextHelpers.DecodeBase64Unicode("QQBuAHMAdwBlAHIA")).ToString
            card.Title = row(TextHelpers.DecodeBase64Unicode("UQB1AGUAcwB0AGkAbwBuAA==")).ToString
            ' Each date is parsed from the field's text with CDate, so an empty or DBNull field
            ' throws InvalidCastException and ends the whole load.
            card.LastUpdated = CDate((row(TextHelpers.DecodeBase64Unicode("TABhAHMAdABEAGEAdABlAA==")).ToString))
            card.Retries = CInt((row(TextHelpers.DecodeBase64Unicode("TABlAHYAZQBsAA==")).ToString))
            card.TodayDate = CDate((row(8).ToString))
            card.CreatedAt = CDate((row(22).ToString))
            ' CBool is applied to the raw field value, so DBNull here throws InvalidCastException.
            card.Compressed = CBool(row(TextHelpers.DecodeBase64Unicode("UgBlAHYAZQByAHMAZQA=")))
            ' Trim removes surrounding whitespace from the stored value before it is kept as
            ' Version.
            card.Version = row(TextHelpers.DecodeBase64Unicode("TABpAGMAZQBuAGMAZQBJAGQA")).ToString().Trim()

            If Not result.ContainsKey(card.Position) Then
                result.Add(card.Position, card)
            End If
        Next
        Return result
    End Function

    'load tat ca card range, loai tru cac trang Minset, neu co
    'ket qua la mot dictionary
    '1 - Card            key la LessonID
    '2 - Interaction     key la ID
    '3 - Example         key la ID
    '4 - Feedback        key la ID
    '5 - Reference       key la ID
    Friend Function GetCardsByStage(ByVal lessonId As Integer, ByVal reverseMode As Integer, ByVal excludeMindset As Boolean, ByVal excludeNew As Boolean, ByVal filterIncorrect As Boolean, ByVal minIncorrect As Byte, ByVal levelMode As Byte, ByVal level As Byte, ByVal maxCount As Integer) As Collections.Generic.SortedList(Of String, System.Collections.Generic.SortedList(Of String, Domain.Card))
        ' Builds a lesson query whose optional parts follow the flags, caps the rows read with
        ' maxCount and sorts the cards into the same five bucket keys as GetGroupedCardsByLesson,
        ' but with its own Retries mapping and without the timestamp fragment.
        Dim query As String = ""
        Dim table As System.Data.DataTable
        Dim result As New System.Collections.Generic.SortedList(Of String, System.Collections.Generic.SortedList(Of String, Domain.Card))
        Dim cards As New System.Collections.Generic.SortedList(Of String, Domain.Card)
        Dim interactions As New System.Collections.Generic.SortedList(Of String, Domain.Card)
        Dim examples As New System.Collections.Generic.SortedList(Of String, Domain.Card)
        Dim feedbacks As New System.Collections.Generic.SortedList(Of String, Domain.Card)
        Dim references As New System.Collections.Generic.SortedList(Of String, Domain.Card)
        table = Nothing
        Dim reverseFilter As String = ""
        ' reverseMode is handled as in GetGroupedCardsByLesson: 1 and 2 add the fragment with 0 or
        ' 1, anything else nothing.
        Select Case reverseMode
            Case 1
                reverseFilter = TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsAUgBlAHYAZQByAHMAZQBdACAAPQAgAA==") & 0
            Case 2
                reverseFilter = TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsAUgBlAHYAZQByAHMAZQBdACAAPQAgAA==") & 1
            Case Else
                reverseFilter = ""
        End Select
        query = TextHelpers.DecodeBase64Unicode("UwBFAEwARQBDAFQAIAAqACAARgBSAE8ATQAgAHQAYQBiAEMAYQByAGQA")
        query = query & TextHelpers.DecodeBase64Unicode("IABXAEgARQBSAEUAIABbAEwAZQBzAHMAbwBuAF0AIAA9ACAA") & lessonId
        ' excludeNew controls both this fragment and, further down, whether Retries 0 cards enter
        ' the first bucket.
        If excludeNew Then
            query = query & TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA+ACAAMAA=")
        End If
        query = query & reverseFilter
        If excludeMindset Then
            query = query & TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA8ACAANgA=")
        End If
        If filterIncorrect Then
            ' minIncorrect is a Byte appended as decimal text, so a value of 3 adds 3; when
            ' filterIncorrect is False it is ignored.
            query = query & TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsAVQBuAGMAbwByAHIAZQBjAHQAXQAgAD4APQAgAA==") & minIncorrect
        End If
        ' levelMode 1 and 2 each append their own fragment followed by level; any other levelMode
        ' ignores level entirely.
        If levelMode = 1 Then
            query = query & TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA8AD0AIAA=") & level
        ElseIf levelMode = 2 Then
            query = query & TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA9ACAA") & level
        End If
        ' The closing fragment is added after every optional piece, whichever flags are set.
        query = query & TextHelpers.DecodeBase64Unicode("IABPAFIARABFAFIAIABCAFkAIABbAEwAZQB2AGUAbABdACAAQQBTAEMA")
        table = Me._database.getDataTByQuery(query)
        If table Is Nothing Then
            Throw New System.ArgumentNullException(TextHelpers.DecodeBase64Unicode("ZABhAHQAYQBUAGEAYgBsAGUA"))
        End If
        Dim card As Domain.Card
        Dim counter As Integer = 0
        Dim taken As Integer = 0
        For Each row As System.Data.DataRow In table.Rows
            counter += 1
            ' Same yield every 11 rows as in GetGroupedCardsByLesson.
            If counter > 10 Then
                counter = 0
                System.Windows.Forms.Application.DoEvents()
            End If
            ' taken counts every row reached, even ones whose card is later skipped; with maxCount
            ' 3, rows 1 to 3 are read and the fourth exits the loop, while maxCount 0 or below
            ' means no limit.
            If maxCount > 0 Then
                taken += 1
                If taken > maxCount Then
                    Exit For
                End If
            End If
            card = Nothing
            ' Each card is read with ReadCard only after the maxCount check, so a cut-off row is
            ' never converted.
            card = Me.ReadCard(row)
            Select Case card.Retries
                ' Retries 0 goes to the first bucket only when excludeNew is False.
                Case 0
                    If Not excludeNew Then
                        cards.Add(card.Position, card)
                    End If
                Case 1
                    cards.Add(card.Position, card)
                Case 2
                    interactions.Add(card.Position, card)
                Case 3
                    examples.Add(card.Position, card)
                Case 4
                    feedbacks.Add(card.Position, card)
                Case 5
                    references.Add(card.Position, card)
                ' Unlike the other grouped loaders, Retries 6 is kept here and shares the fifth
                ' bucket with Retries 5; values above 6 are still dropped.
                Case 6
                    references.Add(card.Position, card)
            End Select


        Next
        ' Only buckets that received cards are added, so with maxCount limiting the rows some keys
        ' may be absent.
        If cards.Count > 0 Then
            result.Add(TextHelpers.DecodeBase64Unicode("MQA="), cards)
        End If
        If interactions.Count > 0 Then
            result.Add(TextHelpers.DecodeBase64Unicode("MgA="), interactions)
        End If
        If examples.Count > 0 Then
            result.Add(TextHelpers.DecodeBase64Unicode("MwA="), examples)
        End If
        If feedbacks.Count > 0 Then
            result.Add(TextHelpers.DecodeBase64Unicode("NAA="), feedbacks)
        End If
        If references.Count > 0 Then
            result.Add(TextHelpers.DecodeBase64Unicode("NQA="), references)
        End If
        Return result
    End Function

    'load tat ca card range, loai tru cac trang Minset, neu co
    'ket qua la mot list of string, la cac Question lay ve
    Friend Function GetQuestionTexts(ByVal lessonId As Integer, ByVal reverseMode As Integer, ByVal excludeMindset As Boolean, ByVal filterIncorrect As Boolean, ByVal minIncorrect As Byte, ByVal levelMode As Byte, ByVal level As Byte) As System.Collections.Generic.List(Of String)
        ' Returns one text value per row as a List, in the row order of the returned table, with
        ' no DoEvents yield, no row limit and no bucketing.
        Dim query As String = ""

        Dim questions As New System.Collections.Generic.List(Of String)
        Dim table As System.Data.DataTable = Nothing
        Dim reverseFilter As String = ""
        Select Case reverseMode
            Case 1
                reverseFilter = TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsAUgBlAHYAZQByAHMAZQBdACAAPQAgAA==") & 0
            Case 2
                reverseFilter = TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsAUgBlAHYAZQByAHMAZQBdACAAPQAgAA==") & 1
            Case Else
                reverseFilter = ""
        End Select


        query = TextHelpers.DecodeBase64Unicode("UwBFAEwARQBDAFQAIABbAFEAdQBlAHMAdABpAG8AbgBdACAARgBSAE8ATQAgAHQAYQBiAEMAYQByAGQA")
        query = query & TextHelpers.DecodeBase64Unicode("IABXAEgARQBSAEUAIABbAEwAZQBzAHMAbwBuAF0AIAA9ACAA") & lessonId
        ' This fragment, which GetCardsByStage adds only when excludeNew is set, is appended here
        ' unconditionally.
        query = query & TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA+ACAAMAA=")
        query = query & reverseFilter
        If excludeMindset Then
            query = query & TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA8ACAANgA=")
        End If

        If filterIncorrect Then
            query = query & TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsAVQBuAGMAbwByAHIAZQBjAHQAXQAgAD4APQAgAA==") & minIncorrect
        End If

        If levelMode = 1 Then
            query = query & TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA8AD0AIAA=") & level
        ElseIf levelMode = 2 Then
            query = query & TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA9ACAA") & level
        End If
        query = query & TextHelpers.DecodeBase64Unicode("IABPAFIARABFAFIAIABCAFkAIABpAGQA")
        table = Me._database.getDataTByQuery(query)
        If table Is Nothing Then
            Throw New System.ArgumentNullException(TextHelpers.DecodeBase64Unicode("ZABhAHQAYQBUAGEAYgBsAGUA"))
        End If
        Dim row As System.Data.DataRow
        For Each row In table.Rows
            ' A DBNull value becomes an empty string through ToString, and repeated texts are all
            ' kept.
            questions.Add(row(TextHelpers.DecodeBase64Unicode("UQB1AGUAcwB0AGkAbwBuAA==")).ToString())
        Next
        Return questions
    End Function

    'load tat ca card range, loai tru cac trang Minset, neu co
    'ket qua la mot dictionary
    '1 - Card            key la LessonID
    '2 - Interaction     key la ID
    '3 - Example         key la ID
    '4 - Feedback        key la ID
    '5 - Reference       key la ID
    Friend Function GetGroupedCardsByCourse(ByVal subjectId As Integer, ByVal reverseMode As Integer) As Collections.Generic.SortedList(Of String, System.Collections.Generic.SortedList(Of String, Domain.Card))
        ' Same as GetGroupedCardsByLesson, including the timestamp fragment and the Retries 1 to 5
        ' buckets, but the rows are selected through subjectId rather than a single lessonId.
        Dim query As String = ""
        Dim result As New System.Collections.Generic.SortedList(Of String, System.Collections.Generic.SortedList(Of String, Domain.Card))
        Dim cards As New System.Collections.Generic.SortedList(Of String, Domain.Card)
        Dim interactions As New System.Collections.Generic.SortedList(Of String, Domain.Card)
        Dim examples As New System.Collections.Generic.SortedList(Of String, Domain.Card)
        Dim feedbacks As New System.Collections.Generic.SortedList(Of String, Domain.Card)
        Dim references As New System.Collections.Generic.SortedList(Of String, Domain.Card)
        Dim table As System.Data.DataTable = Nothing
        Dim reverseFilter As String = ""
        Select Case reverseMode
            Case 1
                reverseFilter = TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsAUgBlAHYAZQByAHMAZQBdACAAPQAgAA==") & 0
            Case 2
                reverseFilter = TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsAUgBlAHYAZQByAHMAZQBdACAAPQAgAA==") & 1
            Case Else
                reverseFilter = ""
        End Select


        query = TextHelpers.DecodeBase64Unicode("UwBFAEwARQBDAFQAIAAqACAARgBSAE8ATQAgAHQAYQBiAEMAYQByAGQA")
        query = query & TextHelpers.DecodeBase64Unicode("IABXAEgARQBSAEUAIABbAEwAZQBzAHMAbwBuAF0AIABJAE4A")
        query = query & TextHelpers.DecodeBase64Unicode("IAAoAFMARQBMAEUAQwBUACAAaQBkACAARgBSAE8ATQAgAHQAYQBiAEwAZQBzAHMAbwBuAA==")
        ' subjectId goes in as decimal text and is followed directly by a short fixed fragment,
        ' before the timestamp piece is added.
        query = query & TextHelpers.DecodeBase64Unicode("IABXAEgARQBSAEUAIABTAHUAYgBqAGUAYwB0ACAAPQAgAA==") & subjectId & TextHelpers.DecodeBase64Unicode("KQA=")
        query = query & TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATgBlAHgAdABEAGEAdABlAF0AIAA8AD0AIAAnAA==") & FormatCurrentTimestamp() & TextHelpers.DecodeBase64Unicode("JwA=")
        query = query & TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA8ACAANgA=")
        query = query & TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA+ACAAMAA=")
        query = query & reverseFilter
        query = query & TextHelpers.DecodeBase64Unicode("IABPAFIARABFAFIAIABCAFkAIABMAGUAcwBzAG8AbgA=")
        table = _database.getDataTByQuery(query)

        If table Is Nothing Then
            Throw New System.ArgumentNullException(TextHelpers.DecodeBase64Unicode("ZABhAHQAYQBUAGEAYgBsAGUA"))
        End If
        Dim counter As Integer = 0

        Dim card As Domain.Card
        For Each row As System.Data.DataRow In table.Rows
            counter += 1
            If counter > 10 Then
                counter = 0
                System.Windows.Forms.Application.DoEvents()
            End If
            card = Nothing
            card = Me.ReadCard(row)
            ' Bucket rules match GetGroupedCardsByLesson: Retries 1 to 5 each have a list and any
            ' other value, 6 included, is dropped.
            Select Case card.Retries
                Case 1
                    cards.Add(card.Position, card)
                Case 2
                    interactions.Add(card.Position, card)
                Case 3
                    examples.Add(card.Position, card)
                Case 4
                    feedbacks.Add(card.Position, card)
                Case 5
                    references.Add(card.Position, card)
                Case 6
                    'tam: khong co trang Mindset
            End Select
        Next row
        If cards.Count > 0 Then
            result.Add(TextHelpers.DecodeBase64Unicode("MQA="), cards)
        End If
        If interactions.Count > 0 Then
            result.Add(TextHelpers.DecodeBase64Unicode("MgA="), interactions)
        End If
        If examples.Count > 0 Then
            result.Add(TextHelpers.DecodeBase64Unicode("MwA="), examples)
        End If
        If feedbacks.Count > 0 Then
            result.Add(TextHelpers.DecodeBase64Unicode("NAA="), feedbacks)
        End If
        If references.Count > 0 Then
            result.Add(TextHelpers.DecodeBase64Unicode("NQA="), references)
        End If

        ' Disposed only after the buckets are built; a Dispose failure is ignored.
        Try
            table.Dispose()
        Catch ex As System.Exception

        End Try

        Return result

    End Function

    'load card range lien quan den mot mon hoc cu the
    'ket qua la mot sorted list
    Friend Function GetCardsBySubject(ByVal subjectId As Integer, ByVal reverseMode As Integer) As Collections.Generic.SortedList(Of String, Domain.Card)
        ' Returns one flat SortedList keyed by Position, chosen through subjectId and the reverse
        ' fragment only, with none of the other optional fragments, and cards of every Retries
        ' value are kept.
        Dim query As String = ""

        Dim result As New System.Collections.Generic.SortedList(Of String, Domain.Card)
        Dim table As System.Data.DataTable = Nothing
        Dim reverseFilter As String = ""

        Select Case reverseMode
            Case 1
                reverseFilter = TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsAUgBlAHYAZQByAHMAZQBdACAAPQAgAA==") & 0
            Case 2
                reverseFilter = TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsAUgBlAHYAZQByAHMAZQBdACAAPQAgAA==") & 1
            Case Else
                reverseFilter = ""
        End Select

        query = TextHelpers.DecodeBase64Unicode("UwBFAEwARQBDAFQAIAAqACAARgBSAE8ATQAgAHQAYQBiAEMAYQByAGQA")
        query = query & TextHelpers.DecodeBase64Unicode("IABXAEgARQBSAEUAIABbAEwAZQBzAHMAbwBuAF0AIABJAE4A")
        query = query & TextHelpers.DecodeBase64Unicode("IAAoAFMARQBMAEUAQwBUACAAaQBkACAARgBSAE8ATQAgAHQAYQBiAEwAZQBzAHMAbwBuAA==")
        query = query & TextHelpers.DecodeBase64Unicode("IABXAEgARQBSAEUAIABTAHUAYgBqAGUAYwB0ACAAPQAgAA==") & subjectId & TextHelpers.DecodeBase64Unicode("KQA=")
        query = query & reverseFilter
        query = query & TextHelpers.DecodeBase64Unicode("IABPAFIARABFAFIAIABCAFkAIABMAGUAcwBzAG8AbgA=")
        table = _database.getDataTByQuery(query)
        If table Is Nothing Then
            Throw New System.ArgumentNullException(TextHelpers.DecodeBase64Unicode("ZABhAHQAYQBUAGEAYgBsAGUA"))
        End If
        Dim card As Domain.Card
        For Each row As System.Data.DataRow In table.Rows
            card = Nothing
            card = Me.ReadCard(row)
            ' Add on a SortedList throws ArgumentException if two rows share a Position, which
            ' ends the load with no partial result.
            result.Add(card.Position, card)
        Next
        Return result
    End Function

End Class
End Namespace
