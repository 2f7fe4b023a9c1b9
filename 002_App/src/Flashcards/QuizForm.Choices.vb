' Turns a settings object's label text into a multiple-choice question, and drives the quiz with
' the arrow and Enter keys. BuildQuestionSet checks that the label holds marked answer entries and
' splits it into lines. It keeps the marked lines, shuffles up to eight of them into the numbered
' answer check boxes and labels, and records in each check box's tag whether that entry is
' correct. It also sets the shared _isLoaded flag, which HandleKeyDown reads so that Enter on a
' focused answer check box is left alone while a question is shown. The other keys choose between
' step routines based on the input picture's visibility and on the deck and card state.
Namespace Flashcards
    Partial Public Class QuizForm
        Inherits Form

#Region "Question Set"
        ''' <summary>
        ''' Resets the answer controls first and fills them only if the label passes the marker
        ''' check, so a label without markers leaves every answer hidden and _isLoaded False.
        ''' </summary>
        Private Sub BuildQuestionSet(ByVal oSender As Catalog.UserSettings)

            Dim strSolution As String
            Dim arrSolutionWord As String()
            Dim arrForbiddenCharacter As Char()
            Dim strSolutionText As String
            Dim arrAlreadyGuessedIndex As Integer()
            Dim intRandomIndex As Integer
            Dim intNumAnswer As Integer
            Dim oRandom As System.Random
            Dim strSolutionWord As String
            Dim intCounterA As Integer
            Dim intCounterL As Integer
            Dim blnIsCorrect As Boolean

            ' Cleared before validation so that a failed check leaves the flag False for
            ' HandleKeyDown.
            _isLoaded = False
            ApplyAnswerState(Me, False)
            ResetAnswerState(Me)

            If GetStringLength3(TrimString(oSender.Label)) > 0 Then
                strSolution = CStr(TrimString(oSender.Label))
                ' The label must start with one of two opening markers and contain the closing
                ' marker of the same pair. For the first pair the closing marker must sit at index
                ' 2 or later; for the second pair it may be anywhere.
                If (StringStartsWith(strSolution, Utilities.DecodeBase64Text("ewAjAA==")) AndAlso StringIndexOf(strSolution, Utilities.DecodeBase64Text("IwB9AA==")) >= 2) OrElse (StringStartsWith(strSolution, Utilities.DecodeBase64Text("ewA+AA==")) AndAlso StringIndexOf(strSolution, Utilities.DecodeBase64Text("PAB9AA==")) >= 0) Then
                    _isLoaded = True
                End If
            End If

            If _isLoaded Then
                ' Carriage return and line feed, so a label written with either line ending splits
                ' into one entry per line.
                arrForbiddenCharacter = New Char() {IntToChar(13), IntToChar(10)}
                strSolutionText = CStr(TrimString(oSender.Label))
                ' Keeps the text from the first occurrence of the opening character to the last
                ' occurrence of the closing character, inclusive because of the +1; anything
                ' before or after that block is dropped.
                strSolutionText = CStr(StringSubstringFrom(strSolutionText, StringIndexOf(strSolutionText, Utilities.DecodeBase64Text("ewA="))))
                strSolutionText = CStr(StringSubstring(strSolutionText, 0, StringLastIndexOf(strSolutionText, Utilities.DecodeBase64Text("fQA=")) + 1))

                'Split solution text into single words
                arrSolutionWord = CType(SplitString(strSolutionText, arrForbiddenCharacter), String())
                If arrSolutionWord.Length > 0 Then
                    intNumAnswer = 0
                    oRandom = New System.Random
                    intRandomIndex = 0
                    arrAlreadyGuessedIndex = New Integer() {-1, -1, -1, -1, -1, -1, -1, -1}
                    strSolutionWord = ""

                    ' Compacts the kept entries to the front of the same array: intNumAnswer is
                    ' the write position and never passes intCounterA, so no unread entry is
                    ' overwritten.
                    For intCounterA = 0 To arrSolutionWord.Length - 1
                        arrSolutionWord(intCounterA) = CStr(TrimString(arrSolutionWord(intCounterA)))
                        If GetStringLength3(arrSolutionWord(intCounterA)) > 0 Then
                            ' The double negation reads as "the entry starts with either opening
                            ' marker"; lines without one of them are skipped.
                            If Not (Not StringStartsWith(arrSolutionWord(intCounterA), Utilities.DecodeBase64Text("ewAjAA==")) And Not StringStartsWith(arrSolutionWord(intCounterA), Utilities.DecodeBase64Text("ewA+AA=="))) Then
                                strSolutionWord = arrSolutionWord(intCounterA)
                                If GetStringLength3(strSolutionWord) > 4 Then
                                    arrSolutionWord(intNumAnswer) = CStr(TrimString(arrSolutionWord(intCounterA)))
                                    intNumAnswer = intNumAnswer + 1
                                End If
                            End If
                        End If
                    Next

                    ' The destination has exactly intNumAnswer elements, for example New String(2)
                    ' {} for three kept entries. intNumAnswer is then reused to count the filled
                    ' answer slots.
                    arrSolutionWord = CType(CopyArrayContents(arrSolutionWord, New String(intNumAnswer - 1) {}), String())
                    intNumAnswer = 0

                    ' At most eight entries are placed, matching the eight slots of
                    ' arrAlreadyGuessedIndex and the eight answer controls; any later entries are
                    ' ignored.
                    For intCounterL = 0 To arrSolutionWord.Length - 1
                        If intCounterL > arrAlreadyGuessedIndex.Length - 1 Then
                            Exit For
                        End If

                        ' With a single entry no draw happens, the index stays 0 and that entry is
                        ' shown.
                        If arrSolutionWord.Length > 1 Then
                            RandomizeSeed()
                            ' Draws until the index matches no earlier slot; unused slots still
                            ' hold -1 and never match, so each entry appears at most once. With
                            ' three entries the three passes fill the slots with some ordering of
                            ' 0, 1 and 2.
                            Do
                                intRandomIndex = NextRandomInt(oRandom, 0, arrSolutionWord.Length)
                                ' Clamps the draw to the last valid index in case the helper
                                ' returns its upper bound.
                                If intRandomIndex > arrSolutionWord.Length - 1 Then
                                    intRandomIndex = arrSolutionWord.Length - 1
                                End If
                            Loop Until Not (intRandomIndex = arrAlreadyGuessedIndex(0)) And Not (intRandomIndex = arrAlreadyGuessedIndex(1)) And Not (intRandomIndex = arrAlreadyGuessedIndex(2)) And Not (intRandomIndex = arrAlreadyGuessedIndex(3)) And Not (intRandomIndex = arrAlreadyGuessedIndex(4)) And Not (intRandomIndex = arrAlreadyGuessedIndex(5)) And Not (intRandomIndex = arrAlreadyGuessedIndex(6)) And Not (intRandomIndex = arrAlreadyGuessedIndex(7))
                        End If
                        arrAlreadyGuessedIndex(intCounterL) = intRandomIndex

                        ' Skips a recorded index that lies outside the array.
                        If Not (arrAlreadyGuessedIndex(intCounterL) < 0 Or arrAlreadyGuessedIndex(intCounterL) >= arrSolutionWord.Length) Then
                            If GetStringLength3(arrSolutionWord(arrAlreadyGuessedIndex(intCounterL))) > 0 Then
                                strSolutionWord = arrSolutionWord(arrAlreadyGuessedIndex(intCounterL))
                                ' An entry counts as correct when it starts with the first opening
                                ' marker; the second opening marker marks a wrong choice.
                                blnIsCorrect = StringStartsWith(strSolutionWord, Utilities.DecodeBase64Text("ewAjAA=="))
                                ' Removes all four marker texts and then trims, leaving only the
                                ' visible answer text.
                                strSolutionWord = CStr(TrimString(ReplaceString(ReplaceString(ReplaceString(ReplaceString(strSolutionWord, Utilities.DecodeBase64Text("ewAjAA=="), ""), Utilities.DecodeBase64Text("IwB9AA=="), ""), Utilities.DecodeBase64Text("ewA+AA=="), ""), Utilities.DecodeBase64Text("PAB9AA=="), "")))
                                If GetStringLength3(strSolutionWord) > 0 Then
                                    ' Counted separately from intCounterL so that an entry that is
                                    ' empty after stripping leaves no hidden slot between visible
                                    ' answers; if the second pick is empty, the third pick fills
                                    ' slot 2.
                                    intNumAnswer = intNumAnswer + 1
                                    Select Case intNumAnswer
                                        Case 1
                                            SetControlVisibleB2(GetAnswerCheck1E(Me), True)
                                            SetControlVisibleB2(GetAnswerLabel1D(Me), True)
                                            SetControlText4(GetAnswerLabel1D(Me), strSolutionWord)
                                            ' The check box's tag carries whether this answer is
                                            ' correct.
                                            SetControlTagB(GetAnswerCheck1E(Me), blnIsCorrect)
                                        Case 2
                                            SetControlVisibleB2(GetAnswerCheck2D(Me), True)
                                            SetControlVisibleB2(GetAnswerLabel2D(Me), True)
                                            SetControlText4(GetAnswerLabel2D(Me), strSolutionWord)
                                            SetControlTagB(GetAnswerCheck2D(Me), blnIsCorrect)
                                        Case 3
                                            SetControlVisibleB2(GetAnswerCheck3D(Me), True)
                                            SetControlVisibleB2(GetAnswerLabel3D(Me), True)
                                            SetControlText4(GetAnswerLabel3D(Me), strSolutionWord)
                                            SetControlTagB(GetAnswerCheck3D(Me), blnIsCorrect)
                                        Case 4
                                            SetControlVisibleB2(GetAnswerCheck4D(Me), True)
                                            SetControlVisibleB2(GetAnswerLabel4D(Me), True)
                                            SetControlText4(GetAnswerLabel4D(Me), strSolutionWord)
                                            SetControlTagB(GetAnswerCheck4D(Me), blnIsCorrect)
                                        Case 5
                                            SetControlVisibleB2(GetAnswerCheck5D(Me), True)
                                            SetControlVisibleB2(GetAnswerLabel5D(Me), True)
                                            SetControlText4(GetAnswerLabel5D(Me), strSolutionWord)
                                            SetControlTagB(GetAnswerCheck5D(Me), blnIsCorrect)
                                        Case 6
                                            SetControlVisibleB2(GetAnswerCheck6D(Me), True)
                                            SetControlVisibleB2(GetAnswerLabel6D(Me), True)
                                            SetControlText4(GetAnswerLabel6D(Me), strSolutionWord)
                                            SetControlTagB(GetAnswerCheck6D(Me), blnIsCorrect)
                                        Case 7
                                            SetControlVisibleB2(GetAnswerCheck7E(Me), True)
                                            SetControlVisibleB2(GetAnswerLabel7D(Me), True)
                                            SetControlText4(GetAnswerLabel7D(Me), strSolutionWord)
                                            SetControlTagB(GetAnswerCheck7E(Me), blnIsCorrect)
                                        Case 8
                                            SetControlVisibleB2(GetAnswerCheck8E(Me), True)
                                            SetControlVisibleB2(GetAnswerLabel8D(Me), True)
                                            SetControlText4(GetAnswerLabel8D(Me), strSolutionWord)
                                            SetControlTagB(GetAnswerCheck8E(Me), blnIsCorrect)
                                    End Select
                                End If
                            End If
                        End If
                    Next

                    ' Shown whenever the label passed the marker check and splitting produced any
                    ' entries, even if no answer slot was filled.
                    SetControlVisibleB2(GetChoicePanelC(Me), True)
                End If
            End If
        End Sub

