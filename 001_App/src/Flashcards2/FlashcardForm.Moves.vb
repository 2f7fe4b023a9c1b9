' Runs the picture and answer-choice behaviour of the flashcard screen. A card picture is shown by
' starting it at zero size and enabling the explode timer. ArrangeWindow then grows it step by
' step, centred on the form, until it reaches the image's own size. HidePicture shrinks it away,
' either in a blocking loop or through the implode timer. All of these share the one picture box
' and the explode, implode and picture delay timers, and each entry point first stops the timers
' that would fight it. The rest resets and lays out the up to eight answer rows, checks a typed
' answer and blinks two captions.
Namespace Flashcards2
Partial Public Class FlashcardForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each call first stops the implode and picture delay timers, so only growth acts on the
    ''' picture. While the picture is visible and at most 20 px narrower than its image, it grows by
    ''' a fifth of the image size per call. With a 400x300 image it goes 0, 80, 160, 240, 320 and
    ''' then 400 wide. On the next call 400 is more than 380, so the else branch snaps it to 400x300
    ''' and stops the explode timer.
    ''' </summary>
    Private Sub ArrangeWindow(ByVal sender As Object, ByVal e As EventArgs)
        Try
            SetTimerEnabled52(GetImplodeTimer3(Me), False)
            SetTimerEnabled52(GetPicDelayTimer22(Me), False)
            If GetPictureImage3(GetInputPicture3(Me)) IsNot Nothing AndAlso IsControlVisible3(GetInputPicture3(Me)) AndAlso GetControlWidth42(GetInputPicture3(Me)) <= GetImageWidth2(GetPictureImage3(GetInputPicture3(Me))) - 20 Then
                SetControlSize32(GetInputPicture3(Me), New Size(CInt(RoundValue4(GetControlWidth42(GetInputPicture3(Me)) + GetImageWidth2(GetPictureImage3(GetInputPicture3(Me))) * 0.2)), CInt(RoundValue4(GetControlHeight42(GetInputPicture3(Me)) + GetImageHeight2(GetPictureImage3(GetInputPicture3(Me))) * 0.2))))
            Else
                ' This branch is also taken when the picture is hidden, so a hidden picture is
                ' shown at once at full size. An image width of 0 leaves the current size
                ' untouched.
                SetTimerEnabled52(GetExplodeTimer22(Me), False)
                If GetPictureImage3(GetInputPicture3(Me)) IsNot Nothing AndAlso GetImageWidth2(GetPictureImage3(GetInputPicture3(Me))) > 0 Then
                    SetControlHeight22(GetInputPicture3(Me), GetImageHeight2(GetPictureImage3(GetInputPicture3(Me))))
                    SetControlWidth22(GetInputPicture3(Me), GetImageWidth2(GetPictureImage3(GetInputPicture3(Me))))
                End If
                SetControlVisible42(GetInputPicture3(Me), True)
            End If

            'center the picture on the form
            SetControlLocation32(GetInputPicture3(Me), New Point(CInt(RoundValue4((GetControlWidth42(Me) - GetControlWidth42(GetInputPicture3(Me))) * 0.5)), CInt(RoundValue4((GetControlHeight42(Me) - GetControlHeight42(GetInputPicture3(Me))) * 0.5))))
            BringControlToFront22(GetInputPicture3(Me))

        Catch ex As Exception
            'restore the picture to a usable state
            SetTimerEnabled52(GetExplodeTimer22(Me), False)
            ' Any failure ends the animation with the picture visible at its image size, the same
            ' end state as a normal finish.
            If GetPictureImage3(GetInputPicture3(Me)) IsNot Nothing AndAlso GetImageWidth2(GetPictureImage3(GetInputPicture3(Me))) > 0 Then
                SetControlHeight22(GetInputPicture3(Me), GetImageHeight2(GetPictureImage3(GetInputPicture3(Me))))
                SetControlWidth22(GetInputPicture3(Me), GetImageWidth2(GetPictureImage3(GetInputPicture3(Me))))
            End If
            SetControlVisible42(GetInputPicture3(Me), True)
        End Try
    End Sub

    Private Sub ResetOptions(ByVal sender As Object, ByVal e As EventArgs)
        ' The picture delay timer is stopped before the step runs, so it does not fire again.
        ' _isQuestionPicture passes on the side the delay was started for.
        SetTimerEnabled62(GetPicDelayTimer32(Me), False)
        ApplyDjeStep(Me, False, _isQuestionPicture)
    End Sub

    Private Function CanContinue() As Boolean
        ' True while any of the three picture timers runs. Or evaluates all three checks.
        Return IsTimerEnabled2(GetPicDelayTimer4(Me)) Or IsTimerEnabled2(GetExplodeTimer3(Me)) Or IsTimerEnabled2(GetImplodeTimer4(Me))
    End Function

    ''' <summary>
    ''' Each ToggleOption handler flips its check box only while the box is enabled, so a disabled
    ''' box keeps its state whatever triggers the handler.
    ''' </summary>
    Private Sub ToggleOption1(ByVal sender As Object, ByVal e As EventArgs)
        If IsControlEnabled(GetAnswerCheckBoxOne(Me)) Then
            SetCheckBoxChecked(GetAnswerCheckBoxOne(Me), Not IsCheckBoxChecked(GetAnswerCheckBoxOne(Me)))
        End If
    End Sub

    Private Sub ToggleOption2(ByVal sender As Object, ByVal e As EventArgs)
        If IsControlEnabled2(GetAnswerCheckBox2(Me)) Then
            SetCheckBoxChecked2(GetAnswerCheckBox2(Me), Not IsCheckBoxChecked2(GetAnswerCheckBox2(Me)))
        End If
    End Sub

    Private Sub ToggleOption3(ByVal sender As Object, ByVal e As EventArgs)
        If IsControlEnabled3(GetAnswerCheckBox3(Me)) Then
            SetCheckBoxChecked3(GetAnswerCheckBox3(Me), Not IsCheckBoxChecked3(GetAnswerCheckBox3(Me)))
        End If
    End Sub

    Private Sub ToggleOption4(ByVal sender As Object, ByVal e As EventArgs)
        If IsControlEnabled4(GetAnswerCheckBox4(Me)) Then
            SetCheckBoxChecked4(GetAnswerCheckBox4(Me), Not IsCheckBoxChecked4(GetAnswerCheckBox4(Me)))
        End If
    End Sub

    Private Sub ToggleOption5(ByVal sender As Object, ByVal e As EventArgs)
        If IsControlEnabled5(GetAnswerCheckBox5(Me)) Then
            SetCheckBoxChecked5(GetAnswerCheckBox5(Me), Not IsCheckBoxChecked5(GetAnswerCheckBox5(Me)))
        End If
    End Sub

    Private Sub ToggleOption6(ByVal sender As Object, ByVal e As EventArgs)
        If IsControlEnabled22(GetCheckBox6(Me)) Then
            SetCheckBoxChecked22(GetCheckBox6(Me), Not IsCheckBoxChecked22(GetCheckBox6(Me)))
        End If
    End Sub

    Private Sub ToggleOption7(ByVal sender As Object, ByVal e As EventArgs)
        If IsControlEnabled32(GetCheckBox7(Me)) Then
            SetCheckBoxChecked32(GetCheckBox7(Me), Not IsCheckBoxChecked32(GetCheckBox7(Me)))
        End If
    End Sub

    Private Sub ToggleOption8(ByVal sender As Object, ByVal e As EventArgs)
        If IsControlEnabled42(GetCheckBox8(Me)) Then
            SetCheckBoxChecked42(GetCheckBox8(Me), Not IsCheckBoxChecked42(GetCheckBox8(Me)))
        End If
    End Sub

    Private Sub RefreshLabels()
        ' The question box is the colour source. Check box 1 and text box 1 take its colour first,
        ' and the other rows copy from them, so those two lines must stay ahead of the copies.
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

        ' All eight answer rows take the font of answer text box 9.
        SetControlFont2(GetTextBox1(Me), GetControlFont2(GetAnswerTextBox9(Me)))
        SetControlFont2(GetTextBox2(Me), GetControlFont2(GetAnswerTextBox9(Me)))
        SetControlFont2(GetTextBox3(Me), GetControlFont2(GetAnswerTextBox9(Me)))
        SetControlFont2(GetTextBox4(Me), GetControlFont2(GetAnswerTextBox9(Me)))
        SetControlFont2(GetTextBox5(Me), GetControlFont2(GetAnswerTextBox9(Me)))
        SetControlFont2(GetTextBox6(Me), GetControlFont2(GetAnswerTextBox9(Me)))
        SetControlFont2(GetTextBox7(Me), GetControlFont2(GetAnswerTextBox9(Me)))
        SetControlFont2(GetTextBox8(Me), GetControlFont2(GetAnswerTextBox9(Me)))

        ' The rows are emptied before InvokeDkoHandler runs last.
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
    ''' Both modes stop the explode and picture delay timers first, so growth cannot undo the
    ''' shrinking.
    ''' </summary>
    Private Sub HidePicture(ByVal oModus As Boolean)
    SetTimerEnabled42(GetExplodeTimer2(Me), False)
    SetTimerEnabled42(GetPicDelayTimer3(Me), False)

    If oModus Then
        Try
            ' Blocking mode: each pass cuts a fifth off the current size and re-centres the
            ' picture, so 400 wide becomes 320, then 256, and so on. The picture is hidden at zero
            ' size once its width is 20 or less, which ends the loop.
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

                ' The refreshes and the 10 ms sleep make each step visible. ProcessPendingEvents2
                ' lets other handlers run between steps, and any of them that hides the picture
                ' also ends the loop.
                RefreshControl22(GetInputPicture22(Me))
                RefreshControl22(Me)
                SleepThread(10)
                ProcessPendingEvents2()
            Loop

        Catch ex As Exception
            ' On failure the picture is hidden at zero size, so the loop's end state is still
            ' reached.
            SetControlSize22(GetInputPicture22(Me), New Size(0, 0))
            SetControlVisible32(GetInputPicture22(Me), False)
            SetTimerEnabled42(GetImplodeTimer22(Me), False)
        End Try
    Else
        ' Non-blocking mode leaves the shrinking to the implode timer, ticking every 10 ms.
        SetTimerInterval5(GetImplodeTimer22(Me), 10)
        SetTimerEnabled42(GetImplodeTimer22(Me), True)
    End If
    End Sub

    Private Sub ApplyFlags(ByVal visible As Boolean)
    ' The panel and all eight checks and labels take the given visibility together.
    SetControlVisible5(GetChoicePanelB(Me), visible)
    ' Every check is re-enabled, given a tag of False and unchecked, so no state from the previous
    ' card carries over whether the panel is shown or hidden.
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
    SetControlTag2(GetAnswerCheck1C(Me), False)
    SetControlTag2(GetAnswerCheck2B(Me), False)
    SetControlTag2(GetAnswerCheck3B(Me), False)
    SetControlTag2(GetAnswerCheck4B(Me), False)
    SetControlTag2(GetAnswerCheck5B(Me), False)
    SetControlTag2(GetAnswerCheck6B(Me), False)
    SetControlTag2(GetAnswerCheck7C(Me), False)
    SetControlTag2(GetAnswerCheck8C(Me), False)
    SetCheckCheckedC(GetAnswerCheck1C(Me), False)
    SetCheckCheckedC(GetAnswerCheck2B(Me), False)
    SetCheckCheckedC(GetAnswerCheck3B(Me), False)
    SetCheckCheckedC(GetAnswerCheck4B(Me), False)
    SetCheckCheckedC(GetAnswerCheck5B(Me), False)
    SetCheckCheckedC(GetAnswerCheck6B(Me), False)
    SetCheckCheckedC(GetAnswerCheck7C(Me), False)
    SetCheckCheckedC(GetAnswerCheck8C(Me), False)
    ' Visibility is read back after it was set, so the panel comes to the front only when it
    ' actually ended up visible.
    If IsControlVisible3(GetChoicePanelB(Me)) Then
        BringControlToFront4(GetChoicePanelB(Me))
    End If
    End Sub


    ''' <summary>
    ''' Shows a picture of the current card, grown from the centre by the explode timer. A user
    ''' action takes the answer picture once the answer is shown and the card has one, else the
    ''' question picture; the picture delay timer asks for the side it was started for. Names
    ''' shorter than 32 characters count as no picture.
    ''' </summary>
    Private Sub UpdatePictureInfo(ByVal isUserAction As Boolean, ByVal isQuestion As Boolean)
        Dim pictureName As String
        ' With no current card there is nothing to show and no picture timer is started.
        If _card Is Nothing Then
            Return
        End If
        Try
            If isUserAction Then
                ' A user action picks the question picture when the answer picture name is under
                ' 32 characters or the answer box is still empty. Otherwise, for example with the
                ' answer shown and a 40-character answer name, it picks the answer picture.
                isQuestion = GetStringLength(_card.Address) < 32 OrElse GetStringLength(GetControlText(GetAnswerTextBox22(Me))) = 0
            End If
            If isQuestion Then
                pictureName = _card.Server
            Else
                pictureName = _card.Address
            End If
            ' A name under 32 characters counts as no picture, so nothing changes on screen.
            If GetStringLength(pictureName) < 32 Then
                Return
            End If
            ' The file is copied into a new Bitmap and the loaded image is disposed.
            ' Image.FromFile holds the file open until disposal, so the copy lets the file go at
            ' once.
            Using original As Image = Image.FromFile(CStr(GetCardByName(_cardDeck, pictureName)))
                SetPictureImage3(GetInputPicture3(Me), New Bitmap(original))
            End Using
            SetPictureSizeMode(GetInputPicture3(Me), PictureBoxSizeMode.StretchImage)
            ' Starting at zero size gives ArrangeWindow its growth from nothing. The timer is
            ' enabled last, after the picture is visible and in front.
            SetControlSize32(GetInputPicture3(Me), New Size(0, 0))
            SetControlVisible42(GetInputPicture3(Me), True)
            BringControlToFront22(GetInputPicture3(Me))
            SetTimerEnabled52(GetExplodeTimer22(Me), True)
        Catch ex As Exception
            ' Only user actions report failures. A failure on a timer-driven request shows no
            ' message.
            If isUserAction Then
                LogWarning(ex, True)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A tap on the picture shrinks it away by the implode timer.
    ''' </summary>
    Private Sub ShowInputPicture(ByVal picture As PictureBox)
        ' A hidden picture is left alone. A visible one is shrunk through the implode timer, so
        ' the tap handler returns at once.
        If IsControlVisible3(picture) Then
            HidePicture(False)
        End If
    End Sub

    ''' <summary>
    ''' Lays the choice rows out under each other, each as tall as its wrapped text.
    ''' </summary>
    Private Sub FitChoiceRows()
        ' The two arrays line up by index, so row i and check box i always move together.
        Dim rows As TextBox() = {txtAnswer1, txtAnswer2, txtAnswer3, txtAnswer4, txtAnswer5, txtAnswer6, txtAnswer7, txtAnswer8}
        Dim checks As CheckBox() = {chkAnswer1, chkAnswer2, chkAnswer3, chkAnswer4, chkAnswer5, chkAnswer6, chkAnswer7, chkAnswer8}
        Dim nextTop As Integer
        SaveChoiceRowTops()
        RestoreChoiceRowTops()
        ' Layout starts from the first answer row's top as it stands after SaveChoiceRowTops and
        ' RestoreChoiceRowTops.
        nextTop = GetControlTop2(GetTextAnswer1(Me))
        For i As Integer = 0 To rows.Length - 1
            ' Hidden rows take no space. With a start of 10 and visible row heights of 20 and 35,
            ' the rows go to 10 and 31, the checks to 11 and 32, and nextTop ends at 67.
            If IsControlVisible3(rows(i)) Then
                ' The row's height is read only after TryFitText runs, so the next row is placed
                ' below the fitted text.
                TryFitText(rows(i))
                SetControlTop4(rows(i), nextTop)
                SetControlTop4(checks(i), nextTop + 1)
                nextTop += GetControlHeight7(rows(i)) + 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Compares the typed answer with the card's answer, ignoring case and outer blanks, and
    ''' colours the input box: light green when they match, light red when not.
    ''' </summary>
    Private Function CompareTypedAnswer() As Boolean
        Dim isSame As Boolean
        ' Both texts are trimmed and compared with the current culture, ignoring case, so " Paris
        ' " matches "paris".
        isSame = String.Compare(CStr(TrimString(GetControlText(GetTxtInput(Me)))), CStr(TrimString(GetControlText(GetAnswerTextBox22(Me)))), StringComparison.CurrentCultureIgnoreCase) = 0
        If isSame Then
            SetControlBackColor3(GetTxtInput(Me), MakeColorFromArgb(128, 255, 128))
        Else
            SetControlBackColor3(GetTxtInput(Me), MakeColorFromArgb(255, 160, 160))
        End If
        Return isSame
    End Function

    Private Sub EditCard(ByVal sender As Object, ByVal e As EventArgs)
        ' Without a card there is nothing to edit. Otherwise playback stops before the editor
        ' opens.
        If _card Is Nothing Then
            Return
        End If
        StopPlayback()
        OpenCardEditor()
    End Sub

    Private Sub EndButtonDelay(ByVal sender As Object, ByVal e As EventArgs)
        ' The button delay ends on the first tick, because the handler stops its own timer.
        SetTimerEnabled3(GetButtonDelayTimer22(Me), False)
    End Sub

    ''' <summary>
    ''' At level 6 the level caption blinks between white and black.
    ''' </summary>
    Private Sub FlashLevel(ByVal sender As Object, ByVal e As EventArgs)
        ' Any colour other than white turns white, so the caption settles into a white-black cycle
        ' within one tick.
        If GetControlForeColor(GetLblLevel(Me)) = WhiteColor() Then
            SetForeColor(GetLblLevel(Me), BlackColor())
        Else
            SetForeColor(GetLblLevel(Me), WhiteColor())
        End If
    End Sub

    ''' <summary>
    ''' With no cards left the count blinks between white and black.
    ''' </summary>
    Private Sub FlashCardsToDo(ByVal sender As Object, ByVal e As EventArgs)
        ' This uses the same two-colour swap as FlashLevel, applied to the cards-to-do count.
        If GetControlForeColor(GetLblNumOfCardsToDo(Me)) = WhiteColor() Then
            SetForeColor(GetLblNumOfCardsToDo(Me), BlackColor())
        Else
            SetForeColor(GetLblNumOfCardsToDo(Me), WhiteColor())
        End If
    End Sub

End Class
End Namespace
