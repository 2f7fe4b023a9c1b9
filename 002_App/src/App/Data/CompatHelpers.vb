' Runs a page queue over catalog settings and handles a few data chores. TryLoadPages fills
' _nestedMaps, a queue of page maps. SelectNextPage takes the next map into _pendingPages and
' picks a random page in it, storing that page's index in _attemptCount. RunQuery then processes
' that same page: it drops the page, or parks it in _loadedPages, which refills _pendingPages once
' the queue runs dry. The remaining methods save the data set, rewrite text, read table settings
' and cache log records.
Namespace App.Data
Partial Friend Class CompatHelpers
#Region "Private Fields"
    Private _currentSource As App.Display.DisplaySettings
    Private _currentEntry As App.Settings.LabelSettings
    ''' <summary>
    ''' Cache filled on the first GetEntries call and returned as the same instance after that.
    ''' </summary>
    Private _entryIndex As SortedList(Of String, Global.Settings.LogRecord)
    ''' <summary>
    ''' Queue of page maps; SelectNextPage always takes the map at index 0 and removes it.
    ''' </summary>
    Private _nestedMaps As SortedList(Of String, SortedList(Of String, Global.Catalog.UserSettings))
    Private _pendingPages As SortedList(Of String, Global.Catalog.UserSettings)
    ''' <summary>
    ''' Pages RunQuery set aside instead of dropping; they return to _pendingPages once _nestedMaps
    ''' is empty.
    ''' </summary>
    Private _loadedPages As SortedList(Of String, Global.Catalog.UserSettings)
    ''' <summary>
    ''' Index into _pendingPages of the page SelectNextPage chose; RunQuery and GetPageCount both
    ''' act on the page at this index.
    ''' </summary>
    Private _attemptCount As Integer
    Private _isReadOnly As Boolean
    Private _loadMode As Global.Options.Level
    Private _isDirty As Boolean
    Private _isEnabled As Boolean
    Private _catalogStore As App.Data2.CallSiteHelpers
    Private _dataSet As DataSet
    Private _dataTable As DataTable
    Private _level As Integer
    Private _hasPendingRows As Boolean
    Private _retryLimit As Integer
    Private _activeTask As Global.Sequencing.Sequencer
    Private _hasRows As Boolean
    Private _isAborted As Boolean

#End Region

