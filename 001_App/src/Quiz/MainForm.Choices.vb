' Manages the multiple-choice editing area of the quiz form: showing or hiding the choice panel,
' styling its eight answer rows, clearing them, and folding them into one answer text.
' ToggleChoicePanel flips a panel's visibility, then moves focus to the first answer box or back
' to the main answer box, picking a follow-up call by whether any of the eight boxes holds text.
' UpdateControls makes the answer rows match the main answer box in colour and font, and fixes
' their tab order. ResetFields keeps _isClearingFields True while it empties the controls.
' CopyChoicesToAnswer reads the eight text and check box pairs in slot order and writes one
' combined markup string into the answer input.
Namespace Quiz
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' True only while ResetFields is emptying the answer controls; ResetFields sets it back to
    ''' False after its last control is cleared.
    ''' </summary>
    Private _isClearingFields As Boolean

    ''' <summary>
    ''' Flips the media panel's visibility, then sets focus to match the new state; any exception in
    ''' the steps below is reported rather than raised.
    ''' </summary>
    Private Sub ToggleChoicePanel()
        Try
            InvokeIrw(Me)
            ' The current visibility is read, negated and passed to InvokeIrv in one expression,
            ' so repeated calls alternate between the two states.
            InvokeIrv(Me, Not GetControlVisibleC(GetMediaPanelB(Me)))

            ' Re-reads the visibility after the two calls above instead of reusing the value
            ' computed on the line before.
            If GetControlVisibleC(GetMediaPanelB(Me)) Then
                FocusControl4(GetAnswer1TextBoxB(Me))
                ' Putting the caret at position 0 starts the user at the beginning of the first
                ' answer's existing text.
                SetSelectionStart(GetAnswer1TextBoxB(Me), 0)

                ' Any answer already entered?
                If GetTextLengthC(GetControlText2(GetAnswer1TextBoxB(Me))) > 0 _
                    OrElse GetTextLengthC(GetControlText2(GetAnswer2TextBoxB(Me))) > 0 _
                    OrElse GetTextLengthC(GetControlText2(GetAnswer3TextBoxB(Me))) > 0 _
                    OrElse GetTextLengthC(GetControlText2(GetAnswer4TextBoxB(Me))) > 0 _
                    OrElse GetTextLengthC(GetControlText2(GetAnswer5TextBoxB(Me))) > 0 _
                    OrElse GetTextLengthC(GetControlText2(GetAnswer6TextBoxB(Me))) > 0 _
                    OrElse GetTextLengthC(GetControlText2(GetAnswer7TextBoxB(Me))) > 0 _
                    OrElse GetTextLengthC(GetControlText2(GetAnswer8TextBoxB(Me))) > 0 Then
                    ' At least one of the eight boxes has a length above zero; the untrimmed
                    ' length is tested, so a box holding only spaces counts as filled here.
                    InvokeIsu(Me)
                Else
                    ' Reached only when all eight answer boxes are empty.
                    InvokeIsr(Me)
                End If
            Else
                ' Focus goes back to the main answer box, and _focusedField is set to 1 at the
                ' same time.
                FocusControl4(GetAnswerTextBoxB(Me))
                _focusedField = 1
            End If

        Catch ex As Exception
            ' Any steps after the failing call are skipped; the exception goes to
            ' ReportExceptionStateB with True instead of leaving this method.
            ReportExceptionStateB(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Makes the choice rows look like the main answer box and arranges their keyboard order; it
    ''' only sets properties and does not touch their text or checked state.
    ''' </summary>
    Private Sub UpdateControls()
        ' Colours
        SetControlBackColor2(GetMediaPanelC(Me), GetControlBackColor2(GetAnswerTextBoxC(Me)))
        ' Relies on the line above having run first: every later control copies the media panel's
        ' colour, which was just taken from the answer box, so all rows end up matching the answer
        ' box.
        SetControlBackColor2(GetAnswer1CheckBoxB(Me), GetControlBackColor2(GetMediaPanelC(Me)))
        SetControlBackColor2(GetAnswer2CheckBox2(Me), GetControlBackColor2(GetMediaPanelC(Me)))
        SetControlBackColor2(GetAnswer3CheckBox2(Me), GetControlBackColor2(GetMediaPanelC(Me)))
        SetControlBackColor2(GetAnswer4CheckBox2(Me), GetControlBackColor2(GetMediaPanelC(Me)))
        SetControlBackColor2(GetAnswer5CheckBox2(Me), GetControlBackColor2(GetMediaPanelC(Me)))
        SetControlBackColor2(GetAnswer6CheckBox2(Me), GetControlBackColor2(GetMediaPanelC(Me)))
        SetControlBackColor2(GetAnswer7CheckBox2(Me), GetControlBackColor2(GetMediaPanelC(Me)))
        SetControlBackColor2(GetAnswer8CheckBox2(Me), GetControlBackColor2(GetMediaPanelC(Me)))
        SetControlBackColor2(GetAnswer1TextBoxC(Me), GetControlBackColor2(GetMediaPanelC(Me)))
        SetControlBackColor2(GetAnswerText2Ref1(Me), GetControlBackColor2(GetMediaPanelC(Me)))
        SetControlBackColor2(GetAnswerText3Ref1(Me), GetControlBackColor2(GetMediaPanelC(Me)))
        SetControlBackColor2(GetAnswerText4Ref1(Me), GetControlBackColor2(GetMediaPanelC(Me)))
        SetControlBackColor2(GetAnswerText5Ref1(Me), GetControlBackColor2(GetMediaPanelC(Me)))
        SetControlBackColor2(GetAnswerText6Ref1(Me), GetControlBackColor2(GetMediaPanelC(Me)))
        SetControlBackColor2(GetAnswerText7Ref1(Me), GetControlBackColor2(GetMediaPanelC(Me)))
        SetControlBackColor2(GetAnswerText8Ref1(Me), GetControlBackColor2(GetMediaPanelC(Me)))

        ' Fonts
        SetControlFont2(GetAnswer1TextBoxC(Me), ReadControlFont(GetAnswerTextBoxC(Me)))
        ' Every answer text box reads its font from the main answer box, so changing that box's
        ' font and calling this again restyles all eight.
        SetControlFont2(GetAnswerText2Ref1(Me), ReadControlFont(GetAnswerTextBoxC(Me)))
        SetControlFont2(GetAnswerText3Ref1(Me), ReadControlFont(GetAnswerTextBoxC(Me)))
        SetControlFont2(GetAnswerText4Ref1(Me), ReadControlFont(GetAnswerTextBoxC(Me)))
        SetControlFont2(GetAnswerText5Ref1(Me), ReadControlFont(GetAnswerTextBoxC(Me)))
        SetControlFont2(GetAnswerText6Ref1(Me), ReadControlFont(GetAnswerTextBoxC(Me)))
        SetControlFont2(GetAnswerText7Ref1(Me), ReadControlFont(GetAnswerTextBoxC(Me)))
        SetControlFont2(GetAnswerText8Ref1(Me), ReadControlFont(GetAnswerTextBoxC(Me)))

        ' Tab order
        SetControlTabIndex2(GetAnswer1TextBoxC(Me), 1)
        ' Tab indexes 1 to 8 follow slot order, so Tab walks the answer texts from first to
        ' eighth.
        SetControlTabIndex2(GetAnswerText2Ref1(Me), 2)
        SetControlTabIndex2(GetAnswerText3Ref1(Me), 3)
        SetControlTabIndex2(GetAnswerText4Ref1(Me), 4)
        SetControlTabIndex2(GetAnswerText5Ref1(Me), 5)
        SetControlTabIndex2(GetAnswerText6Ref1(Me), 6)
        SetControlTabIndex2(GetAnswerText7Ref1(Me), 7)
        SetControlTabIndex2(GetAnswerText8Ref1(Me), 8)

        ' Check boxes drop out of the tab sequence, so Tab moves between answer texts only; they
        ' can still be toggled with the mouse.
        SetControlTabStop(GetAnswer1CheckBoxB(Me), False)
        SetControlTabStop(GetAnswer2CheckBox2(Me), False)
        SetControlTabStop(GetAnswer3CheckBox2(Me), False)
        SetControlTabStop(GetAnswer4CheckBox2(Me), False)
        SetControlTabStop(GetAnswer5CheckBox2(Me), False)
        SetControlTabStop(GetAnswer6CheckBox2(Me), False)
        SetControlTabStop(GetAnswer7CheckBox2(Me), False)
        SetControlTabStop(GetAnswer8CheckBox2(Me), False)
    End Sub

    ''' <summary>
    ''' Shows or hides the multiple-choice panel and gives tab index 1 to whichever control should
    ''' come first.
    ''' </summary>
    Private Sub SetChoicePanelVisible(ByVal showPanel As Boolean)
        SetControlVisible6(GetMultipleChoicePanel3(Me), showPanel)

        ' Branches on the visibility read back from the control rather than on showPanel itself.
        If GetControlVisible2(GetMultipleChoicePanel3(Me)) Then
            ' While shown, the panel is raised above overlapping controls and takes tab index 1;
            ' when hidden, the answer input takes index 1 instead.
            BringControlToFront5(GetMultipleChoicePanel3(Me))
            SetControlTabIndex22(GetMultipleChoicePanel3(Me), 1)
        Else
            SetControlTabIndex22(GetAnswerInput(Me), 1)
        End If
    End Sub

    ''' <summary>
    ''' Empties the answer input, unchecks all eight check boxes and blanks all eight answer texts,
    ''' in that order.
    ''' </summary>
    Private Sub ResetFields()
        ' Raised before any control changes, so it is already True while each setter below runs.
        _isClearingFields = True

        SetControlText4(GetAnswerInputRef1(Me), "")

        SetCheckBoxChecked(GetAnswerCheck1Ref1(Me), False)
        SetCheckBoxChecked(GetAnswerCheck2Ref1(Me), False)
        SetCheckBoxChecked(GetAnswerCheck3Ref1(Me), False)
        SetCheckBoxChecked(GetAnswerCheck4Ref1(Me), False)
        SetCheckBoxChecked(GetAnswerCheck5Ref1(Me), False)
        SetCheckBoxChecked(GetAnswerCheck6Ref1(Me), False)
        SetCheckBoxChecked(GetAnswerCheck7Ref1(Me), False)
        SetCheckBoxChecked(GetAnswerCheck8Ref1(Me), False)

        SetControlText4(GetAnswerText1Ref1(Me), "")
        SetControlText4(GetAnswerText2Ref2(Me), "")
        SetControlText4(GetAnswerText3Ref2(Me), "")
        SetControlText4(GetAnswerText4Ref2(Me), "")
        SetControlText4(GetAnswerText5Ref2(Me), "")
        SetControlText4(GetAnswerText6Ref2(Me), "")
        SetControlText4(GetAnswerText7Ref2(Me), "")
        SetControlText4(GetAnswerText8Ref2(Me), "")

        ' Lowered only after the last text box is cleared.
        _isClearingFields = False
    End Sub

    ''' <summary>
    ''' Builds one markup string from the eight answer slots and writes it to the answer input; the
    ''' answer controls themselves are left unchanged.
    ''' </summary>
    Private Function CopyChoicesToAnswer() As Boolean
        ' Starts empty; each non-blank slot appends one wrapped entry followed by a separator, in
        ' slot order 1 to 8.
        Dim markup As String = ""
        Dim hasChecked As Boolean = False

        ' Answer 1
        If GetStringLength4(TrimString2(GetControlText4(GetAnswerText1Ref2(Me)))) > 0 Then
            If GetCheckBoxChecked(GetAnswerCheck1Ref2(Me)) Then
                ' A checked slot is wrapped in one decoded prefix and suffix pair; the unchecked
                ' branch below uses a different pair, so the checked state is carried in the
                ' markup.
                markup = DirectCast(ConcatFourStrings(markup, TextHelpers.DecodeBase64Unicode("ewAqACMAIAA="), TrimString2(GetControlText4(GetAnswerText1Ref2(Me))), TextHelpers.DecodeBase64Unicode("IAAjACoAfQA=")), String)
                hasChecked = True
            Else
                markup = DirectCast(ConcatFourStrings(markup, TextHelpers.DecodeBase64Unicode("ewAqAD4AIAA="), TrimString2(GetControlText4(GetAnswerText1Ref2(Me))), TextHelpers.DecodeBase64Unicode("IAA8ACoAfQA=")), String)
            End If
            ' The decoded separator is appended after every included slot, including the last, so
            ' the markup ends with a separator whenever it is non-empty.
            markup = DirectCast(ConcatTwoStrings(markup, TextHelpers.DecodeBase64Unicode("DQAKAA==")), String)
        End If

        ' Answer 2
        If GetStringLength4(TrimString2(GetControlText4(GetAnswerText2Ref3(Me)))) > 0 Then
            If GetCheckBoxChecked(GetAnswerCheck2Ref2(Me)) Then
                markup = DirectCast(ConcatFourStrings(markup, TextHelpers.DecodeBase64Unicode("ewAqACMAIAA="), TrimString2(GetControlText4(GetAnswerText2Ref3(Me))), TextHelpers.DecodeBase64Unicode("IAAjACoAfQA=")), String)
                hasChecked = True
            Else
                markup = DirectCast(ConcatFourStrings(markup, TextHelpers.DecodeBase64Unicode("ewAqAD4AIAA="), TrimString2(GetControlText4(GetAnswerText2Ref3(Me))), TextHelpers.DecodeBase64Unicode("IAA8ACoAfQA=")), String)
            End If
            markup = DirectCast(ConcatTwoStrings(markup, TextHelpers.DecodeBase64Unicode("DQAKAA==")), String)
        End If

        ' Answer 3
        If GetStringLength4(TrimString2(GetControlText4(GetAnswerText3Ref3(Me)))) > 0 Then
            If GetCheckBoxChecked(GetAnswerCheck3Ref2(Me)) Then
                markup = DirectCast(ConcatFourStrings(markup, TextHelpers.DecodeBase64Unicode("ewAqACMAIAA="), TrimString2(GetControlText4(GetAnswerText3Ref3(Me))), TextHelpers.DecodeBase64Unicode("IAAjACoAfQA=")), String)
                hasChecked = True
            Else
                markup = DirectCast(ConcatFourStrings(markup, TextHelpers.DecodeBase64Unicode("ewAqAD4AIAA="), TrimString2(GetControlText4(GetAnswerText3Ref3(Me))), TextHelpers.DecodeBase64Unicode("IAA8ACoAfQA=")), String)
            End If
            markup = DirectCast(ConcatTwoStrings(markup, TextHelpers.DecodeBase64Unicode("DQAKAA==")), String)
        End If

        ' Answer 4
        If GetStringLength4(TrimString2(GetControlText4(GetAnswerText4Ref3(Me)))) > 0 Then
            If GetCheckBoxChecked(GetAnswerCheck4Ref2(Me)) Then
                markup = DirectCast(ConcatFourStrings(markup, TextHelpers.DecodeBase64Unicode("ewAqACMAIAA="), TrimString2(GetControlText4(GetAnswerText4Ref3(Me))), TextHelpers.DecodeBase64Unicode("IAAjACoAfQA=")), String)
                hasChecked = True
            Else
                markup = DirectCast(ConcatFourStrings(markup, TextHelpers.DecodeBase64Unicode("ewAqAD4AIAA="), TrimString2(GetControlText4(GetAnswerText4Ref3(Me))), TextHelpers.DecodeBase64Unicode("IAA8ACoAfQA=")), String)
            End If
            markup = DirectCast(ConcatTwoStrings(markup, TextHelpers.DecodeBase64Unicode("DQAKAA==")), String)
        End If

        ' Answer 5
        If GetStringLength4(TrimString2(GetControlText4(GetAnswerText5Ref3(Me)))) > 0 Then
            If GetCheckBoxChecked(GetAnswerCheck5Ref2(Me)) Then
                markup = DirectCast(ConcatFourStrings(markup, TextHelpers.DecodeBase64Unicode("ewAqACMAIAA="), TrimString2(GetControlText4(GetAnswerText5Ref3(Me))), TextHelpers.DecodeBase64Unicode("IAAjACoAfQA=")), String)
                hasChecked = True
            Else
                markup = DirectCast(ConcatFourStrings(markup, TextHelpers.DecodeBase64Unicode("ewAqAD4AIAA="), TrimString2(GetControlText4(GetAnswerText5Ref3(Me))), TextHelpers.DecodeBase64Unicode("IAA8ACoAfQA=")), String)
            End If
            markup = DirectCast(ConcatTwoStrings(markup, TextHelpers.DecodeBase64Unicode("DQAKAA==")), String)
        End If

        ' Answer 6
        If GetStringLength4(TrimString2(GetControlText4(GetAnswerText6Ref3(Me)))) > 0 Then
            If GetCheckBoxChecked(GetAnswerCheck6Ref2(Me)) Then
                markup = DirectCast(ConcatFourStrings(markup, TextHelpers.DecodeBase64Unicode("ewAqACMAIAA="), TrimString2(GetControlText4(GetAnswerText6Ref3(Me))), TextHelpers.DecodeBase64Unicode("IAAjACoAfQA=")), String)
                hasChecked = True
            Else
                markup = DirectCast(ConcatFourStrings(markup, TextHelpers.DecodeBase64Unicode("ewAqAD4AIAA="), TrimString2(GetControlText4(GetAnswerText6Ref3(Me))), TextHelpers.DecodeBase64Unicode("IAA8ACoAfQA=")), String)
            End If
            markup = DirectCast(ConcatTwoStrings(markup, TextHelpers.DecodeBase64Unicode("DQAKAA==")), String)
        End If

        ' Answer 7
        If GetStringLength4(TrimString2(GetControlText4(GetAnswerText7Ref3(Me)))) > 0 Then
            If GetCheckBoxChecked(GetAnswerCheck7Ref2(Me)) Then
                markup = DirectCast(ConcatFourStrings(markup, TextHelpers.DecodeBase64Unicode("ewAqACMAIAA="), TrimString2(GetControlText4(GetAnswerText7Ref3(Me))), TextHelpers.DecodeBase64Unicode("IAAjACoAfQA=")), String)
                hasChecked = True
            Else
                markup = DirectCast(ConcatFourStrings(markup, TextHelpers.DecodeBase64Unicode("ewAqAD4AIAA="), TrimString2(GetControlText4(GetAnswerText7Ref3(Me))), TextHelpers.DecodeBase64Unicode("IAA8ACoAfQA=")), String)
            End If
            markup = DirectCast(ConcatTwoStrings(markup, TextHelpers.DecodeBase64Unicode("DQAKAA==")), String)
        End If

        ' Answer 8
        If GetStringLength4(TrimString2(GetControlText4(GetAnswerText8Ref3(Me)))) > 0 Then
            If GetCheckBoxChecked(GetAnswerCheck8Ref2(Me)) Then
                markup = DirectCast(ConcatFourStrings(markup, TextHelpers.DecodeBase64Unicode("ewAqACMAIAA="), TrimString2(GetControlText4(GetAnswerText8Ref3(Me))), TextHelpers.DecodeBase64Unicode("IAAjACoAfQA=")), String)
                hasChecked = True
            Else
                markup = DirectCast(ConcatFourStrings(markup, TextHelpers.DecodeBase64Unicode("ewAqAD4AIAA="), TrimString2(GetControlText4(GetAnswerText8Ref3(Me))), TextHelpers.DecodeBase64Unicode("IAA8ACoAfQA=")), String)
            End If
            markup = DirectCast(ConcatTwoStrings(markup, TextHelpers.DecodeBase64Unicode("DQAKAA==")), String)
        End If

        ' Example: slot 1 "Paris" checked, slot 2 blank, slot 3 " Rome " unchecked gives checked
        ' prefix, "Paris", checked suffix, separator, unchecked prefix, "Rome", unchecked suffix,
        ' separator. With all slots blank, markup stays empty and the answer input keeps its
        ' previous text.
        If GetStringLength4(markup) > 0 Then
            SetControlTextAlt(GetAnswerInputRef2(Me), markup)
        End If

        ' Returns True on every path, whether or not any text was written.
        Return True
    End Function

End Class
End Namespace
