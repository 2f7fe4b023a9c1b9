' Runs a set of modal dialogs against one shared data store and keeps an image viewer open beside
' them. Each Show or Open method follows the same order: it creates the dialog in a Using block,
' applies the host's auto-scroll flag, passes the dialog the store, shows it modally, then reads a
' result from it before End Using disposes it. The shared helpers take Object and DirectCast it to
' the concrete type, so passing the wrong type fails at run time with an InvalidCastException
' rather than at compile time. The constructor sets up the viewer and Dispose releases it.
Namespace Client.Views

    Partial Public Class ViewHost
        Implements IDisposable

        ''' <summary>
        ''' Set once in the constructor and handed, as the same reference, to every dialog the host
        ''' opens, so all of them work against one store.
        ''' </summary>
        Private dataStore As Interop.DataOperations
        ''' <summary>
        ''' Created and shown in the constructor, it stays open alongside the modal dialogs until
        ''' Dispose is called.
        ''' </summary>
        Private pictureForm As Global.Views.ImageViewerForm
        ''' <summary>
        ''' Assigned only in the constructor, to False, so every helper that receives it sets
        ''' AutoScroll to False on its dialog.
        ''' </summary>
        Private scrollEnabled As Boolean

        Friend Sub New(ByVal Business As Interop.DataOperations)
            MyBase.New()
            ' RegisterHost receives this instance before the store and viewer fields are assigned,
            ' so at that moment both are still Nothing.
            RegisterHost(Me)
            scrollEnabled = False
            dataStore = Business
            pictureForm = New Global.Views.ImageViewerForm
            ' Show is non-modal, so the constructor returns at once while the viewer stays open.
            ShowControl(pictureForm)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Only the picture viewer is disposed here; each dialog is disposed in its own Show or
            ' Open method.
            DisposeComponent(pictureForm)
        End Sub

        Friend Function ShowSelectionDialog() As Layout.Alignment
            Using dialog As New an.SelectionDialog
                SetSelectionAutoScroll(dialog, scrollEnabled)
                LoadSelectionBusiness(dialog, dataStore)
                ' The DialogResult returned by ShowDialog is discarded, so the value returned
                ' below comes from the dialog itself whether the user confirmed or cancelled.
                ShowSelectionForm(dialog)
                ' Reading the result inside the Using block matters, because End Using disposes
                ' the dialog as soon as this Return leaves the block.
                Return GetSelectionResult(dialog)
            End Using
        End Function

        Friend Function ShowPickerDialog() As Synchronization.SyncState
            Using dialog As New Flashcards2.FlashcardForm
                SetPickerAutoScroll(dialog, scrollEnabled)
                LoadPickerBusiness(dialog, dataStore)
                ShowPickerForm(dialog)
                ' GetPickerResult is declared as Layout.Alignment, and CType converts that value
                ' to this method's SyncState return type.
                Return CType(GetPickerResult(dialog), Synchronization.SyncState)
            End Using
        End Function

        Friend Function ShowListDialog() As Errors3.ErrorCode
            Using dialog As New am.ListDialog
                SetListAutoScroll(dialog, scrollEnabled)
                LoadListBusiness(dialog, dataStore)
                ShowListForm(dialog)
                Return GetListData(dialog)
            End Using
        End Function

        Friend Function ShowLogDialog() As Results.ResultKind
            Using dialog As New Quiz2.QuizForm
                SetLogAutoScroll(dialog, scrollEnabled)
                LoadLogBusiness(dialog, dataStore)
                ShowLogForm(dialog)
                Return CType(GetLogData(dialog), Results.ResultKind)
            End Using
        End Function

        Friend Function OpenEditorDefault() As Sorting.SortOrder
            ' Routes through the shared InvokeEditor, which casts Me back to ViewHost and calls
            ' OpenEditor(False), so this has the same effect as calling OpenEditor(False)
            ' directly.
            Return InvokeEditor(Me, False)
        End Function

        Friend Function OpenEditor(ByVal busy As Boolean) As Sorting.SortOrder
            Using dialog As New Subjects.SubjectForm
                SetEditorAutoScroll(dialog, scrollEnabled)
                LoadEditBusiness(dialog, dataStore)
                ' IsBusy is set after the store is loaded and before ShowDialog, so the flag is
                ' already in place when the dialog first appears.
                dialog.IsBusy = busy
                ShowEditForm(dialog)
                Return GetEditResult(dialog)
            End Using
        End Function

        Friend Function OpenExportDefault() As Priorities.Priority
            ' Goes through InvokeExport to OpenExport(False), so the export dialog opens with
            ' IncludeOptions set to False.
            Return InvokeExport(Me, False)
        End Function

        Friend Function OpenExport(ByVal withOptions As Boolean) As Priorities.Priority
            Using dialog As New bu.ExportDialog
                SetExportAutoScroll(dialog, scrollEnabled)
                LoadExportBusiness(dialog, dataStore)
                ' Set before the dialog is shown, so the dialog can read it as it opens.
                dialog.IncludeOptions = withOptions
                ShowExportForm(dialog)
                Return GetExportResult(dialog)
            End Using
        End Function

        Friend Function ShowImportDialog() As Power.PowerState
            Using dialog As New Flashcards3.CardBrowser
                SetImportAutoScroll(dialog, scrollEnabled)
                LoadImportBusiness(dialog, dataStore)
                ShowImportForm(dialog)
                Return CType(GetImportData(dialog), Power.PowerState)
            End Using
        End Function

        Friend Function ShowReviewDialog() As Logging.LogLevel
            Using dialog As New Quiz.MainForm
                SetReviewAutoScroll(dialog, scrollEnabled)
                LoadReviewBusiness(dialog, dataStore)
                ShowReviewForm(dialog)
                Return GetReviewResult(dialog)
            End Using
        End Function

        Friend Function ShowReportForm(ByVal reports As SortedList(Of String, App.Reporting.ReportDocument)) As c.ImportResult
            Using report As New LessonApp.MainForm
                ' Unlike the other methods, this one applies the scroll flag, passes the store and
                ' shows the form inline instead of through the shared helpers. The order is the
                ' same, and the session is read before disposal.
                CType(report, ScrollableControl).AutoScroll = scrollEnabled
                report.SetPlayer(dataStore)
                report.ShowDialog()
                Return report.GetSession()
            End Using
        End Function

        Friend Function ShowSummaryDialog() As Rendering.ColorScheme
            ' No auto-scroll helper is called here, so this dialog keeps whatever AutoScroll value
            ' it sets for itself.
            Using dialog As New Flashcards4.HomeForm
                LoadSummaryBusiness(dialog, dataStore)
                ShowSummaryForm(dialog)
                Return CType(GetSummaryResult(dialog), Rendering.ColorScheme)
            End Using
        End Function

        Friend Function ShowConfirmDialog() As Options2.DisplayMode
            Using dialog As New Options.OptionsForm
                SetConfirmAutoScroll(dialog, scrollEnabled)
                LoadConfirmBusiness(dialog, dataStore)
                ShowConfirmForm(dialog)
                Return GetConfirmResult(dialog)
            End Using
        End Function

        Friend Function CanProceed() As Boolean
            ' Returns True unconditionally, so any caller that branches on it always takes the
            ' proceed path.
            Return True
        End Function

        ''' <summary>
        ''' The target must derive from Component, or the cast throws. If it is Nothing, the cast
        ''' yields Nothing and the Dispose call throws a NullReferenceException.
        ''' </summary>
        Friend Shared Sub DisposeComponent(ByVal target As Object)
            DirectCast(target, ComponentModel.Component).Dispose()
        End Sub

        ''' <summary>
        ''' Each auto-scroll helper requires a ScrollableControl. Every Form qualifies because Form
        ''' derives from ScrollableControl.
        ''' </summary>
        Friend Shared Sub SetSelectionAutoScroll(ByVal target As Object, ByVal value As Boolean)
            DirectCast(target, ScrollableControl).AutoScroll = value
        End Sub

        ''' <summary>
        ''' Both arguments are cast. The business object must be an Interop.DataOperations or
        ''' Nothing, because DirectCast passes Nothing through unchanged, and in that case the
        ''' dialog receives Nothing as its store.
        ''' </summary>
        Friend Shared Sub LoadSelectionBusiness(ByVal target As Object, ByVal business As Object)
            DirectCast(target, an.SelectionDialog).SetDataStore(DirectCast(business, Interop.DataOperations))
        End Sub

        ''' <summary>
        ''' Form.ShowDialog blocks until the user closes the dialog, which is why the result getters
        ''' called after it see the final state. None of the callers use the DialogResult returned
        ''' here.
        ''' </summary>
        Friend Shared Function ShowSelectionForm(ByVal target As Object) As DialogResult
            Return DirectCast(target, Form).ShowDialog()
        End Function

        Friend Shared Function GetSelectionResult(ByVal target As Object) As Layout.Alignment
            ' The dialog is read as the user left it, so this must run before the dialog is
            ' disposed. Every caller here calls it inside its Using block.
            Return DirectCast(target, an.SelectionDialog).GetSelection()
        End Function

        Friend Shared Sub SetPickerAutoScroll(ByVal target As Object, ByVal value As Boolean)
            DirectCast(target, ScrollableControl).AutoScroll = value
        End Sub

        Friend Shared Sub LoadPickerBusiness(ByVal target As Object, ByVal business As Object)
            DirectCast(target, Flashcards2.FlashcardForm).SetStore(DirectCast(business, Interop.DataOperations))
        End Sub

        Friend Shared Function ShowPickerForm(ByVal target As Object) As DialogResult
            Return DirectCast(target, Form).ShowDialog()
        End Function

        Friend Shared Function GetPickerResult(ByVal target As Object) As Layout.Alignment
            Return DirectCast(target, Flashcards2.FlashcardForm).GetView()
        End Function

        Friend Shared Sub SetListAutoScroll(ByVal target As Object, ByVal value As Boolean)
            DirectCast(target, ScrollableControl).AutoScroll = value
        End Sub

        Friend Shared Sub LoadListBusiness(ByVal target As Object, ByVal business As Object)
            DirectCast(target, am.ListDialog).SetDataStore(DirectCast(business, Interop.DataOperations))
        End Sub

        Friend Shared Function ShowListForm(ByVal target As Object) As DialogResult
            Return DirectCast(target, Form).ShowDialog()
        End Function

        Friend Shared Function GetListData(ByVal target As Object) As Errors3.ErrorCode
            Return DirectCast(target, am.ListDialog).GetResult()
        End Function

        Friend Shared Sub SetLogAutoScroll(ByVal target As Object, ByVal value As Boolean)
            DirectCast(target, ScrollableControl).AutoScroll = value
        End Sub

        Friend Shared Sub LoadLogBusiness(ByVal target As Object, ByVal business As Object)
            DirectCast(target, Quiz2.QuizForm).SetItem(DirectCast(business, Interop.DataOperations))
        End Sub

        Friend Shared Function ShowLogForm(ByVal target As Object) As DialogResult
            Return DirectCast(target, Form).ShowDialog()
        End Function

        Friend Shared Function GetLogData(ByVal target As Object) As Errors3.ErrorCode
            Return DirectCast(target, Quiz2.QuizForm).GetPageView()
        End Function

        Friend Shared Function InvokeEditor(ByVal host As Object, ByVal busy As Boolean) As Sorting.SortOrder
            ' The host must be a ViewHost or the cast throws. With Me as the host, this simply
            ' forwards the flag to OpenEditor.
            Return DirectCast(host, ViewHost).OpenEditor(busy)
        End Function

        Friend Shared Sub SetEditorAutoScroll(ByVal target As Object, ByVal value As Boolean)
            DirectCast(target, ScrollableControl).AutoScroll = value
        End Sub

        Friend Shared Sub LoadEditBusiness(ByVal target As Object, ByVal business As Object)
            DirectCast(target, Subjects.SubjectForm).SetDataSource(DirectCast(business, Interop.DataOperations))
        End Sub

        Friend Shared Function ShowEditForm(ByVal target As Object) As DialogResult
            Return DirectCast(target, Form).ShowDialog()
        End Function

        Friend Shared Function GetEditResult(ByVal target As Object) As Sorting.SortOrder
            ' Supplies the Sorting.SortOrder that OpenEditor returns, read from the form's state
            ' after it has closed.
            Return DirectCast(target, Subjects.SubjectForm).CurrentState()
        End Function

        Friend Shared Function InvokeExport(ByVal host As Object, ByVal withOptions As Boolean) As Priorities.Priority
            ' Like InvokeEditor, this requires a ViewHost and forwards withOptions unchanged to
            ' OpenExport.
            Return DirectCast(host, ViewHost).OpenExport(withOptions)
        End Function

        Friend Shared Sub SetExportAutoScroll(ByVal target As Object, ByVal value As Boolean)
            DirectCast(target, ScrollableControl).AutoScroll = value
        End Sub

        Friend Shared Sub LoadExportBusiness(ByVal target As Object, ByVal business As Object)
            DirectCast(target, bu.ExportDialog).SetDataStore(DirectCast(business, Interop.DataOperations))
        End Sub

        Friend Shared Function ShowExportForm(ByVal target As Object) As DialogResult
            Return DirectCast(target, Form).ShowDialog()
        End Function

        Friend Shared Function GetExportResult(ByVal target As Object) As Priorities.Priority
            Return DirectCast(target, bu.ExportDialog).GetResult()
        End Function

        Friend Shared Sub SetImportAutoScroll(ByVal target As Object, ByVal value As Boolean)
            DirectCast(target, ScrollableControl).AutoScroll = value
        End Sub

        Friend Shared Sub LoadImportBusiness(ByVal target As Object, ByVal business As Object)
            DirectCast(target, Flashcards3.CardBrowser).SetCardStore(DirectCast(business, Interop.DataOperations))
        End Sub

        Friend Shared Function ShowImportForm(ByVal target As Object) As DialogResult
            Return DirectCast(target, Form).ShowDialog()
        End Function

        Friend Shared Function GetImportData(ByVal target As Object) As Errors3.ErrorCode
            ' GetCardProvider's value is typed Errors3.ErrorCode here, and ShowImportDialog
            ' converts it to Power.PowerState with CType.
            Return DirectCast(target, Flashcards3.CardBrowser).GetCardProvider()
        End Function

        Friend Shared Sub SetReviewAutoScroll(ByVal target As Object, ByVal value As Boolean)
            DirectCast(target, ScrollableControl).AutoScroll = value
        End Sub

        Friend Shared Sub LoadReviewBusiness(ByVal target As Object, ByVal business As Object)
            ' The review form receives the store through ApplySettings, where the other dialogs
            ' use a setter, but the argument is the same shared store.
            DirectCast(target, Quiz.MainForm).ApplySettings(DirectCast(business, Interop.DataOperations))
        End Sub

        Friend Shared Function ShowReviewForm(ByVal target As Object) As DialogResult
            Return DirectCast(target, Form).ShowDialog()
        End Function

        Friend Shared Function GetReviewResult(ByVal target As Object) As Logging.LogLevel
            Return DirectCast(target, Quiz.MainForm).GetDataStore()
        End Function

        Friend Shared Sub LoadSummaryBusiness(ByVal target As Object, ByVal business As Object)
            DirectCast(target, Flashcards4.HomeForm).SetStudyStore(DirectCast(business, Interop.DataOperations))
        End Sub

        Friend Shared Function ShowSummaryForm(ByVal target As Object) As DialogResult
            Return DirectCast(target, Form).ShowDialog()
        End Function

        Friend Shared Function GetSummaryResult(ByVal target As Object) As Errors3.ErrorCode
            ' HomeForm's value is returned as Errors3.ErrorCode, and ShowSummaryDialog converts it
            ' to Rendering.ColorScheme.
            Return DirectCast(target, Flashcards4.HomeForm).GetScreenControl()
        End Function

        Friend Shared Sub SetConfirmAutoScroll(ByVal target As Object, ByVal value As Boolean)
            DirectCast(target, ScrollableControl).AutoScroll = value
        End Sub

        Friend Shared Sub LoadConfirmBusiness(ByVal target As Object, ByVal business As Object)
            DirectCast(target, Options.OptionsForm).SetSettingsStore(DirectCast(business, Interop.DataOperations))
        End Sub

        Friend Shared Function ShowConfirmForm(ByVal target As Object) As DialogResult
            Return DirectCast(target, Form).ShowDialog()
        End Function

        Friend Shared Function GetConfirmResult(ByVal target As Object) As Options2.DisplayMode
            ' Read after ShowConfirmForm returns, so it reflects whatever the options form holds
            ' when the user closes it.
            Return DirectCast(target, Options.OptionsForm).GetPendingResult()
        End Function

        Friend Shared Sub ShowControl(ByVal target As Object)
            ' Control.Show displays the control without blocking. Only the constructor calls this
            ' helper, for the picture viewer, which is why that viewer stays non-modal while every
            ' other form here is modal.
            DirectCast(target, Control).Show()
        End Sub

    End Class

End Namespace
