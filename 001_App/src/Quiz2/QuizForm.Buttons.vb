Namespace Quiz2
Partial Public Class QuizForm
    Inherits System.Windows.Forms.Form

    Private _cardDatabase As Interop.DataOperations
    ''' <summary>
    ''' Set by code outside this file. GetPageView hands it back converted to Errors3.ErrorCode.
    ''' </summary>
    Private _closeResult As Results.ResultKind
    Private _hasError As Boolean
    Private _batchNumber As Integer
    Private _cardCount As Integer
    Private _hardwareButtonOne As Microsoft.WindowsCE.Forms.HardwareButton
    Private _hardwareButtonTwo As Microsoft.WindowsCE.Forms.HardwareButton
    Private _isLoaded As Boolean
    ''' <summary>
    ''' Paths of the sound files chosen for the answer and the question. An empty string means no
    ''' sound, and the play and remove sound buttons are shown only while at least one path names an
    ''' existing file.
    ''' </summary>
    Private _answerSoundPath As String
    Private _questionSoundPath As String
    ''' <summary>
    ''' Read by OnPlaySoundClicked without a null check, so it must be assigned before the play
    ''' sound button can be clicked.
    ''' </summary>
    Private _mediaItem As bi.PlaybackSession

    ''' <summary>
    ''' Converts the stored close result to an ErrorCode by its underlying numeric value, so the two
    ''' enumerations must keep matching numbers for the result to mean the same thing.
    ''' </summary>
    Friend Function GetPageView() As Errors3.ErrorCode
        Return CType(_closeResult, Errors3.ErrorCode)
    End Function

    ''' <summary>
    ''' Binds the form to a card database and fills its labels, fonts and tab order from it. A
    ''' Nothing argument still overwrites _cardDatabase but returns before any control is touched,
    ''' so the form keeps its previous contents.
    ''' </summary>
    Friend Sub SetItem(ByVal cardDatabase As Interop.DataOperations)
        _cardDatabase = cardDatabase
        If _cardDatabase Is Nothing Then
            Return
        End If
        ' This call with True is paired with the call with False near the end, and the whole setup
        ' runs between them.
        ApplyLpkFlag(Me, True)
        _cardCount = 0
        SetControlText(GetSubjectLessonLabel(Me), GetCurrentCard(_cardDatabase))
        ' _cardCount is reset to 0 on the line above, so the label is always built from a count of
        ' zero here.
        SetControlText(GetNumOfCardsLabel(Me), FormatText(GetPiaObject(), _cardCount))
        ' Throws InvalidCastException if the database's GetCardAlg result is not an
        ' App.Settings.AppOptions. The Timeout value becomes the batch number passed to
        ' SetCardIndex.
        _batchNumber = CType(GetCardAlg(_cardDatabase), App.Settings.AppOptions).Timeout
        SetCardIndex(Me, _batchNumber)
        ' Font size comes from GetCardTotal converted to Single. The style is read from the answer
        ' box's current font, so the box keeps its bold or italic setting.
        SetControlFont(GetAnswerTextBox(Me), New System.Drawing.Font(Licensing.ProductConfig.Vendor, CSng(GetCardTotal(_cardDatabase)), GetFontStyle(GetControlFont(GetAnswerTextBox(Me)))))
        ' Sized by GetCardCount, but the style is read from the answer box, not the question box,
        ' so after this line both boxes share the answer box's style.
        SetControlFont(GetQuestionTextBox(Me), New System.Drawing.Font(Licensing.ProductConfig.Vendor, CSng(GetCardCount(_cardDatabase)), GetFontStyle(GetControlFont(GetAnswerTextBox(Me)))))
        RunLptStep(Me)
        RunLpvStep(Me)
        RunLqoStep(Me)
        SetLpuState(Me, False)
        RunLpeStep(Me)
        ' Question gets tab index 0 and answer 1, so Tab goes from question to answer, and the
        ' question box takes focus last.
        SetControlTabIndex(GetQuestionTextBox(Me), 0)
        SetControlTabIndex(GetAnswerTextBox(Me), 1)
        ApplyLpkFlag(Me, False)
        FocusControl(GetQuestionTextBox(Me))
    End Sub

    ''' <summary>
    ''' Runs once when the form loads. It sets colours and caption, picks button images for the
    ''' screen size, centres the picture boxes, then sets up the answer boxes before resetting
    ''' answer state.
    ''' </summary>
    Private Sub OnFormLoaded(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim imageOffset As Byte
        SetControlCaption(Me, ErrorHandling2.ErrorReporter.ApplicationTitle)
        SetControlBackground(Me, GetThemeColor())
        SetControlBackground(GetSubjectLessonControl(Me), GetControlBackColor(Me))
        SetControlForeground(GetSubjectLessonControl(Me), GetDarkOrangeColor())
        SetFormControlBox(Me, False)
        SetFormMinimizeBox(Me, False)
        SetControlBackground(GetAnswerInput(Me), GetWhiteColor())
        SetControlBackground(GetQuestionInput(Me), GetWhiteColor())
        SetControlBackground(GetPicInputControl(Me), GetTransparentColor())
        RunLpeStepAgain(Me)
        RunLokStep(Me)
        Try
            Dim screenBounds As System.Drawing.Rectangle = GetScreenBounds(GetPrimaryScreen())
            ' The alternate images are used only when the primary screen is both wider than 240
            ' and taller than 320. For example, a 480 by 640 screen gives offset 15 and uses
            ' images 15 to 21, while a 240 by 320 screen leaves the buttons with the images they
            ' already have.
            If screenBounds.Width > 240 Then
                Dim screenArea As System.Drawing.Rectangle = GetScreenBounds(GetPrimaryScreen())
                If screenArea.Height > 320 Then
                    imageOffset = 15
                    DisplayImage(GetInsertSoundButton(Me), GetImageAt(GetImageListImages(GetImageListHolder(Me)), 0 + imageOffset))
                    DisplayImage(GetRemoveSoundButton(Me), GetImageAt(GetImageListImages(GetImageListHolder(Me)), 1 + imageOffset))
                    DisplayImage(GetInsertPictureButton(Me), GetImageAt(GetImageListImages(GetImageListHolder(Me)), 2 + imageOffset))
                    DisplayImage(GetRemovePictureButton(Me), GetImageAt(GetImageListImages(GetImageListHolder(Me)), 3 + imageOffset))
                    DisplayImage(GetMultipleChoiceTemplateButton(Me), GetImageAt(GetImageListImages(GetImageListHolder(Me)), 4 + imageOffset))
                    DisplayImage(GetShowPictureButton(Me), GetImageAt(GetImageListImages(GetImageListHolder(Me)), 5 + imageOffset))
                    DisplayImage(GetPlaySoundButton(Me), GetImageAt(GetImageListImages(GetImageListHolder(Me)), 6 + imageOffset))
                End If
            End If
        Catch ex As Exception
        End Try
        ' Set on every load, whether or not the image block above failed.
        _hasError = True
        SetPictureSizeMode(GetPicInputControl(Me), System.Windows.Forms.PictureBoxSizeMode.CenterImage)
        SetControlSize(GetPicInputControl(Me), New System.Drawing.Size(Licensing.ProductConfig.WindowSize, Licensing.ProductConfig.WindowSize))
        ' Centres the picture box horizontally, and vertically within the form height less 40. For
        ' example, a form 240 wide and 268 high with a 100 by 100 box gives x = (240 - 100) * 0.5
        ' = 70 and y = (268 - 40 - 100) * 0.5 = 64.
        SetControlLocation(GetPicInputControl(Me), New System.Drawing.Point(CInt(RoundNumber((GetControlWidth(Me) - GetControlWidth(GetPicInputControl(Me))) * 0.5)), CInt(RoundNumber((GetControlHeight(Me) - 40 - GetControlHeight(GetPicInputControl(Me))) * 0.5))))
        ' The question picture box copies the size mode, size and location of the input picture
        ' box, so both pictures appear in the same place. These lines must stay after the input
        ' box has been positioned.
        SetPictureSizeMode(GetQuestionPictureBox(Me), GetPictureSizeMode(GetPicInputControl(Me)))
        SetControlSize(GetQuestionPictureBox(Me), GetControlSize(GetPicInputControl(Me)))
        SetControlLocation(GetQuestionPictureBox(Me), GetControlLocation(GetPicInputControl(Me)))
        ' Set before ApplyLayout so that the layout call already sees the form as loaded.
        _isLoaded = True
        ApplyLayout(Me)
        ' All eight answer boxes take the same multiline setting from ProductConfig.IsVerbose, and
        ' all eight then get word wrap.
        SetTextBoxMultiline(GetAnswerTextBox1(Me), Licensing.ProductConfig.IsVerbose)
        SetTextBoxMultiline(GetAnswerTextBox2(Me), Licensing.ProductConfig.IsVerbose)
        SetTextBoxMultiline(GetAnswerTextBox3(Me), Licensing.ProductConfig.IsVerbose)
        SetTextBoxMultiline(GetAnswerTextBox4(Me), Licensing.ProductConfig.IsVerbose)
        SetTextBoxMultiline(GetAnswerTextBox5(Me), Licensing.ProductConfig.IsVerbose)
        SetTextBoxMultiline(GetAnswerTextBox6(Me), Licensing.ProductConfig.IsVerbose)
        SetTextBoxMultiline(GetAnswerTextBox7(Me), Licensing.ProductConfig.IsVerbose)
        SetTextBoxMultiline(GetAnswerTextBox8(Me), Licensing.ProductConfig.IsVerbose)
        SetTextBoxWordWrap(GetAnswerTextBox1(Me), True)
        SetTextBoxWordWrap(GetAnswerTextBox2(Me), True)
        SetTextBoxWordWrap(GetAnswerTextBox3(Me), True)
        SetTextBoxWordWrap(GetAnswerTextBox4(Me), True)
        SetTextBoxWordWrap(GetAnswerTextBox5(Me), True)
        SetTextBoxWordWrap(GetAnswerTextBox6(Me), True)
        SetTextBoxWordWrap(GetAnswerTextBox7(Me), True)
        SetTextBoxWordWrap(GetAnswerTextBox8(Me), True)
        ResetAnswerState(Me)
        FocusControl2(Me)
    End Sub

    Private Overloads Sub OnActivated(ByVal sender As Object, ByVal e As System.EventArgs)
        ResetAnswerFields(Me)
    End Sub

    Private Sub InitializeButtons()
        ' With KeyPreview on, the form's key handler receives key presses before the focused
        ' control, so OnKeyDown can react whichever box has focus.
        SetFormKeyPreview(Me, True)
        _hardwareButtonOne = New Microsoft.WindowsCE.Forms.HardwareButton()
        _hardwareButtonTwo = New Microsoft.WindowsCE.Forms.HardwareButton()
        ' Any failure while binding the hardware buttons is ignored, leaving the form usable
        ' without them.
        Try
            SetHardwareButtonControl(_hardwareButtonOne, Me)
            SetHardwareButtonControl(_hardwareButtonTwo, Me)
            SetHardwareButtonKey(_hardwareButtonOne, Microsoft.WindowsCE.Forms.HardwareKeys.ApplicationKey1)
            SetHardwareButtonKey(_hardwareButtonTwo, Microsoft.WindowsCE.Forms.HardwareKeys.ApplicationKey2)
            ' These assignments replace the ApplicationKey1 and ApplicationKey2 keys set just
            ' above, so each button ends on 192 plus the value returned by its limit function.
            SetHardwareButtonKey(_hardwareButtonOne, CType(192 + GetAnswerLimit(), Microsoft.WindowsCE.Forms.HardwareKeys))
            SetHardwareButtonKey(_hardwareButtonTwo, CType(192 + GetQuestionLimit(), Microsoft.WindowsCE.Forms.HardwareKeys))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Compares the pressed key code with the same 192 plus limit values used when the buttons were
    ''' bound. Other keys are ignored, and exceptions from the handlers called here are swallowed.
    ''' </summary>
    Private Overloads Sub OnKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Try
            Dim keyCode As Microsoft.WindowsCE.Forms.HardwareKeys = GetKeyEventKeyCode(e)
            If CInt(keyCode) = 192 + GetAnswerLimitB() Then
                HandleQuestionEvent(Me, Nothing, Nothing)
            ElseIf CInt(keyCode) = 192 + GetQuestionLimitB() Then
                HandleAnswerEvent(Me, Nothing, Nothing)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Overloads Sub OnGotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        RefreshPictureState(Me)
    End Sub

    Private Overloads Sub OnLostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        RefreshPictureStateB(Me)
    End Sub

    Private Sub OnQuestionPictureClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        HideControl(GetQuestionPictureBoxB(Me))
    End Sub

    Private Sub OnAnswerPictureClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        HideControlB(GetInputPictureBox(Me))
    End Sub

    ''' <summary>
    ''' Removes the picture of whichever text box has focus, after a Yes/No question whose default
    ''' is No. With neither box focused, it shows a message whose text depends on whether the
    ''' multiple choice panel is visible. On every path, including an exception, the main menu is
    ''' set again.
    ''' </summary>
    Private Sub OnRemovePictureClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If GetControlFocusedB(GetQuestionTextBoxB(Me)) Then
                If GetPictureImageB(GetQuestionPictureBoxD(Me)) IsNot Nothing Then
                    If ShowMessageWithOptionsB(GetCurrentItem(), GetCurrentItemB(), System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                        SetFormMenuB(Me, GetMainMenuBarB(Me))
                        SetPictureImage(GetQuestionPictureBoxD(Me), Nothing)
                        SetControlTag(GetQuestionPictureBoxD(Me), Nothing)
                        ' The show picture button stays visible if either picture remains, but it
                        ' is disabled. The remove picture button copies that enabled state, so
                        ' both end up disabled after a removal.
                        SetControlVisibleB(GetShowPictureButtonC(Me), GetPictureImageB(GetQuestionPictureBoxD(Me)) IsNot Nothing OrElse GetPictureImageB(GetInputPictureBoxC(Me)) IsNot Nothing)
                        SetButtonEnabledB(GetShowPictureButtonC(Me), False)
                        SetButtonEnabledB(GetRemovePictureButtonC(Me), IsButtonEnabledB(GetShowPictureButtonC(Me)))
                    End If
                    ' Runs whether the user answered Yes or No.
                    SetFormMenuB(Me, GetMainMenuBarB(Me))
                End If
            ElseIf GetControlFocusedB(GetAnswerTextBoxC(Me)) Then
                If GetPictureImageB(GetInputPictureBoxC(Me)) IsNot Nothing Then
                    If ShowMessageWithOptionsB(GetCurrentItem(), GetCurrentItemB(), System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                        SetFormMenuB(Me, GetMainMenuBarB(Me))
                        SetPictureImage(GetInputPictureBoxC(Me), Nothing)
                        SetControlTag(GetInputPictureBoxC(Me), Nothing)
                        SetControlVisibleB(GetShowPictureButtonC(Me), GetPictureImageB(GetQuestionPictureBoxD(Me)) IsNot Nothing OrElse GetPictureImageB(GetInputPictureBoxC(Me)) IsNot Nothing)
                        SetButtonEnabledB(GetShowPictureButtonC(Me), False)
                        SetButtonEnabledB(GetRemovePictureButtonC(Me), IsButtonEnabledB(GetShowPictureButtonC(Me)))
                    End If
                    SetFormMenuB(Me, GetMainMenuBarB(Me))
                End If
            Else
                If GetControlVisibleB(GetMultipleChoicePanelB(Me)) Then
                    ShowMessageC(TextHelpers.DecodeBase64Unicode("QgBpAHQAdABlACAAZABlAG4AIABDAHUAcgBzAG8AcgAgAGkAbgAgAGQAYQBzACAARgByAGEAZwBlAGYAZQBsAGQAIABzAGUAdAB6AGUAbgAuAA=="), TextHelpers.DecodeBase64Unicode(""))
                Else
                    ShowMessageC(TextHelpers.DecodeBase64Unicode("QgBpAHQAdABlACAAZABlAG4AIABDAHUAcgBzAG8AcgAgAGkAbgAgAGQAYQBzACAARgByAGEAZwBlAC0AIABvAGQAZQByACAATAD2AHMAdQBuAGcAcwBmAGUAbABkACAAcwBlAHQAegBlAG4ALgA="), TextHelpers.DecodeBase64Unicode(""))
                End If
                SetFormMenuB(Me, GetMainMenuBarB(Me))
            End If
        Catch ex As Exception
            ReportErrorB(Me, ex, True)
            SetFormMenuB(Me, GetMainMenuBarB(Me))
        End Try
    End Sub

    Private Sub OnShowPictureClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        RefreshQuestionState(Me)
    End Sub

    ''' <summary>
    ''' Reads a sound path for the focused question or answer box and refreshes the sound buttons.
    ''' An empty path or a file that does not exist returns early, so the stored path keeps the
    ''' rejected value and the button refresh at the end is skipped.
    ''' </summary>
    Private Sub OnInsertSoundClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            RefreshLoxStateB(Me)
            If GetControlFocusedC(GetQuestionTextBoxC(Me)) Then
                _questionSoundPath = CStr(GetCurrentSource())
                If GetStringLength(_questionSoundPath) = 0 Then
                    Return
                End If
                If Not FileExists(_questionSoundPath) Then
                    Return
                End If
                RefreshPictureStateC(Me)
            ElseIf GetControlFocusedC(GetAnswerTextBoxD(Me)) Then
                _answerSoundPath = CStr(GetCurrentSource())
                If GetStringLength(_answerSoundPath) = 0 Then
                    Return
                End If
                If Not FileExists(_answerSoundPath) Then
                    Return
                End If
                RefreshPictureStateC(Me)
            Else
                If GetControlVisibleC(GetMultipleChoicePanelC(Me)) Then
                    ShowMessageD(TextHelpers.DecodeBase64Unicode("QgBpAHQAdABlACAAZABlAG4AIABDAHUAcgBzAG8AcgAgAGkAbgAgAGQAYQBzACAARgByAGEAZwBlAGYAZQBsAGQAIABzAGUAdAB6AGUAbgAuAA=="), TextHelpers.DecodeBase64Unicode(""))
                Else
                    ShowMessageD(TextHelpers.DecodeBase64Unicode("QgBpAHQAdABlACAAZABlAG4AIABDAHUAcgBzAG8AcgAgAGkAbgAgAGQAYQBzACAARgByAGEAZwBlAC0AIABvAGQAZQByACAATAD2AHMAdQBuAGcAcwBmAGUAbABkACAAcwBlAHQAegBlAG4ALgA="), TextHelpers.DecodeBase64Unicode(""))
                End If
                SetFormMenuC(Me, GetMainMenuBarC(Me))
            End If
            ' Visibility depends on whether each stored path's file exists, not just on its
            ' length. The play button is enabled exactly when visible, and the remove sound button
            ' follows the play button.
            SetControlVisibleC(GetPlaySoundButtonB(Me), FileExists(_questionSoundPath) OrElse FileExists(_answerSoundPath))
            SetButtonEnabledC(GetPlaySoundButtonB(Me), GetControlVisibleC(GetPlaySoundButtonB(Me)))
            SetButtonEnabledC(GetRemoveSoundButtonB(Me), IsButtonEnabledC(GetPlaySoundButtonB(Me)))
        Catch ex As Exception
            HandleFault(Me, ex, True)
            SetFormMenuC(Me, GetMainMenuBarC(Me))
        End Try
    End Sub

    ''' <summary>
    ''' CloseForm runs first, then a garbage collection and a wait for finalizers whose failures are
    ''' ignored. After that the sound of the focused box is cleared, but only if its path is
    ''' non-empty and the user confirms (default No).
    ''' </summary>
    Private Sub OnRemoveSoundClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            CloseForm(Me)
            Try
                CollectMemory()
                WaitForFinalizers()
            Catch ex As Exception
            End Try
            If IsControlFocused(GetQuestionText(Me)) Then
                If GetTextLength(_questionSoundPath) > 0 Then
                    If Common.MessageDialogs.AskYesNoConfirm(CStr(FetchPrimaryResource()), CStr(FetchSecondaryResource()), System.Windows.Forms.MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                        AssignMenu(Me, GetMainMenu2(Me))
                        _questionSoundPath = ""
                        ' The cleared path is now empty, so the play button stays visible only if
                        ' the other box's sound file exists. Play and remove are still both
                        ' disabled.
                        SetControlVisible2(GetPlaySoundButton2(Me), FileExists2(_questionSoundPath) OrElse FileExists2(_answerSoundPath))
                        SetSoundButtonState(GetPlaySoundButton2(Me), False)
                        SetSoundButtonState(GetRemoveSoundButton2(Me), IsSoundButtonActive(GetPlaySoundButton2(Me)))
                    End If
                    AssignMenu(Me, GetMainMenu2(Me))
                End If
            ElseIf IsControlFocused(GetAnswerText(Me)) Then
                If GetTextLength(_answerSoundPath) > 0 Then
                    If Common.MessageDialogs.AskYesNoConfirm(CStr(FetchPrimaryResource()), CStr(FetchSecondaryResource()), System.Windows.Forms.MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                        AssignMenu(Me, GetMainMenu2(Me))
                        _answerSoundPath = ""
                        SetControlVisible2(GetPlaySoundButton2(Me), FileExists2(_questionSoundPath) OrElse FileExists2(_answerSoundPath))
                        SetSoundButtonState(GetPlaySoundButton2(Me), False)
                        SetSoundButtonState(GetRemoveSoundButton2(Me), IsSoundButtonActive(GetPlaySoundButton2(Me)))
                    End If
                    AssignMenu(Me, GetMainMenu2(Me))
                End If
            Else
                If IsControlVisible(GetMediaPanel(Me)) Then
                    ShowMessage2(TextHelpers.DecodeBase64Unicode("QgBpAHQAdABlACAAZABlAG4AIABDAHUAcgBzAG8AcgAgAGkAbgAgAGQAYQBzACAARgByAGEAZwBlAGYAZQBsAGQAIABzAGUAdAB6AGUAbgAuAA=="), TextHelpers.DecodeBase64Unicode(""))
                Else
                    ShowMessage2(TextHelpers.DecodeBase64Unicode("QgBpAHQAdABlACAAZABlAG4AIABDAHUAcgBzAG8AcgAgAGkAbgAgAGQAYQBzACAARgByAGEAZwBlAC0AIABvAGQAZQByACAATAD2AHMAdQBuAGcAcwBmAGUAbABkACAAcwBlAHQAegBlAG4ALgA="), TextHelpers.DecodeBase64Unicode(""))
                End If
                AssignMenu(Me, GetMainMenu2(Me))
            End If
        Catch ex As Exception
            ReportFault(Me, ex, True)
            AssignMenu(Me, GetMainMenu2(Me))
        End Try
    End Sub

    ''' <summary>
    ''' Acts as a toggle: ShutDownForm while the session reports it is playing, otherwise
    ''' SetLowState(Me, True).
    ''' </summary>
    Private Sub OnPlaySoundClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        If _mediaItem.IsPlaying Then
            ShutDownForm(Me)
        Else
            SetLowState(Me, True)
        End If
    End Sub
End Class
End Namespace
