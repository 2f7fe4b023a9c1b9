' Marks a set of eight answer check boxes with their labels, and prepares those controls
' beforehand. ResetLayout copies the answer input's back color and font onto the choice panel,
' checks and labels. ApplyFlags shows or hides the choice controls, re-enables the checks and
' resets their tag and checked state. ValidateSettings then compares each check's tag with its
' checked state, highlights tagged ones and disables every check. All three methods reach controls
' only through getter and setter helpers that take the form, and each method uses its own suffixed
' getters.
Namespace Flashcards
Partial Public Class QuizForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the answer input's back color afresh for each of seventeen targets: the choice panel,
    ''' eight checks and eight labels. It reads the input's font for the eight labels only, so the
    ''' panel and checks keep their own fonts. Every value is taken from the input at call time, so
    ''' a change to the input's appearance made before calling this carries over to the answer area.
    ''' </summary>
    Private Sub ResetLayout()
        SetControlBackColor3(GetChoicePanel(Me), GetControlBackColor(GetAnswerInput(Me)))
        SetControlBackColor3(GetAnswerCheck1(Me), GetControlBackColor(GetAnswerInput(Me)))
        SetControlBackColor3(GetAnswerCheck2(Me), GetControlBackColor(GetAnswerInput(Me)))
        SetControlBackColor3(GetAnswerCheck3(Me), GetControlBackColor(GetAnswerInput(Me)))
        SetControlBackColor3(GetAnswerCheck4(Me), GetControlBackColor(GetAnswerInput(Me)))
        SetControlBackColor3(GetAnswerCheck5(Me), GetControlBackColor(GetAnswerInput(Me)))
        SetControlBackColor3(GetAnswerCheck6(Me), GetControlBackColor(GetAnswerInput(Me)))
        SetControlBackColor3(GetAnswerCheck7B(Me), GetControlBackColor(GetAnswerInput(Me)))
        SetControlBackColor3(GetAnswerCheck8B(Me), GetControlBackColor(GetAnswerInput(Me)))
        SetControlBackColor3(GetAnswerLabel1(Me), GetControlBackColor(GetAnswerInput(Me)))
        SetControlBackColor3(GetAnswerLabel22(Me), GetControlBackColor(GetAnswerInput(Me)))
        SetControlBackColor3(GetAnswerLabel3(Me), GetControlBackColor(GetAnswerInput(Me)))
        SetControlBackColor3(GetAnswerLabel4(Me), GetControlBackColor(GetAnswerInput(Me)))
        SetControlBackColor3(GetAnswerLabel5(Me), GetControlBackColor(GetAnswerInput(Me)))
        SetControlBackColor3(GetAnswerLabel6(Me), GetControlBackColor(GetAnswerInput(Me)))
        SetControlBackColor3(GetAnswerLabel7(Me), GetControlBackColor(GetAnswerInput(Me)))
        SetControlBackColor3(GetAnswerLabel8(Me), GetControlBackColor(GetAnswerInput(Me)))
        SetControlFont2(GetAnswerLabel1(Me), GetControlFont2(GetAnswerInput(Me)))
        SetControlFont2(GetAnswerLabel22(Me), GetControlFont2(GetAnswerInput(Me)))
        SetControlFont2(GetAnswerLabel3(Me), GetControlFont2(GetAnswerInput(Me)))
        SetControlFont2(GetAnswerLabel4(Me), GetControlFont2(GetAnswerInput(Me)))
        SetControlFont2(GetAnswerLabel5(Me), GetControlFont2(GetAnswerInput(Me)))
        SetControlFont2(GetAnswerLabel6(Me), GetControlFont2(GetAnswerInput(Me)))
        SetControlFont2(GetAnswerLabel7(Me), GetControlFont2(GetAnswerInput(Me)))
        SetControlFont2(GetAnswerLabel8(Me), GetControlFont2(GetAnswerInput(Me)))
    End Sub

    ''' <summary>
    ''' The argument drives only visibility, of the panel, all eight checks and all eight labels.
    ''' Enabled, tag and checked state are reset to the same values whatever it is, so passing False
    ''' still leaves a hidden set re-enabled and cleared.
    ''' </summary>
    Private Sub ApplyFlags(ByVal visible As Boolean)
        SetControlVisible5(GetChoicePanelB(Me), visible)
        ' Enabled is set True for every check regardless of the argument, and before any
        ' visibility change.
        SetControlEnabled(GetAnswerCheck1C(Me), True)
        SetControlEnabled(GetAnswerCheck2B(Me), True)
        SetControlEnabled(GetAnswerCheck3B(Me), True)
        SetControlEnabled(GetAnswerCheck4B(Me), True)
        SetControlEnabled(GetAnswerCheck5B(Me), True)
        SetControlEnabled(GetAnswerCheck6B(Me), True)
        SetControlEnabled(GetAnswerCheck7C(Me), True)
        SetControlEnabled(GetAnswerCheck8C(Me), True)
        SetControlVisible5(GetAnswerCheck1C(Me), visible)
        SetControlVisible5(GetAnswerCheck2B(Me), visible)
        SetControlVisible5(GetAnswerCheck3B(Me), visible)
        SetControlVisible5(GetAnswerCheck4B(Me), visible)
        SetControlVisible5(GetAnswerCheck5B(Me), visible)
        SetControlVisible5(GetAnswerCheck6B(Me), visible)
        SetControlVisible5(GetAnswerCheck7C(Me), visible)
        SetControlVisible5(GetAnswerCheck8C(Me), visible)
        SetControlVisible5(GetAnswerLabel1B(Me), visible)
        SetControlVisible5(GetAnswerLabel2B(Me), visible)
        SetControlVisible5(GetAnswerLabel3B(Me), visible)
        SetControlVisible5(GetAnswerLabel4B(Me), visible)
        SetControlVisible5(GetAnswerLabel5B(Me), visible)
        SetControlVisible5(GetAnswerLabel6B(Me), visible)
        SetControlVisible5(GetAnswerLabel7B(Me), visible)
        SetControlVisible5(GetAnswerLabel8B(Me), visible)
        ' Tags are cleared to False. ValidateSettings takes a tag that ToBooleanValue turns into
        ' True as the expected checked state, so a cleared tag expects the check to stay
        ' unchecked.
        SetControlTag2(GetAnswerCheck1C(Me), False)
        SetControlTag2(GetAnswerCheck2B(Me), False)
        SetControlTag2(GetAnswerCheck3B(Me), False)
        SetControlTag2(GetAnswerCheck4B(Me), False)
        SetControlTag2(GetAnswerCheck5B(Me), False)
        SetControlTag2(GetAnswerCheck6B(Me), False)
        SetControlTag2(GetAnswerCheck7C(Me), False)
        SetControlTag2(GetAnswerCheck8C(Me), False)
        ' Unchecking after clearing the tags leaves each check's tag and checked state equal,
        ' which is the combination ValidateSettings counts as a match.
        SetCheckCheckedC(GetAnswerCheck1C(Me), False)
        SetCheckCheckedC(GetAnswerCheck2B(Me), False)
        SetCheckCheckedC(GetAnswerCheck3B(Me), False)
        SetCheckCheckedC(GetAnswerCheck4B(Me), False)
        SetCheckCheckedC(GetAnswerCheck5B(Me), False)
        SetCheckCheckedC(GetAnswerCheck6B(Me), False)
        SetCheckCheckedC(GetAnswerCheck7C(Me), False)
        SetCheckCheckedC(GetAnswerCheck8C(Me), False)
        ' The test uses the state IsControlVisible3 reports after the update rather than the
        ' argument, so the panel is brought to the front only when it actually reports visible.
        If IsControlVisible3(GetChoicePanelB(Me)) Then
            BringControlToFront4(GetChoicePanelB(Me))
        End If
    End Sub

    ''' <summary>
    ''' Marks the eight checks one at a time in the same pattern and returns True only when all
    ''' eight match their tags. It also changes colors, fonts and enabled state, so calling it
    ''' performs the marking and is not only a query.
    ''' </summary>
    Private Function ValidateSettings() As Boolean
        Dim results As Boolean() = {False, False, False, False, False, False, False, False}
        ' One highlight color, with components 128, 255 and 128, is shared by every tagged check
        ' and label.
        Dim highlightColor As Color = MakeColorFromRgb2(128, 255, 128)
        ' The normal color is captured from the first check before anything is painted. Read after
        ' the first block, it would already be the highlight color whenever that check is tagged.
        ' It is used only to repaint labels of untagged checks that were checked.
        Dim normalColor As Color = GetControlBackColorB(GetAnswerCheck1D(Me))

        ' A tagged check is highlighted whether or not it was checked, so expected answers show
        ' even when missed. Its label becomes bold while keeping the label font's name and size,
        ' and DirectCast needs GetFontName to return a String at run time.
        If ToBooleanValue(GetControlTag(GetAnswerCheck1D(Me))) Then
            SetControlBackColorB(GetAnswerLabel1C(Me), highlightColor)
            SetControlFontB(GetAnswerLabel1C(Me), New Font(DirectCast(GetFontName(GetControlFontB(GetAnswerLabel1C(Me))), String), GetFontSize(GetControlFontB(GetAnswerLabel1C(Me))), System.Drawing.FontStyle.Bold))
            SetControlBackColorB(GetAnswerCheck1D(Me), highlightColor)
        ElseIf IsCheckCheckedD(GetAnswerCheck1D(Me)) Then
            SetControlBackColorB(GetAnswerLabel1C(Me), normalColor)
        End If
        ' Not binds tighter than And, and And binds tighter than Or, so this is (tag And checked)
        ' Or (Not tag And Not checked): true when tag and checked state agree. Tag True and
        ' unchecked gives False Or False, so False; tag False and unchecked gives True. VB's And
        ' and Or do not short-circuit, so every operand is evaluated.
        results(0) = ToBooleanValue(GetControlTag(GetAnswerCheck1D(Me))) And IsCheckCheckedD(GetAnswerCheck1D(Me)) Or Not ToBooleanValue(GetControlTag(GetAnswerCheck1D(Me))) And Not IsCheckCheckedD(GetAnswerCheck1D(Me))
        ' The check is disabled only after its result has been read, so the user can no longer
        ' change its checked state once it is marked.
        SetControlEnabledB(GetAnswerCheck1D(Me), False)

        ' Blocks two to eight repeat the first with their own controls. Here the check is colored
        ' before the label's font changes, which does not alter the outcome.
        If ToBooleanValue(GetControlTag(GetAnswerCheck2C(Me))) Then
            SetControlBackColorB(GetAnswerLabel2C(Me), highlightColor)
            SetControlBackColorB(GetAnswerCheck2C(Me), highlightColor)
            SetControlFontB(GetAnswerLabel2C(Me), New Font(DirectCast(GetFontName(GetControlFontB(GetAnswerLabel2C(Me))), String), GetFontSize(GetControlFontB(GetAnswerLabel2C(Me))), System.Drawing.FontStyle.Bold))
        ElseIf IsCheckCheckedD(GetAnswerCheck2C(Me)) Then
            SetControlBackColorB(GetAnswerLabel2C(Me), normalColor)
        End If
        results(1) = ToBooleanValue(GetControlTag(GetAnswerCheck2C(Me))) And IsCheckCheckedD(GetAnswerCheck2C(Me)) Or Not ToBooleanValue(GetControlTag(GetAnswerCheck2C(Me))) And Not IsCheckCheckedD(GetAnswerCheck2C(Me))
        SetControlEnabledB(GetAnswerCheck2C(Me), False)

        If ToBooleanValue(GetControlTag(GetAnswerCheck3C(Me))) Then
            SetControlBackColorB(GetAnswerLabel3C(Me), highlightColor)
            SetControlBackColorB(GetAnswerCheck3C(Me), highlightColor)
            SetControlFontB(GetAnswerLabel3C(Me), New Font(DirectCast(GetFontName(GetControlFontB(GetAnswerLabel3C(Me))), String), GetFontSize(GetControlFontB(GetAnswerLabel3C(Me))), System.Drawing.FontStyle.Bold))
        ElseIf IsCheckCheckedD(GetAnswerCheck3C(Me)) Then
            SetControlBackColorB(GetAnswerLabel3C(Me), normalColor)
        End If
        results(2) = ToBooleanValue(GetControlTag(GetAnswerCheck3C(Me))) And IsCheckCheckedD(GetAnswerCheck3C(Me)) Or Not ToBooleanValue(GetControlTag(GetAnswerCheck3C(Me))) And Not IsCheckCheckedD(GetAnswerCheck3C(Me))
        SetControlEnabledB(GetAnswerCheck3C(Me), False)

        If ToBooleanValue(GetControlTag(GetAnswerCheck4C(Me))) Then
            SetControlBackColorB(GetAnswerLabel4C(Me), highlightColor)
            SetControlBackColorB(GetAnswerCheck4C(Me), highlightColor)
            SetControlFontB(GetAnswerLabel4C(Me), New Font(DirectCast(GetFontName(GetControlFontB(GetAnswerLabel4C(Me))), String), GetFontSize(GetControlFontB(GetAnswerLabel4C(Me))), System.Drawing.FontStyle.Bold))
        ElseIf IsCheckCheckedD(GetAnswerCheck4C(Me)) Then
            SetControlBackColorB(GetAnswerLabel4C(Me), normalColor)
        End If
        results(3) = ToBooleanValue(GetControlTag(GetAnswerCheck4C(Me))) And IsCheckCheckedD(GetAnswerCheck4C(Me)) Or Not ToBooleanValue(GetControlTag(GetAnswerCheck4C(Me))) And Not IsCheckCheckedD(GetAnswerCheck4C(Me))
        SetControlEnabledB(GetAnswerCheck4C(Me), False)

        If ToBooleanValue(GetControlTag(GetAnswerCheck5C(Me))) Then
            SetControlBackColorB(GetAnswerLabel5C(Me), highlightColor)
            SetControlBackColorB(GetAnswerCheck5C(Me), highlightColor)
            SetControlFontB(GetAnswerLabel5C(Me), New Font(DirectCast(GetFontName(GetControlFontB(GetAnswerLabel5C(Me))), String), GetFontSize(GetControlFontB(GetAnswerLabel5C(Me))), System.Drawing.FontStyle.Bold))
        ElseIf IsCheckCheckedD(GetAnswerCheck5C(Me)) Then
            SetControlBackColorB(GetAnswerLabel5C(Me), normalColor)
        End If
        results(4) = ToBooleanValue(GetControlTag(GetAnswerCheck5C(Me))) And IsCheckCheckedD(GetAnswerCheck5C(Me)) Or Not ToBooleanValue(GetControlTag(GetAnswerCheck5C(Me))) And Not IsCheckCheckedD(GetAnswerCheck5C(Me))
        SetControlEnabledB(GetAnswerCheck5C(Me), False)

        If ToBooleanValue(GetControlTag(GetAnswerCheck6C(Me))) Then
            SetControlBackColorB(GetAnswerLabel6C(Me), highlightColor)
            SetControlBackColorB(GetAnswerCheck6C(Me), highlightColor)
            SetControlFontB(GetAnswerLabel6C(Me), New Font(DirectCast(GetFontName(GetControlFontB(GetAnswerLabel6C(Me))), String), GetFontSize(GetControlFontB(GetAnswerLabel6C(Me))), System.Drawing.FontStyle.Bold))
        ElseIf IsCheckCheckedD(GetAnswerCheck6C(Me)) Then
            SetControlBackColorB(GetAnswerLabel6C(Me), normalColor)
        End If
        results(5) = ToBooleanValue(GetControlTag(GetAnswerCheck6C(Me))) And IsCheckCheckedD(GetAnswerCheck6C(Me)) Or Not ToBooleanValue(GetControlTag(GetAnswerCheck6C(Me))) And Not IsCheckCheckedD(GetAnswerCheck6C(Me))
        SetControlEnabledB(GetAnswerCheck6C(Me), False)

        If ToBooleanValue(GetControlTag(GetAnswerCheck7D(Me))) Then
            SetControlBackColorB(GetAnswerLabel7C(Me), highlightColor)
            SetControlBackColorB(GetAnswerCheck7D(Me), highlightColor)
            SetControlFontB(GetAnswerLabel7C(Me), New Font(DirectCast(GetFontName(GetControlFontB(GetAnswerLabel7C(Me))), String), GetFontSize(GetControlFontB(GetAnswerLabel7C(Me))), System.Drawing.FontStyle.Bold))
        ElseIf IsCheckCheckedD(GetAnswerCheck7D(Me)) Then
            SetControlBackColorB(GetAnswerLabel7C(Me), normalColor)
        End If
        results(6) = ToBooleanValue(GetControlTag(GetAnswerCheck7D(Me))) And IsCheckCheckedD(GetAnswerCheck7D(Me)) Or Not ToBooleanValue(GetControlTag(GetAnswerCheck7D(Me))) And Not IsCheckCheckedD(GetAnswerCheck7D(Me))
        SetControlEnabledB(GetAnswerCheck7D(Me), False)

        If ToBooleanValue(GetControlTag(GetAnswerCheck8D(Me))) Then
            SetControlBackColorB(GetAnswerLabel8C(Me), highlightColor)
            SetControlBackColorB(GetAnswerCheck8D(Me), highlightColor)
            SetControlFontB(GetAnswerLabel8C(Me), New Font(DirectCast(GetFontName(GetControlFontB(GetAnswerLabel8C(Me))), String), GetFontSize(GetControlFontB(GetAnswerLabel8C(Me))), System.Drawing.FontStyle.Bold))
        ElseIf IsCheckCheckedD(GetAnswerCheck8D(Me)) Then
            SetControlBackColorB(GetAnswerLabel8C(Me), normalColor)
        End If
        ' This fills the last slot, so every element of the initial all-False array has been
        ' overwritten before the loop reads it.
        results(7) = ToBooleanValue(GetControlTag(GetAnswerCheck8D(Me))) And IsCheckCheckedD(GetAnswerCheck8D(Me)) Or Not ToBooleanValue(GetControlTag(GetAnswerCheck8D(Me))) And Not IsCheckCheckedD(GetAnswerCheck8D(Me))
        SetControlEnabledB(GetAnswerCheck8D(Me), False)

        ' The loop does not stop at the first mismatch, but the result is the same: one
        ' mismatching check makes it False. For example, seven matches and one mismatch return
        ' False.
        Dim allCorrect As Boolean = True
        For Each correct As Boolean In results
            If Not correct Then
                allCorrect = False
            End If
        Next
        Return allCorrect
    End Function

End Class
End Namespace
