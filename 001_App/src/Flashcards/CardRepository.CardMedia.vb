' Builds query text by joining decoded fragments with numeric parameters or quote-escaped keys,
' runs it through _database.getDataTByQuery, and turns the DataTable that comes back into counts,
' raw tables, level-grouped card lists or sets of file names. LoadCardGroups reads each row
' through ReadCard and sorts the cards into buckets keyed by their position. The three file-name
' methods share one reading loop that keeps long, distinct column values. Methods that inspect the
' table throw ArgumentNullException when the query returns Nothing, while the three
' table-returning methods hand the result straight to the caller.
Namespace Flashcards
    Partial Class CardRepository

        ''' <summary>
        ''' list the cards of a subject, grouped by their memorization level
        ''' </summary>
        Friend Function LoadCardGroups(ByVal subjectId As Integer, _
                                       ByVal directionFilter As Integer, _
                                       ByVal belowMaxLevel As Boolean, _
                                       ByVal onlyStarted As Boolean, _
                                       ByVal filterIncorrect As Boolean, _
                                       ByVal minIncorrect As Byte, _
                                       ByVal levelMode As Byte, _
                                       ByVal levelValue As Byte, _
                                       ByVal numList As Integer) As SortedList(Of String, SortedList(Of String, Domain.Card))

            Dim s As String = ""
            ' Outer list maps a fixed group key to a sorted list of cards keyed by position text;
            ' only non-empty groups are added, so a query with no matching rows gives an empty
            ' list rather than Nothing.
            Dim result As New SortedList(Of String, SortedList(Of String, Domain.Card))
            'danh sach the nho thuoc nhung cap do nho
            Dim list0 As New SortedList(Of String, Domain.Card)
            Dim list1 As New SortedList(Of String, Domain.Card)
            Dim list2 As New SortedList(Of String, Domain.Card)
            Dim list3 As New SortedList(Of String, Domain.Card)
            ' Retries values 5 and 6 both end up in listOld, so one group holds two levels.
            Dim listOld As New SortedList(Of String, Domain.Card)
            Dim dtb As DataTable = Nothing
            Dim directionClause As String = ""
            ' Filter values 1 and 2 append the same decoded fragment followed by the digit 0 or 1;
            ' any other value, including 0 or a negative number, adds no direction condition at
            ' all.
            Select Case directionFilter
                Case 1
                    directionClause = TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsAUgBlAHYAZQByAHMAZQBdACAAPQAgAA==") & 0
                Case 2
                    directionClause = TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsAUgBlAHYAZQByAHMAZQBdACAAPQAgAA==") & 1
                Case Else
                    directionClause = ""
            End Select

            ' The text is assembled in a fixed order: base fragments, the subjectId and its
            ' closing fragment, each optional condition in turn, and one final fragment appended
            ' after every condition.
            s = TextHelpers.DecodeBase64Unicode("UwBFAEwARQBDAFQAIAAqACAARgBSAE8ATQAgAHQAYQBiAEMAYQByAGQA")
            s &= TextHelpers.DecodeBase64Unicode("IABXAEgARQBSAEUAIABbAEwAZQBzAHMAbwBuAF0AIABJAE4A")
            s &= TextHelpers.DecodeBase64Unicode("IAAoAFMARQBMAEUAQwBUACAAaQBkACAARgBSAE8ATQAgAHQAYQBiAEwAZQBzAHMAbwBuAA==")
            ' subjectId is an Integer concatenated as its decimal text, so only digits and a minus
            ' sign can enter the query from it.
            s = s & TextHelpers.DecodeBase64Unicode("IABXAEgARQBSAEUAIABTAHUAYgBqAGUAYwB0ACAAPQAgAA==") & subjectId & TextHelpers.DecodeBase64Unicode("KQA=")
            ' onlyStarted acts twice: it adds a condition here, and further down it keeps cards
            ' whose Retries is 0 out of list0.
            If onlyStarted Then
                s &= TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA+ACAAMAA=")
            End If
            s &= directionClause
            If belowMaxLevel Then
                s &= TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA8ACAANgA=")
            End If
            ' minIncorrect is a Byte, so the appended value is always between 0 and 255; it is
            ' ignored unless filterIncorrect is True.
            If filterIncorrect Then
                s = s & TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsAVQBuAGMAbwByAHIAZQBjAHQAXQAgAD4APQAgAA==") & minIncorrect
            End If
            ' levelMode 1 and 2 choose different fragments for levelValue; any other mode adds
            ' nothing and levelValue is not used.
            If levelMode = 1 Then
                s = s & TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA8AD0AIAA=") & levelValue
            ElseIf levelMode = 2 Then
                s = s & TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA9ACAA") & levelValue
            End If
            s &= TextHelpers.DecodeBase64Unicode("IABPAFIARABFAFIAIABCAFkAIABbAEwAZQB2AGUAbABdACAAQQBTAEMALAAgAEwAZQBzAHMAbwBuAA==")

            ' A query that returns Nothing becomes an ArgumentNullException instead of an empty
            ' result.
            dtb = _database.getDataTByQuery(s)
            If dtb Is Nothing Then : Throw New ArgumentNullException(TextHelpers.DecodeBase64Unicode("ZABhAHQAYQBUAGEAYgBsAGUA")) : End If

            ' numAdded throttles DoEvents: it rises with each row and resets once it passes 10, so
            ' messages are pumped on rows 11, 22, 33 and so on. Because DoEvents runs pending UI
            ' events mid-loop, other handlers can run before this method returns.
            Dim numAdded As Integer = 0 'so luong the dem
            Dim numCount As Integer = 0

            For Each r As DataRow In dtb.Rows
                Dim card As Domain.Card
                numAdded += 1
                If numAdded > 10 Then
                    numAdded = 0
                    System.Windows.Forms.Application.DoEvents()
                End If
                ' A positive numList caps how many rows are read. numCount rises before the test,
                ' so with numList = 3 rows 1 to 3 are processed and the loop exits on row 4. Zero
                ' or a negative number means no cap.
                If numList > 0 Then
                    numCount += 1
                    If numCount > numList Then
                        Exit For
                    End If
                End If
                card = Nothing
                ' ReadCard turns the row into a Domain.Card; the bucketing below uses its Retries,
                ' and its Position becomes the key.
                card = ReadCard(r)
                ' Retries picks the bucket: 0 (only when onlyStarted is False) and 1 share list0,
                ' 2 to 4 go to list1 to list3, and 5 and 6 share listOld; any other value drops
                ' the card. SortedList.Add throws ArgumentException if two cards in one bucket
                ' share a Position. Keys are strings, so "10" sorts before "2".
                Select Case card.Retries
                    Case 0
                        If Not onlyStarted Then
                            list0.Add(CStr(card.Position), card)
                        End If
                    Case 1
                        list0.Add(CStr(card.Position), card)
                    Case 2
                        list1.Add(CStr(card.Position), card)
                    Case 3
                        list2.Add(CStr(card.Position), card)
                    Case 4
                        list3.Add(CStr(card.Position), card)
                    Case 5
                        listOld.Add(CStr(card.Position), card)
                    Case 6
                        listOld.Add(CStr(card.Position), card)
                End Select
            Next

            ' Groups are added under fixed decoded keys in the order list0, list1, list2, list3,
            ' listOld, and empty ones are skipped, so callers must not assume every key exists.
            If list0.Count > 0 Then
                result.Add(TextHelpers.DecodeBase64Unicode("MQA="), list0)
            End If
            If list1.Count > 0 Then
                result.Add(TextHelpers.DecodeBase64Unicode("MgA="), list1)
            End If
            If list2.Count > 0 Then
                result.Add(TextHelpers.DecodeBase64Unicode("MwA="), list2)
            End If
            If list3.Count > 0 Then
                result.Add(TextHelpers.DecodeBase64Unicode("NAA="), list3)
            End If
            If listOld.Count > 0 Then
                result.Add(TextHelpers.DecodeBase64Unicode("NQA="), listOld)
            End If

            ' Any failure while disposing is swallowed, so the result that has already been built
            ' is still returned.
            Try
                dtb.Dispose()
            Catch ex As Exception

            End Try

            Return result
        End Function

        ''' <summary>
        ''' count the cards of a lesson
        ''' </summary>
        Friend Function CountCards(ByVal lessonId As Integer) As Integer
            Dim dtb As DataTable
            Dim s As String

            dtb = Nothing
            ' Fetches the matching rows and counts them on the client side; lessonId enters the
            ' text as its decimal form.
            s = TextHelpers.DecodeBase64Unicode("UwBFAEwARQBDAFQAIABbAEwAaQBjAGUAbgBjAGUASQBkAF0AIABGAFIATwBNACAAdABhAGIAQwBhAHIAZAA=")
            s = s & TextHelpers.DecodeBase64Unicode("IABXAEgARQBSAEUAIABbAEwAZQBzAHMAbwBuAF0AIAA9ACAA") & lessonId
            s = s & TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATABpAGMAZQBuAGMAZQBJAGQAXQAgAD4AIAAwAA==")

            dtb = _database.getDataTByQuery(s)

            ' A missing table raises ArgumentNullException rather than returning 0, so callers can
            ' tell a failed query from an empty lesson.
            If dtb Is Nothing Then
                Throw New ArgumentNullException(TextHelpers.DecodeBase64Unicode("ZABhAHQAYQBUAGEAYgBsAGUA"))
            End If

            Return dtb.Rows.Count
        End Function

        ''' <summary>
        ''' count the cards of a subject
        ''' </summary>
        Friend Function CountSubjectCards(ByVal subjectId As Integer) As Integer
            Dim dtb As DataTable
            Dim s As String

            s = ""
            dtb = Nothing
            ' Same pattern as CountCards with a longer multi-fragment query; the count is simply
            ' the number of rows returned, one per returned row.
            s = TextHelpers.DecodeBase64Unicode("UwBFAEwARQBDAFQAIAB0AGEAYgBDAGEAcgBkAC4AWwBMAGkAYwBlAG4AYwBlAEkAZABdAA==")
            s = s & TextHelpers.DecodeBase64Unicode("IABGAFIATwBNACAAKAAoAHQAYQBiAEMAYQByAGQA")
            s = s & TextHelpers.DecodeBase64Unicode("IABJAE4ATgBFAFIAIABKAE8ASQBOACAAdABhAGIATABlAHMAcwBvAG4A")
            s = s & TextHelpers.DecodeBase64Unicode("IABPAE4AIAB0AGEAYgBDAGEAcgBkAC4AWwBMAGUAcwBzAG8AbgBdACAAPQAgAHQAYQBiAEwAZQBzAHMAbwBuAC4AaQBkACkA")
            s = s & TextHelpers.DecodeBase64Unicode("IABJAE4ATgBFAFIAIABKAE8ASQBOACAAdABhAGIAUwB1AGIAagBlAGMAdAA=")
            s = s & TextHelpers.DecodeBase64Unicode("IABPAE4AIAB0AGEAYgBMAGUAcwBzAG8AbgAuAFsAUwB1AGIAagBlAGMAdABdACAAPQAgAHQAYQBiAFMAdQBiAGoAZQBjAHQALgBpAGQAKQA=")
            s = s & TextHelpers.DecodeBase64Unicode("IABXAEgARQBSAEUAIAB0AGEAYgBMAGUAcwBzAG8AbgAuAFsAUwB1AGIAagBlAGMAdABdACAAPQAgAA==") & subjectId
            s = s & TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAHQAYQBiAEMAYQByAGQALgBbAEwAaQBjAGUAbgBjAGUASQBkAF0AIAA+ACAAMAA=")

            dtb = _database.getDataTByQuery(s)

            If dtb Is Nothing Then
                Throw New ArgumentNullException(TextHelpers.DecodeBase64Unicode("ZABhAHQAYQBUAGEAYgBsAGUA"))
            End If

            Return dtb.Rows.Count
        End Function

        ''' <summary>
        ''' get the cards of a lesson
        ''' </summary>
        Friend Function GetLessonCards(ByVal lessonId As Integer) As DataTable
            Dim dtb As DataTable
            Dim s As String

            s = ""
            dtb = Nothing
            ' lessonId is spliced between two fragments. The table goes to the caller without a
            ' Nothing check and is not disposed here, so the caller owns it and must handle
            ' Nothing.
            s = TextHelpers.DecodeBase64Unicode("UwBFAEwARQBDAFQAIABbAGkAZABdACwAIABbAFEAdQBlAHMAdABpAG8AbgBdACwAIABbAEEAbgBzAHcAZQByAF0ALAAgAFsATABlAHYAZQBsAF0ALAAgAFsATABpAGMAZQBuAGMAZQBJAGQAXQAgAEYAUgBPAE0AIAB0AGEAYgBDAGEAcgBkACAAVwBIAEUAUgBFACAAWwBMAGUAcwBzAG8AbgBdACAAPQAgAA==") & lessonId & TextHelpers.DecodeBase64Unicode("IABPAFIARABFAFIAIABCAFkAIABpAGQA")

            dtb = _database.getDataTByQuery(s)

            Return dtb
        End Function

        ''' <summary>
        ''' get the media and picture files of the cards of a lesson
        ''' </summary>
        Friend Function GetMediaCards(ByVal lessonId As Integer) As DataTable
            Dim dtb As DataTable
            Dim s As String

            s = ""
            dtb = Nothing
            ' Same shape as GetLessonCards: one query built around lessonId, with the table
            ' returned untouched and left for the caller to check and dispose.
            s = TextHelpers.DecodeBase64Unicode("UwBFAEwARQBDAFQAIABbAEwAZQB2AGUAbABdACwAIABbAE0AZQBkAGkAYQBGAGkAbABlAFEAdQBlAHMAdABpAG8AbgBdACwAIABbAE0AZQBkAGkAYQBGAGkAbABlAEEAbgBzAHcAZQByAF0ALAAgAFsAUABpAGMAdAB1AHIAZQBGAGkAbABlAFEAdQBlAHMAdABpAG8AbgBdACwAIABbAFAAaQBjAHQAdQByAGUARgBpAGwAZQBBAG4AcwB3AGUAcgBdACAARgBSAE8ATQAgAHQAYQBiAEMAYQByAGQAIABXAEgARQBSAEUAIABbAEwAZQBzAHMAbwBuAF0AIAA9ACAA") & lessonId & TextHelpers.DecodeBase64Unicode("IABPAFIARABFAFIAIABCAFkAIABbAEwAZQB2AGUAbABdAA==")

            dtb = _database.getDataTByQuery(s)

            Return dtb
        End Function

        ''' <summary>
        ''' get the media and picture files of the cards of all lessons of a subject
        ''' </summary>
        Friend Function GetLessonMediaCards(ByVal subjectId As Integer) As DataTable
            Dim dtb As DataTable
            Dim s As String

            s = ""
            dtb = Nothing
            ' Built from the same base-and-subjectId fragment pattern as LoadCardGroups, followed
            ' by one closing fragment; the table is returned without a Nothing check.
            s = TextHelpers.DecodeBase64Unicode("UwBFAEwARQBDAFQAIABbAEwAZQB2AGUAbABdACwAIABbAE0AZQBkAGkAYQBGAGkAbABlAFEAdQBlAHMAdABpAG8AbgBdACwAIABbAE0AZQBkAGkAYQBGAGkAbABlAEEAbgBzAHcAZQByAF0ALAAgAFsAUABpAGMAdAB1AHIAZQBGAGkAbABlAFEAdQBlAHMAdABpAG8AbgBdACwAIABbAFAAaQBjAHQAdQByAGUARgBpAGwAZQBBAG4AcwB3AGUAcgBdACAARgBSAE8ATQAgAHQAYQBiAEMAYQByAGQA")
            s = s & TextHelpers.DecodeBase64Unicode("IABXAEgARQBSAEUAIABbAEwAZQBzAHMAbwBuAF0AIABJAE4A")
            s = s & TextHelpers.DecodeBase64Unicode("IAAoAFMARQBMAEUAQwBUACAAaQBkACAARgBSAE8ATQAgAHQAYQBiAEwAZQBzAHMAbwBuAA==")
            s = s & TextHelpers.DecodeBase64Unicode("IABXAEgARQBSAEUAIABTAHUAYgBqAGUAYwB0ACAAPQAgAA==") & subjectId & TextHelpers.DecodeBase64Unicode("KQA=")
            s = s & TextHelpers.DecodeBase64Unicode("IABPAFIARABFAFIAIABCAFkAIABbAEwAZQB2AGUAbABdAA==")

            dtb = _database.getDataTByQuery(s)

            Return dtb
        End Function

        ''' <summary>
        ''' get the media and picture file names of the cards that have ID in listIDs
        ''' </summary>
        ''' <param name="listIDs">list of id</param>
        Friend Function GetCardMediaIds(ByVal listIDs() As Long) As Dictionary(Of String, String)

            Dim dtb As DataTable = Nothing
            Dim card As Domain.Card = Nothing
            ' Used as a set: keys are file names and every value is an empty string.
            Dim result As New Dictionary(Of String, String)
            Dim fileName As String = ""
            Dim s As String = TextHelpers.DecodeBase64Unicode("UwBFAEwARQBDAFQAIAB0AGEAYgBDAGEAcgBkAC4AWwBNAGUAZABpAGEARgBpAGwAZQBRAHUAZQBzAHQAaQBvAG4AXQAsACAAdABhAGIAQwBhAHIAZAAuAFsATQBlAGQAaQBhAEYAaQBsAGUAQQBuAHMAdwBlAHIAXQAsACAAdABhAGIAQwBhAHIAZAAuAFsAUABpAGMAdAB1AHIAZQBGAGkAbABlAFEAdQBlAHMAdABpAG8AbgBdACwAIAB0AGEAYgBDAGEAcgBkAC4AWwBQAGkAYwB0AHUAcgBlAEYAaQBsAGUAQQBuAHMAdwBlAHIAXQAgAEYAUgBPAE0AIAB0AGEAYgBDAGEAcgBkACAA")

            Dim numAdd As Integer = 0
            Dim i As Integer = 0

            ' Only positive ids are added. The first uses one fragment and each later one another,
            ' so for {5, 0, 9} the ids 5 and 9 are appended and numAdd ends at 2. listIDs must not
            ' be Nothing, because its Length is read first.
            For i = 0 To listIDs.Length - 1
                If listIDs(i) > 0 Then

                    If numAdd = 0 Then

                        s = s & TextHelpers.DecodeBase64Unicode("IABXAEgARQBSAEUAIAB0AGEAYgBDAGEAcgBkAC4AaQBkACAAPQAgAA==") & listIDs(i)

                    Else

                        s = s & TextHelpers.DecodeBase64Unicode("IABPAFIAIAB0AGEAYgBDAGEAcgBkAC4AaQBkACAAPQAgAA==") & listIDs(i)

                    End If
                    numAdd += 1
                End If
            Next

            ' With no positive id the method returns Nothing, not an empty dictionary, and no
            ' query is run.
            If numAdd = 0 Then
                Return Nothing
            End If


            dtb = _database.getDataTByQuery(s)

            If dtb Is Nothing Then
                Throw New ArgumentNullException(TextHelpers.DecodeBase64Unicode("ZABhAHQAYQBUAGEAYgBsAGUA"))
            End If

            Dim columnIndex As Integer

            ' Reads columns 0 to 3 of each row. ToString turns DBNull into an empty string, which
            ' fails the length test. Only values of 32 characters or more are kept, and
            ' ContainsKey stores each name once even when several cards or columns share it.
            For Each r As DataRow In dtb.Rows

                columnIndex = 0

                Do
                    fileName = r.Item(columnIndex).ToString()
                    If fileName.Length >= 32 AndAlso _
                    Not result.ContainsKey(fileName) Then

                        result.Add(fileName, "")

                    End If
                    columnIndex += 1
                Loop Until columnIndex > 3

            Next

            Return result
        End Function

        ''' <summary>
        ''' get the media and picture file names of the cards that use one of the given file names
        ''' </summary>
        ''' <param name="listIDs">file names</param>
        Friend Function GetMediaIdsByKeys(ByVal listIDs As Dictionary(Of String, String)) As Dictionary(Of String, String)
            Dim dtb As DataTable = Nothing
            Dim card As Domain.Card = Nothing
            Dim result As New Dictionary(Of String, String)
            Dim fileName As String = ""

            ' Nothing or an empty dictionary returns Nothing before any query is built.
            If listIDs Is Nothing OrElse listIDs.Count = 0 Then
                Return Nothing
            End If

            Dim s As String = TextHelpers.DecodeBase64Unicode("UwBFAEwARQBDAFQAIAB0AGEAYgBDAGEAcgBkAC4AWwBNAGUAZABpAGEARgBpAGwAZQBRAHUAZQBzAHQAaQBvAG4AXQAsACAAdABhAGIAQwBhAHIAZAAuAFsATQBlAGQAaQBhAEYAaQBsAGUAQQBuAHMAdwBlAHIAXQAsACAAdABhAGIAQwBhAHIAZAAuAFsAUABpAGMAdAB1AHIAZQBGAGkAbABlAFEAdQBlAHMAdABpAG8AbgBdACwAIAB0AGEAYgBDAGEAcgBkAC4AWwBQAGkAYwB0AHUAcgBlAEYAaQBsAGUAQQBuAHMAdwBlAHIAXQAgAEYAUgBPAE0AIAB0AGEAYgBDAGEAcgBkACAA")

            Dim numAdd As Integer = 0

            ' Only the keys are read; the input values are ignored. Each key has its single quotes
            ' doubled, so a'b becomes a''b, and it is placed four times between quoted fragments.
            ' The first key uses a different leading fragment from the later ones.
            For Each l As String In listIDs.Keys
                Dim safeKey As String = l.Replace("'", "''")
                If numAdd = 0 Then

                    s = s & TextHelpers.DecodeBase64Unicode("IABXAEgARQBSAEUAIAB0AGEAYgBDAGEAcgBkAC4AWwBNAGUAZABpAGEARgBpAGwAZQBRAHUAZQBzAHQAaQBvAG4AXQAgAD0AIAAnAA==") & safeKey & _
                        TextHelpers.DecodeBase64Unicode("JwAgAE8AUgAgAHQAYQBiAEMAYQByAGQALgBbAE0AZQBkAGkAYQBGAGkAbABlAEEAbgBzAHcAZQByAF0AIAA9ACAAJwA=") & safeKey & _
                        TextHelpers.DecodeBase64Unicode("JwAgAE8AUgAgAHQAYQBiAEMAYQByAGQALgBbAFAAaQBjAHQAdQByAGUARgBpAGwAZQBRAHUAZQBzAHQAaQBvAG4AXQAgAD0AIAAnAA==") & safeKey & _
                        TextHelpers.DecodeBase64Unicode("JwAgAE8AUgAgAHQAYQBiAEMAYQByAGQALgBbAFAAaQBjAHQAdQByAGUARgBpAGwAZQBBAG4AcwB3AGUAcgBdACAAPQAgACcA") & safeKey & _
                        TextHelpers.DecodeBase64Unicode("JwA=")

                Else

                    s = s & TextHelpers.DecodeBase64Unicode("IABPAFIAIAB0AGEAYgBDAGEAcgBkAC4AWwBNAGUAZABpAGEARgBpAGwAZQBRAHUAZQBzAHQAaQBvAG4AXQAgAD0AIAAnAA==") & safeKey & _
                        TextHelpers.DecodeBase64Unicode("JwAgAE8AUgAgAHQAYQBiAEMAYQByAGQALgBbAE0AZQBkAGkAYQBGAGkAbABlAEEAbgBzAHcAZQByAF0AIAA9ACAAJwA=") & safeKey & _
                        TextHelpers.DecodeBase64Unicode("JwAgAE8AUgAgAHQAYQBiAEMAYQByAGQALgBbAFAAaQBjAHQAdQByAGUARgBpAGwAZQBRAHUAZQBzAHQAaQBvAG4AXQAgAD0AIAAnAA==") & safeKey & _
                        TextHelpers.DecodeBase64Unicode("JwAgAE8AUgAgAHQAYQBiAEMAYQByAGQALgBbAFAAaQBjAHQAdQByAGUARgBpAGwAZQBBAG4AcwB3AGUAcgBdACAAPQAgACcA") & safeKey & _
                        TextHelpers.DecodeBase64Unicode("JwA=")

                End If
                numAdd += 1
            Next

            If numAdd = 0 Then
                Return Nothing
            End If


            dtb = _database.getDataTByQuery(s)

            If dtb Is Nothing Then
                Throw New ArgumentNullException(TextHelpers.DecodeBase64Unicode("ZABhAHQAYQBUAGEAYgBsAGUA"))
            End If

            Dim columnIndex As Integer

            ' Same reading rules as GetCardMediaIds: columns 0 to 3, at least 32 characters, no
            ' duplicates. The result is a new dictionary, and the input is not changed.
            For Each r As DataRow In dtb.Rows

                columnIndex = 0

                Do
                    fileName = r.Item(columnIndex).ToString()
                    If fileName.Length >= 32 AndAlso _
                    Not result.ContainsKey(fileName) Then

                        result.Add(fileName, "")

                    End If
                    columnIndex += 1
                Loop Until columnIndex > 3

            Next

            Return result
        End Function

        ''' <summary>
        ''' get the media file names of the cards that have ID in listIDs and are used by no other card
        ''' </summary>
        ''' <param name="listIDs">list of id</param>
        Friend Function GetUnlinkedMediaIds(ByVal listIDs() As Long) As Dictionary(Of String, String)

            Dim dtb As DataTable = Nothing
            Dim card As Domain.Card = Nothing
            Dim result As New Dictionary(Of String, String)
            Dim fileName As String = ""
            Dim s As String = TextHelpers.DecodeBase64Unicode("UwBFAEwARQBDAFQAIAB0AGEAYgBDAGEAcgBkAC4AWwBNAGUAZABpAGEARgBpAGwAZQBRAHUAZQBzAHQAaQBvAG4AXQAsACAAdABhAGIAQwBhAHIAZAAuAFsATQBlAGQAaQBhAEYAaQBsAGUAQQBuAHMAdwBlAHIAXQAgAEYAUgBPAE0AIAB0AGEAYgBDAGEAcgBkACAA")

            Dim numAdd As Integer = 0
            Dim i As Integer = 0

            ' Id handling matches GetCardMediaIds: non-positive ids are skipped, and the first
            ' accepted id uses a different leading fragment from the later ones.
            For i = 0 To listIDs.Length - 1
                If listIDs(i) > 0 Then

                    If numAdd = 0 Then

                        s = s & TextHelpers.DecodeBase64Unicode("IABXAEgARQBSAEUAIAAoAHQAYQBiAEMAYQByAGQALgBpAGQAIAA9ACAA") & listIDs(i)

                    Else

                        s = s & TextHelpers.DecodeBase64Unicode("IABPAFIAIAB0AGEAYgBDAGEAcgBkAC4AaQBkACAAPQAgAA==") & listIDs(i)

                    End If
                    numAdd += 1
                End If
            Next

            ' The two trailing fragments are appended only when at least one id was added; with
            ' none, the method returns Nothing below without querying.
            If numAdd > 0 Then
                s &= TextHelpers.DecodeBase64Unicode("KQAgAEEATgBEACAAKAB0AGEAYgBDAGEAcgBkAC4AWwBNAGUAZABpAGEARgBpAGwAZQBRAHUAZQBzAHQAaQBvAG4AXQAgAE4ATwBUACAASQBOACAAKABTAEUATABFAEMAVAAgAHQAYQBiAEMAYQByAGQALgBbAE0AZQBkAGkAYQBGAGkAbABlAEEAbgBzAHcAZQByAF0AIABGAFIATwBNACAAdABhAGIAQwBhAHIAZAAgAFcASABFAFIARQAgAHQAYQBiAEMAYQByAGQALgBbAE0AZQBkAGkAYQBGAGkAbABlAEEAbgBzAHcAZQByAF0AIABOAE8AVAAgAEwASQBLAEUAIAAnACcAKQA=")
                s &= TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAHQAYQBiAEMAYQByAGQALgBbAE0AZQBkAGkAYQBGAGkAbABlAEEAbgBzAHcAZQByAF0AIABOAE8AVAAgAEkATgAgACgAUwBFAEwARQBDAFQAIAB0AGEAYgBDAGEAcgBkAC4AWwBNAGUAZABpAGEARgBpAGwAZQBRAHUAZQBzAHQAaQBvAG4AXQAgAEYAUgBPAE0AIAB0AGEAYgBDAGEAcgBkACAAVwBIAEUAUgBFACAAdABhAGIAQwBhAHIAZAAuAFsATQBlAGQAaQBhAEYAaQBsAGUAUQB1AGUAcwB0AGkAbwBuAF0AIABOAE8AVAAgAEwASQBLAEUAIAAnACcAKQApAA==")
            End If

            If numAdd = 0 Then
                Return Nothing
            End If


            dtb = _database.getDataTByQuery(s)

            If dtb Is Nothing Then
                Throw New ArgumentNullException(TextHelpers.DecodeBase64Unicode("ZABhAHQAYQBUAGEAYgBsAGUA"))
            End If

            Dim columnIndex As Integer

            For Each r As DataRow In dtb.Rows

                columnIndex = 0

                ' Only columns 0 and 1 are read here, under the same 32-character and duplicate
                ' rules as the other file-name methods.
                Do
                    fileName = r.Item(columnIndex).ToString()
                    If fileName.Length >= 32 AndAlso _
                    Not result.ContainsKey(fileName) Then

                        result.Add(fileName, "")

                    End If
                    columnIndex += 1
                Loop Until columnIndex > 1

            Next

            Return result
        End Function
    End Class
End Namespace
