' Loads entries and cards from the database held in _database by building query text from encoded
' fragments and caller values, running it, and mapping each returned DataRow onto
' App.Settings.AppOptions or Domain.Card objects. Every query path throws ArgumentNullException
' when the database returns no DataTable. The two scoped methods switch session state on _database
' before delegating to a plain query method and undo it in a Finally block, so the state is reset
' even when the query throws. QueryEntries reads extra columns only when _schemaVersion is at
' least 2, and QueryScoped puts _batchCount in its place for the length of its call.
Namespace Flashcards
Partial Friend Class CardRepository


#Region "Partial Variables"
    ''' <summary>
    ''' Every query in this class goes through this instance; the constructor sets it and no member
    ''' here replaces it.
    ''' </summary>
    Dim _database As Persistence.Database
    ''' <summary>
    ''' Gate read by QueryEntries: at 2 or above it also copies Prefix and Suffix from each row.
    ''' QueryScoped swaps it out and restores it.
    ''' </summary>
    Dim _schemaVersion As Integer
    ''' <summary>
    ''' Read only by QueryScoped, which copies it into _schemaVersion for the length of that call.
    ''' </summary>
    Dim _batchCount As Integer
#End Region

    ''' <summary>
    ''' Chains to the other constructor with a fresh Database, so each repository built this way has
    ''' its own.
    ''' </summary>
    Friend Sub New()
        Me.New(New Persistence.Database())
    End Sub

    ''' <summary>
    ''' Lets a caller share one Database between repositories; the argument is stored as given,
    ''' without a null check.
    ''' </summary>
    Friend Sub New(ByVal database As Persistence.Database)
        _database = database
    End Sub

#Region "Sessions"

    ''' <summary>
    ''' Steps must stay in this order: session mode, session query and end query are set on
    ''' _database and _schemaVersion is swapped before QueryEntries runs. The Finally block restores
    ''' _schemaVersion and clears all three session settings even if QueryEntries throws, so later
    ''' calls on the same Database run without session state.
    ''' </summary>
    Friend Function QueryScoped(ByVal pdaid As Integer, ByVal arr As ArrayList, ByVal SessionSetQuery As String, ByVal SessionSetEndQuery As String) As Generic.SortedList(Of String, App.Settings.AppOptions)
        _database.SetSessionMode(True)
        _database.SetSessionQuery(SessionSetQuery)
        Dim ret As Generic.SortedList(Of String, App.Settings.AppOptions)
        ' oo keeps the caller's version so it can be put back; e.g. with _schemaVersion 2 and
        ' _batchCount 1, QueryEntries skips Prefix and Suffix during this call and the version is
        ' 2 again afterward.
        Dim oo = _schemaVersion
        _schemaVersion = _batchCount
        _database.SetSessionEndQuery(SessionSetEndQuery)
        Try
            ret = QueryEntries(pdaid, arr)
        Finally
            _schemaVersion = oo
            _database.SetSessionMode(False)
            _database.SetSessionQuery("")
            _database.SetSessionEndQuery("")
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Builds one query from pdaid and every string in arr, runs it, and returns the rows keyed by
    ''' label in sorted order. arr must hold only strings, since For Each casts each element to
    ''' String and throws InvalidCastException otherwise.
    ''' </summary>
    Friend Function QueryEntries(ByVal pdaid As Integer, ByVal arr As ArrayList) As Generic.SortedList(Of String, App.Settings.AppOptions)
        Dim n As New Generic.SortedList(Of String, App.Settings.AppOptions)
        Dim sn As String = TextHelpers.DecodeBase64Unicode("UwBFAEwARQBDAFQAIAAqACAARgBSAE8ATQAgAHQAYQBiAEwAZQBzAHMAbwBuACAA")
        sn += TextHelpers.DecodeBase64Unicode("VwBIAEUAUgBFACAAUwB1AGIAagBlAGMAdAAgAD0AIAA=") & pdaid & TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgACgA")
        Dim ix As Integer

        ix = 0
        ' Each value is passed through Replace, swapping one encoded fragment for another, before
        ' it is appended with a closing fragment.
        For Each obj As String In arr
            If ix = 0 Then
                sn += TextHelpers.DecodeBase64Unicode("") & Replace(obj, TextHelpers.DecodeBase64Unicode("JwA="), TextHelpers.DecodeBase64Unicode("JwAnAA==")) & TextHelpers.DecodeBase64Unicode("JwA=")
            Else
                sn += TextHelpers.DecodeBase64Unicode("") & Replace(obj, TextHelpers.DecodeBase64Unicode("JwA="), TextHelpers.DecodeBase64Unicode("JwAnAA==")) & TextHelpers.DecodeBase64Unicode("JwA=")
            End If
            ix += 1
        Next

        ' The closing fragment is appended once after the loop, whether or not arr had any
        ' elements.
        sn = (sn + TextHelpers.DecodeBase64Unicode("KQA="))

        Dim dt As DataTable = _database.getDataTByQuery(sn)
        ' A missing table is reported as ArgumentNullException rather than an empty result; an
        ' empty table yields an empty list.
        If dt Is Nothing Then
            Throw New ArgumentNullException(TextHelpers.DecodeBase64Unicode("ZABhAHQAYQBUAGEAYgBsAGUA"))
        End If

        For Each row As DataRow In dt.Rows
            Dim o As New App.Settings.AppOptions

            ' Columns 0 and 1 are read by position and the rest by name, so the result set's
            ' column order decides what lands in Timeout and the label.
            o.Timeout = row(0)
            o.SetLabel(row(1).ToString())
            o.Port = row(TextHelpers.DecodeBase64Unicode("UwB1AGIAagBlAGMAdAA="))
            ' Nullable columns are checked first; a null leaves the property at whatever value a
            ' new AppOptions has.
            If Not row.IsNull(TextHelpers.DecodeBase64Unicode("RABpAGMAdABRAHUAZQBzAHQAaQBvAG4A")) Then
                o.Host = row(TextHelpers.DecodeBase64Unicode("RABpAGMAdABRAHUAZQBzAHQAaQBvAG4A"))
            End If
            If Not row.IsNull(TextHelpers.DecodeBase64Unicode("RABpAGMAdABBAG4AcwB3AGUAcgA=")) Then
                o.Description = row(TextHelpers.DecodeBase64Unicode("RABpAGMAdABBAG4AcwB3AGUAcgA="))
            End If
            ' Prefix and Suffix are read only for schema version 2 or higher, and both are trimmed
            ' of surrounding whitespace.
            If _schemaVersion >= 2 Then
                If Not row.IsNull(TextHelpers.DecodeBase64Unicode("RABpAGMAdABRAFMAZQBuAHQAUwBlAGEAcgBjAGgA")) Then
                    o.Prefix = row(TextHelpers.DecodeBase64Unicode("RABpAGMAdABRAFMAZQBuAHQAUwBlAGEAcgBjAGgA")).ToString.Trim
                End If
                If Not row.IsNull(TextHelpers.DecodeBase64Unicode("RABpAGMAdABBAFMAZQBuAHQAUwBlAGEAcgBjAGgA")) Then
                    o.Suffix = row(TextHelpers.DecodeBase64Unicode("RABpAGMAdABBAFMAZQBuAHQAUwBlAGEAcgBjAGgA")).ToString.Trim
                End If
            End If
            ' SortedList rejects duplicate keys, so when two rows share a label only the first
            ' row's options are kept.
            If Not n.ContainsKey(o.GetLabel) Then
                n.Add(o.GetLabel, o)
            End If
        Next

        Return n
    End Function

    ''' <summary>
    ''' Same mapping as QueryEntries but the query depends only on pdaid, and only columns 0 and 1
    ''' are copied, so Timeout and the label are the only fields set.
    ''' </summary>
    Friend Function QueryEntriesForUser(ByVal pdaid As Integer) As Generic.SortedList(Of String, App.Settings.AppOptions)
        Dim n As New Generic.SortedList(Of String, App.Settings.AppOptions)
        Dim sn As String = ""
        sn = TextHelpers.DecodeBase64Unicode("UwBFAEwARQBDAFQAIABbAGkAZABdACwAIABbAEwAZQBzAHMAbwBuAF0AIABGAFIATwBNACAAdABhAGIATABlAHMAcwBvAG4A")
        sn += TextHelpers.DecodeBase64Unicode("IABXAEgARQBSAEUAIABbAFMAdQBiAGoAZQBjAHQAXQAgAEkATgA=")
        sn += TextHelpers.DecodeBase64Unicode("IAAoAFMARQBMAEUAQwBUACAAaQBkACAARgBSAE8ATQAgAHQAYQBiAFMAdQBiAGoAZQBjAHQA")
        sn += TextHelpers.DecodeBase64Unicode("IABXAEgARQBSAEUAIABbAFUAcwBlAHIAXQAgAD0AIAA=") & pdaid & TextHelpers.DecodeBase64Unicode("KQA=")
        sn += TextHelpers.DecodeBase64Unicode("IABPAFIARABFAFIAIABCAFkAIABMAGUAcwBzAG8AbgA=")

        Dim dt As DataTable = _database.getDataTByQuery(sn)
        If dt Is Nothing Then
            Throw New ArgumentNullException(TextHelpers.DecodeBase64Unicode("ZABhAHQAYQBUAGEAYgBsAGUA"))
        End If

        For Each row As DataRow In dt.Rows
            Dim o As New App.Settings.AppOptions

            o.Timeout = row(0)
            o.SetLabel(row(1).ToString())

            If Not n.ContainsKey(o.GetLabel) Then
                n.Add(o.GetLabel, o)
            End If
        Next

        Return n
    End Function

    ''' <summary>
    ''' Builds count text from a fixed fragment and pdaid, runs it through CountItems3, and narrows
    ''' the Long result with CInt, which raises OverflowException if the count exceeds the Integer
    ''' range under default overflow checking.
    ''' </summary>
    Friend Function CountRecords(ByVal pdaid As Integer) As Integer
        Dim ret As Long
        Dim sn As String
        ret = 0
        sn = DirectCast(ConcatTwo6(TextHelpers.DecodeBase64Unicode("UwBFAEwARQBDAFQAIABDAE8AVQBOAFQAKABMAGUAcwBzAG8AbgApACAARgBSAE8ATQAgAHQAYQBiAEwAZQBzAHMAbwBuACAAVwBIAEUAUgBFACAAUwB1AGIAagBlAGMAdAAgAD0AIAA="), IntToText142(pdaid)), String)
        ret = CountItems3(_database, sn)
        Return CInt(ret)
    End Function

    ''' <summary>
    ''' Unfiltered counterpart of CountRecords; it returns the Long from CountItems4 unchanged, so
    ''' no narrowing occurs.
    ''' </summary>
    Friend Function CountAll() As Long
        Dim ret As Long
        Dim sn As String
        ret = 0
        sn = TextHelpers.DecodeBase64Unicode("UwBFAEwARQBDAFQAIABDAE8AVQBOAFQAKABMAGUAcwBzAG8AbgApACAARgBSAE8ATQAgAHQAYQBiAEwAZQBzAHMAbwBuAA==")
        ret = CountItems4(_database, sn)
        Return ret
    End Function

    ''' <summary>
    ''' Copies one row into a new Domain.Card, reading some columns by position (0, 1, 8, 16, 18,
    ''' 22) and the rest by name, so the positional reads depend on the table's column order.
    ''' </summary>
    Private Function ReadCard(ByVal dr As DataRow) As Domain.Card

        Dim amc As Domain.Card

        amc = New Domain.Card()

        amc.Position = ToInt64Value(ReadColumn4(dr, 0))
        amc.Port = TextToInt3(ReadColumn4(dr, 1).ToString)
        amc.Label = ReadColumn4(dr, TextHelpers.DecodeBase64Unicode("QQBuAHMAdwBlAHIA")).ToString
        amc.Title = ReadColumn4(dr, TextHelpers.DecodeBase64Unicode("UQB1AGUAcwB0AGkAbwBuAA==")).ToString
        amc.LastUpdated = ToDateValue2(ReadColumn4(dr, TextHelpers.DecodeBase64Unicode("TABhAHMAdABEAGEAdABlAA==")).ToString)
        amc.Retries = TextToInt3(ReadColumn4(dr, TextHelpers.DecodeBase64Unicode("TABlAHYAZQBsAA==")).ToString)
        amc.TodayDate = ToDateValue2(ReadColumn4(dr, 8).ToString)
        amc.CreatedAt = ToDateValue2(ReadColumn4(dr, 22).ToString)
        amc.Compressed = ToBoolValue(ReadColumn4(dr, TextHelpers.DecodeBase64Unicode("UgBlAHYAZQByAHMAZQA=")))
        amc.Width = ToInt32Value4(ReadColumn4(dr, TextHelpers.DecodeBase64Unicode("UABpAGMATwB3AG4AZQByAA==")))
        amc.Height = ToInt32Value4(ReadColumn4(dr, TextHelpers.DecodeBase64Unicode("UwBvAHUAbgBkAE8AdwBuAGUAcgA=")))

        ' Binary columns are cast to Byte() only when not DBNull; otherwise Salt and Hash keep the
        ' new card's default.
        If Not TypeOf ReadColumn4(dr, TextHelpers.DecodeBase64Unicode("cgB0AGYAUQB1AGUAcwB0AGkAbwBuAA==")) Is DBNull Then
            amc.Salt = DirectCast(ReadColumn4(dr, TextHelpers.DecodeBase64Unicode("cgB0AGYAUQB1AGUAcwB0AGkAbwBuAA==")), Byte())
        End If

        If Not TypeOf ReadColumn4(dr, TextHelpers.DecodeBase64Unicode("cgB0AGYAQQBuAHMAdwBlAHIA")) Is DBNull Then
            amc.Hash = DirectCast(ReadColumn4(dr, TextHelpers.DecodeBase64Unicode("cgB0AGYAQQBuAHMAdwBlAHIA")), Byte())
        End If

        ' Tag is set only when both the DBNull type test and IsColumnNull2 pass.
        If Not TypeOf ReadColumn4(dr, TextHelpers.DecodeBase64Unicode("QwBvAG4AdABlAG4AdABJAGQA")) Is DBNull Then
            If Not IsColumnNull2(dr, TextHelpers.DecodeBase64Unicode("QwBvAG4AdABlAG4AdABJAGQA")) Then
                amc.Tag = DirectCast(ToText4(ReadColumn4(dr, TextHelpers.DecodeBase64Unicode("QwBvAG4AdABlAG4AdABJAGQA"))), String)
            End If
        End If

        ' Column 16 and a named column are handed to MoveToPage and SetPageSize along with the
        ' card rather than assigned directly.
        MoveToPage(amc, ToInt32Value4(ReadColumn4(dr, 16)))
        SetPageSize(amc, ToInt32Value4(ReadColumn4(dr, TextHelpers.DecodeBase64Unicode("VQBuAGMAbwByAHIAZQBjAHQA"))))

        amc.Version = DirectCast(TrimText2(ReadColumn4(dr, TextHelpers.DecodeBase64Unicode("TABpAGMAZQBuAGMAZQBJAGQA")).ToString), String)
        amc.Priority = ToInt32Value4(ReadColumn4(dr, TextHelpers.DecodeBase64Unicode("QgBhAG4AZABJAGQA")))
        amc.Domain = ReadColumn4(dr, TextHelpers.DecodeBase64Unicode("TQBlAGQAaQBhAEYAaQBsAGUAUQB1AGUAcwB0AGkAbwBuAA==")).ToString
        amc.Path = ReadColumn4(dr, TextHelpers.DecodeBase64Unicode("TQBlAGQAaQBhAEYAaQBsAGUAQQBuAHMAdwBlAHIA")).ToString
        amc.Server = DirectCast(TrimText2(ReadColumn4(dr, TextHelpers.DecodeBase64Unicode("UABpAGMAdAB1AHIAZQBGAGkAbABlAFEAdQBlAHMAdABpAG8AbgA=")).ToString), String)
        amc.Address = ReadColumn4(dr, TextHelpers.DecodeBase64Unicode("UABpAGMAdAB1AHIAZQBGAGkAbABlAEEAbgBzAHcAZQByAA==")).ToString

        ' CutoffDate is left unset when column 18 is null, so callers see the Card's default for
        ' it.
        If Not TypeOf ReadColumn4(dr, 18) Is DBNull Then
            If Not IsColumnNull2(dr, 18) Then
                amc.CutoffDate = ToDateValue2(ReadColumn4(dr, 18).ToString)
            End If
        End If

        Return amc

    End Function

    ''' <summary>
    ''' Returns the card built by FormatRecord from the first row of the result, or Nothing when the
    ''' result has no rows.
    ''' </summary>
    Friend Function FindCard(ByVal pdaid As Integer) As Domain.Card
        Dim amc As Domain.Card
        Dim dt As DataTable
        Dim dr As Domain.Card
        Dim sn As String
        Dim row As DataRow
        Dim en As IEnumerator = Nothing

        dt = Nothing
        amc = Nothing

        sn = DirectCast(ConcatTwo7(TextHelpers.DecodeBase64Unicode("UwBFAEwARQBDAFQAIAAqACAARgBSAE8ATQAgAHQAYQBiAEMAYQByAGQAIABXAEgARQBSAEUAIABpAGQAIAA9ACAA"), IntToText152(pdaid)), String)
        dt = DirectCast(ReadField4(_database, sn), DataTable)

        If dt Is Nothing Then
            Throw New ArgumentNullException(TextHelpers.DecodeBase64Unicode("ZABhAHQAYQBUAGEAYgBsAGUA"))
        End If

        Try
            en = DirectCast(GetRowEnumerator4(GetTableRows4(dt)), IEnumerator)
            ' The Return inside the loop means at most one row is read; any further rows are
            ' ignored.
            While AdvanceEnumerator4(en)
                row = DirectCast(ReadCurrent4(en), DataRow)
                dr = DirectCast(FormatRecord(Me, row), Domain.Card)
                Return dr
            End While
        Finally
            ' Finally runs on the early Return too, so the enumerator is disposed whether a row
            ' was found or not.
            If TypeOf en Is IDisposable Then
                DisposeObject4(TryCast(en, IDisposable))
            End If
        End Try

        Return amc
    End Function


    ''' <summary>
    ''' Sets a flag and the end query on _database, reads the card through ReadSlice3 with
    ''' SessionSetQuery, then resets the flag to False and the label to an empty string in Finally,
    ''' even if the read throws. Unlike QueryScoped, it leaves _schemaVersion alone.
    ''' </summary>
    Friend Function LoadCardScoped(ByVal pdaid As Integer, ByVal SessionSetQuery As String, ByVal SessionSetEndQuery As String) As Domain.Card
        ApplyFlag5(_database, True)
        ApplyLabel5(_database, SessionSetEndQuery)
        Dim ret As Domain.Card
        Try
            ret = DirectCast(ReadSlice3(Me, pdaid, SessionSetQuery), Domain.Card)
        Finally
            ApplyFlag5(_database, False)
            ApplyLabel5(_database, "")
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Looks up one card by pdaid and the text wx, returning the ProcessRow result for the first
    ''' row or Nothing when no row comes back.
    ''' </summary>
    Friend Function FindCardByLesson(ByVal pdaid As Integer, ByVal wx As String) As Domain.Card

        Dim amc As Domain.Card = Nothing
        Dim dt As DataTable = Nothing
        Dim dr As Domain.Card = Nothing
        Dim sn As String
        Dim row As DataRow
        Dim en As IEnumerator = Nothing
        ' Dim ar(4) declares five elements, indexes 0 to 4, which ConcatStringArray joins in
        ' order: fixed text, pdaid, fixed text, wx after substitution, closing text.
        Dim ar(4) As String

        ar(0) = TextHelpers.DecodeBase64Unicode("UwBFAEwARQBDAFQAIAAqACAARgBSAE8ATQAgAHQAYQBiAEMAYQByAGQAIABXAEgARQBSAEUAIABMAGUAcwBzAG8AbgAgAD0AIAA=")
        ar(1) = DirectCast(IntToText17(pdaid), String)
        ar(2) = TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsAQQBuAHMAdwBlAHIAXQAgAEwASQBLAEUAIAAnAA==")
        ar(3) = DirectCast(ReplaceText2(wx, TextHelpers.DecodeBase64Unicode("JwA="), TextHelpers.DecodeBase64Unicode("JwAnAA==")), String)
        ar(4) = TextHelpers.DecodeBase64Unicode("JwA=")
        sn = DirectCast(ConcatStringArray(ar), String)

        dt = DirectCast(FdLookupByName1(_database, sn), DataTable)

        If dt Is Nothing Then
            Throw New ArgumentNullException(TextHelpers.DecodeBase64Unicode("ZABhAHQAYQBUAGEAYgBsAGUA"))
        End If

        Try
            en = DirectCast(RowsGetEnumerator(TableRows(dt)), IEnumerator)
            While EnumeratorMoveNext(en)
                row = DirectCast(EnumeratorCurrent(en), DataRow)
                dr = ProcessRow(Me, row)
                Return DirectCast(dr, Domain.Card)
            End While
        Finally
            If TypeOf en Is IDisposable Then
                DisposeObject(TryCast(en, IDisposable))
            End If
        End Try

        Return amc

    End Function

    ''' <summary>
    ''' Builds a lookup from the card's Port, Label, Title and the value from GetCgItem1, each text
    ''' value passed through ReplaceText22, and returns column 0 of the last result row as an
    ''' integer, or -1 when no row matches.
    ''' </summary>
    Friend Function SaveCard(ByVal ybf As Domain.Card) As Integer
        Dim dt As System.Data.DataTable
        Dim sn As String
        dt = Nothing
        sn = TextHelpers.DecodeBase64Unicode("UwBFAEwARQBDAFQAIABpAGQAIABGAFIATwBNACAAdABhAGIAQwBhAHIAZAAgAA==")
        sn = DirectCast(ConcatThree15(sn, TextHelpers.DecodeBase64Unicode("VwBIAEUAUgBFACAATABlAHMAcwBvAG4AIAA9ACAA"), IntToText22(ybf.Port)), String)
        sn = DirectCast(ConcatFour12(sn, TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsAQQBuAHMAdwBlAHIAXQAgAEwASQBLAEUAIAAnAA=="), ReplaceText22(ybf.Label, TextHelpers.DecodeBase64Unicode("JwA="), TextHelpers.DecodeBase64Unicode("JwAnAA==")), TextHelpers.DecodeBase64Unicode("JwA=")), String)
        sn = DirectCast(ConcatFour12(sn, TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsAUQB1AGUAcwB0AGkAbwBuAF0AIABMAEkASwBFACAAJwA="), ReplaceText22(ybf.Title, TextHelpers.DecodeBase64Unicode("JwA="), TextHelpers.DecodeBase64Unicode("JwAnAA==")), TextHelpers.DecodeBase64Unicode("JwA=")), String)
        sn = DirectCast(ConcatFour12(sn, TextHelpers.DecodeBase64Unicode(""), ReplaceText22(GetCgItem1(ybf), TextHelpers.DecodeBase64Unicode("JwA="), TextHelpers.DecodeBase64Unicode("JwAnAA==")), TextHelpers.DecodeBase64Unicode("JwA=")), String)
        sn = DirectCast(ConcatTwo12(sn, TextHelpers.DecodeBase64Unicode("IABBAE4ARAAgAFsAUgBlAHYAZQByAHMAZQBdACAAPQAgADAAIAA=")), String)

        dt = DirectCast(FdLookupByName2(_database, sn), DataTable)

        If dt Is Nothing Then
            Throw New ArgumentNullException(TextHelpers.DecodeBase64Unicode("ZABhAHQAYQBUAGEAYgBsAGUA"))
        Else
            ' With several matching rows the last one wins; e.g. three rows return the value from
            ' the row at index 2.
            If RowCount1(TableRows2(dt)) > 0 Then
                Return ToInt1(RowFieldByName1(RowAt1(TableRows2(dt), RowCount1(TableRows2(dt)) - 1), 0))
            Else
                Return -1
            End If
        End If

    End Function

    ''' <summary>
    ''' Loads cards for the given ids in one query and returns them keyed 0, 1, 2 and so on in the
    ''' order the rows come back, not by id.
    ''' </summary>
    Friend Function LoadCardsByIds(ByVal kob() As Long) As Generic.Dictionary(Of Integer, Domain.Card)
        Dim iii As Integer
        Dim ibi As Domain.Card
        Dim sn As String
        Dim dr As System.Data.DataRow
        Dim dt As System.Data.DataTable

        dt = Nothing
        ibi = Nothing

        LoadCardsByIds = New Generic.Dictionary(Of Integer, Domain.Card)
        ' An empty array returns the empty dictionary before any query text is built or run.
        If kob.Length = 0 Then Exit Function

        sn = TextHelpers.DecodeBase64Unicode("UwBFAEwARQBDAFQAIAAqACAARgBSAE8ATQAgAHQAYQBiAEMAYQByAGQAIAA=")

        iii = 0
        ' The first id follows one fragment and each later id another; e.g. {7, 9} yields the base
        ' text, first fragment, 7, second fragment, 9, with each Long appended as text.
        For Each ol As Long In kob
            If iii = 0 Then
                sn = sn & TextHelpers.DecodeBase64Unicode("VwBIAEUAUgBFACAAaQBkACAAPQAgAA==") & ol
            Else
                sn = sn & TextHelpers.DecodeBase64Unicode("IABPAFIAIABpAGQAIAA9ACAA") & ol
            End If

            iii += 1
        Next

        dt = _database.getDataTByQuery(sn)

        If dt Is Nothing Then
            Throw New ArgumentNullException(TextHelpers.DecodeBase64Unicode("ZABhAHQAYQBUAGEAYgBsAGUA"))
        End If

        ' iii is reused as the dictionary key and advances only when a card is added.
        iii = 0
        For Each dr In dt.Rows
            ibi = ReadCard(dr)
            If Not ibi Is Nothing Then
                LoadCardsByIds.Add(iii, ibi)
                iii += 1
            End If
        Next

    End Function

#End Region


End Class
End Namespace
