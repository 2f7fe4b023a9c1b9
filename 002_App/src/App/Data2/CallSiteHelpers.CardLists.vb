' Reads records from the database through _database.blj and shapes them into lookup dictionaries,
' level-grouped sorted lists, a list of strings or a count. Every loader builds its query as text
' by joining fixed fragments decoded with Utilities.DecodeBase64Text with the caller's numbers. It
' runs the query with blj, throws ArgumentNullException when no table comes back, and maps each
' row, mostly through MapItem. The grouped loaders share one pattern: direction picks an extra
' fragment, optional filters go before the closing fragment, and rows are bucketed by Retries into
' five sorted lists. LoadFiltered is the only method here that changes state on _database: it sets
' three values before delegating to LoadRecordMap and resets them afterwards.
Imports Catalog

Namespace App.Data2
    Partial Friend Class CallSiteHelpers

#Region "Fields"

#End Region

        ''' <summary>
        ''' Sets three values on _database through blb, bld and ble, then delegates to
        ''' LoadRecordMap, so the shared query path runs with them in place. The Finally block puts
        ''' back False and empty strings whether the load returns or throws, so a later call on the
        ''' same _database does not inherit them. Any setter added here needs a matching reset in
        ''' the Finally block.
        ''' </summary>
        Friend Function LoadFiltered(ByVal lessonId As Integer, ByVal firstFilter As String, ByVal secondFilter As String) As Dictionary(Of String, UserSettings)
            Me._database.blb(True)
            Me._database.bld(firstFilter)
            Me._database.ble(secondFilter)
            Try
                ' The result is computed while the three values are set; Finally runs after it is
                ' produced and before the caller receives it.
                Return Me.LoadRecordMap(lessonId)
            Finally
                Me._database.blb(False)
                Me._database.bld("")
                Me._database.ble("")
            End Try
        End Function

        ''' <summary>
        ''' Returns one UserSettings per row for the lesson, keyed by the text of its Position. The
        ''' lesson id is joined into the query text as a number, not passed as a parameter. When two
        ''' rows map to the same Position, the first in the order the query returns is kept and
        ''' later ones are skipped silently, so the map can hold fewer entries than the table has
        ''' rows.
        ''' </summary>
        Friend Function LoadRecordMap(ByVal lessonId As Integer) As Dictionary(Of String, UserSettings)
            Dim result As New Dictionary(Of String, UserSettings)
            Dim table As DataTable = Nothing
            Dim query As String = Utilities.DecodeBase64Text("UwBFAEwARQBDAFQAIAAqACAARgBSAE8ATQAgAHQAYQBiAEMAYQByAGQAIABXAEgARQBSAEUAIABbAEwAZQBzAHMAbwBuAF0AIAA9ACAA") + lessonId.ToString + Utilities.DecodeBase64Text("IABPAFIARABFAFIAIABCAFkAIABSAGUAdgBlAHIAcwBlACAARABFAFMAQwA=")
            table = Me._database.blj(query)
            ' A Nothing table from blj surfaces as ArgumentNullException instead of an empty
            ' dictionary, so callers wanting an empty result must catch it; a table with no rows
            ' simply yields an empty dictionary.
            If table Is Nothing Then _
                Throw New ArgumentNullException(Utilities.DecodeBase64Text("ZABhAHQAYQBUAGEAYgBsAGUA"))

            For Each row As DataRow In table.Rows
                Dim item As UserSettings = Nothing
                ' MapItem builds the UserSettings from the row; the key below depends only on the
                ' Position it sets.
                item = Me.MapItem(row)

                ' CStr of the Long Position gives plain digits, for example Position 42 becomes
                ' key "42".
                If (Not result.ContainsKey(CStr(item.Position))) Then
                    result.Add(CStr(item.Position), item)
                End If
            Next

            Return result
        End Function

        ''' <summary>
        ''' Uses the same lesson lookup and first-wins keying as LoadRecordMap, but selects explicit
        ''' columns and fills UserSettings itself instead of calling MapItem. A column change
        ''' therefore has to be mirrored here separately from MapItem.
        ''' </summary>
        Friend Function LoadRecordMapDetailed(ByVal lessonId As Integer) As Dictionary(Of String, UserSettings)
            Dim result As New Dictionary(Of String, UserSettings)
            Dim table As DataTable = Nothing
            Dim query As String = Utilities.DecodeBase64Text("UwBFAEwARQBDAFQAIABbAGkAZABdACwAIABbAFEAdQBlAHMAdABpAG8AbgBdACwAIABbAEEAbgBzAHcAZQByAF0ALAAgAFsAUgBlAHYAZQByAHMAZQBdACwAIABbAEwAZQB2AGUAbABdACwAIABbAEwAYQBzAHQARABhAHQAZQBdACwAIABbAE8AcgBpAGcAaQBuAEQAYQB0AGUAXQAsACAAWwBOAGUAeAB0AEQAYQB0AGUAXQAsACAAWwBMAGkAYwBlAG4AYwBlAEkAZABdACAARgBSAE8ATQAgAHQAYQBiAEMAYQByAGQAIABXAEgARQBSAEUAIABbAEwAZQBzAHMAbwBuAF0AIAA9ACAA") + lessonId.ToString + Utilities.DecodeBase64Text("IABPAFIARABFAFIAIABCAFkAIABSAGUAdgBlAHIAcwBlACAARABFAFMAQwA=")
            table = Me._database.blj(query)
            If table Is Nothing Then _
                Throw New ArgumentNullException(Utilities.DecodeBase64Text("ZABhAHQAYQBUAGEAYgBsAGUA"))

            For Each row As DataRow In table.Rows
                Dim item As UserSettings = New UserSettings

                ' The id column is read by its literal name and converted with CLng, so a DBNull
                ' or non-numeric value throws InvalidCastException and aborts the whole load.
                item.Position = CLng(row.Item("id"))
                item.Label = row.Item(Utilities.DecodeBase64Text("QQBuAHMAdwBlAHIA")).ToString
                item.Title = row.Item(Utilities.DecodeBase64Text("UQB1AGUAcwB0AGkAbwBuAA==")).ToString
                ' Dates go through ToString and then CDate, which parses with the current culture,
                ' so a value that does not parse throws and stops the loop.
                item.LastUpdated = CDate(row.Item(Utilities.DecodeBase64Text("TABhAHMAdABEAGEAdABlAA==")).ToString)
                item.Retries = CInt(row.Item(Utilities.DecodeBase64Text("TABlAHYAZQBsAA==")).ToString)
                item.TodayDate = CDate(row.Item("").ToString)
                item.CreatedAt = CDate(row.Item("").ToString)
                ' CBool is applied to the raw cell value rather than to its text, unlike the
                ' neighbouring fields.
                item.Compressed = CBool(row.Item(Utilities.DecodeBase64Text("UgBlAHYAZQByAHMAZQA=")))
                ' Trimming keeps any stored padding out of Version.
                item.Version = row.Item(Utilities.DecodeBase64Text("TABpAGMAZQBuAGMAZQBJAGQA")).ToString.Trim
                If (Not result.ContainsKey(CStr(item.Position))) Then
                    result.Add(CStr(item.Position), item)
                End If
            Next

            Return result
        End Function

        ''' <summary>
        ''' Returns the lesson's rows grouped into up to five SortedLists by Retries; each group is
        ''' keyed by Position text, and the outer list uses one fixed key per group. The flags
        ''' choose optional filters: excludeNew, excludeMastered, filterErrors with minErrors, and
        ''' levelMode 1 or 2 with level. Any other levelMode adds no level filter. maxCount limits
        ''' how many rows are read, and zero or less means no limit.
        ''' </summary>
        Friend Function LoadOrderedGroups(ByVal lessonId As Integer, ByVal direction As Integer, ByVal excludeMastered As Boolean, ByVal excludeNew As Boolean, ByVal filterErrors As Boolean, ByVal minErrors As Byte, ByVal levelMode As Byte, ByVal level As Byte, ByVal maxCount As Integer) As SortedList(Of String, SortedList(Of String, UserSettings))
            Dim query As String = ""
            Dim groups As New SortedList(Of String, SortedList(Of String, UserSettings))
            ' Inner keys are strings, so with the default comparer "10" sorts before "9"; order
            ' within a group follows the text, not the number.
            Dim level1 As New SortedList(Of String, UserSettings)
            Dim level2 As New SortedList(Of String, UserSettings)
            Dim level3 As New SortedList(Of String, UserSettings)
            Dim level4 As New SortedList(Of String, UserSettings)
            Dim level5 As New SortedList(Of String, UserSettings)
            Dim table As DataTable = Nothing
            Dim reverseFilter As String = ""
            ' Direction 1 and 2 append the same fragment, ending in 0 or 1 respectively; any other
            ' value adds no restriction on that column.
            Select Case direction
                Case 1
                    reverseFilter = Utilities.DecodeBase64Text("IABBAE4ARAAgAFsAUgBlAHYAZQByAHMAZQBdACAAPQAgAA==") & CStr(0)
                Case 2
                    reverseFilter = Utilities.DecodeBase64Text("IABBAE4ARAAgAFsAUgBlAHYAZQByAHMAZQBdACAAPQAgAA==") & CStr(1)
                Case Else
                    reverseFilter = ""
            End Select
            query = Utilities.DecodeBase64Text("UwBFAEwARQBDAFQAIAAqACAARgBSAE8ATQAgAHQAYQBiAEMAYQByAGQA")
            ' Every filter fragment is appended after this lesson fragment and before the closing
            ' fragment added last, so a new filter must go before that final append.
            query += Utilities.DecodeBase64Text("IABXAEgARQBSAEUAIABbAEwAZQBzAHMAbwBuAF0AIAA9ACAA") & lessonId.ToString
            If excludeNew Then
                query += Utilities.DecodeBase64Text("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA+ACAAMAA=")
            End If
            query += reverseFilter
            If excludeMastered Then
                query += Utilities.DecodeBase64Text("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA8ACAANgA=")
            End If
            If filterErrors Then
                ' minErrors and level are Bytes, so their text is always digits from 0 to 255.
                query += Utilities.DecodeBase64Text("IABBAE4ARAAgAFsAVQBuAGMAbwByAHIAZQBjAHQAXQAgAD4APQAgAA==") + minErrors.ToString
            End If
            If levelMode = 1 Then
                query += Utilities.DecodeBase64Text("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA8AD0AIAA=") + level.ToString
            ElseIf levelMode = 2 Then
                query += Utilities.DecodeBase64Text("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA9ACAA") + level.ToString
            End If
            query += Utilities.DecodeBase64Text("IABPAFIARABFAFIAIABCAFkAIABbAEwAZQB2AGUAbABdACAAQQBTAEMA")
            ' A Nothing result throws below, before any bucket is filled.
            table = Me._database.blj(query)
            If table Is Nothing Then _
                Throw New ArgumentNullException(Utilities.DecodeBase64Text("ZABhAHQAYQBUAGEAYgBsAGUA"))

            ' tick drives Application.DoEvents once every 11 rows: it climbs to 11, exceeds 10 and
            ' is reset to 0. DoEvents lets pending window messages run mid-load, so UI handlers
            ' may execute before this method returns.
            Dim tick As Integer = 0
            Dim taken As Integer = 0
            For Each dtRow As DataRow In table.Rows
                tick += 1
                If tick > 10 Then
                    tick = 0
                    Application.DoEvents()
                End If
                ' taken counts rows read, not rows kept, because it rises before any bucketing, so
                ' rows dropped below still use up the limit. With maxCount 3, rows 1 to 3 are
                ' processed and the fourth row exits the loop.
                If maxCount > 0 Then
                    taken += 1
                    If taken > maxCount Then _
                        Exit For
                End If
                Dim item As UserSettings = Nothing
                item = Me.MapItem(dtRow)
                ' Retries picks the bucket: 0 goes to level1 unless excludeNew is set, and 1 also
                ' goes to level1. Values 2 to 4 each get their own list, while 5 and 6 share
                ' level5. Any other value is dropped.
                Select Case item.Retries
                    Case 0
                        If Not excludeNew Then
                            ' SortedList.Add throws ArgumentException on a duplicate key, so two
                            ' rows with the same Position in one bucket abort the load, unlike the
                            ' first-wins dictionaries above.
                            level1.Add(CStr(item.Position), item)
                        End If
                    Case 1
                        level1.Add(CStr(item.Position), item)
                    Case 2
                        level2.Add(CStr(item.Position), item)
                    Case 3
                        level3.Add(CStr(item.Position), item)
                    Case 4
                        level4.Add(CStr(item.Position), item)
                    Case 5
                        level5.Add(CStr(item.Position), item)
                    Case 6
                        level5.Add(CStr(item.Position), item)
                End Select
            Next
            ' Only non-empty buckets are added, so the outer list holds from zero to five entries,
            ' and callers cannot assume a given group is present.
            If level1.Count > 0 Then _
                groups.Add(Utilities.DecodeBase64Text("MQA="), level1)
            If level2.Count > 0 Then _
                groups.Add(Utilities.DecodeBase64Text("MgA="), level2)
            If level3.Count > 0 Then _
                groups.Add(Utilities.DecodeBase64Text("MwA="), level3)
            If level4.Count > 0 Then _
                groups.Add(Utilities.DecodeBase64Text("NAA="), level4)
            If level5.Count > 0 Then _
                groups.Add(Utilities.DecodeBase64Text("NQA="), level5)
            Return groups
        End Function

        ''' <summary>
        ''' Returns one column's text from each matching row of the lesson, in the order set by the
        ''' closing fragment. It takes the same direction, excludeMastered, filterErrors and
        ''' levelMode options as LoadOrderedGroups. It has no excludeNew flag and always appends the
        ''' fragment that LoadOrderedGroups adds only when excludeNew is True. Duplicates are kept,
        ''' and there is no row limit or DoEvents call.
        ''' </summary>
        Friend Function LoadIdentifiers(ByVal lessonId As Integer, ByVal direction As Integer, ByVal excludeMastered As Boolean, ByVal filterErrors As Boolean, ByVal minErrors As Byte, ByVal levelMode As Byte, ByVal level As Byte) As List(Of String)
            Dim query As String = ""
            Dim questions As New List(Of String)
            Dim table As DataTable = Nothing
            Dim reverseFilter As String = ""
            Select Case direction
                Case 1
                    reverseFilter = Utilities.DecodeBase64Text("IABBAE4ARAAgAFsAUgBlAHYAZQByAHMAZQBdACAAPQAgAA==") & CStr(0)
                Case 2
                    reverseFilter = Utilities.DecodeBase64Text("IABBAE4ARAAgAFsAUgBlAHYAZQByAHMAZQBdACAAPQAgAA==") & CStr(1)
                Case Else
                    reverseFilter = ""
            End Select
            query = Utilities.DecodeBase64Text("UwBFAEwARQBDAFQAIABbAFEAdQBlAHMAdABpAG8AbgBdACAARgBSAE8ATQAgAHQAYQBiAEMAYQByAGQA")
            query += Utilities.DecodeBase64Text("IABXAEgARQBSAEUAIABbAEwAZQBzAHMAbwBuAF0AIAA9ACAA") & lessonId.ToString
            query += Utilities.DecodeBase64Text("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA+ACAAMAA=")
            query += reverseFilter
            If excludeMastered Then
                query += Utilities.DecodeBase64Text("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA8ACAANgA=")
            End If
            If filterErrors Then
                query += Utilities.DecodeBase64Text("IABBAE4ARAAgAFsAVQBuAGMAbwByAHIAZQBjAHQAXQAgAD4APQAgAA==") + minErrors.ToString
            End If
            If levelMode = 1 Then
                query += Utilities.DecodeBase64Text("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA8AD0AIAA=") + level.ToString
            ElseIf levelMode = 2 Then
                query += Utilities.DecodeBase64Text("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA9ACAA") + level.ToString
            End If
            query += Utilities.DecodeBase64Text("IABPAFIARABFAFIAIABCAFkAIABpAGQA")

            table = Me._database.blj(query)
            If table Is Nothing Then _
                Throw New ArgumentNullException(Utilities.DecodeBase64Text("ZABhAHQAYQBUAGEAYgBsAGUA"))

            For Each dtRow As DataRow In table.Rows
                ' The cell is read through ToString, so DBNull values do not throw here; each row
                ' contributes exactly one list entry.
                questions.Add(dtRow.Item(Utilities.DecodeBase64Text("UQB1AGUAcwB0AGkAbwBuAA==")).ToString)
            Next

            Return questions
        End Function

        ''' <summary>
        ''' Groups rows across all lessons selected by a subquery on subjectId, bucketed by Retries
        ''' much like LoadOrderedGroups but with a fixed filter set. The fragments that
        ''' LoadOrderedGroups uses for excludeNew and excludeMastered are always appended here, plus
        ''' a comparison with the current time. There is no row limit.
        ''' </summary>
        Friend Function LoadLessonGroups(ByVal subjectId As Integer, ByVal direction As Integer) As SortedList(Of String, SortedList(Of String, UserSettings))
            Dim query As String = ""
            Dim groups As New SortedList(Of String, SortedList(Of String, UserSettings))
            Dim level1 As New SortedList(Of String, UserSettings)
            Dim level2 As New SortedList(Of String, UserSettings)
            Dim level3 As New SortedList(Of String, UserSettings)
            Dim level4 As New SortedList(Of String, UserSettings)
            Dim level5 As New SortedList(Of String, UserSettings)
            Dim table As DataTable = Nothing
            Dim reverseFilter As String = ""
            Select Case direction
                Case 1
                    reverseFilter = Utilities.DecodeBase64Text("IABBAE4ARAAgAFsAUgBlAHYAZQByAHMAZQBdACAAPQAgAA==") & CStr(0)
                Case 2
                    reverseFilter = Utilities.DecodeBase64Text("IABBAE4ARAAgAFsAUgBlAHYAZQByAHMAZQBdACAAPQAgAA==") & CStr(1)
                Case Else
                    reverseFilter = ""
            End Select
            query = Utilities.DecodeBase64Text("UwBFAEwARQBDAFQAIAAqACAARgBSAE8ATQAgAHQAYQBiAEMAYQByAGQA")
            query += Utilities.DecodeBase64Text("IABXAEgARQBSAEUAIABbAEwAZQBzAHMAbwBuAF0AIABJAE4A")
            query += Utilities.DecodeBase64Text("IAAoAFMARQBMAEUAQwBUACAAaQBkACAARgBSAE8ATQAgAHQAYQBiAEwAZQBzAHMAbwBuAA==")
            query += Utilities.DecodeBase64Text("IABXAEgARQBSAEUAIABTAHUAYgBqAGUAYwB0ACAAPQAgAA==") & subjectId.ToString & Utilities.DecodeBase64Text("KQA=")
            ' The text from FormatCurrentTime sits between two quote fragments, so its format must
            ' match what the database compares it with; it is taken once, when the query is built.
            query += Utilities.DecodeBase64Text("IABBAE4ARAAgAFsATgBlAHgAdABEAGEAdABlAF0AIAA8AD0AIAAnAA==") & Me.FormatCurrentTime() & Utilities.DecodeBase64Text("JwA=")
            query += Utilities.DecodeBase64Text("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA8ACAANgA=")
            query += Utilities.DecodeBase64Text("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA+ACAAMAA=")
            query += reverseFilter
            query += Utilities.DecodeBase64Text("IABPAFIARABFAFIAIABCAFkAIABMAGUAcwBzAG8AbgA=")
            table = Me._database.blj(query)
            If table Is Nothing Then _
                Throw New ArgumentNullException(Utilities.DecodeBase64Text("ZABhAHQAYQBUAGEAYgBsAGUA"))

            Dim tick As Integer = 0
            For Each dtRow As DataRow In table.Rows
                tick += 1
                If tick > 10 Then
                    tick = 0
                    Application.DoEvents()
                End If
                Dim item As UserSettings = Nothing
                item = Me.MapItem(dtRow)
                ' Only Retries 1 to 5 are kept: 6 has an empty branch, and 0 or any other value
                ' matches no case, so those rows are dropped without error.
                Select Case item.Retries
                    Case 1
                        level1.Add(CStr(item.Position), item)
                    Case 2
                        level2.Add(CStr(item.Position), item)
                    Case 3
                        level3.Add(CStr(item.Position), item)
                    Case 4
                        level4.Add(CStr(item.Position), item)
                    Case 5
                        level5.Add(CStr(item.Position), item)
                    Case 6
                End Select
            Next
            If level1.Count > 0 Then _
                groups.Add(Utilities.DecodeBase64Text("MQA="), level1)
            If level2.Count > 0 Then _
                groups.Add(Utilities.DecodeBase64Text("MgA="), level2)
            If level3.Count > 0 Then _
                groups.Add(Utilities.DecodeBase64Text("MwA="), level3)
            If level4.Count > 0 Then _
                groups.Add(Utilities.DecodeBase64Text("NAA="), level4)
            If level5.Count > 0 Then _
                groups.Add(Utilities.DecodeBase64Text("NQA="), level5)
            ' The table is disposed once grouping is done, and any exception from Dispose is
            ' swallowed so the groups are still returned.
            Try
                table.Dispose()
            Catch ex As Exception
            End Try

            Return groups

        End Function

        ''' <summary>
        ''' Returns every row of the subject's lessons, filtered only by direction, as one
        ''' SortedList keyed by Position text. With no first-wins check, a repeated Position makes
        ''' Add throw ArgumentException. Unlike the grouped loaders, this method does not dispose
        ''' the table.
        ''' </summary>
        Friend Function LoadSortedRecords(ByVal subjectId As Integer, ByVal direction As Integer) As SortedList(Of String, UserSettings)
            Dim query As String = ""
            Dim result As New SortedList(Of String, UserSettings)
            Dim table As DataTable = Nothing
            Dim reverseFilter As String = ""
            Select Case direction
                Case 1
                    reverseFilter = Utilities.DecodeBase64Text("IABBAE4ARAAgAFsAUgBlAHYAZQByAHMAZQBdACAAPQAgAA==") & CStr(0)
                Case 2
                    reverseFilter = Utilities.DecodeBase64Text("IABBAE4ARAAgAFsAUgBlAHYAZQByAHMAZQBdACAAPQAgAA==") & CStr(1)
                Case Else
                    reverseFilter = ""
            End Select
            query = Utilities.DecodeBase64Text("UwBFAEwARQBDAFQAIAAqACAARgBSAE8ATQAgAHQAYQBiAEMAYQByAGQA")
            query += Utilities.DecodeBase64Text("IABXAEgARQBSAEUAIABbAEwAZQBzAHMAbwBuAF0AIABJAE4A")
            query += Utilities.DecodeBase64Text("IAAoAFMARQBMAEUAQwBUACAAaQBkACAARgBSAE8ATQAgAHQAYQBiAEwAZQBzAHMAbwBuAA==")
            query += Utilities.DecodeBase64Text("IABXAEgARQBSAEUAIABTAHUAYgBqAGUAYwB0ACAAPQAgAA==") & subjectId.ToString & Utilities.DecodeBase64Text("KQA=")
            query += reverseFilter
            query += Utilities.DecodeBase64Text("IABPAFIARABFAFIAIABCAFkAIABMAGUAcwBzAG8AbgA=")
            table = Me._database.blj(query)
            If table Is Nothing Then _
                Throw New ArgumentNullException(Utilities.DecodeBase64Text("ZABhAHQAYQBUAGEAYgBsAGUA"))

            ' When direction is neither 1 nor 2, rows with either value of that column are
            ' included.
            For Each dtRow As DataRow In table.Rows
                Dim item As UserSettings = Nothing
                item = Me.MapItem(dtRow)
                result.Add(CStr(item.Position), item)
            Next
            Return result
        End Function

        ''' <summary>
        ''' Uses the same filters, row limit, DoEvents cadence and Retries bucketing as
        ''' LoadOrderedGroups. Rows come instead from all lessons selected by subjectId, the closing
        ''' fragment differs, and the table is disposed at the end with errors ignored.
        ''' </summary>
        Friend Function LoadOrderedGroupsByLesson(ByVal subjectId As Integer, ByVal direction As Integer, ByVal excludeMastered As Boolean, ByVal excludeNew As Boolean, ByVal filterErrors As Boolean, ByVal minErrors As Byte, ByVal levelMode As Byte, ByVal level As Byte, ByVal maxCount As Integer) As SortedList(Of String, SortedList(Of String, UserSettings))
            Dim query As String = ""
            Dim groups As New SortedList(Of String, SortedList(Of String, UserSettings))
            Dim level1 As New SortedList(Of String, UserSettings)
            Dim level2 As New SortedList(Of String, UserSettings)
            Dim level3 As New SortedList(Of String, UserSettings)
            Dim level4 As New SortedList(Of String, UserSettings)
            Dim level5 As New SortedList(Of String, UserSettings)
            Dim table As DataTable = Nothing
            Dim reverseFilter As String = ""
            Select Case direction
                Case 1
                    reverseFilter = Utilities.DecodeBase64Text("IABBAE4ARAAgAFsAUgBlAHYAZQByAHMAZQBdACAAPQAgAA==") & CStr(0)
                Case 2
                    reverseFilter = Utilities.DecodeBase64Text("IABBAE4ARAAgAFsAUgBlAHYAZQByAHMAZQBdACAAPQAgAA==") & CStr(1)
                Case Else
                    reverseFilter = ""
            End Select
            query = Utilities.DecodeBase64Text("UwBFAEwARQBDAFQAIAAqACAARgBSAE8ATQAgAHQAYQBiAEMAYQByAGQA")
            query += Utilities.DecodeBase64Text("IABXAEgARQBSAEUAIABbAEwAZQBzAHMAbwBuAF0AIABJAE4A")
            query += Utilities.DecodeBase64Text("IAAoAFMARQBMAEUAQwBUACAAaQBkACAARgBSAE8ATQAgAHQAYQBiAEwAZQBzAHMAbwBuAA==")
            query += Utilities.DecodeBase64Text("IABXAEgARQBSAEUAIABTAHUAYgBqAGUAYwB0ACAAPQAgAA==") & subjectId.ToString & Utilities.DecodeBase64Text("KQA=")
            If excludeNew Then
                query += Utilities.DecodeBase64Text("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA+ACAAMAA=")
            End If
            query += reverseFilter
            If excludeMastered Then
                query += Utilities.DecodeBase64Text("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA8ACAANgA=")
            End If
            If filterErrors Then
                query += Utilities.DecodeBase64Text("IABBAE4ARAAgAFsAVQBuAGMAbwByAHIAZQBjAHQAXQAgAD4APQAgAA==") + minErrors.ToString
            End If
            If levelMode = 1 Then
                query += Utilities.DecodeBase64Text("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA8AD0AIAA=") + level.ToString
            ElseIf levelMode = 2 Then
                query += Utilities.DecodeBase64Text("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA9ACAA") + level.ToString
            End If
            query += Utilities.DecodeBase64Text("IABPAFIARABFAFIAIABCAFkAIABbAEwAZQB2AGUAbABdACAAQQBTAEMALAAgAEwAZQBzAHMAbwBuAA==")
            table = Me._database.blj(query)
            If table Is Nothing Then _
                Throw New ArgumentNullException(Utilities.DecodeBase64Text("ZABhAHQAYQBUAGEAYgBsAGUA"))

            Dim tick As Integer = 0
            Dim taken As Integer = 0
            For Each dtRow As DataRow In table.Rows
                tick += 1
                If tick > 10 Then
                    tick = 0
                    Application.DoEvents()
                End If
                ' Because the limit stops the loop early, which rows are kept depends on the order
                ' in which the query returns them; changing the closing fragment changes which
                ' rows fit within maxCount.
                If maxCount > 0 Then
                    taken += 1
                    If taken > maxCount Then _
                        Exit For
                End If
                Dim item As UserSettings = Nothing
                item = Me.MapItem(dtRow)
                Select Case item.Retries
                    Case 0
                        If Not excludeNew Then
                            level1.Add(CStr(item.Position), item)
                        End If
                    Case 1
                        level1.Add(CStr(item.Position), item)
                    Case 2
                        level2.Add(CStr(item.Position), item)
                    Case 3
                        level3.Add(CStr(item.Position), item)
                    Case 4
                        level4.Add(CStr(item.Position), item)
                    Case 5
                        level5.Add(CStr(item.Position), item)
                    Case 6
                        level5.Add(CStr(item.Position), item)
                End Select
            Next
            If level1.Count > 0 Then _
                groups.Add(Utilities.DecodeBase64Text("MQA="), level1)
            If level2.Count > 0 Then _
                groups.Add(Utilities.DecodeBase64Text("MgA="), level2)
            If level3.Count > 0 Then _
                groups.Add(Utilities.DecodeBase64Text("MwA="), level3)
            If level4.Count > 0 Then _
                groups.Add(Utilities.DecodeBase64Text("NAA="), level4)
            If level5.Count > 0 Then _
                groups.Add(Utilities.DecodeBase64Text("NQA="), level5)

            Try
                table.Dispose()
            Catch ex As Exception
            End Try

            Return groups
        End Function

        ''' <summary>
        ''' Builds its query through ConcatThreeSecond, IntToTextSecond and ConcatTwoSecond instead
        ''' of plain concatenation, and runs it with LookupByNameThird on _database. It returns
        ''' GetRowCountSecond applied to GetTableRowsThird of the table.
        ''' </summary>
        Friend Function CountMatching(ByVal lessonId As Integer) As Integer
            Dim table As DataTable = Nothing
            Dim query As String = Nothing
            query = Utilities.DecodeBase64Text("UwBFAEwARQBDAFQAIABbAEwAaQBjAGUAbgBjAGUASQBkAF0AIABGAFIATwBNACAAdABhAGIAQwBhAHIAZAA=")
            ' The fragments are joined in order: base text, the lesson fragment with the id from
            ' IntToTextSecond, then the extra condition. Each DirectCast needs the helper to
            ' return an actual String here, or InvalidCastException is thrown.
            query = DirectCast(ConcatThreeSecond(query, Utilities.DecodeBase64Text("IABXAEgARQBSAEUAIABbAEwAZQBzAHMAbwBuAF0AIAA9ACAA"), IntToTextSecond(lessonId)), String)
            query = DirectCast(ConcatTwoSecond(query, Utilities.DecodeBase64Text("IABBAE4ARAAgAFsATABpAGMAZQBuAGMAZQBJAGQAXQAgAD4AIAAwAA==")), String)
            ' DirectCast needs LookupByNameThird to return a DataTable or Nothing; any other type
            ' throws InvalidCastException before the null check.
            table = DirectCast(LookupByNameThird(Me._database, query), DataTable)
            If table Is Nothing Then _
                Throw New ArgumentNullException(Utilities.DecodeBase64Text("ZABhAHQAYQBUAGEAYgBsAGUA"))

            Return GetRowCountSecond(GetTableRowsThird(table))
        End Function

    End Class
End Namespace
