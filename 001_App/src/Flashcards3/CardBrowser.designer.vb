Imports System.Runtime.CompilerServices
Imports Microsoft.WindowsCE.Forms

Namespace Flashcards3
Partial Class CardBrowser
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblDescLesson As System.Windows.Forms.Label
    Friend WithEvents cboSelectSubject As System.Windows.Forms.ComboBox
    Friend WithEvents cboSelectLesson As System.Windows.Forms.ComboBox
    Friend WithEvents dgCards As System.Windows.Forms.DataGrid
    Friend WithEvents lblNumOfSelectedCards As System.Windows.Forms.Label

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetRowCount3(rows As Object) As Integer
        Return DirectCast(rows, System.Data.DataRowCollection).Count
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub UnselectGridRow2(grid As Object, row As Integer)
        DirectCast(grid, System.Windows.Forms.DataGrid).UnSelect(row)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ClearList(list As Object)
        DirectCast(list, ArrayList).Clear()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SelectGridRow2(grid As Object, row As Integer)
        DirectCast(grid, System.Windows.Forms.DataGrid).Select(row)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function AddToList(list As Object, item As Object) As Integer
        Return DirectCast(list, ArrayList).Add(item)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ReapplySelection(form As Object)
        DirectCast(form, CardBrowser).UpdateButtons()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub RecordProjectError(ex As Object)
        Err.Clear()
        Dim unused As Exception = DirectCast(ex, Exception)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ClearProjectErrorState()
        Err.Clear()
    End Sub

    Friend Shared Function ConstantTrueA() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalseA() As Boolean
        Return False
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetCardsGridValue(form As Object) As Object
        Return DirectCast(form, CardBrowser).dgCards
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetControlVisible2(control As Object, visible As Boolean)
        DirectCast(control, System.Windows.Forms.Control).Visible = visible
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ClearCardList(list As Object)
        DirectCast(list, ArrayList).Clear()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetTableRows(table As Object) As Object
        Return DirectCast(table, System.Data.DataTable).Rows
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function CountDataRows(rows As Object) As Integer
        Return DirectCast(rows, System.Data.DataRowCollection).Count
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SelectGridRowAt(grid As Object, row As Integer)
        DirectCast(grid, System.Windows.Forms.DataGrid).Select(row)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function AppendToCardList(list As Object, item As Object) As Integer
        Return DirectCast(list, ArrayList).Add(item)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetSelectedCountLabel2(form As Object) As Object
        Return DirectCast(form, CardBrowser).lblNumOfSelectedCards
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetSubjectResource() As Object
        Return Global.App.Resources.Strings2.SelectedCardsText()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function FormatText2(format As Object, arg As Object) As Object
        Return String.Format(DirectCast(format, String), arg)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetControlText3(control As Object, text As Object)
        DirectCast(control, System.Windows.Forms.Control).Text = DirectCast(text, String)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub CaptureProjectError(ex As Object)
        Err.Clear()
        Dim unused As Exception = DirectCast(ex, Exception)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ResetProjectError()
        Err.Clear()
    End Sub

    Friend Shared Function ConstantTrueB() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalseB() As Boolean
        Return False
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function HasValidSelection(form As Object) As Boolean
        Return DirectCast(form, CardBrowser).IsSelectionValid()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetSubjectComboBox3(form As Object) As Object
        Return DirectCast(form, CardBrowser).cboSelectSubject
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetComboText(combo As Object) As Object
        Return DirectCast(combo, System.Windows.Forms.ComboBox).Text
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ApplySubjectFilter(data As Object, subject As Object)
        DirectCast(data, Global.Interop.DataOperations).SetCurrentGroup(DirectCast(subject, Global.Queries.Subject))
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetLessonComboBox3(form As Object) As Object
        Return DirectCast(form, CardBrowser).cboSelectLesson
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ApplyLessonFilter(data As Object, options As Object)
        DirectCast(data, Global.Interop.DataOperations).SetCurrentBinding(DirectCast(options, Global.App.Settings.AppOptions))
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetAutoScroll(control As Object, enabled As Boolean)
        DirectCast(control, System.Windows.Forms.ScrollableControl).AutoScroll = enabled
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub AttachOwnerForm(mainForm As Object, owner As Object)
        DirectCast(mainForm, Global.Quiz.MainForm).SetParentForm(DirectCast(owner, System.Windows.Forms.Form))
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub AttachDataSource(mainForm As Object, data As Object)
        DirectCast(mainForm, Global.Quiz.MainForm).ApplySettings(DirectCast(data, Global.Interop.DataOperations))
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ShowAsDialog(form As Object) As System.Windows.Forms.DialogResult
        Return DirectCast(form, System.Windows.Forms.Form).ShowDialog()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetDialogOutcome(mainForm As Object) As Global.Logging.LogLevel
        Return DirectCast(mainForm, Global.Quiz.MainForm).GetDataStore()
    End Function

    Friend Shared Function ConstantTrueC() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalseC() As Boolean
        Return False
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetSubjectSelector2(form As Object) As Object
        Return DirectCast(form, CardBrowser).cboSelectSubject
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetControlWidth(control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Width
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function RoundValue(number As Double) As Double
        Return Math.Round(number)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetControlWidth(control As Object, width As Integer)
        DirectCast(control, System.Windows.Forms.Control).Width = width
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetLessonSelector2(form As Object) As Object
        Return DirectCast(form, CardBrowser).cboSelectLesson
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetControlLeft(control As Object, leftPosition As Integer)
        DirectCast(control, System.Windows.Forms.Control).Left = leftPosition
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetLessonDescriptionLabel2(form As Object) As Object
        Return DirectCast(form, CardBrowser).lblDescLesson
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetControlLeft(control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Left
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub CaptureProjectErrorB(ex As Object)
        Err.Clear()
        Dim unused As Exception = DirectCast(ex, Exception)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ResetProjectErrorB()
        Err.Clear()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub UpdateLessonState(form As Object)
        DirectCast(form, CardBrowser).ConfigureGridColumns()
    End Sub

    Friend Shared Function ConstantTrueD() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalseD() As Boolean
        Return False
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetRowCollection(table As Object) As Object
        Return DirectCast(table, System.Data.DataTable).Rows
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetScreenOrientation() As ScreenOrientation
        Return SystemSettings.ScreenOrientation
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function CountRowItems(rows As Object) As Integer
        Return DirectCast(rows, System.Data.DataRowCollection).Count
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetControlWidthValue(control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Width
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function RoundDoubleValue(number As Double) As Double
        Return Math.Round(number)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetTableColumns(table As Object) As Object
        Return DirectCast(table, System.Data.DataTable).Columns
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function CountCollectionItems(collection As Object) As Integer
        Return DirectCast(collection, System.Data.InternalDataCollectionBase).Count
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetCardsGridAlt(form As Object) As Object
        Return DirectCast(form, CardBrowser).dgCards
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetRowHeadersVisible(grid As Object, visible As Boolean)
        DirectCast(grid, System.Windows.Forms.DataGrid).RowHeadersVisible = visible
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetTableStyles(grid As Object) As Object
        Return DirectCast(grid, System.Windows.Forms.DataGrid).TableStyles
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ClearTableStyles(styles As Object)
        DirectCast(styles, System.Windows.Forms.GridTableStylesCollection).Clear()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetTableName(table As Object) As Object
        Return DirectCast(table, System.Data.DataTable).TableName
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetTableStyleMappingName(style As Object, mappingName As Object)
        DirectCast(style, System.Windows.Forms.DataGridTableStyle).MappingName = DirectCast(mappingName, String)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetColumnHeaderText(columnStyle As Object, headerText As Object)
        DirectCast(columnStyle, System.Windows.Forms.DataGridColumnStyle).HeaderText = DirectCast(headerText, String)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetColumnAt(columns As Object, index As Integer) As Object
        Return DirectCast(columns, System.Data.DataColumnCollection)(index)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetColumnName(column As Object) As Object
        Return DirectCast(column, System.Data.DataColumn).ColumnName
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetColumnMappingName(columnStyle As Object, mappingName As Object)
        DirectCast(columnStyle, System.Windows.Forms.DataGridColumnStyle).MappingName = DirectCast(mappingName, String)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetColumnWidth(columnStyle As Object, width As Integer)
        DirectCast(columnStyle, System.Windows.Forms.DataGridColumnStyle).Width = width
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetColumnStyles(style As Object) As Object
        Return DirectCast(style, System.Windows.Forms.DataGridTableStyle).GridColumnStyles
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function AddColumnStyle(styles As Object, columnStyle As Object) As Integer
        Return DirectCast(styles, System.Windows.Forms.GridColumnStylesCollection).Add(DirectCast(columnStyle, System.Windows.Forms.DataGridColumnStyle))
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function AddTableStyle(styles As Object, style As Object) As Integer
        Return DirectCast(styles, System.Windows.Forms.GridTableStylesCollection).Add(DirectCast(style, System.Windows.Forms.DataGridTableStyle))
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function CountListItems(list As Object) As Integer
        Return DirectCast(list, ArrayList).Count
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetListEnumerator(list As Object) As Object
        Return DirectCast(list, ArrayList).GetEnumerator()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetEnumeratorCurrent3(enumerator As Object) As Object
        Return DirectCast(enumerator, IEnumerator).Current
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ConvertToInt2(value As Object) As Integer
        Return CInt(value)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SelectGridRowB2(grid As Object, row As Integer)
        DirectCast(grid, System.Windows.Forms.DataGrid).Select(row)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function AdvanceEnumerator(enumerator As Object) As Boolean
        Return DirectCast(enumerator, IEnumerator).MoveNext()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub DisposeResource(resource As Object)
        DirectCast(resource, IDisposable).Dispose()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ClearListB(list As Object)
        DirectCast(list, ArrayList).Clear()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function AddToListB(list As Object, item As Object) As Integer
        Return DirectCast(list, ArrayList).Add(item)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub CaptureProjectErrorC(ex As Object)
        Err.Clear()
        Dim unused As Exception = DirectCast(ex, Exception)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ResetProjectErrorC()
        Err.Clear()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ReapplySelectionB(form As Object)
        DirectCast(form, CardBrowser).UpdateButtons()
    End Sub

    Friend Shared Function ConstantTrueE() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalseE() As Boolean
        Return False
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetRowsB(table As Object) As Object
        Return DirectCast(table, System.Data.DataTable).Rows
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function CountListItemsB(list As Object) As Integer
        Return DirectCast(list, ArrayList).Count
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetLessonSource() As Object
        Return Global.App.Resources.Strings2.LessonCaption()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetCardSource() As Object
        Return Global.App.Resources.Strings2.CardCaption()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetCardsGridB2(form As Object) As Object
        Return DirectCast(form, CardBrowser).dgCards
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function FocusControl3(control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Focus()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetStatusSource() As Object
        Return Global.App.Resources.Strings2.StatusText()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetPromptSource() As Object
        Return Global.App.Resources.Strings2.PromptText()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub RefreshControl3(control As Object)
        DirectCast(control, System.Windows.Forms.Control).Refresh()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetListEnumeratorB(list As Object) As Object
        Return DirectCast(list, ArrayList).GetEnumerator()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetEnumeratorCurrentB2(enumerator As Object) As Object
        Return DirectCast(enumerator, IEnumerator).Current
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ConvertToIntB(value As Object) As Integer
        Return CInt(value)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetGridCell3(grid As Object, row As Integer, column As Integer) As Object
        Return DirectCast(grid, System.Windows.Forms.DataGrid).Item(row, column)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function TextStartsWith(text As Object, prefix As Object) As Boolean
        Return DirectCast(text, String).StartsWith(DirectCast(prefix, String))
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function TextIndexOf(text As Object, part As Object) As Integer
        Return DirectCast(text, String).IndexOf(DirectCast(part, String))
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetDefaultSource() As Object
        Return Global.App.Resources.Strings2.DefaultText()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function AdvanceEnumeratorB(enumerator As Object) As Boolean
        Return DirectCast(enumerator, IEnumerator).MoveNext()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub DisposeResourceB(resource As Object)
        DirectCast(resource, IDisposable).Dispose()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetCardSelectionEnabled(form As Object, enabled As Boolean)
        DirectCast(form, CardBrowser).RefreshLayout(enabled)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetSubjectComboBoxB3(form As Object) As Object
        Return DirectCast(form, CardBrowser).cboSelectSubject
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetComboTextB(combo As Object) As Object
        Return DirectCast(combo, System.Windows.Forms.ComboBox).Text
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function TrimText2(text As Object) As Object
        Return DirectCast(text, String).Trim()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetLessonComboBoxB3(form As Object) As Object
        Return DirectCast(form, CardBrowser).cboSelectLesson
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetSummarySource() As Object
        Return Global.App.Resources.Strings2.SummaryText()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function FormatTextWithArgs(format As Object, firstArg As Object, secondArg As Object) As Object
        Return String.Format(DirectCast(format, String), firstArg, secondArg)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetMessageSource() As Object
        Return Global.App.Resources.Strings2.MessageText()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ShowMessageDialog(message As Object, caption As Object) As System.Windows.Forms.DialogResult
        Return Global.Common.MessageDialogs.ShowWarning(DirectCast(message, String), DirectCast(caption, String))
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub LoadCards(form As Object)
        DirectCast(form, CardBrowser).LoadTable()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub CaptureProjectErrorD(ex As Object)
        Err.Clear()
        Dim unused As Exception = DirectCast(ex, Exception)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub LogException(ex As Object, showMessage As Boolean)
        Global.ErrorHandling2.ErrorReporter.HandleException(DirectCast(ex, Exception), showMessage)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ResetProjectErrorD()
        Err.Clear()
    End Sub

    Friend Shared Function ConstantTrueF() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalseF() As Boolean
        Return False
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetRowsC(table As Object) As Object
        Return DirectCast(table, System.Data.DataTable).Rows
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function CountListItemsC(list As Object) As Integer
        Return DirectCast(list, ArrayList).Count
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetLessonSourceB() As Object
        Return Global.App.Resources.Strings2.LessonCaption()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetCardSourceB() As Object
        Return Global.App.Resources.Strings2.CardCaption()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetCardsGridC2(form As Object) As Object
        Return DirectCast(form, CardBrowser).dgCards
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function FocusControlB3(control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Focus()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetListEnumeratorC(list As Object) As Object
        Return DirectCast(list, ArrayList).GetEnumerator()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetEnumeratorCurrentC(enumerator As Object) As Object
        Return DirectCast(enumerator, IEnumerator).Current
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ConvertToIntC(value As Object) As Integer
        Return CInt(value)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetGridCellB2(grid As Object, row As Integer, column As Integer) As Object
        Return DirectCast(grid, System.Windows.Forms.DataGrid).Item(row, column)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function AdvanceEnumeratorC(enumerator As Object) As Boolean
        Return DirectCast(enumerator, IEnumerator).MoveNext()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub DisposeResourceC(resource As Object)
        DirectCast(resource, IDisposable).Dispose()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function CopyArrayValues(source As Object, destination As Object) As Object
        Dim sourceArray As Array = DirectCast(source, Array)
        Dim destinationArray As Array = DirectCast(destination, Array)
        If sourceArray Is Nothing Then
            Return destinationArray
        End If
        Array.Copy(sourceArray, destinationArray, Math.Min(sourceArray.Length, destinationArray.Length))
        Return destinationArray
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ResolveCardIndex(data As Object, ids As Long(), positions As Integer(), count As Integer) As Integer
        Return DirectCast(data, Global.Interop.DataOperations).FindCardIndex(ids, positions, count)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetCardSelectionEnabledB(form As Object, enabled As Boolean)
        DirectCast(form, CardBrowser).RefreshLayout(enabled)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetTitleSource() As Object
        Return Global.App.Resources.Strings2.TitleText()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function FormatTextB(format As Object, arg As Object) As Object
        Return String.Format(DirectCast(format, String), arg)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetHintSource() As Object
        Return Global.App.Resources.Strings2.HintText()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetNoticeSource() As Object
        Return Global.App.Resources.Strings2.NoticeText()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ShowMessageDialogB(message As Object, caption As Object) As System.Windows.Forms.DialogResult
        Return Global.Common.MessageDialogs.ShowWarning(DirectCast(message, String), DirectCast(caption, String))
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub LoadCardsB(form As Object)
        DirectCast(form, CardBrowser).LoadTable()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub CaptureProjectErrorE(ex As Object)
        Err.Clear()
        Dim unused As Exception = DirectCast(ex, Exception)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub LogExceptionB(ex As Object, showMessage As Boolean)
        Global.ErrorHandling2.ErrorReporter.HandleException(DirectCast(ex, Exception), showMessage)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ResetProjectErrorE()
        Err.Clear()
    End Sub

    Friend Shared Function ConstantTrueG() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalseG() As Boolean
        Return False
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetCardsGridD2(form As Object) As Object
        Return DirectCast(form, CardBrowser).dgCards
    End Function
End Class
End Namespace
