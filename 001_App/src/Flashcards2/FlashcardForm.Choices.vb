' Builds the multiple-choice answer area of the flashcard form from a card, and saves, restores
' and resizes the layout of the answer rows. PrepareChoices reads marker pairs in the card label
' to decide whether the card is multiple choice. For those cards it looks up the answer text in
' the deck, splits it into marked items, shuffles up to eight of them into the check-box and
' text-box rows, and sizes the question text for rotated or square screens. SaveChoiceRowTops and
' RestoreChoiceRowTops share the eight row-location fields and treat a Y of -100 as "not yet
' captured". TryFitText measures word-wrapped text to grow a single answer box.
Imports System.Data.SqlServerCe
Imports System.Drawing
Imports Microsoft.WindowsCE.Forms
Imports WMPLib

Namespace Flashcards2
Partial Public Class FlashcardForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saved top of each of the eight answer rows. Only Y is read or written here, and Y = -100 in
    ''' row 1 tells both the save and the restore methods that nothing has been captured yet.
    ''' </summary>
    Private _choiceRow1Location As Point
    Private _choiceRow2Location As Point
    Private _choiceRow3Location As Point
    Private _choiceRow4Location As Point
    Private _choiceRow5Location As Point
    Private _choiceRow6Location As Point
    Private _choiceRow7Location As Point
    Private _choiceRow8Location As Point

    ''' <summary>
    ''' Sets _isMultipleChoice. For multiple-choice cards it fills answer rows 1 to 8 in a random
    ''' order and shows the multiple-choice panel; for other cards it only adjusts the question
    ''' height. The input box visibility is set at the end on every path.
    ''' </summary>
    Private Sub PrepareChoices(ByVal card As Domain.Card)

        Dim cardLabel As String
        Dim hasMarkers As Boolean, isSquare As Boolean
        Dim parts As String()
        Dim separators As Char()
        Dim answerText As String
        Dim order As Integer()
        Dim index As Integer, count As Integer
        Dim rng As Random
        Dim itemText As String
        Dim i As Integer, slot As Integer
        Dim isChecked As Boolean
        Dim screenBounds As Rectangle

        ' The flag and state are reset before detection, so a card without markers never keeps the
        ' previous card's multiple-choice mode.
        cardLabel = DirectCast(TrimString(card.Label), String)
        hasMarkers = False
        _isMultipleChoice = False
        InvokeSetFlag(Me, False)
        InvokeResetState(Me)
        If StringLength(cardLabel) > 0 Then
            ' Two marker forms, each with its matching closing marker. The closing marker must sit
            ' at least 3 characters in, after the opening one. These set only _isMultipleChoice.
            If StringStartsWith(cardLabel, TextHelpers.DecodeBase64Unicode("ewAqACMA")) AndAlso StringIndexOf(cardLabel, TextHelpers.DecodeBase64Unicode("IwAqAH0A")) >= 3 Then
                _isMultipleChoice = True
            ElseIf StringStartsWith(cardLabel, TextHelpers.DecodeBase64Unicode("ewAqAD4A")) AndAlso StringIndexOf(cardLabel, TextHelpers.DecodeBase64Unicode("PAAqAH0A")) >= 3 Then
                _isMultipleChoice = True
            End If
            ' The first two-character form is tested only when no three-character form matched.
            ' Its ElseIf runs whenever that test fails, so the second two-character form can set
            ' hasMarkers even after a three-character match. Only the two-character forms set
            ' hasMarkers, which later selects the single-character split.
            If Not _isMultipleChoice AndAlso StringStartsWith(cardLabel, TextHelpers.DecodeBase64Unicode("ewAjAA==")) AndAlso StringIndexOf(cardLabel, TextHelpers.DecodeBase64Unicode("IwB9AA==")) >= 2 Then
                _isMultipleChoice = True
                hasMarkers = True
            ElseIf StringStartsWith(cardLabel, TextHelpers.DecodeBase64Unicode("ewA+AA==")) AndAlso StringIndexOf(cardLabel, TextHelpers.DecodeBase64Unicode("PAB9AA==")) >= 2 Then
                _isMultipleChoice = True
                hasMarkers = True
            End If
        End If

        ' Without two-character markers, two marker pieces in the label are each rewritten to a
        ' shorter piece before the label is used for the answer lookup.
        If Not hasMarkers Then
            cardLabel = DirectCast(StringReplace(StringReplace(cardLabel, TextHelpers.DecodeBase64Unicode("ewAqAA=="), TextHelpers.DecodeBase64Unicode("ewA=")), TextHelpers.DecodeBase64Unicode("KgB9AA=="), TextHelpers.DecodeBase64Unicode("fQA=")), String)
        End If

        ' isSquare is true when the primary screen's width equals its height. Square screens get
        ' the same layout as the 90 and 270 degree rotations.
        screenBounds = GetScreenBounds4(GetPrimaryScreen5())
        isSquare = screenBounds.Width = GetScreenBounds4(GetPrimaryScreen5()).Height

        If _isMultipleChoice Then
            ' In rotated or square layouts the question text is made 2 pixels taller than the
            ' multiple-choice panel.
            If (GetScreenOrientation4() = ScreenOrientation.Angle90 Or GetScreenOrientation4() = ScreenOrientation.Angle270) OrElse isSquare Then
                SetControlHeight3(LookupQuestionText(Me), GetControlHeight6(LookupPanelMC(Me)) + 2)
            End If

            separators = New Char() {ConvertToChar(TextHelpers.DecodeBase64Unicode("fQA="))}
            ' The answer is cut from the first opening character through the last closing
            ' character, inclusive, which drops any text outside the item list. For example, with
            ' items spanning positions 5 to 40 of a 50-character answer, the result has 36
            ' characters.
            answerText = DirectCast(InvokeAnswerLookup(_cardDeck, TrimString(cardLabel)), String)
            answerText = DirectCast(SubstringFrom(answerText, StringIndexOf(answerText, TextHelpers.DecodeBase64Unicode("ewA="))), String)
            answerText = DirectCast(SubstringRange(answerText, 0, StringLastIndexOf(answerText, TextHelpers.DecodeBase64Unicode("fQA=")) + 1), String)

            ' The split separator is chosen in a fixed order. With two-character markers it is the
            ' single closing character. Otherwise it is a separator string, then closing plus CR
            ' LF plus opening, then CR only, then LF only, and finally closing directly followed
            ' by opening. Each of these is used only if it is found past index 1. Splits keep all
            ' pieces and compare characters exactly.
            If hasMarkers Then
                parts = DirectCast(SplitChars(answerText, separators), String())
            ElseIf StringIndexOf(answerText, TextHelpers.DecodeBase64Unicode("fQANAAoAewA=")) > 1 Then
                parts = DirectCast(SplitVisualBasic(answerText, TextHelpers.DecodeBase64Unicode("fQANAAoAewA="), -1, CompareMethod.Binary), String())
            ElseIf StringIndexOf(answerText, ConcatFour(TextHelpers.DecodeBase64Unicode("fQA="), ConvertCharToString(ConvertIntToChar(13)), ConvertCharToString(ConvertIntToChar(10)), TextHelpers.DecodeBase64Unicode("ewA="))) > 1 Then
                parts = DirectCast(SplitVisualBasic(answerText, ConcatFour(TextHelpers.DecodeBase64Unicode("fQA="), ConvertCharToString(ConvertIntToChar(13)), ConvertCharToString(ConvertIntToChar(10)), TextHelpers.DecodeBase64Unicode("ewA=")), -1, CompareMethod.Binary), String())
            ElseIf StringIndexOf(answerText, ConcatThree(TextHelpers.DecodeBase64Unicode("fQA="), ConvertCharToString(ConvertIntToChar(13)), TextHelpers.DecodeBase64Unicode("ewA="))) > 1 Then
                parts = DirectCast(SplitVisualBasic(answerText, ConcatThree(TextHelpers.DecodeBase64Unicode("fQA="), ConvertCharToString(ConvertIntToChar(13)), TextHelpers.DecodeBase64Unicode("ewA=")), -1, CompareMethod.Binary), String())
            ElseIf StringIndexOf(answerText, ConcatThree(TextHelpers.DecodeBase64Unicode("fQA="), ConvertCharToString(ConvertIntToChar(10)), TextHelpers.DecodeBase64Unicode("ewA="))) > 1 Then
                parts = DirectCast(SplitVisualBasic(answerText, ConcatThree(TextHelpers.DecodeBase64Unicode("fQA="), ConvertCharToString(ConvertIntToChar(10)), TextHelpers.DecodeBase64Unicode("ewA=")), -1, CompareMethod.Binary), String())
            Else
                parts = DirectCast(SplitVisualBasic(answerText, TextHelpers.DecodeBase64Unicode("fQB7AA=="), -1, CompareMethod.Binary), String())
            End If

            If parts.Length > 0 Then
                count = 0
                rng = New Random()
                index = 0
                ' order holds the part index placed in each of the eight slots. -1 marks an unused
                ' slot because no real index is negative.
                order = New Integer() {-1, -1, -1, -1, -1, -1, -1, -1}
                itemText = ""

                ' Splitting removed the bracket characters at the joins, so each trimmed piece
                ' longer than 3 characters gets its opening and closing character put back.
                ' Shorter pieces are left as they are.
                For i = 0 To parts.Length - 1
                    parts(i) = DirectCast(TrimString(parts(i)), String)
                    If StringLength(parts(i)) > 0 Then
                        If StringLength(parts(i)) > 3 Then
                            If Not StringStartsWith(parts(i), TextHelpers.DecodeBase64Unicode("ewA=")) Then
                                parts(i) = DirectCast(ConcatTwo(TextHelpers.DecodeBase64Unicode("ewA="), parts(i)), String)
                            End If
                        End If
                        If StringLength(parts(i)) > 3 Then
                            If Not StringEndsWith(parts(i), TextHelpers.DecodeBase64Unicode("fQA=")) Then
                                parts(i) = DirectCast(ConcatTwo(parts(i), TextHelpers.DecodeBase64Unicode("fQA=")), String)
                            End If
                        End If
                        ' A piece is kept only if it starts with one of the two two-character
                        ' forms and is longer than 4 characters. Kept pieces are copied forward to
                        ' index count, so they stay in their original order at the front of the
                        ' array.
                        If StringStartsWith(parts(i), TextHelpers.DecodeBase64Unicode("ewAjAA==")) Or StringStartsWith(parts(i), TextHelpers.DecodeBase64Unicode("ewA+AA==")) Then
                            itemText = parts(i)
                            If StringLength(itemText) > 4 Then
                                parts(count) = DirectCast(TrimString(parts(i)), String)
                                count += 1
                            End If
                        End If
                    End If
                Next

                ' Truncates the array to the kept items: with 3 kept out of 5 pieces it has length
                ' 3. With none kept it becomes empty and no row is filled.
                parts = DirectCast(CopyArrayValues(parts, New String(count - 1) {}), String())
                count = 0

                ' Only the first eight items can be placed, since order and the rows both stop at
                ' eight.
                For slot = 0 To parts.Length - 1
                    If slot > order.Length - 1 Then
                        Exit For
                    End If
                    ' Each draw repeats until the index is not already in order, which gives
                    ' distinct indices. With one item no draw happens and index stays 0, so that
                    ' item goes to slot 0. The clamp keeps a draw inside the array.
                    If parts.Length > 1 Then
                        RandomizeSeed()
                        Do
                            index = RandomNext(rng, 0, parts.Length)
                            If index > parts.Length - 1 Then
                                index = parts.Length - 1
                            End If
                        Loop Until Not index = order(0) And Not index = order(1) And Not index = order(2) And Not index = order(3) And Not index = order(4) And Not index = order(5) And Not index = order(6) And Not index = order(7)
                    End If
                    order(slot) = index
                    If Not (order(slot) < 0 Or order(slot) >= parts.Length) Then
                        If StringLength(parts(order(slot))) > 0 Then
                            itemText = parts(order(slot))
                            ' isChecked records whether the item used the first two-character
                            ' form. It is stored in the row's check box Tag, not in its checked
                            ' state.
                            isChecked = StringStartsWith(itemText, TextHelpers.DecodeBase64Unicode("ewAjAA=="))
                            ' All four marker strings are removed from the item before display,
                            ' and an item that is empty afterwards is skipped.
                            itemText = DirectCast(TrimString(StringReplace(StringReplace(StringReplace(StringReplace(itemText, TextHelpers.DecodeBase64Unicode("ewAjAA=="), ""), TextHelpers.DecodeBase64Unicode("IwB9AA=="), ""), TextHelpers.DecodeBase64Unicode("ewA+AA=="), ""), TextHelpers.DecodeBase64Unicode("PAB9AA=="), "")), String)
                            ' count grows only for shown items, so visible rows stay contiguous
                            ' from row 1 even when an item is skipped. The visibility of rows
                            ' beyond count is not changed by this method.
                            If StringLength(itemText) > 0 Then
                                count += 1
                                Select Case count
                                    Case 1
                                        SetVisibleValue(LookupCheckBox1Again(Me), True)
                                        SetVisibleValue(LookupTextBox1Again(Me), True)
                                        SetTextValue(LookupTextBox1Again(Me), itemText)
                                        SetTagValue(LookupCheckBox1Again(Me), isChecked)
                                    Case 2
                                        SetVisibleValue(LookupCheckBox2Again(Me), True)
                                        SetVisibleValue(LookupTextBox2Again(Me), True)
                                        SetTextValue(LookupTextBox2Again(Me), itemText)
                                        SetTagValue(LookupCheckBox2Again(Me), isChecked)
                                    Case 3
                                        SetVisibleValue(LookupCheckBox3Again(Me), True)
                                        SetVisibleValue(GetTextAnswer3(Me), True)
                                        SetTextValue(GetTextAnswer3(Me), itemText)
                                        SetTagValue(LookupCheckBox3Again(Me), isChecked)
                                    Case 4
                                        SetVisibleValue(GetCheckAnswer4(Me), True)
                                        SetVisibleValue(GetTextAnswer4(Me), True)
                                        SetTextValue(GetTextAnswer4(Me), itemText)
                                        SetTagValue(GetCheckAnswer4(Me), isChecked)
                                    Case 5
                                        SetVisibleValue(GetCheckAnswer5(Me), True)
                                        SetVisibleValue(GetTextAnswer5(Me), True)
                                        SetTextValue(GetTextAnswer5(Me), itemText)
                                        SetTagValue(GetCheckAnswer5(Me), isChecked)
                                    Case 6
                                        SetVisibleValue(GetCheckAnswer6(Me), True)
                                        SetVisibleValue(GetTextAnswer6(Me), True)
                                        SetTextValue(GetTextAnswer6(Me), itemText)
                                        SetTagValue(GetCheckAnswer6(Me), isChecked)
                                    Case 7
                                        SetVisibleValue(GetCheckAnswer7(Me), True)
                                        SetVisibleValue(GetTextAnswer7(Me), True)
                                        SetTextValue(GetTextAnswer7(Me), itemText)
                                        SetTagValue(GetCheckAnswer7(Me), isChecked)
                                    Case 8
                                        SetVisibleValue(GetCheckAnswer8(Me), True)
                                        SetVisibleValue(GetTextAnswer8(Me), True)
                                        SetTextValue(GetTextAnswer8(Me), itemText)
                                        SetTagValue(GetCheckAnswer8(Me), isChecked)
                                End Select
                            End If
                        End If
                    End If
                Next

                ' The panel is refreshed, shown and brought to the front whenever the split
                ' produced at least one piece, even if no item passed the filters.
                RefreshControl4(Me)
                InvokeCce(Me)
                SetVisibleValue(LookupPanelMC(Me), True)
                BringControlToFront4(LookupPanelMC(Me))
            End If
        Else
            ' For non-multiple-choice cards in rotated or square layouts, the question text takes
            ' the answer box's height instead.
            If (GetScreenOrientation4() = ScreenOrientation.Angle90 Or GetScreenOrientation4() = ScreenOrientation.Angle270) OrElse isSquare Then
                SetControlHeight3(LookupQuestionText(Me), GetControlHeight6(GetAnswerBox9(Me)))
            End If
        End If

        ' In rotated or square layouts the input box is hidden for multiple-choice cards even when
        ' _isExpanded is set. Otherwise it follows _isExpanded alone.
        If (GetScreenOrientation4() = ScreenOrientation.Angle90 Or GetScreenOrientation4() = ScreenOrientation.Angle270) OrElse isSquare Then
            SetVisibleValue(GetInputBox2(Me), _isExpanded And Not _isMultipleChoice)
        Else
            SetVisibleValue(GetInputBox2(Me), _isExpanded)
        End If

    End Sub

    ''' <summary>
    ''' Captures the current top of each answer text box into the row fields, but only while row 1
    ''' still holds -100. Once real positions are stored, later calls leave them unchanged.
    ''' </summary>
    Private Sub SaveChoiceRowTops()

        If _choiceRow1Location.Y = -100 Then
            _choiceRow1Location.Y = GetControlTop2(GetTextAnswer1(Me))
            _choiceRow2Location.Y = GetControlTop2(GetTextAnswer2(Me))
            _choiceRow3Location.Y = GetControlTop2(GetTextAnswer3Again(Me))
            _choiceRow4Location.Y = GetControlTop2(GetTextAnswer4Again(Me))
            _choiceRow5Location.Y = GetControlTop2(GetTextAnswer5Again(Me))
            _choiceRow6Location.Y = GetControlTop2(GetTextAnswer6Again(Me))
            _choiceRow7Location.Y = GetControlTop2(GetTextAnswer7Again(Me))
            _choiceRow8Location.Y = GetControlTop2(GetTextAnswer8Again(Me))
        End If

    End Sub

    Private Sub RestoreChoiceRowTops()

        Dim height As Integer

        ' Nothing is restored until SaveChoiceRowTops has captured the positions.
        If _choiceRow1Location.Y = -100 Then
            Return
        End If

        ' Every text row is set to the height of the first check box, undoing any growth from
        ' fitting text.
        height = GetControlHeight7(GetCheckAnswer1(Me))
        SetControlHeight4(GetTextAnswer1Again(Me), height)
        SetControlHeight4(GetTextAnswer2Again(Me), height)
        SetControlHeight4(GetTextAnswer3Third(Me), height)
        SetControlHeight4(GetTextAnswer4Third(Me), height)
        SetControlHeight4(GetTextAnswer5Third(Me), height)
        SetControlHeight4(GetTextAnswer6Third(Me), height)
        SetControlHeight4(GetTextAnswer7Third(Me), height)
        SetControlHeight4(GetTextAnswer8Third(Me), height)

        ' The panel is scrolled to its origin and refreshed before the tops are set, so the saved
        ' positions are applied with no scroll offset.
        SetScrollPosition(GetAnswerPanel(Me), New Point(0, 0))
        RefreshControlAgain(GetAnswerPanel(Me))

        SetControlTop4(GetTextAnswer1Again(Me), _choiceRow1Location.Y)
        SetControlTop4(GetTextAnswer2Again(Me), _choiceRow2Location.Y)
        SetControlTop4(GetTextAnswer3Third(Me), _choiceRow3Location.Y)
        SetControlTop4(GetTextAnswer4Third(Me), _choiceRow4Location.Y)
        SetControlTop4(GetTextAnswer5Third(Me), _choiceRow5Location.Y)
        SetControlTop4(GetTextAnswer6Third(Me), _choiceRow6Location.Y)
        SetControlTop4(GetTextAnswer7Third(Me), _choiceRow7Location.Y)
        SetControlTop4(GetTextAnswer8Third(Me), _choiceRow8Location.Y)

        ' Each check box is placed 1 pixel below its text box's new top, which keeps the rows
        ' aligned.
        SetControlTop4(GetCheckAnswer1(Me), GetControlTopAgain(GetTextAnswer1Again(Me)) + 1)
        SetControlTop4(GetCheckAnswer2(Me), GetControlTopAgain(GetTextAnswer2Again(Me)) + 1)
        SetControlTop4(GetCheckAnswer3(Me), GetControlTopAgain(GetTextAnswer3Third(Me)) + 1)
        SetControlTop4(GetCheckAnswer4Again(Me), GetControlTopAgain(GetTextAnswer4Third(Me)) + 1)
        SetControlTop4(GetCheckAnswer5Again(Me), GetControlTopAgain(GetTextAnswer5Third(Me)) + 1)
        SetControlTop4(GetCheckAnswer6Again(Me), GetControlTopAgain(GetTextAnswer6Third(Me)) + 1)
        SetControlTop4(GetCheckAnswer7Again(Me), GetControlTopAgain(GetTextAnswer7Third(Me)) + 1)
        SetControlTop4(GetCheckAnswer8Again(Me), GetControlTopAgain(GetTextAnswer8Third(Me)) + 1)

    End Sub

    ''' <summary>
    ''' Estimates how many lines the box's text wraps to by measuring each word in the box's font.
    ''' It then sets the box height to the line count times the word height, but never below the
    ''' first check box's height. It returns True when the measured height differs from the box's
    ''' previous height, even if the floor then leaves the box unchanged.
    ''' </summary>
    Private Function TryFitText(ByRef box As TextBox) As Boolean

        Dim changed As Boolean
        Dim g As Graphics
        Dim measureImage As Image
        Dim newHeight As Integer
        Dim words As String()
        Dim lineCount As Integer
        Dim spaceSize As SizeF
        Dim lineWidth As Single
        Dim wordSize As SizeF
        Dim i As Integer

        newHeight = GetControlHeightAgain(GetCheckAnswer1Third(Me))
        wordSize = New SizeF()
        ' A Graphics is created from the first image in the image list only to measure text. Both
        ' the Graphics and the image are disposed after the loop.
        measureImage = GetImageAt2(GetImages3(GetImageList3(Me)), 0)
        g = DirectCast(CreateGraphics(measureImage), Graphics)
        spaceSize = MeasureText(g, TextHelpers.DecodeBase64Unicode("IAA="), GetControlFont3(box))
        ' Words come from splitting on single spaces, so repeated spaces give empty words. Each of
        ' these still adds a space's width when it fits.
        words = DirectCast(SplitText(GetControlTextAgain(box), New Char() {" "c}), String())
        lineWidth = 0
        lineCount = 1

        For i = 0 To words.Length - 1
            wordSize = MeasureText(g, words(i), GetControlFont3(box))
            If lineWidth + wordSize.Width + spaceSize.Width <= GetControlWidth5(box) Then
                lineWidth += wordSize.Width + spaceSize.Width
            ElseIf lineWidth + wordSize.Width <= GetControlWidth5(box) Then
                If i <> words.Length - 1 Then
                    lineWidth = 0
                    lineCount += 1
                End If
            Else
                lineWidth = wordSize.Width + spaceSize.Width
                lineCount += 1
            End If
        Next
        g.Dispose()
        measureImage.Dispose()

        ' The height uses the last measured word's height, so with a word height of 13 the example
        ' above gives 26. If the loop does not run, wordSize stays empty, the height is 0 and the
        ' check-box floor applies.
        newHeight = CInt(RoundValue5(lineCount * wordSize.Height))
        If newHeight <> GetControlHeightAgain(box) Then
            changed = True
        End If
        If newHeight > GetControlHeightAgain(GetCheckAnswer1Third(Me)) Then
            SetControlHeightAgain(box, newHeight)
        Else
            SetControlHeightAgain(box, GetControlHeightAgain(GetCheckAnswer1Third(Me)))
        End If

        Return changed

    End Function

End Class
End Namespace
