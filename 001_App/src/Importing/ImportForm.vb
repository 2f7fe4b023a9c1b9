' Runs the import workflow as a state machine: RunImport creates a DataOperations object, passes
' it to a ViewHost, then loops, showing one dialog per activity code and mapping each dialog's
' enum result to the next activity code. Start acts as the hub, and it is the only screen whose
' result or error can end the loop. Errors in the other screens are logged and routed to a
' neighbouring screen, usually Start. When the loop ends, the navigator is disposed and the data
' object is released.
Namespace Importing
Public Class ImportForm

	''' <summary>
	''' Created fresh by each RunImport call and set back to Nothing after the loop finishes
	''' normally. It is shared with the ViewHost, and the Start and Picker branches also use it
	''' directly.
	''' </summary>
	Private dc As Interop.DataOperations
	Private bIsScanSearch As Boolean

	'--------------------------

	Public Sub New()
		' Left empty here because RunImport builds its own instance on every run.
		dc = Nothing

		Me.bIsScanSearch = False
	End Sub

#Region "Functions"

	Public Sub RunImport()

		Try
			' Must exist before the shortcut call and the ViewHost constructor below, since both
			' receive it.
			dc = New Interop.DataOperations

			ErrorHandling2.ErrorReporter.CreateProgramShortcut(dc)

			' Initialize navigator with the start activity
			Dim navigator As New Client.Views.ViewHost(Me.dc)
			' nextActivity is the state of the loop, and activity records the screen being handled
			' in the current pass. Branches can overwrite nextActivity and still know where they
			' are.
			Dim nextActivity As Input.KeyCode = Input.KeyCode.Start
			Dim activity As Input.KeyCode = Input.KeyCode.Start
			Dim done As Boolean = False

			While Not done
				' Snapshot taken before the branch replaces nextActivity. The export branch's
				' routing depends on it.
				activity = nextActivity

				' Every branch either sets nextActivity or ends the loop. Unknown codes fall back
				' to Start.
				Select Case nextActivity
					Case Input.KeyCode.Start
						Dim reportList As New SortedList(Of String, App.Reporting.ReportDocument)
						Dim params As c.ImportResult

						Try
						Catch exOperation As App.Failures.OperationException
							ErrorHandling2.ErrorReporter.LogError(Me, exOperation, TextHelpers.DecodeBase64Unicode(""))
							Exit While
						Catch ex As Exception
							ErrorHandling2.ErrorReporter.LogError(Me, ex, TextHelpers.DecodeBase64Unicode("QgBlAGkAbQAgAEEAdQBzAGwAZQBzAGUAbgAgAGQAZQByACAAQgBlAG4AdQB0AHoAZQByACAAaQBzAHQAIABlAGkAbgAgAEYAZQBsAGUAcgAgAGEAdQBmAGcAZQB0AHIAZQB0AGUAbgAuAA=="))
							Exit While
						End Try

						Try
							' The report form returns an ImportResult. Its bov becomes the current
							' item in dc before any other screen runs, and its bou selects the
							' next screen below.
							params = navigator.ShowReportForm(reportList)
							dc.SetCurrentItem(params.bov)
						Catch ex As Exception
							ErrorHandling2.ErrorReporter.LogError(Me, ex, TextHelpers.DecodeBase64Unicode("RgBlAGgAbABlAHIAIABiAGUAaQBtACAAQQBuAHoAZQBpAGcAZQBuACAAZABlAHMAIABTAHQAYQByAHQAZgBlAG4AcwB0AGUAcgBzAC4A"))
							Exit While
						End Try

						' Close and any unmapped direction both set done, so this is the normal
						' exit. For example, a Summary direction leads to the Summary screen on
						' the next pass.
						Select Case params.bou
							Case Navigation.Direction.Summary
								nextActivity = Input.KeyCode.Summary
							Case Navigation.Direction.Selection
								nextActivity = Input.KeyCode.Selection
							Case Navigation.Direction.List
								nextActivity = Input.KeyCode.List
							Case Navigation.Direction.Backup
								nextActivity = Input.KeyCode.Backup
							Case Navigation.Direction.Close
								done = True
							Case Else
								done = True
						End Select

					Case Input.KeyCode.Summary
						Dim summaryResult As Rendering.ColorScheme
						Try
							' If the dialog throws, summaryResult keeps its enum's default value,
							' and the Select below routes by that value.
							summaryResult = navigator.ShowSummaryDialog()
						Catch ex As Exception
							ErrorHandling2.ErrorReporter.LogError(Me, ex, TextHelpers.DecodeBase64Unicode(""))
						End Try
						Select Case summaryResult
							Case Rendering.ColorScheme.Edit
								nextActivity = Input.KeyCode.EditorExtended
							Case Rendering.ColorScheme.Export
								nextActivity = Input.KeyCode.ExportExtended
							Case Rendering.ColorScheme.Import
								nextActivity = Input.KeyCode.Import
							Case Rendering.ColorScheme.Confirm
								nextActivity = Input.KeyCode.Confirm
							Case Else
								nextActivity = Input.KeyCode.Start
						End Select

					Case Input.KeyCode.Selection
						Dim subjectList As New SortedList(Of String, Queries.Subject)

						Try
							Dim selection As Layout.Alignment = navigator.ShowSelectionDialog()
							' Only Accept moves on to the picker. Any other choice, or an error,
							' returns to Start.
							If selection <> Layout.Alignment.Accept Then
								nextActivity = Input.KeyCode.Start
							Else
								nextActivity = Input.KeyCode.Picker
							End If
						Catch ex As Exception
							ErrorHandling2.ErrorReporter.LogError(Me, ex, TextHelpers.DecodeBase64Unicode("RgBlAGgAbABlAHIAIABiAGUAaQBtACAAQQBuAHoAZQBpAGcAZQBuACAAZABlAHMAIABBAHUAcwB3AGEAaABsAGYAZQBuAHMAdABlAHIAcwAuAA=="))
							nextActivity = Input.KeyCode.Start
						End Try

					Case Input.KeyCode.Picker
						' The dirty flag in dc only decides which error text is logged. The
						' picker's result is not used for routing.
						If dc.GetIsDirty() Then
							Try
								Dim syncResult As Synchronization.SyncState = navigator.ShowPickerDialog()
							Catch ex As Exception
								ErrorHandling2.ErrorReporter.LogError(Me, ex, "Fehler beim Laden der Belohnungen.")
							End Try
						Else
							Try
								Dim syncResult As Synchronization.SyncState = navigator.ShowPickerDialog()
							Catch ex As Exception
								ErrorHandling2.ErrorReporter.LogError(Me, ex, TextHelpers.DecodeBase64Unicode("RgBlAGgAbABlAHIAIABiAGUAaQBtACAAQQBuAHoAZQBpAGcAZQBuACAAZABlAHMAIABMAGUAcgBuAGYAZQBuAHMAdABlAHIAcwAuAA=="))
							End Try
						End If
						' Selection and Picker alternate until Selection returns something other
						' than Accept.
						nextActivity = Input.KeyCode.Selection

					Case Input.KeyCode.List
						Try
							' Export from the list goes to ExportFromList rather than Export, so
							' the export branch can route Back to the list. Edit opens the plain
							' editor.
							Dim listResult As Errors3.ErrorCode = navigator.ShowListDialog()
							Select Case listResult
								Case Errors3.ErrorCode.Log
									nextActivity = Input.KeyCode.Log
								Case Errors3.ErrorCode.Edit
									nextActivity = Input.KeyCode.Editor
								Case Errors3.ErrorCode.Export
									nextActivity = Input.KeyCode.ExportFromList
								Case Else
									nextActivity = Input.KeyCode.Start
							End Select
						Catch ex As Exception
							ErrorHandling2.ErrorReporter.LogError(Me, ex, TextHelpers.DecodeBase64Unicode("RgBlAGgAbABlAHIAIABiAGUAaQBtACAAQQBuAHoAZQBpAGcAZQBuACAAZABlAHMAIABBAHUAcwB3AGEAaABsAGYAZQBuAHMAdABlAHIAcwAuAA=="))
							nextActivity = Input.KeyCode.Start
						End Try

					Case Input.KeyCode.Log
						Dim logResult As Results.ResultKind
						Try
							logResult = navigator.ShowLogDialog()
						Catch ex As Exception
							ErrorHandling2.ErrorReporter.LogError(Me, ex, TextHelpers.DecodeBase64Unicode("RgBlAGgAbABlAHIAIABiAGUAaQBtACAAQQBuAHoAZQBpAGcAZQBuACAAZABlAHMAIABFAGkAbgBnAGEAYgBlAGYAZQBuAHMAdABlAHIAcwAuAA=="))
						End Try
						' The log screen always returns to the list, whatever it returns.
						nextActivity = Input.KeyCode.List

					Case Input.KeyCode.Editor _
								, Input.KeyCode.EditorExtended
						Dim editResult As Sorting.SortOrder
						Try
							' The comparison runs before nextActivity is reassigned, so it is True
							' only on the EditorExtended pass, for example when Summary chose
							' Edit.
							editResult = navigator.OpenEditor(nextActivity = Input.KeyCode.EditorExtended)
						Catch ex As Exception
							ErrorHandling2.ErrorReporter.LogError(Me, ex, TextHelpers.DecodeBase64Unicode("RgBlAGgAbABlAHIAIABiAGUAaQBtACAAQQBuAHoAZQBpAGcAZQBuACAAZABlAHMAIABFAGQAaQB0AGkAZQByAGYAZQBuAHMAdABlAHIAcwAuAA=="))
						End Try
						' Next leads to the plain export and Extended to the extended export. Menu
						' goes to Summary, and anything else falls back to the list.
						Select Case editResult
							Case Sorting.SortOrder.Next
								nextActivity = Input.KeyCode.Export
							Case Sorting.SortOrder.Menu
								nextActivity = Input.KeyCode.Summary
							Case Sorting.SortOrder.Extended
								nextActivity = Input.KeyCode.ExportExtended
							Case Else
								nextActivity = Input.KeyCode.List
						End Select

					Case Input.KeyCode.Export _
								, Input.KeyCode.ExportFromList _
								, Input.KeyCode.ExportExtended
						Dim exportResult As Priorities.Priority
						Try
							' As in the editor branch, the flag is True only on the ExportExtended
							' pass.
							exportResult = navigator.OpenExport(nextActivity = Input.KeyCode.ExportExtended)
						Catch ex As Exception
							ErrorHandling2.ErrorReporter.LogError(Me, ex, TextHelpers.DecodeBase64Unicode("RgBlAGgAbABlAHIAIABiAGUAaQBtACAAQQBuAHoAZQBpAGcAZQBuACAAZABlAHMAIABFAGQAaQB0AGkAZQByAGYAZQBuAHMAdABlAHIAcwAuAA=="))
						End Try
						Select Case exportResult
							Case Priorities.Priority.Back
								' activity holds the current export code here. So ExportFromList
								' goes back to List, while Export and ExportExtended go back to
								' Editor.
								If activity = Input.KeyCode.List Or activity = Input.KeyCode.ExportFromList Then
									nextActivity = Input.KeyCode.List
								Else
									nextActivity = Input.KeyCode.Editor
								End If
							Case Priorities.Priority.Extended
								' ExportExtended returns to Summary on Extended, while Export and
								' ExportFromList open the extended editor.
								If activity = Input.KeyCode.ExportExtended Then
									nextActivity = Input.KeyCode.Summary
								Else
									nextActivity = Input.KeyCode.EditorExtended
								End If
							Case Priorities.Priority.Menu
								nextActivity = Input.KeyCode.Summary
							Case Else
								' For the default case, Export and ExportFromList go to List, and
								' ExportExtended goes to Editor.
								If activity = Input.KeyCode.ExportFromList Or activity = Input.KeyCode.Export Then
									nextActivity = Input.KeyCode.List
								Else
									nextActivity = Input.KeyCode.Editor
								End If
						End Select

					Case Input.KeyCode.Confirm
						Dim confirmResult As Options2.DisplayMode
						Try
							confirmResult = navigator.ShowConfirmDialog()
						Catch ex As Exception
							ErrorHandling2.ErrorReporter.LogError(Me, ex, TextHelpers.DecodeBase64Unicode("RgBlAGgAbABlAHIAIABiAGUAaQBtACAAQQBuAHoAZQBpAGcAZQBuACAAZABlAHMAIABFAGQAaQB0AGkAZQByAGYAZQBuAHMAdABlAHIAcwAuAA=="))
						End Try
						' Confirm always returns to Summary.
						nextActivity = Input.KeyCode.Summary

					Case Input.KeyCode.Import
						Dim importResult As Power.PowerState
						Try
							importResult = navigator.ShowImportDialog()
						Catch ex As Exception
							ErrorHandling2.ErrorReporter.LogError(Me, ex, TextHelpers.DecodeBase64Unicode("RgBlAGgAbABlAHIAIABiAGUAaQBtACAAQQBuAHoAZQBpAGcAZQBuACAAZABlAHMAIABBAHUAcwB3AGEAaABsAGYAZQBuAHMAdABlAHIAcwAuAA=="))
						End Try
						' Details opens Review, and Review always comes back here. Import and
						' Review alternate until Import returns something else, which goes to
						' Summary.
						Select Case importResult
							Case Power.PowerState.Details
								nextActivity = Input.KeyCode.Review
							Case Else
								nextActivity = Input.KeyCode.Summary
						End Select

					Case Input.KeyCode.Review
						Dim reviewResult As Logging.LogLevel
						Try
							reviewResult = navigator.ShowReviewDialog()
						Catch ex As Exception
							ErrorHandling2.ErrorReporter.LogError(Me, ex, TextHelpers.DecodeBase64Unicode("RgBlAGgAbABlAHIAIABiAGUAaQBtACAAQQBuAHoAZQBpAGcAZQBuACAAZABlAHMAIABFAGQAaQB0AGkAZQByAGYAZQBuAHMAdABlAHIAcwAuAA=="))
						End Try
						nextActivity = Input.KeyCode.Import

					Case Input.KeyCode.Backup
						Try
						Catch ex As Exception
							ErrorHandling2.ErrorReporter.LogError(Me, ex, TextHelpers.DecodeBase64Unicode("RgBlAGgAbABlAHIAIABiAGUAaQBtACAAQQBuAHoAZQBpAGcAZQBuACAAZABlAHMAIABGAGUAbgBzAHQAZQByAHMAIAB6AHUAcgAgAEQAYQB0AGUAbgBzAGkAYwBoAGUAcgB1AG4AZwAuAA=="))
						End Try
						' Backup always returns to the Start hub.
						nextActivity = Input.KeyCode.Start

					Case Else
						nextActivity = Input.KeyCode.Start
				End Select
			End While
			' Reached when done is set or a Start error exits the loop.
			navigator.Dispose()
			dc = Nothing
		Catch exAppl As ApplicationException
			' ApplicationException messages are shown to the user under the application title. All
			' other exceptions are logged.
			MessageBox.Show(exAppl.Message, ErrorHandling2.ErrorReporter.ApplicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
		Catch ex As Exception
			ErrorHandling2.ErrorReporter.LogError(Me, ex, TextHelpers.DecodeBase64Unicode("RQBzACAAaQBzAHQAIABlAGkAbgAgAGEAbABsAGcAZQBtAGUAaQBuAGUAcgAgAEYAZQBoAGwAZQByACAAYQB1AGYAZwBlAHQAcgBlAHQAZQBuAC4A"))
		End Try
	End Sub

#End Region

End Class
End Namespace
