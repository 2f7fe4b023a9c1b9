Imports Microsoft.WindowsCE.Forms

Namespace Quiz
Partial Public Class MainForm

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set only by ApplySettings; when it is Nothing, the whole card setup there is skipped and
    ''' only the preview is hidden.
    ''' </summary>
    Private _store As Interop.DataOperations
    Private _closeResult As Logging.LogLevel
    Private _hasError As Boolean
    ''' <summary>
    ''' Created in CreateHardwareButtons. HandleHardwareKey does not read these objects; it compares
    ''' incoming key codes against 192 plus a metric value.
    ''' </summary>
    Private _prevHardwareButton As Microsoft.WindowsCE.Forms.HardwareButton
    Private _nextHardwareButton As Microsoft.WindowsCE.Forms.HardwareButton

    Private _isLoaded As Boolean
    ''' <summary>
    ''' These are the sound file paths for the question and answer sides. LoadCard fills them from
    ''' stored names, OnInsertSoundClicked fills them from the settings value, and
    ''' OnRemoveSoundClicked clears them to an empty string. The play-sound button is shown when
    ''' either one names an existing file.
    ''' </summary>
    Private _questionSoundPath As String
    Private _answerSoundPath As String
    ''' <summary>
    ''' OnPlaySoundClicked reads its IsPlaying flag to choose between its two actions, so it must be
    ''' assigned before that handler runs.
    ''' </summary>
    Private _mediaHost As bi.PlaybackSession
    Private _parentForm As System.Windows.Forms.Form

    Friend Function GetParentForm() As System.Windows.Forms.Form
        Return _parentForm
    End Function

    Friend Sub SetParentForm(ByVal form As System.Windows.Forms.Form)
        _parentForm = form
    End Sub

    ''' <summary>
    ''' Returns _closeResult, not the data operations held in _store.
    ''' </summary>
    Friend Function GetDataStore() As Logging.LogLevel
        Return _closeResult
    End Function

    ''' <summary>
    ''' Stores the data operations and, only when they are present, configures the editor from them.
    ''' ApplyCardEditState is set to True first and back to False after the font, answer-box, action
    ''' and validity steps, so the whole setup runs between those two calls.
    ''' </summary>
    Friend Sub ApplySettings(ByVal store As Interop.DataOperations)
        _store = store

        If _store IsNot Nothing Then
            ApplyCardEditState(Me, True)
            SetControlText(GetSubjectLabel(Me), GetCardSetItem(_store))
            SetMenuItemEnabled(GetSafeMenu(Me), False)
            ' Both text boxes take the font name from ProductConfig.Vendor and the style of the
            ' answer box's current font. The answer size comes from GetCardSetSize and the
            ' question size from GetCardSetTotal, each converted to Single.
            SetControlFont(GetAnswerText(Me), New Font(Licensing.ProductConfig.Vendor, CSng(GetCardSetSize(_store)), GetFontStyle(GetControlFont(GetAnswerText(Me)))))
            SetControlFont(GetQuestionText(Me), New Font(Licensing.ProductConfig.Vendor, CSng(GetCardSetTotal(_store)), GetFontStyle(GetControlFont(GetAnswerText(Me)))))
            RefreshCardState(Me)

            ' All eight answer boxes follow ProductConfig.IsVerbose for Multiline, and each then
            ' gets word wrap switched on.
            SetTextBoxMultiline(GetAnswer1Text(Me), Licensing.ProductConfig.IsVerbose)
            SetTextBoxMultiline(GetAnswer2Text(Me), Licensing.ProductConfig.IsVerbose)
            SetTextBoxMultiline(GetAnswer3Text(Me), Licensing.ProductConfig.IsVerbose)
            SetTextBoxMultiline(GetAnswer4Text(Me), Licensing.ProductConfig.IsVerbose)
            SetTextBoxMultiline(GetAnswer5Text(Me), Licensing.ProductConfig.IsVerbose)
            SetTextBoxMultiline(GetAnswer6Text(Me), Licensing.ProductConfig.IsVerbose)
            SetTextBoxMultiline(GetAnswer7Text(Me), Licensing.ProductConfig.IsVerbose)
            SetTextBoxMultiline(GetAnswer8Text(Me), Licensing.ProductConfig.IsVerbose)

            SetTextBoxWordWrap(GetAnswer1Text(Me), True)
            SetTextBoxWordWrap(GetAnswer2Text(Me), True)
            SetTextBoxWordWrap(GetAnswer3Text(Me), True)
            SetTextBoxWordWrap(GetAnswer4Text(Me), True)
            SetTextBoxWordWrap(GetAnswer5Text(Me), True)
            SetTextBoxWordWrap(GetAnswer6Text(Me), True)
            SetTextBoxWordWrap(GetAnswer7Text(Me), True)
            SetTextBoxWordWrap(GetAnswer8Text(Me), True)

            ' These five actions run in this fixed order, after the fonts and answer boxes are set
            ' up and before the validity check.
            RunSetupAction(Me)
            RunWriteAction(Me)
            RunSaveAction(Me)
            ApplyIrvState(Me, False)
            RunRedrawAction(Me)

            ' When the card check fails, a message is shown and the form's main menu is assigned
            ' again from its current value.
            If Not IsCardValid(Me) Then
                ShowMessageDialog(GetFeaturePrimary(), GetFeatureSecondary())
                SetFormMainMenu(Me, GetFormMainMenu(Me))
            End If

            ' The question gets tab index 0 and the answer gets 1, so tabbing moves from question
            ' to answer. Focus then goes to the question.
            SetControlTabIndex(GetQuestionText(Me), 0)
            SetControlTabIndex(GetAnswerText(Me), 1)
            ApplyCardEditState(Me, False)
            FocusControl(GetQuestionText(Me))
        End If

        ' Runs whether or not a store was given.
        SetControlVisible(GetCardPreview(Me), False)
    End Sub

    ''' <summary>
    ''' Sets the caption, colours and box flags, and swaps in larger button images on bigger
    ''' screens. It then sizes and centres the two picture boxes before marking the form loaded and
    ''' firing the trailing triggers.
    ''' </summary>
    Private Sub ArrangeLayout(ByVal sender As Object, ByVal e As EventArgs)
        Dim imageOffset As Byte
        Dim screenBounds As Rectangle, heightBounds As Rectangle

        SetControlCaption(Me, ErrorHandling2.ErrorReporter.FormTitle)
        SetControlBackground(Me, GetThemeColor())
        SetControlBackground(GetSubjectHeaderLabel(Me), GetControlBackColor(Me))
        SetControlTextColor(GetSubjectHeaderLabel(Me), GetDarkOrangeColor())
        SetFormControlBoxFlag(Me, False)
        SetFormMinimizeBoxFlag(Me, False)
        SetControlBackground(GetAnswerTextField(Me), GetWhiteColor())
        SetControlBackground(GetQuestionTextField(Me), GetWhiteColor())
        SetControlBackground(GetQuestionPictureField(Me), GetTransparentColor())
        SetControlBackground(GetInputPictureField(Me), GetTransparentColor())
        RunRefreshAction(Me)

        ' Larger images are used only when the primary screen is wider than 240 and taller than
        ' 320 pixels; entries 15 to 21 of the image list then replace the current ones. For
        ' example, the play-sound button gets entry 6 + 15 = 21. Any exception in this block is
        ' ignored, so the buttons keep their current pictures.
        Try
            screenBounds = GetScreenBounds(GetPrimaryScreen())

            If screenBounds.Width > 240 Then
                heightBounds = GetScreenBounds(GetPrimaryScreen())

                If heightBounds.Height > 320 Then
                    imageOffset = 15
                    SetHolderPicture(GetInsertSoundButton(Me), GetImageAt(GetImageListEntries(GetImageListComponent(Me)), 0 + imageOffset))
                    SetHolderPicture(GetRemoveSoundButton(Me), GetImageAt(GetImageListEntries(GetImageListComponent(Me)), 1 + imageOffset))
                    SetHolderPicture(GetInsertPictureButton(Me), GetImageAt(GetImageListEntries(GetImageListComponent(Me)), 2 + imageOffset))
                    SetHolderPicture(GetRemovePictureButton(Me), GetImageAt(GetImageListEntries(GetImageListComponent(Me)), 3 + imageOffset))
                    SetHolderPicture(GetMcTemplateButton(Me), GetImageAt(GetImageListEntries(GetImageListComponent(Me)), 4 + imageOffset))
                    SetHolderPicture(GetShowPictureButton(Me), GetImageAt(GetImageListEntries(GetImageListComponent(Me)), 5 + imageOffset))
                    SetHolderPicture(GetPlaySoundButton(Me), GetImageAt(GetImageListEntries(GetImageListComponent(Me)), 6 + imageOffset))
                End If
            End If
        Catch ex As Exception
        End Try

        ' From here on, the layout runs whether or not the image swap succeeded.
        _hasError = True
        SetMenuItemText(GetCancelMenuItem2(Me), GetPrimaryResource())
        SetPictureSizeMode(GetInputPictureField(Me), PictureBoxSizeMode.CenterImage)
        ' The input picture becomes a WindowSize square, centred horizontally and centred
        ' vertically within the form height less 40. For a 240 by 294 form and a size of 100, this
        ' gives X = (240 - 100) * 0.5 = 70 and Y = (294 - 40 - 100) * 0.5 = 77.
        SetControlSize(GetInputPictureField(Me), New System.Drawing.Size(Licensing.ProductConfig.WindowSize, Licensing.ProductConfig.WindowSize))
        SetControlLocation(GetInputPictureField(Me), New System.Drawing.Point(CInt(RoundValue((GetControlWidth(Me) - GetControlWidth(GetInputPictureField(Me))) * 0.5)), CInt(RoundValue((GetControlHeight(Me) - 40 - GetControlHeight(GetInputPictureField(Me))) * 0.5))))
        ' The question picture copies size mode, size and location from the input picture, so both
        ' occupy the same spot.
        SetPictureSizeMode(GetQuestionPictureField(Me), GetPictureSizeMode(GetInputPictureField(Me)))
        SetControlSize(GetQuestionPictureField(Me), GetControlSize(GetInputPictureField(Me)))
        SetControlLocation(GetQuestionPictureField(Me), GetControlLocation(GetInputPictureField(Me)))
        RefreshControl(Me)
        ' The flag is raised only after the layout above is complete and before the trailing
        ' trigger calls.
        _isLoaded = True
        TriggerIrk(Me)
        TriggerIsu(Me)
        FocusControl2(Me)
    End Sub

    Private Sub RefreshView(ByVal sender As Object, ByVal e As EventArgs)
        TriggerIrkRepeat(Me)
    End Sub

    Private Sub CreateHardwareButtons()

        ' KeyPreview lets the form receive key events before the focused control does, which
        ' HandleHardwareKey depends on.
        SetKeyPreview(Me, True)

        Me._prevHardwareButton = New Microsoft.WindowsCE.Forms.HardwareButton()
        Me._nextHardwareButton = New Microsoft.WindowsCE.Forms.HardwareButton()

        ' Any exception stops the remaining assignments and is ignored, which can leave the
        ' buttons partly configured.
        Try
            SetHardwareButtonTarget(_prevHardwareButton, Me)
            SetHardwareButtonTarget(_nextHardwareButton, Me)

            ' Each button is first bound to an application key and then rebound to 192 plus a
            ' metric value, so the second assignment is the one that holds when both succeed.
            SetHardwareKey(_prevHardwareButton, HardwareKeys.ApplicationKey1)
            SetHardwareKey(_nextHardwareButton, HardwareKeys.ApplicationKey2)

            SetHardwareKey(_prevHardwareButton, CType(192 + GetMetricA(), HardwareKeys))
            SetHardwareKey(_nextHardwareButton, CType(192 + GetMetricB(), HardwareKeys))
        Catch ex As Exception
        End Try

    End Sub

    Private Sub HandleHardwareKey(ByVal sender As Object, ByVal e As KeyEventArgs)
        Dim key As Microsoft.WindowsCE.Forms.HardwareKeys

        Try
            key = GetKeyCode(e)

            ' Key codes are compared as integers: 192 plus GetMetricC triggers the first forwarded
            ' action, and 192 plus GetMetricD triggers the second. Other keys are ignored, as are
            ' any exceptions from the forwarded handlers.
            If CInt(key) = 192 + GetMetricC() Then
                ForwardSenderEvent(Me, Nothing, Nothing)
            ElseIf CInt(key) = 192 + GetMetricD() Then
                ForwardSenderEventTwo(Me, Nothing, Nothing)
            End If

        Catch ex As Exception
        End Try

    End Sub

    Private Sub OnQuestionTextChanged(ByVal sender As Object, ByVal e As EventArgs)
        TriggerIre(Me)
    End Sub

    Private Sub OnAnswerTextChanged(ByVal sender As Object, ByVal e As EventArgs)
        TriggerIreTwo(Me)
    End Sub

    ''' <summary>
    ''' Clicking a shown picture, on either side, hides it again.
    ''' </summary>
    Private Sub OnQuestionPictureClicked(ByVal sender As Object, ByVal e As EventArgs)
        HideControl(GetQuestionPicture2(Me))
    End Sub

    Private Sub OnAnswerPictureClicked(ByVal sender As Object, ByVal e As EventArgs)
        HideControlTwo(GetInputPicture2(Me))
    End Sub

    ''' <summary>
    ''' Focus decides the side: the question text box targets the question picture, and the answer
    ''' text box targets the input picture. With neither focused, a hint is shown whose text depends
    ''' on whether the multiple-choice panel is visible.
    ''' </summary>
    Private Sub OnRemovePictureClicked(ByVal sender As Object, ByVal e As EventArgs)

        Try
            If IsControlFocusedTwo(GetQuestionTextBoxTwo(Me)) Then
                ' Nothing happens unless that side has an image. The confirmation defaults to the
                ' second button, No, and the menu is reassigned after either answer.
                If GetPictureBoxImageTwo(GetQuestionPictureThree(Me)) IsNot Nothing Then
                    If ShowMessageWithOptionsTwo(GetSecondaryResource(), GetTertiaryResource(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                        SetFormMenuTwo(Me, GetMenuBarTwo(Me))
                        SetPictureBoxImage(GetQuestionPictureThree(Me), Nothing)
                        ' Clearing the Tag as well removes the stored path along with the image.
                        SetControlTag(GetQuestionPictureThree(Me), Nothing)
                        TriggerIreFour(Me)
                        ' The show-picture button stays visible when the other side still has an
                        ' image, but it is disabled. The remove button copies its enabled state,
                        ' so both end up disabled.
                        SetControlVisibleTwo(GetShowPictureButtonThree(Me), GetPictureBoxImageTwo(GetQuestionPictureThree(Me)) IsNot Nothing OrElse GetPictureBoxImageTwo(GetInputPictureThree(Me)) IsNot Nothing)
                        SetButtonEnabledTwo(GetShowPictureButtonThree(Me), False)
                        SetButtonEnabledTwo(GetRemovePictureButtonThree(Me), IsButtonEnabledTwo(GetShowPictureButtonThree(Me)))
                    End If
                    SetFormMenuTwo(Me, GetMenuBarTwo(Me))
                End If
            ElseIf IsControlFocusedTwo(GetAnswerTextBoxTwo(Me)) Then
                If GetPictureBoxImageTwo(GetInputPictureThree(Me)) IsNot Nothing Then
                    If ShowMessageWithOptionsTwo(GetSecondaryResource(), GetTertiaryResource(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                        SetFormMenuTwo(Me, GetMenuBarTwo(Me))
                        SetPictureBoxImage(GetInputPictureThree(Me), Nothing)
                        SetControlTag(GetInputPictureThree(Me), Nothing)
                        TriggerIreFour(Me)
                        SetControlVisibleTwo(GetShowPictureButtonThree(Me), GetPictureBoxImageTwo(GetQuestionPictureThree(Me)) IsNot Nothing OrElse GetPictureBoxImageTwo(GetInputPictureThree(Me)) IsNot Nothing)
                        SetButtonEnabledTwo(GetShowPictureButtonThree(Me), False)
                        SetButtonEnabledTwo(GetRemovePictureButtonThree(Me), IsButtonEnabledTwo(GetShowPictureButtonThree(Me)))
                    End If
                    SetFormMenuTwo(Me, GetMenuBarTwo(Me))
                End If
            Else
                If IsControlVisibleTwo(GetMultipleChoicePanelTwo(Me)) Then
                    ShowMessageTwo(TextHelpers.DecodeBase64Unicode("QgBpAHQAdABlACAAZABlAG4AIABDAHUAcgBzAG8AcgAgAGkAbgAgAGQAYQBzACAARgByAGEAZwBlAGYAZQBsAGQAIABzAGUAdAB6AGUAbgAuAA=="), TextHelpers.DecodeBase64Unicode(""))
                Else
                    ShowMessageTwo(TextHelpers.DecodeBase64Unicode("QgBpAHQAdABlACAAZABlAG4AIABDAHUAcgBzAG8AcgAgAGkAbgAgAGQAYQBzACAARgByAGEAZwBlAC0AIABvAGQAZQByACAATAD2AHMAdQBuAGcAcwBmAGUAbABkACAAcwBlAHQAegBlAG4ALgA="), TextHelpers.DecodeBase64Unicode(""))
                End If
                SetFormMenuTwo(Me, GetMenuBarTwo(Me))
            End If

        Catch ex As Exception
            ' Errors are reported and the menu is reassigned, as in every other path.
            ReportErrorTwo(Me, ex, True)
            SetFormMenuTwo(Me, GetMenuBarTwo(Me))
        End Try

    End Sub

    Private Sub OnInsertPictureClicked(ByVal sender As Object, ByVal e As EventArgs)
        TriggerIqx(Me)
    End Sub

    Private Sub OnInsertSoundClicked(ByVal sender As Object, ByVal e As EventArgs)

        Try
            ResetInputStateTwo(Me)

            If IsControlFocusedThree(GetQuestionTextBoxThree(Me)) Then
                ' The field is overwritten before the checks, so an empty path or a missing file
                ' still replaces the previous path. The early exits also skip the button refresh
                ' at the end.
                _questionSoundPath = CStr(GetSettingsValue())
                If GetStringLength(_questionSoundPath) = 0 Then
                    Exit Sub
                End If
                If Not CheckFileExists(_questionSoundPath) Then
                    Exit Sub
                End If
                TriggerIreFive(Me)
            ElseIf IsControlFocusedThree(GetAnswerTextBoxThree(Me)) Then
                _answerSoundPath = CStr(GetSettingsValue())
                If GetStringLength(_answerSoundPath) = 0 Then
                    Exit Sub
                End If
                If Not CheckFileExists(_answerSoundPath) Then
                    Exit Sub
                End If
                TriggerIreFive(Me)
            Else
                If IsControlVisibleThree(GetMultipleChoicePanelThree(Me)) Then
                    ShowMessageThree(TextHelpers.DecodeBase64Unicode("QgBpAHQAdABlACAAZABlAG4AIABDAHUAcgBzAG8AcgAgAGkAbgAgAGQAYQBzACAARgByAGEAZwBlAGYAZQBsAGQAIABzAGUAdAB6AGUAbgAuAA=="), TextHelpers.DecodeBase64Unicode(""))
                Else
                    ShowMessageThree(TextHelpers.DecodeBase64Unicode("QgBpAHQAdABlACAAZABlAG4AIABDAHUAcgBzAG8AcgAgAGkAbgAgAGQAYQBzACAARgByAGEAZwBlAC0AIABvAGQAZQByACAATAD2AHMAdQBuAGcAcwBmAGUAbABkACAAcwBlAHQAegBlAG4ALgA="), TextHelpers.DecodeBase64Unicode(""))
                End If
                SetFormMenuThree(Me, GetMenuBarThree(Me))
            End If

            ' The play button is shown when either stored path names an existing file, and it is
            ' enabled exactly when shown; the remove-sound button follows it. This also runs after
            ' the no-focus hint.
            SetControlVisibleThree(GetPlaySoundButtonTwo(Me), CheckFileExists(_questionSoundPath) OrElse CheckFileExists(_answerSoundPath))
            SetButtonEnabledThree(GetPlaySoundButtonTwo(Me), IsControlVisibleThree(GetPlaySoundButtonTwo(Me)))
            SetButtonEnabledThree(GetRemoveSoundButton2(Me), IsButtonEnabledThree(GetPlaySoundButtonTwo(Me)))

        Catch ex As Exception
            ReportErrorThree(Me, ex, True)
            SetFormMenuThree(Me, GetMenuBarThree(Me))
        End Try

    End Sub

    Private Sub OnRemoveSoundClicked(ByVal sender As Object, ByVal e As EventArgs)

        Try
            ResetInputStateThree(Me)

            ' Failures of these two calls are ignored, so the removal still proceeds.
            Try
                CollectGarbage2()
                WaitForFinalizers()
            Catch ex As Exception
            End Try

            ' A sound is removed only from the focused side and only when its path is non-empty.
            ' With an empty path, nothing is shown and the menu is left as it is. The confirmation
            ' defaults to No.
            If IsControlFocused2(GetQuestionText2(Me)) Then
                If GetTextLength(_questionSoundPath) > 0 Then
                    If Common.MessageDialogs.AskYesNoConfirm(CStr(FetchPrimaryItem()), CStr(FetchDefaultItem()), MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                        SetFormMenu3(Me, GetMainMenu2(Me))
                        ' Clearing the path makes the visibility test below depend only on the
                        ' other side's file. The play button is disabled either way, and the
                        ' remove button follows it.
                        _questionSoundPath = ""
                        SetControlVisible3(GetPlaySoundButton2(Me), FileExists(_questionSoundPath) OrElse FileExists(_answerSoundPath))
                        SetSoundControlEnabled(GetPlaySoundButton2(Me), False)
                        SetSoundControlEnabled(GetRemoveSoundButton3(Me), IsSoundControlActive(GetPlaySoundButton2(Me)))
                        ResetQuestionState(Me)
                    End If
                    SetFormMenu3(Me, GetMainMenu2(Me))
                    Exit Sub
                End If
            ElseIf IsControlFocused2(GetAnswerText2(Me)) Then
                If GetTextLength(_answerSoundPath) > 0 Then
                    If Common.MessageDialogs.AskYesNoConfirm(CStr(FetchPrimaryItem()), CStr(FetchDefaultItem()), MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                        SetFormMenu3(Me, GetMainMenu2(Me))
                        _answerSoundPath = ""
                        SetControlVisible3(GetPlaySoundButton2(Me), FileExists(_questionSoundPath) OrElse FileExists(_answerSoundPath))
                        SetSoundControlEnabled(GetPlaySoundButton2(Me), False)
                        SetSoundControlEnabled(GetRemoveSoundButton3(Me), IsSoundControlActive(GetPlaySoundButton2(Me)))
                        ResetQuestionState(Me)
                    End If
                    SetFormMenu3(Me, GetMainMenu2(Me))
                End If
            Else
                If IsControlVisible2(GetChoicePanel(Me)) Then
                    ShowMessageBox(TextHelpers.DecodeBase64Unicode("QgBpAHQAdABlACAAZABlAG4AIABDAHUAcgBzAG8AcgAgAGkAbgAgAGQAYQBzACAARgByAGEAZwBlAGYAZQBsAGQAIABzAGUAdAB6AGUAbgAuAA=="), TextHelpers.DecodeBase64Unicode(""))
                Else
                    ShowMessageBox(TextHelpers.DecodeBase64Unicode("QgBpAHQAdABlACAAZABlAG4AIABDAHUAcgBzAG8AcgAgAGkAbgAgAGQAYQBzACAARgByAGEAZwBlAC0AIABvAGQAZQByACAATAD2AHMAdQBuAGcAcwBmAGUAbABkACAAcwBlAHQAegBlAG4ALgA="), TextHelpers.DecodeBase64Unicode(""))
                End If
                SetFormMenu3(Me, GetMainMenu2(Me))
            End If

        Catch ex As Exception
            ReportError2(Me, ex, True)
            SetFormMenu3(Me, GetMainMenu2(Me))
        End Try
    End Sub

    Private Sub OnPlaySoundClicked(ByVal sender As Object, ByVal e As EventArgs)
        ' Toggles by playback state: while the media host is playing, UpdateQuestionDisplay is
        ' called; otherwise SetQuestionDisplayState is called with True.
        If _mediaHost.IsPlaying Then
            UpdateQuestionDisplay(Me)
        Else
            SetQuestionDisplayState(Me, True)
        End If
    End Sub

End Class
End Namespace