#End Region


#Region "Tastatur"
        ''' <summary>
        ''' Left, Right and Return each choose one step routine. Left and Right are always marked
        ''' handled, Return only when a step routine ran.
        ''' </summary>
        Private Sub HandleKeyDown(ByVal oSender As Object, ByVal oE As KeyEventArgs)
            ' Left runs RunStepGaf while the input picture is visible and RunStepFzn otherwise.
            If GetKeyCode(oE) = Keys.Left Then
                If IsControlVisibleB(GetInputPicture3(Me)) Then
                    RunStepGaf(Me)
                Else
                    RunStepFzn(Me)
                End If
                SetKeyEventHandled(oE, True)
            End If

            If GetKeyCode(oE) = Keys.Right Then
                ' Right depends on whether the deck is active; otherwise RunStepFzp receives True
                ' and whether the card area's height is zero.
                If _deck.IsActive Then
                    RunStepFzq(Me)
                Else
                    RunStepFzp(Me, True, _cards.Height = 0)
                End If
                SetKeyEventHandled(oE, True)
            End If

            If GetKeyCode(oE) = Keys.Return Then
                ' Return behaves like Left while the input picture is visible.
                If IsControlVisibleB(GetInputPicture3(Me)) Then
                    RunStepGaf(Me)
                    SetKeyEventHandled(oE, True)
                Else
                    ' While a question is loaded and one of the answer check boxes has focus,
                    ' Enter is neither marked handled nor passed to RunStepFzn, so the key is left
                    ' to the focused check box.
                    If Not (_isLoaded And (IsControlFocused(GetAnswerCheck1F(Me)) OrElse IsControlFocused(GetAnswerCheck2E(Me)) OrElse IsControlFocused(GetAnswerCheck3E(Me)) OrElse IsControlFocused(GetAnswerCheck4E(Me)) OrElse IsControlFocused(GetAnswerCheck5E(Me)) OrElse IsControlFocused(GetAnswerCheck6E(Me)) OrElse IsControlFocused(GetAnswerCheck7F(Me)) OrElse IsControlFocused(GetAnswerCheck8F(Me)))) Then
                        RunStepFzn(Me)
                        SetKeyEventHandled(oE, True)
                    End If
                End If
            End If
        End Sub
#End Region


    End Class
End Namespace
