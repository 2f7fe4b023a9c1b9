' Turns a choice-question label from the user settings into up to eight shuffled answer rows, and
' handles the layout of those rows. ReflowText checks the label's leading and trailing markers to
' decide whether it is a choice question. It then pulls the question content through
' InvokeBtLookup, splits it into marked items and fills the numbered checkbox/textbox pairs,
' storing whether each item is marked in the checkbox Tag. SetAnchorPositions records the original
' top of each of the eight answer boxes while _startPoint.Y still holds the -100 sentinel.
' PlaceControls does nothing until that has happened, and then puts the rows back at those tops.
' TryWrapLines estimates how many lines a textbox's words wrap into and grows its height to match.
Namespace Quiz
    Partial Public Class QuizForm
        Inherits Form

        Private Sub ReflowText(ByVal settings As Catalog.UserSettings)
            Dim labelText As String
            Dim useCharSplit As Boolean
            Dim items As String()
            Dim separators As Char()
            Dim content As String
            Dim order As Integer()
            Dim pick, count As Integer
            Dim generator As Random
            Dim itemText As String
            Dim i, j As Integer
            Dim isMarked As Boolean
            Dim screenBounds As Rectangle
            Dim isRotated As Boolean

            labelText = TrimString(settings.Label)
            useCharSplit = False
            ' The flag is cleared before any test, so every early exit below leaves the form in
            ' the "not a choice question" state.
            _isAnswerChecked = False
            ' These two calls run for every label, including ones that are rejected at the next
            ' exit, so whatever they reset happens before the label is inspected.
            CallDkkWithFlag(Me, False)
            CallDkj(Me)
            If GetStringLength(labelText) > 0 Then
                ' A label qualifies only if it starts with one of two opening markers and has the
                ' matching closing marker at index 3 or later.
                If StringStartsWith(labelText, Utilities.DecodeBase64Text("ewAqACMA")) AndAlso StringIndexOf(labelText, Utilities.DecodeBase64Text("IwAqAH0A")) >= 3 Then
                    _isAnswerChecked = True
                ElseIf StringStartsWith(labelText, Utilities.DecodeBase64Text("ewAqAD4A")) AndAlso StringIndexOf(labelText, Utilities.DecodeBase64Text("PAAqAH0A")) >= 3 Then
                    _isAnswerChecked = True
                End If
                ' This second pair of markers uses an index threshold of 2 and also turns on
                ' single-character splitting. The ElseIf is evaluated even when the first test
                ' already matched, so a label that starts with the second opening marker ends with
                ' useCharSplit set either way.
                If Not _isAnswerChecked AndAlso StringStartsWith(labelText, Utilities.DecodeBase64Text("ewAjAA==")) AndAlso StringIndexOf(labelText, Utilities.DecodeBase64Text("IwB9AA==")) >= 2 Then
                    _isAnswerChecked = True
                    useCharSplit = True
                ElseIf StringStartsWith(labelText, Utilities.DecodeBase64Text("ewA+AA==")) AndAlso StringIndexOf(labelText, Utilities.DecodeBase64Text("PAB9AA==")) >= 2 Then
                    _isAnswerChecked = True
                    useCharSplit = True
                End If
            End If
            ' When splitting by string, the longer marker pairs are collapsed to the single
            ' opening and closing markers, so the later searches for those markers see one form.
            If Not useCharSplit Then
                labelText = StringReplace(StringReplace(labelText, Utilities.DecodeBase64Text("ewAqAA=="), Utilities.DecodeBase64Text("ewA=")), Utilities.DecodeBase64Text("KgB9AA=="), Utilities.DecodeBase64Text("fQA="))
            End If
            screenBounds = GetScreenBounds(GetPrimaryScreen2())
            isRotated = screenBounds.Width = GetScreenBounds(GetPrimaryScreen2()).Height
            ' A label that is not a choice question stops here, after the reset calls above and
            ' without touching the answer panel.
            If Not _isAnswerChecked Then
                Exit Sub
            End If

            separators = New Char() {ToCharValue(Utilities.DecodeBase64Text("fQA="))}
            ' The looked-up content is cut to run from the first opening marker through the last
            ' closing marker; the +1 on the next step keeps that closing character in the result.
            content = InvokeBtLookup(_campaign, TrimString(labelText))
            content = SubstringFrom(content, StringIndexOf(content, Utilities.DecodeBase64Text("ewA=")))
            content = SubstringRange(content, 0, StringLastIndexOf(content, Utilities.DecodeBase64Text("fQA=")) + 1)
            ' The delimiter forms are tried in a fixed order, and each must be found past index 1.
            ' The encoded delimiter comes first, then closing + CR + LF + opening, then CR only,
            ' then LF only, and finally the closing and opening markers with nothing between them.
            ' Testing CR+LF before the single CR or LF keeps a stray line-feed out of the items.
            If useCharSplit Then
                items = SplitByChars(content, separators)
            ElseIf StringIndexOf(content, Utilities.DecodeBase64Text("fQANAAoAewA=")) > 1 Then
                items = SplitByString(content, Utilities.DecodeBase64Text("fQANAAoAewA="), -1, CompareMethod.Binary)
            ElseIf StringIndexOf(content, ConcatFour(Utilities.DecodeBase64Text("fQA="), ToStringFromChar(ToCharFromCode(13)), ToStringFromChar(ToCharFromCode(10)), Utilities.DecodeBase64Text("ewA="))) > 1 Then
                items = SplitByString(content, ConcatFour(Utilities.DecodeBase64Text("fQA="), ToStringFromChar(ToCharFromCode(13)), ToStringFromChar(ToCharFromCode(10)), Utilities.DecodeBase64Text("ewA=")), -1, CompareMethod.Binary)
            ElseIf StringIndexOf(content, ConcatThree(Utilities.DecodeBase64Text("fQA="), ToStringFromChar(ToCharFromCode(13)), Utilities.DecodeBase64Text("ewA="))) > 1 Then
                items = SplitByString(content, ConcatThree(Utilities.DecodeBase64Text("fQA="), ToStringFromChar(ToCharFromCode(13)), Utilities.DecodeBase64Text("ewA=")), -1, CompareMethod.Binary)
            ElseIf StringIndexOf(content, ConcatThree(Utilities.DecodeBase64Text("fQA="), ToStringFromChar(ToCharFromCode(10)), Utilities.DecodeBase64Text("ewA="))) > 1 Then
                items = SplitByString(content, ConcatThree(Utilities.DecodeBase64Text("fQA="), ToStringFromChar(ToCharFromCode(10)), Utilities.DecodeBase64Text("ewA=")), -1, CompareMethod.Binary)
            Else
                items = SplitByString(content, Utilities.DecodeBase64Text("fQB7AA=="), -1, CompareMethod.Binary)
            End If
            ' With no pieces there is nothing to show, and the panel stays hidden.
            If items.Length <= 0 Then
                Exit Sub
            End If

            count = 0
            generator = New Random()
            pick = 0
            order = New Integer() {-1, -1, -1, -1, -1, -1, -1, -1}
            itemText = ""
            ' Each piece is trimmed and, if longer than 3 characters, has the opening and closing
            ' markers added where missing. Only pieces that start with one of the two item
            ' prefixes and are longer than 4 characters are kept, packed in place at the front.
            ' For example, pieces [x, y, z] where only z qualifies leave items(0)=z and count=1.
            For i = 0 To items.Length - 1
                items(i) = TrimString(items(i))
                If GetStringLength(items(i)) > 0 Then
                    If GetStringLength(items(i)) > 3 AndAlso Not StringStartsWith(items(i), Utilities.DecodeBase64Text("ewA=")) Then
                        items(i) = ConcatTwo(Utilities.DecodeBase64Text("ewA="), items(i))
                    End If
                    If GetStringLength(items(i)) > 3 AndAlso Not StringEndsWith(items(i), Utilities.DecodeBase64Text("fQA=")) Then
                        items(i) = ConcatTwo(items(i), Utilities.DecodeBase64Text("fQA="))
                    End If
                    If StringStartsWith(items(i), Utilities.DecodeBase64Text("ewAjAA==")) Or StringStartsWith(items(i), Utilities.DecodeBase64Text("ewA+AA==")) Then
                        itemText = items(i)
                        If GetStringLength(itemText) > 4 Then
                            items(count) = TrimString(items(i))
                            count += 1
                        End If
                    End If
                End If
            Next
            ' The array is cut to the kept count; when count is 0, New String(-1) {} is a
            ' zero-length array and the loop below does nothing.
            items = CopyArrayValues(items, New String(count - 1) {})

            ' count is reused here as the number of the next visible slot, separate from the item
            ' index j.
            count = 0
            For j = 0 To items.Length - 1
                ' order has eight entries and there are eight slots, so items past the eighth are
                ' never shown.
                If j > order.Length - 1 Then
                    Exit For
                End If
                ' Indices are drawn by rejection until the value differs from every index already
                ' placed. The -1 starting values never match, and while j is below items.Length an
                ' unused index always exists, so the loop ends. Three items, for example, come out
                ' as some ordering of 0, 1 and 2. With a single item, pick stays 0 and that item
                ' fills slot 1.
                If items.Length > 1 Then
                    RandomizeSeed()
                    Do
                        pick = RandomNext(generator, 0, items.Length)
                        If pick > items.Length - 1 Then
                            pick = items.Length - 1
                        End If
                    Loop Until pick <> order(0) And pick <> order(1) And pick <> order(2) And pick <> order(3) And pick <> order(4) And pick <> order(5) And pick <> order(6) And pick <> order(7)
                End If
                order(j) = pick
                If order(j) >= 0 And order(j) < items.Length Then
                    If GetStringLength(items(order(j))) > 0 Then
                        itemText = items(order(j))
                        ' isMarked is true only for items with the first prefix, and it is stored
                        ' as the checkbox Tag for later answer checking. The item markers are then
                        ' stripped from the displayed text.
                        isMarked = StringStartsWith(itemText, Utilities.DecodeBase64Text("ewAjAA=="))
                        itemText = TrimString(StringReplace(StringReplace(StringReplace(StringReplace(itemText, Utilities.DecodeBase64Text("ewAjAA=="), ""), Utilities.DecodeBase64Text("IwB9AA=="), ""), Utilities.DecodeBase64Text("ewA+AA=="), ""), Utilities.DecodeBase64Text("PAB9AA=="), ""))
                        ' An item that is empty after stripping uses no slot, so the filled slots
                        ' stay contiguous from 1.
                        If GetStringLength(itemText) > 0 Then
                            count += 1
                            Select Case count
                                Case 1
                                    SetControlVisibleAlt(GetCheckBox1Alt3(Me), True)
                                    SetControlVisibleAlt(GetTextBox1Alt3(Me), True)
                                    SetControlTextAlt(GetTextBox1Alt3(Me), itemText)
                                    SetControlTagAlt(GetCheckBox1Alt3(Me), isMarked)
                                Case 2
                                    SetControlVisibleAlt(GetCheckBox2Alt3(Me), True)
                                    SetControlVisibleAlt(GetTextBox2Alt3(Me), True)
                                    SetControlTextAlt(GetTextBox2Alt3(Me), itemText)
                                    SetControlTagAlt(GetCheckBox2Alt3(Me), isMarked)
                                Case 3
                                    SetControlVisibleAlt(GetCheckBox3Alt3(Me), True)
                                    SetControlVisibleAlt(GetTextBox3Alt3(Me), True)
                                    SetControlTextAlt(GetTextBox3Alt3(Me), itemText)
                                    SetControlTagAlt(GetCheckBox3Alt3(Me), isMarked)
                                Case 4
                                    SetControlVisibleAlt(GetCheckBox4Alt3(Me), True)
                                    SetControlVisibleAlt(GetTextBox4Alt3(Me), True)
                                    SetControlTextAlt(GetTextBox4Alt3(Me), itemText)
                                    SetControlTagAlt(GetCheckBox4Alt3(Me), isMarked)
                                Case 5
                                    SetControlVisibleAlt(GetCheckBox5Alt3(Me), True)
                                    SetControlVisibleAlt(GetTextBox5Alt3(Me), True)
                                    SetControlTextAlt(GetTextBox5Alt3(Me), itemText)
                                    SetControlTagAlt(GetCheckBox5Alt3(Me), isMarked)
                                Case 6
                                    SetControlVisibleAlt(GetCheckBox6Alt4(Me), True)
                                    SetControlVisibleAlt(GetTextBox6Alt4(Me), True)
                                    SetControlTextAlt(GetTextBox6Alt4(Me), itemText)
                                    SetControlTagAlt(GetCheckBox6Alt4(Me), isMarked)
                                Case 7
                                    SetControlVisibleAlt(GetCheckBox7Alt4(Me), True)
                                    SetControlVisibleAlt(GetTextBox7Alt4(Me), True)
                                    SetControlTextAlt(GetTextBox7Alt4(Me), itemText)
                                    SetControlTagAlt(GetCheckBox7Alt4(Me), isMarked)
                                Case 8
                                    SetControlVisibleAlt(GetCheckBox8Alt4(Me), True)
                                    SetControlVisibleAlt(GetTextBox8Alt4(Me), True)
                                    SetControlTextAlt(GetTextBox8Alt4(Me), itemText)
                                    SetControlTagAlt(GetCheckBox8Alt4(Me), isMarked)
                            End Select
                        End If
                    End If
                End If
            Next
            ' Only after all slots are filled is the form refreshed and the choice panel shown and
            ' brought to the front.
            RefreshControl3(Me)
            CallDkp(Me)
            SetControlVisibleAlt(GetMultipleChoicePanelAlt2(Me), True)
            BringControlToFront4(GetMultipleChoicePanelAlt2(Me))
        End Sub

        ''' <summary>
        ''' The Y of eight point fields is used to hold each answer box's design-time top. The -100
        ''' sentinel means "not yet captured", so this copies the values only once, and only while
        ''' the sentinel is still in place.
        ''' </summary>
        Private Sub SetAnchorPositions()
            If _startPoint.Y = -100 Then
                _startPoint.Y = GetControlTop(GetAnswerBox1(Me))
                _endPoint.Y = GetControlTop(GetAnswerBox2(Me))
                _bottomAnchor.Y = GetControlTop(GetAnswerBox3(Me))
                _explodeEndPoint.Y = GetControlTop(GetAnswerBox4(Me))
                _footerAnchor.Y = GetControlTop(GetAnswerBox5(Me))
                _implodeEndPoint.Y = GetControlTop(GetAnswerBox6(Me))
                _pictureOrigin.Y = GetControlTop(GetAnswerBox7(Me))
                _pictureTarget.Y = GetControlTop(GetAnswerBox8(Me))
            End If
        End Sub

        ''' <summary>
        ''' The positions captured by SetAnchorPositions are required here; until then this returns
        ''' and leaves the layout unchanged.
        ''' </summary>
        Private Sub PlaceControls()
            Dim rowHeight As Integer
            If _startPoint.Y = -100 Then
                Return
            End If
            ' Every answer box is given the height of the first answer check, so all rows share
            ' one height.
            rowHeight = GetControlHeight5(GetAnswerCheck1(Me))
            SetControlHeight4(GetAnswerBox1Alt(Me), rowHeight)
            SetControlHeight4(GetAnswerBox2Alt(Me), rowHeight)
            SetControlHeight4(GetAnswerBox3Alt(Me), rowHeight)
            SetControlHeight4(GetAnswerBox4Alt(Me), rowHeight)
            SetControlHeight4(GetAnswerBox5Alt(Me), rowHeight)
            SetControlHeight4(GetAnswerBox6Alt(Me), rowHeight)
            SetControlHeight4(GetAnswerBox7Alt(Me), rowHeight)
            SetControlHeight4(GetAnswerBox8Alt(Me), rowHeight)
            ' The panel is scrolled back to its origin before tops are set. WinForms measures a
            ' child's Top from the current scroll position, so this makes the saved tops land
            ' where they were originally.
            SetScrollPosition(GetAnswerPanel(Me), New Point(0, 0))
            RefreshControl4(GetAnswerPanel(Me))
            SetControlTop3(GetAnswerBox1Alt(Me), _startPoint.Y)
            SetControlTop3(GetAnswerBox2Alt(Me), _endPoint.Y)
            SetControlTop3(GetAnswerBox3Alt(Me), _bottomAnchor.Y)
            SetControlTop3(GetAnswerBox4Alt(Me), _explodeEndPoint.Y)
            SetControlTop3(GetAnswerBox5Alt(Me), _footerAnchor.Y)
            SetControlTop3(GetAnswerBox6Alt(Me), _implodeEndPoint.Y)
            SetControlTop3(GetAnswerBox7Alt(Me), _pictureOrigin.Y)
            SetControlTop3(GetAnswerBox8Alt(Me), _pictureTarget.Y)
            ' Each check is placed 1 pixel below the top of its box, so they stay aligned after
            ' the boxes move.
            SetControlTop3(GetAnswerCheck1(Me), GetControlTop2(GetAnswerBox1Alt(Me)) + 1)
            SetControlTop3(GetAnswerCheck2(Me), GetControlTop2(GetAnswerBox2Alt(Me)) + 1)
            SetControlTop3(GetAnswerCheck3(Me), GetControlTop2(GetAnswerBox3Alt(Me)) + 1)
            SetControlTop3(GetAnswerCheck4(Me), GetControlTop2(GetAnswerBox4Alt(Me)) + 1)
            SetControlTop3(GetAnswerCheck5(Me), GetControlTop2(GetAnswerBox5Alt(Me)) + 1)
            SetControlTop3(GetAnswerCheck6(Me), GetControlTop2(GetAnswerBox6Alt(Me)) + 1)
            SetControlTop3(GetAnswerCheck7(Me), GetControlTop2(GetAnswerBox7Alt(Me)) + 1)
            SetControlTop3(GetAnswerCheck8(Me), GetControlTop2(GetAnswerBox8Alt(Me)) + 1)
        End Sub

        ''' <summary>
        ''' Simulates greedy word wrapping with text measured on a Graphics taken from the first
        ''' image-list image. It sets the textbox height to the line count times 1.25 times the
        ''' measured word height, with the first answer check's height as the floor. It returns True
        ''' when the computed height differs from the box's height before the call, even if the
        ''' floor is what gets applied.
        ''' </summary>
        Private Function TryWrapLines(ByRef textBox As TextBox) As Boolean
            Dim changed As Boolean
            Dim g As Graphics
            Dim img As Image
            Dim boxHeight As Integer
            Dim words As String()
            Dim lineCount As Integer
            Dim spaceSize As SizeF
            Dim lineWidth As Single
            Dim wordSize As SizeF
            Dim index As Integer

            boxHeight = GetControlHeightAlt(GetAnswerCheck1Alt2(Me))
            wordSize = New SizeF()
            img = GetImageAt(GetImages(GetImageList(Me)), 0)
            g = CreateGraphicsFromImage(img)
            spaceSize = MeasureTextSize(g, Utilities.DecodeBase64Text("IAA="), GetControlFont3(textBox))
            words = SplitText(GetControlTextAlt(textBox), New Char() {" "c})
            lineWidth = 0.0F
            lineCount = 1
            For index = 0 To words.Length - 1
                wordSize = MeasureTextSize(g, words(index), GetControlFont3(textBox))
                ' A word that fits along with a trailing space extends the line. One that fits
                ' only without the space ends the line, and the next line starts empty unless this
                ' is the last word. One that does not fit starts a new line holding its own width
                ' plus a space.
                If lineWidth + wordSize.Width + spaceSize.Width <= GetControlWidth5(textBox) Then
                    lineWidth += wordSize.Width + spaceSize.Width
                ElseIf lineWidth + wordSize.Width <= GetControlWidth5(textBox) Then
                    If index <> words.Length - 1 Then
                        lineWidth = 0.0F
                        lineCount += 1
                    End If
                Else
                    lineWidth = wordSize.Width + spaceSize.Width
                    lineCount += 1
                End If
            Next
            ' The Graphics is disposed before the image it was created from.
            g.Dispose()
            img.Dispose()
            ' wordSize is the size of the last measured word. With 3 lines and a height of 16,
            ' this gives 3 × (16 + 4) = 60. If no word is measured, wordSize stays at its zero
            ' default and the height falls to the floor below.
            boxHeight = CInt(RoundDouble(lineCount * (wordSize.Height + wordSize.Height * 0.25)))
            If boxHeight <> GetControlHeightAlt(textBox) Then
                changed = True
            End If
            If boxHeight > GetControlHeightAlt(GetAnswerCheck1Alt2(Me)) Then
                SetControlHeightAlt(textBox, boxHeight)
            Else
                SetControlHeightAlt(textBox, GetControlHeightAlt(GetAnswerCheck1Alt2(Me)))
            End If
            Return changed
        End Function

    End Class
End Namespace
