Imports Microsoft.WindowsCE.Forms
Imports WMPLib

Namespace Quiz
    Partial Public Class MainForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' The card currently being edited. CommitRecord reads and updates its members, and
        ''' SaveAndClose sets it to Nothing before closing.
        ''' </summary>
        Private _activeItem As Domain.Card
        ''' <summary>
        ''' The answer box's original top, saved the first time the input panel is seen enabled. A
        ''' value of 0 means it has not been saved yet. The saved value is put back when the panel
        ''' is no longer enabled.
        ''' </summary>
        Private _answerBoxTop As Integer
        ''' <summary>
        ''' The player that plays the question and answer sounds. Every use first checks it for
        ''' Nothing, so the form still works without a player.
        ''' </summary>
        Private _mediaPlayer As WMPLib.WindowsMediaPlayer
        ''' <summary>
        ''' Which field has focus. The Save part sets 0 for the question and 1 for the answer.
        ''' UpdateDisplay also treats the values 2 to 9 as multiple-choice answer boxes.
        ''' </summary>
        Private _focusedField As Integer

        ''' <summary>
        ''' Picks the sound from the focused text field: the question field plays _questionSoundPath
        ''' and the answer field plays _answerSoundPath. An empty path shows an info box instead,
        ''' and only when showMessages is True. Any other focus only shows a fixed message. Every
        ''' path that shows a message then puts the form menu back.
        ''' </summary>
        Private Sub StartPlayback(ByVal showMessages As Boolean)
            Try
                If IsControlFocusedTwo2(GetQuestionTextValue(Me)) Then
                    If GetTextLengthTwo(_questionSoundPath) > 0 Then
                        IsReadyForAnswer(Me)
                        SetTextBufferValue(_mediaHost, _questionSoundPath)
                        ' Playback starts only when the host reports a buffer length of exactly 2
                        ' and a player exists. IsPlaying is set only in that case, and
                        ' StopPlayback's first stage depends on that flag.
                        If GetTextBufferLength(_mediaHost) = 2 Then
                            If _mediaPlayer IsNot Nothing Then
                                SetPlayerUrl(_mediaPlayer, _questionSoundPath)
                                PlayMedia(GetPlayerControls2(_mediaPlayer))
                                _mediaHost.IsPlaying = True
                            End If
                        End If
                        ' LastError is checked even when playback was not started, so a failure
                        ' while loading the path into the host is still reported.
                        If _mediaHost.LastError IsNot Nothing Then
                            If showMessages Then
                                ' The dialog is shown only when showMessages is True, but the menu
                                ' below is restored either way.
                                ShowConfirmDialog(GetExceptionMessage(_mediaHost.LastError), FetchDefaultItemTwo())
                            End If
                            SetFormMenuTwo2(Me, GetMainMenuTwo(Me))
                        End If
                    Else
                        If showMessages Then
                            Common.MessageDialogs.ShowInfo(CStr(FetchAlternateItem()), CStr(FetchDefaultItemTwo()), MessageBoxDefaultButton.Button1)
                        End If
                        SetFormMenuTwo2(Me, GetMainMenuTwo(Me))
                    End If
                ElseIf IsControlFocusedTwo2(GetAnswerTextTwo(Me)) Then
                    If GetTextLengthTwo(_answerSoundPath) > 0 Then
                        IsReadyForAnswer(Me)
                        SetTextBufferValue(_mediaHost, _answerSoundPath)
                        If GetTextBufferLength(_mediaHost) = 2 Then
                            If _mediaPlayer IsNot Nothing Then
                                SetPlayerUrl(_mediaPlayer, _answerSoundPath)
                                PlayMedia(GetPlayerControls2(_mediaPlayer))
                                _mediaHost.IsPlaying = True
                            End If
                        End If
                        If _mediaHost.LastError IsNot Nothing Then
                            If showMessages Then
                                ShowConfirmDialog(GetExceptionMessage(_mediaHost.LastError), FetchDefaultItemTwo())
                            End If
                            SetFormMenuTwo2(Me, GetMainMenuTwo(Me))
                        End If
                    Else
                        If showMessages Then
                            Common.MessageDialogs.ShowInfo(CStr(FetchAlternateItem()), CStr(FetchDefaultItemTwo()), MessageBoxDefaultButton.Button1)
                        End If
                        SetFormMenuTwo2(Me, GetMainMenuTwo(Me))
                    End If
                ElseIf IsControlVisibleTwo2(GetChoicePanelTwo(Me)) Then
                    ShowMessageBoxTwo(TextHelpers.DecodeBase64Unicode("QgBpAHQAdABlACAAZABlAG4AIABDAHUAcgBzAG8AcgAgAGkAbgAgAGQAYQBzACAARgByAGEAZwBlAGYAZQBsAGQAIABzAGUAdAB6AGUAbgAuAA=="), FetchDefaultItemTwo())
                    SetFormMenuTwo2(Me, GetMainMenuTwo(Me))
                Else
                    ShowMessageBoxTwo(TextHelpers.DecodeBase64Unicode("QgBpAHQAdABlACAAZABlAG4AIABDAHUAcgBzAG8AcgAgAGkAbgAgAGQAYQBzACAARgByAGEAZwBlAC0AIABvAGQAZQByACAATAD2AHMAdQBuAGcAcwBmAGUAbABkACAAcwBlAHQAegBlAG4ALgA="), FetchDefaultItemTwo())
                    SetFormMenuTwo2(Me, GetMainMenuTwo(Me))
                End If
            Catch ex As Exception
                If showMessages Then
                    ReportErrorSimple(ex, True)
                End If
                SetFormMenuTwo2(Me, GetMainMenuTwo(Me))
            End Try
        End Sub

        ''' <summary>
        ''' Stops in two stages. If the host flag says a sound is playing and its buffer count is 2,
        ''' playback is stopped and the flag cleared. After that, the player itself is stopped if it
        ''' is not already stopped, then closed. Every exception is swallowed, so callers never see
        ''' a failure from here.
        ''' </summary>
        Private Sub StopPlayback()
            Try
                If _mediaHost.IsPlaying Then
                    If GetTextBufferCount(_mediaHost) = 2 Then
                        If _mediaPlayer IsNot Nothing Then
                            StopMedia(GetPlayerControlsTwo(_mediaPlayer))
                            _mediaHost.IsPlaying = False
                        End If
                    End If
                End If
                If _mediaPlayer IsNot Nothing Then
                    ' This check uses the player's own state, not the IsPlaying flag. A player
                    ' still running after the flag was cleared, for example by SetPlaybackMode, is
                    ' stopped here too.
                    If GetPlayState(_mediaPlayer) <> WMPPlayState.wmppsStopped Then
                        StopMedia(GetPlayerControlsTwo(_mediaPlayer))
                        SleepMilliseconds(50)
                    End If
                    ' The player is closed on every call where it exists, even if it was already
                    ' stopped. Each 50 ms pause gives the player time after the stop or close.
                    ClosePlayer2(_mediaPlayer)
                    SleepMilliseconds(50)
                End If
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Toggles a picture overlay. A visible question or answer picture is hidden first.
        ''' Otherwise the picture that belongs to the focused field is sized, centered on the form
        ''' and brought to the front. Repeated clicks therefore switch it on and off.
        ''' </summary>
        Private Sub OnShowPictureClicked()
            Try
                If IsControlVisibleThree2(GetQuestionPicture3(Me)) Then
                    HideControl2(GetQuestionPicture3(Me))
                ElseIf IsControlVisibleThree2(GetInputPicture3(Me)) Then
                    HideControl2(GetInputPicture3(Me))
                ElseIf IsControlFocusedThree2(GetQuestionTextThree(Me)) Then
                    If GetPictureImage(GetQuestionPicture3(Me)) IsNot Nothing Then
                        ' The control takes the image's size only when the image width is
                        ' positive. Otherwise the control keeps its current size but is still
                        ' centered and shown.
                        If GetImageWidth2(GetPictureImage(GetQuestionPicture3(Me))) > 0 Then
                            SetControlHeight2(GetQuestionPicture3(Me), GetImageHeight2(GetPictureImage(GetQuestionPicture3(Me))))
                            SetControlWidth2(GetQuestionPicture3(Me), GetImageWidth2(GetPictureImage(GetQuestionPicture3(Me))))
                        End If
                        ' Centers the picture on the form, rounding each half-difference. Example:
                        ' a 240×320 form and a 100×60 picture give the location (70, 130).
                        SetControlLocation2(GetQuestionPicture3(Me), New Point(CInt(RoundValue2((GetControlWidth2(Me) - GetControlWidth2(GetQuestionPicture3(Me))) * 0.5)), CInt(RoundValue2((GetControlHeight2(Me) - GetControlHeight2(GetQuestionPicture3(Me))) * 0.5))))
                        SetControlVisibleTwo2(GetQuestionPicture3(Me), True)
                        BringControlToFront2(GetQuestionPicture3(Me))
                    End If
                ElseIf IsControlFocusedThree2(GetAnswerTextThree(Me)) _
                    OrElse (IsControlVisibleThree2(GetAnswerText1Value(Me)) AndAlso IsControlFocusedThree2(GetAnswerText1Value(Me))) _
                    OrElse (IsControlVisibleThree2(GetAnswerText2Value(Me)) AndAlso IsControlFocusedThree2(GetAnswerText2Value(Me))) _
                    OrElse (IsControlVisibleThree2(GetAnswerText3Value(Me)) AndAlso IsControlFocusedThree2(GetAnswerText3Value(Me))) _
                    OrElse (IsControlVisibleThree2(GetAnswerText4Value(Me)) AndAlso IsControlFocusedThree2(GetAnswerText4Value(Me))) _
                    OrElse (IsControlVisibleThree2(GetAnswerText5Value(Me)) AndAlso IsControlFocusedThree2(GetAnswerText5Value(Me))) _
                    OrElse (IsControlVisibleThree2(GetAnswerText6Value(Me)) AndAlso IsControlFocusedThree2(GetAnswerText6Value(Me))) _
                    OrElse (IsControlVisibleThree2(GetAnswerText7Value(Me)) AndAlso IsControlFocusedThree2(GetAnswerText7Value(Me))) _
                    OrElse (IsControlVisibleThree2(GetAnswerText8Value(Me)) AndAlso IsControlFocusedThree2(GetAnswerText8Value(Me))) Then
                    ' This is reached when the answer text has focus, or when any of the
                    ' multiple-choice boxes 1 to 8 has focus and is visible. A hidden box never
                    ' counts, even if it holds focus.
                    If GetPictureImage(GetInputPicture3(Me)) IsNot Nothing Then
                        If GetImageWidth2(GetPictureImage(GetInputPicture3(Me))) > 0 Then
                            SetControlHeight2(GetInputPicture3(Me), GetImageHeight2(GetPictureImage(GetInputPicture3(Me))))
                            SetControlWidth2(GetInputPicture3(Me), GetImageWidth2(GetPictureImage(GetInputPicture3(Me))))
                        End If
                        SetControlLocation2(GetInputPicture3(Me), New Point(CInt(RoundValue2((GetControlWidth2(Me) - GetControlWidth2(GetInputPicture3(Me))) * 0.5)), CInt(RoundValue2((GetControlHeight2(Me) - GetControlHeight2(GetInputPicture3(Me))) * 0.5))))
                        SetControlVisibleTwo2(GetInputPicture3(Me), True)
                        BringControlToFront2(GetInputPicture3(Me))
                    End If
                Else
                    ShowMessageBoxThree(TextHelpers.DecodeBase64Unicode("QgBpAHQAdABlACAAZABlAG4AIABDAHUAcgBzAG8AcgAgAGkAbgAgAGQAYQBzACAARgByAGEAZwBlAC0AIABvAGQAZQByACAATAD2AHMAdQBuAGcAcwBmAGUAbABkACAAcwBlAHQAegBlAG4ALgA="), TextHelpers.DecodeBase64Unicode(""))
                    SetFormMenuThree2(Me, GetMainMenuThree(Me))
                End If
            Catch ex As Exception
                ' A failure is reported and the menu is put back.
                ReportErrorTwo2(Me, ex, True)
                SetFormMenuThree2(Me, GetMainMenuThree(Me))
            End Try
        End Sub

        ''' <summary>
        ''' Closes without saving. The first block resets the input, forces a garbage collection and
        ''' sets _closeResult to LogLevel.None; SaveAndClose sets Active instead. The second block
        ''' always runs and detaches the menus and the input panel. After that, the current answer
        ''' is shown and the form is closed whatever happened before.
        ''' </summary>
        Private Sub CancelAndClose(ByVal sender As Object, ByVal e As EventArgs)
            Try
                UpdateQuestionDisplayTwo(Me)
                If GetInputPanelTwo(Me) IsNot Nothing Then
                    SetInputPanelEnabled(GetInputPanelTwo(Me), False)
                End If
                ResetInputState2(Me)
                SetInputState(Me, False)
                Try
                    ' Collection and waiting for finalizers are best effort, and a failure here
                    ' does not stop the close.
                    CollectGarbage3()
                    WaitForFinalizersTwo()
                Catch ex As Exception
                End Try
                ' This is skipped when an earlier step in this block throws, so _closeResult then
                ' keeps whatever value it had.
                _closeResult = Logging.LogLevel.None
            Catch ex As Exception
                ReportErrorTwo2(Me, ex, True)
                SetFormMenuFour(Me, GetMainMenuFour(Me))
            End Try

            Try
                SetInputPanelTwo(Me, Nothing)
                ' The menu's items are cleared while the menu is still reachable, before the menu
                ' references are set to Nothing.
                ClearMenuItems(GetMenuItems2(GetMainMenuFour(Me)))
                SetMainMenu(Me, Nothing)
                SetFormMenuFour(Me, Nothing)
            Catch ex As Exception
                ReportErrorSimpleTwo(ex, True)
            End Try

            If GetCurrentAnswer(Me) IsNot Nothing Then
                SetControlVisibleThree2(GetCurrentAnswer(Me), True)
            End If
            CloseForm(Me)
        End Sub

        ''' <summary>
        ''' Closes with saving only when HasQuestionLoaded returns True. Otherwise nothing is
        ''' closed, and only the Finally step runs. On success it releases _activeItem, resets
        ''' input, sets _closeResult to LogLevel.Active, detaches the menus and closes the form.
        ''' </summary>
        Private Sub SaveAndClose(ByVal sender As Object, ByVal e As EventArgs)
            Try
                UpdateQuestionDisplayThree(Me)
                IsAnswerComplete(Me)
                If HasQuestionLoaded(Me) Then
                    ' CommitRecord reads _activeItem's members, so it must run before this point
                    ' and not after.
                    _activeItem = Nothing
                    ResetInputStateTwo2(Me)
                    SetInputStateTwo(Me, False)
                    Try
                        CollectGarbageTwo()
                        WaitForFinalizersThree()
                    Catch ex As Exception
                    End Try
                    If GetInputPanelThree(Me) IsNot Nothing Then
                        SetInputPanelEnabledTwo(GetInputPanelThree(Me), False)
                    End If
                    _closeResult = Logging.LogLevel.Active
                    Try
                        SetInputPanelThree(Me, Nothing)
                        ClearMenuItemsTwo(GetMenuItemsTwo(GetMainMenuFive(Me)))
                        SetMainMenuTwo(Me, Nothing)
                        SetFormMenuFive(Me, Nothing)
                    Catch ex As Exception
                        ReportErrorSimpleThree(ex, True)
                    End Try
                    CloseFormTwo(Me)
                End If
            Catch ex As Exception
                ' On a failure the form stays open and its menu is restored.
                ReportErrorFour(Me, ex, True)
                SetFormMenuFive(Me, GetMainMenuFive(Me))
            Finally
                ' Runs on every exit, including when no question was loaded, so the current answer
                ' is always made visible again.
                If GetCurrentAnswerTwo(Me) IsNot Nothing Then
                    SetControlVisibleFour(GetCurrentAnswerTwo(Me), True)
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Keeps the answer box above the soft input panel in portrait on a screen that is not
        ''' square. While the panel is enabled, the box and the multiple-choice panel are lifted
        ''' above it. When it is not enabled, the saved top is put back. After that, the menu is
        ''' reset, focus goes back to the field given by _focusedField, and the form comes to the
        ''' front.
        ''' </summary>
        Private Sub UpdateDisplay(ByVal sender As Object, ByVal e As EventArgs)
            Dim questionFocused As Boolean = False
            Dim isSquare As Boolean
            Dim screenBounds As Rectangle
            Dim selectedIndex As Integer

            Try
                ' Question focus is read before anything moves, so the refocus at the end can
                ' return to it.
                questionFocused = IsControlFocusedFour(GetQuestionTextFour(Me))
                screenBounds = GetScreenBounds2(GetPrimaryScreen3())
                isSquare = screenBounds.Width = GetScreenBounds2(GetPrimaryScreen3()).Height
                ' Only the 0° and 180° orientations on a screen that is not square move anything.
                ' Rotated or square screens keep their positions.
                If Not (GetScreenOrientation2() = ScreenOrientation.Angle90 Or GetScreenOrientation2() = ScreenOrientation.Angle270) Then
                    If Not isSquare Then
                        If IsInputPanelEnabled(GetInputPanel(Me)) Then
                            If _answerBoxTop = 0 Then
                                _answerBoxTop = GetControlTop(GetAnswerTextBox3(Me))
                            End If
                            selectedIndex = _focusedField
                            Select Case selectedIndex
                                Case 2 To 9
                                    ' New top = panel top − box height − 9% of form height.
                                    ' Example: panel top 188, box 60 and form 268 give 188 − 60 −
                                    ' 24.12 = 103.88, which is rounded to 104. The choice panel
                                    ' sits 1 px below that.
                                    SetControlTop(GetAnswerTextBox3(Me), CInt(RoundToNearest(GetInputPanelBounds(GetInputPanel(Me)).Top - GetControlHeight3(GetAnswerTextBox3(Me)) - GetControlHeight3(Me) * 0.09)))
                                    SetControlTop(GetMultipleChoicePanel2(Me), GetControlTop(GetAnswerTextBox3(Me)) + 1)
                                ' For the question or answer field (0, 1) and any other value, the
                                ' box moves only if it has focus itself.
                                Case Else
                                    If IsControlFocusedFour(GetAnswerTextBox3(Me)) Then
                                        SetControlTop(GetAnswerTextBox3(Me), CInt(RoundToNearest(GetInputPanelBounds(GetInputPanel(Me)).Top - GetControlHeight3(GetAnswerTextBox3(Me)) - GetControlHeight3(Me) * 0.09)))
                                        SetControlTop(GetMultipleChoicePanel2(Me), GetControlTop(GetAnswerTextBox3(Me)) + 1)
                                    End If
                            End Select
                            BringControlToFront3(GetAnswerTextBox3(Me))
                            BringControlToFront3(GetMultipleChoicePanel2(Me))
                        Else
                            ' The top is restored only once it has been saved, so the layout is
                            ' not changed before the panel was first seen.
                            If _answerBoxTop <> 0 Then
                                SetControlTop(GetAnswerTextBox3(Me), _answerBoxTop)
                                SetControlTop(GetMultipleChoicePanel2(Me), GetControlTop(GetAnswerTextBox3(Me)) + 1)
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
            End Try

            ' This and the refocus below run even if the layout block threw, because its
            ' exceptions are swallowed.
            SetFormMenu4(Me, GetMenuBar2(Me))

            If questionFocused Then
                FocusControl3(GetQuestionTextFour(Me))
            ElseIf IsControlVisible3(GetMultipleChoicePanel2(Me)) Then
                ' Values 3 to 9 focus answer boxes 2 to 8. Any other value, including 2, focuses
                ' answer box 1.
                Select Case _focusedField
                    Case 3
                        FocusControl3(GetAnswer2TextBox2(Me))
                    Case 4
                        FocusControl3(GetAnswer3TextBox2(Me))
                    Case 5
                        FocusControl3(GetAnswer4TextBox2(Me))
                    Case 6
                        FocusControl3(GetAnswer5TextBox2(Me))
                    Case 7
                        FocusControl3(GetAnswer6TextBox2(Me))
                    Case 8
                        FocusControl3(GetAnswer7TextBox2(Me))
                    Case 9
                        FocusControl3(GetAnswer8TextBox2(Me))
                    Case Else
                        FocusControl3(GetAnswer1TextBox2(Me))
                End Select
            Else
                FocusControl3(GetAnswerTextBox3(Me))
            End If

            BringControlToFront3(Me)
        End Sub

        ''' <summary>
        ''' Only mode 8 has an effect: it clears the host's IsPlaying flag. StopPlayback then skips
        ''' its first stage and relies on the player's play-state check.
        ''' </summary>
        Private Sub SetPlaybackMode(ByVal mode As Integer)
            If mode = 8 Then
                If _mediaHost IsNot Nothing Then
                    _mediaHost.IsPlaying = False
                End If
            End If
        End Sub

        ''' <summary>
        ''' Empties the card editor. Picture tags are cleared along with the images, because
        ''' ValidateAndSave and CommitRecord treat a tag that is not Nothing as an attached picture
        ''' file.
        ''' </summary>
        Private Sub ResetState()
            SetControlText2(GetQuestionTextBox3(Me), "")
            SetControlText2(GetAnswerField(Me), "")
            SetControlTag2(GetQuestionPicture4(Me), Nothing)
            SetPictureImage(GetQuestionPicture4(Me), Nothing)
            SetControlVisible4(GetQuestionPicture4(Me), False)
            SetControlTag2(GetInputPicture4(Me), Nothing)
            SetPictureImage(GetInputPicture4(Me), Nothing)
            SetControlVisible4(GetInputPicture4(Me), False)
            ' With empty paths, StartPlayback shows its info box instead of playing, and
            ' RefreshControls no longer counts sound as content.
            _questionSoundPath = ""
            _answerSoundPath = ""
            SetControlVisible4(GetShowPictureButton2(Me), False)
            SetActionButtonEnabled(GetRemovePictureButton2(Me), False)
            SetControlVisible4(GetPlaySoundButton3(Me), False)
            SetActionButtonEnabled(GetRemoveSoundButton4(Me), False)
        End Sub

        ''' <summary>
        ''' The save item is enabled only when the question side has text, an image or a sound, and
        ''' the answer side also has one of these. Then it is turned off whenever both texts are
        ''' empty. Example: a question picture and an answer sound with no text first give True, and
        ''' the next step disables the item.
        ''' </summary>
        Private Sub RefreshControls()
            SetMenuItemEnabled2(GetSafeMenuItem2(Me), _
                (GetStringLength2(GetControlText(GetQuestionField(Me))) > 0 _
                    OrElse GetPictureImage2(GetQuestionImageBox(Me)) IsNot Nothing _
                    OrElse GetStringLength2(_questionSoundPath) > 0) _
                AndAlso (GetStringLength2(GetControlText(GetAnswerBox(Me))) > 0 _
                    OrElse GetPictureImage2(GetInputImageBox(Me)) IsNot Nothing _
                    OrElse GetStringLength2(_answerSoundPath) > 0))
            If GetStringLength2(GetControlText(GetQuestionField(Me))) = 0 AndAlso GetStringLength2(GetControlText(GetAnswerBox(Me))) = 0 Then
                SetMenuItemEnabled2(GetSafeMenuItem2(Me), False)
            End If
        End Sub

        ''' <summary>
        ''' Walks the text for one marker string. At each match found at index 0, or with no second
        ''' marker in the single character before it, one character is replaced by a longer insert.
        ''' Every match counts toward a limit of 15, and later matches are left unchanged. If
        ''' anything throws, the input is returned as it was, because text is assigned only after
        ''' the loop.
        ''' </summary>
        Private Function NormalizeText(ByVal text As String) As String
            Dim count As Integer
            Dim result As String
            Dim position As Integer

            result = text
            count = 0
            position = 0
            Try
                Do While IndexOfString(result, TextHelpers.DecodeBase64Unicode("CgA="), position) > -1
                    position = IndexOfString(result, TextHelpers.DecodeBase64Unicode("CgA="), position)
                    If position = 0 OrElse IndexOfStringFrom(result, TextHelpers.DecodeBase64Unicode("DQA="), position - 1, 1) = -1 Then
                        result = CStr(RemoveString(result, position, 1))
                        result = CStr(InsertString(result, position, TextHelpers.DecodeBase64Unicode("DQAKAA==")))
                        ' After a replacement, the position moves on by two in total, otherwise by
                        ' one. This keeps the search from finding the same match again.
                        position = position + 1
                    End If
                    position = position + 1
                    count = count + 1
                    If count >= 15 Then Exit Do
                Loop
                text = result
            Catch ex As Exception
            End Try
            Return text
        End Function

    End Class
End Namespace
