' Turns a card's label into up to eight answer choices, fills the form's paired answer text boxes
' and check boxes, and lays those boxes out. ParseSegments checks the trimmed label for one of
' several encoded marker pairs, passes the text through QueryReportSource with _store, splits what
' comes back into pieces, and fills the next free slot with each non-empty piece in order.
' UpdatePositions records the text boxes' tops while the first stored Y is still -100, and
' LayoutControls2 does nothing until that has happened. WrapText estimates how many lines a text
' box's words need and resizes the box. The SetStage handlers only set _focusedField to a fixed
' number.
Imports System.Data.SqlServerCe


Namespace Quiz
Partial Public Class MainForm
   Inherits System.Windows.Forms.Form

#Region "Declaration"
    ''' <summary>
    ''' Only the Y of each point is used, as the recorded top of the matching answer text box; a Y
    ''' of -100 in the first field means the tops have not been captured yet.
    ''' </summary>
    Private _answer1Location As Point
    Private _answer2Location As Point
    Private _answer3Location As Point
    Private _answer4Location As Point
    Private _answer5Location As Point
    Private _answer6Location As Point
    Private _answer7Location As Point
    Private _answer8Location As Point
#End Region


    ''' <summary>
    ''' Returns True only when the trimmed label starts with one of four recognised opening markers
    ''' and contains its closing marker far enough in; an empty or unmarked label returns False and
    ''' fills no slot.
    ''' </summary>
    Private Function ParseSegments(ByVal card As Domain.Card) As Boolean
        Dim answerText As String
        Dim hasGroup As Boolean = False
        Dim isList As Boolean = False
        Dim result As Boolean = False
        Dim pieces() As String
        Dim arrSeparators As Char()
        Dim choicesText As String
        Dim slot As Integer
        Dim choiceText As String
        Dim isCorrect As Boolean

        answerText = TrimStringAlt(card.Label)
        ' Runs before any test, so a label with no recognised group returns with the answer state
        ' still set to False.
        SetAnswerFormState(Me, False)

        If GetStringLengthRef(answerText) > 0 Then
            ' Two longer marker forms, each requiring its closing marker at index 3 or later; they
            ' set hasGroup but not isList.
            If (StringStartsWith(answerText, TextHelpers.DecodeBase64Unicode("ewAqACMA")) AndAlso StringIndexOf(answerText, TextHelpers.DecodeBase64Unicode("IwAqAH0A")) >= 3) OrElse (StringStartsWith(answerText, TextHelpers.DecodeBase64Unicode("ewAqAD4A")) AndAlso StringIndexOf(answerText, TextHelpers.DecodeBase64Unicode("PAAqAH0A")) >= 3) Then
                hasGroup = True
                result = True
            End If

            ' The two shorter forms need the closing marker at index 2 or later and mark the text
            ' as a list. The ElseIf is not guarded by hasGroup, so a label that matched a longer
            ' form can still be flagged as a list here if it also matches the second short form.
            If Not hasGroup AndAlso StringStartsWith(answerText, TextHelpers.DecodeBase64Unicode("ewAjAA==")) AndAlso StringIndexOf(answerText, TextHelpers.DecodeBase64Unicode("IwB9AA==")) >= 2 Then
                hasGroup = True
                result = True
                isList = True
            ElseIf StringStartsWith(answerText, TextHelpers.DecodeBase64Unicode("ewA+AA==")) AndAlso StringIndexOf(answerText, TextHelpers.DecodeBase64Unicode("PAB9AA==")) >= 2 Then
                hasGroup = True
                result = True
                isList = True
            End If
        End If

        ' For non-list text, two encoded markers are rewritten to shorter encoded strings before
        ' the lookup.
        If Not isList Then
            answerText = StringReplace(StringReplace(answerText, TextHelpers.DecodeBase64Unicode("ewAqAA=="), TextHelpers.DecodeBase64Unicode("ewA=")), TextHelpers.DecodeBase64Unicode("KgB9AA=="), TextHelpers.DecodeBase64Unicode("fQA="))
        End If

        ' Without a group, result is still False here and no slot is filled.
        If Not hasGroup Then
            Return result
        End If

        ' The same one-character closing marker is used as the split character for list text.
        arrSeparators = New Char() {ConvertStringToChar(TextHelpers.DecodeBase64Unicode("fQA="))}
        ' The choices are cut from what QueryReportSource returns, not from the label itself: from
        ' the first opening marker through the last closing marker, where the +1 keeps that last
        ' character.
        choicesText = QueryReportSource(_store, TrimStringAlt(answerText))
        choicesText = SubstringFrom(choicesText, StringIndexOf(choicesText, TextHelpers.DecodeBase64Unicode("ewA=")))
        choicesText = SubstringRange(choicesText, 0, StringLastIndexOf(choicesText, TextHelpers.DecodeBase64Unicode("fQA=")) + 1)

        ' List text is split on the single closing character. Otherwise separators are tried in
        ' order: an encoded literal, then closing plus CR (13) plus LF (10) plus opening, then
        ' with CR only, then with LF only, and finally closing directly followed by opening. Each
        ' of the first four must be found past index 1.
        If isList Then
            pieces = SplitStringByChars(choicesText, arrSeparators)
        ElseIf StringIndexOf(choicesText, TextHelpers.DecodeBase64Unicode("fQANAAoAewA=")) > 1 Then
            pieces = SplitStringVisualBasic(choicesText, TextHelpers.DecodeBase64Unicode("fQANAAoAewA="), -1, CompareMethod.Binary)
        ElseIf StringIndexOf(choicesText, ConcatFourObjects(TextHelpers.DecodeBase64Unicode("fQA="), ConvertCharToString(ConvertIntToChar(13)), ConvertCharToString(ConvertIntToChar(10)), TextHelpers.DecodeBase64Unicode("ewA="))) > 1 Then
            pieces = SplitStringVisualBasic(choicesText, ConcatFourObjects(TextHelpers.DecodeBase64Unicode("fQA="), ConvertCharToString(ConvertIntToChar(13)), ConvertCharToString(ConvertIntToChar(10)), TextHelpers.DecodeBase64Unicode("ewA=")), -1, CompareMethod.Binary)
        ElseIf StringIndexOf(choicesText, ConcatThreeStrings(TextHelpers.DecodeBase64Unicode("fQA="), ConvertCharToString(ConvertIntToChar(13)), TextHelpers.DecodeBase64Unicode("ewA="))) > 1 Then
            pieces = SplitStringVisualBasic(choicesText, ConcatThreeStrings(TextHelpers.DecodeBase64Unicode("fQA="), ConvertCharToString(ConvertIntToChar(13)), TextHelpers.DecodeBase64Unicode("ewA=")), -1, CompareMethod.Binary)
        ElseIf StringIndexOf(choicesText, ConcatThreeStrings(TextHelpers.DecodeBase64Unicode("fQA="), ConvertCharToString(ConvertIntToChar(10)), TextHelpers.DecodeBase64Unicode("ewA="))) > 1 Then
            pieces = SplitStringVisualBasic(choicesText, ConcatThreeStrings(TextHelpers.DecodeBase64Unicode("fQA="), ConvertCharToString(ConvertIntToChar(10)), TextHelpers.DecodeBase64Unicode("ewA=")), -1, CompareMethod.Binary)
        Else
            pieces = SplitStringVisualBasic(choicesText, TextHelpers.DecodeBase64Unicode("fQB7AA=="), -1, CompareMethod.Binary)
        End If

        If pieces.Length > 0 Then
            slot = 0
            choiceText = ""
            ' Splitting removes the marker characters at each cut. Pieces longer than three
            ' characters get the opening or closing marker put back, so the correct-choice prefix
            ' test and the marker stripping below see whole groups.
            For pieceIndex As Integer = 0 To pieces.Length - 1
                pieces(pieceIndex) = TrimStringAlt(pieces(pieceIndex))
                If GetStringLengthRef(pieces(pieceIndex)) > 0 Then
                    If GetStringLengthRef(pieces(pieceIndex)) > 3 AndAlso Not StringStartsWith(pieces(pieceIndex), TextHelpers.DecodeBase64Unicode("ewA=")) Then
                        pieces(pieceIndex) = ConcatTwoObjects(TextHelpers.DecodeBase64Unicode("ewA="), pieces(pieceIndex))
                    End If
                    If GetStringLengthRef(pieces(pieceIndex)) > 3 AndAlso Not StringEndsWith(pieces(pieceIndex), TextHelpers.DecodeBase64Unicode("fQA=")) Then
                        pieces(pieceIndex) = ConcatTwoObjects(pieces(pieceIndex), TextHelpers.DecodeBase64Unicode("fQA="))
                    End If

                    isCorrect = StringStartsWith(pieces(pieceIndex), TextHelpers.DecodeBase64Unicode("ewAjAA=="))
                    choiceText = TrimStringAlt(StringReplace(StringReplace(StringReplace(StringReplace(pieces(pieceIndex), TextHelpers.DecodeBase64Unicode("ewAjAA=="), ""), TextHelpers.DecodeBase64Unicode("IwB9AA=="), ""), TextHelpers.DecodeBase64Unicode("ewA+AA=="), ""), TextHelpers.DecodeBase64Unicode("PAB9AA=="), ""))

                    ' The slot only advances for non-empty choices, so blank pieces leave no gaps.
                    ' For pieces "", "A", "B", A fills slot 1 and B fills slot 2. Any ninth or
                    ' later choice has no Case and is dropped.
                    If GetStringLengthRef(choiceText) > 0 Then
                        slot = slot + 1
                        Select Case slot
                            Case 1
                                SetControlTextRef3(GetAnswerText1Ref3(Me), choiceText)
                                SetCheckBoxCheckedRef(GetAnswerCheck1Ref3(Me), isCorrect)
                            Case 2
                                SetControlTextRef3(GetAnswerText2Ref4(Me), choiceText)
                                SetCheckBoxCheckedRef(GetAnswerCheck2Ref3(Me), isCorrect)
                            Case 3
                                SetControlTextRef3(GetAnswerText3Ref4(Me), choiceText)
                                SetCheckBoxCheckedRef(GetAnswerCheck3Ref3(Me), isCorrect)
                            Case 4
                                SetControlTextRef3(GetAnswerText4Ref4(Me), choiceText)
                                SetCheckBoxCheckedRef(GetAnswerCheck4Ref3(Me), isCorrect)
                            Case 5
                                SetControlTextRef3(GetAnswerText5Ref4(Me), choiceText)
                                SetCheckBoxCheckedRef(GetAnswerCheck5Ref3(Me), isCorrect)
                            Case 6
                                SetControlTextRef3(GetAnswerText6Ref4(Me), choiceText)
                                SetCheckBoxCheckedRef(GetAnswerCheck6Ref3(Me), isCorrect)
                            Case 7
                                SetControlTextRef3(GetAnswerText7Ref4(Me), choiceText)
                                SetCheckBoxCheckedRef(GetAnswerCheck7Ref3(Me), isCorrect)
                            Case 8
                                SetControlTextRef3(GetAnswerText8Ref4(Me), choiceText)
                                SetCheckBoxCheckedRef(GetAnswerCheck8Ref3(Me), isCorrect)
                        End Select
                    End If
                End If
            Next
            ' Reached whenever the split produced at least one piece, even if every piece turned
            ' out empty.
            SetAnswerFormState(Me, True)
        End If

        Return result
    End Function

    ''' <summary>
    ''' The SetStage handlers and their ByKey twins have identical bodies; each pair sets
    ''' _focusedField to the same value from 2 to 9.
    ''' </summary>
    Private Sub SetStageTwo(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _focusedField = 2
    End Sub

    Private Sub SetStageThree(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _focusedField = 3
    End Sub

    Private Sub SetStageFour(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _focusedField = 4
    End Sub

    Private Sub SetStageFive(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _focusedField = 5
    End Sub

    Private Sub SetStageSix(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _focusedField = 6
    End Sub

    Private Sub SetStageSeven(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _focusedField = 7
    End Sub

    Private Sub SetStageEight(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _focusedField = 8
    End Sub

    Private Sub SetStageNine(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _focusedField = 9
    End Sub

    Private Sub SetStageTwoByKey(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _focusedField = 2
    End Sub

    Private Sub SetStageThreeByKey(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _focusedField = 3
    End Sub

    Private Sub SetStageFourByKey(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _focusedField = 4
    End Sub

    Private Sub SetStageFiveByKey(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _focusedField = 5
    End Sub

    Private Sub SetStageSixByKey(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _focusedField = 6
    End Sub

    Private Sub SetStageSevenByKey(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _focusedField = 7
    End Sub

    Private Sub SetStageEightByKey(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _focusedField = 8
    End Sub

    Private Sub SetStageNineByKey(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _focusedField = 9
    End Sub

    ''' <summary>
    ''' Captures the current tops once. After that, _answer1Location.Y no longer holds -100, unless
    ''' the first box's top is itself -100. X values are never set.
    ''' </summary>
    Private Sub UpdatePositions()
        If _answer1Location.Y = -100 Then
            _answer1Location.Y = GetControlTop3(GetAnswerText1Ref4(Me))
            _answer2Location.Y = GetControlTop3(GetAnswerText2Ref5(Me))
            _answer3Location.Y = GetControlTop3(GetAnswerText3Ref5(Me))
            _answer4Location.Y = GetControlTop3(GetAnswerText4Ref5(Me))
            _answer5Location.Y = GetControlTop3(GetAnswerText5Ref5(Me))
            _answer6Location.Y = GetControlTop3(GetAnswerText6Ref5(Me))
            _answer7Location.Y = GetControlTop3(GetAnswerText7Ref5(Me))
            _answer8Location.Y = GetControlTop3(GetAnswerText8Ref5(Me))
        End If

    End Sub

    ''' <summary>
    ''' Without captured tops, this method would move every box to the stored placeholder Y, so it
    ''' exits instead.
    ''' </summary>
    Private Sub LayoutControls2()
        If _answer1Location.Y = -100 Then
            Exit Sub
        End If

        Dim iHeight As Integer
        ' Every answer text box is given the first check box's height.
        iHeight = GetControlHeight5(GetAnswerCheck1Ref4(Me))

        SetControlHeight4(GetAnswerText1Ref5(Me), iHeight)
        SetControlHeight4(GetAnswerText2Ref6(Me), iHeight)
        SetControlHeight4(GetAnswerText3Ref6(Me), iHeight)
        SetControlHeight4(GetAnswerText4Ref6(Me), iHeight)
        SetControlHeight4(GetAnswerText5Ref6(Me), iHeight)
        SetControlHeight4(GetAnswerText6Ref6(Me), iHeight)
        SetControlHeight4(GetAnswerText7Ref6(Me), iHeight)
        SetControlHeight4(GetAnswerText8Ref6(Me), iHeight)

        ' The panel is scrolled back to its origin before the stored tops are applied, so they are
        ' set against the unscrolled layout.
        SetAutoScrollPosition(GetMultipleChoicePanelRef(Me), New Point(0, 0))
        RefreshControl3(GetMultipleChoicePanelRef(Me))

        SetControlTop3(GetAnswerText1Ref5(Me), _answer1Location.Y)
        SetControlTop3(GetAnswerText2Ref6(Me), _answer2Location.Y)
        SetControlTop3(GetAnswerText3Ref6(Me), _answer3Location.Y)
        SetControlTop3(GetAnswerText4Ref6(Me), _answer4Location.Y)
        SetControlTop3(GetAnswerText5Ref6(Me), _answer5Location.Y)
        SetControlTop3(GetAnswerText6Ref6(Me), _answer6Location.Y)
        SetControlTop3(GetAnswerText7Ref6(Me), _answer7Location.Y)
        SetControlTop3(GetAnswerText8Ref6(Me), _answer8Location.Y)

        ' Each check box sits one pixel below the top of its text box.
        SetControlTop3(GetAnswerCheck1Ref4(Me), GetControlTopRef(GetAnswerText1Ref5(Me)) + 1)
        SetControlTop3(GetAnswerCheck2Ref4(Me), GetControlTopRef(GetAnswerText2Ref6(Me)) + 1)
        SetControlTop3(GetAnswerCheck3Ref4(Me), GetControlTopRef(GetAnswerText3Ref6(Me)) + 1)
        SetControlTop3(GetAnswerCheck4Ref4(Me), GetControlTopRef(GetAnswerText4Ref6(Me)) + 1)
        SetControlTop3(GetAnswerCheck5Ref4(Me), GetControlTopRef(GetAnswerText5Ref6(Me)) + 1)
        SetControlTop3(GetAnswerCheck6Ref4(Me), GetControlTopRef(GetAnswerText6Ref6(Me)) + 1)
        SetControlTop3(GetAnswerCheck7Ref4(Me), GetControlTopRef(GetAnswerText7Ref6(Me)) + 1)
        SetControlTop3(GetAnswerCheck8Ref4(Me), GetControlTopRef(GetAnswerText8Ref6(Me)) + 1)

    End Sub

#Region "Text based wrap"
    'text based wrap
    Private Function WrapText(ByRef tb As TextBox) As Boolean

        Dim heightChanged As Boolean = False
        Dim Graphic1 As Graphics
        Dim measureImage As Image
        Dim word() As String
        Dim lines As Integer
        Dim texth As Integer
        Dim ssize As SizeF 'Size of a space
        Dim csize As SizeF 'Size of current string
        Dim cwidth As Single
        Dim word_index As Integer

        ' texth first holds the first check box's height; it is reused below as the padding base
        ' and as the minimum height.
        texth = GetControlHeightRef(GetAnswerCheck1Ref5(Me))
        csize = New SizeF()
        ' Text is measured on a Graphics built from the first image in the answer image list, so
        ' no on-screen surface is needed.
        measureImage = GetImageAt2(GetImages(GetAnswerImages(Me)), 0)
        Graphic1 = CreateGraphicsFromImage(measureImage)
        ssize = MeasureText(Graphic1, TextHelpers.DecodeBase64Unicode("IAA="), GetFont(tb))
        word = SplitText(GetText(tb), New Char() {" "c})

        cwidth = 0
        lines = 1
        For word_index = 0 To word.Length - 1
            csize = MeasureText(Graphic1, word(word_index), GetFont(tb))

            ' The first branch applies when the word and a trailing space fit. The second applies
            ' when the word fits only without its space: the line ends, unless this is the last
            ' word. Otherwise the word starts a new line. Example: width 100, space 5, three
            ' 40-wide words: 45, then 90; the third fails both tests, so cwidth becomes 45 and
            ' lines becomes 2.
            If cwidth + csize.Width + ssize.Width <= GetWidth(tb) Then
                cwidth += csize.Width + ssize.Width
            ElseIf cwidth + csize.Width <= GetWidth(tb) Then
                If word_index <> word.Length - 1 Then
                    cwidth = 0
                    lines = lines + 1
                End If
            Else
                cwidth = csize.Width + ssize.Width
                lines = lines + 1
            End If
        Next
        ' The Graphics and the image are released once every word has been measured.
        Graphic1.Dispose()
        measureImage.Dispose()

        ' The line count is multiplied by the height of the last measured word, plus 40% of the
        ' check box height. Example: 2 lines × 13 + 20 × 0.4 = 34.
        texth = CInt(RoundValue4(lines * csize.Height + texth * 0.4))

        ' The comparison uses the unclamped value, so a box already at the minimum height still
        ' reports a change when texth is smaller.
        If texth <> GetControlHeightRef(tb) Then
            heightChanged = True
        End If

        ' The height never falls below the first check box's height.
        If texth <= GetControlHeightRef(GetAnswerCheck1Ref5(Me)) Then
            SetHeight(tb, GetControlHeightRef(GetAnswerCheck1Ref5(Me)))
        Else
            SetHeight(tb, texth)
        End If

        Return heightChanged
    End Function
#End Region

End Class
End Namespace
