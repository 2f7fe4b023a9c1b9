' Saves a newly typed card from the quiz form and keeps the form's layout and focus state in step.
' SubmitCurrentRecord builds a Domain.Card from the question and answer boxes and checks it
' against the rows that LoadRows put in _cardTable, looking for a forward or reversed duplicate.
' It then asks the user how to proceed, attaches media references and stores the card through
' CountDeckEntries. LayoutControls rearranges the controls when the screen orientation changes,
' using the two layout flags and the controls' Tag values to remember the portrait positions. The
' focus and click handlers record the active side in _focusedField, which ToggleChoicePanel also
' sets when it hides the choice panel.
Namespace Quiz2
Partial Public Class QuizForm
    Inherits Form

#Region "local vars"


    ''' <summary>
    ''' Rows of the current batch, filled by LoadRows. SubmitCurrentRecord compares column 1 with
    ''' the new title and column 2 with the new label. The table stays Nothing if loading failed.
    ''' </summary>
    Private _cardTable As DataTable


    ''' <summary>
    ''' Both flags start False, so the first LayoutControls call always lays out. Each branch clears
    ''' the other flag, so after a pass at most one of them is True.
    ''' </summary>
    Private _isPortraitLayout As Boolean
    Private _isLandscapeLayout As Boolean

