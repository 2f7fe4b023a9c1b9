Imports Domain
Imports Power
Imports Queries
Imports App.Settings
Imports App.Failures
Imports Interop
Imports Logging
Imports Licensing
Imports Common

Namespace Flashcards3
    Partial Public Class CardBrowser
        Inherits Form

        ''' <summary>
        ''' Wired to miCancel.Click and also reachable through HandleFormEvent. Passing Nothing to
        ''' SetCurrentGroup and SetCurrentBinding clears the store's current subject and lesson. Any
        ''' exception there is swallowed so that closing still goes ahead.
        ''' </summary>
        Private Sub HandleCancel(ByVal sender As Object, ByVal e As EventArgs)
            Try

                ApplyRecordA(_cardSet, Nothing)
                ApplyRecordB(_cardSet, Nothing)

            Catch ex As Exception

            End Try

            ' _result is reset to PowerState.None on every cancel, before the menu is taken down.
            _result = PowerState.None

            Try

                ' Empties MainMenu1's items, then detaches it from both the field and the form's
                ' Menu property before closing. If MainMenu1 is already Nothing, the MenuItems
                ' access throws. That error is reported with a message, and the Close at the end
                ' still runs.
                ClearMenuItems(GetMenuItems2(GetMainMenu(Me)))
                SetMainMenu(Me, Nothing)
                SetFormMenu(Me, Nothing)

            Catch ex As Exception

                ReportException1(ex, True)

            End Try

            CloseForm(Me)

        End Sub

        ''' <summary>
        ''' Wired to miEditCard.Click and reachable through HandleKeyEvent. The grid's current row
        ''' index is used directly as a row index into _cardTable. The grid must therefore show the
        ''' table's rows in table order for the right row to change.
        ''' </summary>
        Private Sub UpdateRows(ByVal sender As Object, ByVal e As EventArgs)
            Dim row As DataRow
            Dim index As Integer = 0
            Dim currentCard As Card
            Dim oldQuestion As String
            Dim oldAnswer As String
            Dim oldLevel As Integer

            Try

                index = GetCurrentRowIndex(GetCardGridB(Me))

                ' Goes on only when CreateEditor, reached through GetFormStateObject, returns
                ' anything other than LogLevel.None.
                If GetFormStateObject(Me) <> LogLevel.None Then

                    currentCard = CType(GetRecordValue(_cardSet), Card)

                    ' The edited card must be the one in the current row. The row's "id" text is
                    ' parsed as a Double and compared with currentCard.Position. For example, id
                    ' "17" gives 17.0, which matches a Position of 17. Otherwise nothing is
                    ' written.
                    If currentCard IsNot Nothing AndAlso ParseDoubleText(GetRowField(GetRowAt(GetDataTableRowsB(_cardTable), index), "id").ToString()) = currentCard.Position Then

                        ' The old values of the three encoded columns are saved before they are
                        ' overwritten, because the loop below searches for rows by those old
                        ' values.
                        oldQuestion = GetRowField(GetRowAt(GetDataTableRowsB(_cardTable), index), TextHelpers.DecodeBase64Unicode("UQB1AGUAcwB0AGkAbwBuAA==")).ToString()
                        oldAnswer = GetRowField(GetRowAt(GetDataTableRowsB(_cardTable), index), TextHelpers.DecodeBase64Unicode("QQBuAHMAdwBlAHIA")).ToString()
                        oldLevel = ConvertToInt(GetRowField(GetRowAt(GetDataTableRowsB(_cardTable), index), TextHelpers.DecodeBase64Unicode("TABlAHYAZQBsAA==")))

                        ' Copies the edited card's Title, Label and Retries into the current row's
                        ' three encoded columns, in that order.
                        SetRowField(GetRowAt(GetDataTableRowsB(_cardTable), index), TextHelpers.DecodeBase64Unicode("UQB1AGUAcwB0AGkAbwBuAA=="), currentCard.Title)
                        SetRowField(GetRowAt(GetDataTableRowsB(_cardTable), index), TextHelpers.DecodeBase64Unicode("QQBuAHMAdwBlAHIA"), currentCard.Label)
                        SetRowField(GetRowAt(GetDataTableRowsB(_cardTable), index), TextHelpers.DecodeBase64Unicode("TABlAHYAZQBsAA=="), currentCard.Retries)

                        ' Searches for rows whose first encoded column holds the old second value
                        ' and whose second holds the old first value, meaning the same pair stored
                        ' swapped. It writes the new Label and Title into those rows, also
                        ' swapped. The comparison is binary and case-sensitive.
                        For Each row In GetDataTableRowsB(_cardTable)

                            If CompareStrings(GetRowField(row, TextHelpers.DecodeBase64Unicode("UQB1AGUAcwB0AGkAbwBuAA==")).ToString(), oldAnswer, False) = 0 Then

                                If CompareStrings(GetRowField(row, TextHelpers.DecodeBase64Unicode("QQBuAHMAdwBlAHIA")).ToString(), oldQuestion, False) = 0 Then

                                    SetRowField(row, TextHelpers.DecodeBase64Unicode("UQB1AGUAcwB0AGkAbwBuAA=="), currentCard.Label)
                                    SetRowField(row, TextHelpers.DecodeBase64Unicode("QQBuAHMAdwBlAHIA"), currentCard.Title)

                                    ' The swapped row's third column is overwritten only when the
                                    ' retries value changed and the new value is exactly 1. For
                                    ' example, 3 to 1 copies 1, while 1 to 2 leaves the row alone.
                                    If oldLevel <> currentCard.Retries Then
                                        If currentCard.Retries = 1 Then
                                            SetRowField(row, TextHelpers.DecodeBase64Unicode("TABlAHYAZQBsAA=="), currentCard.Retries)
                                        End If
                                    End If

                                End If

                            End If

                        Next

                        ' Rebinds the grid and resets the selection so that only the edited row is
                        ' selected. _cardIndexes then holds just its index, which keeps the list
                        ' and the grid selection in step.
                        SetGridDataSource(GetCardGridB(Me), _cardTable)
                        UnselectGridRow(GetCardGridB(Me), 0)
                        SelectGridRowB(GetCardGridB(Me), index)
                        ClearArrayListB(_cardIndexes)
                        AddToArrayListB(_cardIndexes, index)
                        SetCurrentRowIndex(GetCardGridB(Me), index)
                        RefreshControl(GetCardGridB(Me))

                    End If

                End If

            Catch ex As Exception

                ReportException2(ex, True)

            End Try

            ' UpdateButtons runs after the edit whether the edit succeeded, was skipped or threw.
            InvokeFormActionH(Me)

        End Sub

        ''' <summary>
        ''' Wired to miSelectAll; hands off to SelectAllRows.
        ''' </summary>
        Private Sub HandleSelectAll(ByVal sender As Object, ByVal e As EventArgs)

            InvokeFormActionI(Me)

        End Sub

        ''' <summary>
        ''' Wired to miUnselect; hands off to ResetSelection.
        ''' </summary>
        Private Sub ClearSelection(ByVal sender As Object, ByVal e As EventArgs)

            InvokeFormActionJ(Me)

        End Sub

        ''' <summary>
        ''' The delete, reverse-card and activate handlers each run one form step. Each reports any
        ''' exception with a message instead of letting it leave the menu click.
        ''' </summary>
        Private Sub HandleDeleteCards(ByVal sender As Object, ByVal e As EventArgs)

            Try

                InvokeFormActionK(Me)

            Catch ex As Exception

                ReportException3(ex, True)

            End Try

        End Sub

        Private Sub HandleAddReverseCards(ByVal sender As Object, ByVal e As EventArgs)

            Try

                InvokeFormActionL(Me)

            Catch ex As Exception

                ReportException4(ex, True)

            End Try

        End Sub

        Private Sub HandleActivateCards(ByVal sender As Object, ByVal e As EventArgs)

            Try

                InvokeFormActionM(Me)

            Catch ex As Exception

                ReportException5(ex, True)

            End Try

        End Sub

        ''' <summary>
        ''' Each of the six level handlers passes its fixed level, from 0 to 5, to
        ''' MoveSelectedToLevel. The helper used differs, but all of them reach the same method.
        ''' </summary>
        Private Sub HandleMoveToLevel0(ByVal sender As Object, ByVal e As EventArgs)

            InvokeFormIndexA(Me, 0)

        End Sub

        Private Sub HandleMoveToLevel1(ByVal sender As Object, ByVal e As EventArgs)

            InvokeFormIndexB(Me, 1)

        End Sub

        Private Sub HandleMoveToLevel2(ByVal sender As Object, ByVal e As EventArgs)

            InvokeFormIndexC(Me, 2)

        End Sub

        Private Sub HandleMoveToLevel3(ByVal sender As Object, ByVal e As EventArgs)

            InvokeFormIndexD(Me, 3)

        End Sub

        Private Sub HandleMoveToLevel4(ByVal sender As Object, ByVal e As EventArgs)

            InvokeFormIndexE(Me, 4)

        End Sub

        Private Sub HandleMoveToLevel5(ByVal sender As Object, ByVal e As EventArgs)

            InvokeFormIndexF(Me, 5)

        End Sub

        ''' <summary>
        ''' Attached to MenuItem1 and MenuItem2, so clicks on them do nothing.
        ''' </summary>
        Private Sub HandleNoOp(ByVal sender As Object, ByVal e As EventArgs)

        End Sub

        ''' <summary>
        ''' Called through RunFormSetup. Loads the subject table from the store and fills the
        ''' subject combo. It then restores the store's current subject and lesson into the combos,
        ''' falling back to the first item.
        ''' </summary>
        Private Sub LoadSubjects()

            If _cardSet Is Nothing Then
                Return
            End If

            ' ShowSubjects reads from _subjects, so _subjects must be set first.
            _subjects = _cardSet.GetTables()
            InvokeFormActionN(Me)

            ' A selected index above -1 means the store already holds a card position, and the
            ' current group then decides the subject. Setting SelectedIndex raises
            ' SelectedIndexChanged, which WireEvents routes to HandleSubjectChanged.
            If GetRecordIntB(_cardSet) > -1 Then

                If GetRecordObject(_cardSet) Is Nothing Then

                    If GetComboItemCount(GetComboBoxItems(GetSubjectComboBoxB(Me))) > 0 Then
                        SetComboSelectedIndex(GetSubjectComboBoxB(Me), 0)
                    End If

                Else

                    SetComboBoxText(GetSubjectComboBoxB(Me), GetEqValue(GetRecordObject(_cardSet)))

                    ' ShowSubjects emptied the lesson combo, so this count is above zero only if
                    ' the subject change above refilled it.
                    If GetComboItemCount(GetComboBoxItems(GetLessonComboBoxB(Me))) > 0 Then
                        If GetRecordObjectB(_cardSet) Is Nothing Then
                            SetComboSelectedIndex(GetLessonComboBoxB(Me), 0)
                        Else
                            SetComboBoxText(GetLessonComboBoxB(Me), GetEcValue(GetRecordObjectB(_cardSet)))
                        End If
                    End If

                End If

            Else

                ' With no selected index, both combos fall back to their first item. A current
                ' binding still decides the lesson text, though.
                If GetComboItemCount(GetComboBoxItems(GetSubjectComboBoxB(Me))) > 0 Then
                    SetComboSelectedIndex(GetSubjectComboBoxB(Me), 0)
                End If

                If GetComboItemCount(GetComboBoxItems(GetLessonComboBoxB(Me))) > 0 Then
                    If GetRecordObjectB(_cardSet) Is Nothing Then
                        SetComboSelectedIndex(GetLessonComboBoxB(Me), 0)
                    Else
                        SetComboBoxText(GetLessonComboBoxB(Me), GetEcValue(GetRecordObjectB(_cardSet)))
                    End If
                End If

            End If

            Try

                ' Replaces the grid font with one whose family name comes from
                ' ProductConfig.Vendor, at 8 points, keeping the current style. A failure is shown
                ' in a plain message box and loading continues.
                SetGridFont(GetCardGridC(Me), New Font(ProductConfig.Vendor, 8.0F, GetFontStyle(GetGridFont(GetCardGridC(Me)))))

            Catch ex As Exception

                ShowMessageBox(GetExceptionMessage(ex))

            End Try
        End Sub

        ''' <summary>
        ''' Clears both combos, so any lesson list is dropped whenever subjects are shown again,
        ''' then lists each subject's Caption. Does nothing when _subjects is Nothing.
        ''' </summary>
        Private Sub ShowSubjects()

            If Not _subjects Is Nothing Then

                ClearComboItems(GetComboBoxItemsB(GetSubjectComboBoxC(Me)))
                ClearComboItems(GetComboBoxItemsB(GetLessonComboBoxC(Me)))

                For Each entry As Subject In _subjects.Values
                    AddComboItem(GetComboBoxItemsB(GetSubjectComboBoxC(Me)), GetEqValueB(entry))
                Next

            End If
        End Sub

        ''' <summary>
        ''' Returns at once when no subject text is set. The subject is looked up in _subjects by
        ''' the combo text, so the keys must match the captions shown.
        ''' </summary>
        Private Sub LoadLessons()

            If GetTextLength(GetComboBoxText(GetSubjectComboBox2(Me))) = 0 Then
                Return
            End If

            ' A failed lookup or store call is reported, but it does not stop the lesson load that
            ' follows.
            Try

                AttachCardItem(_cardSet, _subjects(CStr(GetComboBoxText(GetSubjectComboBox2(Me)))))

            Catch ex As Exception

                ReportError(Me, ex, GetDefaultSourceA())

            End Try

            Try

                ' Marks the form busy through RefreshLayout(True). The matching False call at the
                ' end always runs, because both store calls are caught. If GetEntryIndex throws,
                ' _lessons keeps its earlier value and the combo is filled from it.
                SetCardsState(Me, True)
                _lessons = _cardSet.GetEntryIndex()

            Catch ex As OperationException

                ReportErrorWithFlag(Me, ex, Nothing, True)

            Catch ex As Exception

                ReportError(Me, ex, GetDefaultSourceB())

            End Try

            ClearComboItems2(GetComboItems(GetLessonComboBox2(Me)))

            ' Drops the previous lesson's table and empties the grid, so no stale cards stay
            ' visible while no lesson is chosen.
            _cardTable = Nothing
            SetGridDataSource2(GetCardsGrid2(Me), Nothing)
            RefreshControl2(GetCardsGrid2(Me))

            If _lessons IsNot Nothing Then

                For Each entry As AppOptions In _lessons.Values
                    AddComboItem2(GetComboItems(GetLessonComboBox2(Me)), GetProviderItems(entry))
                Next

            End If

            ' The first lesson is picked automatically only when the store has no selected index
            ' above -1. Otherwise the lesson combo is left without a selection here.
            If Not HasNextCard(_cardSet) Then

                If GetComboItemCount2(GetComboItems(GetLessonComboBox2(Me))) > 0 Then
                    SetComboSelectedIndex2(GetLessonComboBox2(Me), 0)
                End If

            End If

            SetCardsState(Me, False)
        End Sub

        ''' <summary>
        ''' Reached directly, through InvokeFormActionF, and through RefreshCardsForm after a
        ''' delete. The Edit and Move menus are disabled and the grid emptied first. An early return
        ''' for a missing subject or lesson therefore leaves them in that state.
        ''' </summary>
        Private Sub LoadTable()

            SetGridDataSourceB(GetCardsGridCopy(Me), Nothing)
            RefreshControlB(GetCardsGridCopy(Me))
            SetEditMenuEnabled(GetEditMenuItem2(Me), False)
            SetEditMenuEnabled(GetMoveMenuItem2(Me), False)

            If GetTextLengthB(GetComboBoxTextB(GetSubjectComboBoxB2(Me))) = 0 Then
                Return
            End If

            If GetTextLengthB(GetComboBoxTextB(GetLessonComboBoxB2(Me))) = 0 Then
                Return
            End If

            SetCardsStateB(Me, True)

            Try

                ' The lesson is looked up by the combo text in _lessons, and its Timeout value is
                ' passed as the lesson id to GetLessonCards. The result must be a DataTable;
                ' otherwise the cast throws and the error is reported.
                _cardTable = CType(GetCardItemAt(_cardSet, _lessons(CStr(GetComboBoxTextB(GetLessonComboBoxB2(Me)))).Timeout), DataTable)

            Catch ex As OperationException

                ReportErrorWithFlagB(Me, ex, Nothing, True)

            Catch ex As Exception

                ReportErrorB(Me, ex, GetDefaultSourceC())

            End Try

            ' On success, the selection list is cleared before ConfigureGridColumns runs. The
            ' count label then shows the row count; for example, a 12-row table formats
            ' CardCountText with "12".
            If Not _cardTable Is Nothing Then

                SetGridDataSourceB(GetCardsGridCopy(Me), _cardTable)
                ClearArrayList2(_cardIndexes)
                RebuildCardList(Me)
                SetControlText2(GetCardCountLabel2(Me), FormatText(GetDefaultSourceD(), GetRowCount2(GetDataTableRows2(_cardTable)).ToString()))
                FocusControl2(GetCardsGridCopy(Me))

            End If

            SetCardsStateB(Me, False)
        End Sub

        ''' <summary>
        ''' Deletes the selected cards after a Yes/No confirmation whose default button is No. Rows
        ''' whose column 4 text, once trimmed, is longer than 2 characters are skipped and never
        ''' deleted. The same rule blocks editing in IsSelectionValid.
        ''' </summary>
        Private Sub DeleteSelected()

            Dim skipped As Boolean
            Dim rowIndex As Integer
            Dim deleted As Long = 0
            Dim count As Long = 0

            skipped = False

            If _cardTable Is Nothing Then
                Return
            End If

            If GetDataTableRowsB2(_cardTable) Is Nothing Then
                Return
            End If

            ' With an empty selection, the user is told so and focus returns to the grid; no
            ' confirmation is asked.
            If GetArrayListCount(_cardIndexes) = 0 Then

                MessageDialogs.ShowInfo(CStr(GetSourceE()), CStr(GetSourceF()), MessageBoxDefaultButton.Button1)
                FocusControlB2(GetCardsGridB(Me))
                Return

            End If

            If MessageDialogs.AskYesNoConfirm(CStr(GetSourceG()), CStr(GetSourceH()), MessageBoxDefaultButton.Button2) = DialogResult.No Then

                FocusControlB2(GetCardsGridB(Me))
                Return

            End If

            ' Repaints the form once the confirmation dialog has closed, before the store work
            ' starts.
            RefreshControlC(Me)

            Try

                ' ids is sized for every selected row and filled with the column 0 value of each
                ' deletable row. count tracks how many slots are used.
                Dim ids As Long() = New Long(GetArrayListCount(_cardIndexes) - 1) {}
                count = 0

                For Each rowIndex In _cardIndexes

                    If GetStringLengthB(TrimText(GetGridCell2(GetCardsGridB(Me), rowIndex, 4).ToString())) <= 2 Then
                        ids(CInt(count)) = ToInt(GetGridCell2(GetCardsGridB(Me), rowIndex, 0))
                        count += 1
                    Else
                        skipped = True
                    End If

                Next

                ' Shrinks ids to the used slots. When count is 0 the upper bound is -1, which
                ' gives an empty array. For example, 3 selected rows that are all skipped give
                ' ids.Length 0, and the method returns after the skip message.
                ReDim Preserve ids(CInt(count - 1))

                If ids.Length = 0 Then

                    If skipped Then

                        MessageDialogs.ShowInfo(CStr(GetSourceI()), CStr(GetSourceH()), MessageBoxDefaultButton.Button1)

                    End If

                    FocusControlB2(GetCardsGridB(Me))
                    Return

                End If

                SetCardsStateC(Me, True)

                ' RemoveCards returns how many cards it removed. Example: 5 rows are selected and
                ' 2 are skipped, so count is 3. If 3 are reported removed, the skip message shows;
                ' if 2, a warning is formatted with 2 and 3.
                deleted = CountCardsByIds(_cardSet, ids)

                If count = deleted Then

                    If skipped Then

                        SetCardsStateC(Me, False)
                        MessageDialogs.ShowInfo(CStr(GetSourceI()), CStr(GetSourceH()), MessageBoxDefaultButton.Button1)

                    End If

                Else

                    SetCardsStateC(Me, False)
                    ShowConfirmDialog(FormatTextB(GetSourceJ(), deleted, count), GetSourceH())

                End If

            Catch ex As OperationException

                NotifyExceptionFlag(ex, True)

            Catch ex As Exception

                NotifyExceptionFlag(ex, True)

            End Try

            ' Reloads the lesson's table after every outcome, including an exception, then clears
            ' the busy state. When the table loads again, the selection list is cleared too.
            RefreshCardsForm(Me)
            SetCardsStateC(Me, False)

        End Sub

        ''' <summary>
        ''' Checks that exactly one row is selected and that it may be edited. On success it makes
        ''' that card the store's selected one. Each failure shows its own message, except the range
        ''' and id checks, which return False without one.
        ''' </summary>
        Private Function IsSelectionValid() As Boolean

            Dim rowIndex As Integer = -1
            Dim cardId As Integer = -1
            Dim selectedCount As Integer

            If _cardTable Is Nothing Then
                Return False
            End If

            If GetDataTableRowsC(_cardTable) Is Nothing Then
                Return False
            End If

            ' rowIndex is read from the list only when the list holds exactly one entry. Other
            ' counts are rejected below before rowIndex is used.
            If GetArrayListCountB(_cardIndexes) = 1 Then
                rowIndex = ToIntB(GetArrayListItemAt(_cardIndexes, 0))
            End If

            selectedCount = GetArrayListCountB(_cardIndexes)

            If selectedCount < 1 Then

                MessageDialogs.ShowInfo(CStr(GetSourceK()), CStr(GetSourceL()), MessageBoxDefaultButton.Button1)
                FocusControlC(GetCardsGridC(Me))
                Return False

            End If

            If selectedCount > 1 Then

                MessageDialogs.ShowInfo(CStr(GetSourceM()), CStr(GetSourceL()), MessageBoxDefaultButton.Button1)
                FocusControlC(GetCardsGridC(Me))
                Return False

            End If

            ' Example: with a 10-row table, valid rows are 0 to 9, so a stale index 10 left from
            ' an earlier table is rejected.
            If rowIndex < 0 Or rowIndex > GetRowCountB(GetDataTableRowsC(_cardTable)) - 1 Then
                Return False
            End If

            cardId = ToIntB(GetGridCellB(GetCardsGridC(Me), rowIndex, 0))

            ' Same column 4 rule as in DeleteSelected: trimmed text longer than 2 characters marks
            ' the card as not editable.
            If GetStringLengthC(TrimTextB(GetGridCellB(GetCardsGridC(Me), rowIndex, 4).ToString())) > 2 Then

                MessageDialogs.ShowInfo(CStr(GetSourceN()), CStr(GetSourceO()), MessageBoxDefaultButton.Button1)
                Return False

            End If

            If cardId < 0 Then
                Return False
            End If

            ' The id from column 0 is passed to SetSelectedIndex, not the row index.
            SetCardIndex(_cardSet, cardId)
            Return True

        End Function

    End Class
End Namespace
