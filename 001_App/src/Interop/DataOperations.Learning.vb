Namespace Interop
Partial Friend Class DataOperations

    ''' <summary>
    ''' Writes the same flag that ReadConfiguration loads from the settings table.
    ''' </summary>
    Friend Sub SetDeferred(ByVal value As Boolean)
        Me._autoSave = value
    End Sub

    Friend Function GetBusy() As Boolean
        Return Me._busy
    End Function

    ''' <summary>
    ''' _busy is also loaded by ReadConfiguration from the settings table.
    ''' </summary>
    Friend Sub SetBusy(ByVal value As Boolean)
        Me._busy = value
    End Sub

    ''' <summary>
    ''' Starts a session on the current binding: it resets the current group, pending edits, dirty
    ''' flag and index, loads the grouped cards, then creates fresh stats holding the total card
    ''' count. It returns False when no binding is set or the load returns Nothing. FindEntry throws
    ''' when no groups were loaded, so this must succeed first.
    ''' </summary>
    Friend Function TryOpen() As Boolean
        If Me._currentBinding Is Nothing Then
            Return False
        End If

        Me._currentGroup = Nothing
        ClearSortedList(Me._pendingEdits)
        Me._dirty = False
        Me._currentIndex = 0

        ' With either flag set, the filtered load is used, with excludeNew passed as Not _isDirty
        ' and at most 10000 cards.
        If Me._hasPending Or Me._isDirty Then
            Me._nestedEntries = LoadEntriesFiltered(Me._currentBinding.Timeout, Me._mode, False, Not Me._isDirty, False, 0, False, 0, 10000)
        Else
            Me._nestedEntries = LoadEntries(Me._currentBinding.Timeout, Me._mode)
        End If

        ' Stats must be replaced before InvokeApiCheck, because ComputeTotalCount writes its total
        ' into this new record.
        Me._stats = New State.StateRecord()
        InvokeApiCheck(Me)
        RunCleanupOnObject(Me)

        If Me._nestedEntries Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Sums the cards in every loaded group plus the current group. For example, queued groups of 3
    ''' and 5 with a current group of 2 give Offset 10. It does nothing before a load.
    ''' </summary>
    Private Sub ComputeTotalCount()
        If Me._nestedEntries Is Nothing Then
            Exit Sub
        End If

        Dim total As Integer = 0
        Dim group As SortedList(Of String, Domain.Card)
        For Each group In Me._nestedEntries.Values
            total += GetSortedListCount(group)
        Next
        If Me._currentGroup Is Nothing Then
        Else
            total += GetSortedListCount(Me._currentGroup)
        End If
        Me._stats.Offset = total
    End Sub

    ''' <summary>
    ''' Picks a random card from the current group, first taking the next loaded group when the
    ''' current one is missing or empty. Through count it reports the cards left in the queued
    ''' groups, the current group and the pending edits, and it also keeps that value in _cardsLeft.
    ''' It returns Nothing when no card is available.
    ''' </summary>
    Friend Function FindEntry(ByRef count As Integer) As Domain.Card
        Dim result As Domain.Card = Nothing
        Dim total As Integer
        Dim rnd As Random
        Dim group As SortedList(Of String, Domain.Card)

        If Me._nestedEntries Is Nothing Then
            Throw New ArgumentNullException(TextHelpers.DecodeBase64Unicode(""))
        End If

        rnd = New Random()
        total = 0

        If Me._currentGroup Is Nothing Then
            If GetNestedListCount(Me._nestedEntries) > 0 Then
                ' Groups are consumed in key order: the first becomes current and is removed from
                ' the queue, so each group is taken once.
                Me._currentGroup = Me._nestedEntries.Values(0)
                RemoveNestedAt(Me._nestedEntries, 0)
                Try
                    CollectGarbage()
                    WaitForFinalizers()
                Catch ex As Exception
                End Try
            ElseIf GetEntryCount(Me._pendingEdits) > 0 Then
                For Each card As Domain.Card In Me._pendingEdits.Values
                    Me._currentGroup.Add(LongToText(card.Position), card)
                Next
                ClearEntries(Me._pendingEdits)
                Try
                    CollectGarbage()
                    WaitForFinalizers()
                Catch ex As Exception
                End Try
            End If
        ElseIf GetEntryCount(Me._currentGroup) = 0 Then
            If GetNestedListCount(Me._nestedEntries) > 0 Then
                Me._currentGroup = Me._nestedEntries.Values(0)
                RemoveNestedAt(Me._nestedEntries, 0)
                Try
                    CollectGarbage()
                    WaitForFinalizers()
                Catch ex As Exception
                End Try
            Else
                ' All queued groups are used up, so the stats are marked ready, and from here on
                ' Commit stops counting Length. Cards parked in pending edits return to the
                ' current group for another round.
                Me._stats.IsReady = True
                If GetEntryCount(Me._pendingEdits) > 0 Then
                    For Each card As Domain.Card In Me._pendingEdits.Values
                        ' Keys come from the card position, so the returned cards sit in
                        ' position-key order.
                        Me._currentGroup.Add(LongToText(card.Position), card)
                    Next
                    ClearEntries(Me._pendingEdits)
                    Try
                        CollectGarbage()
                        WaitForFinalizers()
                    Catch ex As Exception
                    End Try
                End If
            End If
        End If

        If Me._currentGroup Is Nothing Then
            Return Nothing
        End If
        If GetEntryCount(Me._currentGroup) <= 0 Then
            Return Nothing
        End If

        RandomizeSeed()
        ' The upper bound passed is count - 1, and the clamp further down keeps the index inside
        ' the group.
        Me._currentIndex = NextRandomInRange(rnd, 0, GetEntryCount(Me._currentGroup) - 1)

        For Each group In Me._nestedEntries.Values
            total += GetEntryCount(group)
        Next
        ' Cards left are the queued groups plus the current group plus the pending edits. For
        ' example, 6 queued, 4 current and 2 pending give count 12.
        total += GetEntryCount(Me._currentGroup) + GetEntryCount(Me._pendingEdits)
        count = total
        Me._cardsLeft = count

        If GetEntryCount(Me._currentGroup) <= 0 Then
            Return Nothing
        End If
        If Me._currentIndex > GetEntryCount(Me._currentGroup) - 1 Then
            Me._currentIndex = GetEntryCount(Me._currentGroup) - 1
        End If

        result = Me._currentGroup.Values(Me._currentIndex)
        Return result
    End Function

    ''' <summary>
    ''' Records the answer for the card at _currentIndex, which FindEntry must have set. It adjusts
    ''' Retries, saves either the full result or only the counts, and takes the card out of the
    ''' current group, parking it in pending edits when it is not done. It then updates the totals
    ''' and stats. The status returns Retries in Count and the cards left in Limit.
    ''' </summary>
    Friend Function Commit(ByVal correct As Boolean) As Status.StatusRecord
        Dim changed As Boolean = False

        Dim card As Domain.Card
        Dim total As Integer
        Dim rowsSaved As Integer

        Dim status As Status.StatusRecord
        Dim group As SortedList(Of String, Domain.Card)

        rowsSaved = 0
        card = Me._currentGroup.Values(Me._currentIndex)
        changed = False

        ' Retries rules: in dirty mode a card at 0 is raised to 1 and marked changed. Otherwise a
        ' correct answer adds 1 unless pending mode is on, and a wrong answer resets to 1. For
        ' example, Retries 3 answered wrongly becomes 1.
        If Me._isDirty Then
            If card.Retries = 0 Then
                card.Retries = 1
                changed = True
            End If
        ElseIf correct Then
            If Not Me._hasPending Then
                card.Retries += 1
            End If
        Else
            card.Retries = 1
        End If

        ' The full result is saved only when neither flag is set or dirty mode changed Retries;
        ' otherwise only the counts are saved. A failed save is logged and leaves rowsSaved at 0.
        If (Not Me._hasPending And Not Me._isDirty) Or changed Then
            Try
                rowsSaved = SaveCardResult(Me, card, Nothing)
            Catch ex As App.Failures.OperationException
                LogExceptionTo(Me, ex)
            Catch ex As Exception
                LogExceptionWithContext(Me, ex, GetCurrentSession())
            End Try
        Else
            Try
                rowsSaved = SaveCardCounts(Me, card)
            Catch ex As App.Failures.OperationException
                LogExceptionTo(Me, ex)
            Catch ex As Exception
                LogExceptionWithContext(Me, ex, GetCurrentContext())
            End Try
        End If

        status.Count = card.Retries

        ' In dirty mode the card stays in the current group; in any other mode it leaves the group
        ' here.
        If Not Me._isDirty Then
            ' A correct answer finishes the card only when a row was saved or pending mode is on.
            ' Otherwise the card is parked like a wrong answer.
            If (rowsSaved > 0 Or Me._hasPending) And correct Then
                RemoveEntryAt(Me._currentGroup, Me._currentIndex)
            Else
                ' The ContainsKey check stops a card parked twice from being added again, since
                ' Add throws on a duplicate key.
                If Not Me._pendingEdits.ContainsKey(LongToString(card.Position)) Then
                    Me._pendingEdits.Add(LongToString(card.Position), card)
                End If
                RemoveEntryAt(Me._currentGroup, Me._currentIndex)
            End If
            Try
                CollectGarbage2()
                WaitForFinalizers2()
            Catch ex As Exception
            End Try
        End If

        total = 0
        For Each group In Me._nestedEntries.Values
            total += GetEntryTotal(group)
        Next
        total += GetEntryTotal(Me._currentGroup) + GetEntryTotal(Me._pendingEdits)
        Me._cardsLeft = total
        status.Limit = total

        ' Position counts correct answers and Flags counts wrong ones. Length counts both, but
        ' only until FindEntry marks the stats ready.
        If correct Then
            Me._stats.Position += 1
            If Not Me._stats.IsReady Then
                Me._stats.Length += 1
            End If
        Else
            Me._stats.Flags += 1
            If Not Me._stats.IsReady Then
                Me._stats.Length += 1
            End If
        End If

        Me._stats.Checksum = total
        Return status
    End Function

    ''' <summary>
    ''' Deletes the card at the current index when the group still has that many cards, and returns
    ''' how many remain.
    ''' </summary>
    Friend Function TrimAndCount() As Integer
        If CountEntries(Me._currentGroup) > Me._currentIndex Then
            DeleteEntryAt(Me._currentGroup, Me._currentIndex)
        End If
        Return CountEntries(Me._currentGroup)
    End Function

    ''' <summary>
    ''' Joins the active table's equality value and a separator with the binding's item key. Either
    ''' part is left out when its object is Nothing.
    ''' </summary>
    Friend Function GetPath() As String
        Dim path As String = ""
        If Me._activeTable IsNot Nothing Then
            path = ConcatText(GetEqualityValue(Me._activeTable), TextHelpers.DecodeBase64Unicode("IAAtACAA"))
        End If
        If Me._currentBinding IsNot Nothing Then
            path = ConcatText(path, GetItemKeyValue(Me._currentBinding))
        End If
        Return path
    End Function
End Class
End Namespace
