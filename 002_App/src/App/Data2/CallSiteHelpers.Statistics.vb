Imports App.Formatting

Namespace App.Data2
Partial Friend Class CallSiteHelpers

#Region "Updates"


    Friend Function GetEntriesByUser(ByVal userId As String) As Dictionary(Of String, TimestampFormatter)
        Dim db As New Dictionary(Of String, TimestampFormatter)
        Dim dt As DataTable = Nothing

        Dim s As String = ""
        s = Utilities.DecodeBase64Text("UwBFAEwARQBDAFQAIAAqACAARgBSAE8ATQAgAHQAYQBiAFMAdABhAHQAaQBzAHQAaQBjAA==")
        If CDbl(userId) > 0 Then s &= Utilities.DecodeBase64Text("IABXAEgARQBSAEUAIABbAFUAcwBlAHIASQBkAF0AIAA9ACAA") & CDbl(userId).ToString(System.Globalization.CultureInfo.InvariantCulture)
        s &= Utilities.DecodeBase64Text("IABPAFIARABFAFIAIABCAFkAIABTAHQAYQByAHQAVABpAG0AZQA=")

        ' A Nothing table from _database.blj becomes an ArgumentNullException. Callers therefore
        ' get an exception, never an empty dictionary.
        dt = _database.blj(s)
        If dt Is Nothing Then _
                Throw New System.ArgumentNullException(Utilities.DecodeBase64Text("ZABhAHQAYQBUAGEAYgBsAGUA"))

        ' Each field goes through CInt or CDate, and both throw on DBNull. One null column in any
        ' row aborts the whole mapping, and no partial dictionary is returned.
        For Each dr As DataRow In dt.Rows
            Dim entry As New TimestampFormatter

            entry.Segment01 = CInt(dr(Utilities.DecodeBase64Text("SQBkAA==")))
            entry.Segment02 = CInt(dr(Utilities.DecodeBase64Text("VQBzAGUAcgBJAGQA")))
            entry.CreatedAt = CDate(dr(Utilities.DecodeBase64Text("UwB0AGEAcgB0AFQAaQBtAGUA")))
            entry.UpdatedAt = CDate(dr(Utilities.DecodeBase64Text("RQBuAGQAVABpAG0AZQA=")))
            entry.Segment03 = CInt(dr(Utilities.DecodeBase64Text("")))
            entry.Segment04 = CInt(dr(Utilities.DecodeBase64Text("TABlAHYAZQBsAEUAbgBkAEEAdgBnAA==")))
            entry.Segment05 = CInt(dr(Utilities.DecodeBase64Text("TABlAGEAcgBuAEQAdQByAGEAdABpAG8AbgA=")))
            entry.Segment06 = CInt(dr(Utilities.DecodeBase64Text("TgB1AG0ATwBmAEMAYQByAGQAcwBMAGUAYQByAG4AZQBkAA==")))
            entry.Segment07 = CInt(dr(Utilities.DecodeBase64Text("")))
            entry.Segment08 = CInt(dr(Utilities.DecodeBase64Text("")))
            entry.Segment11 = CInt(dr(Utilities.DecodeBase64Text("")))
            entry.Segment12 = CInt(dr(Utilities.DecodeBase64Text("")))
            entry.Segment13 = CInt(dr(Utilities.DecodeBase64Text("")))
            entry.Segment09 = CInt(dr(Utilities.DecodeBase64Text("TABlAGEAcgBuAGUAZABTAHUAYgBqAGUAYwB0AHMA")))
            entry.Segment10 = CInt(dr(Utilities.DecodeBase64Text("TABlAGEAcgBuAGUAZABMAGUAcwBzAG8AbgBzAA==")))
            entry.Segment15 = CInt(dr(Utilities.DecodeBase64Text("")))
            entry.Segment14 = CInt(dr(Utilities.DecodeBase64Text("")))

            ' The key is CreatedAt's default ToString(), which follows the current culture. When
            ' two rows produce the same key, only the first in the table's row order is kept. The
            ' later rows are dropped without raising an error.
            If Not db.ContainsKey(entry.CreatedAt.ToString()) Then
                db.Add(entry.CreatedAt.ToString(), entry)
            End If
        Next

        Return db

    End Function


    ''' <summary>
    ''' Maps rows the same way as GetEntriesByUser, with three differences. The user filter is
    ''' always appended, with no check for a positive value. Two date bounds are added. Entries are
    ''' keyed by CStr of Segment01 instead of by the timestamp.
    ''' </summary>
    Friend Function GetEntriesByUserAndRange(ByVal userId As Integer, ByVal fromDate As DateTime, ByVal toDate As DateTime) As Dictionary(Of String, TimestampFormatter)
        Dim db As New Dictionary(Of String, TimestampFormatter)
        Dim s As String = ""
        Dim dt As DataTable = Nothing
        Dim learnlessonId As Integer = -1

        s = Utilities.DecodeBase64Text("UwBFAEwARQBDAFQAIAAqACAARgBSAE8ATQAgAHQAYQBiAFMAdABhAHQAaQBzAHQAaQBjACAA")
        s &= Utilities.DecodeBase64Text("IABXAEgARQBSAEUAIABbAFUAcwBlAHIASQBkAF0AIAA9ACAA") & CStr(userId)
        ' The lower bound uses only the calendar date of fromDate. FormatStartOfDay ignores the
        ' time part and appends a fixed decoded suffix.
        s &= Utilities.DecodeBase64Text("IABBAE4ARAAgAFsAUwB0AGEAcgB0AFQAaQBtAGUAXQAgAD4APQAgACcA") & FormatStartOfDay(fromDate.Date) & Utilities.DecodeBase64Text("JwA=")
        ' The upper bound covers all of toDate's day. .Date drops the time, AddDays(1) moves to
        ' the next midnight, and AddSeconds(-1) steps back one second. So a toDate at 08:15
        ' becomes 23:59:59 of that same day before FormatDateTime writes it out.
        s &= Utilities.DecodeBase64Text("IABBAE4ARAAgAFsARQBuAGQAVABpAG0AZQBdACAAPAA9ACAAJwA=") & FormatDateTime(toDate.Date.AddDays(1).AddSeconds(-1)) & Utilities.DecodeBase64Text("JwA=")
        s &= Utilities.DecodeBase64Text("IABPAFIARABFAFIAIABCAFkAIABTAHQAYQByAHQAVABpAG0AZQA=")

        dt = _database.blj(s)
        If dt Is Nothing Then _
            Throw New System.ArgumentNullException(Utilities.DecodeBase64Text("ZABhAHQAYQBUAGEAYgBsAGUA"))

        For Each dr As DataRow In dt.Rows
            Dim entry As New TimestampFormatter

            entry.Segment01 = CInt(dr(Utilities.DecodeBase64Text("")))
            entry.Segment02 = CInt(dr(Utilities.DecodeBase64Text("VQBzAGUAcgBJAGQA")))
            entry.CreatedAt = CDate(dr(Utilities.DecodeBase64Text("UwB0AGEAcgB0AFQAaQBtAGUA")))
            entry.UpdatedAt = CDate(dr(Utilities.DecodeBase64Text("RQBuAGQAVABpAG0AZQA=")))
            entry.Segment05 = CInt(dr(Utilities.DecodeBase64Text("TABlAGEAcgBuAEQAdQByAGEAdABpAG8AbgA=")))
            entry.Segment10 = CInt(dr(Utilities.DecodeBase64Text("TABlAGEAcgBuAGUAZABMAGUAcwBzAG8AbgBzAA==")))
            entry.Segment09 = CInt(dr(Utilities.DecodeBase64Text("TABlAGEAcgBuAGUAZABTAHUAYgBqAGUAYwB0AHMA")))
            entry.Segment03 = CInt(dr(Utilities.DecodeBase64Text("")))
            entry.Segment04 = CInt(dr(Utilities.DecodeBase64Text("TABlAHYAZQBsAEUAbgBkAEEAdgBnAA==")))
            entry.Segment11 = CInt(dr(Utilities.DecodeBase64Text("")))
            entry.Segment12 = CInt(dr(Utilities.DecodeBase64Text("")))
            entry.Segment13 = CInt(dr(Utilities.DecodeBase64Text("")))
            entry.Segment06 = CInt(dr(Utilities.DecodeBase64Text("TgB1AG0ATwBmAEMAYQByAGQAcwBMAGUAYQByAG4AZQBkAA==")))
            entry.Segment07 = CInt(dr(Utilities.DecodeBase64Text("")))
            entry.Segment08 = CInt(dr(Utilities.DecodeBase64Text("")))
            entry.Segment15 = CInt(dr(Utilities.DecodeBase64Text("")))
            entry.Segment14 = CInt(dr(Utilities.DecodeBase64Text("")))

            ' Dictionary.Add throws ArgumentException if two rows share a Segment01 value.
            ' GetEntriesByUser instead guards with ContainsKey.
            db.Add(CStr(entry.Segment01), entry)
        Next

        Return db

    End Function


    ''' <summary>
    ''' Builds its text by appending fragments in a fixed order through ConcatTwoItems148 and
    ''' ConcatThreeItems150. userId, maxLevel + 1, minIncorrect and minRepetition are inserted
    ''' through IntToText149. The method returns whatever GetBljValue151 yields, cast to DataTable.
    ''' Unlike the two methods above, a Nothing result is not checked and reaches the caller
    ''' unchanged.
    ''' </summary>
    Friend Function QueryPagedTable(ByVal userId As Integer, ByVal fromDate As DateTime, ByVal toDate As DateTime, ByVal minIncorrect As Integer, ByVal minRepetition As Integer, ByVal maxLevel As Integer) As DataTable
        Dim result As DataTable
        Dim s As String
        Dim settingsList As SortedList(Of String, Global.Catalog.UserSettings)

        s = ""
        settingsList = New SortedList(Of String, Global.Catalog.UserSettings)
        ' maxLevel is capped at 6 from above only; a negative value passes through unchanged.
        If maxLevel > 6 Then
            maxLevel = 6
        End If

        s = Utilities.DecodeBase64Text("UwBFAEwARQBDAFQAIAB0AGEAYgBDAGEAcgBkAC4AaQBkACwAIAB0AGEAYgBTAHUAYgBqAGUAYwB0AC4AWwBTAHUAYgBqAGUAYwB0AF0AIABBAHMAIABGAGEAYwBoACwAIAB0AGEAYgBMAGUAcwBzAG8AbgAuAFsATABlAHMAcwBvAG4AXQAgAEEAUwAgAEwAZQBrAHQAaQBvAG4ALAAgAFsAUQB1AGUAcwB0AGkAbwBuAF0AIABBAHMAIABGAHIAYQBnAGUALAAgAFsAQQBuAHMAdwBlAHIAXQAgAEEAcwAgAEwA9gBzAHUAbgBnACwAIABbAE8AcgBpAGcAaQBuAEQAYQB0AGUAXQAgAEEAcwAgAEUAcgBzAHQAZQBsAGwAdAAsACAAWwBOAGUAeAB0AEQAYQB0AGUAXQAgAEEAcwAgAFsAQQBiAGYAcgBhAGcAZQBdACwAIABbAEwAZQB2AGUAbABdACwAIABbAFIAZQBwAGUAdABpAHQAaQBvAG4AXQAgAEEAcwAgAFcAaQBlAGQAZQByAGgAbwBsAHQALAAgAFsAVQBuAGMAbwByAHIAZQBjAHQAXQAgAEEAcwAgAEYAYQBsAHMAYwBoACwAIABbAFIAZQB2AGUAcgBzAGUAXQAgAEEAcwAgAFYAZQByAHQAYQB1AHMAYwBoAHQALAAgAHQAYQBiAEMAYQByAGQALgBbAEwAZQBzAHMAbwBuAF0A")
        s = DirectCast(ConcatTwoItems148(s, Utilities.DecodeBase64Text("IABGAFIATwBNACAAKAAoAHQAYQBiAEMAYQByAGQA")), String)
        s = DirectCast(ConcatTwoItems148(s, Utilities.DecodeBase64Text("IABJAE4ATgBFAFIAIABKAE8ASQBOACAAdABhAGIATABlAHMAcwBvAG4A")), String)
        s = DirectCast(ConcatTwoItems148(s, Utilities.DecodeBase64Text("IABPAE4AIAB0AGEAYgBDAGEAcgBkAC4AWwBMAGUAcwBzAG8AbgBdACAAPQAgAHQAYQBiAEwAZQBzAHMAbwBuAC4AaQBkACkA")), String)
        s = DirectCast(ConcatTwoItems148(s, Utilities.DecodeBase64Text("IABJAE4ATgBFAFIAIABKAE8ASQBOACAAdABhAGIAUwB1AGIAagBlAGMAdAA=")), String)
        s = DirectCast(ConcatTwoItems148(s, Utilities.DecodeBase64Text("IABPAE4AIAB0AGEAYgBMAGUAcwBzAG8AbgAuAFsAUwB1AGIAagBlAGMAdABdACAAPQAgAHQAYQBiAFMAdQBiAGoAZQBjAHQALgBpAGQAKQA=")), String)
        s = DirectCast(ConcatThreeItems150(s, Utilities.DecodeBase64Text("IABXAEgARQBSAEUAIAB0AGEAYgBTAHUAYgBqAGUAYwB0AC4AWwBVAHMAZQByAF0AIAA9ACAA"), IntToText149(userId)), String)
        s = DirectCast(ConcatTwoItems148(s, Utilities.DecodeBase64Text("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA+ACAAMAA=")), String)
        ' The bound is written as maxLevel + 1. A requested 9 is first capped to 6 and then
        ' inserted as 7, while a requested 3 is inserted as 4.
        s = DirectCast(ConcatThreeItems150(s, Utilities.DecodeBase64Text("IABBAE4ARAAgAFsATABlAHYAZQBsAF0AIAA8ACAA"), IntToText149(maxLevel + 1)), String)
        s = DirectCast(ConcatThreeItems150(s, Utilities.DecodeBase64Text("IABBAE4ARAAgAFsAVQBuAGMAbwByAHIAZQBjAHQAXQAgAD4AIAA="), IntToText149(minIncorrect)), String)
        s = DirectCast(ConcatThreeItems150(s, Utilities.DecodeBase64Text("IABBAE4ARAAgAFsAUgBlAHAAZQB0AGkAdABpAG8AbgBdACAAPgAgAA=="), IntToText149(minRepetition)), String)
        s = DirectCast(ConcatTwoItems148(s, Utilities.DecodeBase64Text("IABPAFIARABFAFIAIABCAFkAIAB0AGEAYgBTAHUAYgBqAGUAYwB0AC4AWwBTAHUAYgBqAGUAYwB0AF0ALAAgAHQAYQBiAEwAZQBzAHMAbwBuAC4AWwBMAGUAcwBzAG8AbgBdACwAIABbAEwARQBWAEUATABdAA==")), String)

        ' DirectCast throws InvalidCastException if the returned object is not a DataTable.
        result = DirectCast(GetBljValue151(_database, s), DataTable)
        Return result

    End Function


    ''' <summary>
    ''' Assembles eleven pieces, because VB's Dim s(10) gives an upper bound and so indices 0 to 10.
    ''' Six numeric parts are padded by decoded format strings and interleaved with decoded
    ''' separators. Each numeric part calls GetCurrentTime154 separately, so the pieces are not read
    ''' from a single captured value.
    ''' </summary>
    Private Function FormatCurrentTime() As String
        Dim s(10) As String

        s(0) = GetCurrentTime154().Month.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
        s(1) = Utilities.DecodeBase64Text("LwA=")
        s(2) = GetCurrentTime154().Day.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
        s(3) = Utilities.DecodeBase64Text("LwA=")
        s(4) = GetCurrentTime154().Year.ToString(Utilities.DecodeBase64Text("MAAwADAAMAA="))
        s(5) = Utilities.DecodeBase64Text("IAA=")
        s(6) = GetCurrentTime154().Hour.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
        s(7) = Utilities.DecodeBase64Text("OgA=")
        s(8) = GetCurrentTime154().Minute.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
        s(9) = Utilities.DecodeBase64Text("OgA=")
        s(10) = GetCurrentTime154().Second.ToString(Utilities.DecodeBase64Text("MAAwAA=="))

        Return DirectCast(ConcatStringArray155(s), String)

    End Function

    ''' <summary>
    ''' Builds only the date portion, five pieces from month, day and year. Each numeric part is
    ''' read through its own GetCurrentTime158 call.
    ''' </summary>
    Private Function FormatCurrentDate() As String
        Dim s(4) As String

        s(0) = GetCurrentTime158().Month.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
        s(1) = Utilities.DecodeBase64Text("LwA=")
        s(2) = GetCurrentTime158().Day.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
        s(3) = Utilities.DecodeBase64Text("LwA=")
        s(4) = GetCurrentTime158().Year.ToString(Utilities.DecodeBase64Text("MAAwADAAMAA="))

        Return DirectCast(ConcatStringArray159(s), String)
    End Function

    ''' <summary>
    ''' Only Month, Day and Year of value are read, and the last piece is a fixed decoded suffix.
    ''' Any time on a given day therefore yields the same text. GetEntriesByUserAndRange relies on
    ''' this for its lower bound.
    ''' </summary>
    Private Function FormatStartOfDay(ByVal value As DateTime) As String
        Dim s(5) As String

        s(0) = value.Month.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
        s(1) = Utilities.DecodeBase64Text("LwA=")
        s(2) = value.Day.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
        s(3) = Utilities.DecodeBase64Text("LwA=")
        s(4) = value.Year.ToString(Utilities.DecodeBase64Text("MAAwADAAMAA="))
        s(5) = Utilities.DecodeBase64Text("IAAwADAAOgAwADAAOgAwADAA")

        Return DirectCast(ConcatStringArray162(s), String)
    End Function


    ''' <summary>
    ''' Uses the same eleven-piece layout as FormatCurrentTime. All parts come from the one value
    ''' passed in, so they agree with each other. It supplies the upper range bound.
    ''' </summary>
    Private Function FormatDateTime(ByVal value As DateTime) As String
        Dim s(10) As String

        s(0) = value.Month.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
        s(1) = Utilities.DecodeBase64Text("LwA=")
        s(2) = value.Day.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
        s(3) = Utilities.DecodeBase64Text("LwA=")
        s(4) = value.Year.ToString(Utilities.DecodeBase64Text("MAAwADAAMAA="))
        s(5) = Utilities.DecodeBase64Text("IAA=")
        s(6) = value.Hour.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
        s(7) = Utilities.DecodeBase64Text("OgA=")
        s(8) = value.Minute.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
        s(9) = Utilities.DecodeBase64Text("OgA=")
        s(10) = value.Second.ToString(Utilities.DecodeBase64Text("MAAwAA=="))

        Return DirectCast(ConcatStringArray165(s), String)
    End Function

#End Region

    ''' <summary>
    ''' Most shared helpers below take and return Object and cast with DirectCast. A wrong runtime
    ''' type throws InvalidCastException. A Nothing argument usually makes the following member
    ''' access throw NullReferenceException.
    ''' </summary>
    Friend Shared Function ToStringValue(ByVal value As Integer) As Object
        Return CStr(value)
    End Function

    ''' <summary>
    ''' String.Concat treats a Nothing argument as empty, so ConcatStrings(Nothing, "x") returns
    ''' "x". A non-String argument still fails the DirectCast.
    ''' </summary>
    Friend Shared Function ConcatStrings(ByVal first As Object, ByVal second As Object) As Object
        Return String.Concat(DirectCast(first, String), DirectCast(second, String))
    End Function

    ''' <summary>
    ''' Makes the same blj call the instance methods use on _database, but reaches it through an
    ''' Object-typed parameter.
    ''' </summary>
    Friend Shared Function QueryDataTable(ByVal database As Object, ByVal sql As Object) As Object
        Return DirectCast(database, Global.a.Database).blj(DirectCast(sql, String))
    End Function

    Friend Shared Function GetRows(ByVal table As Object) As Object
        Return DirectCast(table, DataTable).Rows
    End Function

    ''' <summary>
    ''' This helper and the GetCurrent and MoveNext2 helpers work on the non-generic IEnumerator.
    ''' Current is therefore Object and must be cast to DataRow by the caller. MoveNext2 must be
    ''' called once before the first GetCurrent.
    ''' </summary>
    Friend Shared Function GetRowEnumerator(ByVal rows As Object) As Object
        Return DirectCast(rows, DataRowCollection).GetEnumerator()
    End Function

    Friend Shared Function GetCurrent(ByVal enumerator As Object) As Object
        Return DirectCast(enumerator, IEnumerator).Current
    End Function

    Friend Shared Function GetRowField(ByVal row As Object, ByVal column As Object) As Object
        Return DirectCast(row, DataRow)(DirectCast(column, String))
    End Function

    ''' <summary>
    ''' CInt on an Object follows VB conversion rules. A Double is rounded with banker's rounding,
    ''' so 2.5 gives 2 and 3.5 gives 4. DBNull throws InvalidCastException.
    ''' </summary>
    Friend Shared Function ToInt(ByVal value As Object) As Integer
        Return CInt(value)
    End Function

    Friend Shared Function ToBool(ByVal value As Object) As Boolean
        Return CBool(value)
    End Function

    Friend Shared Function ToByte(ByVal value As Object) As Byte
        Return CByte(value)
    End Function

    ''' <summary>
    ''' CDate also rejects DBNull. For a String value it parses with the current culture, so the
    ''' same text can give different dates on different machines.
    ''' </summary>
    Friend Shared Function ToDateValue(ByVal value As Object) As DateTime
        Return CDate(value)
    End Function

    Friend Shared Function Now() As DateTime
        Return DateTime.Now
    End Function

    ''' <summary>
    ''' Forwards to the instance method BuildLessonFont, so the first argument must be a
    ''' CallSiteHelpers instance. The second must be a Global.Settings.LogRecord.
    ''' </summary>
    Friend Shared Function InvokeRowMapper(ByVal instance As Object, ByVal record As Object, ByVal row As Object) As Object
        Return DirectCast(instance, CallSiteHelpers).BuildLessonFont(DirectCast(record, Global.Settings.LogRecord), DirectCast(row, DataRow))
    End Function

    Friend Shared Function MoveNext2(ByVal enumerator As Object) As Boolean
        Return DirectCast(enumerator, IEnumerator).MoveNext()
    End Function

    ''' <summary>
    ''' Dispose is called directly, so an object that does not implement IDisposable fails the cast.
    ''' </summary>
    Friend Shared Sub DisposeObject(ByVal value As Object)
        DirectCast(value, IDisposable).Dispose()
    End Sub

    Friend Shared Function ReturnTrue() As Boolean
        Return True
    End Function

    Friend Shared Function ReturnFalse() As Boolean
        Return False
    End Function

    Friend Shared Function GetRowValue(ByVal row As Object, ByVal column As Object) As Object
        Return DirectCast(row, DataRow)(DirectCast(column, String))
    End Function

    ''' <summary>
    ''' Calling IsRowNull before GetRowValue lets callers avoid the DBNull that ToInt, ToByte or
    ''' ToDateValue would reject.
    ''' </summary>
    Friend Shared Function IsRowNull(ByVal row As Object, ByVal column As Object) As Boolean
        Return DirectCast(row, DataRow).IsNull(DirectCast(column, String))
    End Function

    Friend Shared Function GetStringLength(ByVal value As Object) As Integer
        Return DirectCast(value, String).Length
    End Function

    Friend Shared Function SplitString(ByVal value As Object, ByVal separators As Char()) As Object
        Return DirectCast(value, String).Split(separators)
    End Function

    Friend Shared Function ToSingle(ByVal value As Object) As Single
        ' CSng parses the string with the current culture. "1,5" reads as 1.5 where the comma is
        ' the decimal separator, but gives a different value under a culture that uses the comma
        ' for thousands.
        Return CSng(DirectCast(value, String))
    End Function

    ''' <summary>
    ''' Integer.Parse throws FormatException for text such as "" or "1.0". It throws
    ''' OverflowException for values beyond the Integer range.
    ''' </summary>
    Friend Shared Function ParseInt(ByVal value As Object) As Integer
        Return Integer.Parse(DirectCast(value, String))
    End Function

    ''' <summary>
    ''' Sets the VB runtime's Err object from the exception, as a Catch block in VB does.
    ''' ClearProjectError below resets it.
    ''' </summary>
    Friend Shared Sub SetProjectError(ByVal ex As Object)
        Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(DirectCast(ex, Exception))
    End Sub

    Friend Shared Sub ClearProjectError()
        Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError()
    End Sub

    Friend Shared Function ReturnTrueFlag() As Boolean
        Return True
    End Function

    Friend Shared Function ReturnFalseFlag() As Boolean
        Return False
    End Function

    Friend Shared Function GetTextLength(ByVal value As Object) As Integer
        Return DirectCast(value, String).Length
    End Function

End Class
End Namespace
