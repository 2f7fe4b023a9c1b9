' Displays a flashcard deck on a Windows Mobile form and routes user input through a single
' display mode. SetStore takes the deck and configures fonts, the picture box, the answer fields
' and the timers from the deck's values, then starts the slide-show and learn-duration timers. Two
' application hardware keys and two menu handlers read _mode (Question, Answer or Result) and
' dispatch to the same next-step handlers. Menu items under the right soft key change the
' slide-show interval in one-second steps or pause and resume the slide show. On closing, the
' timers stop, the page index is written back to the deck and the menus are detached before the
' form closes.
Imports Microsoft.WindowsCE.Forms
Imports Synchronization
Imports Layout
Imports Interop
Imports App.Failures
Imports Licensing
Imports ErrorHandling2

Namespace Flashcards2
Partial Public Class FlashcardForm
    Inherits Form

#Region " Common Variable Declarations "

    ''' <summary>
    ''' Deck set by SetStore; the key, menu and closing handlers query its slide-show and session
    ''' state.
    ''' </summary>
    Private _cardDeck As DataOperations
    ''' <summary>
    ''' Cast to Alignment by GetView and set to SyncState.None just before the form closes.
    ''' </summary>
    Private _host As SyncState
    ''' <summary>
    ''' Set from IsCardReady in SetStore; keeps its earlier value if that call throws.
    ''' </summary>
    Private _isBusy As Boolean
    ''' <summary>
    ''' A positive value while the finish panel is hidden makes OnClosing divert to ApplyCasValue
    ''' and return early.
    ''' </summary>
    Private _retryCount As Integer
    ''' <summary>
    ''' Both hardware buttons are created and bound to this form in InitHardwareButtons.
    ''' </summary>
    Private _firstButton As HardwareButton
    Private _rightHardwareButton As HardwareButton
    ''' <summary>
    ''' Selects which step handler a hardware key or menu command dispatches to.
    ''' </summary>
    Private _mode As DisplayMode
    Private _isExpanded As Boolean
    Private _hasFailed As Boolean
    ''' <summary>
    ''' Reset to 0 for each new deck and saved back to the deck with SetSessionIndex on close.
    ''' </summary>
    Private _pageIndex As Integer
    ''' <summary>
    ''' Becomes the picture-delay timer's interval in SetStore.
    ''' </summary>
    Private _pageSize As Integer

#End Region

