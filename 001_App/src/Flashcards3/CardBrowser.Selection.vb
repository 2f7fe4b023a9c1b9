' Manages row selection in the cards grid and runs bulk actions on that selection. The list
' _cardIndexes holds the grid row indexes of the current selection. OnSelectionChanged,
' ResetSelection, SelectAllRows and ConfigureGridColumns write that list, and MoveSelectedToLevel,
' AddReverseCards, ActivateCards and UpdateButtons read it. The bulk actions check the table and
' the selection, read cells from each selected row, pass ids or keys to _cardSet, and report the
' count that comes back. MoveSelectedToLevel and AddReverseCards ask the user to confirm first.
' Code that rewrites the selection hides or suspends the grid while it works and restores it
' afterwards.
Namespace Flashcards3
Partial Public Class CardBrowser
    Inherits System.Windows.Forms.Form

#Region "Methods"
    ''' <summary>
    ''' Passes the selected rows to _cardSet together with mode. If the returned count differs from
    ''' the number of rows sent, it shows a notice that includes mode. An early exit (no table, no
    ''' rows, empty selection, blocked mode or a declined prompt) returns before the final refresh.
    ''' A completed call or a caught exception still reaches RefreshCardsFormB.
    ''' </summary>
    Private Sub MoveSelectedToLevel(ByVal mode As Integer)
        Dim savedCount As Long = 0
        Dim itemCount As Long = 0
        Dim ids() As Long
        Dim flags() As Integer
        If Me._cardTable Is Nothing Then Exit Sub
        If GetDataTableRowsD(Me._cardTable) Is Nothing Then Exit Sub
        Try
            If GetArrayListCountC(Me._cardIndexes) = 0 Then
                Common.MessageDialogs.ShowInfo(CStr(GetSourceP()), CStr(GetSourceQ()), MessageBoxDefaultButton.Button1)
                FocusControlD(GetCardsGridD(Me))
                Exit Sub
            End If
            ' And and AndAlso share one precedence level and group left to right. So any mode
            ' other than 0 or 1 is refused only when the cast report object has Alignment 0.
            If Not (mode = 1) And Not (mode = 0) AndAlso CType(GetAllCards(Me._cardSet), App.Reporting.ReportDocument).Alignment = 0 Then
                Common.MessageDialogs.ShowInfo(CStr(GetSourceR()), CStr(GetSourceS()), MessageBoxDefaultButton.Button1)
                FocusControlD(GetCardsGridD(Me))
                Exit Sub
            End If
            ' ids and flags are parallel arrays sized to the selection, so slot i of each belongs
            ' to the same grid row. For example, three selected rows give indexes 0 to 2.
            ReDim ids(GetArrayListCountC(Me._cardIndexes) - 1)
            ReDim flags(GetArrayListCountC(Me._cardIndexes) - 1)
            itemCount = 0
            For Each index As Integer In Me._cardIndexes
                ' Column 3 of each selected row supplies its flag and column 0 supplies its id,
                ' taken in the order the list holds the indexes.
                flags(itemCount) = CInt(GetGridCellC(GetCardsGridD(Me), index, 3))
                ids(itemCount) = CInt(GetGridCellC(GetCardsGridD(Me), index, 0))
                itemCount += 1
            Next
            ' Button2 makes No the default answer, so pressing Enter cancels the move.
            If Common.MessageDialogs.AskYesNoConfirm(CStr(GetSourceT()), CStr(GetSourceU()), MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                FocusControlD(GetCardsGridD(Me))
                Exit Sub
            End If
            savedCount = CountCardsByIdsAndFlags(Me._cardSet, ids, flags, mode)
            If itemCount <> savedCount Then
                ShowConfirmDialogB(FormatTextC(GetSourceV(), mode), GetSourceU())
            End If
        Catch ex As App.Failures.OperationException
            NotifyExceptionFlagB(ex, True)
        Catch ex As Exception
            NotifyExceptionFlagB(ex, True)
        End Try
        RefreshCardsFormB(Me)
    End Sub

    ''' <summary>
    ''' When busy is true, it shows the wait cursor; otherwise it restores the default cursor. In
    ''' both cases it repaints the form so the change is visible at once.
    ''' </summary>
    Private Sub RefreshLayout(ByVal busy As Boolean)
        If busy Then
            SetCursor(GetWaitCursor())
            ShowCursor()
        Else
            SetCursor(GetDefaultCursor())
            HideCursor()
        End If
        RefreshControlD(Me)
    End Sub

    ''' <summary>
    ''' The label shows the selection size. The edit and move menu items are enabled only while at
    ''' least one row is selected.
    ''' </summary>
    Private Sub UpdateButtons()
        SetControlTextB(GetSelectedCountLabel(Me), FormatTextD(GetSourceW(), GetArrayListCountD(Me._cardIndexes).ToString()))
        SetEditMenuEnabledB(GetEditMenuItemB(Me), GetArrayListCountD(Me._cardIndexes) > 0)
        SetEditMenuEnabledB(GetMoveMenuItemB(Me), GetArrayListCountD(Me._cardIndexes) > 0)
    End Sub

    ''' <summary>
    ''' Hides the grid, unselects every row, and then makes row 0 the single selection. Any
    ''' exception is swallowed, so the grid is always shown again at the end.
    ''' </summary>
    Private Sub ResetSelection()
        SetControlVisible(GetCardsGridE(Me), False)
        Try
            For i As Integer = 0 To GetRowCount3(GetDataTableRowsE(Me._cardTable)) - 1
                UnselectGridRow2(GetCardsGridE(Me), i)
            Next
            ClearList(Me._cardIndexes)
            ' Row 0 is highlighted in the grid only when the table has rows. Index 0 is then
            ' recorded in the list and the selection is reapplied.
            If GetRowCount3(GetDataTableRowsE(Me._cardTable)) > 0 Then
                SelectGridRow2(GetCardsGridE(Me), 0)
            End If
            AddToList(Me._cardIndexes, 0)
            ReapplySelection(Me)
        Catch ex As Exception
        End Try
        SetControlVisible(GetCardsGridE(Me), True)
    End Sub

    ''' <summary>
    ''' Rebuilds the list as 0 to rowCount-1 and highlights each row while the grid is hidden. For
    ''' example, with 3 rows the list becomes {0,1,2} and the label is formatted with "3".
    ''' </summary>
    Private Sub SelectAllRows()
        SetControlVisible2(GetCardsGridValue(Me), False)
        Try
            ClearCardList(Me._cardIndexes)
            For i As Integer = 0 To CountDataRows(GetTableRows(Me._cardTable)) - 1
                SelectGridRowAt(GetCardsGridValue(Me), i)
                AppendToCardList(Me._cardIndexes, i)
            Next
            SetControlText3(GetSelectedCountLabel2(Me), FormatText2(GetSubjectResource(), CountDataRows(GetTableRows(Me._cardTable)).ToString()))
        Catch ex As Exception
        End Try
        SetControlVisible2(GetCardsGridValue(Me), True)
    End Sub

    ''' <summary>
    ''' Applies the subject and lesson chosen in the combos as filters on _cardSet, then shows a
    ''' modal editor bound to it. Returns the editor's outcome, or Nothing when HasValidSelection
    ''' fails. The Finally block disposes the editor even if showing it throws.
    ''' </summary>
    Private Function CreateEditor() As Logging.LogLevel
        Dim editor As Quiz.MainForm
        If Not HasValidSelection(Me) Then
            Return Nothing
        End If
        ' The combo texts must be keys of _subjects and _lessons. The SortedList indexer
        ' throws KeyNotFoundException otherwise.
        ApplySubjectFilter(Me._cardSet, Me._subjects(CStr(GetComboText(GetSubjectComboBox3(Me)))))
        ApplyLessonFilter(Me._cardSet, Me._lessons(CStr(GetComboText(GetLessonComboBox3(Me)))))
        editor = New Quiz.MainForm()
        Try
            SetAutoScroll(editor, False)
            AttachOwnerForm(editor, Me)
            AttachDataSource(editor, Me._cardSet)
            ShowAsDialog(editor)
            Return GetDialogOutcome(editor)
        Finally
            editor.Dispose()
        End Try
    End Function

    Private Sub ResizeColumns()
        ' Sizing runs only while _formLoaded is set. UpdateLessonState still runs even if
        ' sizing fails.
        If Not Me._formLoaded Then Exit Sub
        Try
            ' Worked example: with a form width of 240, the subject selector gets 120. The lesson
            ' selector then gets width 121 at left 119, so the two overlap by one pixel, and the
            ' description label is aligned to the lesson selector's left edge.
            SetControlWidth(GetSubjectSelector2(Me), CInt(GetControlWidth(Me) * 0.5))
            SetControlWidth(GetLessonSelector2(Me), GetControlWidth(GetSubjectSelector2(Me)) + 1)
            SetControlLeft(GetLessonSelector2(Me), GetControlWidth(GetSubjectSelector2(Me)) - 1)
            SetControlLeft(GetLessonDescriptionLabel2(Me), GetControlLeft(GetLessonSelector2(Me)))
        Catch ex As Exception
        End Try
        UpdateLessonState(Me)
    End Sub

    ''' <summary>
    ''' Chooses the question, answer and level widths from the screen rotation, row count and form
    ''' width. It then builds a table style only when the table has exactly 5 columns; otherwise the
    ''' selection list is cleared. ReapplySelectionB runs even if styling throws.
    ''' </summary>
    Private Sub ConfigureGridColumns()
        Dim questionWidth As Integer = 0
        Dim answerWidth As Integer = 0
        Dim levelWidth As Integer = 34
        Dim tableStyle As DataGridTableStyle
        Dim column As DataGridColumnStyle
        If Me._cardTable Is Nothing Then Exit Sub
        If GetRowCollection(Me._cardTable) Is Nothing Then Exit Sub
        Try
            If GetScreenOrientation() = Microsoft.WindowsCE.Forms.ScreenOrientation.Angle90 Or GetScreenOrientation() = Microsoft.WindowsCE.Forms.ScreenOrientation.Angle270 Then
                If CountRowItems(GetRowCollection(Me._cardTable)) > 5 Then
                    ' Worked example for a rotated screen at width 240 with more than 5 rows: (240
                    ' - 54) * 0.5 gives 93 for both the question and answer columns. The level
                    ' column gets CInt(25.5), which is 26.
                    questionWidth = CInt((GetControlWidthValue(Me) - GetControlWidthValue(Me) * 0.225) * 0.5)
                    answerWidth = questionWidth
                Else
                    questionWidth = CInt((GetControlWidthValue(Me) - GetControlWidthValue(Me) * 0.188) * 0.5)
                    answerWidth = questionWidth
                End If
                levelWidth = CInt(GetControlWidthValue(Me) * 0.10625)
            ElseIf CountRowItems(GetRowCollection(Me._cardTable)) > 10 Then
                ' Worked example for an unrotated screen at width 320 with more than 10 rows: the
                ' question and answer columns each get CInt(114.67), which is 115, and the level
                ' column gets 40.
                questionWidth = CInt(GetControlWidthValue(Me) * 0.3583333)
                answerWidth = questionWidth
                levelWidth = CInt(GetControlWidthValue(Me) * 0.125)
            Else
                questionWidth = CInt(GetControlWidthValue(Me) * 0.375)
                answerWidth = questionWidth
                levelWidth = CInt(GetControlWidthValue(Me) * 0.1416666)
            End If
            If CountCollectionItems(GetTableColumns(Me._cardTable)) = 5 Then
                SetRowHeadersVisible(GetCardsGridAlt(Me), True)
                ClearTableStyles(GetTableStyles(GetCardsGridAlt(Me)))
                tableStyle = New DataGridTableStyle()
                SetTableStyleMappingName(tableStyle, GetTableName(Me._cardTable))
                column = New DataGridTextBoxColumn()
                ' Columns 0 and 4 get width -1 and an empty header, so they stay bound but are not
                ' shown. Columns 1 to 3 use the table's column names as their headers.
                SetColumnHeaderText(column, "")
                SetColumnMappingName(column, GetColumnName(GetColumnAt(GetTableColumns(Me._cardTable), 0)))
                SetColumnWidth(column, -1)
                AddColumnStyle(GetColumnStyles(tableStyle), column)
                column = New DataGridTextBoxColumn()
                SetColumnHeaderText(column, GetColumnName(GetColumnAt(GetTableColumns(Me._cardTable), 1)))
                SetColumnMappingName(column, GetColumnName(GetColumnAt(GetTableColumns(Me._cardTable), 1)))
                SetColumnWidth(column, questionWidth)
                AddColumnStyle(GetColumnStyles(tableStyle), column)
                column = New DataGridTextBoxColumn()
                SetColumnHeaderText(column, GetColumnName(GetColumnAt(GetTableColumns(Me._cardTable), 2)))
                SetColumnMappingName(column, GetColumnName(GetColumnAt(GetTableColumns(Me._cardTable), 2)))
                SetColumnWidth(column, answerWidth)
                AddColumnStyle(GetColumnStyles(tableStyle), column)
                column = New DataGridTextBoxColumn()
                SetColumnHeaderText(column, GetColumnName(GetColumnAt(GetTableColumns(Me._cardTable), 3)))
                SetColumnMappingName(column, GetColumnName(GetColumnAt(GetTableColumns(Me._cardTable), 3)))
                SetColumnWidth(column, levelWidth)
                AddColumnStyle(GetColumnStyles(tableStyle), column)
                column = New DataGridTextBoxColumn()
                SetColumnHeaderText(column, "")
                SetColumnMappingName(column, GetColumnName(GetColumnAt(GetTableColumns(Me._cardTable), 4)))
                SetColumnWidth(column, -1)
                AddColumnStyle(GetColumnStyles(tableStyle), column)
                AddTableStyle(GetTableStyles(GetCardsGridAlt(Me)), tableStyle)
                ' Restores the highlight after the style swap. With rows present, any existing
                ' selection is reselected; an empty selection becomes row 0. With no rows, the
                ' list is emptied.
                If CountRowItems(GetRowCollection(Me._cardTable)) > 0 Then
                    If CountListItems(Me._cardIndexes) > 0 Then
                        For Each index As Integer In Me._cardIndexes
                            SelectGridRowB2(GetCardsGridAlt(Me), index)
                        Next
                    Else
                        SelectGridRowB2(GetCardsGridAlt(Me), 0)
                        ClearListB(Me._cardIndexes)
                        AddToListB(Me._cardIndexes, 0)
                    End If
                Else
                    ClearListB(Me._cardIndexes)
                End If
            Else
                ClearListB(Me._cardIndexes)
            End If
        Catch ex As Exception
        End Try
        ReapplySelectionB(Me)
    End Sub

    ''' <summary>
    ''' Collects the column-0 text of each selected row into a sorted list, which serves as both key
    ''' and value. It passes that list with the trimmed subject and lesson texts to
    ''' CopyFilesWithProgress, reports the result's counters, and reloads the cards.
    ''' </summary>
    Private Sub AddReverseCards()
        Dim items As New SortedList(Of String, String)
        Dim result As Scanning.ScanState = Nothing
        Dim offset As Integer = 0
        Dim total As Long = 0
        Dim copied As Long = 0
        Dim finished As Boolean = False
        Dim cellText As String
        Dim message As String
        If Me._cardTable Is Nothing Then Exit Sub
        If GetRowsB(Me._cardTable) Is Nothing Then Exit Sub
        If CountListItemsB(Me._cardIndexes) = 0 Then
            Common.MessageDialogs.ShowInfo(CStr(GetLessonSource()), CStr(GetCardSource()), MessageBoxDefaultButton.Button1)
            FocusControl3(GetCardsGridB2(Me))
            Exit Sub
        End If
        If Common.MessageDialogs.AskYesNoConfirm(CStr(GetStatusSource()), CStr(GetPromptSource()), MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
            FocusControl3(GetCardsGridB2(Me))
            Exit Sub
        End If
        RefreshControl3(Me)
        Try
            copied = 0
            For Each index As Integer In Me._cardIndexes
                cellText = GetGridCell3(GetCardsGridB2(Me), index, 2).ToString()
                ' If any selected row's column-2 text opens with either marker pair and the
                ' matching closer appears at position 2 or later, the whole action stops with a
                ' notice. Nothing has been copied or enabled at that point.
                If TextStartsWith(cellText, TextHelpers.DecodeBase64Unicode("ewAjAA==")) AndAlso TextIndexOf(cellText, TextHelpers.DecodeBase64Unicode("IwB9AA==")) >= 2 Then
                    Common.MessageDialogs.ShowInfo(CStr(GetDefaultSource()), CStr(GetPromptSource()), MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
                If TextStartsWith(cellText, TextHelpers.DecodeBase64Unicode("ewA+AA==")) AndAlso TextIndexOf(cellText, TextHelpers.DecodeBase64Unicode("PAB9AA==")) >= 2 Then
                    Common.MessageDialogs.ShowInfo(CStr(GetDefaultSource()), CStr(GetPromptSource()), MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
                ' SortedList.Add throws on a duplicate key. That exception is caught by the
                ' general handler below, and the copy step is skipped.
                items.Add(GetGridCell3(GetCardsGridB2(Me), index, 0).ToString(), GetGridCell3(GetCardsGridB2(Me), index, 0).ToString())
                copied += 1
            Next
            SetCardSelectionEnabled(Me, True)
            result = Me._cardSet.CopyFilesWithProgress(Nothing, CStr(TrimText2(GetComboTextB(GetSubjectComboBoxB3(Me)))), CStr(TrimText2(GetComboTextB(GetLessonComboBoxB3(Me)))), items)
            ' A Nothing result gets a separate message instead of the counter summary. LoadCards
            ' runs in both cases.
            If result IsNot Nothing Then
                message = CStr(FormatTextWithArgs(GetSummarySource(), result.Counter07 + offset, result.Counter14))
                Common.MessageDialogs.ShowInfo(message, CStr(GetPromptSource()), MessageBoxDefaultButton.Button1)
            Else
                ShowMessageDialog(GetMessageSource(), GetPromptSource())
            End If
            LoadCards(Me)
        Catch ex As App.Failures.OperationException
            LogException(ex, True)
        Catch ex As Exception
            LogException(ex, True)
        End Try
        ' Reached after a completed run or a caught exception, so the selection state set to True
        ' before the copy is turned back to False. The early exits above never set it to True.
        SetCardSelectionEnabled(Me, False)
    End Sub

    ''' <summary>
    ''' Sends only the selected rows whose column 3 reads 0, each with flag 0 and mode 1. It reports
    ''' the returned count, or a notice if that count differs from the number sent, then reloads the
    ''' cards. Unlike the other bulk actions, it does not ask for confirmation.
    ''' </summary>
    Private Sub ActivateCards()
        Dim itemCount As Long = 0
        Dim submitted As Long = 0
        Dim ids() As Long
        Dim flags() As Integer
        submitted = 0
        itemCount = 0
        If Me._cardTable Is Nothing Then Exit Sub
        If GetRowsC(Me._cardTable) Is Nothing Then Exit Sub
        Try
            If CountListItemsC(Me._cardIndexes) = 0 Then
                Common.MessageDialogs.ShowInfo(CStr(GetLessonSourceB()), CStr(GetCardSourceB()), MessageBoxDefaultButton.Button1)
                FocusControlB3(GetCardsGridC2(Me))
                Exit Sub
            End If
            ReDim ids(CountListItemsC(Me._cardIndexes) - 1)
            ReDim flags(CountListItemsC(Me._cardIndexes) - 1)
            itemCount = 0
            For Each index As Integer In Me._cardIndexes
                If CInt(GetGridCellB2(GetCardsGridC2(Me), index, 3)) = 0 Then
                    flags(itemCount) = 0
                    ids(itemCount) = CInt(GetGridCellB2(GetCardsGridC2(Me), index, 0))
                    itemCount += 1
                End If
            Next
            ' The arrays are trimmed to the rows that matched. For example, 5 selected rows with 2
            ' zeros leave arrays of length 2. If nothing matched, ReDim Preserve to -1 leaves both
            ' arrays empty.
            ReDim Preserve ids(itemCount - 1)
            ReDim Preserve flags(itemCount - 1)
            submitted = ResolveCardIndex(Me._cardSet, ids, flags, 1)
            SetCardSelectionEnabledB(Me, False)
            If itemCount = submitted Then
                Common.MessageDialogs.ShowInfo(CStr(FormatTextB(GetTitleSource(), submitted)), CStr(GetHintSource()), MessageBoxDefaultButton.Button1)
            Else
                ShowMessageDialogB(FormatTextB(GetNoticeSource(), TextHelpers.DecodeBase64Unicode("DQAKAA==")), GetHintSource())
            End If
            LoadCardsB(Me)
        Catch ex As App.Failures.OperationException
            LogExceptionB(ex, True)
        Catch ex As Exception
            LogExceptionB(ex, True)
        End Try
        SetCardSelectionEnabledB(Me, False)
    End Sub

    ''' <summary>
    ''' Three modes. With _ctrlKeyDown set, a tap toggles that row and moves the anchor to it. With
    ''' _shiftKeyDown set, the selection becomes every row between _rangeStart and the tapped row.
    ''' Otherwise only the tapped row stays selected and becomes the new anchor.
    ''' </summary>
    Private Sub OnSelectionChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Layout stays suspended while the list is rewritten and resumes before the rows are
        ' highlighted again from the list. Exceptions are swallowed.
        SuspendControlLayout2(GetCardsGridD2(Me))
        Try
            If Me._ctrlKeyDown Then
                If ListContains(Me._cardIndexes, GetGridRowIndex(GetCardsGridD2(Me))) Then
                    ListRemove(Me._cardIndexes, GetGridRowIndex(GetCardsGridD2(Me)))
                    ' GridUnselect is called explicitly here because the loop below only selects
                    ' the indexes still in the list. It never clears the highlight of a row that
                    ' was just removed.
                    GridUnselect(GetCardsGridD2(Me), GetGridRowIndex(GetCardsGridD2(Me)))
                Else
                    ListAdd(Me._cardIndexes, GetGridRowIndex(GetCardsGridD2(Me)))
                End If
                Me._rangeStart = GetGridRowIndex(GetCardsGridD2(Me))
            ElseIf Me._shiftKeyDown Then
                Me._rangeEnd = GetGridRowIndex(GetCardsGridD2(Me))
                ListClear(Me._cardIndexes)
                If Me._rangeStart <= Me._rangeEnd Then
                    For i As Integer = Me._rangeStart To Me._rangeEnd
                        If Not ListContains(Me._cardIndexes, i) Then
                            ListAdd(Me._cardIndexes, i)
                        End If
                    Next
                Else
                    ' When the anchor lies below the tapped row, the loop counts down. For
                    ' example, _rangeStart 5 and a tap on row 2 store 5, 4, 3, 2 in that order.
                    ' _rangeStart is left unchanged, so the next shift tap ranges from the same
                    ' anchor.
                    For j As Integer = Me._rangeStart To Me._rangeEnd Step -1
                        If Not ListContains(Me._cardIndexes, j) Then
                            ListAdd(Me._cardIndexes, j)
                        End If
                    Next
                End If
            Else
                ListClear(Me._cardIndexes)
                If Not ListContains(Me._cardIndexes, GetGridRowIndex(GetCardsGridD2(Me))) Then
                    ListAdd(Me._cardIndexes, GetGridRowIndex(GetCardsGridD2(Me)))
                End If
                Me._rangeStart = GetGridRowIndex(GetCardsGridD2(Me))
            End If
            ResumeControlLayout(GetCardsGridD2(Me))
            If ListCount(Me._cardIndexes) > 0 Then
                For Each index As Integer In Me._cardIndexes
                    GridSelect(GetCardsGridD2(Me), index)
                Next
            End If
            RefreshGridForm(Me)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Enter calls HandleKeyEvent with no sender or event arguments. RunRefreshAction runs after
    ''' every key, and any exception is swallowed.
    ''' </summary>
    Private Sub HandleGridKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        Try
            If GetKeyCode(e) = Keys.Enter Then
                HandleKeyEvent(Me, Nothing, Nothing)
            End If
            RunRefreshAction(Me)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' These four Shared helpers take no input and return a fixed Boolean each time.
    ''' </summary>
    Friend Shared Function StubTrue() As Boolean
        Return True
    End Function

    Friend Shared Function StubFalse() As Boolean
        Return False
    End Function

    Friend Shared Function StubTrueSecond() As Boolean
        Return True
    End Function

    Friend Shared Function StubFalseSecond() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' The target must be a ComboBox and the handler an EventHandler. Otherwise CType throws
    ''' InvalidCastException before any handler is removed.
    ''' </summary>
    Friend Shared Sub DetachSelectionChanged(ByVal target As Object, ByVal handler As Object)
        RemoveHandler CType(target, ComboBox).SelectedIndexChanged, CType(handler, EventHandler)
    End Sub

    ''' <summary>
    ''' Works for any Control target. The handler must be a KeyEventHandler, or the cast throws.
    ''' </summary>
    Friend Shared Sub DetachKeyDown(ByVal target As Object, ByVal handler As Object)
        RemoveHandler CType(target, Control).KeyDown, CType(handler, KeyEventHandler)
    End Sub

    ''' <summary>
    ''' AddHandler does not check for duplicates. Attaching the same handler twice makes it run
    ''' twice per change until it is detached the same number of times.
    ''' </summary>
    Friend Shared Sub AttachSelectionChanged(ByVal target As Object, ByVal handler As Object)
        AddHandler CType(target, ComboBox).SelectedIndexChanged, CType(handler, EventHandler)
    End Sub
#End Region
End Class
End Namespace
