Namespace Quiz2
Partial Public Class QuizForm
    Inherits System.Windows.Forms.Form

#Region "Properties"
    ''' <summary>
    ''' Holds the answer box's top position, recorded by OnLayoutChanged the first time the input
    ''' panel is open. A value of 0 means nothing has been recorded yet, and OnLayoutChanged
    ''' restores the box to this top only when it is non-zero.
    ''' </summary>
    Private _answerBoxTop As Integer
    ''' <summary>
    ''' Shared by OpenMedia, which starts playback, and by StopPlayback and SaveCard, which stop and
    ''' close the player. Every use checks it for Nothing first.
    ''' </summary>
    Private _mediaPlayer As WMPLib.WindowsMediaPlayer
    ''' <summary>
    ''' Set to 0 when the question box gets focus or is clicked, and to 1 for the answer box.
    ''' OnLayoutChanged also reads values 2 to 9 to decide when to move the answer box and which
    ''' answer box gets focus back.
    ''' </summary>
    Private _focusedField As Integer
#End Region

    ''' <summary>
    ''' Plays the sound file for whichever box, question or answer, has focus. showMessages decides
    ''' only whether dialogs appear. Every error path reattaches the main menu either way.
    ''' </summary>
    Private Sub OpenMedia(ByVal showMessages As Boolean)
        Try
            If IsFocusedControl(GetQuestionBox(Me)) Then
                ' A sound path of length 0 means the focused side has no sound, so an info dialog
                ' appears instead of playback.
                If MeasureText(_questionSoundPath) > 0 Then
                    IsCaptureReady(Me)
                    SetAnswerValue(_mediaItem, _questionSoundPath)
                    ' Playback starts only when GetAnswerLength returns 2. For any other value the
                    ' player is left alone, but LastError is still checked below.
                    If GetAnswerLength(_mediaItem) = 2 Then
                        If _mediaPlayer IsNot Nothing Then
                            SetMediaUrl(_mediaPlayer, _questionSoundPath)
                            PlayMedia(GetMediaControls2(_mediaPlayer))
                            ' This flag is what StopPlayback tests before it stops the player.
                            _mediaItem.IsPlaying = True
                        End If
                    End If
                    ' An error recorded on _mediaItem by the calls above is reported here. It is
                    ' not thrown, so the Catch block never sees it.
                    If _mediaItem.LastError IsNot Nothing Then
                        If showMessages Then
                            ShowConfirmation(GetErrorMessage(_mediaItem.LastError), FetchFallbackResource())
                        End If
                        AttachMenu(Me, GetMenuBar(Me))
                    End If
                Else
                    If showMessages Then
                        Common.MessageDialogs.ShowInfo(CStr(FetchLocalizedResource()), CStr(FetchFallbackResource()), MessageBoxDefaultButton.Button1)
                    End If
                    AttachMenu(Me, GetMenuBar(Me))
                End If
            ElseIf IsFocusedControl(GetAnswerBox(Me)) Then
                ' Same steps as the question branch, but using _answerSoundPath.
                If MeasureText(_answerSoundPath) > 0 Then
                    IsCaptureReady(Me)
                    SetAnswerValue(_mediaItem, _answerSoundPath)
                    If GetAnswerLength(_mediaItem) = 2 Then
                        If _mediaPlayer IsNot Nothing Then
                            SetMediaUrl(_mediaPlayer, _answerSoundPath)
                            PlayMedia(GetMediaControls2(_mediaPlayer))
                            _mediaItem.IsPlaying = True
                        End If
                    End If
                    If _mediaItem.LastError IsNot Nothing Then
                        If showMessages Then
                            ShowConfirmation(GetErrorMessage(_mediaItem.LastError), FetchFallbackResource())
                        End If
                        AttachMenu(Me, GetMenuBar(Me))
                    End If
                Else
                    If showMessages Then
                        Common.MessageDialogs.ShowInfo(CStr(FetchLocalizedResource()), CStr(FetchFallbackResource()), MessageBoxDefaultButton.Button1)
                    End If
                    AttachMenu(Me, GetMenuBar(Me))
                End If
            Else
                ' Neither box has focus, so one of two fixed notices is shown, chosen by whether
                ' the panel container is visible.
                If CheckVisibility(GetPanelContainer(Me)) Then
                    ShowNotice(TextHelpers.DecodeBase64Unicode("QgBpAHQAdABlACAAZABlAG4AIABDAHUAcgBzAG8AcgAgAGkAbgAgAGQAYQBzACAARgByAGEAZwBlAGYAZQBsAGQAIABzAGUAdAB6AGUAbgAuAA=="), FetchFallbackResource())
                Else
                    ShowNotice(TextHelpers.DecodeBase64Unicode("QgBpAHQAdABlACAAZABlAG4AIABDAHUAcgBzAG8AcgAgAGkAbgAgAGQAYQBzACAARgByAGEAZwBlAC0AIABvAGQAZQByACAATAD2AHMAdQBuAGcAcwBmAGUAbABkACAAcwBlAHQAegBlAG4ALgA="), FetchFallbackResource())
                End If
                AttachMenu(Me, GetMenuBar(Me))
            End If
        Catch ex As System.Exception
            ' Exceptions show fault details only when messages are wanted. The menu is reattached
            ' in both cases.
            If showMessages Then
                ReportFaultDetails(Me, ex, True)
            End If
            AttachMenu(Me, GetMenuBar(Me))
        End Try
    End Sub

    ''' <summary>
    ''' Works in two stages. The IsPlaying flag is cleared only when GetAnswerTotal is 2 and a
    ''' player exists. After that, whether or not the flag was set, a player that is not yet stopped
    ''' is stopped, and the player is then closed.
    ''' </summary>
    Private Sub StopPlayback()
        Try
            If _mediaItem.IsPlaying Then
                If GetAnswerTotal(_mediaItem) = 2 Then
                    If _mediaPlayer IsNot Nothing Then
                        StopMedia(GetPlayerControls(_mediaPlayer))
                        _mediaItem.IsPlaying = False
                    End If
                End If
            End If
            If _mediaPlayer IsNot Nothing Then
                If GetPlayState2(_mediaPlayer) <> WMPLib.WMPPlayState.wmppsStopped Then
                    StopMedia(GetPlayerControls(_mediaPlayer))
                    ' These 50 ms pauses give the player time to stop and to close before the code
                    ' moves on.
                    PauseThread(50)
                End If
                ClosePlayer(_mediaPlayer)
                PauseThread(50)
            End If
        Catch ex As System.Exception
            ' Failures are only logged. No dialog is shown, so callers carry on silently.
            LogFault(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Works as a toggle. If either picture is already visible it is hidden and nothing else
    ''' happens, with the question picture checked first. Otherwise the picture for the focused
    ''' field is sized, centred and shown.
    ''' </summary>
    Private Sub TogglePicture()
        Try
            If IsQuestionImageVisible(GetQuestionImage(Me)) Then
                HideControl2(GetQuestionImage(Me))
                Return
            End If
            If IsQuestionImageVisible(GetInputImage(Me)) Then
                HideControl2(GetInputImage(Me))
                Return
            End If
            If IsInputFocused(GetQuestionField(Me)) Then
                If GetPictureImage2(GetQuestionImage(Me)) Is Nothing Then
                    Return
                End If
                ' The box takes the image's natural size only when the image width is above 0.
                ' Otherwise the box keeps its current size.
                If GetImageWidth2(GetPictureImage2(GetQuestionImage(Me))) > 0 Then
                    SetControlHeight2(GetQuestionImage(Me), GetImageHeight2(GetPictureImage2(GetQuestionImage(Me))))
                    SetControlWidth2(GetQuestionImage(Me), GetImageWidth2(GetPictureImage2(GetQuestionImage(Me))))
                End If
                ' Centres the box on the form. For example, a 240×320 form with a 100×80 image
                ' gives ((240-100)*0.5, (320-80)*0.5) = (70, 120).
                SetControlLocation2(GetQuestionImage(Me), New Point(CInt(RoundValue((GetControlWidth2(Me) - GetControlWidth2(GetQuestionImage(Me))) * 0.5)), CInt(RoundValue((GetControlHeight2(Me) - GetControlHeight2(GetQuestionImage(Me))) * 0.5))))
                ShowOrHideControl(GetQuestionImage(Me), True)
                ' Raised so that the text boxes beneath cannot cover the picture.
                BringControlForward(GetQuestionImage(Me))
                Return
            End If
            If IsInputFocused(GetAnswerField(Me)) Then
                If GetPictureImage2(GetInputImage(Me)) Is Nothing Then
                    Return
                End If
                If GetImageWidth2(GetPictureImage2(GetInputImage(Me))) > 0 Then
                    SetControlHeight2(GetInputImage(Me), GetImageHeight2(GetPictureImage2(GetInputImage(Me))))
                    SetControlWidth2(GetInputImage(Me), GetImageWidth2(GetPictureImage2(GetInputImage(Me))))
                End If
                SetControlLocation2(GetInputImage(Me), New Point(CInt(RoundValue((GetControlWidth2(Me) - GetControlWidth2(GetInputImage(Me))) * 0.5)), CInt(RoundValue((GetControlHeight2(Me) - GetControlHeight2(GetInputImage(Me))) * 0.5))))
                ShowOrHideControl(GetInputImage(Me), True)
                BringControlForward(GetInputImage(Me))
                Return
            End If
            ' No field has focus, so one of two fixed warnings is shown, chosen by whether the
            ' panel host is visible.
            If IsQuestionImageVisible(GetPanelHost(Me)) Then
                ShowWarning(TextHelpers.DecodeBase64Unicode("QgBpAHQAdABlACAAZABlAG4AIABDAHUAcgBzAG8AcgAgAGkAbgAgAGQAYQBzACAARgByAGEAZwBlAGYAZQBsAGQAIABzAGUAdAB6AGUAbgAuAA=="), TextHelpers.DecodeBase64Unicode(""))
            Else
                ShowWarning(TextHelpers.DecodeBase64Unicode("QgBpAHQAdABlACAAZABlAG4AIABDAHUAcgBzAG8AcgAgAGkAbgAgAGQAYQBzACAARgByAGEAZwBlAC0AIABvAGQAZQByACAATAD2AHMAdQBuAGcAcwBmAGUAbABkACAAcwBlAHQAegBlAG4ALgA="), TextHelpers.DecodeBase64Unicode(""))
            End If
            ' The menu is reset only on this path and in the Catch block. The early Returns above
            ' leave the menu as it was.
            SetFormMenu2(Me, GetMainMenuItem(Me))
        Catch ex As System.Exception
            ReportFaultSummary(Me, ex, True)
            SetFormMenu2(Me, GetMainMenuItem(Me))
        End Try
    End Sub

    ''' <summary>
    ''' Marks the close result as None, disables the input panel and detaches the panel and menus
    ''' before CloseWindow runs.
    ''' </summary>
    Private Sub CancelAndClose(ByVal sender As Object, ByVal e As System.EventArgs)
        CloseFormSafely(Me)
        SetMeterActive(_cardDatabase, True)
        If GetInputPanel(Me) IsNot Nothing Then
            SetInputPanelEnabled(GetInputPanel(Me), False)
        End If
        _closeResult = Results.ResultKind.None
        Try
            ' Detaching is wrapped in Try so that a failure here is only logged and CloseWindow
            ' below still runs.
            AssignInputPanel(Me, Nothing)
            ClearMenuItems(GetMenuItems2(GetMenuContainer(Me)))
            AssignMainMenu(Me, Nothing)
            AttachFormMenu(Me, Nothing)
        Catch ex As System.Exception
            LogFaultFlag(ex, True)
        End Try
        CloseWindow(Me)
    End Sub

    ''' <summary>
    ''' The player is stopped and shut down before validation starts. The card must then pass three
    ''' checks in order: the question side needs text, a picture tag or a sound path longer than 4
    ''' characters; the answer side needs the same; and at least one of the two texts must not be
    ''' empty. Each failure shows its own info dialog, restores the menu and focuses the box at
    ''' fault. Only a full pass reaches RefreshHint.
    ''' </summary>
    Private Sub SaveCard(ByVal sender As Object, ByVal e As System.EventArgs)
        CloseFormNow(Me)
        If _mediaPlayer IsNot Nothing Then
            If GetPlayerState(_mediaPlayer) <> WMPLib.WMPPlayState.wmppsStopped Then
                HaltMedia(GetPlayerControlSet(_mediaPlayer))
                SleepThread(50)
            End If
            ShutdownPlayer(_mediaPlayer)
            SleepThread(50)
        End If
        HasPendingWork(Me)
        Try
            ' Text counts when its trimmed length is above 0, but a sound path counts only when
            ' its length is above 4.
            If GetTrimmedLength(TrimText(GetControlText(GetQuestionEntry(Me)))) > 0 Or GetControlTag(GetQuestionPicture(Me)) IsNot Nothing Or GetTrimmedLength(_questionSoundPath) > 4 Then
                If GetTrimmedLength(TrimText(GetControlText(GetAnswerControl(Me)))) > 0 Or GetControlTag(GetInputPicture(Me)) IsNot Nothing Or GetTrimmedLength(_answerSoundPath) > 4 Then
                    ' Example: a question with only a picture and an answer with only a sound pass
                    ' both checks above. Both texts are empty, though, so this dialog appears and
                    ' the question box gets focus.
                    If GetTrimmedLength(TrimText(GetControlText(GetQuestionEntry(Me)))) = 0 And GetTrimmedLength(TrimText(GetControlText(GetAnswerControl(Me)))) = 0 Then
                        Common.MessageDialogs.ShowInfo(CStr(FetchEntryResource()), CStr(FetchQueuedResource()), MessageBoxDefaultButton.Button1)
                        AssignFormMenu(Me, GetMainMenuHolder(Me))
                        FocusControl3(GetQuestionEntry(Me))
                    Else
                        RefreshHint(Me)
                    End If
                Else
                    Common.MessageDialogs.ShowInfo(CStr(FetchSessionResource()), CStr(FetchPendingResource()), MessageBoxDefaultButton.Button1)
                    AssignFormMenu(Me, GetMainMenuHolder(Me))
                    FocusControl3(GetAnswerControl(Me))
                End If
            Else
                Common.MessageDialogs.ShowInfo(CStr(FetchCachedResource()), CStr(FetchStoredResource()), MessageBoxDefaultButton.Button1)
                AssignFormMenu(Me, GetMainMenuHolder(Me))
                FocusControl3(GetQuestionEntry(Me))
            End If
        Catch ex As System.Exception
            ReportTaskFault(Me, ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Acts only on unrotated, non-square screens. While the input panel is enabled, the answer box
    ''' and main panel are raised above it. When the panel is disabled, the saved top position is
    ''' restored. Menu and focus are restored afterwards in every case.
    ''' </summary>
    Private Sub OnLayoutChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim questionFocused As Boolean
        Dim isSquare As Boolean
        Dim screenBounds As Rectangle
        Dim bounds As Rectangle
        Dim mode As Integer
        ' Initialised before the Try, so the focus restore below still has a value if the first
        ' call throws.
        questionFocused = False
        Try
            questionFocused = IsQuestionControlFocused(GetQuestionBoxText(Me))
            screenBounds = GetScreenBounds2(GetPrimaryScreen3())
            bounds = GetScreenBounds2(GetPrimaryScreen3())
            ' Both rectangles come from the same call, so this compares the primary screen's own
            ' width with its own height.
            isSquare = screenBounds.Width = bounds.Height
            If Not (GetScreenOrientation2() = Microsoft.WindowsCE.Forms.ScreenOrientation.Angle90 Or GetScreenOrientation2() = Microsoft.WindowsCE.Forms.ScreenOrientation.Angle270) Then
                If Not isSquare Then
                    If IsInputPanelEnabled(GetInputPanelHandle(Me)) Then
                        If _answerBoxTop = 0 Then
                            _answerBoxTop = GetControlTop(GetAnswerBox2(Me))
                        End If
                        mode = _focusedField
                        Select Case mode
                            Case 2 To 9
                                bounds = GetInputPanelBounds(GetInputPanelHandle(Me))
                                ' The box's bottom is placed above the input panel with a gap of 9
                                ' % of the form height. For example, panel top 200, box height 60
                                ' and form height 300 give 200 - 60 - 27 = 113.
                                SetControlTop(GetAnswerBox2(Me), CInt(RoundValue2(bounds.Top - GetControlHeight3(GetAnswerBox2(Me)) - GetControlHeight3(Me) * 0.09)))
                                SetControlTop(GetMainPanel(Me), GetControlTop(GetAnswerBox2(Me)) + 1)
                            Case Else
                                ' For _focusedField values outside 2 to 9, the box moves only when
                                ' the answer box itself has focus.
                                If IsQuestionControlFocused(GetAnswerBox2(Me)) Then
                                    bounds = GetInputPanelBounds(GetInputPanelHandle(Me))
                                    SetControlTop(GetAnswerBox2(Me), CInt(RoundValue2(bounds.Top - GetControlHeight3(GetAnswerBox2(Me)) - GetControlHeight3(Me) * 0.09)))
                                    SetControlTop(GetMainPanel(Me), GetControlTop(GetAnswerBox2(Me)) + 1)
                                End If
                        End Select
                        BringControlToFront2(GetAnswerBox2(Me))
                        BringControlToFront2(GetMainPanel(Me))
                    Else
                        If _answerBoxTop <> 0 Then
                            SetControlTop(GetAnswerBox2(Me), _answerBoxTop)
                            SetControlTop(GetMainPanel(Me), GetControlTop(GetAnswerBox2(Me)) + 1)
                        End If
                    End If
                End If
            End If
        Catch ex As System.Exception
        End Try
        ' The Catch above ignores exceptions, so the menu and focus are still restored after a
        ' layout failure.
        SetFormMenu3(Me, GetMainMenu3(Me))
        If questionFocused Then
            FocusControl4(GetQuestionBoxText(Me))
        ElseIf IsControlVisible2(GetMainPanel(Me)) Then
            ' Values 3 to 9 each focus a specific answer box. Every other value, including 0, 1
            ' and 2, focuses GetAnswerBox1.
            Select Case _focusedField
                Case 3
                    FocusControl4(GetAnswerBox22(Me))
                Case 4
                    FocusControl4(GetAnswerBox3(Me))
                Case 5
                    FocusControl4(GetAnswerBox4(Me))
                Case 6
                    FocusControl4(GetAnswerBox5(Me))
                Case 7
                    FocusControl4(GetAnswerBox6(Me))
                Case 8
                    FocusControl4(GetAnswerBox7(Me))
                Case 9
                    FocusControl4(GetAnswerBox8(Me))
                Case Else
                    FocusControl4(GetAnswerBox1(Me))
            End Select
        Else
            FocusControl4(GetAnswerBox2(Me))
        End If
    End Sub

    ''' <summary>
    ''' In WMPLib's WMPPlayState, 8 is wmppsMediaEnded. Only that state clears IsPlaying, so
    ''' StopPlayback will not try to stop media that has finished.
    ''' </summary>
    Private Sub ResetPlaybackFlag(ByVal newState As Integer)
        If newState = 8 Then
            If _mediaItem IsNot Nothing Then
                _mediaItem.IsPlaying = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' RunStepV and RunStepQ run only while the main panel is shown. Each picture has its Tag
    ''' cleared as well as its image, because SaveCard and SubmitCurrentRecord check the Tag to
    ''' decide whether a picture exists.
    ''' </summary>
    Private Sub ClearMediaFields()
        If IsControlShown(GetMainPanelRef(Me)) Then
            RunStepV(Me)
            RunStepQ(Me)
        End If
        SetControlText2(GetQuestionBox2(Me), "")
        SetControlText2(GetAnswerBoxValue(Me), "")
        SetControlTag2(GetInputQuestionPicture(Me), Nothing)
        SetPictureImage2(GetInputQuestionPicture(Me), Nothing)
        SetControlVisible3(GetInputQuestionPicture(Me), False)
        SetControlTag2(GetInputPicture2(Me), Nothing)
        SetPictureImage2(GetInputPicture2(Me), Nothing)
        SetControlVisible3(GetInputPicture2(Me), False)
        ' With empty paths, OpenMedia shows its no-sound dialog, OnQuestionGotFocus and
        ' OnAnswerGotFocus disable the play buttons, and SaveCard no longer counts a sound.
        _questionSoundPath = ""
        _answerSoundPath = ""
        ' Hidden or disabled here. The focus handlers enable them again only when a picture or
        ' sound is present.
        SetControlVisible3(GetShowPictureButton2(Me), False)
        ApplyStateFlag(GetRemovePictureButton2(Me), False)
        SetControlVisible3(GetPlaySoundButton3(Me), False)
        ApplyStateFlag(GetRemoveSoundButton3(Me), False)
    End Sub

    Private Sub HandleShown()
    End Sub
End Class
End Namespace
