' Marks an eight-option multiple-choice answer on the form. Each option pairs a check box, whose
' tag records whether the option is correct, with a text box that shows the option text.
' MarkChoices walks the pairs in order and highlights every correct option. It resets the text box
' of any wrongly ticked option to the panel's background and locks each check box. It returns True
' only when the ticked set exactly matches the correct set.
Option Explicit On 
Imports System.Data.SqlClient
Imports System.Drawing.Color
Imports System.Security
Imports System.XML
Imports System.Data.SqlServerCe


Namespace Flashcards2
Partial Public Class FlashcardForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every pair is styled and disabled before the result is decided, so the whole form is marked
    ''' even when the first option is already wrong.
    ''' </summary>
    Private Function MarkChoices() As Boolean
        ' Holds one slot per option pair, filled in the same order as the blocks below; a slot
        ' that no block writes keeps its False and makes the whole answer wrong.
        Dim results As Boolean() = New Boolean() {False, False, False, False, False, False, False, False}

        Dim allRight As Boolean
        Dim rightColor As System.Drawing.Color
        Dim normal As System.Drawing.Color
        ' Built once and shared by every correct option's text box and check box.
        rightColor = MakeColorFromArgb(128, 255, 128)
        ' The panel's background is used as the normal colour, so a wrongly ticked option's text
        ' box is set back to match its surroundings.
        normal = ReadBackColor(LookupPanel(Me))

        ' A True tag marks the option as correct; correct options are highlighted whether or not
        ' they were ticked, so a missed correct answer is still revealed.
        If ToBooleanValue(GetControlTag3(LookupCheckBox1(Me))) Then
            SetBackColorValue(LookupTextBox1(Me), rightColor)
            ' The new font keeps the family name and size but passes Bold alone as the style, so
            ' any other style the text box font had, such as italic, is dropped.
            SetFontValue(LookupTextBox1(Me), New System.Drawing.Font(CStr(GetFontName(ReadFont(LookupTextBox1(Me)))), GetFontSize(ReadFont(LookupTextBox1(Me))), System.Drawing.FontStyle.Bold))
            SetBackColorValue(LookupCheckBox1(Me), rightColor)
        ElseIf ReadCheckBoxChecked(LookupCheckBox1(Me)) Then
            ' Reached only for a ticked option whose tag is False; an unticked incorrect option
            ' keeps its current colours.
            SetBackColorValue(LookupTextBox1(Me), normal)
        End If
        ' Not binds tighter than And, and And binds tighter than Or, so this is True exactly when
        ' tag and tick agree. Example: tag True and ticked gives True, tag False and unticked
        ' gives True, but tag True and unticked gives False.
        results(0) = ToBooleanValue(GetControlTag3(LookupCheckBox1(Me))) And ReadCheckBoxChecked(LookupCheckBox1(Me)) Or Not ToBooleanValue(GetControlTag3(LookupCheckBox1(Me))) And Not ReadCheckBoxChecked(LookupCheckBox1(Me))
        ' Disabling after marking stops the tick from changing once the answer has been shown.
        SetEnabledValue(LookupCheckBox1(Me), False)

        ' The remaining pairs repeat the first block, each writing its own slot, from results(1)
        ' up to results(7).
        If ToBooleanValue(GetControlTag3(LookupCheckBox2(Me))) Then
            SetBackColorValue(LookupTextBox2(Me), rightColor)
            SetBackColorValue(LookupCheckBox2(Me), rightColor)
            SetFontValue(LookupTextBox2(Me), New System.Drawing.Font(CStr(GetFontName(ReadFont(LookupTextBox2(Me)))), GetFontSize(ReadFont(LookupTextBox2(Me))), System.Drawing.FontStyle.Bold))
        ElseIf ReadCheckBoxChecked(LookupCheckBox2(Me)) Then
            SetBackColorValue(LookupTextBox2(Me), normal)
        End If
        results(1) = ToBooleanValue(GetControlTag3(LookupCheckBox2(Me))) And ReadCheckBoxChecked(LookupCheckBox2(Me)) Or Not ToBooleanValue(GetControlTag3(LookupCheckBox2(Me))) And Not ReadCheckBoxChecked(LookupCheckBox2(Me))
        SetEnabledValue(LookupCheckBox2(Me), False)

        If ToBooleanValue(GetControlTag3(LookupCheckBox3(Me))) Then
            SetBackColorValue(LookupTextBox3(Me), rightColor)
            SetBackColorValue(LookupCheckBox3(Me), rightColor)
            SetFontValue(LookupTextBox3(Me), New System.Drawing.Font(CStr(GetFontName(ReadFont(LookupTextBox3(Me)))), GetFontSize(ReadFont(LookupTextBox3(Me))), System.Drawing.FontStyle.Bold))
        ElseIf ReadCheckBoxChecked(LookupCheckBox3(Me)) Then
            SetBackColorValue(LookupTextBox3(Me), normal)
        End If
        results(2) = ToBooleanValue(GetControlTag3(LookupCheckBox3(Me))) And ReadCheckBoxChecked(LookupCheckBox3(Me)) Or Not ToBooleanValue(GetControlTag3(LookupCheckBox3(Me))) And Not ReadCheckBoxChecked(LookupCheckBox3(Me))
        SetEnabledValue(LookupCheckBox3(Me), False)

        If ToBooleanValue(GetControlTag3(LookupCheckBox4(Me))) Then
            SetBackColorValue(LookupTextBox4(Me), rightColor)
            SetBackColorValue(LookupCheckBox4(Me), rightColor)
            SetFontValue(LookupTextBox4(Me), New System.Drawing.Font(CStr(GetFontName(ReadFont(LookupTextBox4(Me)))), GetFontSize(ReadFont(LookupTextBox4(Me))), System.Drawing.FontStyle.Bold))
        ElseIf ReadCheckBoxChecked(LookupCheckBox4(Me)) Then
            SetBackColorValue(LookupTextBox4(Me), normal)
        End If
        results(3) = ToBooleanValue(GetControlTag3(LookupCheckBox4(Me))) And ReadCheckBoxChecked(LookupCheckBox4(Me)) Or Not ToBooleanValue(GetControlTag3(LookupCheckBox4(Me))) And Not ReadCheckBoxChecked(LookupCheckBox4(Me))
        SetEnabledValue(LookupCheckBox4(Me), False)

        If ToBooleanValue(GetControlTag3(LookupCheckBox5(Me))) Then
            SetBackColorValue(LookupTextBox5(Me), rightColor)
            SetBackColorValue(LookupCheckBox5(Me), rightColor)
            SetFontValue(LookupTextBox5(Me), New System.Drawing.Font(CStr(GetFontName(ReadFont(LookupTextBox5(Me)))), GetFontSize(ReadFont(LookupTextBox5(Me))), System.Drawing.FontStyle.Bold))
        ElseIf ReadCheckBoxChecked(LookupCheckBox5(Me)) Then
            SetBackColorValue(LookupTextBox5(Me), normal)
        End If
        results(4) = ToBooleanValue(GetControlTag3(LookupCheckBox5(Me))) And ReadCheckBoxChecked(LookupCheckBox5(Me)) Or Not ToBooleanValue(GetControlTag3(LookupCheckBox5(Me))) And Not ReadCheckBoxChecked(LookupCheckBox5(Me))
        SetEnabledValue(LookupCheckBox5(Me), False)

        If ToBooleanValue(GetControlTag3(LookupCheckBox6(Me))) Then
            SetBackColorValue(LookupTextBox6(Me), rightColor)
            SetBackColorValue(LookupCheckBox6(Me), rightColor)
            SetFontValue(LookupTextBox6(Me), New System.Drawing.Font(CStr(GetFontName(ReadFont(LookupTextBox6(Me)))), GetFontSize(ReadFont(LookupTextBox6(Me))), System.Drawing.FontStyle.Bold))
        ElseIf ReadCheckBoxChecked(LookupCheckBox6(Me)) Then
            SetBackColorValue(LookupTextBox6(Me), normal)
        End If
        results(5) = ToBooleanValue(GetControlTag3(LookupCheckBox6(Me))) And ReadCheckBoxChecked(LookupCheckBox6(Me)) Or Not ToBooleanValue(GetControlTag3(LookupCheckBox6(Me))) And Not ReadCheckBoxChecked(LookupCheckBox6(Me))
        SetEnabledValue(LookupCheckBox6(Me), False)

        If ToBooleanValue(GetControlTag3(LookupCheckBox7(Me))) Then
            SetBackColorValue(LookupTextBox7(Me), rightColor)
            SetBackColorValue(LookupCheckBox7(Me), rightColor)
            SetFontValue(LookupTextBox7(Me), New System.Drawing.Font(CStr(GetFontName(ReadFont(LookupTextBox7(Me)))), GetFontSize(ReadFont(LookupTextBox7(Me))), System.Drawing.FontStyle.Bold))
        ElseIf ReadCheckBoxChecked(LookupCheckBox7(Me)) Then
            SetBackColorValue(LookupTextBox7(Me), normal)
        End If
        results(6) = ToBooleanValue(GetControlTag3(LookupCheckBox7(Me))) And ReadCheckBoxChecked(LookupCheckBox7(Me)) Or Not ToBooleanValue(GetControlTag3(LookupCheckBox7(Me))) And Not ReadCheckBoxChecked(LookupCheckBox7(Me))
        SetEnabledValue(LookupCheckBox7(Me), False)

        If ToBooleanValue(GetControlTag3(LookupCheckBox8(Me))) Then
            SetBackColorValue(LookupTextBox8(Me), rightColor)
            SetBackColorValue(LookupCheckBox8(Me), rightColor)
            SetFontValue(LookupTextBox8(Me), New System.Drawing.Font(CStr(GetFontName(ReadFont(LookupTextBox8(Me)))), GetFontSize(ReadFont(LookupTextBox8(Me))), System.Drawing.FontStyle.Bold))
        ElseIf ReadCheckBoxChecked(LookupCheckBox8(Me)) Then
            SetBackColorValue(LookupTextBox8(Me), normal)
        End If
        ' The eighth and last slot; with every slot written, no default False remains.
        results(7) = ToBooleanValue(GetControlTag3(LookupCheckBox8(Me))) And ReadCheckBoxChecked(LookupCheckBox8(Me)) Or Not ToBooleanValue(GetControlTag3(LookupCheckBox8(Me))) And Not ReadCheckBoxChecked(LookupCheckBox8(Me))
        ' After this line no check box on the form can be changed until something re-enables it.
        SetEnabledValue(LookupCheckBox8(Me), False)

        ' Starts True and any False slot clears it; the loop keeps going after a miss, which does
        ' not change the outcome. Example: options 2 and 5 are correct and only 2 is ticked, so
        ' results(4) is False and the method returns False.
        allRight = True
        For Each answer As Boolean In results
            If Not answer Then
                allRight = False
            End If
        Next
        ' True means every correct option was ticked and no incorrect one was.
        Return allRight
    End Function


End Class

End Namespace
