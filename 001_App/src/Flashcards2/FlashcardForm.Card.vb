' Drives a single flashcard on the form. RebuildView clears the controls and, while _isBusy is
' set, loads the card at index 0 of _cardDeck into _card and shows its question side.
' RefreshControls later shows the answer side and resets the sound and picture buttons from the
' answer-side paths. The answer handlers and RecordAnswer move the card's retry count and switch
' to the result stage, and ChangeState relabels the left and right menu items for each
' DisplayMode. PlayCardSound, StopPlayback, ToggleSound and PlayStateChanged coordinate through
' _playback.IsPlaying and the player in _mediaPlayer.
Imports WMPLib ' Windows Media Player

Namespace Flashcards2
Partial Public Class FlashcardForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Card currently shown. Only RebuildView assigns it. If the deck lookup there throws, it keeps
    ''' its previous value.
    ''' </summary>
    Private _card As Domain.Card
    Private _playback As bi.PlaybackSession
    ''' <summary>
    ''' While True, RecordAnswer does not raise the retry count for a correct answer. RecordAnswer
    ''' and RebuildView both reset it to False.
    ''' </summary>
    Private _isLevelChanged As Boolean
    ''' <summary>
    ''' Selects the multiple-choice path in RefreshControls: it skips CompareTypedAnswer, checks
    ''' IsCcaReady, and enables the ApplyCamState and menu-text updates.
    ''' </summary>
    Private _isMultipleChoice As Boolean
    ''' <summary>
    ''' Shared by PlayCardSound and StopPlayback, and each use checks it for Nothing first.
    ''' </summary>
    Private _mediaPlayer As WindowsMediaPlayer
    ''' <summary>
    ''' Records which side started the picture delay timer. It is set just before the timer is
    ''' enabled.
    ''' </summary>
    Private _isQuestionPicture As Boolean

    Private Sub RefreshControls()
        Dim isReady As Boolean
        ' Every later step reads _card, so without a loaded card nothing is refreshed.
        If _card Is Nothing Then
            Return
        End If
        If IsControlVisible22(GetInputPicture22(Me)) Then
            AssignPictureBox(Me, GetInputPicture22(Me))
        End If
        ' The answer text is looked up in the deck by the card's Label rather than read from the
        ' card itself.
        SetControlText3(GetAnswerTextBox2(Me), LookupSessionItem(_cardDeck, _card.Label))
        ' A typed answer is compared only in expanded mode, and never in multiple-choice mode.
        If _isExpanded AndAlso Not _isMultipleChoice Then
            CompareTypedAnswer()
        End If
        isReady = False
        If _isMultipleChoice Then
            isReady = IsCcaReady(Me)
        End If

        ' The sound button is visible when either Path or Domain reaches 32 characters, but
        ' enabled only when Path does. For example, Domain 40 and Path 0 gives a visible but
        ' disabled button.
        SetControlVisible22(GetPlaySoundButton22(Me), Not (GetStringLength(_card.Path) < 32 AndAlso GetStringLength(_card.Domain) < 32))
        SetActionButtonEnabled(GetPlaySoundButton22(Me), GetStringLength(_card.Path) >= 32)
        ' The same rule applies to the picture button: it is visible if either picture path is
        ' long enough, and enabled only for Address.
        SetControlVisible22(GetShowPictureButton22(Me), Not (GetStringLength(_card.Address) < 32 AndAlso GetStringLength(_card.Server) < 32))
        SetActionButtonEnabled(GetShowPictureButton22(Me), GetStringLength(_card.Address) >= 32)
        If IsControlVisible22(GetShowPictureButton22(Me)) Then
            SendControlToBack(GetShowPictureButton22(Me))
        End If

        ' _isQuestionPicture is cleared before the picture delay timer starts. RebuildView sets it to True
        ' on the same path.
        If GetStringLength(_card.Address) >= 32 AndAlso IsSessionComplete(_cardDeck) Then
            _isQuestionPicture = False
            SetTimerEnabled5(GetPicDelayTimer22(Me), True)
        End If

        ' The answer stage is applied before the menu and state updates below, which adjust its
        ' result.
        ApplyViewState(Me, DisplayMode.Answer)

        ' When no cards are pending in multiple-choice mode, both menu items get the same fixed
        ' text.
        If Not HasPendingCards(_cardDeck) AndAlso _isMultipleChoice Then
            SetMenuItemText22(GetLeftMenuItem3(Me), TextHelpers.DecodeBase64Unicode("IAA="))
            SetMenuItemText22(GetRightMenuItem22(Me), TextHelpers.DecodeBase64Unicode("IAA="))
        End If

        ' Pending cards always force this state off. Otherwise it follows IsCcaReady, which is
        ' only checked while _isMultipleChoice is set.
        If HasPendingCards(_cardDeck) Then
            ApplyCamState(Me, False)
        ElseIf isReady Then
            If _isMultipleChoice Then
                ApplyCamState(Me, True)
            End If
        ElseIf _isMultipleChoice Then
            ApplyCamState(Me, False)
        End If

        ' Both menu items stay disabled while the caret is placed, the form refreshed and
        ' ApplyCakState(False, False) runs. They are re-enabled only afterwards.
        If GetStringLength(_card.Path) >= 32 AndAlso IsSessionAnbReady(_cardDeck) Then
            SetMenuItemEnabled(GetRightMenuItem22(Me), False)
            SetMenuItemEnabled(GetLeftMenuItem3(Me), False)
            SetSelectionStart(GetQuestionTextBox2(Me), 1)
            FocusControl2(GetQuestionTextBox2(Me))
            RefreshControl(Me)
            ApplyCakState(Me, False, False)
            SetMenuItemEnabled(GetRightMenuItem22(Me), True)
            SetMenuItemEnabled(GetLeftMenuItem3(Me), True)
        End If

        ' The edit button is hidden whenever cards are still pending.
        SetControlVisible22(GetEditCardButton22(Me), Not HasPendingCards(_cardDeck))
        SelectTextRange(GetAnswerTextBox2(Me), 1, 0)
    End Sub

    ''' <summary>
    ''' Does nothing while IsCbpReady2 holds or the button delay timer is running, so a click during
    ''' that delay is dropped.
    ''' </summary>
    Private Sub AnsweredRight(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If IsCbpReady2(Me) Then
            Return
        End If
        If IsTimerEnabled2(GetButtonDelayTimer4(Me)) Then
            Return
        End If
        ApplyCamState2(Me, True)
        HandleBzx(Me, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Unlike AnsweredRight, this handler does not check the button delay timer.
    ''' </summary>
    Private Sub AnsweredWrong(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not IsCbpReady3(Me) Then
            ApplyCamState3(Me, False)
            HandleBzx2(Me, Nothing, Nothing)
        End If
    End Sub

    Private Sub TogglePicture(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If IsControlVisible3(GetInputPicture3(Me)) Then
            AssignPictureBox2(Me, GetInputPicture3(Me))
        Else
            ApplyCajState(Me, True, False)
        End If
    End Sub

    Private Sub DismissPicture(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AssignPictureBox3(Me, GetInputPicture4(Me))
    End Sub

    ''' <summary>
    ''' Unlike RefreshControls, this reads _card without a Nothing check, so a card must already be
    ''' loaded.
    ''' </summary>
    Private Sub HandleSettingsChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetControlVisible3(GetFinishPanel22(Me), False)
        SetMenuItemText3(GetRightMenuItem32(Me), TextHelpers.DecodeBase64Unicode("IAA="))
        ' The picture button shows when either Server or Address reaches 32 characters.
        SetControlVisible3(GetShowPictureButton32(Me), Not (GetStringLength2(_card.Server) < 32 AndAlso GetStringLength2(_card.Address) < 32))
        If IsControlVisible4(GetShowPictureButton32(Me)) Then
            SendControlToBack2(GetShowPictureButton32(Me))
        End If
        ' For example, with no pending cards and answer text "x" the button shows. Any pending
        ' card or an empty answer box hides it.
        SetControlVisible3(GetEditCardButton32(Me), Not (HasPendingCards2(_cardDeck) OrElse GetStringLength2(GetControlText(GetAnswerTextBox22(Me))) <= 0))
        SetMenuItemText3(GetLeftMenuItem22(Me), ReadNamedResource())
        If HasPendingCards2(_cardDeck) Then
            RunBzuStep(Me)
        Else
            SetMenuItemText3(GetRightMenuItem32(Me), ReadTertiaryResource())
        End If
        ' The slide show timer runs exactly while cards are pending. The learn duration timer is
        ' started in every case.
        SetTimerEnabled6(GetSlideShowTimer22(Me), HasPendingCards2(_cardDeck))
        SetTimerEnabled6(GetLearnDurationTimer22(Me), True)
    End Sub

    ''' <summary>
    ''' A _retryCount of zero or less takes the HandleBzw path and a positive count takes HandleCae.
    ''' A failure in either is reported, and the main menu bar is reassigned to the form.
    ''' </summary>
    Private Sub FinishPanelClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If _retryCount <= 0 Then
                HandleBzw(Me, Nothing, Nothing)
            Else
                HandleCae(Me, Nothing, Nothing)
            End If
        Catch ex As Exception
            ReportExceptionWithSender(Me, ex)
            AssignFormMenu2(Me, GetMainMenuBar2(Me))
        End Try
    End Sub

    ''' <summary>
    ''' Reads _playback without a Nothing check, unlike PlayStateChanged.
    ''' </summary>
    Private Sub ToggleSound(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If _playback.IsPlaying Then
            TriggerCalStep2(Me)
        Else
            ApplyCakState2(Me, True, False)
        End If
    End Sub

    ''' <summary>
    ''' Only the value 8 clears the flag. Any other state leaves it as is, and a missing _playback
    ''' is ignored.
    ''' </summary>
    Private Sub PlayStateChanged(ByVal newState As Integer)
        If newState = 8 Then
            If _playback IsNot Nothing Then
                _playback.IsPlaying = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' With isUserAction False, isQuestion picks the Domain sound (question) or the Path sound
    ''' (answer). A click instead picks the path from focus and text state.
    ''' </summary>
    Private Sub PlayCardSound(ByVal isUserAction As Boolean, ByVal isQuestion As Boolean)
        Dim startTicks As Long
        Dim currentTime As DateTime
        Dim soundPath As String = ""
        Try
            ' The checks run in order. A focused question box or an empty answer box picks Domain;
            ' a focused answer box picks Path; then a long Domain with no Path, or a long Path
            ' with no Domain and an empty answer box. Anything else returns, first showing one of
            ' two messages (chosen by whether the multiple-choice panel is shown) unless
            ' IsCardReady2 holds.
            If isUserAction Then
                If IsQuestionFocused(FetchQuestionTextBox(Me)) OrElse GetStringLength3(FetchControlText(FetchAnswerTextBox(Me))) = 0 Then
                    soundPath = DirectCast(GetCardByName(_cardDeck, _card.Domain), String)
                ElseIf IsQuestionFocused(FetchAnswerTextBox(Me)) Then
                    soundPath = DirectCast(GetCardByName(_cardDeck, _card.Path), String)
                ElseIf GetStringLength3(_card.Domain) >= 32 AndAlso GetStringLength3(_card.Path) = 0 Then
                    soundPath = DirectCast(GetCardByName(_cardDeck, _card.Domain), String)
                ElseIf GetStringLength3(_card.Domain) = 0 AndAlso GetStringLength3(_card.Path) >= 32 AndAlso GetStringLength3(FetchControlText(FetchAnswerTextBox(Me))) = 0 Then
                    soundPath = DirectCast(GetCardByName(_cardDeck, _card.Path), String)
                Else
                    If Not IsCardReady2(_cardDeck) Then
                        If IsControlShown(FetchMultipleChoicePanel(Me)) Then
                            ShowMessageDialog(TextHelpers.DecodeBase64Unicode("QgBpAHQAdABlACAAZABlAG4AIABDAHUAcgBzAG8AcgAgAGkAbgAgAGQAYQBzACAARgByAGEAZwBlAGYAZQBsAGQAIABzAGUAdAB6AGUAbgAuAA=="), GetSettingsPrimary())
                        Else
                            ShowMessageDialog(TextHelpers.DecodeBase64Unicode("QgBpAHQAdABlACAAZABlAG4AIABDAHUAcgBzAG8AcgAgAGkAbgAgAGQAYQBzACAARgByAGEAZwBlAC0AIABvAGQAZQByACAATAD2AHMAdQBuAGcAcwBmAGUAbABkACAAcwBlAHQAegBlAG4ALgA="), GetSettingsPrimary())
                        End If
                    End If
                    Return
                End If
            Else
                If isQuestion Then
                    soundPath = DirectCast(GetCardByName(_cardDeck, _card.Domain), String)
                Else
                    soundPath = DirectCast(GetCardByName(_cardDeck, _card.Path), String)
                End If
                ' Automatic playback with an empty lookup returns quietly.
                If GetStringLength3(soundPath) = 0 Then
                    Return
                End If
            End If

            ' Paths under 32 characters are not played. For example, a 10-character path shows the
            ' info dialog after a click but returns silently during automatic playback.
            If GetStringLength3(soundPath) < 32 Then
                If isUserAction Then
                    Common.MessageDialogs.ShowInfo(DirectCast(GetSettingsSecondary(), String), DirectCast(GetSettingsPrimary(), String), MessageBoxDefaultButton.Button1)
                End If
                Return
            End If

            IsCardAnswered(Me)
            SetProgressText(_playback, soundPath)
            ' The slide show timer is paused for the whole playback and restarted afterwards,
            ' whether or not the player ran.
            If IsCardReady2(_cardDeck) Then
                SetTimerEnabled8(GetSlideShowTimer4(Me), False)
                If GetProgressCount(_playback) = 2 AndAlso _mediaPlayer IsNot Nothing Then
                    SetMediaUrl(_mediaPlayer, soundPath)
                    PlayMedia(GetPlayerControls2(_mediaPlayer))
                    ' This flag marks playback as running. StopPlayback only stops the player
                    ' while it is set, and PlayStateChanged clears it when the state is 8.
                    _playback.IsPlaying = True
                    currentTime = GetCurrentTime()
                    startTicks = currentTime.Ticks
                    ' Blocks while the player reports playing, pumping events and sleeping between
                    ' polls. It gives up after 300,000,000 ticks, which is 30 seconds in 100 ns
                    ' DateTime ticks.
                    Do While GetPlayState2(_mediaPlayer) = WMPPlayState.wmppsPlaying
                        ProcessEvents()
                        currentTime = GetCurrentTime()
                        If currentTime.Ticks > startTicks + 300000000L Then
                            Exit Do
                        End If
                        SleepThread(100)
                    Loop
                End If
                SetTimerEnabled8(GetSlideShowTimer4(Me), True)
            Else
                ' This branch starts playback and returns at once without waiting for it to
                ' finish.
                If GetProgressIndex(_playback) = 2 AndAlso _mediaPlayer IsNot Nothing Then
                    SetMediaUrl(_mediaPlayer, soundPath)
                    PlayMedia(GetPlayerControls2(_mediaPlayer))
                    _playback.IsPlaying = True
                End If
            End If

            ' Playback errors are shown only for a click, never for automatic playback.
            If _playback.LastError IsNot Nothing AndAlso isUserAction Then
                ShowAppMessage(GetExceptionMessage(_playback.LastError), GetSettingsPrimary())
            End If
        Catch ex As Exception
            ' Exceptions are logged only for clicks, and automatic playback fails silently.
            If isUserAction Then
                LogWarning(ex, True)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' When GetProgressTotal is not 2 or the player is missing, IsPlaying stays True. Any exception
    ''' is swallowed.
    ''' </summary>
    Private Sub StopPlayback()
        Try
            If _playback.IsPlaying Then
                If GetProgressTotal(_playback) = 2 AndAlso _mediaPlayer IsNot Nothing Then
                    StopMedia(FetchPlayerControls(_mediaPlayer))
                    _playback.IsPlaying = False
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' A correct answer with no level change shows Retries + 1. Otherwise it shows Retries - 1 when
    ''' Retries is above 1, else Retries. For example, Retries 3 gives 4 when right and 2 when
    ''' wrong, and Retries 1 stays 1 when wrong.
    ''' </summary>
    Private Sub RecordAnswer(ByVal isCorrect As Boolean)
        Dim result As Status.StatusRecord
        If _card IsNot Nothing AndAlso Not IsCardDone(_cardDeck) Then
            If isCorrect And Not _isLevelChanged Then
                SetQuestionIndex(Me, _card.Retries + 1)
            ElseIf _card.Retries > 1 Then
                SetQuestionIndex(Me, _card.Retries - 1)
            Else
                SetQuestionIndex(Me, _card.Retries)
            End If
            RefreshControl2(Me)
        End If
        ' If the deck cannot give a result, the error is logged. The stage, the answer input and
        ' _isLevelChanged are then left as they were.
        Try
            result = GetCardResultFor(_cardDeck, isCorrect)
        Catch ex As Exception
            LogErrorWithDetail(Me, ex, GetSettingsTertiary())
            Return
        End Try
        ' The deck's Count overrides the index set above, and Limit becomes the stage index.
        SetQuestionIndex(Me, result.Count)
        SetStageIndex(Me, result.Limit)
        ApplyStage(Me, DisplayMode.Result)
        SetAnswerEnabled(Me, False)
        _isLevelChanged = False
    End Sub

    Private Sub ChangeState(ByVal newMode As DisplayMode)
        _mode = newMode
        ' Places the finish panel at the left edge, directly below the subject/lesson label.
        SetControlLeft(GetFinishPanel3(Me), 0)
        SetControlTop(GetFinishPanel3(Me), MeasureControlHeight(GetSubjectLessonLabel3(Me)))
        ShowControl(GetFinishPanel3(Me), False)
        ' Once the deck is finished, only the left menu text is set and the mode-specific labels
        ' are skipped.
        If IsCardFinished(_cardDeck) Then
            SetMenuItemText4(GetLeftMenuItem4(Me), GetSettingsQuaternary())
            Return
        End If
        Select Case _mode
            Case DisplayMode.Question
                SetMenuItemText4(GetLeftMenuItem4(Me), GetSettingsQuaternary())
                SetMenuItemText4(GetRightMenuItem4(Me), GetSettingsQuinary())
                If _isExpanded Then
                    FocusControl3(GetInputTextBox(Me))
                End If
            Case DisplayMode.Answer
                SetMenuItemText4(GetRightMenuItem4(Me), GetSettingsSenary())
                SetMenuItemText4(GetLeftMenuItem4(Me), GetSettingsSeptenary())
            Case DisplayMode.Result
                SetMenuItemText4(GetRightMenuItem4(Me), GetSettingsOctonary())
                SetPictureState(Me, True, FetchPictureInput(Me))
                SetMenuItemText4(GetLeftMenuItem4(Me), GetSettingsQuaternary())
                SetMenuItemText4(GetRightMenuItem4(Me), GetSettingsOctonary())
        End Select
    End Sub

    ''' <summary>
    ''' Always loads index 0, since cardIndex is never changed.
    ''' </summary>
    Private Sub RebuildView()
        Dim cardIndex As Integer
        cardIndex = 0
        _isLevelChanged = False
        RefreshLayout(Me)
        ApplyVisibility(GetEditCardButton4(Me), False)
        SetControlText4(ReadAnswerText(Me), "")
        SetControlText4(ReadQuestionTextBox(Me), "")
        SetControlText4(ReadInputTextBox(Me), "")
        SetControlBackColor2(ReadInputTextBox(Me), GetWhiteColor3())
        ApplyVisibility(ReadPictureInput(Me), False)
        ApplyControlSize(ReadPictureInput(Me), New Size(0, 0))
        ApplyPictureImage(ReadPictureInput(Me), Nothing)
        SetControlTag(ReadPictureInput(Me), Nothing)
        ApplyVisibility(GetShowPictureButton4(Me), False)
        ApplyVisibility(GetPlaySoundButton4(Me), False)
        ApplyTimerEnabled(GetLevelTimer3(Me), False)
        SetControlBackColor2(GetLevelLabel2(Me), GetControlBackColor2(Me))
        SetControlForeColor2(GetLevelLabel2(Me), GetBlackColor())
        SetControlForeColor2(GetLevelLabel2(Me), GetWhiteColor3())

        ' When _isBusy is False, the form stays cleared and _card keeps its previous value.
        If _isBusy Then
            Try
                _card = DirectCast(GetCardValue(_cardDeck, cardIndex), Domain.Card)
            Catch ex As Exception
                LogErrorContext(Me, ex, GetSettingsNonary())
            End Try

            ' With no card, both counters are reset to 0.
            If _card Is Nothing Then
                SetCaqValue(Me, 0)
                SetCarValue(Me, 0)
            Else
                SetControlText4(ReadQuestionTextBox(Me), GetCardByKey(_cardDeck, _card.Title))
                SetCurrentCard(Me, _card)
                EnableAnswerInput(Me, False)
                RepaintControl(Me)

                ' Here only Server decides whether the picture button is visible, unlike
                ' RefreshControls, which also checks Address.
                ApplyVisibility(GetShowPictureButton4(Me), MeasureText(_card.Server) >= 32)
                If IsControlOnScreen(GetShowPictureButton4(Me)) Then
                    SendControlToBack3(GetShowPictureButton4(Me))
                End If
                SetButtonActive(GetShowPictureButton4(Me), MeasureText(_card.Server) >= 32)

                ' Requires a Server path of at least 32 characters and CanAdvanceCard. The form is
                ' repainted before the timer starts.
                If MeasureText(_card.Server) >= 32 AndAlso CanAdvanceCard(_cardDeck) Then
                    RepaintControl(Me)
                    _isQuestionPicture = True
                    ApplyTimerEnabled(GetPicDelayTimer4(Me), True)
                End If

                ' Unlike RefreshControls, only Domain controls both the visibility and the enabled
                ' state of the sound button here.
                ApplyVisibility(GetPlaySoundButton4(Me), MeasureText(_card.Domain) >= 32)
                SetButtonActive(GetPlaySoundButton4(Me), MeasureText(_card.Domain) >= 32)
                SetCaqValue(Me, _card.Retries)
                SetCarValue(Me, cardIndex)
                ApplyDisplayMode(Me, DisplayMode.Question)

                ' Uses the same menu-disable pattern as RefreshControls, but passes (False, True)
                ' to SetCakFlags where the answer side passes (False, False).
                If MeasureText(_card.Domain) >= 32 AndAlso IsAnbSet(_cardDeck) Then
                    SetMenuItemEnabled2(GetMiRight(Me), False)
                    SetMenuItemEnabled2(GetMiLeft(Me), False)
                    SetSelectionStart2(ReadQuestionTextBox(Me), 1)
                    FocusControl4(ReadQuestionTextBox(Me))
                    RepaintControl(Me)
                    SetCakFlags(Me, False, True)
                    SetMenuItemEnabled2(GetMiRight(Me), True)
                    SetMenuItemEnabled2(GetMiLeft(Me), True)
                End If
            End If
        End If
    End Sub
End Class
End Namespace