#End Region
    ''' <summary>
    ''' Walks the text for one decoded search string. Wherever a match sits at the very start, or is
    ''' not directly preceded by a second decoded string, the single character at that position is
    ''' removed and a third decoded string is inserted there. After a replacement the position moves
    ''' on by two, otherwise by one. Only the first 15 passes run, so any later matches are left as
    ''' they are.
    ''' </summary>
    Private Function NormalizeText(ByVal text As String) As String
        Dim count As Integer
        Dim result As String
        Dim position As Integer
        result = text
        count = 0
        position = 0
        Try
            ' The search is repeated on the next line with the same arguments, so the loop
            ' condition and the new position always agree. The loop ends when the search returns
            ' -1.
            Do While FindTextIndex(result, TextHelpers.DecodeBase64Unicode("CgA="), position) > -1
                position = FindTextIndex(result, TextHelpers.DecodeBase64Unicode("CgA="), position)
                ' OrElse keeps position - 1 from being evaluated when the match is at index 0, so
                ' the range search never starts at -1.
                If position = 0 OrElse FindTextIndexInRange(result, TextHelpers.DecodeBase64Unicode("DQA="), position - 1, 1) = -1 Then
                    result = RemoveTextRange(result, position, 1)
                    result = InsertTextAt(result, position, TextHelpers.DecodeBase64Unicode("DQAKAA=="))
                    position = position + 1
                End If
                position = position + 1
                count = count + 1
                If count >= 15 Then
                    Exit Do
                End If
            Loop
            ' The parameter is overwritten only after the loop finishes. If an exception is
            ' swallowed, the caller gets its original text back unchanged.
            text = result
        Catch ex As Exception
        End Try
        Return text
    End Function
    ''' <summary>
    ''' Builds a card from the question and answer boxes and looks in _cardTable for a forward or
    ''' reversed duplicate. It asks the user what to do, resolves the media references and saves the
    ''' card. The card count, batch display and focus are then refreshed.
    ''' </summary>
    Private Sub SubmitCurrentRecord()
        Try

            Dim reverseFound As Boolean
            Dim result As Integer
            Dim forwardFound As Boolean
            Dim answerSound As String
            Dim questionSound As String
            Dim questionPicture As String
            Dim answerPicture As String
            Dim card As New Domain.Card

            ' Title comes from the question box and Label from the answer box. These two values
            ' drive every duplicate comparison below.
            card.Title = GetControlText2(GetQuestionBoxText2(Me))
            card.Label = GetControlText2(GetAnswerBoxText(Me))

            card.CreatedAt = GetVbNow()

            ' The card is tied to the current batch number. The same value is passed to RunStepI
            ' after saving.
            card.Port = _batchNumber
            card.Retries = 1
            card.Compressed = False
            card.TodayDate = GetCurrentTime().Date
            card.CutoffDate = GetVbNow()
            ' The reversed-card question is asked only while the main panel is hidden. Otherwise
            ' Enabled stays False.
            If Not IsControlVisibleFlag(GetMainPanelHandle(Me)) AndAlso Common.MessageDialogs.AskYesNoQuestion(TextHelpers.DecodeBase64Unicode("WgB1AHMA5AB0AHoAbABpAGMAaAAgAGUAaQBuAGUAIABWAGUAcgB0AGEAdQBzAGMAaAB0AGUAIABMAGUAcgBuAGsAYQByAHQAZQAgAGEAbgBsAGUAZwBlAG4APwA="), TextHelpers.DecodeBase64Unicode("SABpAG4AegB1AGYA/ABnAGUAbgA="), MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                card.Enabled = True
            Else
                card.Enabled = False
            End If
            ' Header and footer are both set from the same ProductConfig.Header value.
            card.HeaderBytes = Licensing.ProductConfig.Header
            card.FooterBytes = Licensing.ProductConfig.Header
            forwardFound = False
            reverseFound = False

            ' The scan compares lowercased, trimmed text. For example, title "Dog" and label
            ' "Hund" match a row (" dog ", "HUND") forward and a row ("hund", "dog") in reverse.
            ' The loop stops early once both are found. When Enabled is False, it stops as soon as
            ' a forward match turns up.
            For index As Integer = 0 To GetRowCount(GetTableRows(_cardTable)) - 1
                Dim row As DataRow = GetRowAt(GetTableRows(_cardTable), index)
                ' And, rather than AndAlso, evaluates both comparisons on every row.
                If CompareTextValues(TrimText2(ToLowerText(GetRowField(row, 1).ToString())), TrimText2(ToLowerText(card.Title)), False) = 0 And CompareTextValues(TrimText2(ToLowerText(GetRowField(row, 2).ToString())), TrimText2(ToLowerText(card.Label)), False) = 0 Then
                    forwardFound = True
                End If
                ' Reverse matches are sought only when Enabled is True. The ElseIf part therefore
                ' runs only for a card with Enabled False, ending the scan once forwardFound is
                ' set.
                If card.Enabled AndAlso (CompareTextValues(TrimText2(ToLowerText(GetRowField(row, 1).ToString())), TrimText2(ToLowerText(card.Label)), False) = 0 And CompareTextValues(TrimText2(ToLowerText(GetRowField(row, 2).ToString())), TrimText2(ToLowerText(card.Title)), False) = 0) Then
                    reverseFound = True
                ElseIf Not card.Enabled And forwardFound Then
                    Exit For
                End If
                row = Nothing
                If forwardFound And reverseFound Then
                    Exit For
                End If
            Next

            ' Only a found duplicate triggers a prompt, and its default button is Button2. Both
            ' matches, or a forward match alone, use GetCatalogValue's text, except that a
            ' forward-only match with Enabled True uses GetCatalogEntry's text. A reverse-only
            ' match uses GetCatalogName's text. Answering No clears the answer box, selects and
            ' focuses the question box, and returns before anything is stored. Every branch
            ' restores the main menu from GetMainMenuCopy.
            If forwardFound And reverseFound Then
                If Common.MessageDialogs.AskYesNoConfirm(FormatText2(GetCatalogValue(), TextHelpers.DecodeBase64Unicode("DQAKAA==")), GetCatalogItem(), MessageBoxDefaultButton.Button2) = DialogResult.No Then
                    SetMainMenuRef(Me, GetMainMenuCopy(Me))
                    SetControlCaption2(GetAnswerBoxText(Me), "")
                    SelectAllText(GetQuestionBoxText2(Me))
                    FocusControlNow(GetQuestionBoxText2(Me))
                    Exit Sub
                End If
                SetMainMenuRef(Me, GetMainMenuCopy(Me))
            ElseIf forwardFound And Not reverseFound Then
                If card.Enabled Then
                    If Common.MessageDialogs.AskYesNoConfirm(FormatText2(GetCatalogEntry(), TextHelpers.DecodeBase64Unicode("DQAKAA==")), GetCatalogItem(), MessageBoxDefaultButton.Button2) = DialogResult.No Then
                        SetMainMenuRef(Me, GetMainMenuCopy(Me))
                        SetControlCaption2(GetAnswerBoxText(Me), "")
                        SelectAllText(GetQuestionBoxText2(Me))
                        FocusControlNow(GetQuestionBoxText2(Me))
                        Exit Sub
                    End If
                    ' The forward card already exists, so the card is flagged Compressed before
                    ' saving.
                    card.Compressed = True
                    SetMainMenuRef(Me, GetMainMenuCopy(Me))
                Else
                    If Common.MessageDialogs.AskYesNoConfirm(FormatText2(GetCatalogValue(), TextHelpers.DecodeBase64Unicode("DQAKAA==")), GetCatalogItem(), MessageBoxDefaultButton.Button2) = DialogResult.No Then
                        SetMainMenuRef(Me, GetMainMenuCopy(Me))
                        SetControlCaption2(GetAnswerBoxText(Me), "")
                        SelectAllText(GetQuestionBoxText2(Me))
                        FocusControlNow(GetQuestionBoxText2(Me))
                        Exit Sub
                    End If
                    SetMainMenuRef(Me, GetMainMenuCopy(Me))
                End If
            ElseIf Not forwardFound And reverseFound AndAlso card.Enabled Then
                If Common.MessageDialogs.AskYesNoConfirm(FormatText2(GetCatalogName(), TextHelpers.DecodeBase64Unicode("DQAKAA==")), GetCatalogItem(), MessageBoxDefaultButton.Button2) = DialogResult.No Then
                    SetMainMenuRef(Me, GetMainMenuCopy(Me))
                    SetControlCaption2(GetAnswerBoxText(Me), "")
                    SelectAllText(GetQuestionBoxText2(Me))
                    FocusControlNow(GetQuestionBoxText2(Me))
                    Exit Sub
                End If
                ' After the user confirms a reverse-only duplicate, Enabled is cleared before the
                ' card is saved.
                card.Enabled = False
                SetMainMenuRef(Me, GetMainMenuCopy(Me))
            End If

            ' Paired with RunStepK(Me, False), which runs either on the -1 save result or after
            ' the outer Try. The early No exits above return before this call, so neither of those
            ' calls is needed on those paths.
            RunStepK(Me, True)

            ' A result from QueryDeckByName is kept only if it has at least 32 characters. A
            ' 10-character result, for instance, leaves Path empty.
            If GetTextLength2(_answerSoundPath) >= 0 Then
                answerSound = QueryDeckByName(_cardDatabase, _answerSoundPath, True)
                If GetTextLength2(answerSound) >= 32 Then
                    card.Path = answerSound
                Else
                    card.Path = ""
                End If
            Else
                card.Path = ""
            End If
            ' Same rule for the question sound, stored in Domain.
            If GetTextLength2(_questionSoundPath) >= 0 Then
                questionSound = QueryDeckByName(_cardDatabase, _questionSoundPath, True)
                If GetTextLength2(questionSound) >= 32 Then
                    card.Domain = questionSound
                Else
                    card.Domain = ""
                End If
            Else
                card.Domain = ""
            End If

            ' The question picture is looked up only when the control's Tag is set, is non-empty
            ' and names an existing file. The result goes through the same 32-character rule into
            ' Server.
            If GetControlTag2(GetInputQuestionPictureRef(Me)) IsNot Nothing AndAlso GetTextLength2(GetControlTag2(GetInputQuestionPictureRef(Me)).ToString()) > 0 AndAlso FileExistsAt(GetControlTag2(GetInputQuestionPictureRef(Me)).ToString()) Then
                questionPicture = QueryDeckByNameAlt(_cardDatabase, ToStringValue(GetControlTag2(GetInputQuestionPictureRef(Me))), True)
                If GetTextLength2(questionPicture) >= 32 Then
                    card.Server = questionPicture
                Else
                    card.Server = ""
                End If
            Else
                card.Server = ""
            End If


            ' Same check for the answer picture, whose result goes into Address.
            If GetControlTag2(GetInputPictureRef(Me)) IsNot Nothing AndAlso GetTextLength2(GetControlTag2(GetInputPictureRef(Me)).ToString()) > 0 AndAlso FileExistsAt(GetControlTag2(GetInputPictureRef(Me)).ToString()) Then
                answerPicture = QueryDeckByNameAlt(_cardDatabase, ToStringValue(GetControlTag2(GetInputPictureRef(Me))), True)
                If GetTextLength2(answerPicture) >= 32 Then
                    card.Address = answerPicture
                Else
                    card.Address = ""
                End If
            Else
                card.Address = ""
            End If


            card.LastUpdated = GetVbNow()
            ' When a media player exists, the save waits 50 ms first.
            If _mediaPlayer IsNot Nothing Then
                SleepMilliseconds2(50)
            End If

            ' Result starts at 0, so a save that throws is logged and matches neither branch
            ' below. Execution then continues to the label and focus refresh without changing
            ' _cardCount.
            result = 0
            Try

                result = CountDeckEntries(_cardDatabase, card)

            Catch ex As App.Failures.OperationException

                LogErrorRecord(Me, ex)

            Catch ex As Exception


                LogErrorRecord(Me, ex)
            End Try
            ' A positive result is added to _cardCount. A result of -1 shows an info message,
            ' restores the menu and returns before the label and focus refresh.
            If result > 0 Then
                _cardCount = _cardCount + result
            ElseIf result = -1 Then
                RunStepK(Me, False)
                Common.MessageDialogs.ShowInfo(GetCatalogFlag(), GetCatalogSize(), MessageBoxDefaultButton.Button1)
                SetMainMenuRef(Me, GetMainMenuCopy(Me))
                Exit Sub
            End If

            ' The label is rebuilt from _cardCount, then the batch and follow-up steps run. The
            ' tab order puts the question box before the answer box and focus returns to the
            ' question box.
            SetControlCaption2(GetCardCountLabel(Me), FormatText2(GetCatalogCount(), _cardCount))
            RunStepI(Me, _batchNumber)
            RunStepE(Me)
            SetControlTabIndex2(GetQuestionBoxText2(Me), 0)
            SetControlTabIndex2(GetAnswerBoxText(Me), 1)
            FocusControlNow(GetQuestionBoxText2(Me))


        Catch ex As Exception


            LogErrorRecord(Me, ex)
        End Try
        ' Runs after a normal save and after any exception caught by the outer handler.
        RunStepK(Me, False)

    End Sub


    ''' <summary>
    ''' Loads the rows for the given batch into _cardTable. A Nothing result raises
    ''' ArgumentNullException, which the handler here catches and logs like any other failure.
    ''' Callers therefore never see an exception, and _cardTable is left Nothing.
    ''' </summary>
    Private Sub LoadRows(ByVal batch As Integer)
        Try


            Me._cardTable = GetDeckEntryAt(_cardDatabase, batch)

            If (Me._cardTable Is Nothing) Then
                Throw New ArgumentNullException(TextHelpers.DecodeBase64Unicode("dABhAGIAbABlAEMAYQByAGQAcwA="))
            End If


        Catch ex As App.Failures.OperationException

            LogErrorRecordAlt(Me, ex)

        Catch ex As Exception


            LogErrorRecordAlt(Me, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Lays the form out side by side for landscape or square screens and stacked for portrait.
    ''' _isLandscapeLayout and _isPortraitLayout record which layout is in place, so each branch runs only
    ''' once per orientation change.
    ''' </summary>
    Private Sub LayoutControls()
        Dim isSquare As Boolean
        ' One layout unit is an eighth of the show-picture button's height, rounded; a 32 px
        ' button gives unit 4. It is computed before the _isLoaded guard.
        Dim unit As Integer = CInt(RoundValueAlt(GetControlHeightValue(GetShowPictureButtonRef(Me)) / 8))

        If Not Me._isLoaded Then
            Exit Sub
        End If

        Try

            Dim screenRect As System.Drawing.Rectangle = GetScreenBounds3(GetPrimaryScreen4())
            ' The screen counts as square when the bounds' width equals their height. A square
            ' screen takes the side-by-side layout.
            isSquare = (screenRect.Width = GetScreenBounds3(GetPrimaryScreen4()).Height)


            ' Rotation to Angle90 or Angle270, or a square screen, selects the side-by-side
            ' branch. Any other orientation selects the stacked branch.
            If GetScreenOrientation3() = Microsoft.WindowsCE.Forms.ScreenOrientation.Angle90 Or GetScreenOrientation3() = Microsoft.WindowsCE.Forms.ScreenOrientation.Angle270 Or isSquare Then

                Me._isPortraitLayout = False
                If Me._isLandscapeLayout Then
                    Exit Sub
                End If
                Me._isLandscapeLayout = True

                ' Both picture controls become squares whose side is the working-area height.
                SetControlSize2(GetInputPictureValue(Me), New Size(GetScreenWorkingArea(GetPrimaryScreen4()).Height, GetScreenWorkingArea(GetPrimaryScreen4()).Height))
                SetControlSize2(GetInputQuestionPictureValue(Me), GetControlSize2(GetInputPictureValue(Me)))

                ' The original locations are stored in the Tags only while the question box's Tag
                ' is Nothing. Later side-by-side passes keep the first saved positions, and the
                ' stacked branch restores them.
                If GetControlTagValue(GetQuestionBoxValue(Me)) Is Nothing Then
                    SetControlTagValue(GetQuestionBoxValue(Me), GetControlLocation2(GetQuestionBoxValue(Me)))
                    SetControlTagValue(GetAnswerBoxContent(Me), GetControlLocation2(GetAnswerBoxContent(Me)))
                    SetControlTagValue(GetCardCountLabelValue(Me), GetControlLocation2(GetCardCountLabelValue(Me)))
                    SetControlTagValue(GetAnswerDescLabel(Me), GetControlLocation2(GetAnswerDescLabel(Me)))
                    SetControlTagValue(GetLevelLabel(Me), GetControlLocation2(GetLevelLabel(Me)))
                    SetControlTagValue(GetMainPanelItem(Me), GetControlLocation2(GetMainPanelItem(Me)))
                End If

                SetControlTopValue(GetQuestionBoxValue(Me), GetControlBottom(GetQuestionDescLabel(Me)))
                ' Height is the form height minus the box top, the insert-picture button and four
                ' units. With form 240, top 20, button 24 and unit 4, that gives 240-20-24-16 =
                ' 180.
                SetControlHeight3(GetQuestionBoxValue(Me), GetControlHeightValue(Me) - GetControlTopValue(GetQuestionBoxValue(Me)) - GetControlHeightValue(GetInsertPictureButton2(Me)) - unit * 4)
                SetControlWidth3(GetQuestionBoxValue(Me), CInt(RoundValueAlt(GetControlWidth3(Me) * 0.5)))
                SetControlTopValue(GetAnswerBoxContent(Me), GetControlTopValue(GetQuestionBoxValue(Me)))
                ' The answer box starts 1 px left of the question box's width and is 1 px wider,
                ' so the two boxes overlap by a pixel.
                SetControlWidth3(GetAnswerBoxContent(Me), GetControlWidth3(GetQuestionBoxValue(Me)) + 1)
                SetControlLeft(GetAnswerBoxContent(Me), GetControlWidth3(GetQuestionBoxValue(Me)) - 1)
                SetControlHeight3(GetAnswerBoxContent(Me), GetControlHeightValue(GetQuestionBoxValue(Me)))
                SetControlLeft(GetCardCountLabelValue(Me), GetControlWidth3(GetQuestionBoxValue(Me)) - GetControlWidth3(GetCardCountLabelValue(Me)))
                SetControlTopValue(GetAnswerDescLabel(Me), GetControlTopValue(GetQuestionDescLabel(Me)))
                SetControlLeft(GetAnswerDescLabel(Me), GetControlLeft(GetAnswerBoxContent(Me)))
                SetControlTopValue(GetLevelLabel(Me), GetControlTopValue(GetAnswerDescLabel(Me)))
                SetControlLeft(GetLevelLabel(Me), GetControlWidth3(Me) - GetControlWidth3(GetLevelLabel(Me)))
                ' The main panel sits 1 px inside the answer box on every side.
                SetControlTopValue(GetMainPanelItem(Me), GetControlTopValue(GetAnswerBoxContent(Me)) + 1)
                SetControlLeft(GetMainPanelItem(Me), GetControlLeft(GetAnswerBoxContent(Me)) + 1)
                SetControlHeight3(GetMainPanelItem(Me), GetControlHeightValue(GetAnswerBoxContent(Me)) - 2)
                SetControlWidth3(GetMainPanelItem(Me), GetControlWidth3(GetAnswerBoxContent(Me)) - 2)
            Else
                Me._isLandscapeLayout = False
                If Me._isPortraitLayout Then
                    Exit Sub
                End If
                Me._isPortraitLayout = True

                ' In the stacked layout the pictures are squares sized by the working-area width.
                SetControlSize2(GetInputPictureValue(Me), New Size(GetScreenWorkingArea(GetPrimaryScreen4()).Width, GetScreenWorkingArea(GetPrimaryScreen4()).Width))
                SetControlSize2(GetInputQuestionPictureValue(Me), GetControlSize2(GetInputPictureValue(Me)))

                If GetControlTagValue(GetQuestionBoxValue(Me)) IsNot Nothing Then
                    SetControlLocation3(GetQuestionBoxValue(Me), CType(GetControlTagValue(GetQuestionBoxValue(Me)), Point))
                    SetControlLocation3(GetAnswerBoxContent(Me), CType(GetControlTagValue(GetAnswerBoxContent(Me)), Point))
                    SetControlLocation3(GetCardCountLabelValue(Me), CType(GetControlTagValue(GetCardCountLabelValue(Me)), Point))
                    SetControlLocation3(GetAnswerDescLabel(Me), CType(GetControlTagValue(GetAnswerDescLabel(Me)), Point))
                    SetControlLocation3(GetLevelLabel(Me), CType(GetControlTagValue(GetLevelLabel(Me)), Point))
                    SetControlLocation3(GetMainPanelItem(Me), CType(GetControlTagValue(GetMainPanelItem(Me)), Point))
                End If

                ' Locations were restored just above, so the top used here is the saved one. The
                ' remaining height, after the answer label, the insert-sound button and four
                ' units, is split between the two boxes. With form 320, top 40, label 16, button
                ' 24 and unit 4, that gives (320-40-16-24-16)*0.5 = 112.
                SetControlHeight3(GetQuestionBoxValue(Me), CInt(RoundValueAlt((GetControlHeightValue(Me) - GetControlTopValue(GetQuestionBoxValue(Me)) - GetControlHeightValue(GetAnswerDescLabel(Me)) - GetControlHeightValue(GetInsertSoundButton2(Me)) - unit * 4) * 0.5)))
                SetControlWidth3(GetQuestionBoxValue(Me), GetControlWidth3(Me))
                ' The question label goes above the box by its own height plus half a unit.
                SetControlTopValue(GetQuestionDescLabel(Me), CInt(RoundValueAlt(GetControlTopValue(GetQuestionBoxValue(Me)) - GetControlHeightValue(GetQuestionDescLabel(Me)) - unit / 2)))
                ' The answer label, the level label and the answer box are stacked directly below
                ' the question box.
                SetControlTopValue(GetAnswerDescLabel(Me), GetControlTopValue(GetQuestionBoxValue(Me)) + GetControlHeightValue(GetQuestionBoxValue(Me)))
                SetControlTopValue(GetLevelLabel(Me), GetControlTopValue(GetAnswerDescLabel(Me)))
                SetControlTopValue(GetAnswerBoxContent(Me), GetControlTopValue(GetAnswerDescLabel(Me)) + GetControlHeightValue(GetAnswerDescLabel(Me)))
                SetControlHeight3(GetAnswerBoxContent(Me), GetControlHeightValue(GetQuestionBoxValue(Me)))
                SetControlWidth3(GetAnswerBoxContent(Me), GetControlWidth3(GetQuestionBoxValue(Me)))
                SetControlTopValue(GetMainPanelItem(Me), GetControlTopValue(GetAnswerBoxContent(Me)) + 1)
                SetControlHeight3(GetMainPanelItem(Me), GetControlHeightValue(GetAnswerBoxContent(Me)) - 2)
                SetControlWidth3(GetMainPanelItem(Me), GetControlWidth3(GetAnswerBoxContent(Me)) - 2)
            End If

            ' Both pictures are centred in the form, whichever layout ran.
            SetControlLocation3(GetInputPictureValue(Me), New Point(CInt(RoundValueAlt((GetControlWidth3(Me) - GetControlWidth3(GetInputPictureValue(Me))) * 0.5)), CInt(RoundValueAlt((GetControlHeightValue(Me) - GetControlHeightValue(GetInputPictureValue(Me))) * 0.5))))
            SetControlLocation3(GetInputQuestionPictureValue(Me), GetControlLocation2(GetInputPictureValue(Me)))
            ' The answer fields leave room for their check boxes plus 40 %, the panel scroll margin
            ' and its vertical scroll bar. For a 200 px panel, 20 px check box, zero margin and a
            ' 17 px scroll bar, that is 200-28-17 = 155.
            SetControlWidth3(GetAnswerBox1Value(Me), CInt(RoundValueAlt(GetControlWidth3(GetMainPanelItem(Me)) - GetControlWidth3(GetAnswerCheckBox1(Me)) * 1.4 - GetAutoScrollMargin(GetMainPanelItem(Me)).Width - GetVerticalScrollBarWidth())))
            SetControlWidth3(GetAnswerBox2Value(Me), GetControlWidth3(GetAnswerBox1Value(Me)))
            SetControlWidth3(GetAnswerBox3Value(Me), GetControlWidth3(GetAnswerBox1Value(Me)))
            SetControlWidth3(GetAnswerBox4Value(Me), GetControlWidth3(GetAnswerBox1Value(Me)))
            SetControlWidth3(GetAnswerText5A(Me), GetControlWidth3(GetAnswerBox1Value(Me)))
            SetControlWidth3(GetAnswerText6A(Me), GetControlWidth3(GetAnswerBox1Value(Me)))
            SetControlWidth3(GetAnswerText7A(Me), GetControlWidth3(GetAnswerBox1Value(Me)))
            SetControlWidth3(GetAnswerText8A(Me), GetControlWidth3(GetAnswerBox1Value(Me)))

            ' The answer picture is brought forward last, so it ends up on top when both pictures
            ' are visible.
            If IsVisibleA(GetInputQuestionPictureValue(Me)) Then
                BringToFrontA(GetInputQuestionPictureValue(Me))
            End If
            If IsVisibleA(GetInputPictureValue(Me)) Then
                BringToFrontA(GetInputPictureValue(Me))
            End If


        Catch ex As Exception


            LogExceptionA(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' The busy state shows the wait cursor; otherwise the default cursor is set and HideCursor is
    ''' called. The form is refreshed in both cases.
    ''' </summary>
    Private Sub SetWaitCursor(ByVal busy As Boolean)
        If busy Then
            SetCurrentCursor(GetWaitCursor())
            ShowCursor()
        Else
            SetCurrentCursor(GetDefaultCursor())
            HideCursor()
        End If
        RefreshControl(Me)

    End Sub

    ''' <summary>
    ''' Sets _focusedField to 0 and enables the question-side media buttons. Each remove button follows
    ''' the state of its matching show or play button, so the show and play buttons must be set
    ''' first.
    ''' </summary>
    Private Sub OnQuestionGotFocus(ByVal sender As Object, ByVal e As EventArgs)

        _focusedField = 0
        SetMediaEnabledA(GetShowPictureButtonA(Me), GetPictureImageA(GetPicInputQ2(Me)) IsNot Nothing)
        SetMediaEnabledA(GetRemovePictureButtonA(Me), IsMediaReadyA(GetShowPictureButtonA(Me)))
        SetMediaEnabledA(GetPlaySoundButtonA(Me), GetTextLengthA(_questionSoundPath) > 0)
        SetMediaEnabledA(GetRemoveSoundButtonA(Me), IsMediaReadyA(GetPlaySoundButtonA(Me)))

    End Sub
    ''' <summary>
    ''' A click only records the question side and leaves the media buttons as they are.
    ''' </summary>
    Private Sub OnQuestionClicked(ByVal sender As Object, ByVal e As EventArgs)

        _focusedField = 0

    End Sub

    Private Sub HandleKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)


    End Sub


    ''' <summary>
    ''' Mirrors the handler above for the answer side with _focusedField set to 1.
    ''' </summary>
    Private Sub OnAnswerGotFocus(ByVal sender As Object, ByVal e As EventArgs)

        Me._focusedField = 1
        SetMediaEnabledB(GetShowPictureButtonB2(Me), GetPictureImageB2(GetPicInput2(Me)) IsNot Nothing)
        SetMediaEnabledB(GetRemovePictureButtonB2(Me), IsMediaReadyB(GetShowPictureButtonB2(Me)))
        SetMediaEnabledB(GetPlaySoundButtonB2(Me), GetTextLengthB(_answerSoundPath) > 0)
        SetMediaEnabledB(GetRemoveSoundButtonB2(Me), IsMediaReadyB(GetPlaySoundButtonB2(Me)))

    End Sub
    ''' <summary>
    ''' A click only records the answer side, without touching the media buttons.
    ''' </summary>
    Private Sub OnAnswerClicked(ByVal sender As Object, ByVal e As EventArgs)

        Me._focusedField = 1
    End Sub

    Private Sub HandleKeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    End Sub


    Private Sub OnMcTemplateClicked(ByVal sender As Object, ByVal e As EventArgs)
        RunStepOne(Me)
    End Sub


    ''' <summary>
    ''' RunStepTwo runs first, so every visibility check below reads the state it leaves.
    ''' SetStepEnabled gets the opposite of PanMCA's visibility.
    ''' </summary>
    Private Sub ToggleChoicePanel()
        Try

            RunStepTwo(Me)


            SetStepEnabled(Me, Not IsVisibleB(GetPanMCA(Me)))

            If IsVisibleB(GetPanMCA(Me)) Then
                FocusControl5(GetAnswerText1A(Me))
                SetSelectionStart(GetAnswerText1A(Me), 0)
                ' If any of the eight answer fields holds text, RunStepThree runs; if all are
                ' empty, RunStepFour runs.
                If GetTextLengthC(GetTextA(GetAnswerText1A(Me))) > 0 OrElse
                    GetTextLengthC(GetTextA(GetAnswerText2A(Me))) > 0 OrElse
                    GetTextLengthC(GetTextA(GetAnswerText3A(Me))) > 0 OrElse
                    GetTextLengthC(GetTextA(GetAnswerText4A(Me))) > 0 OrElse
                    GetTextLengthC(GetTextA(GetAnswerText5B(Me))) > 0 OrElse
                    GetTextLengthC(GetTextA(GetAnswerText6B(Me))) > 0 OrElse
                    GetTextLengthC(GetTextA(GetAnswerText7B(Me))) > 0 OrElse
                    GetTextLengthC(GetTextA(GetAnswerText8B(Me))) > 0 Then
                    RunStepThree(Me)
                Else
                    RunStepFour(Me)
                End If
            Else
                ' Leaving the panel returns focus to the answer box and sets _focusedField to 1,
                ' as OnAnswerGotFocus does.
                FocusControl5(GetAnswerTextA(Me))
                Me._focusedField = 1
            End If
        Catch ex As Exception


            LogExceptionB(ex, True)
        End Try
    End Sub


End Class
End Namespace