#Region " Properties "

    ''' <summary>
    ''' Returns the _host value converted to an Alignment with CType.
    ''' </summary>
    Friend Function GetView() As Alignment
        Return CType(_host, Alignment)
    End Function

    ''' <summary>
    ''' Binds a deck to the form and rebuilds the display from its settings; a Nothing store clears
    ''' the field and returns with nothing else changed.
    ''' </summary>
    Friend Sub SetStore(ByVal store As DataOperations)
        _cardDeck = store
        If _cardDeck Is Nothing Then Exit Sub

        ' Paired with ApplyStateFlag(Me, False) after ResetDisplay, so the flag is set for the
        ' whole reconfiguration.
        ApplyStateFlag(Me, True)
        SetControlText(GetLessonSubjectLabel(Me), GetCardItem(_cardDeck))
        _pageIndex = 0

        ' OperationException is logged without session context; any other exception is logged with
        ' the application session; either way setup continues.
        Try
            _isBusy = IsCardReady(_cardDeck)
        Catch ex As OperationException
            LogError(Me, ex)
        Catch ex As Exception
            LogErrorWithContext(Me, ex, GetAppSession())
        End Try
        _isExpanded = CheckCardState(_cardDeck)

        'fonts
        ApplyFont(GetAnswerInput(Me), New Font(ProductConfig.Vendor, CSng(GetPendingCount(_cardDeck)), GetFontStyle(GetControlFont(GetAnswerInput(Me)))))
        ' Sizes the question font from GetRemainingCount and borrows the style of the answer input
        ' font set just above.
        ApplyFont(GetQuestionField(Me), New Font(ProductConfig.Vendor, CSng(GetRemainingCount(_cardDeck)), GetFontStyle(GetControlFont(GetAnswerInput(Me)))))
        ' Must follow the answer input font change so the input field picks up the new size.
        ApplyFont(GetInputField(Me), GetControlFont(GetAnswerInput(Me)))

        'picture
        SetPictureSizeMode(GetInputImage(Me), PictureBoxSizeMode.CenterImage)
        ' The picture box is a square whose side is ProductConfig.WindowSize.
        ApplySize(GetInputImage(Me), New Size(ProductConfig.WindowSize, ProductConfig.WindowSize))
        ' Centres the image, reserving 40 pixels at the bottom; e.g. a 240x268 form and a
        ' 100-pixel image give x=(240-100)*0.5=70 and y=(268-40-100)*0.5=64.
        ApplyLocation(GetInputImage(Me), New Point(CInt(RoundValue((GetControlWidth(Me) - GetControlWidth(GetInputImage(Me))) * 0.5)), CInt(RoundValue((GetControlHeight(Me) - 40 - GetControlHeight(GetInputImage(Me))) * 0.5))))

        'timers
        SetTimerEnabled(GetLevelTimerRef(Me), False)
        ' All three card timers start disabled; only the picture-delay interval is set here.
        SetTimerEnabled(GetFinishTimerRef(Me), False)
        SetTimerEnabled(GetPicDelayTimerRef(Me), False)
        SetTimerDelay(GetPicDelayTimerRef(Me), _pageSize)
        ResetState(Me)

        'answer fields
        EnableMultiline(GetAnswerInput1(Me), ProductConfig.IsVerbose)
        ' Each of the eight answer inputs becomes multiline only when ProductConfig.IsVerbose is
        ' set, while word wrap below is always on.
        EnableMultiline(GetAnswerInput2(Me), ProductConfig.IsVerbose)
        EnableMultiline(GetAnswerInput3(Me), ProductConfig.IsVerbose)
        EnableMultiline(GetAnswerInput4(Me), ProductConfig.IsVerbose)
        EnableMultiline(GetAnswerInput5(Me), ProductConfig.IsVerbose)
        EnableMultiline(GetAnswerInput6(Me), ProductConfig.IsVerbose)
        EnableMultiline(GetAnswerInput7(Me), ProductConfig.IsVerbose)
        EnableMultiline(GetAnswerInput8(Me), ProductConfig.IsVerbose)
        EnableWordWrap(GetAnswerInput1(Me), True)
        EnableWordWrap(GetAnswerInput2(Me), True)
        EnableWordWrap(GetAnswerInput3(Me), True)
        EnableWordWrap(GetAnswerInput4(Me), True)
        EnableWordWrap(GetAnswerInput5(Me), True)
        EnableWordWrap(GetAnswerInput6(Me), True)
        EnableWordWrap(GetAnswerInput7(Me), True)
        EnableWordWrap(GetAnswerInput8(Me), True)

        ' The card is prepared before the display reset, and the right menu's items are cleared
        ' afterwards.
        PrepareCard(Me)
        ResetDisplay(Me)
        ApplyStateFlag(Me, False)
        ClearMenuItems(GetMenuItemList(GetRightMenuItemRef(Me)))

        ' While the slide show applies, layout is suspended around ResetDisplay2 so the controls
        ' are rearranged in one pass.
        If CheckSlideShowDone(_cardDeck) Then
            SuspendControlLayout(Me)
            ResetDisplay2(Me)
            ResumeControlLayout(Me)
        End If

        SetControlVisible(GetSlideTimeLabel2(Me), CheckSlideShowDone(_cardDeck))
        ' The interval comes from GetSlideIndex, the value OnTimerTick stores with SetSlideIndex,
        ' so an adjusted slide speed carries over to the next deck load.
        SetTimerDelay(GetSlideShowTimer2(Me), GetSlideIndex(_cardDeck))
        SetTimerEnabled(GetSlideShowTimer2(Me), CheckSlideShowDone(_cardDeck))
        ' The learn-duration timer starts for every deck, whether or not the slide show runs.
        SetTimerEnabled(GetLearnDurationTimer2(Me), True)
    End Sub

#End Region

    ''' <summary>
    ''' Sets title, colours and window chrome, passes DisplayMode.Question to InvokePendingAction,
    ''' chooses button images for the screen size and shows the current slide interval.
    ''' </summary>
    Private Sub ApplyScreenLayout(ByVal sender As Object, ByVal e As EventArgs)
        Dim imageOffset As Byte

        SetControlText2(Me, ErrorReporter.ApplicationTitle)
        SetControlBackColor(Me, GetDefaultHighlightColor())
        SetControlBackColor(GetSubjectLessonLabel2(Me), GetControlBackColor(Me))
        SetControlForeColor(GetSubjectLessonLabel2(Me), GetDarkOrangeColor2())
        SetAutoScroll(Me, False)
        SetControlBox(Me, False)
        SetMinimizeBox(Me, False)
        SetControlBackColor(GetAnswerTextBox(Me), GetWhiteColor2())
        SetControlBackColor(GetQuestionTextBox(Me), GetWhiteColor2())
        SetControlBackColor(GetInputPictureBoxA(Me), GetTransparentColor())
        InvokePendingAction(Me, DisplayMode.Question)
        RefreshPanels(Me)

        'larger screens use the larger button images
        Try
            ' Only screens larger than 240x320 switch images, taking list indices 6, 7 and 8
            ' instead of 0, 1 and 2; a 480x640 screen gives offset 6. Errors here are ignored so
            ' layout continues.
            If GetScreenBounds(GetPrimaryScreen()).Width > 240 AndAlso GetScreenBounds(GetPrimaryScreen()).Height > 320 Then
                imageOffset = 6
                SetButtonImage2(GetShowPictureButton2(Me), GetImageAt(GetImages2(GetImageList2(Me)), 0 + imageOffset))
                SetButtonImage2(GetPlaySoundButton2(Me), GetImageAt(GetImages2(GetImageList2(Me)), 1 + imageOffset))
                SetButtonImage2(GetEditCardButton2(Me), GetImageAt(GetImages2(GetImageList2(Me)), 2 + imageOffset))
            End If
        Catch ex As Exception
        End Try

        ' Shows the interval in seconds, e.g. 5000 ms gives 5.
        SetControlText2(GetSlideTimeLabelB(Me), FormatString(GetDefaultCaption(), GetTimerInterval(GetSlideShowTimerB(Me)) / 1000))
        SetMenuItemText(GetLeftMenuItem2(Me), GetResourceA())

        ' The form takes focus only when no slide is active.
        If Not IsSlideActive(_cardDeck) Then
            FocusControl(Me)
        End If

        ' Set before the two follow-up steps run.
        _hasFailed = True
        InvokeStepA(Me)
        InvokeStepB(Me)
    End Sub

    Private Sub RefreshView(ByVal sender As Object, ByVal e As EventArgs)
        InvokeStepC(Me)
    End Sub

    ''' <summary>
    ''' Key preview lets the form see hardware key presses before the focused child control does.
    ''' </summary>
    Private Sub InitHardwareButtons()
        SetKeyPreview(Me, True)

        _firstButton = New HardwareButton()
        _rightHardwareButton = New HardwareButton()

        Try
            SetHardwareButtonControl(_firstButton, Me)
            SetHardwareButtonControl(_rightHardwareButton, Me)

            SetHardwareKey(_firstButton, HardwareKeys.ApplicationKey1)
            SetHardwareKey(_rightHardwareButton, HardwareKeys.ApplicationKey2)

            ' The keys are replaced by 192 plus a computed offset; HandleKeyDown compares incoming
            ' key codes against the same form of value. Any failure is ignored, leaving the form
            ' usable without hardware buttons.
            SetHardwareKey(_firstButton, CType(192 + GetTickCountA(), HardwareKeys))
            SetHardwareKey(_rightHardwareButton, CType(192 + GetTickCountB(), HardwareKeys))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Translates the two hardware keys into step actions by mode, and Enter into a picture load or
    ''' layout change; all exceptions are swallowed.
    ''' </summary>
    Private Sub HandleKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        Try
            Dim hardwareKey As HardwareKeys = CType(GetKeyCode(e), HardwareKeys)

            ' The first key always goes to Bzw once the slide is done, else by mode: Answer goes
            ' to Cab and the other modes go to Bzw.
            If CInt(hardwareKey) = 192 + GetTickCountC() Then
                If IsSlideDone(_cardDeck) Then
                    HandleBzwEvent(Me, Nothing, Nothing)
                Else
                    Select Case _mode
                        Case DisplayMode.Question
                            HandleBzwEvent(Me, Nothing, Nothing)
                        Case DisplayMode.Answer
                            HandleCabEvent(Me, Nothing, Nothing)
                        Case DisplayMode.Result
                            HandleBzwEvent(Me, Nothing, Nothing)
                    End Select
                End If
                ' Returning here keeps a hardware key from also reaching the Enter handling below.
                Exit Sub

            ElseIf CInt(hardwareKey) = 192 + GetTickCountD() Then
                ' The second key does nothing once the slide is done.
                If IsSlideDone(_cardDeck) Then Exit Sub

                Select Case _mode
                    Case DisplayMode.Question
                        ' In Question mode the right menu item's current text decides between Cae
                        ' and Bzy.
                        If CompareStrings(GetMenuItemText(GetRightMenuItem2(Me)), GetResourceB(), False) = 0 Then
                            HandleCaeEvent(Me, Nothing, Nothing)
                        Else
                            HandleBzyEvent(Me, Nothing, Nothing)
                        End If
                    Case DisplayMode.Answer
                        HandleCaaEvent(Me, Nothing, Nothing)
                    Case DisplayMode.Result
                        HandleBzxEvent(Me, Nothing, Nothing)
                End Select
                Exit Sub
            End If

            If GetKeyCode(e) = Keys.Enter Then
                ' Enter is left to the input text box while it has focus.
                If IsControlFocused(GetInputTextBoxA(Me)) Then Exit Sub

                If IsControlVisible(GetInputPictureBoxB(Me)) Then
                    LoadPicture(Me, GetInputPictureBoxB(Me))
                Else
                    ApplyLayoutFlags(Me, True, False)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Menu counterpart of the first hardware key, using the Forward handlers; errors are shown in
    ''' a dialog instead of being swallowed.
    ''' </summary>
    Private Sub HandleModeChange(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If IsSlideDoneB(_cardDeck) Then
                ForwardBzwEvent(Me, Nothing, Nothing)
                Exit Sub
            End If

            Select Case _mode
                Case DisplayMode.Question
                    ForwardBzwEvent(Me, Nothing, Nothing)
                Case DisplayMode.Answer
                    ForwardCabEvent(Me, Nothing, Nothing)
                Case DisplayMode.Result
                    ForwardBzwEvent(Me, Nothing, Nothing)
            End Select
        Catch ex As Exception
            ShowConfirmDialog(GetExceptionText(ex), GetResourceC())
        End Try
    End Sub

    ''' <summary>
    ''' Menu counterpart of the second hardware key, except that a finished slide forwards to Cae
    ''' instead of doing nothing.
    ''' </summary>
    Private Sub HandleNavigation(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If IsSlideDoneC(_cardDeck) Then
                ForwardCaeEvent(Me, Nothing, Nothing)
                Exit Sub
            End If

            Select Case _mode
                Case DisplayMode.Question
                    If CompareStringsB(GetMenuItemTextB(GetRightMenuItemB(Me)), GetResourceD(), False) = 0 Then
                        ForwardCaeEvent(Me, Nothing, Nothing)
                    Else
                        ForwardBzyEvent(Me, Nothing, Nothing)
                    End If
                Case DisplayMode.Answer
                    ForwardCaaEvent(Me, Nothing, Nothing)
                Case DisplayMode.Result
                    ForwardBzxEvent(Me, Nothing, Nothing)
            End Select
        Catch ex As Exception
            ShowConfirmDialogB(GetExceptionTextB(ex), GetResourceE())
        End Try
    End Sub

    ''' <summary>
    ''' Fills the right soft-key menu with three items that all share OnTimerTick, which tells them
    ''' apart only by their text, so item text and the comparisons there must stay in step.
    ''' </summary>
    Private Sub BuildMenu()
        Dim secondItem, thirdItem, firstItem As MenuItem

        Try
            SetMenuItemTextB(GetRightMenuItemC(Me), TextHelpers.DecodeBase64Unicode("UwBwAGUAZQBkAA=="))

            firstItem = New MenuItem()
            SetMenuItemTextB(firstItem, TextHelpers.DecodeBase64Unicode("UABsAHUAcwA="))
            AddMenuItemClick(firstItem, New EventHandler(AddressOf OnTimerTick))
            AddMenuItem2(GetMenuItems2(GetRightMenuItemC(Me)), firstItem)

            secondItem = New MenuItem()
            SetMenuItemTextB(secondItem, TextHelpers.DecodeBase64Unicode(""))
            AddMenuItemClick(secondItem, New EventHandler(AddressOf OnTimerTick))
            AddMenuItem2(GetMenuItems2(GetRightMenuItemC(Me)), secondItem)

            thirdItem = New MenuItem()
            SetMenuItemTextB(thirdItem, GetResourceF())
            AddMenuItemClick(thirdItem, New EventHandler(AddressOf OnTimerTick))
            AddMenuItem2(GetMenuItems2(GetRightMenuItemC(Me)), thirdItem)
        Catch ex As Exception
            ReportError(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Handles clicks on the menu items built by BuildMenu, matching the clicked item's text to
    ''' choose a faster, slower or pause/resume action.
    ''' </summary>
    Private Sub OnTimerTick(ByVal sender As Object, ByVal e As EventArgs)
        Dim slideTimer As Timer

        ' A click with no sender is ignored.
        If sender Is Nothing Then Exit Sub

        Try
            Dim itemText As String = CStr(GetMenuItemTextC(CType(sender, MenuItem)))

            If CompareStringsC(itemText, TextHelpers.DecodeBase64Unicode("UABsAHUAcwA="), False) = 0 Then
                ' Raises the interval by 1000 ms only below 20000, so it tops out at 20000: 19000
                ' becomes 20000 and 20000 stays.
                If GetTimerIntervalB(GetSlideShowTimerC(Me)) < 20000 Then
                    slideTimer = CType(GetSlideShowTimerC(Me), Timer)
                    SetTimerInterval2(slideTimer, GetTimerIntervalB(slideTimer) + 1000)
                End If
                ' Stores the interval in the deck so SetStore restores it next time.
                SetSlideIndex(_cardDeck, GetTimerIntervalB(GetSlideShowTimerC(Me)))
                SetControlTextB(GetSlideTimeLabelC(Me), FormatStringB(GetDefaultCaptionB(), GetTimerIntervalB(GetSlideShowTimerC(Me)) / 1000))

            ElseIf CompareStringsC(itemText, TextHelpers.DecodeBase64Unicode(""), False) = 0 Then
                ' Lowers the interval by 1000 ms only above 4000, so the floor is 4000: 5000
                ' becomes 4000.
                If GetTimerIntervalB(GetSlideShowTimerC(Me)) > 4000 Then
                    slideTimer = CType(GetSlideShowTimerC(Me), Timer)
                    SetTimerInterval2(slideTimer, GetTimerIntervalB(slideTimer) - 1000)
                End If
                SetSlideIndex(_cardDeck, GetTimerIntervalB(GetSlideShowTimerC(Me)))
                SetControlTextB(GetSlideTimeLabelC(Me), FormatStringB(GetDefaultCaptionB(), GetTimerIntervalB(GetSlideShowTimerC(Me)) / 1000))
                ' At the floor the picture delay becomes 1000 ms shorter than the slide interval,
                ' e.g. 3000 for 4000.
                If GetTimerIntervalB(GetSlideShowTimerC(Me)) <= 4000 Then
                    SetTimerInterval2(GetPicDelayTimer2(Me), GetTimerIntervalB(GetSlideShowTimerC(Me)) - 1000)
                End If

            ElseIf CompareStringsC(itemText, GetResourceG(), False) = 0 Then
                ' One item toggles between two texts: pausing stops the slide timer and relabels
                ' the item with the resume text, and the next branch reverses both.
                SetTimerEnabled2(GetSlideShowTimerC(Me), False)
                SetMenuItemText2(CType(sender, MenuItem), ReadPrimaryResource())

            ElseIf CompareStringsC(itemText, ReadPrimaryResource(), False) = 0 Then
                SetMenuItemText2(CType(sender, MenuItem), GetResourceG())
                SetTimerEnabled2(GetSlideShowTimerC(Me), True)
            End If
        Catch ex As Exception
            LogException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Stops every timer, hides the card buttons, saves the session to the deck, detaches the menus
    ''' and input panel, then resets _host and closes.
    ''' </summary>
    Private Sub OnClosing(ByVal sender As Object, ByVal e As EventArgs)
        Try
            TriggerCalStep(Me)

            'stop timers and hide the card buttons
            SetTimerEnabled22(GetSlideShowTimer3(Me), False)
            SetTimerEnabled22(GetLearnDurationTimer3(Me), False)
            SetControlVisible2(GetShowPictureButton3(Me), False)
            SetControlVisible2(GetPlaySoundButton3(Me), False)
            SetControlVisible2(GetEditCardButton3(Me), False)
            SetTimerEnabled22(GetPicDelayTimer3(Me), False)
            SetTimerEnabled22(GetExplodePictureTimer(Me), False)
            SetTimerEnabled22(GetImplodePictureTimer(Me), False)
            SetTimerEnabled22(GetButtonDelayTimer2(Me), False)

            ' Both operands of And are evaluated; when true the method returns before _host is
            ' reset and CloseForm runs, so the form is not closed here.
            If _retryCount > 0 And Not IsControlVisible2(GetFinishPanel2(Me)) Then
                ApplyCasValue(Me, 2)
                Exit Sub
            End If

            If IsControlVisible2(GetInputPicture2(Me)) Then
                HideControl(GetInputPicture2(Me))
            End If

            If GetSoftInputPanel(Me) IsNot Nothing Then
                SetSoftInputPanelEnabled(GetSoftInputPanel(Me), False)
            End If

            SetTimerEnabled22(GetFinishTimer2(Me), False)
            SetTimerEnabled22(GetLevelTimer2(Me), False)
            ApplyCavState(Me, True)
            ' Persists the current page index and marks the session in the deck.
            SetSessionIndex(_cardDeck, _pageIndex)
            SetSessionFlag(_cardDeck, True)

            ' Menu detaching has its own handler so its failure is logged with the same call as
            ' the outer one.
            Try
                SetSoftInputPanel(Me, Nothing)
                ClearMenuItems2(GetMenuItems3(GetMainMenuBar(Me)))
                SetMainMenuBar(Me, Nothing)
                AssignFormMenu(Me, Nothing)
            Catch ex As Exception
                LogException2(ex, True)
            End Try
        Catch ex As Exception
            LogException2(ex, True)
        End Try

        ' Sits outside the Try, so it runs after any caught exception, though not after the early
        ' return above.
        _host = SyncState.None
        CloseForm(Me)
    End Sub

    Private Sub OnActivated(ByVal sender As Object, ByVal e As EventArgs)
        TriggerCaoStep(Me)
        ' Re-enables the button delay timer that OnClosing disables.
        SetTimerEnabled3(GetButtonDelayTimer22(Me), True)
    End Sub

    Private Sub OnResized(ByVal sender As Object, ByVal e As EventArgs)
        If Not IsCbpReady(Me) Then
            ' Acts only when IsCbpReady is false and the right menu shows the secondary resource
            ' text.
            If CompareStringValues(GetMenuItemText2(GetRightMenuItem3(Me)), ReadSecondaryResource(), False) = 0 Then
                ' Enabling the timer before RunBzzStep keeps repeated resize events from repeating
                ' the step while the timer runs.
                If Not IsTimerEnabled(GetButtonDelayTimer3(Me)) Then
                    SetTimerEnabled4(GetButtonDelayTimer3(Me), True)
                    RunBzzStep(Me)
                End If
            End If
        End If
    End Sub

End Class
End Namespace
