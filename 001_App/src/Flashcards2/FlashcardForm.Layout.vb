' Lays out and updates the flashcard form's screen. It rearranges the question, answer, input and
' multiple-choice controls for wide or upright screens, and fills the level, cards-to-do and
' finish-panel labels. It also opens the card editor modally and drives the slide-show and
' picture-shrink timers. ArrangeControls stores each moved control's upright Location in its Tag
' on the first wide layout and restores it from the Tag when the screen turns upright, so its two
' branches depend on each other. The slide-show tick reads shared deck and playback state and
' steps _slideStep between two actions.
Option Strict Off
Option Explicit On
Imports Microsoft.WindowsCE.Forms

Namespace Flashcards2
	Partial Public Class FlashcardForm
		Inherits System.Windows.Forms.Form

		''' <summary>
		''' Holds the text last written to the cards-to-do label by ShowCardsToDo.
		''' </summary>
		<VBFixedString(12)> Private _cardsToDoText As String
		''' <summary>
		''' Holds the text last written to the level label by UpdateDisplayText, or an empty string
		''' for a negative level.
		''' </summary>
		<VBFixedString(12)> Private _levelText As String
		''' <summary>
		''' Slide-show step read and advanced only by HandleTimerTick2; after the first counted tick
		''' it cycles between 1 and 2.
		''' </summary>
		Dim _slideStep As Integer
		''' <summary>
		''' Set together by ArrangeControls, so exactly one of the two is True after a completed
		''' layout pass; both stay False until a pass gets past its early exit.
		''' </summary>
		Dim _isUprightLayout As Boolean
		Dim _isWideLayout As Boolean

		''' <summary>
		''' Scans forward from the current position for the first decoded marker. Where the match is
		''' at the start, or the character before it is not the second marker, the single character
		''' at the match is removed and the third decoded string is inserted in its place.
		''' </summary>
		Private Function NormalizeText(ByVal text As String) As String
			Dim count As Integer
			Dim result As String
			Dim position As Integer
			result = text
			count = 0
			position = 0
			Try
				' The search starts at position, so text before it is never scanned again and
				' earlier replacements are not revisited.
				Do While IndexOfFrom(result, TextHelpers.DecodeBase64Unicode("CgA="), position) > -1
					position = IndexOfFrom(result, TextHelpers.DecodeBase64Unicode("CgA="), position)
					If position = 0 OrElse IndexOfInRange(result, TextHelpers.DecodeBase64Unicode("DQA="), position - 1, 1) = -1 Then
						result = CStr(RemoveSubstring(result, position, 1))
						result = CStr(InsertSubstring(result, position, TextHelpers.DecodeBase64Unicode("DQAKAA==")))
						' After an insertion the position moves one extra step, on top of the
						' general step below, so the search resumes past the inserted text.
						position = position + 1
					End If
					position = position + 1
					count = count + 1
					' Counts every match, replaced or not, and stops after 15, leaving any later
					' occurrences in a longer text as they are.
					If count >= 15 Then
						Exit Do
					End If
				Loop
				' Reached only if no step threw, so on any exception the caller gets the input
				' back unchanged.
				text = result
			Catch ex As Exception
			End Try
			Return text
		End Function

		''' <summary>
		''' A negative level clears the label; zero or more is formatted into a template. The level
		''' timer runs only at level 6, so any other value, negatives included, stops it.
		''' </summary>
		Private Sub UpdateDisplayText(ByVal level As Integer)
			If level >= 0 Then
				_levelText = CStr(FormatText(GetPinValue(), IntToString(level)))
			Else
				_levelText = ""
			End If
			SetControlText5(GetLblLevel(Me), _levelText)
			SetTimerEnabled9(GetTimLevel(Me), level = 6)
		End Sub

		''' <summary>
		''' Stores the count in _retryCount as well as in the label. A count of 0 or less calls
		''' SetCasValue with 3, but the finish timer is enabled only at exactly 0, so a count of -1
		''' takes the first step and not the second.
		''' </summary>
		Private Sub ShowCardsToDo(ByVal cardsToDo As Integer)
			_retryCount = cardsToDo
			_cardsToDoText = CStr(FormatMessage(GetPgxValue(), cardsToDo))
			SetControlCaption(GetLblNumOfCardsToDo(Me), _cardsToDoText)
			SetBackColor(GetLblNumOfCardsToDo(Me), GetBackColor(Me))
			SetForeColor(GetLblNumOfCardsToDo(Me), BlackColor())
			SetForeColor(GetLblNumOfCardsToDo(Me), WhiteColor())
			If cardsToDo <= 0 Then
				SetCasValue(Me, 3)
			End If
			SetTimFinishEnabled(GetTimFinish(Me), cardsToDo = 0)
		End Sub

		''' <summary>
		''' Resets the title, the right item's submenu and both menu captions before the Select, so
		''' captions from an earlier call never linger. Types 1 and 3 share a title and differ only
		''' in message, and only type 2 changes the menu captions. Any other value leaves title and
		''' message empty. The panel is shown and brought to front in every case.
		''' </summary>
		Private Sub RefreshPanel(ByVal finishType As Integer)
			Dim message As String
			message = ""
			SetControlCaptionText(GetLblFinishTitle(Me), "")
			ClearMenuItems3(GetMenuItems4(GetMiRightItem(Me)))
			SetMenuItemText5(GetMiRightItem(Me), TextHelpers.DecodeBase64Unicode("IAA="))
			SetMenuItemText5(GetMiLeftItem(Me), GetPjtValue())
			Select Case finishType
				Case 0
					SetControlCaptionText(GetLblFinishTitle(Me), GetPhrValue())
					message = CStr(GetPiwValue())
				Case 1
					SetControlCaptionText(GetLblFinishTitle(Me), GetPfyValue())
					message = CStr(GetPixValue())
				Case 2
					SetControlCaptionText(GetLblFinishTitle(Me), GetPhsValue())
					message = CStr(GetPizValue())
					SetMenuItemText5(GetMiRightItem(Me), GetPisValue())
					SetMenuItemText5(GetMiLeftItem(Me), GetPhzValue())
				Case 3
					SetControlCaptionText(GetLblFinishTitle(Me), GetPfyValue())
					message = CStr(GetPiyValue())
			End Select
			SetControlCaptionText(GetLblFinish(Me), message)
			SetControlVisible5(GetPanFinish(Me), True)
			BringControlToFront2(GetPanFinish(Me))
		End Sub

		''' <summary>
		''' Returns whatever GetHostScreen reports from the closed editor. The Finally disposes the
		''' editor after that value is read, and also when showing the dialog throws.
		''' </summary>
		Private Function OpenCardEditor() As Logging.LogLevel
			Dim editorForm As Quiz.MainForm
			' The deck is given the card's Position value before the card editor opens.
			SetCnAmi(_cardDeck, CInt(_card.Position))
			editorForm = New Quiz.MainForm()
			SetAutoScroll2(editorForm, False)
			SetHostForm(editorForm, Me)
			SetHostCn(editorForm, _cardDeck)
			' The card editor is modal. Its screen value is read only after it closes.
			Try
				ShowFormDialog(editorForm)
				SetControlShown(Me, True)
				Return GetHostScreen(editorForm)
			Finally
				editorForm.Dispose()
			End Try
		End Function

		''' <summary>
		''' Positions controls from the form's current size. The wide layout applies when the screen
		''' is rotated 90 or 270 degrees or is square; otherwise the upright one does. Sizes chain
		''' from control to control, so statement order matters: the answer box copies the question
		''' box's height only after that box has been resized.
		''' </summary>
		Private Sub ArrangeControls()
			Dim extraOffset As Integer
			Dim buttonGap As Integer
			Dim isSquare As Boolean
			' One eighth of the picture button's height, rounded; a 32-pixel button gives 4, and
			' four gaps (16 pixels) are kept free below the text boxes.
			buttonGap = CInt(RoundValue3(GetControlHeight3(GetCmdShowPicture(Me)) / 8))
			' Layout runs only while _hasFailed is True; otherwise no control is touched.
			If Not _hasFailed Then
				Exit Sub
			End If
			' Added to the finish panel height below; stays 1 unless the wide layout shows the
			' input box.
			extraOffset = 1
			Try
				isSquare = GetScreenBounds2(GetPrimaryScreen3()).Width = GetScreenBounds2(GetPrimaryScreen3()).Height
				If GetScreenOrientation2() = ScreenOrientation.Angle90 Or GetScreenOrientation2() = ScreenOrientation.Angle270 Or isSquare Then
					_isUprightLayout = False
					_isWideLayout = True
					' Tag serves as the saved upright position. It is captured only once, on the
					' first wide pass, so later wide passes do not overwrite it with already moved
					' coordinates.
					If GetControlTag(GetTxtQuestion(Me)) Is Nothing Then
						SetControlTag2(GetTxtQuestion(Me), GetControlLocation(GetTxtQuestion(Me)))
						SetControlTag2(GetTxtAnswer(Me), GetControlLocation(GetTxtAnswer(Me)))
						SetControlTag2(GetCardsToDoLabel2(Me), GetControlLocation(GetCardsToDoLabel2(Me)))
						SetControlTag2(GetLblDescSolution(Me), GetControlLocation(GetLblDescSolution(Me)))
						SetControlTag2(GetLevelLabel3(Me), GetControlLocation(GetLevelLabel3(Me)))
						SetControlTag2(GetPanMC(Me), GetControlLocation(GetPanMC(Me)))
						SetControlTag2(GetLblSlideTime(Me), GetControlLocation(GetLblSlideTime(Me)))
					End If
					SetControlTop2(GetTxtQuestion(Me), GetControlBottom(GetLblDescQuestion(Me)))
					SetControlHeight(GetTxtQuestion(Me), GetControlHeight3(Me) - GetControlTop(GetTxtQuestion(Me)) - GetControlHeight3(GetCmdShowPicture(Me)) - buttonGap * 4)
					' The question box takes the left half. The answer box starts one pixel left
					' of its right edge and is one pixel wider, so the borders overlap; width 320
					' gives question width 160, answer left 159 and answer width 161.
					SetControlWidth(GetTxtQuestion(Me), CInt(RoundValue3(GetControlWidth3(Me) * 0.5)))
					RaiseControl(GetTxtQuestion(Me))
					SetControlWidth(GetTxtAnswer(Me), GetControlWidth3(GetTxtQuestion(Me)) + 1)
					SetControlLeft2(GetTxtAnswer(Me), GetControlWidth3(GetTxtQuestion(Me)) - 1)
					SetControlTop2(GetTxtAnswer(Me), GetControlTop(GetTxtQuestion(Me)))
					SetControlHeight(GetTxtAnswer(Me), GetControlHeight3(GetTxtQuestion(Me)))
					SetControlTop2(GetCardsToDoLabel2(Me), GetControlTop(GetLblDescQuestion(Me)))
					SetControlTop2(GetLblDescSolution(Me), GetControlTop(GetLblDescQuestion(Me)))
					SetControlTop2(GetLevelLabel3(Me), GetControlTop(GetLblDescQuestion(Me)))
					SetControlLeft2(GetCardsToDoLabel2(Me), GetControlWidth3(GetTxtQuestion(Me)) - GetControlWidth3(GetCardsToDoLabel2(Me)))
					SetControlLeft2(GetLblDescSolution(Me), GetControlLeft(GetTxtAnswer(Me)))
					SetControlLeft2(GetLevelLabel3(Me), GetControlWidth3(Me) - GetControlWidth3(GetLevelLabel3(Me)))
					' The multiple-choice panel sits inside the answer box with a one-pixel inset
					' on the top and left.
					SetControlTop2(GetPanMC(Me), GetControlTop(GetTxtAnswer(Me)) + 1)
					SetControlLeft2(GetPanMC(Me), GetControlLeft(GetTxtAnswer(Me)) + 1)
					SetControlHeight(GetPanMC(Me), GetControlHeight3(GetTxtAnswer(Me)) - 2)
					SetControlWidth(GetPanMC(Me), GetControlWidth3(GetTxtAnswer(Me)) - 1)
					RaiseControl(GetPanMC(Me))
					' The input box is shown only when expanded and _isMultipleChoice is off. Clearing
					' extraOffset here makes the finish panel one pixel shorter.
					If _isExpanded AndAlso Not _isMultipleChoice Then
						extraOffset = 0
						' The input box is 0.20833333 of the form height (240 gives 50), and the
						' question and answer boxes shrink by that amount to make room.
						SetControlHeight(GetTxtInput(Me), CInt(RoundValue3(GetControlHeight3(Me) * 0.20833333)))
						SetControlHeight(GetTxtQuestion(Me), GetControlHeight3(Me) - GetControlTop(GetTxtQuestion(Me)) - GetControlHeight3(GetCmdShowPicture(Me)) - buttonGap * 4 - GetControlHeight3(GetTxtInput(Me)))
						SetControlHeight(GetTxtAnswer(Me), GetControlHeight3(GetTxtQuestion(Me)))
						SendControlToBack4(GetLblDescAnswer(Me))
						SetControlTop2(GetTxtInput(Me), GetControlTop(GetTxtQuestion(Me)) + GetControlHeight3(GetTxtQuestion(Me)) - 1)
						SetControlLeft2(GetTxtInput(Me), 0)
					End If
					SetControlLeft2(GetLblSlideTime(Me), GetControlRight(GetLblDescQuestion(Me)))
					SendControlToBack4(GetLblSlideTime(Me))
				Else
					_isWideLayout = False
					_isUprightLayout = True
					' Restores only the positions saved by the wide branch; sizes are recomputed
					' below. The Tag stays set, so the next wide pass skips saving.
					If GetControlTag(GetTxtQuestion(Me)) IsNot Nothing Then
						SetControlLocation2(GetTxtQuestion(Me), CType(GetControlTag(GetTxtQuestion(Me)), Point))
						SetControlLocation2(GetTxtAnswer(Me), CType(GetControlTag(GetTxtAnswer(Me)), Point))
						SetControlLocation2(GetCardsToDoLabel2(Me), CType(GetControlTag(GetCardsToDoLabel2(Me)), Point))
						SetControlLocation2(GetLblDescSolution(Me), CType(GetControlTag(GetLblDescSolution(Me)), Point))
						SetControlLocation2(GetLevelLabel3(Me), CType(GetControlTag(GetLevelLabel3(Me)), Point))
						SetControlLocation2(GetPanMC(Me), CType(GetControlTag(GetPanMC(Me)), Point))
						SetControlLocation2(GetLblSlideTime(Me), CType(GetControlTag(GetLblSlideTime(Me)), Point))
					End If
					If _isExpanded Then
						' The expanded upright layout splits the height left after labels, button
						' and gaps into three equal boxes (question, input, answer); 150 spare
						' pixels give 50 each.
						SetControlHeight(GetTxtQuestion(Me), CInt(RoundValue3((GetControlHeight3(Me) - GetControlTop(GetTxtQuestion(Me)) - GetControlHeight3(GetLblDescAnswer(Me)) - GetControlHeight3(GetLblDescSolution(Me)) - GetControlHeight3(GetCmdShowPicture(Me)) - buttonGap * 4) / 3)))
						SetControlWidth(GetTxtQuestion(Me), GetControlWidth3(Me))
						SetControlTop2(GetCardsToDoLabel2(Me), GetControlTop(GetLblDescQuestion(Me)))
						SetControlTop2(GetLblDescAnswer(Me), GetControlTop(GetTxtQuestion(Me)) + GetControlHeight3(GetTxtQuestion(Me)))
						SetControlLeft2(GetLblDescAnswer(Me), 0)
						SendControlToBack4(GetLblDescAnswer(Me))
						SetControlTop2(GetTxtInput(Me), GetControlTop(GetLblDescAnswer(Me)) + GetControlHeight3(GetLblDescAnswer(Me)))
						SetControlHeight(GetTxtInput(Me), GetControlHeight3(GetTxtQuestion(Me)))
						SetControlLeft2(GetTxtInput(Me), 0)
						SetControlTop2(GetLblDescSolution(Me), GetControlTop(GetTxtInput(Me)) + GetControlHeight3(GetTxtInput(Me)))
						SetControlTop2(GetLevelLabel3(Me), GetControlTop(GetLblDescSolution(Me)))
						SetControlTop2(GetTxtAnswer(Me), GetControlTop(GetLblDescSolution(Me)) + GetControlHeight3(GetLblDescSolution(Me)))
						SetControlHeight(GetTxtAnswer(Me), GetControlHeight3(GetTxtQuestion(Me)))
						SetControlWidth(GetTxtAnswer(Me), GetControlWidth3(GetTxtQuestion(Me)))
						SetControlTop2(GetPanMC(Me), GetControlTop(GetTxtInput(Me)) + 1)
						' Covers the input box, the answer box and the answer label, so the
						' choices overlay the whole lower area.
						SetControlHeight(GetPanMC(Me), GetControlHeight3(GetTxtInput(Me)) + GetControlHeight3(GetTxtAnswer(Me)) + GetControlHeight3(GetLblDescAnswer(Me)))
						SetControlWidth(GetPanMC(Me), GetControlWidth3(GetTxtAnswer(Me)) - 2)
					Else
						' The non-expanded upright layout splits the spare height in half between
						' the question and answer boxes.
						SetControlHeight(GetTxtQuestion(Me), CInt(RoundValue3((GetControlHeight3(Me) - GetControlTop(GetTxtQuestion(Me)) - GetControlHeight3(GetLblDescAnswer(Me)) - GetControlHeight3(GetCmdShowPicture(Me)) - buttonGap * 4) * 0.5)))
						SetControlWidth(GetTxtQuestion(Me), GetControlWidth3(Me))
						SetControlTop2(GetLblDescSolution(Me), GetControlBottom(GetTxtQuestion(Me)))
						SetControlTop2(GetLevelLabel3(Me), GetControlTop(GetLblDescSolution(Me)))
						SetControlTop2(GetTxtAnswer(Me), GetControlTop(GetLblDescSolution(Me)) + GetControlHeight3(GetLblDescSolution(Me)))
						SetControlHeight(GetTxtAnswer(Me), GetControlHeight3(GetTxtQuestion(Me)))
						SetControlWidth(GetTxtAnswer(Me), GetControlWidth3(GetTxtQuestion(Me)))
						SetControlTop2(GetPanMC(Me), GetControlTop(GetTxtAnswer(Me)) + 1)
						SetControlHeight(GetPanMC(Me), GetControlHeight3(GetTxtAnswer(Me)) - 2)
						SetControlWidth(GetPanMC(Me), GetControlWidth3(GetTxtAnswer(Me)) - 2)
					End If
				End If
				' Centres the picture box on the form in both layouts.
				SetControlLocation2(GetPicInput(Me), New Point(CInt(RoundValue3((GetControlWidth3(Me) - GetControlWidth3(GetPicInput(Me))) * 0.5)), CInt(RoundValue3((GetControlHeight3(Me) - GetControlHeight3(GetPicInput(Me))) * 0.5))))
				' Answer text width is the panel width minus 1.4 checkbox widths minus the panel's
				' scroll margin; panel 300, checkbox 20 and margin 0 give 272, which all eight
				' answers then share.
				SetControlWidth(GetTxtAnswer1(Me), CInt(RoundValue3(GetControlWidth3(GetPanMC(Me)) - GetControlWidth3(GetChkAnswer1(Me)) * 1.4 - GetAutoScrollMargin(GetPanMC(Me)).Width)))
				SetControlWidth(GetTxtAnswer2(Me), GetControlWidth3(GetTxtAnswer1(Me)))
				SetControlWidth(GetTxtAnswer3(Me), GetControlWidth3(GetTxtAnswer1(Me)))
				SetControlWidth(GetTxtAnswer4(Me), GetControlWidth3(GetTxtAnswer1(Me)))
				SetControlWidth(GetTxtAnswer5(Me), GetControlWidth3(GetTxtAnswer1(Me)))
				SetControlWidth(GetTxtAnswer6(Me), GetControlWidth3(GetTxtAnswer1(Me)))
				SetControlWidth(GetTxtAnswer7(Me), GetControlWidth3(GetTxtAnswer1(Me)))
				SetControlWidth(GetTxtAnswer8(Me), GetControlWidth3(GetTxtAnswer1(Me)))
				' Form height minus subject label height plus 0.003125 of the form height plus
				' extraOffset; 320 - 20 + 1 + 1 gives 302.
				SetControlHeight(GetFinishPanel4(Me), CInt(RoundValue3(GetControlHeight3(Me) - GetControlHeight3(GetLblSubjectLesson(Me)) - 0 + GetControlHeight3(Me) * 0.003125 + extraOffset)))
				SetControlWidth(GetFinishPanel4(Me), GetControlWidth3(Me))
				SetControlWidth(GetFinishTitleLabel2(Me), CInt(RoundValue3(GetControlWidth3(GetFinishPanel4(Me)) - GetControlWidth3(Me) * 0.03125)))
				SetControlWidth(GetFinishLabel2(Me), CInt(RoundValue3(GetControlWidth3(GetFinishPanel4(Me)) - GetControlWidth3(Me) * 0.046875)))
				SetControlWidth(GetTxtInput(Me), GetControlWidth3(Me))
				SetControlVisibility(GetTxtInput(Me), _isExpanded And Not _isMultipleChoice)
				SetControlVisibility(GetLblDescAnswer(Me), _isExpanded)
				SetControlVisibility(GetLblDescAnswer(Me), _isExpanded)
				' The picture and the finish panel are raised last, when visible, so controls
				' moved above do not cover them.
				If GetControlVisible(GetPicInput(Me)) Then
					RaiseControl(GetPicInput(Me))
				End If
				If GetControlVisible(GetFinishPanel4(Me)) Then
					RaiseControl(GetFinishPanel4(Me))
				End If
			Catch ex As Exception
				' Changes made before the exception stay in place; the error is only reported.
				ReportError2(ex, True)
			End Try
		End Sub

		''' <summary>
		''' Switches between the wait and default cursor and shows or hides it with the same flag,
		''' then refreshes the form so the change is drawn at once.
		''' </summary>
		Private Sub ShowWaitCursor(ByVal showWait As Boolean)
			If showWait Then
				SetCurrentCursor(GetWaitCursor())
				ShowCursor()
			Else
				SetCurrentCursor(GetDefaultCursor())
				HideCursor()
			End If
			RefreshControl3(Me)
		End Sub

		''' <summary>
		''' A zero from GetAlyValue turns the slide-show timer off for good. When IsAluActive is
		''' true, a tick is skipped while playback or any picture timer runs, and _slideStep is not
		''' advanced, so the pending step waits rather than being lost.
		''' </summary>
		Private Sub HandleTimerTick2(ByVal sender As Object, ByVal e As EventArgs)
			If GetAlyValue(_cardDeck) = 0 Then
				SetTimSlideShowEnabled(GetTimSlideShow(Me), False)
				Exit Sub
			End If
			If IsAluActive(_cardDeck) Then
				If _playback.IsPlaying Then
					Exit Sub
				End If
				If IsTimerEnabled3(GetTimExplodePicture(Me)) Then
					Exit Sub
				End If
				If IsTimerEnabled3(GetTimImplodePicture(Me)) Then
					Exit Sub
				End If
				If IsTimerEnabled3(GetPicDelayTimerRef2(Me)) Then
					Exit Sub
				End If
			End If
			' _slideStep alternates 1, 2, 1, 2. A starting value of 0 runs nothing on the first tick
			' and then moves to 1.
			Select Case _slideStep
				Case 1
					RunCao(Me)
				Case 2
					RunBzz(Me)
					GetAniValue(_cardDeck)
			End Select
			_slideStep = _slideStep + 1
			If _slideStep >= 3 Then
				_slideStep = 1
			End If
			' Set on every tick that gets past the skips, including the first one where _slideStep
			' is still 0.
			_mode = DisplayMode.SlideShow
		End Sub

		Private Sub HandleKeyDown2(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
		End Sub

		''' <summary>
		''' Timer handler that shrinks the picture by 20% per tick and re-centres it; width 100
		''' becomes 80, then 64. Only the width is tested, so once it is no longer above 20 the next
		''' tick zeroes the size, hides the picture and stops the implode timer.
		''' </summary>
		Private Sub ImplodePicture(ByVal sender As Object, ByVal e As EventArgs)
			Try
				If IsControlVisible2(GetInputPicture2(Me)) AndAlso GetControlWidth22(GetInputPicture2(Me)) > 20 Then
					SetControlSize4(GetInputPicture2(Me), New Size(CInt(RoundValue22(GetControlWidth22(GetInputPicture2(Me)) - GetControlWidth22(GetInputPicture2(Me)) * 0.2)), _
																CInt(RoundValue22(GetControlHeight22(GetInputPicture2(Me)) - GetControlHeight22(GetInputPicture2(Me)) * 0.2))))

					SetControlLocation3(GetInputPicture2(Me), New Point(CInt(RoundValue22((GetControlWidth22(Me) - GetControlWidth22(GetInputPicture2(Me))) * 0.5)), _
																		CInt(RoundValue22((GetControlHeight22(Me) - GetControlHeight22(GetInputPicture2(Me))) * 0.5))))
				Else
					SetControlSize4(GetInputPicture2(Me), New Size(0, 0))
					SetControlVisible22(GetInputPicture2(Me), False)
					SetTimerEnabled32(GetImplodeTimer2(Me), False)
				End If

			Catch ex As Exception
				' An exception takes the same stop path, so the timer cannot keep firing on a
				' broken picture.
				SetControlSize4(GetInputPicture2(Me), New Size(0, 0))
				SetControlVisible22(GetInputPicture2(Me), False)
				SetTimerEnabled32(GetImplodeTimer2(Me), False)
			End Try
		End Sub
	End Class
End Namespace
