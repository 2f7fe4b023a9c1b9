Namespace Quiz
Partial Public Class QuizForm
    Inherits System.Windows.Forms.Form

#Region "Declaration"

#End Region

#Region "Methods"

    ''' <summary>
    ''' The early return at HasPendingItems leaves every counter and the card state as they were.
    ''' Otherwise the method does four things in order. It adjusts the shown level from the current
    ''' card. It resets the form state. It asks CreateAnswerHandle for coordinates for the chosen
    ''' direction. It then applies the Start state, which also locks the form in ApplyStep.
    ''' </summary>
    Private Sub LoadLevel(ByVal oTiype As Boolean)
        Dim oFillData As App.Grid.Coordinates

        If HasPendingItems(_campaign) Then
            Return
        End If

        If _answerChecker IsNot Nothing Then
            ' The shown level moves one step from the card's Retries. For example, Retries 3 shows
            ' 4 when oTiype is True and 2 when it is False. A False move only lowers values above
            ' 1, so Retries 1 stays 1 and 0 stays 0.
            If oTiype Then
                SetFormCounter(Me, _answerChecker.Retries + 1)
            ElseIf _answerChecker.Retries > 1 Then
                SetFormCounter(Me, _answerChecker.Retries - 1)
            Else
                SetFormCounter(Me, _answerChecker.Retries)
            End If
            RefreshControlFourth(Me)
        End If
        ResetFormStateAgain(Me)

        ' If CreateAnswerHandle throws, the exception is logged with a fixed message and the
        ' method returns before the Start state is applied. Whatever the steps above already set
        ' stays in place.
        Try
            oFillData = CreateAnswerHandle(_campaign, oTiype)
        Catch ex As Exception
            LogFormError(Me, ex, Utilities.DecodeBase64Text("RgBlAGgAbABlAHIAIABiAGUAaQBtACAAdgBlAHIAcwBjAGgAaQBlAGIAZQBuACAAZABlAHMAIABMAGUAdgBlAGwAcwAgAGUAaQBuAGUAcgAgAEsAYQByAHQAZQAuAA=="))
            Return
        End Try

        ' The Row and Column of the returned coordinates feed the two form counters, and only then
        ' is the card state switched to Start.
        SetFormCounter(Me, oFillData.Row)
        SetFormCounterAgain(Me, oFillData.Column)
        ApplyFormEventAgain(Me, CardState.Start)
        SetFormDisplayFlag(Me, False)
    End Sub

    ''' <summary>
    ''' The new state is stored before anything else, so _cardState changes even when the finished
    ''' check below returns early. The finish panel is placed at 0,0, sized to the form's own width
    ''' and height, and hidden on every call.
    ''' </summary>
    Private Sub ApplyStep(ByVal oMode As CardState)
        _cardState = oMode

        SetControlLeft(GetFinishPanel2(Me), 0)
        SetControlTop(GetFinishPanel2(Me), 0)
        SetControlWidth2(GetFinishPanel2(Me), GetControlWidth3(Me))
        SetControlHeight2(GetFinishPanel2(Me), GetControlHeight3(Me))
        SetControlVisible3(GetFinishPanel2(Me), False)

        ' When the campaign reports the item as finished, the menu texts and enabled flags keep
        ' their previous values.
        If IsItemFinishedAgain(_campaign) Then
            Return
        End If

        ' Each of the three handled states sets both menu texts and enables both items. Only Start
        ' also locks the form through SetFormLocked. Any other CardState value leaves the menus
        ' untouched.
        Select Case _cardState

            Case CardState.Question
                SetMenuText(GetMenuItem(Me), Utilities.DecodeBase64Text(""))
                SetMenuText(GetCancelMenuItem2(Me), Utilities.DecodeBase64Text("QQBiAGIAcgBlAGMAaABlAG4A"))
                SetMenuEnabled(GetCancelMenuItem2(Me), True)
                SetMenuEnabled(GetMenuItem(Me), True)

            Case CardState.Answer
                SetMenuText(GetMenuItem(Me), Utilities.DecodeBase64Text(""))
                SetMenuText(GetCancelMenuItem2(Me), Utilities.DecodeBase64Text(""))
                SetMenuEnabled(GetCancelMenuItem2(Me), True)
                SetMenuEnabled(GetMenuItem(Me), True)

            Case CardState.Start
                SetMenuText(GetMenuItem(Me), Utilities.DecodeBase64Text(""))
                SetMenuText(GetCancelMenuItem2(Me), Utilities.DecodeBase64Text("QQBiAGIAcgBlAGMAaABlAG4A"))
                SetFormLocked(Me, True)
                SetMenuEnabled(GetCancelMenuItem2(Me), True)
                SetMenuEnabled(GetMenuItem(Me), True)

        End Select
    End Sub

    ''' <summary>
    ''' The view is cleared first in every case: answer and question text, picture size, image and
    ''' tag, and the level timer. If _hasPendingChanges is False, the method stops there. Otherwise
    ''' the item at index 0 becomes the current card. Because i is never changed, the second counter
    ''' is always set to 0.
    ''' </summary>
    Private Sub RefreshLevelView()
        Dim i As Integer

        i = 0
        _isPictureVisible = False
        StartFormFlow(Me)
        SetControlTextAgain(GetAnswerTextbox(Me), "")
        SetTextBoxReadOnlyAgain(GetAnswerTextbox(Me), False)
        SetControlTextAgain(GetQuestionText2(Me), "")
        SetControlVisibleAgain(GetPictureInputAgain(Me), False)
        SetControlSize3(GetPictureInputAgain(Me), New Size(0, 0))
        SetPictureImage2(GetPictureInputAgain(Me), Nothing)
        SetControlTag2(GetPictureInputAgain(Me), Nothing)
        SetTimerEnabledThird(GetLevelTimer3(Me), False)
        ' Both colour calls target the same label, and the later one decides the result, so the
        ' label ends in the white colour.
        SetControlForeColor(GetLevelLabel2(Me), GetBlackColor2())
        SetControlForeColor(GetLevelLabel2(Me), GetWhiteColor())

        If Not _hasPendingChanges Then
            Exit Sub
        End If

        ' If the lookup or the cast throws, the error is logged and _answerChecker keeps whatever
        ' value it held before. The Nothing check below therefore only catches a card that was
        ' already absent.
        Try
            _answerChecker = CType(GetItemRef(_campaign, i), Catalog.UserSettings)
        Catch ex As Exception
            LogFormErrorAgain(Me, ex, Utilities.DecodeBase64Text("RgBlAGgAbABlAHIAIABiAGUAaQBtACAATABhAGQAZQBuACAAZABlAHIAIABuAOQAYwBoAHMAdABlAG4AIABLAGEAcgB0AGUALgA="))
        End Try

        ' With no current card, the menu item is emptied and disabled and both counters are zeroed
        ' before the method leaves.
        If _answerChecker Is Nothing Then
            SetMenuTextAgain(GetMenuItemAgain(Me), "")
            SetMenuEnabledAgain(GetMenuItemAgain(Me), False)
            SetFormCounterThird(Me, 0)
            SetFormCounterFourth(Me, 0)
            Exit Sub
        End If

        SetControlTextAgain(GetQuestionText2(Me), LookupAnswerAgain(_campaign, _answerChecker.Title))
        SetFormAnswerKind(Me, _answerChecker)
        RefreshControlFifth(Me)

        ' A Server text of 32 or more characters freezes the form and starts the picture delay
        ' timer, but only while the campaign has more items. For example, a 40-character value
        ' qualifies and a 31-character one does not.
        If GetTextLengthAgain(_answerChecker.Server) >= 32 Then
            If HasMoreItemsAgain(_campaign) Then
                _isFrozen = True
                SetTimerEnabledThird(GetPicDelayTimerAgain(Me), True)
            End If
        End If

        SetFormCounterThird(Me, _answerChecker.Retries)
        SetFormCounterFourth(Me, i)
        ApplyFormEventThird(Me, CardState.Question)

        ' The Question state is applied first. When the Domain text is 32 or more characters long
        ' and the campaign reports the item finished, the form then refreshes again and its state
        ' is set with False and True.
        If GetTextLengthAgain(_answerChecker.Domain) >= 32 AndAlso IsItemFinishedThird(_campaign) Then
            RefreshControlFifth(Me)
            SetFormStateThird(Me, False, True)
        End If

        FocusControlAgain(GetQuestionText2(Me))
    End Sub

    ''' <summary>
    ''' This is a lighter reload than RefreshLevelView. It clears only the question and answer text
    ''' boxes and loads item 0 through GetItemRefAgain. It takes the question text from FindFormItem
    ''' rather than LookupAnswerAgain, and it does no picture, timer or colour work.
    ''' </summary>
    Private Sub ReloadLevel()
        Dim i As Integer

        i = 0
        SetControlTextThird(GetAnswerTextAgain(Me), "")
        SetControlTextThird(GetQuestionTextAgain(Me), "")

        If Not _hasPendingChanges Then
            Exit Sub
        End If

        ' As in RefreshLevelView, a failed load is logged and the previous _answerChecker is kept.
        Try
            _answerChecker = CType(GetItemRefAgain(_campaign, i), Catalog.UserSettings)
        Catch ex As Exception
            LogFormErrorThird(Me, ex, Utilities.DecodeBase64Text("RgBlAGgAbABlAHIAIABiAGUAaQBtACAATABhAGQAZQBuACAAZABlAHIAIABuAOQAYwBoAHMAdABlAG4AIABLAGEAcgB0AGUALgA="))
        End Try

        If _answerChecker Is Nothing Then
            SetMenuTextThird(GetMenuItemThird(Me), "")
            SetMenuEnabledThird(GetMenuItemThird(Me), False)
            SetFormCounterFifth(Me, 0)
            SetFormCounterSixth(Me, 0)
            Exit Sub
        End If

        SetControlTextThird(GetQuestionTextAgain(Me), FindFormItem(Me, _answerChecker.Title))
        SetFormCounterFifth(Me, _answerChecker.Retries)
        SetFormCounterSixth(Me, i)
        ApplyFormEventFourth(Me, CardState.Question)
    End Sub

    ''' <summary>
    ''' A negative mode clears the level label text. Zero or more gives the fixed prefix followed by
    ''' the number, so 3 shows the prefix and "3". The level timer runs only when the mode is
    ''' exactly 6; every other value, negatives included, stops it.
    ''' </summary>
    Private Sub UpdateMessage(ByVal oMode As Integer)
        If oMode < 0 Then
            _answerText = ""
        Else
            _answerText = CStr(ConcatStrings(Utilities.DecodeBase64Text("TABlAHYAZQBsADoAIAA="), ConvertIntToText(oMode)))
        End If

        SetControlText4(GetLevelLabel3(Me), _answerText)
        SetTimerEnabled6(GetLevelTimer4(Me), oMode = 6)
    End Sub

    ''' <summary>
    ''' Both branches set the label text and colours in the same way. Values of 0 or below also call
    ''' InvokeStepWithCount with 3. Only exactly 0 empties and disables the second menu item and
    ''' runs the finish timer. For example, -1 invokes the step, leaves the menu alone and stops the
    ''' timer.
    ''' </summary>
    Private Sub UpdateTitle(ByVal oMode As Integer)
        If oMode > 0 Then
            _questionText = CStr(ConcatStrings2(Utilities.DecodeBase64Text(""), ConvertIntToText2(oMode)))
            SetControlText22(GetCardsToDoLabel(Me), _questionText)
            SetControlBackColor2(GetCardsToDoLabel(Me), GetThemeBackColor())
            SetControlForeColor2(GetCardsToDoLabel(Me), GetWhiteColor2())
        Else
            _questionText = CStr(ConcatStrings2(Utilities.DecodeBase64Text(""), ConvertIntToText2(oMode)))
            SetControlText22(GetCardsToDoLabel(Me), _questionText)
            SetControlBackColor2(GetCardsToDoLabel(Me), GetThemeBackColor())
            SetControlForeColor2(GetCardsToDoLabel(Me), GetWhiteColor2())
            InvokeStepWithCount(Me, 3)
        End If

        If oMode = 0 Then
            SetMenuItemText2(GetMenuItem2(Me), "")
            SetMenuItemEnabled(GetMenuItem2(Me), False)
        End If

        SetTimerEnabled23(GetFinishTimer3(Me), oMode = 0)
    End Sub

    ''' <summary>
    ''' The finish title is blanked first, so a mode outside 0 to 3 shows the panel with an empty
    ''' title and body. Modes 1 and 3 share one title but carry different body texts. In every case
    ''' the panel is made visible and brought to the front.
    ''' </summary>
    Private Sub ShowMessage(ByVal oMode As Integer)
        Dim s As String

        s = ""
        SetControlText32(GetFinishTitleLabel2(Me), "")

        Select Case oMode
            Case 0
                SetControlText32(GetFinishTitleLabel2(Me), Utilities.DecodeBase64Text("RwByAGEAdAB1AGwAYQB0AGkAbwBuACEA"))
                s = Utilities.DecodeBase64Text("UwBpAGUAIABoAGEAYgBlAG4AIABkAGkAZQBzAGUAIABMAGUAawB0AGkAbwBuACAAZQByAGYAbwBsAGcAcgBlAGkAYwBoACAAdwBpAGUAZABlAHIAaABvAGwAdAAuACAARQBzACAAcwB0AGUAaABlAG4AIABrAGUAaQBuAGUAIAB3AGUAaQB0AGUAcgBlAG4AIABMAGUAcgBuAGUAaQBuAGgAZQBpAHQAZQBuACAAbQBlAGgAcgAgAHoAdQByACAAQQBiAGYAcgBhAGcAZQAgAGEAbgAuAA==")

            Case 1
                SetControlText32(GetFinishTitleLabel2(Me), Utilities.DecodeBase64Text("QgByAGEAdgBvACEA"))
                s = Utilities.DecodeBase64Text("UwBpAGUAIABoAGEAYgBlAG4AIABkAGkAZQBzAGUAIABMAGUAawB0AGkAbwBuACAAZQByAGYAbwBsAGcAcgBlAGkAYwBoACAAdwBpAGUAZABlAHIAaABvAGwAdAAuACAARQBzACAAcwB0AGUAaABlAG4AIABuAG8AYwBoACAAdwBlAGkAdABlAHIAZQAgAEwAZQByAG4AZQBpAG4AaABlAGkAdABlAG4AIAB6AHUAcgAgAEEAYgBmAHIAYQBnAGUAIABhAG4ALgA=")

            Case 2
                SetControlText32(GetFinishTitleLabel2(Me), Utilities.DecodeBase64Text("UwB0AG8AcAAhAA=="))
                s = Utilities.DecodeBase64Text("")

            Case 3
                SetControlText32(GetFinishTitleLabel2(Me), Utilities.DecodeBase64Text("QgByAGEAdgBvACEA"))
                s = Utilities.DecodeBase64Text("UwBpAGUAIABoAGEAYgBlAG4AIABkAGkAZQBzAGUAIABMAGUAawB0AGkAbwBuACAAZQByAGYAbwBsAGcAcgBlAGkAYwBoACAAdwBpAGUAZABlAHIAaABvAGwAdAAuACAASwBlAGgAcgBlAG4AIABTAGkAZQAgAHoAdQByACAAQQB1AHMAdwBhAGgAbAAgAHoAdQByAPwAYwBrACwAIAB1AG0AIAB3AGUAaQB0AGUAcgBlACAATABlAHIAbgBlAGkAbgBoAGUAaQB0AGUAbgAgAGEAdQBzACAAYQBuAGQAZQByAGUAbgAgAEwAZQBrAHQAaQBvAG4AZQBuACAAegB1ACAAdwBpAGUAZABlAHIAaABvAGwAZQBuAC4A")
        End Select

        SetControlText32(GetFinishLabel2(Me), s)
        SetControlVisible4(GetFinishPanel3(Me), True)
        BringControlToFront2(GetFinishPanel3(Me))
    End Sub

    ''' <summary>
    ''' This only runs in compact mode. The height left after the question and answer labels is
    ''' split evenly between the question box and the answer area. For example, a form 300 high with
    ''' two 20-high labels gives (300-20-20)*0.5 = 130 for each.
    ''' </summary>
    Private Sub LayoutControls()
        Dim i As Integer

        If Not _isCompact Then
            Exit Sub
        End If

        i = CInt(RoundValue3((GetControlHeight4(Me) - GetControlHeight4(GetQuestionLabel2(Me)) - GetControlHeight4(GetAnswerLabel2(Me))) * 0.5))

        SetControlHeight3(GetQuestionTextBox2(Me), i)
        ' The controls are stacked from the top down. The answer label sits under the question
        ' box, and the level label shares its top. The answer box sits one pixel below the answer
        ' label. The multiple-choice panel takes the answer box's top and height.
        SetControlTop2(GetAnswerLabel2(Me), GetControlBottom(GetQuestionTextBox2(Me)))
        SetControlTop2(GetLevelLabel22(Me), GetControlTop(GetAnswerLabel2(Me)))
        SetControlTop2(GetAnswerTextBox3(Me), GetControlBottom(GetAnswerLabel2(Me)) + 1)
        SetControlHeight3(GetAnswerTextBox3(Me), i)
        SetControlTop2(GetMultipleChoicePanel2(Me), GetControlTop(GetAnswerTextBox3(Me)))
        SetControlHeight3(GetMultipleChoicePanel2(Me), i)

        ' The first choice box is as wide as the panel, less 1.1 times the check box width, less
        ' the panel's auto-scroll margin width. For example, a panel of 200, a check box of 20 and
        ' a margin of 5 give 200-22-5 = 173. The other seven boxes copy that width.
        SetControlWidth3(GetAnswerTextBox1(Me), CInt(RoundValue3(GetControlWidth4(GetMultipleChoicePanel2(Me)) - GetControlWidth4(GetAnswerCheckBox1(Me)) * 1.1 - GetAutoScrollMargin(GetMultipleChoicePanel2(Me)).Width)))
        SetControlWidth3(GetAnswerTextBox22(Me), GetControlWidth4(GetAnswerTextBox1(Me)))
        SetControlWidth3(GetAnswerTextBox32(Me), GetControlWidth4(GetAnswerTextBox1(Me)))
        SetControlWidth3(GetAnswerTextBox4(Me), GetControlWidth4(GetAnswerTextBox1(Me)))
        SetControlWidth3(GetAnswerTextBox5(Me), GetControlWidth4(GetAnswerTextBox1(Me)))
        SetControlWidth3(GetAnswerTextBox6(Me), GetControlWidth4(GetAnswerTextBox1(Me)))
        SetControlWidth3(GetAnswerTextBox7(Me), GetControlWidth4(GetAnswerTextBox1(Me)))
        SetControlWidth3(GetAnswerTextBox8(Me), GetControlWidth4(GetAnswerTextBox1(Me)))
    End Sub

    ''' <summary>
    ''' True sets the wait cursor and shows it. False restores the default cursor and hides it. The
    ''' form is repainted in both cases.
    ''' </summary>
    Private Sub ExitWizard(ByVal oMode As Boolean)
        If oMode Then
            SetCurrentCursor(GetWaitCursor())
            ShowCursor()
        Else
            SetCurrentCursor(GetDefaultCursor())
            HideCursor()
        End If

        RefreshControl2(Me)
    End Sub

    ''' <summary>
    ''' Each call shrinks a visible picture wider than 20 by a fifth in both directions and
    ''' re-centres it on the form. For example, 100x80 on a 300x200 form becomes 80x64 at 110,68.
    ''' Once the picture is hidden or 20 wide or less, or if any step throws, it is collapsed to 0x0
    ''' and hidden, and the implode timer stops.
    ''' </summary>
    Private Sub HandleResize(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If IsControlVisible2(GetInputPicture2(Me)) AndAlso GetControlWidth22(GetInputPicture2(Me)) > 20 Then
                SetControlSize4(GetInputPicture2(Me), New Size(CInt(RoundValue22(GetControlWidth22(GetInputPicture2(Me)) - GetControlWidth22(GetInputPicture2(Me)) * 0.2)), _
                                                               CInt(RoundValue22(GetControlHeight22(GetInputPicture2(Me)) - GetControlHeight22(GetInputPicture2(Me)) * 0.2))))

                SetControlLocation3(GetInputPicture2(Me), New Point(CInt(RoundValue22((GetControlWidth22(Me) - GetControlWidth22(GetInputPicture2(Me))) * 0.5)), _
                                                                    CInt(RoundValue22((GetControlHeight22(Me) - GetControlHeight22(GetInputPicture2(Me))) * 0.5))))
            Else
                SetControlSize4(GetInputPicture2(Me), New Size(0, 0))
                SetControlVisible22(GetInputPicture2(Me), False)
                SetTimerEnabled32(GetImplodeTimer2(Me), False)
            End If

        Catch ex As Exception
            SetControlSize4(GetInputPicture2(Me), New Size(0, 0))
            SetControlVisible22(GetInputPicture2(Me), False)
            SetTimerEnabled32(GetImplodeTimer2(Me), False)
        End Try
    End Sub

    Private Sub HideOverlay()
        ApplyFlagStep(Me, False)
    End Sub

    ''' <summary>
    ''' Both the explode timer and the picture delay timer are stopped before either path runs.
    ''' </summary>
    Private Sub RefreshLayout(ByVal oModus As Boolean)
        SetTimerEnabled42(GetExplodeTimer2(Me), False)
        SetTimerEnabled42(GetPicDelayTimer3(Me), False)

        ' True shrinks the picture synchronously with the same one-fifth step as HandleResize,
        ' repainting after each pass. From a width of 100 it goes to 80, then 64, and so on. The
        ' pass after the width reaches 20 or less hides the picture, which ends the loop.
        If oModus Then
            Try
                Do While IsControlVisible22(GetInputPicture22(Me))
                    If Not IsControlVisible22(GetInputPicture22(Me)) OrElse GetControlWidth32(GetInputPicture22(Me)) <= 20 Then
                        SetControlSize22(GetInputPicture22(Me), New Size(0, 0))
                        SetControlVisible32(GetInputPicture22(Me), False)
                        SetTimerEnabled42(GetImplodeTimer22(Me), False)
                    Else
                        SetControlSize22(GetInputPicture22(Me), New Size(CInt(RoundValue32(GetControlWidth32(GetInputPicture22(Me)) - GetControlWidth32(GetInputPicture22(Me)) * 0.2)), _
                                                                         CInt(RoundValue32(GetControlHeight32(GetInputPicture22(Me)) - GetControlHeight32(GetInputPicture22(Me)) * 0.2))))

                        SetControlLocation22(GetInputPicture22(Me), New Point(CInt(RoundValue32((GetControlWidth32(Me) - GetControlWidth32(GetInputPicture22(Me))) * 0.5)), _
                                                                              CInt(RoundValue32((GetControlHeight32(Me) - GetControlHeight32(GetInputPicture22(Me))) * 0.5))))
                    End If

                    RefreshControl22(GetInputPicture22(Me))
                    RefreshControl22(Me)
                    ' Each pass waits 10 ms before the next one, so the shrink is spread out over
                    ' time.
                    SleepThread(10)
                    ProcessPendingEvents2()
                Loop

            Catch ex As Exception
                SetControlSize22(GetInputPicture22(Me), New Size(0, 0))
                SetControlVisible32(GetInputPicture22(Me), False)
                SetTimerEnabled42(GetImplodeTimer22(Me), False)
            End Try
        Else
            ' False leaves the shrinking to the implode timer, firing every 10 ms, and returns at
            ' once.
            SetTimerInterval5(GetImplodeTimer22(Me), 10)
            SetTimerEnabled42(GetImplodeTimer22(Me), True)
        End If
    End Sub

#End Region

End Class
End Namespace
