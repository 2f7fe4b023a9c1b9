Imports Interop
Imports Domain
Imports Common
Imports App.Failures
Imports Licensing
Imports Microsoft.WindowsCE.Forms

Namespace Quiz
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Card rows that CommitRecord scans for duplicates. Column 0 is compared with
    ''' _activeItem.Position, and columns 1 and 2 with Title and Label. When the field is Nothing,
    ''' the duplicate check is skipped and every save goes straight on to the media handling.
    ''' </summary>
    Dim _cardTable As DataTable

    ''' <summary>
    ''' Text written by ShowStatus and pushed into the level label. It holds either a prefix
    ''' followed by the level number, or nothing.
    ''' </summary>
    <VBFixedString(12)> Dim _levelText As String
    ''' <summary>
    ''' LayoutControls sets this flag and _isLandscapeLayout so that at most one of them is True.
    ''' Each layout branch returns early while its own flag is still set, so controls are rearranged
    ''' only when the orientation actually changes.
    ''' </summary>
    Dim _isPortraitLayout As Boolean
    Dim _isLandscapeLayout As Boolean

    ''' <summary>
    ''' Returns True only when the question and the answer each have some content and
    ''' IsIrhSatisfied(Me) agrees. Otherwise it shows an info dialog, reassigns the menu bar, moves
    ''' focus to the field at fault and returns the default False. An exception is logged and also
    ''' yields False.
    ''' </summary>
    Private Function ValidateAndSave() As Boolean

        Dim vReturn As Boolean

        Try

            ' A side counts as filled if any of these holds: its trimmed text is non-empty, its
            ' picture control has a Tag, or its sound path is longer than 4 characters. For
            ' example, empty question text with a picture Tag set still passes this check.
            If Not (GetTextLength2(TrimString(GetControlValue(GetQuestionSource(Me)))) > 0 Or GetControlTag(GetQuestionPictureSource(Me)) IsNot Nothing Or GetTextLength2(_questionSoundPath) > 4) Then
                'Frage fehlt
                MessageDialogs.ShowInfo(FetchProvidedValueOne(), FetchProvidedValueTwo(), MessageBoxDefaultButton.Button1)
                ' The menu bar is assigned again after each dialog, before focus goes back to the
                ' field that failed.
                AssignFormMenu(Me, GetMenuBarSource(Me))
                FocusTarget(GetQuestionSource(Me))

            ElseIf Not (GetTextLength2(TrimString(GetControlValue(GetAnswerSource(Me)))) > 0 Or GetControlTag(GetInputPictureSource(Me)) IsNot Nothing Or GetTextLength2(_answerSoundPath) > 4) Then
                'Antwort fehlt
                MessageDialogs.ShowInfo(FetchProvidedValueThree(), FetchProvidedValueFour(), MessageBoxDefaultButton.Button1)
                AssignFormMenu(Me, GetMenuBarSource(Me))
                FocusTarget(GetAnswerSource(Me))

            ElseIf GetTextLength2(TrimString(GetControlValue(GetQuestionSource(Me)))) = 0 And GetTextLength2(TrimString(GetControlValue(GetAnswerSource(Me)))) = 0 Then
                ' This branch is reached only when both sides passed the checks above through
                ' pictures or sounds alone. For example, a question with only a picture and an
                ' answer with only a sound both have empty text, so this message is shown and
                ' focus goes to the question.
                MessageDialogs.ShowInfo(FetchProvidedValueFive(), FetchProvidedValueSix(), MessageBoxDefaultButton.Button1)
                AssignFormMenu(Me, GetMenuBarSource(Me))
                FocusTarget(GetQuestionSource(Me))

            ElseIf IsIrhSatisfied(Me) Then
                ' The last gate is IsIrhSatisfied(Me). Its answer becomes the result unchanged.
                vReturn = True

            Else
                vReturn = False

            End If

        Catch ex As Exception
            ' vReturn is never set on this path, so a failure during validation returns False.
            LogErrorWithFlag(Me, ex, True)
            AssignFormMenu(Me, GetMenuBarSource(Me))

        End Try

        Return vReturn

    End Function 'ValidateAndSave

    ''' <summary>
    ''' Saves _activeItem from the form. It snapshots the old card, copies the question and answer
    ''' text in, and rejects exact duplicates. It then asks about near-duplicates, resolves the four
    ''' media slots and optionally resets the level with an extra store call before updating. Files
    ''' of replaced media are deleted only after the store writes succeed. It returns True on
    ''' success and False on rejection, cancellation or failure.
    ''' </summary>
    Private Function CommitRecord() As Boolean

        Dim failed As Boolean
        Dim insertResult As Integer
        Dim updateResult As Integer
        Dim oldCard As Card
        Dim isDuplicate As Boolean
        Dim isBlocked As Boolean
        Dim isSimilar As Boolean
        Dim isNew As Boolean
        Dim keepLevel As Boolean
        Dim oldQuestionSound As String
        Dim oldAnswerSound As String
        Dim oldQuestionPicture As String
        Dim oldAnswerPicture As String
        Dim questionSoundName As String
        Dim questionSoundStored As String
        Dim answerSoundName As String
        Dim answerSoundStored As String
        Dim questionPictureName As String
        Dim questionPictureStored As String
        Dim answerPictureName As String
        Dim answerPictureStored As String
        Dim index As Integer
        Dim row As DataRow

        insertResult = 0
        updateResult = 0
        failed = False

        Try

            ' The flag stays True for the whole save. The Finally block clears it on every exit,
            ' including the early Return False paths that do not clear it themselves.
            SetIrlFlag(Me, True)

            ' oldCard captures the card's text and its four media names before they are
            ' overwritten. It is passed to the update call as the previous state. Retries is fixed
            ' at 1 here rather than copied.
            oldCard = New Card()

            With oldCard
                .Title = _activeItem.Title
                .Label = _activeItem.Label
                .Server = _activeItem.Server
                .Address = _activeItem.Address
                .Domain = _activeItem.Domain
                .Path = _activeItem.Path
                .Retries = 1
            End With

            ' The header and footer bytes are replaced with ProductConfig.Payload only when both
            ' of these hold. First, HeaderBytes is not exactly the two bytes of
            ' ProductConfig.Header. Second, the stored label or title differs from the field. If
            ' the header matches, both arrays are kept even when the text changed.
            If _activeItem.HeaderBytes Is Nothing OrElse _activeItem.HeaderBytes.Length <> 2 OrElse _activeItem.HeaderBytes(0) <> ProductConfig.Header(0) OrElse _activeItem.HeaderBytes(1) <> ProductConfig.Header(1) Then
                If CompareStringValues(_activeItem.Label, GetControlText3(GetAnswerField4(Me)), False) <> 0 OrElse CompareStringValues(_activeItem.Title, GetControlText3(GetQuestionField3(Me)), False) <> 0 Then
                    _activeItem.HeaderBytes = ProductConfig.Payload
                    _activeItem.FooterBytes = ProductConfig.Payload
                End If
            End If

            ' The new text is copied in only after the comparison above, which needs the stored
            ' values. Label comes from the answer field and Title from the question field.
            _activeItem.Label = GetControlText3(GetAnswerField4(Me))
            _activeItem.Title = GetControlText3(GetQuestionField3(Me))

            isDuplicate = False
            isBlocked = False
            isSimilar = False

            'prüft ob die Karte schon in der Liste ist
            If _cardTable IsNot Nothing Then
                ' Rows whose column 0 equals the card's own Position are skipped, so editing a
                ' card never matches itself. Each other row is tested first on trimmed text and
                ' then on trimmed, lowercased text. The loop stops at the first row that matches
                ' either way.
                For index = 0 To GetRowCount(GetTableRows(_cardTable)) - 1
                    row = GetRowAt(GetTableRows(_cardTable), index)
                    If _activeItem.Position <> ToIntegerValue(GetRowItemAt(row, 0)) Then
                        If CompareStringValues(TrimStringValue(GetRowItemAt(row, 1).ToString()), TrimStringValue(_activeItem.Title), False) = 0 And CompareStringValues(TrimStringValue(GetRowItemAt(row, 2).ToString()), TrimStringValue(_activeItem.Label), False) = 0 Then
                            isDuplicate = True
                            Exit For
                        End If
                        If CompareStringValues(TrimStringValue(ToLowerString(GetRowItemAt(row, 1).ToString())), TrimStringValue(ToLowerString(_activeItem.Title)), False) = 0 And CompareStringValues(TrimStringValue(ToLowerString(GetRowItemAt(row, 2).ToString())), TrimStringValue(ToLowerString(_activeItem.Label)), False) = 0 Then
                            isSimilar = True
                            Exit For
                        End If
                    End If
                    row = Nothing
                Next
            End If

            ' An exact duplicate aborts the save. The answer field is cleared and the question
            ' text is selected for editing. Nothing has been written to the store at this point.
            If isDuplicate Or isBlocked Then
                MessageDialogs.ShowInfo(FetchProvidedValueSeven(), FetchProvidedValueEight(), MessageBoxDefaultButton.Button1)
                SetFormMenuAgain(Me, GetMenuBarAgain(Me))
                SetControlTextAgain(GetAnswerField4(Me), "")
                SelectAllText(GetQuestionField3(Me))
                FocusControlAgain(GetQuestionField3(Me))
                Return False
            End If

            SetFormMenuAgain(Me, GetMenuBarAgain(Me))

            ' A near-duplicate needs confirmation, and the second button is the default. Answering
            ' No aborts the save in the same way as an exact duplicate.
            If isSimilar AndAlso MessageDialogs.AskYesNoConfirm(FormatString(FetchProvidedValueNine(), TextHelpers.DecodeBase64Unicode("DQAKAA==")), FetchProvidedValueEight(), MessageBoxDefaultButton.Button2) = DialogResult.No Then
                SetControlTextAgain(GetAnswerField4(Me), "")
                SelectAllText(GetQuestionField3(Me))
                FocusControlAgain(GetQuestionField3(Me))
                Return False
            End If

            SetFormMenuAgain(Me, GetMenuBarAgain(Me))

            ' These hold the stored names of media the save replaces or removes. They are resolved
            ' and deleted only at the end, after the store accepted the card.
            oldQuestionSound = ""
            oldAnswerSound = ""

            'Ton zur Frage
            If GetStringLength22(_questionSoundPath) > 0 AndAlso FileExists2(_questionSoundPath) Then
                questionSoundName = GetFileNameOnly(_questionSoundPath)
                questionSoundStored = _activeItem.Domain
                If CompareStringValues(_activeItem.Domain, questionSoundName, False) <> 0 Then
                    If GetStringLength22(oldQuestionSound) = 0 Then
                        oldQuestionSound = _activeItem.Domain
                    End If
                    questionSoundStored = FindRecords(_store, _questionSoundPath, True)
                End If
                ' When the store hands back the name already held, the old entry must not be
                ' deleted, so the deletion mark is cleared.
                If CompareStringValues(oldQuestionSound, questionSoundStored, False) = 0 Then
                    oldQuestionSound = ""
                End If
                ' The 32-character minimum is the same threshold the deletion step uses to decide
                ' that a name refers to stored media.
                If GetStringLength22(questionSoundStored) >= 32 Then
                    _activeItem.Domain = questionSoundStored
                Else
                    _activeItem.Domain = ""
                End If
            Else
                oldQuestionSound = _activeItem.Domain
                _activeItem.Domain = ""
            End If

            'Ton zur Antwort
            If GetStringLength22(_answerSoundPath) > 0 AndAlso FileExists2(_answerSoundPath) Then
                answerSoundName = GetFileNameOnly(_answerSoundPath)
                answerSoundStored = _activeItem.Path
                If CompareStringValues(_activeItem.Path, answerSoundName, False) <> 0 Then
                    If GetStringLength22(oldAnswerSound) = 0 Then
                        oldAnswerSound = _activeItem.Path
                    End If
                    answerSoundStored = FindRecords(_store, _answerSoundPath, True)
                End If
                If CompareStringValues(oldAnswerSound, answerSoundStored, False) = 0 Then
                    oldAnswerSound = ""
                End If
                If GetStringLength22(answerSoundStored) >= 32 Then
                    _activeItem.Path = answerSoundStored
                Else
                    _activeItem.Path = ""
                End If
            Else
                oldAnswerSound = _activeItem.Path
                _activeItem.Path = ""
            End If

            oldQuestionPicture = ""
            oldAnswerPicture = ""

            'Bild zur Frage
            If GetControlTagAgain(GetQuestionPictureAgain(Me)) IsNot Nothing AndAlso GetStringLength22(GetControlTagAgain(GetQuestionPictureAgain(Me)).ToString()) > 0 AndAlso FileExists2(GetControlTagAgain(GetQuestionPictureAgain(Me)).ToString()) Then
                questionPictureName = GetFileNameOnly(ConvertToStringValue(GetControlTagAgain(GetQuestionPictureAgain(Me))))
                questionPictureStored = _activeItem.Server
                If CompareStringValues(_activeItem.Server, questionPictureName, False) <> 0 Then
                    If GetStringLength22(oldQuestionPicture) = 0 Then
                        oldQuestionPicture = _activeItem.Server
                    End If
                    questionPictureStored = FindRecordsAlt(_store, ConvertToStringValue(GetControlTagAgain(GetQuestionPictureAgain(Me))), True)
                End If
                If CompareStringValues(oldQuestionPicture, questionPictureStored, False) = 0 Then
                    oldQuestionPicture = ""
                End If
                If GetStringLength22(questionPictureStored) >= 32 Then
                    _activeItem.Server = questionPictureStored
                Else
                    _activeItem.Server = ""
                End If
            Else
                oldQuestionPicture = _activeItem.Server
                _activeItem.Server = ""
            End If

            'Bild zur Antwort
            If GetControlTagAgain(GetInputPictureAgain(Me)) IsNot Nothing AndAlso GetStringLength22(GetControlTagAgain(GetInputPictureAgain(Me)).ToString()) > 0 AndAlso FileExists2(GetControlTagAgain(GetInputPictureAgain(Me)).ToString()) Then
                answerPictureName = GetFileNameOnly(ConvertToStringValue(GetControlTagAgain(GetInputPictureAgain(Me))))
                answerPictureStored = _activeItem.Address
                If CompareStringValues(_activeItem.Address, answerPictureName, False) <> 0 Then
                    If GetStringLength22(oldAnswerPicture) = 0 Then
                        oldAnswerPicture = _activeItem.Address
                    End If
                    answerPictureStored = FindRecords(_store, ConvertToStringValue(GetControlTagAgain(GetInputPictureAgain(Me))), True)
                End If
                If CompareStringValues(oldAnswerPicture, answerPictureStored, False) = 0 Then
                    oldAnswerPicture = ""
                End If
                If GetStringLength22(answerPictureStored) >= 32 Then
                    _activeItem.Address = answerPictureStored
                Else
                    _activeItem.Address = ""
                End If
            Else
                oldAnswerPicture = _activeItem.Address
                _activeItem.Address = ""
            End If

            ' The card is timestamped and its Modified flag cleared before it is written, so both
            ' changes go to the store with this save.
            _activeItem.CutoffDate = GetCurrentDateTime()
            _activeItem.Modified = False

            keepLevel = True
            ' A yes/no question whose first button is the default. Answering No resets Retries to
            ' 1 and makes an extra CompareRecordKeys call with Nothing before the update. If that
            ' call throws, the error is only logged and insertResult stays 0.
            If MessageDialogs.AskYesNoQuestion(TextHelpers.DecodeBase64Unicode("RABpAGUAIABMAGUAcgBuAGsAYQByAHQAZQAgAGkAbQAgAHMAZQBsAGIAZQBuACAATABlAHYAZQBsACAAYgBlAGgAYQBsAHQAZQBuAD8A"), TextHelpers.DecodeBase64Unicode(""), MessageBoxDefaultButton.Button1) = DialogResult.No Then
                keepLevel = False
                _activeItem.Retries = 1
                Try
                    insertResult = CompareRecordKeys(_store, _activeItem, Nothing)
                Catch ex As OperationException
                    LogErrorAlt(Me, ex)
                Catch ex As Exception
                    LogErrorAlt(Me, ex)
                End Try
            End If

            isNew = False
            Try
                ' The update always runs and receives oldCard as the previous state. An exception
                ' is logged and leaves updateResult at 0.
                updateResult = CompareRecordKeysRef(_store, _activeItem, oldCard, isNew)
            Catch ex As OperationException
                LogErrorAlt(Me, ex)
            Catch ex As Exception
                LogErrorAlt(Me, ex)
            End Try

            ' The success rules differ by path. When the level is kept, only updateResult must be
            ' 1 or more. When it is reset, failure means insertResult or updateResult equals
            ' exactly 0. For example, insertResult 1 with updateResult 0 fails.
            If keepLevel Then
                If updateResult < 1 Then
                    failed = True
                End If
            ElseIf insertResult = 0 Or updateResult = 0 Then
                failed = True
            End If

            ' On failure no files are deleted. The media names and text already assigned to
            ' _activeItem above keep their new values.
            If failed Then
                SetIrlFlag(Me, False)
                ShowMessageDialog2(FetchProvidedValueTen(), FetchProvidedValueEight())
                SetFormMenuAgain(Me, GetMenuBarAgain(Me))
                Return False
            End If

            'ersetzte Dateien löschen
            If GetStringLength22(oldQuestionSound) >= 32 Then
                oldQuestionSound = LookupRecord(_store, oldQuestionSound)
                If FileExists2(oldQuestionSound) Then
                    DeleteFile(oldQuestionSound)
                End If
            End If

            If GetStringLength22(oldAnswerSound) >= 32 Then
                oldAnswerSound = LookupRecord(_store, oldAnswerSound)
                If FileExists2(oldAnswerSound) Then
                    DeleteFile(oldAnswerSound)
                End If
            End If

            If GetStringLength22(oldQuestionPicture) >= 32 Then
                oldQuestionPicture = LookupRecord(_store, oldQuestionPicture)
                If FileExists2(oldQuestionPicture) Then
                    DeleteFile(oldQuestionPicture)
                End If
            End If

            If GetStringLength22(oldAnswerPicture) >= 32 Then
                oldAnswerPicture = LookupRecord(_store, oldAnswerPicture)
                If FileExists2(oldAnswerPicture) Then
                    DeleteFile(oldAnswerPicture)
                End If
            End If

            SetIrlFlag(Me, False)
            Return True

        Catch ex As Exception
            ' Any unexpected error is logged, the menu bar is restored and the save reports False.
            ' The Finally block still clears the flag.
            LogErrorAlt(Me, ex)
            SetFormMenuAgain(Me, GetMenuBarAgain(Me))
            Return False

        Finally
            SetIrlFlag(Me, False)

        End Try

    End Function 'CommitRecord

    ''' <summary>
    ''' A positive level shows a prefix followed by the number, so level 3 ends in "3". Zero or a
    ''' negative level blanks the label.
    ''' </summary>
    Private Sub ShowStatus(ByVal level As Integer)

        If level > 0 Then
            _levelText = ConcatText(TextHelpers.DecodeBase64Unicode("TABlAHYAZQBsADoAIAA="), IntToText(level))
        Else
            _levelText = ""
        End If

        SetControlText3(GetLevelLabelA(Me), _levelText)

    End Sub 'ShowStatus

    ''' <summary>
    ''' Lays out the editing controls for the current screen orientation. A 90 or 270 degree
    ''' rotation, or a square screen, counts as landscape. In landscape the two text boxes sit side
    ''' by side, and in portrait they are stacked. The first landscape pass saves the original
    ''' positions in the controls' Tags, and the portrait pass restores them.
    ''' </summary>
    Private Sub LayoutControls()

        Dim isSquare As Boolean
        ' The margin is one eighth of the show-picture button height, rounded. A 32-pixel button
        ' gives 4. It is computed even when the method then exits because the form is not loaded
        ' yet.
        Dim margin As Integer = CInt(RoundValue3(GetControlHeight4(GetShowPictureButtonB(Me)) / 8))

        If Not _isLoaded Then
            Exit Sub
        End If

        Try

            ' Width equal to height is handled as landscape, so square screens get the
            ' side-by-side layout.
            isSquare = GetScreenBounds3(GetPrimaryScreenB()).Width = GetScreenBounds3(GetPrimaryScreenB()).Height

            If (GetScreenOrientationB() = ScreenOrientation.Angle90 Or GetScreenOrientationB() = ScreenOrientation.Angle270) OrElse isSquare Then
                'Querformat
                _isPortraitLayout = False
                If _isLandscapeLayout Then
                    Exit Sub
                End If
                _isLandscapeLayout = True

                ' Both picture input controls become squares with the working area's height as
                ' their side, so they fit the short dimension.
                SetControlSizeB(GetPictureInputA(Me), New Size(GetWorkingAreaB(GetPrimaryScreenB()).Height, GetWorkingAreaB(GetPrimaryScreenB()).Height))
                SetControlSizeB(GetPictureInputQA(Me), GetControlSize2(GetPictureInputA(Me)))

                'Positionen merken
                If GetControlTagB(GetQuestionTextBox4(Me)) Is Nothing Then
                    SetControlTag3(GetQuestionTextBox4(Me), GetControlLocation2(GetQuestionTextBox4(Me)))
                    SetControlTag3(GetAnswerTextBox4(Me), GetControlLocation2(GetAnswerTextBox4(Me)))
                    SetControlTag3(GetNumOfCardsLabel(Me), GetControlLocation2(GetNumOfCardsLabel(Me)))
                    SetControlTag3(GetDescAnswerLabel(Me), GetControlLocation2(GetDescAnswerLabel(Me)))
                    SetControlTag3(GetLevelLabelB(Me), GetControlLocation2(GetLevelLabelB(Me)))
                    SetControlTag3(GetMediaPanel(Me), GetControlLocation2(GetMediaPanel(Me)))
                End If

                SendControlToBackB(GetNumOfCardsLabel(Me))
                SetControlTop2(GetQuestionTextBox4(Me), GetControlBottom(GetDescQuestionLabel(Me)))
                ' The question box fills the height from its top down to above the insert-picture
                ' button, less four margins. It takes half the form width. For example, form
                ' height 240, top 20, button 32 and margin 4 give 240 - 20 - 32 - 16 = 172.
                SetControlHeight3(GetQuestionTextBox4(Me), GetControlHeight4(Me) - GetControlTop2(GetQuestionTextBox4(Me)) - GetControlHeight4(GetInsertPictureButton2(Me)) - margin * 4)
                SetControlWidth3(GetQuestionTextBox4(Me), CInt(RoundValue3(GetControlWidth3(Me) * 0.5)))
                SetControlTop2(GetAnswerTextBox4(Me), GetControlTop2(GetQuestionTextBox4(Me)))
                ' The answer box is one pixel wider and starts one pixel left of the question
                ' box's right edge, which is taken as its width. The two borders therefore
                ' overlap.
                SetControlWidth3(GetAnswerTextBox4(Me), GetControlWidth3(GetQuestionTextBox4(Me)) + 1)
                SetControlLeft(GetAnswerTextBox4(Me), GetControlWidth3(GetQuestionTextBox4(Me)) - 1)
                SetControlHeight3(GetAnswerTextBox4(Me), GetControlHeight4(GetQuestionTextBox4(Me)))
                SetControlTop2(GetDescAnswerLabel(Me), GetControlTop2(GetDescQuestionLabel(Me)))
                SetControlLeft(GetDescAnswerLabel(Me), GetControlLeft(GetAnswerTextBox4(Me)))
                SetControlTop2(GetLevelLabelB(Me), GetControlTop2(GetDescAnswerLabel(Me)))
                SetControlLeft(GetLevelLabelB(Me), GetControlWidth3(Me) - GetControlWidth3(GetLevelLabelB(Me)))
                ' The media panel is inset one pixel on every side inside the answer box, so the
                ' box's border stays visible around it.
                SetControlTop2(GetMediaPanel(Me), GetControlTop2(GetAnswerTextBox4(Me)) + 1)
                SetControlLeft(GetMediaPanel(Me), GetControlLeft(GetAnswerTextBox4(Me)) + 1)
                SetControlHeight3(GetMediaPanel(Me), GetControlHeight4(GetAnswerTextBox4(Me)) - 2)
                SetControlWidth3(GetMediaPanel(Me), GetControlWidth3(GetAnswerTextBox4(Me)) - 2)
            Else
                'Hochformat
                _isLandscapeLayout = False
                If _isPortraitLayout Then
                    Exit Sub
                End If
                _isPortraitLayout = True

                SetControlSizeB(GetPictureInputA(Me), New Size(GetWorkingAreaB(GetPrimaryScreenB()).Width, GetWorkingAreaB(GetPrimaryScreenB()).Width))
                SetControlSizeB(GetPictureInputQA(Me), GetControlSize2(GetPictureInputA(Me)))

                'gemerkte Positionen wiederherstellen
                If GetControlTagB(GetQuestionTextBox4(Me)) IsNot Nothing Then
                    SetControlLocation3(GetQuestionTextBox4(Me), CType(GetControlTagB(GetQuestionTextBox4(Me)), Point))
                    SetControlLocation3(GetAnswerTextBox4(Me), CType(GetControlTagB(GetAnswerTextBox4(Me)), Point))
                    SetControlLocation3(GetNumOfCardsLabel(Me), CType(GetControlTagB(GetNumOfCardsLabel(Me)), Point))
                    SetControlLocation3(GetDescAnswerLabel(Me), CType(GetControlTagB(GetDescAnswerLabel(Me)), Point))
                    SetControlLocation3(GetLevelLabelB(Me), CType(GetControlTagB(GetLevelLabelB(Me)), Point))
                    SetControlLocation3(GetMediaPanel(Me), CType(GetControlTagB(GetMediaPanel(Me)), Point))
                End If

                ' In portrait the two boxes share the remaining height equally. For example, form
                ' 320, top 20, answer label 16, sound button 32 and margin 4 give (320 - 20 - 16 -
                ' 32 - 16) / 2 = 128.
                SetControlHeight3(GetQuestionTextBox4(Me), CInt(RoundValue3((GetControlHeight4(Me) - GetControlTop2(GetQuestionTextBox4(Me)) - GetControlHeight4(GetDescAnswerLabel(Me)) - GetControlHeight4(GetInsertSoundButton2(Me)) - margin * 4) * 0.5)))
                SetControlWidth3(GetQuestionTextBox4(Me), GetControlWidth3(Me))
                ' The question label is placed just above the box, with half a margin of space
                ' between them.
                SetControlTop2(GetDescQuestionLabel(Me), CInt(RoundValue3(GetControlTop2(GetQuestionTextBox4(Me)) - GetControlHeight4(GetDescQuestionLabel(Me)) - margin / 2)))
                SetControlTop2(GetDescAnswerLabel(Me), GetControlTop2(GetQuestionTextBox4(Me)) + GetControlHeight4(GetQuestionTextBox4(Me)))
                SetControlTop2(GetLevelLabelB(Me), GetControlTop2(GetDescAnswerLabel(Me)))
                SetControlTop2(GetAnswerTextBox4(Me), GetControlTop2(GetDescAnswerLabel(Me)) + GetControlHeight4(GetDescAnswerLabel(Me)))
                SetControlHeight3(GetAnswerTextBox4(Me), GetControlHeight4(GetQuestionTextBox4(Me)))
                SetControlWidth3(GetAnswerTextBox4(Me), GetControlWidth3(GetQuestionTextBox4(Me)))
                SetControlTop2(GetMediaPanel(Me), GetControlTop2(GetAnswerTextBox4(Me)) + 1)
                SetControlHeight3(GetMediaPanel(Me), GetControlHeight4(GetAnswerTextBox4(Me)) - 2)
                SetControlWidth3(GetMediaPanel(Me), GetControlWidth3(GetAnswerTextBox4(Me)) - 2)
            End If

            ' The picture input is centred in the form using the size set in either branch. The
            ' second picture control takes the same location.
            SetControlLocation3(GetPictureInputA(Me), New Point(CInt(RoundValue3((GetControlWidth3(Me) - GetControlWidth3(GetPictureInputA(Me))) * 0.5)), CInt(RoundValue3((GetControlHeight4(Me) - GetControlHeight4(GetPictureInputA(Me))) * 0.5))))
            SetControlLocation3(GetPictureInputQA(Me), GetControlLocation2(GetPictureInputA(Me)))

            ' All eight answer text boxes share one width. It is the panel width less 1.4 times
            ' the checkbox width, the panel's scroll margin and a vertical scroll bar.
            SetControlWidth3(GetAnswer1TextBox3(Me), CInt(RoundValue3(GetControlWidth3(GetMediaPanel(Me)) - GetControlWidth3(GetAnswer1CheckBox2(Me)) * 1.4 - GetScrollMargin(GetMediaPanel(Me)).Width - Quiz2.QuizForm.GetVerticalScrollBarWidth())))
            SetControlWidth3(GetAnswer2TextBox3(Me), GetControlWidth3(GetAnswer1TextBox3(Me)))
            SetControlWidth3(GetAnswer3TextBox3(Me), GetControlWidth3(GetAnswer1TextBox3(Me)))
            SetControlWidth3(GetAnswer4TextBox3(Me), GetControlWidth3(GetAnswer1TextBox3(Me)))
            SetControlWidth3(GetAnswer5TextBox3(Me), GetControlWidth3(GetAnswer1TextBox3(Me)))
            SetControlWidth3(GetAnswer6TextBox3(Me), GetControlWidth3(GetAnswer1TextBox3(Me)))
            SetControlWidth3(GetAnswer7TextBox3(Me), GetControlWidth3(GetAnswer1TextBox3(Me)))
            SetControlWidth3(GetAnswer8TextBox3(Me), GetControlWidth3(GetAnswer1TextBox3(Me)))

            ' Visible picture controls are raised above the text boxes. Control A is raised last,
            ' so it ends on top when both are visible.
            If GetControlVisibleB(GetPictureInputQA(Me)) Then
                BringControlToFront4(GetPictureInputQA(Me))
            End If

            If GetControlVisibleB(GetPictureInputA(Me)) Then
                BringControlToFront4(GetPictureInputA(Me))
            End If

        Catch ex As Exception
            ' An error here leaves the layout half applied. The orientation flag is already set,
            ' so a later call for the same orientation returns early and does not retry.
            ReportExceptionState(ex, True)

        End Try

    End Sub 'LayoutControls

    ''' <summary>
    ''' Busy shows the wait cursor, and idle restores the default cursor and hides it. The form is
    ''' refreshed afterwards so the change appears at once.
    ''' </summary>
    Private Sub SetWaitCursor(ByVal busy As Boolean)

        If busy Then
            SetCurrentCursor(GetWaitCursor())
            ShowCursor()
        Else
            SetCurrentCursor(GetDefaultCursor())
            HideCursor()
        End If

        RefreshControl2(Me)

    End Sub 'SetWaitCursor

    ''' <summary>
    ''' Marks the question as the field that media actions apply to, with 0 for question and 1 for
    ''' answer. The show-picture button is enabled when the question picture has an image, and the
    ''' play button when a question sound path is set. Each remove button follows its show or play
    ''' button.
    ''' </summary>
    Private Sub OnQuestionGotFocus(ByVal sender As Object, ByVal e As System.EventArgs)

        _focusedField = 0

        SetMediaEnabledB(GetShowPictureButtonC(Me), GetPictureImageA(GetPictureInputQB(Me)) IsNot Nothing)
        SetMediaEnabledB(GetRemovePictureButtonB(Me), IsMediaEnabledB(GetShowPictureButtonC(Me)))
        SetMediaEnabledB(GetPlaySoundButtonB(Me), GetTextLengthA(_questionSoundPath) > 0)
        SetMediaEnabledB(GetRemoveSoundButtonB(Me), IsMediaEnabledB(GetPlaySoundButtonB(Me)))

    End Sub 'OnQuestionGotFocus

    ''' <summary>
    ''' A click only records the field and leaves the media buttons as the last focus event set
    ''' them.
    ''' </summary>
    Private Sub OnQuestionClicked(ByVal sender As Object, ByVal e As System.EventArgs)

        _focusedField = 0

    End Sub 'OnQuestionClicked

    Private Sub HandleKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

    End Sub 'HandleKeyDown

    Private Sub OnAnswerGotFocus(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Mirrors OnQuestionGotFocus for the answer side, using the answer picture and
        ' _answerSoundPath.
        _focusedField = 1

        SetMediaEnabledC(GetShowPictureButtonD(Me), GetPictureImageB(GetPictureInputB(Me)) IsNot Nothing)
        SetMediaEnabledC(GetRemovePictureButtonC(Me), IsMediaEnabledC(GetShowPictureButtonD(Me)))
        SetMediaEnabledC(GetPlaySoundButtonC(Me), GetTextLengthB(_answerSoundPath) > 0)
        SetMediaEnabledC(GetRemoveSoundButtonC(Me), IsMediaEnabledC(GetPlaySoundButtonC(Me)))

    End Sub 'OnAnswerGotFocus

    Private Sub OnAnswerClicked(ByVal sender As Object, ByVal e As System.EventArgs)

        _focusedField = 1

    End Sub 'OnAnswerClicked

    Private Sub HandleKeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

    End Sub 'HandleKeyUp

    Private Sub OnMcTemplateClicked(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The multiple-choice template click is handed straight to InvokeIrt.
        InvokeIrt(Me)

    End Sub 'OnMcTemplateClicked

End Class
End Namespace
