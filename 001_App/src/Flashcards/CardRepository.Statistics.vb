Namespace Flashcards

    Partial Friend Class CardRepository

        ''' <summary>
        ''' Sets the session mode and query on _database, reads through ReadStatistics, and then
        ''' resets both in the Finally block. The reset runs even when ReadStatistics throws, so
        ''' later queries on the same database object run without these session settings.
        ''' </summary>
        Friend Function QueryForUser(ByVal userId As String, ByVal query As String) As Dictionary(Of String, e.KeyRef)
            _database.SetSessionMode(True)
            _database.SetSessionQuery(query)

            Try
                Return Me.ReadStatistics(userId)
            Finally
                _database.SetSessionMode(False)
                _database.SetSessionQuery("")
            End Try
        End Function

        ''' <summary>
        ''' Builds one query from decoded fragments and runs it through getDataTByQuery. It then
        ''' turns each row into an e.KeyRef keyed by CreatedAt.ToString. The key text depends on the
        ''' current culture's date format. Two rows whose CreatedAt gives the same string collapse
        ''' into one entry.
        ''' </summary>
        Friend Function ReadStatistics(ByVal userId As String) As Dictionary(Of String, e.KeyRef)
            Dim table As DataTable
            Dim result As New Dictionary(Of String, e.KeyRef)
            table = Nothing
            Dim sql As String = ""
            sql = TextHelpers.DecodeBase64Unicode("UwBFAEwARQBDAFQAIAAqACAARgBSAE8ATQAgAHQAYQBiAFMAdABhAHQAaQBzAHQAaQBjAA==")
            ' CDbl throws InvalidCastException if userId is not numeric. The extra fragment and
            ' the raw userId text are appended only for values above zero. For "0" or "-1", the
            ' query runs without that fragment.
            If CDbl(userId) > 0 Then
                sql = sql & TextHelpers.DecodeBase64Unicode("IABXAEgARQBSAEUAIABbAFUAcwBlAHIASQBkAF0AIAA9ACAA") & userId
            End If
            sql &= TextHelpers.DecodeBase64Unicode("IABPAFIARABFAFIAIABCAFkAIABTAHQAYQByAHQAVABpAG0AZQA=")
            ' A Nothing result is turned into an ArgumentNullException, so callers get either a
            ' filled dictionary or an exception, never Nothing.
            table = _database.getDataTByQuery(sql)

            If table Is Nothing Then
                Throw New ArgumentNullException(TextHelpers.DecodeBase64Unicode("ZABhAHQAYQBUAGEAYgBsAGUA"))
            End If

            Dim row As DataRow
            Dim item As e.KeyRef
            For Each row In table.Rows
                item = New e.KeyRef
                ' Columns are read partly by name and partly by ordinal (4, 8 to 12, 15 and 16),
                ' so the column order of the result set matters as much as the names. CInt throws
                ' on a DBNull value, so one null cell in any of these columns aborts the whole
                ' read.
                item.Segment01 = CInt(row(TextHelpers.DecodeBase64Unicode("SQBkAA==")))
                item.Segment02 = CInt(row(TextHelpers.DecodeBase64Unicode("VQBzAGUAcgBJAGQA")))
                item.CreatedAt = CDate(row(TextHelpers.DecodeBase64Unicode("UwB0AGEAcgB0AFQAaQBtAGUA")))
                item.UpdatedAt = CDate(row(TextHelpers.DecodeBase64Unicode("RQBuAGQAVABpAG0AZQA=")))
                item.Segment03 = CInt(row(4))
                item.Segment04 = CInt(row(TextHelpers.DecodeBase64Unicode("TABlAHYAZQBsAEUAbgBkAEEAdgBnAA==")))
                item.Segment05 = CInt(row(TextHelpers.DecodeBase64Unicode("TABlAGEAcgBuAEQAdQByAGEAdABpAG8AbgA=")))
                item.Segment06 = CInt(row(TextHelpers.DecodeBase64Unicode("TgB1AG0ATwBmAEMAYQByAGQAcwBMAGUAYQByAG4AZQBkAA==")))
                item.Segment07 = CInt(row(8))
                item.Segment08 = CInt(row(9))
                ' Ordinals 10 to 12 go to Segment11 to Segment13, while ordinals 8 and 9 go to
                ' Segment07 and Segment08. Keep this pairing when editing, because the property
                ' numbers do not follow the ordinals.
                item.Segment11 = CInt(row(10))
                item.Segment12 = CInt(row(11))
                item.Segment13 = CInt(row(12))
                item.Segment09 = CInt(row(TextHelpers.DecodeBase64Unicode("TABlAGEAcgBuAGUAZABTAHUAYgBqAGUAYwB0AHMA")))
                item.Segment10 = CInt(row(TextHelpers.DecodeBase64Unicode("TABlAGEAcgBuAGUAZABMAGUAcwBzAG8AbgBzAA==")))
                ' Segment15 takes ordinal 15 and Segment14 takes ordinal 16.
                ' ReadStatisticsByPeriod uses the same mapping.
                item.Segment15 = CInt(row(15))
                item.Segment14 = CInt(row(16))

                ' On a duplicate key, the first row met in the query's order is kept and later
                ' ones are dropped silently.
                If Not result.ContainsKey(item.CreatedAt.ToString) Then
                    result.Add(item.CreatedAt.ToString, item)
                End If
            Next

            Return result
        End Function

        ''' <summary>
        ''' Reads rows for one user between two dates, mapped into e.KeyRef with the same column
        ''' layout as ReadStatistics. Unlike ReadStatistics, the user fragment is always appended,
        ''' and entries are keyed by Segment01 instead of the timestamp.
        ''' </summary>
        Friend Function ReadStatisticsByPeriod(ByVal userId As Integer, ByVal fromDate As Date, ByVal toDate As Date) As Dictionary(Of String, e.KeyRef)
            Dim result As Dictionary(Of String, e.KeyRef)
            Dim sql As String
            Dim table As DataTable
            Dim index As Integer
            result = New Dictionary(Of String, e.KeyRef)
            sql = ""
            table = Nothing
            index = -1

            sql = TextHelpers.DecodeBase64Unicode("UwBFAEwARQBDAFQAIAAqACAARgBSAE8ATQAgAHQAYQBiAFMAdABhAHQAaQBzAHQAaQBjACAA")
            sql = sql & TextHelpers.DecodeBase64Unicode("IABXAEgARQBSAEUAIABbAFUAcwBlAHIASQBkAF0AIAA9ACAA") & userId
            ' The lower bound comes from FormatDate on fromDate.Date, so any time of day on
            ' fromDate is dropped and the fixed suffix from FormatDate is used instead.
            sql = sql & TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsAUwB0AGEAcgB0AFQAaQBtAGUAXQAgAD4APQAgACcA") & FormatDate(fromDate.Date) & TextHelpers.DecodeBase64Unicode("JwA=")
            ' The upper bound is the last second of toDate's day. For example, a toDate at 14:20
            ' becomes midnight of the next day minus one second, which is 23:59:59 on the same
            ' day, and is then written with FormatDateTime.
            sql = sql & TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsARQBuAGQAVABpAG0AZQBdACAAPAA9ACAAJwA=") & FormatDateTime(toDate.Date.AddDays(1).AddSeconds(-1)) & TextHelpers.DecodeBase64Unicode("JwA=")

            sql &= TextHelpers.DecodeBase64Unicode("IABPAFIARABFAFIAIABCAFkAIABTAHQAYQByAHQAVABpAG0AZQA=")

            table = _database.getDataTByQuery(sql)

            If table Is Nothing Then
                Throw New ArgumentNullException(TextHelpers.DecodeBase64Unicode("ZABhAHQAYQBUAGEAYgBsAGUA"))
            End If

            Dim row As DataRow
            Dim item As e.KeyRef

            For Each row In table.Rows
                item = New e.KeyRef
                ' Segment01 is read here by ordinal 0, while ReadStatistics reads it by column
                ' name. Both rely on that column sitting first in the result.
                item.Segment01 = CInt(row(0))
                item.Segment02 = CInt(row(TextHelpers.DecodeBase64Unicode("VQBzAGUAcgBJAGQA")))
                item.CreatedAt = CDate(row(TextHelpers.DecodeBase64Unicode("UwB0AGEAcgB0AFQAaQBtAGUA")))
                item.UpdatedAt = CDate(row(TextHelpers.DecodeBase64Unicode("RQBuAGQAVABpAG0AZQA=")))
                item.Segment05 = CInt(row(TextHelpers.DecodeBase64Unicode("TABlAGEAcgBuAEQAdQByAGEAdABpAG8AbgA=")))
                item.Segment10 = CInt(row(TextHelpers.DecodeBase64Unicode("TABlAGEAcgBuAGUAZABMAGUAcwBzAG8AbgBzAA==")))
                item.Segment09 = CInt(row(TextHelpers.DecodeBase64Unicode("TABlAGEAcgBuAGUAZABTAHUAYgBqAGUAYwB0AHMA")))
                item.Segment03 = CInt(row(4))
                item.Segment04 = CInt(row(TextHelpers.DecodeBase64Unicode("TABlAHYAZQBsAEUAbgBkAEEAdgBnAA==")))
                item.Segment11 = CInt(row(10))
                item.Segment12 = CInt(row(11))
                item.Segment13 = CInt(row(12))
                item.Segment06 = CInt(row(TextHelpers.DecodeBase64Unicode("TgB1AG0ATwBmAEMAYQByAGQAcwBMAGUAYQByAG4AZQBkAA==")))
                item.Segment07 = CInt(row(8))
                item.Segment08 = CInt(row(9))
                item.Segment15 = CInt(row(15))
                item.Segment14 = CInt(row(16))

                ' Dictionary.Add throws ArgumentException if two rows share the same Segment01.
                ' ReadStatistics skips duplicates instead.
                result.Add(CStr(item.Segment01), item)
            Next

            Return result
        End Function

        ''' <summary>
        ''' Builds a query from decoded fragments joined with JoinTwoFragments and
        ''' JoinThreeFragments. The integer arguments are turned into text with IntToFragment. The
        ''' query runs through ResolveDataTableTextAlt, and its table is returned unchanged. Unlike
        ''' the two read methods, a Nothing table is not checked here, so callers must handle it.
        ''' </summary>
        Friend Function BuildReportTable(ByVal userId As Integer, ByVal fromDate As Date, ByVal toDate As Date, ByVal minIncorrect As Integer, ByVal minRepetitions As Integer, ByVal maxLevel As Integer) As DataTable
            Dim table As DataTable
            Dim sql As String
            Dim cards As SortedList(Of String, Domain.Card)

            sql = ""
            cards = New SortedList(Of String, Domain.Card)

            ' maxLevel is capped at 6 with no lower cap. For example, 10 becomes 6, while 3 or a
            ' negative value passes through unchanged.
            If maxLevel > 6 Then
                maxLevel = 6
            End If

            sql = TextHelpers.DecodeBase64Unicode("UwBFAEwARQBDAFQAIAB0AGEAYgBDAGEAcgBkAC4AaQBkACwAIAB0AGEAYgBTAHUAYgBqAGUAYwB0AC4AWwBTAHUAYgBqAGUAYwB0AF0AIABBAHMAIABGAGEAYwBoACwAIAB0AGEAYgBMAGUAcwBzAG8AbgAuAFsATABlAHMAcwBvAG4AXQAgAEEAUwAgAEwAZQBrAHQAaQBvAG4ALAAgAFsAUQB1AGUAcwB0AGkAbwBuAF0AIABBAHMAIABGAHIAYQBnAGUALAAgAFsAQQBuAHMAdwBlAHIAXQAgAEEAcwAgAEwA9gBzAHUAbgBnACwAIABbAE8AcgBpAGcAaQBuAEQAYQB0AGUAXQAgAEEAcwAgAEUAcgBzAHQAZQBsAGwAdAAsACAAWwBOAGUAeAB0AEQAYQB0AGUAXQAgAEEAcwAgAFsAQQBiAGYAcgBhAGcAZQBdACwAIABbAEwAZQB2AGUAbABdACwAIABbAFIAZQBwAGUAdABpAHQAaQBvAG4AXQAgAEEAcwAgAFcAaQBlAGQAZQByAGgAbwBsAHQALAAgAFsAVQBuAGMAbwByAHIAZQBjAHQAXQAgAEEAcwAgAEYAYQBsAHMAYwBoACwAIABbAFIAZQB2AGUAcgBzAGUAXQAgAEEAcwAgAFYAZQByAHQAYQB1AHMAYwBoAHQALAAgAHQAYQBiAEMAYQByAGQALgBbAEwAZQBzAHMAbwBuAF0A")
            sql = DirectCast(JoinTwoFragments(sql, TextHelpers.DecodeBase64Unicode("IABGAFIATwBNACAAKAAoAHQAYQBiAEMAYQByAGQA")), String)
            sql = DirectCast(JoinTwoFragments(sql, TextHelpers.DecodeBase64Unicode("IABJAE4ATgBFAFIAIABKAE8ASQBOACAAdABhAGIATABlAHMAcwBvAG4A")), String)
            sql = DirectCast(JoinTwoFragments(sql, TextHelpers.DecodeBase64Unicode("IABPAE4AIAB0AGEAYgBDAGEAcgBkAC4AWwBMAGUAcwBzAG8AbgBdACAAPQAgAHQAYQBiAEwAZQBzAHMAbwBuAC4AaQBkACkA")), String)
            sql = DirectCast(JoinTwoFragments(sql, TextHelpers.DecodeBase64Unicode("IABJAE4ATgBFAFIAIABKAE8ASQBOACAAdABhAGIAUwB1AGIAagBlAGMAdAA=")), String)
            sql = DirectCast(JoinTwoFragments(sql, TextHelpers.DecodeBase64Unicode("IABPAE4AIAB0AGEAYgBMAGUAcwBzAG8AbgAuAFsAUwB1AGIAagBlAGMAdABdACAAPQAgAHQAYQBiAFMAdQBiAGoAZQBjAHQALgBpAGQAKQA=")), String)
            sql = DirectCast(JoinThreeFragments(sql, TextHelpers.DecodeBase64Unicode("IABXAEgARQBSAEUAIAB0AGEAYgBTAHUAYgBqAGUAYwB0AC4AWwBVAHMAZQByAF0AIAA9ACAA"), IntToFragment(userId)), String)
            sql = DirectCast(JoinTwoFragments(sql, TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA+ACAAMAA=")), String)
            ' This fragment receives maxLevel + 1, not maxLevel. After the cap, an input of 10
            ' gives 7, and an input of 4 gives 5.
            sql = DirectCast(JoinThreeFragments(sql, TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA8ACAA"), IntToFragment(maxLevel + 1)), String)
            ' minIncorrect and minRepetitions are passed through unchanged, with no range check.
            sql = DirectCast(JoinThreeFragments(sql, TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsAVQBuAGMAbwByAHIAZQBjAHQAXQAgAD4AIAA="), IntToFragment(minIncorrect)), String)
            sql = DirectCast(JoinThreeFragments(sql, TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsAUgBlAHAAZQB0AGkAdABpAG8AbgBdACAAPgAgAA=="), IntToFragment(minRepetitions)), String)
            sql = DirectCast(JoinTwoFragments(sql, TextHelpers.DecodeBase64Unicode("IABPAFIARABFAFIAIABCAFkAIAB0AGEAYgBTAHUAYgBqAGUAYwB0AC4AWwBTAHUAYgBqAGUAYwB0AF0ALAAgAHQAYQBiAEwAZQBzAHMAbwBuAC4AWwBMAGUAcwBzAG8AbgBdACwAIABbAEwARQBWAEUATABdAA==")), String)

            table = DirectCast(ResolveDataTableTextAlt(Me._database, sql), DataTable)

            Return table
        End Function

        ''' <summary>
        ''' Builds an 11-part string in the order month, separator, day, separator, year, separator,
        ''' hour, separator, minute, separator, second. Each number is formatted with a decoded
        ''' format string, and the parts are joined by JoinStringArray.
        ''' </summary>
        Private Function FormatCurrentTimestamp() As String
            Dim parts As String()

            parts = New String(10) {}

            ' CurrentDateTimeAlt is called once for each component rather than once per method.
            parts(0) = CurrentDateTimeAlt().Month.ToString(TextHelpers.DecodeBase64Unicode("MAAwAA=="))
            parts(1) = TextHelpers.DecodeBase64Unicode("LwA=")
            parts(2) = CurrentDateTimeAlt().Day.ToString(TextHelpers.DecodeBase64Unicode("MAAwAA=="))
            parts(3) = TextHelpers.DecodeBase64Unicode("LwA=")
            parts(4) = CurrentDateTimeAlt().Year.ToString(TextHelpers.DecodeBase64Unicode("MAAwADAAMAA="))
            parts(5) = TextHelpers.DecodeBase64Unicode("IAA=")
            parts(6) = CurrentDateTimeAlt().Hour.ToString(TextHelpers.DecodeBase64Unicode("MAAwAA=="))
            parts(7) = TextHelpers.DecodeBase64Unicode("OgA=")
            parts(8) = CurrentDateTimeAlt().Minute.ToString(TextHelpers.DecodeBase64Unicode("MAAwAA=="))
            parts(9) = TextHelpers.DecodeBase64Unicode("OgA=")
            parts(10) = CurrentDateTimeAlt().Second.ToString(TextHelpers.DecodeBase64Unicode("MAAwAA=="))

            Return DirectCast(JoinStringArray(parts), String)
        End Function

        ''' <summary>
        ''' Uses only the month, day and year parts of the current time, in the same order as
        ''' FormatCurrentTimestamp, joined by JoinStringArrayAlt.
        ''' </summary>
        Private Function FormatCurrentDate() As String
            Dim parts As String()

            parts = New String(4) {}

            parts(0) = CurrentDateTimeThird().Month.ToString(TextHelpers.DecodeBase64Unicode("MAAwAA=="))
            parts(1) = TextHelpers.DecodeBase64Unicode("LwA=")
            parts(2) = CurrentDateTimeThird().Day.ToString(TextHelpers.DecodeBase64Unicode("MAAwAA=="))
            parts(3) = TextHelpers.DecodeBase64Unicode("LwA=")
            parts(4) = CurrentDateTimeThird().Year.ToString(TextHelpers.DecodeBase64Unicode("MAAwADAAMAA="))

            Return DirectCast(JoinStringArrayAlt(parts), String)
        End Function

        ''' <summary>
        ''' Writes value's month, day and year, then appends a fixed decoded suffix in place of the
        ''' time. Any time of day on value has no effect on the result.
        ''' </summary>
        Private Function FormatDate(ByVal value As Date) As String
            Dim parts As String()

            parts = New String(5) {}

            parts(0) = value.Month.ToString(TextHelpers.DecodeBase64Unicode("MAAwAA=="))
            parts(1) = TextHelpers.DecodeBase64Unicode("LwA=")
            parts(2) = value.Day.ToString(TextHelpers.DecodeBase64Unicode("MAAwAA=="))
            parts(3) = TextHelpers.DecodeBase64Unicode("LwA=")
            parts(4) = value.Year.ToString(TextHelpers.DecodeBase64Unicode("MAAwADAAMAA="))
            parts(5) = TextHelpers.DecodeBase64Unicode("IAAwADAAOgAwADAAOgAwADAA")

            Return DirectCast(JoinStringArrayThird(parts), String)
        End Function

        ''' <summary>
        ''' Writes every component of value down to seconds, with the same layout as
        ''' FormatCurrentTimestamp. Fractions of a second are not written, so values within the same
        ''' second give the same text.
        ''' </summary>
        Private Function FormatDateTime(ByVal value As Date) As String
            Dim parts As String()

            parts = New String(10) {}

            parts(0) = value.Month.ToString(TextHelpers.DecodeBase64Unicode("MAAwAA=="))
            parts(1) = TextHelpers.DecodeBase64Unicode("LwA=")
            parts(2) = value.Day.ToString(TextHelpers.DecodeBase64Unicode("MAAwAA=="))
            parts(3) = TextHelpers.DecodeBase64Unicode("LwA=")
            parts(4) = value.Year.ToString(TextHelpers.DecodeBase64Unicode("MAAwADAAMAA="))
            parts(5) = TextHelpers.DecodeBase64Unicode("IAA=")
            parts(6) = value.Hour.ToString(TextHelpers.DecodeBase64Unicode("MAAwAA=="))
            parts(7) = TextHelpers.DecodeBase64Unicode("OgA=")
            parts(8) = value.Minute.ToString(TextHelpers.DecodeBase64Unicode("MAAwAA=="))
            parts(9) = TextHelpers.DecodeBase64Unicode("OgA=")
            parts(10) = value.Second.ToString(TextHelpers.DecodeBase64Unicode("MAAwAA=="))

            Return DirectCast(JoinStringArrayFourth(parts), String)
        End Function

        ''' <summary>
        ''' These shared helpers take and return Object and convert with DirectCast or the VB
        ''' conversion functions. DirectCast does not convert; a runtime type other than the
        ''' expected one throws InvalidCastException. For example, ConcatStrings given an Integer
        ''' throws rather than turning it into text.
        ''' </summary>
        Friend Shared Function ConvertIntToString(ByVal value As Integer) As Object
            Return CStr(value)
        End Function

        Friend Shared Function ConcatStrings(ByVal first As Object, ByVal second As Object) As Object
            Return String.Concat(DirectCast(first, String), DirectCast(second, String))
        End Function

        Friend Shared Function RunQuery(ByVal database As Object, ByVal sql As Object) As Object
            ' The database argument must be a Persistence.Database instance, or the cast throws
            ' before any query runs.
            Return DirectCast(database, Persistence.Database).getDataTByQuery(DirectCast(sql, String))
        End Function

        Friend Shared Function GetRows(ByVal table As Object) As Object
            Return DirectCast(table, DataTable).Rows
        End Function

        ''' <summary>
        ''' GetRowEnumerator2, MoveNextItem2 and GetCurrentItem are used together. MoveNextItem2
        ''' must return True before GetCurrentItem is read, because Current is not positioned before
        ''' the first MoveNext.
        ''' </summary>
        Friend Shared Function GetRowEnumerator2(ByVal rows As Object) As Object
            Return DirectCast(rows, DataRowCollection).GetEnumerator()
        End Function

        Friend Shared Function GetCurrentItem(ByVal enumerator As Object) As Object
            Return DirectCast(enumerator, IEnumerator).Current
        End Function

        ''' <summary>
        ''' Reads a cell by column name. A name missing from the table makes the DataRow indexer
        ''' throw ArgumentException. GetRowField below does the same thing.
        ''' </summary>
        Friend Shared Function GetRowValue(ByVal row As Object, ByVal columnName As Object) As Object
            Return DirectCast(row, DataRow)(DirectCast(columnName, String))
        End Function

        ''' <summary>
        ''' CInt rounds fractional values to the nearest even integer, so 2.5 gives 2 and 3.5 gives
        ''' 4. A DBNull value throws, so IsRowNull should be checked first for nullable columns.
        ''' </summary>
        Friend Shared Function ToInt(ByVal value As Object) As Integer
            Return CInt(value)
        End Function

        Friend Shared Function ToBool(ByVal value As Object) As Boolean
            Return CBool(value)
        End Function

        ''' <summary>
        ''' CByte throws OverflowException for values outside 0 to 255. For example, 256 fails and
        ''' 255 passes.
        ''' </summary>
        Friend Shared Function ToByte(ByVal value As Object) As Byte
            Return CByte(value)
        End Function

        Friend Shared Function ToDate(ByVal value As Object) As Date
            Return CDate(value)
        End Function

        ''' <summary>
        ''' Returns the local time, not UTC.
        ''' </summary>
        Friend Shared Function GetNow() As Date
            Return Now
        End Function

        ''' <summary>
        ''' Casts the three arguments to CardRepository, ReportDocument and DataRow, and forwards
        ''' them to ParseFont. A wrong type in any of them throws InvalidCastException before the
        ''' call.
        ''' </summary>
        Friend Shared Function InvokeRecordLookup(ByVal repository As Object, ByVal document As Object, ByVal row As Object) As Object
            Return DirectCast(repository, CardRepository).ParseFont(DirectCast(document, App.Reporting.ReportDocument), DirectCast(row, DataRow))
        End Function

        Friend Shared Function MoveNextItem2(ByVal enumerator As Object) As Boolean
            Return DirectCast(enumerator, IEnumerator).MoveNext()
        End Function

        ''' <summary>
        ''' The argument must implement IDisposable, or the cast throws.
        ''' </summary>
        Friend Shared Sub DisposeItem2(ByVal item As Object)
            DirectCast(item, IDisposable).Dispose()
        End Sub

        ''' <summary>
        ''' ReturnTrue, ReturnFalse and ReturnTrueValue return fixed values and read no state.
        ''' </summary>
        Friend Shared Function ReturnTrue() As Boolean
            Return True
        End Function

        Friend Shared Function ReturnFalse() As Boolean
            Return False
        End Function

        Friend Shared Function GetRowField(ByVal row As Object, ByVal columnName As Object) As Object
            Return DirectCast(row, DataRow)(DirectCast(columnName, String))
        End Function

        ''' <summary>
        ''' Checks a named cell for DBNull. It throws ArgumentException for an unknown column name,
        ''' like GetRowValue.
        ''' </summary>
        Friend Shared Function IsRowNull(ByVal row As Object, ByVal columnName As Object) As Boolean
            Return DirectCast(row, DataRow).IsNull(DirectCast(columnName, String))
        End Function

        Friend Shared Function GetStringLength(ByVal text As Object) As Integer
            Return DirectCast(text, String).Length
        End Function

        ''' <summary>
        ''' String.Split breaks on any one of the given characters. Separators next to each other
        ''' produce empty entries, so "a,,b" split on a comma gives three parts.
        ''' </summary>
        Friend Shared Function SplitString(ByVal text As Object, ByVal separators As Char()) As Object
            Return DirectCast(text, String).Split(separators)
        End Function

        ''' <summary>
        ''' CSng parses the text with the current culture, so the decimal separator depends on the
        ''' culture settings.
        ''' </summary>
        Friend Shared Function ToSingle(ByVal value As Object) As Single
            Return CSng(DirectCast(value, String))
        End Function

        ''' <summary>
        ''' Integer.Parse throws FormatException for non-numeric text and ArgumentNullException for
        ''' Nothing. It also throws OverflowException beyond the Integer range.
        ''' </summary>
        Friend Shared Function ParseInt(ByVal value As Object) As Integer
            Return Integer.Parse(DirectCast(value, String))
        End Function

        ''' <summary>
        ''' Sets the VB Err object from the exception. ClearProjectError below resets it, so the two
        ''' are used as a pair around a handled error.
        ''' </summary>
        Friend Shared Sub SetProjectError(ByVal ex As Object)
            Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(DirectCast(ex, Exception))
        End Sub

        Friend Shared Sub ClearProjectError()
            Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError()
        End Sub

        Friend Shared Function ReturnTrueValue() As Boolean
            Return True
        End Function

    End Class

End Namespace