#Region "Internal Methods"
    ''' <summary>
    ''' Writes _isAborted, the same flag ReadTableRows sets from a table row, so a later
    ''' ReadTableRows can overwrite it.
    ''' </summary>
    Friend Sub SetDirty(ByVal value As Boolean)
        _isAborted = value
    End Sub

    ''' <summary>
    ''' Returns False with no state changed when there is no current entry; otherwise it resets the
    ''' queue state before loading, so no page from an earlier run is left.
    ''' </summary>
    Friend Function TryLoadPages() As Boolean
        If _currentEntry Is Nothing Then
            Return False
        End If

        _pendingPages = Nothing
        ClearEntries(_loadedPages)
        _isEnabled = False
        _attemptCount = 0

        ' Read-only or dirty mode uses the filtered load and passes Not _isDirty as one of its
        ' flags; the plain nested load is used only when both flags are False.
        If _isReadOnly Or _isDirty Then
            _nestedMaps = LoadFilteredMaps(_currentEntry.Count, _loadMode, False, Not _isDirty, False, 0, False, 0, 10000)
        Else
            _nestedMaps = LoadNestedMaps(_currentEntry.Count, _loadMode)
        End If

        ' A fresh Sequencer holds the counters that RunQuery advances, so they start over on every
        ' load.
        _activeTask = New Global.Sequencing.Sequencer()
        InvokeLk(Me)
        InvokeJi(Me)

        ' True only when one of the loaders returned a map collection.
        Return _nestedMaps IsNot Nothing

    End Function

    ''' <summary>
    ''' Leaves Phase unchanged when nothing is loaded; otherwise Phase is the entry count of all
    ''' queued maps plus the pending map, without the set-aside pages.
    ''' </summary>
    Private Sub TallyPageSizes()
        Dim total As Integer

        total = 0

        If _nestedMaps Is Nothing Then
            Return
        End If

        For Each map As SortedList(Of String, Global.Catalog.UserSettings) In _nestedMaps.Values
            total += CountEntries(map)
        Next

        If _pendingPages IsNot Nothing Then
            total += CountEntries(_pendingPages)
        End If

        _activeTask.Phase = total
    End Sub

    Friend Function SelectNextPage(ByRef pageTotal As Integer) As Global.Catalog.UserSettings
        Dim page As Global.Catalog.UserSettings
        Dim generator As Random
        Dim count As Integer

        page = Nothing

        ' Needs a prior successful TryLoadPages.
        If _nestedMaps Is Nothing Then
            Throw New ArgumentNullException("dicPatientMovies")
        End If

        generator = New Random()
        count = 0

        ' With no current map, the next queued map becomes the current one.
        If _pendingPages Is Nothing Then
            If CountNested(_nestedMaps) > 0 Then
                _pendingPages = _nestedMaps.Values(0)
                RemoveNestedAt(_nestedMaps, 0)

            ElseIf CountItems(_loadedPages) > 0 Then
                For Each item As Global.Catalog.UserSettings In _loadedPages.Values
                    _pendingPages.Add(DirectCast(ToStringFromLong(item.Position), String), item)
                Next
                ClearItems(_loadedPages)
            End If

        ElseIf CountItems(_pendingPages) = 0 Then
            If CountNested(_nestedMaps) > 0 Then
                _pendingPages = _nestedMaps.Values(0)
                RemoveNestedAt(_nestedMaps, 0)
            Else
                _activeTask.IsDone = True

                If CountItems(_loadedPages) > 0 Then
                    For Each item As Global.Catalog.UserSettings In _loadedPages.Values
                        _pendingPages.Add(DirectCast(ToStringFromLong(item.Position), String), item)
                    Next
                    ClearItems(_loadedPages)
                End If
            End If
        End If

        If _pendingPages Is Nothing Then
            Return Nothing
        End If

        If CountItems(_pendingPages) <= 0 Then
            Return Nothing
        End If

        RandomizeSeed()
        ' The index is clamped below, so it stays valid even if the helper can return its upper
        ' bound or more.
        _attemptCount = NextRandomInRange(generator, 0, CountItems(_pendingPages) - 1)

        For Each map As SortedList(Of String, Global.Catalog.UserSettings) In _nestedMaps.Values
            count += CountItems(map)
        Next

        ' Example: queued maps of 3 and 2 pages, 4 pending and 1 set aside give pageTotal 10, also
        ' kept in _level.
        count += CountItems(_pendingPages) + CountItems(_loadedPages)

        pageTotal = count
        _level = pageTotal

        If CountItems(_pendingPages) <= 0 Then
            Return Nothing
        End If

        If _attemptCount > CountItems(_pendingPages) - 1 Then
            _attemptCount = CountItems(_pendingPages) - 1
        End If

        page = _pendingPages.Values(_attemptCount)

        Return page

    End Function

    ''' <summary>
    ''' Call only after SelectNextPage has returned a page; the page is read from _pendingPages at
    ''' _attemptCount without any check.
    ''' </summary>
    Friend Function RunQuery(ByVal advance As Boolean) As App.Grid.Coordinates
        Dim resetDone As Boolean
        Dim page As Global.Catalog.UserSettings
        Dim total As Integer
        Dim result As Integer
        Dim position As App.Grid.Coordinates

        result = 0
        page = _pendingPages.Values(_attemptCount)
        resetDone = False

        ' In dirty mode Retries is set to 1 only the first time, and only that first time takes
        ' the CompareEntryPair path. When advancing outside read-only mode the count grows by one.
        ' A non-advancing call sets it back to 1.
        If _isDirty Then
            If page.Retries = 0 Then
                page.Retries = 1
                resetDone = True
            End If
        ElseIf advance Then
            If Not _isReadOnly Then
                page.Retries += 1
            End If
        Else
            page.Retries = 1
        End If

        ' If either call throws, the failure is logged and result stays 0, which the code below
        ' treats like a failed page.
        If (Not _isReadOnly And Not _isDirty) Or resetDone Then
            Try
                result = CompareEntryPair(Me, page, Nothing)
            Catch ex As App.Exceptions.AppException
                LogFailure(Me, ex, Utilities.DecodeBase64Text(""))
            Catch ex As Exception
                LogFailure(Me, ex, Utilities.DecodeBase64Text("RgBlAGgAbABlAHIAIABiAGUAaQBtACAAdgBlAHIAcwBjAGgAaQBlAGIAZQBuACAAZABlAHMAIABMAGUAdgBlAGwAcwAgAGUAaQBuAGUAcgAgAEsAYQByAHQAZQAuAA=="))
            End Try
        Else
            Try
                result = InvokeKo(Me, page)
            Catch ex As App.Exceptions.AppException
                LogFailure(Me, ex, Utilities.DecodeBase64Text(""))
            Catch ex As Exception
                LogFailure(Me, ex, Utilities.DecodeBase64Text("RgBlAGgAbABlAHIAIABiAGUAaQBtACAAdQBwAGQAYQB0AGUAbgAgAGQAZQByACAASwBhAHIAdABlAC4A"))
            End Try
        End If

        position.Row = page.Retries

        ' In dirty mode the page stays in _pendingPages. Otherwise it is removed: advancing with a
        ' positive result, or advancing in read-only mode, drops it for good. Any other outcome
        ' parks it in _loadedPages, and a page already parked under that key is not added again.
        If Not _isDirty Then
            If ((result > 0 Or _isReadOnly) And advance) Or _isDirty Then
                RemoveItemAt(_pendingPages, _attemptCount)
            Else
                If Not _loadedPages.ContainsKey(DirectCast(FormatLongValue(page.Position), String)) Then
                    _loadedPages.Add(DirectCast(FormatLongValue(page.Position), String), page)
                End If
                RemoveItemAt(_pendingPages, _attemptCount)
            End If
        End If

        total = 0

        ' Column and _level receive the remaining count over queued, pending and parked pages,
        ' counted after the removal above.
        For Each map As SortedList(Of String, Global.Catalog.UserSettings) In _nestedMaps.Values
            total += CountRecords(map)
        Next

        total += CountRecords(_pendingPages) + CountRecords(_loadedPages)

        _level = total
        position.Column = total

        ' Advancing calls bump Cursor and other calls bump Offset. Index grows in both cases only
        ' until SelectNextPage has set IsDone.
        If advance Then
            _activeTask.Cursor += 1
            If Not _activeTask.IsDone Then
                _activeTask.Index += 1
            End If
        Else
            _activeTask.Offset += 1
            If Not _activeTask.IsDone Then
                _activeTask.Index += 1
            End If
        End If

        _activeTask.Total = total

        Return position

    End Function

    ''' <summary>
    ''' Removes the page at _attemptCount if it is still there, so calling this twice can remove two
    ''' pages; it returns the count left.
    ''' </summary>
    Friend Function GetPageCount() As Integer
        If CountMapEntries(_pendingPages) > _attemptCount Then
            RemoveEntryAtIndex(_pendingPages, _attemptCount)
        End If

        Return CountMapEntries(_pendingPages)

    End Function

    ''' <summary>
    ''' The source token and a separator come first, then the entry's node value; either part is
    ''' skipped when its object is Nothing, giving an empty string when both are.
    ''' </summary>
    Friend Function GetDisplayName2() As String
        Dim text As String

        text = ""

        If _currentSource IsNot Nothing Then
            text = DirectCast(ConcatStrings(ReadToken(_currentSource), Utilities.DecodeBase64Text("IAAtACAA")), String)
        End If

        If _currentEntry IsNot Nothing Then
            text = DirectCast(ConcatStrings(text, ReadNodeValue(_currentEntry)), String)
        End If

        Return text

    End Function

    ''' <summary>
    ''' The XML file is written only when a data set exists and has changes; InvokeJq runs in every
    ''' case and the result is always True.
    ''' </summary>
    Friend Function EnsureDataSet() As Boolean
        If _dataSet IsNot Nothing Then
            If HasDataSetChanges(_dataSet) Then
                WriteDataSetXml(_dataSet, ConcatThreeStrings(ReadLoggerState(), Utilities.DecodeBase64Text("XAA="), aj.AppServices.DataFileName))
            End If
        End If

        InvokeJq(Me)
        Return True
    End Function

    ''' <summary>
    ''' Each match of the first marker that is at the start or lacks the second marker just before
    ''' it has one character replaced by the longer string. The index skips one extra place so the
    ''' inserted text is not matched again. After 255 matches, whether rewritten or not, the loop
    ''' stops, and any exception returns the input unchanged.
    ''' </summary>
    Friend Function NormalizeText(ByVal text As String) As String
        Dim passCount As Integer
        Dim work As String
        Dim index As Integer

        work = text
        passCount = 0
        index = 0

        Try
            Do While IndexOfFrom(work, Utilities.DecodeBase64Text("CgA="), index) > -1
                index = IndexOfFrom(work, Utilities.DecodeBase64Text("CgA="), index)

                If index = 0 OrElse IndexOfRange(work, Utilities.DecodeBase64Text("DQA="), index - 1, 1) = -1 Then
                    work = DirectCast(RemoveSubstring(work, index, 1), String)
                    work = DirectCast(InsertString(work, index, Utilities.DecodeBase64Text("DQAKAA==")), String)
                    index += 1
                End If

                index += 1
                passCount += 1

                If passCount >= 255 Then
                    Exit Do
                End If
            Loop

            text = work

        Catch ex As Exception

        End Try

        Return text
    End Function

    Private Sub ReadTableRows()
        Dim startValue As Integer
        Dim limitValue As Integer
        Dim matched As Integer
        Dim rowIndex As Integer
        Dim lastRow As Integer
        Dim value As Object

        ' Defaults used when no row supplies a start or limit value.
        matched = 0
        startValue = 1
        limitValue = 2

        If _dataTable Is Nothing Then
            Return
        End If

        ' Any row that throws while being read is skipped, and the loop moves on to the next row.
        lastRow = CountDataRows(GetDataRows(_dataTable)) - 1

        For rowIndex = 0 To lastRow
            Try
                value = GetDataRowField(GetDataRowAt(GetDataRows(_dataTable), rowIndex), Utilities.DecodeBase64Text(""))

                If ConditionalEqual(value, Utilities.DecodeBase64Text(""), False) Then
                    _hasPendingRows = ToBooleanValue(GetDataRowField(GetDataRowAt(GetDataRows(_dataTable), rowIndex), Utilities.DecodeBase64Text("")))

                ElseIf ConditionalEqual(value, Utilities.DecodeBase64Text(""), False) Then
                    _retryLimit = ToIntegerValue(GetDataRowField(GetDataRowAt(GetDataRows(_dataTable), rowIndex), Utilities.DecodeBase64Text("")))

                ElseIf ConditionalEqual(value, Utilities.DecodeBase64Text("QgB1AHQAdABvAG4ATABlAGYAdAA="), False) Then
                    startValue = ToIntegerValue(GetDataRowField(GetDataRowAt(GetDataRows(_dataTable), rowIndex), Utilities.DecodeBase64Text("")))
                    matched += 1

                ElseIf ConditionalEqual(value, Utilities.DecodeBase64Text(""), False) Then
                    limitValue = ToIntegerValue(GetDataRowField(GetDataRowAt(GetDataRows(_dataTable), rowIndex), Utilities.DecodeBase64Text("")))
                    matched += 1

                ElseIf ConditionalEqual(value, Utilities.DecodeBase64Text("UABpAGMAQQB1AHQAbwBTAGgAbwB3AA=="), False) Then
                    _hasRows = ToBooleanValue(GetDataRowField(GetDataRowAt(GetDataRows(_dataTable), rowIndex), Utilities.DecodeBase64Text("")))

                ElseIf ConditionalEqual(value, Utilities.DecodeBase64Text("UwBvAHUAbgBkAEEAdQB0AG8AUABsAGEAeQA="), False) Then
                    _isAborted = ToBooleanValue(GetDataRowField(GetDataRowAt(GetDataRows(_dataTable), rowIndex), Utilities.DecodeBase64Text("")))
                End If

            Catch ex As Exception

            End Try
        Next

        ' The counter is touched only when rows hit the start and limit branches exactly two times
        ' in total.
        If matched <> 2 Then
            Return
        End If

        ' A value is applied when it lies in 1 to 6 or differs from the other. For example, start
        ' 3 with limit 3 sets both, and start 0 with limit 0 sets neither.
        If (startValue >= 1 And startValue <= 6) Or startValue <> limitValue Then
            SetCounterValue(startValue)
        End If

        If (limitValue >= 1 And limitValue <= 6) Or limitValue <> startValue Then
            SetCounterLimit(limitValue)
        End If

        ' A counter that already equals its total is reset.
        If GetCounterValue() = GetCounterTotal() Then
            ResetCounter()
        End If
    End Sub

    ''' <summary>
    ''' A Nothing result from LoadLessons is not cached, so the next call loads again.
    ''' </summary>
    Friend Function GetEntries() As SortedList(Of String, Global.Settings.LogRecord)
        If _entryIndex IsNot Nothing Then
            Return _entryIndex
        End If

        _entryIndex = _catalogStore.LoadLessons()
        Return _entryIndex
    End Function
#End Region

End Class
End Namespace
