' Part of the quiz form that grows and centres a picture over repeated calls, toggles eight answer
' check boxes, resets the appearance of the eight answer rows, and grades a multiple-choice
' question. ArrangeWindow enlarges the picture in steps until it reaches its image size, and
' HasChanges reports whether any of the three timers it deals with is still running. ApplyFlags
' must run before the correct answers are marked, because it clears every check box's Tag to
' False. BuildValidationState then reads those Tags against the user's ticks, highlights the
' correct rows, locks each box, and returns whether every row matched.
Namespace Quiz
    Partial Public Class QuizForm
        Inherits Form

        ''' <summary>
        ''' Each call first stops the implode and picture-delay timers, then either grows the
        ''' picture by one step or snaps it to full size and stops the explode timer. Example with a
        ''' 500x300 image and the picture at 100x60: successive calls give 200x120, 300x180, 400x240
        ''' and 500x300. At the next call 500 is no longer &lt;= 480, so the final branch runs.
        ''' </summary>
        Private Sub ArrangeWindow(ByVal sender As Object, ByVal e As EventArgs)
            Try
                SetTimerEnabled52(GetImplodeTimer3(Me), False)
                SetTimerEnabled52(GetPicDelayTimer22(Me), False)
                ' Only the width is tested, and the 20-pixel margin ends growth once the width is
                ' within 20 of the image width. Because each step adds 20% of the image's own
                ' width and height, the height grows in proportion.
                If GetPictureImage3(GetInputPicture3(Me)) IsNot Nothing AndAlso IsControlVisible3(GetInputPicture3(Me)) AndAlso GetControlWidth42(GetInputPicture3(Me)) <= GetImageWidth2(GetPictureImage3(GetInputPicture3(Me))) - 20 Then
                    ' Adds a fixed 20% of the image dimensions, not of the current control size,
                    ' so growth is linear. The sums pass through RoundValue4 and then CInt to give
                    ' integer sizes.
                    SetControlSize32(GetInputPicture3(Me), New Size(CInt(RoundValue4(GetControlWidth42(GetInputPicture3(Me)) + GetImageWidth2(GetPictureImage3(GetInputPicture3(Me))) * 0.2)), CInt(RoundValue4(GetControlHeight42(GetInputPicture3(Me)) + GetImageHeight2(GetPictureImage3(GetInputPicture3(Me))) * 0.2))))
                Else
                    ' Final step: the explode timer is stopped so no further growth steps start,
                    ' and the exact image size replaces the stepped size.
                    SetTimerEnabled52(GetExplodeTimer22(Me), False)
                    ' The width > 0 guard keeps the picture from being sized to an empty image.
                    ' Without an image the control keeps its current size but is still made
                    ' visible.
                    If GetPictureImage3(GetInputPicture3(Me)) IsNot Nothing AndAlso GetImageWidth2(GetPictureImage3(GetInputPicture3(Me))) > 0 Then
                        SetControlHeight22(GetInputPicture3(Me), GetImageHeight2(GetPictureImage3(GetInputPicture3(Me))))
                        SetControlWidth22(GetInputPicture3(Me), GetImageWidth2(GetPictureImage3(GetInputPicture3(Me))))
                    End If
                    SetControlVisible42(GetInputPicture3(Me), True)
                End If

                'center the picture on the form
                SetControlLocation32(GetInputPicture3(Me), New Point(CInt(RoundValue4((GetControlWidth42(Me) - GetControlWidth42(GetInputPicture3(Me))) * 0.5)), CInt(RoundValue4((GetControlHeight42(Me) - GetControlHeight42(GetInputPicture3(Me))) * 0.5))))
                ' The picture has just been centred by halving the difference in size, e.g. a form
                ' 800 wide and a picture 500 wide give x = 150. Bringing it to the front keeps it
                ' above the answer panel and other controls on every step.
                BringControlToFront22(GetInputPicture3(Me))

            Catch ex As Exception
                'restore the picture to a usable state
                SetTimerEnabled52(GetExplodeTimer22(Me), False)
                ' On any exception the picture is forced into the same end state as the final
                ' branch, with the explode timer off and full image size where possible. Centring
                ' and bring-to-front are not repeated here.
                If GetPictureImage3(GetInputPicture3(Me)) IsNot Nothing AndAlso GetImageWidth2(GetPictureImage3(GetInputPicture3(Me))) > 0 Then
                    SetControlHeight22(GetInputPicture3(Me), GetImageHeight2(GetPictureImage3(GetInputPicture3(Me))))
                    SetControlWidth22(GetInputPicture3(Me), GetImageWidth2(GetPictureImage3(GetInputPicture3(Me))))
                End If
                SetControlVisible42(GetInputPicture3(Me), True)
            End Try
        End Sub

        ''' <summary>
        ''' Stops the picture-delay timer before calling ApplyDjeStep, passing the form, False and
        ''' the current _isFrozen value, so no further delay tick can fire during that call.
        ''' </summary>
        Private Sub ResetOptions(ByVal sender As Object, ByVal e As EventArgs)
            SetTimerEnabled62(GetPicDelayTimer32(Me), False)
            ApplyDjeStep(Me, False, _isFrozen)
        End Sub

        ''' <summary>
        ''' Returns True while any of the picture-delay, explode or implode timers is enabled. Or is
        ''' not short-circuit, so all three are read every time.
        ''' </summary>
        Private Function HasChanges() As Boolean
            Return IsTimerEnabled2(GetPicDelayTimer4(Me)) Or IsTimerEnabled2(GetExplodeTimer3(Me)) Or IsTimerEnabled2(GetImplodeTimer4(Me))
        End Function

        ''' <summary>
        ''' Flips the first answer box only while it is enabled, so once a box has been disabled
        ''' this handler does nothing.
        ''' </summary>
        Private Sub ToggleOption1(ByVal sender As Object, ByVal e As EventArgs)
            If IsControlEnabled(GetAnswerCheckBoxOne(Me)) Then
                SetCheckBoxChecked(GetAnswerCheckBoxOne(Me), Not IsCheckBoxChecked(GetAnswerCheckBoxOne(Me)))
            End If
        End Sub

        ''' <summary>
        ''' Same enable-guarded flip for the second answer box.
        ''' </summary>
        Private Sub ToggleOption2(ByVal sender As Object, ByVal e As EventArgs)
            If IsControlEnabled2(GetAnswerCheckBox2(Me)) Then
                SetCheckBoxChecked2(GetAnswerCheckBox2(Me), Not IsCheckBoxChecked2(GetAnswerCheckBox2(Me)))
            End If
        End Sub

        ''' <summary>
        ''' Same enable-guarded flip for the third answer box.
        ''' </summary>
        Private Sub ToggleOption3(ByVal sender As Object, ByVal e As EventArgs)
            If IsControlEnabled3(GetAnswerCheckBox3(Me)) Then
                SetCheckBoxChecked3(GetAnswerCheckBox3(Me), Not IsCheckBoxChecked3(GetAnswerCheckBox3(Me)))
            End If
        End Sub

        ''' <summary>
        ''' Same enable-guarded flip for the fourth answer box.
        ''' </summary>
        Private Sub ToggleOption4(ByVal sender As Object, ByVal e As EventArgs)
            If IsControlEnabled4(GetAnswerCheckBox4(Me)) Then
                SetCheckBoxChecked4(GetAnswerCheckBox4(Me), Not IsCheckBoxChecked4(GetAnswerCheckBox4(Me)))
            End If
        End Sub

        ''' <summary>
        ''' Same enable-guarded flip for the fifth answer box.
        ''' </summary>
        Private Sub ToggleOption5(ByVal sender As Object, ByVal e As EventArgs)
            If IsControlEnabled5(GetAnswerCheckBox5(Me)) Then
                SetCheckBoxChecked5(GetAnswerCheckBox5(Me), Not IsCheckBoxChecked5(GetAnswerCheckBox5(Me)))
            End If
        End Sub

        ''' <summary>
        ''' Same pattern for the sixth box, though its getter and helpers come from a different
        ''' naming family than boxes one to five.
        ''' </summary>
        Private Sub ToggleOption6(ByVal sender As Object, ByVal e As EventArgs)
            If IsControlEnabled22(GetCheckBox6(Me)) Then
                SetCheckBoxChecked22(GetCheckBox6(Me), Not IsCheckBoxChecked22(GetCheckBox6(Me)))
            End If
        End Sub

        ''' <summary>
        ''' Same enable-guarded flip for the seventh answer box.
        ''' </summary>
        Private Sub ToggleOption7(ByVal sender As Object, ByVal e As EventArgs)
            If IsControlEnabled32(GetCheckBox7(Me)) Then
                SetCheckBoxChecked32(GetCheckBox7(Me), Not IsCheckBoxChecked32(GetCheckBox7(Me)))
            End If
        End Sub

        ''' <summary>
        ''' Same enable-guarded flip for the eighth answer box.
        ''' </summary>
        Private Sub ToggleOption8(ByVal sender As Object, ByVal e As EventArgs)
            If IsControlEnabled42(GetCheckBox8(Me)) Then
                SetCheckBoxChecked42(GetCheckBox8(Me), Not IsCheckBoxChecked42(GetCheckBox8(Me)))
            End If
        End Sub

        ''' <summary>
        ''' Resets the look of the eight answer rows to match the question text box, then empties
        ''' their text and calls InvokeDkoHandler. Order matters: CheckBox1 and TextBox1 take the
        ''' question box's colour first, and the other boxes copy from them. Moving those first
        ''' lines later would spread a stale colour.
        ''' </summary>
        Private Sub RefreshLabels()
            ' The panel takes the same background as the question text box, so the answer area
            ' blends with it.
            SetControlBackColor3(GetMultipleChoicePanel3(Me), GetControlBackColor(GetQuestionTextBox3(Me)))
            SetControlBackColor3(GetCheckBox1(Me), GetControlBackColor(GetQuestionTextBox3(Me)))
            SetControlBackColor3(GetCheckBox2(Me), GetControlBackColor(GetCheckBox1(Me)))
            SetControlBackColor3(GetCheckBox3(Me), GetControlBackColor(GetCheckBox1(Me)))
            SetControlBackColor3(GetCheckBox4(Me), GetControlBackColor(GetCheckBox1(Me)))
            SetControlBackColor3(GetCheckBox5(Me), GetControlBackColor(GetCheckBox1(Me)))
            SetControlBackColor3(GetCheckBox6Copy(Me), GetControlBackColor(GetCheckBox1(Me)))
            SetControlBackColor3(GetCheckBox7Alt(Me), GetControlBackColor(GetCheckBox1(Me)))
            SetControlBackColor3(GetCheckBox8Alt(Me), GetControlBackColor(GetCheckBox1(Me)))

            SetControlBackColor3(GetTextBox1(Me), GetControlBackColor(GetQuestionTextBox3(Me)))
            SetControlBackColor3(GetTextBox2(Me), GetControlBackColor(GetTextBox1(Me)))
            SetControlBackColor3(GetTextBox3(Me), GetControlBackColor(GetTextBox1(Me)))
            SetControlBackColor3(GetTextBox4(Me), GetControlBackColor(GetTextBox1(Me)))
            SetControlBackColor3(GetTextBox5(Me), GetControlBackColor(GetTextBox1(Me)))
            SetControlBackColor3(GetTextBox6(Me), GetControlBackColor(GetTextBox1(Me)))
            SetControlBackColor3(GetTextBox7(Me), GetControlBackColor(GetTextBox1(Me)))
            SetControlBackColor3(GetTextBox8(Me), GetControlBackColor(GetTextBox1(Me)))

            ' Every answer text box gets the font of AnswerTextBox9, replacing whatever font it
            ' currently has, including any bold one.
            SetControlFont2(GetTextBox1(Me), GetControlFont2(GetAnswerTextBox9(Me)))
            SetControlFont2(GetTextBox2(Me), GetControlFont2(GetAnswerTextBox9(Me)))
            SetControlFont2(GetTextBox3(Me), GetControlFont2(GetAnswerTextBox9(Me)))
            SetControlFont2(GetTextBox4(Me), GetControlFont2(GetAnswerTextBox9(Me)))
            SetControlFont2(GetTextBox5(Me), GetControlFont2(GetAnswerTextBox9(Me)))
            SetControlFont2(GetTextBox6(Me), GetControlFont2(GetAnswerTextBox9(Me)))
            SetControlFont2(GetTextBox7(Me), GetControlFont2(GetAnswerTextBox9(Me)))
            SetControlFont2(GetTextBox8(Me), GetControlFont2(GetAnswerTextBox9(Me)))

            ' Texts are cleared before InvokeDkoHandler runs, so that call starts from eight empty
            ' answer boxes.
            SetControlText5(GetTextBox1(Me), "")
            SetControlText5(GetTextBox2(Me), "")
            SetControlText5(GetTextBox3(Me), "")
            SetControlText5(GetTextBox4(Me), "")
            SetControlText5(GetTextBox5(Me), "")
            SetControlText5(GetTextBox6(Me), "")
            SetControlText5(GetTextBox7(Me), "")
            SetControlText5(GetTextBox8(Me), "")

            InvokeDkoHandler(Me)
        End Sub

        ''' <summary>
        ''' Shows or hides the answer panel and all eight check boxes and text boxes together.
        ''' Regardless of the flag, it re-enables every box, clears its Tag to False and unticks it.
        ''' Any code that marks correct answers through Tag must therefore run after this call.
        ''' </summary>
        Private Sub ApplyFlags(ByVal visible As Boolean)
            SetControlVisible5(GetMultipleChoicePanelAlt(Me), visible)

            ' Re-enabling is needed because grading disables each box, and a disabled box cannot
            ' be ticked for the next question.
            SetControlEnabled(GetCheckBox1Alt(Me), True)
            SetControlEnabled(GetCheckBox2Alt(Me), True)
            SetControlEnabled(GetCheckBox3Alt(Me), True)
            SetControlEnabled(GetCheckBox4Alt(Me), True)
            SetControlEnabled(GetCheckBox5Alt(Me), True)
            SetControlEnabled(GetCheckBox6Alt(Me), True)
            SetControlEnabled(GetCheckBox7Alt2(Me), True)
            SetControlEnabled(GetCheckBox8Alt2(Me), True)

            SetControlVisible5(GetCheckBox1Alt(Me), visible)
            SetControlVisible5(GetCheckBox2Alt(Me), visible)
            SetControlVisible5(GetCheckBox3Alt(Me), visible)
            SetControlVisible5(GetCheckBox4Alt(Me), visible)
            SetControlVisible5(GetCheckBox5Alt(Me), visible)
            SetControlVisible5(GetCheckBox6Alt(Me), visible)
            SetControlVisible5(GetCheckBox7Alt2(Me), visible)
            SetControlVisible5(GetCheckBox8Alt2(Me), visible)

            SetControlVisible5(GetTextBox1Alt(Me), visible)
            SetControlVisible5(GetTextBox2Alt(Me), visible)
            SetControlVisible5(GetTextBox3Alt(Me), visible)
            SetControlVisible5(GetTextBox4Alt(Me), visible)
            SetControlVisible5(GetTextBox5Alt(Me), visible)
            SetControlVisible5(GetTextBox6Alt(Me), visible)
            SetControlVisible5(GetTextBox7Alt(Me), visible)
            SetControlVisible5(GetTextBox8Alt(Me), visible)

            ' Tag holds the correct-answer flag that grading reads via ToBooleanValue. Resetting
            ' it to False means no row counts as correct until something sets it again.
            SetControlTag3(GetCheckBox1Alt(Me), False)
            SetControlTag3(GetCheckBox2Alt(Me), False)
            SetControlTag3(GetCheckBox3Alt(Me), False)
            SetControlTag3(GetCheckBox4Alt(Me), False)
            SetControlTag3(GetCheckBox5Alt(Me), False)
            SetControlTag3(GetCheckBox6Alt(Me), False)
            SetControlTag3(GetCheckBox7Alt2(Me), False)
            SetControlTag3(GetCheckBox8Alt2(Me), False)

            SetCheckBoxChecked52(GetCheckBox1Alt(Me), False)
            SetCheckBoxChecked52(GetCheckBox2Alt(Me), False)
            SetCheckBoxChecked52(GetCheckBox3Alt(Me), False)
            SetCheckBoxChecked52(GetCheckBox4Alt(Me), False)
            SetCheckBoxChecked52(GetCheckBox5Alt(Me), False)
            SetCheckBoxChecked52(GetCheckBox6Alt(Me), False)
            SetCheckBoxChecked52(GetCheckBox7Alt2(Me), False)
            SetCheckBoxChecked52(GetCheckBox8Alt2(Me), False)

            ' The panel is brought forward only when it reports itself visible. Visible reads
            ' False while a parent is hidden, so a True argument alone does not guarantee this
            ' runs.
            If IsControlVisible4(GetMultipleChoicePanelAlt(Me)) Then
                BringControlToFront3(GetMultipleChoicePanelAlt(Me))
            End If
        End Sub

        ''' <summary>
        ''' Grades the eight rows and returns True only if every box's tick matches its Tag flag.
        ''' Correct rows get a highlight background on both text and check box and a bold font. A
        ''' ticked incorrect row only has its text box reset to the normal colour. Every box is
        ''' disabled afterwards, so the answer cannot be changed.
        ''' </summary>
        Private Function BuildValidationState() As Boolean
            ' Check(7) declares indices 0 to 7, one entry per answer row.
            Dim Check(7) As Boolean
            Dim GoodCtlClr As Color
            Dim NormalCtlClr As Color
            Dim Good As Boolean

            Check(0) = False
            Check(1) = False
            Check(2) = False
            Check(3) = False
            Check(4) = False
            Check(5) = False
            Check(6) = False
            Check(7) = False

            ' Fixed highlight colour used for every correct row.
            GoodCtlClr = MakeColorFromArgb(128, 255, 128)
            ' The normal colour is read from the first check box before row 1 can recolour it.
            ' Reading it later could pick up the highlight colour.
            NormalCtlClr = GetControlBackColorAlt(GetCheckBox1Alt2(Me))

            'answer 1
            If ToBooleanValue(GetControlTag(GetCheckBox1Alt2(Me))) Then
                ' The bold font is rebuilt from the text box's current font name and size, so only
                ' the style changes.
                SetControlBackColorAlt(GetTextBox1Alt2(Me), GoodCtlClr)
                SetControlFontAlt(GetTextBox1Alt2(Me), New Font(GetFontName(GetControlFontAlt(GetTextBox1Alt2(Me))), GetFontSize(GetControlFontAlt(GetTextBox1Alt2(Me))), FontStyle.Bold))
                SetControlBackColorAlt(GetCheckBox1Alt2(Me), GoodCtlClr)
            ElseIf IsCheckBoxCheckedAlt(GetCheckBox1Alt2(Me)) Then
                ' A ticked but incorrect row keeps its check box colour, and only the text box is
                ' set to the normal colour. Rows that are neither correct nor ticked are left as
                ' they are.
                SetControlBackColorAlt(GetTextBox1Alt2(Me), NormalCtlClr)
            End If
            ' True when tick and Tag agree, either both True or both False. Example: Tag True and
            ' unticked gives False, and Tag False and unticked gives True.
            Check(0) = (ToBooleanValue(GetControlTag(GetCheckBox1Alt2(Me))) And IsCheckBoxCheckedAlt(GetCheckBox1Alt2(Me))) Or (Not ToBooleanValue(GetControlTag(GetCheckBox1Alt2(Me))) And Not IsCheckBoxCheckedAlt(GetCheckBox1Alt2(Me)))
            ' Disabling after grading also makes the toggle handlers ignore further clicks on an
            ' enabled-guarded box.
            SetControlEnabledAlt(GetCheckBox1Alt2(Me), False)

            'answer 2
            If ToBooleanValue(GetControlTag(GetCheckBox2Alt2(Me))) Then
                SetControlBackColorAlt(GetTextBox2Alt2(Me), GoodCtlClr)
                SetControlBackColorAlt(GetCheckBox2Alt2(Me), GoodCtlClr)
                SetControlFontAlt(GetTextBox2Alt2(Me), New Font(GetFontName(GetControlFontAlt(GetTextBox2Alt2(Me))), GetFontSize(GetControlFontAlt(GetTextBox2Alt2(Me))), FontStyle.Bold))
            ElseIf IsCheckBoxCheckedAlt(GetCheckBox2Alt2(Me)) Then
                SetControlBackColorAlt(GetTextBox2Alt2(Me), NormalCtlClr)
            End If
            ' Same agreement test for row 2, so missing a correct answer and ticking a wrong one
            ' both fail.
            Check(1) = (ToBooleanValue(GetControlTag(GetCheckBox2Alt2(Me))) And IsCheckBoxCheckedAlt(GetCheckBox2Alt2(Me))) Or (Not ToBooleanValue(GetControlTag(GetCheckBox2Alt2(Me))) And Not IsCheckBoxCheckedAlt(GetCheckBox2Alt2(Me)))
            SetControlEnabledAlt(GetCheckBox2Alt2(Me), False)

            'answer 3
            If ToBooleanValue(GetControlTag(GetCheckBox3Alt2(Me))) Then
                SetControlBackColorAlt(GetTextBox3Alt2(Me), GoodCtlClr)
                SetControlBackColorAlt(GetCheckBox3Alt2(Me), GoodCtlClr)
                SetControlFontAlt(GetTextBox3Alt2(Me), New Font(GetFontName(GetControlFontAlt(GetTextBox3Alt2(Me))), GetFontSize(GetControlFontAlt(GetTextBox3Alt2(Me))), FontStyle.Bold))
            ElseIf IsCheckBoxCheckedAlt(GetCheckBox3Alt2(Me)) Then
                SetControlBackColorAlt(GetTextBox3Alt2(Me), NormalCtlClr)
            End If
            Check(2) = (ToBooleanValue(GetControlTag(GetCheckBox3Alt2(Me))) And IsCheckBoxCheckedAlt(GetCheckBox3Alt2(Me))) Or (Not ToBooleanValue(GetControlTag(GetCheckBox3Alt2(Me))) And Not IsCheckBoxCheckedAlt(GetCheckBox3Alt2(Me)))
            SetControlEnabledAlt(GetCheckBox3Alt2(Me), False)

            'answer 4
            If ToBooleanValue(GetControlTag(GetCheckBox4Alt2(Me))) Then
                SetControlBackColorAlt(GetTextBox4Alt2(Me), GoodCtlClr)
                SetControlBackColorAlt(GetCheckBox4Alt2(Me), GoodCtlClr)
                SetControlFontAlt(GetTextBox4Alt2(Me), New Font(GetFontName(GetControlFontAlt(GetTextBox4Alt2(Me))), GetFontSize(GetControlFontAlt(GetTextBox4Alt2(Me))), FontStyle.Bold))
            ElseIf IsCheckBoxCheckedAlt(GetCheckBox4Alt2(Me)) Then
                SetControlBackColorAlt(GetTextBox4Alt2(Me), NormalCtlClr)
            End If
            Check(3) = (ToBooleanValue(GetControlTag(GetCheckBox4Alt2(Me))) And IsCheckBoxCheckedAlt(GetCheckBox4Alt2(Me))) Or (Not ToBooleanValue(GetControlTag(GetCheckBox4Alt2(Me))) And Not IsCheckBoxCheckedAlt(GetCheckBox4Alt2(Me)))
            SetControlEnabledAlt(GetCheckBox4Alt2(Me), False)

            'answer 5
            If ToBooleanValue(GetControlTag(GetCheckBox5Alt2(Me))) Then
                SetControlBackColorAlt(GetTextBox5Alt2(Me), GoodCtlClr)
                SetControlBackColorAlt(GetCheckBox5Alt2(Me), GoodCtlClr)
                SetControlFontAlt(GetTextBox5Alt2(Me), New Font(GetFontName(GetControlFontAlt(GetTextBox5Alt2(Me))), GetFontSize(GetControlFontAlt(GetTextBox5Alt2(Me))), FontStyle.Bold))
            ElseIf IsCheckBoxCheckedAlt(GetCheckBox5Alt2(Me)) Then
                SetControlBackColorAlt(GetTextBox5Alt2(Me), NormalCtlClr)
            End If
            Check(4) = (ToBooleanValue(GetControlTag(GetCheckBox5Alt2(Me))) And IsCheckBoxCheckedAlt(GetCheckBox5Alt2(Me))) Or (Not ToBooleanValue(GetControlTag(GetCheckBox5Alt2(Me))) And Not IsCheckBoxCheckedAlt(GetCheckBox5Alt2(Me)))
            SetControlEnabledAlt(GetCheckBox5Alt2(Me), False)

            'answer 6
            If ToBooleanValue(GetControlTag(GetCheckBox6Alt3(Me))) Then
                SetControlBackColorAlt(GetTextBox6Alt3(Me), GoodCtlClr)
                SetControlBackColorAlt(GetCheckBox6Alt3(Me), GoodCtlClr)
                SetControlFontAlt(GetTextBox6Alt3(Me), New Font(GetFontName(GetControlFontAlt(GetTextBox6Alt3(Me))), GetFontSize(GetControlFontAlt(GetTextBox6Alt3(Me))), FontStyle.Bold))
            ElseIf IsCheckBoxCheckedAlt(GetCheckBox6Alt3(Me)) Then
                SetControlBackColorAlt(GetTextBox6Alt3(Me), NormalCtlClr)
            End If
            Check(5) = (ToBooleanValue(GetControlTag(GetCheckBox6Alt3(Me))) And IsCheckBoxCheckedAlt(GetCheckBox6Alt3(Me))) Or (Not ToBooleanValue(GetControlTag(GetCheckBox6Alt3(Me))) And Not IsCheckBoxCheckedAlt(GetCheckBox6Alt3(Me)))
            SetControlEnabledAlt(GetCheckBox6Alt3(Me), False)

            'answer 7
            If ToBooleanValue(GetControlTag(GetCheckBox7Alt3(Me))) Then
                SetControlBackColorAlt(GetTextBox7Alt3(Me), GoodCtlClr)
                SetControlBackColorAlt(GetCheckBox7Alt3(Me), GoodCtlClr)
                SetControlFontAlt(GetTextBox7Alt3(Me), New Font(GetFontName(GetControlFontAlt(GetTextBox7Alt3(Me))), GetFontSize(GetControlFontAlt(GetTextBox7Alt3(Me))), FontStyle.Bold))
            ElseIf IsCheckBoxCheckedAlt(GetCheckBox7Alt3(Me)) Then
                SetControlBackColorAlt(GetTextBox7Alt3(Me), NormalCtlClr)
            End If
            Check(6) = (ToBooleanValue(GetControlTag(GetCheckBox7Alt3(Me))) And IsCheckBoxCheckedAlt(GetCheckBox7Alt3(Me))) Or (Not ToBooleanValue(GetControlTag(GetCheckBox7Alt3(Me))) And Not IsCheckBoxCheckedAlt(GetCheckBox7Alt3(Me)))
            SetControlEnabledAlt(GetCheckBox7Alt3(Me), False)

            'answer 8
            If ToBooleanValue(GetControlTag(GetCheckBox8Alt3(Me))) Then
                SetControlBackColorAlt(GetTextBox8Alt3(Me), GoodCtlClr)
                SetControlBackColorAlt(GetCheckBox8Alt3(Me), GoodCtlClr)
                SetControlFontAlt(GetTextBox8Alt3(Me), New Font(GetFontName(GetControlFontAlt(GetTextBox8Alt3(Me))), GetFontSize(GetControlFontAlt(GetTextBox8Alt3(Me))), FontStyle.Bold))
            ElseIf IsCheckBoxCheckedAlt(GetCheckBox8Alt3(Me)) Then
                SetControlBackColorAlt(GetTextBox8Alt3(Me), NormalCtlClr)
            End If
            ' The last row uses the same test. All eight results are stored before any decision,
            ' so every row is highlighted and locked even if an earlier row failed.
            Check(7) = (ToBooleanValue(GetControlTag(GetCheckBox8Alt3(Me))) And IsCheckBoxCheckedAlt(GetCheckBox8Alt3(Me))) Or (Not ToBooleanValue(GetControlTag(GetCheckBox8Alt3(Me))) And Not IsCheckBoxCheckedAlt(GetCheckBox8Alt3(Me)))
            SetControlEnabledAlt(GetCheckBox8Alt3(Me), False)

            Good = True
            ' There is no early exit, so Good is True only if all eight entries are True. Example:
            ' Tags T,F,F,F,F,F,F,F with only box 1 ticked return True, and also ticking box 2
            ' makes Check(1) False and returns False.
            For Each answerOk As Boolean In Check
                If Not answerOk Then
                    Good = False
                End If
            Next

            Return Good
        End Function

    End Class
End Namespace
