Namespace Flashcards2
Partial Public Class FlashcardForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every accessor in this run takes the form as Object and casts it with DirectCast. Anything
    ''' other than a FlashcardForm throws InvalidCastException. Nothing passes the cast but throws
    ''' NullReferenceException when the field is read. The control comes back as Object, so the
    ''' typed Get and Set helpers further down do the second cast. txtAnswer is returned here and
    ''' also by GetAnswerBox9, GetAnswerInput, GetAnswerTextBox, GetAnswerTextBox9, GetTxtAnswer and
    ''' ReadAnswerText, seven accessors for one field.
    ''' </summary>
    Friend Shared Function FetchAnswerTextBox(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer
    End Function

    ''' <summary>
    ''' MultipleChoicePanel is also returned by GetAnswerPanel, GetChoicePanelB,
    ''' GetMultipleChoicePanel3, GetPanMC, LookupPanel and LookupPanelMC. Pointing one of them at
    ''' another control leaves the other six on the old panel, so PrepareChoices (through
    ''' LookupPanelMC) and RestoreChoiceRowTops (through GetAnswerPanel) would then work on
    ''' different panels.
    ''' </summary>
    Friend Shared Function FetchMultipleChoicePanel(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).MultipleChoicePanel
    End Function

    ''' <summary>
    ''' picInput is also returned by GetInputImage, GetInputPictureBoxA, GetInputPictureBoxB,
    ''' GetPicInput and ReadPictureInput.
    ''' </summary>
    Friend Shared Function FetchPictureInput(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).picInput
    End Function

    ''' <summary>
    ''' txtQuestion is also returned by GetQuestionField, GetQuestionTextBox, GetQuestionTextBox3,
    ''' GetTxtQuestion, LookupQuestionText and ReadQuestionTextBox. LookupQuestionText is the one
    ''' PrepareChoices resizes.
    ''' </summary>
    Friend Shared Function FetchQuestionTextBox(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtQuestion
    End Function

    ''' <summary>
    ''' PrepareChoices reads this box's height when the card is not a choice card and the screen is
    ''' rotated 90 or 270 degrees or is square. The question box then gets exactly that height,
    ''' without the 2 pixels added in the choice layout. For example, an answer box 120 high gives a
    ''' 120 high question box here, but a 120 high choice panel gives 122.
    ''' </summary>
    Friend Shared Function GetAnswerBox9(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer
    End Function

    ''' <summary>
    ''' chkAnswer1 is the first row's check box. GetAnswerCheckBoxOne, GetCheckAnswer1,
    ''' GetCheckAnswer1Third, GetCheckBox1, GetChkAnswer1, LookupCheckBox1 and LookupCheckBox1Again
    ''' return it too. Its height is the floor TryFitText applies and the height
    ''' RestoreChoiceRowTops gives every row.
    ''' </summary>
    Friend Shared Function GetAnswerCheck1C(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer1
    End Function

    ''' <summary>
    ''' This accessor and the next six, through GetAnswerCheck8C, return the check boxes of rows 2
    ''' to 8 in order. The letter suffixes differ but carry no meaning in the code.
    ''' </summary>
    Friend Shared Function GetAnswerCheck2B(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer2
    End Function

    Friend Shared Function GetAnswerCheck3B(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer3
    End Function

    Friend Shared Function GetAnswerCheck4B(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer4
    End Function

    Friend Shared Function GetAnswerCheck5B(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer5
    End Function

    Friend Shared Function GetAnswerCheck6B(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer6
    End Function

    Friend Shared Function GetAnswerCheck7C(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer7
    End Function

    Friend Shared Function GetAnswerCheck8C(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer8
    End Function

    ''' <summary>
    ''' These four return the row 2 to 5 check boxes, the same fields as the GetAnswerCheck
    ''' accessors above.
    ''' </summary>
    Friend Shared Function GetAnswerCheckBox2(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer2
    End Function

    Friend Shared Function GetAnswerCheckBox3(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer3
    End Function

    Friend Shared Function GetAnswerCheckBox4(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer4
    End Function

    Friend Shared Function GetAnswerCheckBox5(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer5
    End Function

    Friend Shared Function GetAnswerCheckBoxOne(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer1
    End Function

    ''' <summary>
    ''' GetAnswerInput returns the single txtAnswer box, not one of the numbered row boxes that the
    ''' next eight accessors return.
    ''' </summary>
    Friend Shared Function GetAnswerInput(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer
    End Function

    ''' <summary>
    ''' GetAnswerInput1 to GetAnswerInput8 return the row text boxes txtAnswer1 to txtAnswer8, which
    ''' sit beside chkAnswer1 to chkAnswer8. PrepareChoices fills them in row order from 1.
    ''' </summary>
    Friend Shared Function GetAnswerInput1(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer1
    End Function

    Friend Shared Function GetAnswerInput2(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer2
    End Function

    Friend Shared Function GetAnswerInput3(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer3
    End Function

    Friend Shared Function GetAnswerInput4(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer4
    End Function

    Friend Shared Function GetAnswerInput5(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer5
    End Function

    Friend Shared Function GetAnswerInput6(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer6
    End Function

    Friend Shared Function GetAnswerInput7(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer7
    End Function

    Friend Shared Function GetAnswerInput8(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer8
    End Function

    ''' <summary>
    ''' GetAnswerLabel1B to GetAnswerLabel8B return the text boxes txtAnswer1 to txtAnswer8, so the
    ''' TextBox casts in the helpers below succeed on what they return.
    ''' </summary>
    Friend Shared Function GetAnswerLabel1B(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer1
    End Function

    Friend Shared Function GetAnswerLabel2B(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer2
    End Function

    Friend Shared Function GetAnswerLabel3B(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer3
    End Function

    Friend Shared Function GetAnswerLabel4B(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer4
    End Function

    Friend Shared Function GetAnswerLabel5B(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer5
    End Function

    Friend Shared Function GetAnswerLabel6B(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer6
    End Function

    Friend Shared Function GetAnswerLabel7B(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer7
    End Function

    Friend Shared Function GetAnswerLabel8B(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer8
    End Function

    ''' <summary>
    ''' RestoreChoiceRowTops scrolls this panel to 0,0 and refreshes it through this accessor before
    ''' reapplying the saved row tops. Any replacement must still return a ScrollableControl, or
    ''' SetScrollPosition's cast fails.
    ''' </summary>
    Friend Shared Function GetAnswerPanel(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).MultipleChoicePanel
    End Function

    Friend Shared Function GetAnswerTextBox(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer
    End Function

    Friend Shared Function GetAnswerTextBox9(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer
    End Function

    ''' <summary>
    ''' lblNumOfCardsToDo is also returned by GetLblNumOfCardsToDo.
    ''' </summary>
    Friend Shared Function GetCardsToDoLabel2(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).lblNumOfCardsToDo
    End Function

    ''' <summary>
    ''' RestoreChoiceRowTops reads chkAnswer1's height through this accessor and applies it to all
    ''' eight row text boxes. Then it moves this check box to 1 pixel below txtAnswer1.
    ''' </summary>
    Friend Shared Function GetCheckAnswer1(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer1
    End Function

    ''' <summary>
    ''' TryFitText reads chkAnswer1's height through this accessor three times: as the starting
    ''' height, in the comparison that picks the floor, and as the floor value itself.
    ''' </summary>
    Friend Shared Function GetCheckAnswer1Third(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer1
    End Function

    ''' <summary>
    ''' RestoreChoiceRowTops uses GetCheckAnswer2 and GetCheckAnswer3 to move the row 2 and 3 check
    ''' boxes. For rows 4 to 8 it uses the Again accessors instead.
    ''' </summary>
    Friend Shared Function GetCheckAnswer2(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer2
    End Function

    Friend Shared Function GetCheckAnswer3(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer3
    End Function

    ''' <summary>
    ''' PrepareChoices makes the row 4 check box visible and stores the row's Boolean flag in its
    ''' Tag through this accessor. GetCheckAnswer5 to GetCheckAnswer8 below do the same for rows 5
    ''' to 8.
    ''' </summary>
    Friend Shared Function GetCheckAnswer4(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer4
    End Function

    ''' <summary>
    ''' RestoreChoiceRowTops positions the row 4 check box through this accessor.
    ''' GetCheckAnswer5Again to GetCheckAnswer8Again cover rows 5 to 8. They return the same
    ''' controls as the non-Again accessors.
    ''' </summary>
    Friend Shared Function GetCheckAnswer4Again(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer4
    End Function

    Friend Shared Function GetCheckAnswer5(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer5
    End Function

    Friend Shared Function GetCheckAnswer5Again(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer5
    End Function

    Friend Shared Function GetCheckAnswer6(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer6
    End Function

    Friend Shared Function GetCheckAnswer6Again(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer6
    End Function

    Friend Shared Function GetCheckAnswer7(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer7
    End Function

    Friend Shared Function GetCheckAnswer7Again(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer7
    End Function

    Friend Shared Function GetCheckAnswer8(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer8
    End Function

    Friend Shared Function GetCheckAnswer8Again(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer8
    End Function

    ''' <summary>
    ''' GetCheckBox1 to GetCheckBox8, plus GetCheckBox6Copy, GetCheckBox7Alt and GetCheckBox8Alt,
    ''' return chkAnswer1 to chkAnswer8. Each suffixed variant returns the same field as its
    ''' plain-numbered twin.
    ''' </summary>
    Friend Shared Function GetCheckBox1(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer1
    End Function

    Friend Shared Function GetCheckBox2(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer2
    End Function

    Friend Shared Function GetCheckBox3(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer3
    End Function

    Friend Shared Function GetCheckBox4(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer4
    End Function

    Friend Shared Function GetCheckBox5(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer5
    End Function

    Friend Shared Function GetCheckBox6(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer6
    End Function

    Friend Shared Function GetCheckBox6Copy(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer6
    End Function

    Friend Shared Function GetCheckBox7(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer7
    End Function

    Friend Shared Function GetCheckBox7Alt(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer7
    End Function

    Friend Shared Function GetCheckBox8(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer8
    End Function

    Friend Shared Function GetCheckBox8Alt(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer8
    End Function

    Friend Shared Function GetChkAnswer1(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer1
    End Function

    Friend Shared Function GetChoicePanelB(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).MultipleChoicePanel
    End Function

    ''' <summary>
    ''' cmdShowPicture is also returned by GetShowPictureButton2 and GetShowPictureButton4.
    ''' </summary>
    Friend Shared Function GetCmdShowPicture(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).cmdShowPicture
    End Function

    ''' <summary>
    ''' Both GetEditCardButton accessors return cmdEditCard.
    ''' </summary>
    Friend Shared Function GetEditCardButton2(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).cmdEditCard
    End Function

    Friend Shared Function GetEditCardButton4(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).cmdEditCard
    End Function

    ''' <summary>
    ''' timExplodePicture is also returned by GetExplodeTimer22, GetExplodeTimer3 and
    ''' GetTimExplodePicture. The timer helpers further down cast it to System.Windows.Forms.Timer.
    ''' </summary>
    Friend Shared Function GetExplodeTimer2(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).timExplodePicture
    End Function

    Friend Shared Function GetExplodeTimer22(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).timExplodePicture
    End Function

    Friend Shared Function GetExplodeTimer3(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).timExplodePicture
    End Function

    ''' <summary>
    ''' lblFinish is also returned by GetLblFinish. panFinish is returned by GetFinishPanel3,
    ''' GetFinishPanel4 and GetPanFinish.
    ''' </summary>
    Friend Shared Function GetFinishLabel2(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).lblFinish
    End Function

    Friend Shared Function GetFinishPanel3(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).panFinish
    End Function

    Friend Shared Function GetFinishPanel4(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).panFinish
    End Function

    ''' <summary>
    ''' timFinish is also returned by GetTimFinish. lblFinishTitle is returned by
    ''' GetFinishTitleLabel2 and GetLblFinishTitle.
    ''' </summary>
    Friend Shared Function GetFinishTimerRef(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).timFinish
    End Function

    Friend Shared Function GetFinishTitleLabel2(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).lblFinishTitle
    End Function

    ''' <summary>
    ''' Both accessors return ImageList1. TryFitText takes image 0 from GetImageList3 to build its
    ''' measuring Graphics, so the list needs at least one image or the indexer throws.
    ''' </summary>
    Friend Shared Function GetImageList2(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).ImageList1
    End Function

    Friend Shared Function GetImageList3(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).ImageList1
    End Function

    ''' <summary>
    ''' timImplodePicture is also returned by GetImplodeTimer22, GetImplodeTimer3, GetImplodeTimer4
    ''' and GetTimImplodePicture.
    ''' </summary>
    Friend Shared Function GetImplodeTimer2(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).timImplodePicture
    End Function

    Friend Shared Function GetImplodeTimer22(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).timImplodePicture
    End Function

    Friend Shared Function GetImplodeTimer3(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).timImplodePicture
    End Function

    Friend Shared Function GetImplodeTimer4(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).timImplodePicture
    End Function

    ''' <summary>
    ''' PrepareChoices sets txtInput's visibility through this accessor as its last step. For
    ''' example, with _isExpanded True on a square screen, a choice card hides it and a plain card
    ''' shows it. On an unrotated screen that is not square, both show it. GetInputField,
    ''' GetInputTextBox, GetInputTextBoxA, GetTxtInput and ReadInputTextBox return the same box.
    ''' </summary>
    Friend Shared Function GetInputBox2(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtInput
    End Function

    Friend Shared Function GetInputField(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtInput
    End Function

    Friend Shared Function GetInputImage(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).picInput
    End Function

    Friend Shared Function GetInputPictureBoxA(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).picInput
    End Function

    Friend Shared Function GetInputPictureBoxB(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).picInput
    End Function

    Friend Shared Function GetInputTextBox(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtInput
    End Function

    Friend Shared Function GetInputTextBoxA(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtInput
    End Function

    ''' <summary>
    ''' The lblDesc accessors each return one description label, and each label has only this one
    ''' accessor.
    ''' </summary>
    Friend Shared Function GetLblDescAnswer(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).lblDescAnswer
    End Function

    Friend Shared Function GetLblDescQuestion(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).lblDescQuestion
    End Function

    Friend Shared Function GetLblDescSolution(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).lblDescSolution
    End Function

    Friend Shared Function GetLblFinish(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).lblFinish
    End Function

    Friend Shared Function GetLblFinishTitle(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).lblFinishTitle
    End Function

    ''' <summary>
    ''' lblLevel is also returned by GetLevelLabel2 and GetLevelLabel3.
    ''' </summary>
    Friend Shared Function GetLblLevel(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).lblLevel
    End Function

    Friend Shared Function GetLblNumOfCardsToDo(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).lblNumOfCardsToDo
    End Function

    ''' <summary>
    ''' lblSlideTime is also returned by GetSlideTimeLabel2, GetSlideTimeLabelB and
    ''' GetSlideTimeLabelC.
    ''' </summary>
    Friend Shared Function GetLblSlideTime(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).lblSlideTime
    End Function

    ''' <summary>
    ''' lblSubjectLesson is also returned by GetLessonSubjectLabel, GetSubjectLessonLabel2 and
    ''' GetSubjectLessonLabel3.
    ''' </summary>
    Friend Shared Function GetLblSubjectLesson(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).lblSubjectLesson
    End Function

    ''' <summary>
    ''' timLearnDuration has only this one accessor in this file.
    ''' </summary>
    Friend Shared Function GetLearnDurationTimer2(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).timLearnDuration
    End Function

    ''' <summary>
    ''' miLeft is also returned by GetLeftMenuItem4, GetMiLeft and GetMiLeftItem. The menu helpers
    ''' below cast it to MenuItem for Text and Enabled, and to Menu for its MenuItems collection.
    ''' </summary>
    Friend Shared Function GetLeftMenuItem2(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).miLeft
    End Function

    Friend Shared Function GetLeftMenuItem4(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).miLeft
    End Function

    Friend Shared Function GetLessonSubjectLabel(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).lblSubjectLesson
    End Function

    Friend Shared Function GetLevelLabel2(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).lblLevel
    End Function

    Friend Shared Function GetLevelLabel3(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).lblLevel
    End Function

    ''' <summary>
    ''' timLevel is also returned by GetLevelTimerRef and GetTimLevel.
    ''' </summary>
    Friend Shared Function GetLevelTimer3(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).timLevel
    End Function

    Friend Shared Function GetLevelTimerRef(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).timLevel
    End Function

    Friend Shared Function GetMiLeft(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).miLeft
    End Function

    Friend Shared Function GetMiLeftItem(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).miLeft
    End Function

    ''' <summary>
    ''' miRight is also returned by GetMiRightItem, GetRightMenuItem2, GetRightMenuItem4,
    ''' GetRightMenuItemB, GetRightMenuItemC and GetRightMenuItemRef.
    ''' </summary>
    Friend Shared Function GetMiRight(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).miRight
    End Function

    Friend Shared Function GetMiRightItem(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).miRight
    End Function

    Friend Shared Function GetMultipleChoicePanel3(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).MultipleChoicePanel
    End Function

    Friend Shared Function GetPanFinish(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).panFinish
    End Function

    Friend Shared Function GetPanMC(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).MultipleChoicePanel
    End Function

    ''' <summary>
    ''' timPicDelay is also returned by GetPicDelayTimer32, GetPicDelayTimer4, GetPicDelayTimerRef
    ''' and GetPicDelayTimerRef2.
    ''' </summary>
    Friend Shared Function GetPicDelayTimer2(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).timPicDelay
    End Function

    Friend Shared Function GetPicDelayTimer32(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).timPicDelay
    End Function

    Friend Shared Function GetPicDelayTimer4(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).timPicDelay
    End Function

    Friend Shared Function GetPicDelayTimerRef(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).timPicDelay
    End Function

    Friend Shared Function GetPicDelayTimerRef2(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).timPicDelay
    End Function

    Friend Shared Function GetPicInput(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).picInput
    End Function

    ''' <summary>
    ''' Both GetPlaySoundButton accessors return cmdPlaySound.
    ''' </summary>
    Friend Shared Function GetPlaySoundButton2(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).cmdPlaySound
    End Function

    Friend Shared Function GetPlaySoundButton4(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).cmdPlaySound
    End Function

    Friend Shared Function GetQuestionField(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtQuestion
    End Function

    Friend Shared Function GetQuestionTextBox(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtQuestion
    End Function

    Friend Shared Function GetQuestionTextBox3(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtQuestion
    End Function

    Friend Shared Function GetRightMenuItem2(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).miRight
    End Function

    Friend Shared Function GetRightMenuItem4(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).miRight
    End Function

    Friend Shared Function GetRightMenuItemB(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).miRight
    End Function

    Friend Shared Function GetRightMenuItemC(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).miRight
    End Function

    Friend Shared Function GetRightMenuItemRef(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).miRight
    End Function

    Friend Shared Function GetShowPictureButton2(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).cmdShowPicture
    End Function

    Friend Shared Function GetShowPictureButton4(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).cmdShowPicture
    End Function

    ''' <summary>
    ''' timSlideShow is also returned by GetSlideShowTimer4, GetSlideShowTimerB, GetSlideShowTimerC
    ''' and GetTimSlideShow.
    ''' </summary>
    Friend Shared Function GetSlideShowTimer2(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).timSlideShow
    End Function

    Friend Shared Function GetSlideShowTimer4(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).timSlideShow
    End Function

    Friend Shared Function GetSlideShowTimerB(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).timSlideShow
    End Function

    Friend Shared Function GetSlideShowTimerC(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).timSlideShow
    End Function

    Friend Shared Function GetSlideTimeLabel2(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).lblSlideTime
    End Function

    Friend Shared Function GetSlideTimeLabelB(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).lblSlideTime
    End Function

    Friend Shared Function GetSlideTimeLabelC(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).lblSlideTime
    End Function

    Friend Shared Function GetSubjectLessonLabel2(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).lblSubjectLesson
    End Function

    Friend Shared Function GetSubjectLessonLabel3(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).lblSubjectLesson
    End Function

    ''' <summary>
    ''' SaveChoiceRowTops reads the tops of rows 1 and 2 through GetTextAnswer1 and GetTextAnswer2,
    ''' and the tops of rows 3 to 8 through the Again accessors. Whatever they return must be the
    ''' same boxes RestoreChoiceRowTops moves, or saved tops land on the wrong rows.
    ''' </summary>
    Friend Shared Function GetTextAnswer1(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer1
    End Function

    ''' <summary>
    ''' RestoreChoiceRowTops resizes and repositions txtAnswer1 through this accessor. Then it reads
    ''' the new top back through GetControlTopAgain to place chkAnswer1.
    ''' </summary>
    Friend Shared Function GetTextAnswer1Again(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer1
    End Function

    Friend Shared Function GetTextAnswer2(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer2
    End Function

    Friend Shared Function GetTextAnswer2Again(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer2
    End Function

    ''' <summary>
    ''' PrepareChoices fills row 3's text box through GetTextAnswer3, while rows 1 and 2 go through
    ''' LookupTextBox1Again and LookupTextBox2Again. GetTextAnswer4 to GetTextAnswer8 fill rows 4 to
    ''' 8.
    ''' </summary>
    Friend Shared Function GetTextAnswer3(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer3
    End Function

    ''' <summary>
    ''' SaveChoiceRowTops reads row 3's top through this accessor. GetTextAnswer4Again to
    ''' GetTextAnswer8Again do the same for rows 4 to 8.
    ''' </summary>
    Friend Shared Function GetTextAnswer3Again(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer3
    End Function

    ''' <summary>
    ''' RestoreChoiceRowTops sets row 3's height and top through this accessor. GetTextAnswer4Third
    ''' to GetTextAnswer8Third do the same for rows 4 to 8.
    ''' </summary>
    Friend Shared Function GetTextAnswer3Third(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer3
    End Function

    Friend Shared Function GetTextAnswer4(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer4
    End Function

    Friend Shared Function GetTextAnswer4Again(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer4
    End Function

    Friend Shared Function GetTextAnswer4Third(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer4
    End Function

    Friend Shared Function GetTextAnswer5(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer5
    End Function

    Friend Shared Function GetTextAnswer5Again(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer5
    End Function

    Friend Shared Function GetTextAnswer5Third(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer5
    End Function

    Friend Shared Function GetTextAnswer6(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer6
    End Function

    Friend Shared Function GetTextAnswer6Again(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer6
    End Function

    Friend Shared Function GetTextAnswer6Third(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer6
    End Function

    Friend Shared Function GetTextAnswer7(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer7
    End Function

    Friend Shared Function GetTextAnswer7Again(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer7
    End Function

    Friend Shared Function GetTextAnswer7Third(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer7
    End Function

    Friend Shared Function GetTextAnswer8(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer8
    End Function

    Friend Shared Function GetTextAnswer8Again(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer8
    End Function

    Friend Shared Function GetTextAnswer8Third(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer8
    End Function

    ''' <summary>
    ''' GetTextBox1 to GetTextBox8 return txtAnswer1 to txtAnswer8, the same boxes as the
    ''' GetTextAnswer and LookupTextBox accessors.
    ''' </summary>
    Friend Shared Function GetTextBox1(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer1
    End Function

    Friend Shared Function GetTextBox2(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer2
    End Function

    Friend Shared Function GetTextBox3(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer3
    End Function

    Friend Shared Function GetTextBox4(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer4
    End Function

    Friend Shared Function GetTextBox5(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer5
    End Function

    Friend Shared Function GetTextBox6(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer6
    End Function

    Friend Shared Function GetTextBox7(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer7
    End Function

    Friend Shared Function GetTextBox8(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer8
    End Function

    Friend Shared Function GetTimExplodePicture(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).timExplodePicture
    End Function

    Friend Shared Function GetTimFinish(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).timFinish
    End Function

    Friend Shared Function GetTimImplodePicture(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).timImplodePicture
    End Function

    Friend Shared Function GetTimLevel(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).timLevel
    End Function

    Friend Shared Function GetTimSlideShow(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).timSlideShow
    End Function

    Friend Shared Function GetTxtAnswer(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer
    End Function

    ''' <summary>
    ''' GetTxtAnswer1 to GetTxtAnswer8 return the row text boxes in order.
    ''' </summary>
    Friend Shared Function GetTxtAnswer1(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer1
    End Function

    Friend Shared Function GetTxtAnswer2(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer2
    End Function

    Friend Shared Function GetTxtAnswer3(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer3
    End Function

    Friend Shared Function GetTxtAnswer4(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer4
    End Function

    Friend Shared Function GetTxtAnswer5(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer5
    End Function

    Friend Shared Function GetTxtAnswer6(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer6
    End Function

    Friend Shared Function GetTxtAnswer7(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer7
    End Function

    Friend Shared Function GetTxtAnswer8(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer8
    End Function

    Friend Shared Function GetTxtInput(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtInput
    End Function

    Friend Shared Function GetTxtQuestion(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtQuestion
    End Function

    ''' <summary>
    ''' LookupCheckBox1 to LookupCheckBox8 return chkAnswer1 to chkAnswer8.
    ''' </summary>
    Friend Shared Function LookupCheckBox1(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer1
    End Function

    ''' <summary>
    ''' PrepareChoices shows row 1's check box and puts the row's Boolean flag in its Tag through
    ''' this accessor. LookupCheckBox2Again and LookupCheckBox3Again do the same for rows 2 and 3.
    ''' </summary>
    Friend Shared Function LookupCheckBox1Again(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer1
    End Function

    Friend Shared Function LookupCheckBox2(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer2
    End Function

    Friend Shared Function LookupCheckBox2Again(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer2
    End Function

    Friend Shared Function LookupCheckBox3(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer3
    End Function

    Friend Shared Function LookupCheckBox3Again(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer3
    End Function

    Friend Shared Function LookupCheckBox4(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer4
    End Function

    Friend Shared Function LookupCheckBox5(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer5
    End Function

    Friend Shared Function LookupCheckBox6(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer6
    End Function

    Friend Shared Function LookupCheckBox7(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer7
    End Function

    Friend Shared Function LookupCheckBox8(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).chkAnswer8
    End Function

    Friend Shared Function LookupPanel(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).MultipleChoicePanel
    End Function

    ''' <summary>
    ''' PrepareChoices reads this panel's height (plus 2) for the question box in the rotated or
    ''' square layout. It also shows the panel and brings it to the front after the rows are filled.
    ''' </summary>
    Friend Shared Function LookupPanelMC(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).MultipleChoicePanel
    End Function

    ''' <summary>
    ''' PrepareChoices sets the question box height through this accessor in both branches. Only the
    ''' value differs: the panel height plus 2, or the answer box height.
    ''' </summary>
    Friend Shared Function LookupQuestionText(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtQuestion
    End Function

    Friend Shared Function LookupTextBox1(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer1
    End Function

    ''' <summary>
    ''' PrepareChoices shows row 1's text box and writes the stripped choice text into it through
    ''' this accessor. LookupTextBox2Again does the same for row 2.
    ''' </summary>
    Friend Shared Function LookupTextBox1Again(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer1
    End Function

    Friend Shared Function LookupTextBox2(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer2
    End Function

    Friend Shared Function LookupTextBox2Again(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer2
    End Function

    Friend Shared Function LookupTextBox3(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer3
    End Function

    Friend Shared Function LookupTextBox4(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer4
    End Function

    Friend Shared Function LookupTextBox5(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer5
    End Function

    Friend Shared Function LookupTextBox6(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer6
    End Function

    Friend Shared Function LookupTextBox7(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer7
    End Function

    Friend Shared Function LookupTextBox8(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer8
    End Function

    Friend Shared Function ReadAnswerText(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer
    End Function

    Friend Shared Function ReadInputTextBox(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtInput
    End Function

    Friend Shared Function ReadPictureInput(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).picInput
    End Function

    Friend Shared Function ReadQuestionTextBox(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtQuestion
    End Function

    ''' <summary>
    ''' Both this Forward and the Handle variant below pass sender and e straight to OnClosing.
    ''' DirectCast to EventArgs accepts any subclass, such as CancelEventArgs, and lets Nothing
    ''' through unchanged. Each later Forward/Handle pair likewise calls one identical target.
    ''' </summary>
    Friend Shared Sub ForwardBzwEvent(ByVal form As Object, ByVal sender As Object, ByVal e As Object)
        DirectCast(form, FlashcardForm).OnClosing(sender, DirectCast(e, System.EventArgs))
    End Sub

    Friend Shared Sub HandleBzwEvent(ByVal form As Object, ByVal sender As Object, ByVal e As Object)
        DirectCast(form, FlashcardForm).OnClosing(sender, DirectCast(e, System.EventArgs))
    End Sub

    ''' <summary>
    ''' Forwards to OnActivated, as HandleBzxEvent does.
    ''' </summary>
    Friend Shared Sub ForwardBzxEvent(ByVal form As Object, ByVal sender As Object, ByVal e As Object)
        DirectCast(form, FlashcardForm).OnActivated(sender, DirectCast(e, System.EventArgs))
    End Sub

    Friend Shared Sub HandleBzxEvent(ByVal form As Object, ByVal sender As Object, ByVal e As Object)
        DirectCast(form, FlashcardForm).OnActivated(sender, DirectCast(e, System.EventArgs))
    End Sub

    ''' <summary>
    ''' Forwards to OnResized, as HandleBzyEvent does.
    ''' </summary>
    Friend Shared Sub ForwardBzyEvent(ByVal form As Object, ByVal sender As Object, ByVal e As Object)
        DirectCast(form, FlashcardForm).OnResized(sender, DirectCast(e, System.EventArgs))
    End Sub

    Friend Shared Sub HandleBzyEvent(ByVal form As Object, ByVal sender As Object, ByVal e As Object)
        DirectCast(form, FlashcardForm).OnResized(sender, DirectCast(e, System.EventArgs))
    End Sub

    ''' <summary>
    ''' Forwards to AnsweredRight, as HandleCaaEvent does. The pair below forwards to AnsweredWrong.
    ''' </summary>
    Friend Shared Sub ForwardCaaEvent(ByVal form As Object, ByVal sender As Object, ByVal e As Object)
        DirectCast(form, FlashcardForm).AnsweredRight(sender, DirectCast(e, System.EventArgs))
    End Sub

    Friend Shared Sub HandleCaaEvent(ByVal form As Object, ByVal sender As Object, ByVal e As Object)
        DirectCast(form, FlashcardForm).AnsweredRight(sender, DirectCast(e, System.EventArgs))
    End Sub

    Friend Shared Sub ForwardCabEvent(ByVal form As Object, ByVal sender As Object, ByVal e As Object)
        DirectCast(form, FlashcardForm).AnsweredWrong(sender, DirectCast(e, System.EventArgs))
    End Sub

    Friend Shared Sub HandleCabEvent(ByVal form As Object, ByVal sender As Object, ByVal e As Object)
        DirectCast(form, FlashcardForm).AnsweredWrong(sender, DirectCast(e, System.EventArgs))
    End Sub

    ''' <summary>
    ''' Forwards to HandleSettingsChanged, as HandleCaeEvent does.
    ''' </summary>
    Friend Shared Sub ForwardCaeEvent(ByVal form As Object, ByVal sender As Object, ByVal e As Object)
        DirectCast(form, FlashcardForm).HandleSettingsChanged(sender, DirectCast(e, System.EventArgs))
    End Sub

    Friend Shared Sub HandleCaeEvent(ByVal form As Object, ByVal sender As Object, ByVal e As Object)
        DirectCast(form, FlashcardForm).HandleSettingsChanged(sender, DirectCast(e, System.EventArgs))
    End Sub

    ''' <summary>
    ''' ApplyDisplayMode, ApplyStage and InvokePendingAction are Private Shared, so only code inside
    ''' FlashcardForm can call them. All three pass mode to ChangeState unchanged.
    ''' </summary>
    Private Shared Sub ApplyDisplayMode(ByVal form As Object, ByVal mode As FlashcardForm.DisplayMode)
        DirectCast(form, FlashcardForm).ChangeState(mode)
    End Sub

    Private Shared Sub ApplyStage(ByVal form As Object, ByVal mode As FlashcardForm.DisplayMode)
        DirectCast(form, FlashcardForm).ChangeState(mode)
    End Sub

    Private Shared Sub InvokePendingAction(ByVal form As Object, ByVal mode As FlashcardForm.DisplayMode)
        DirectCast(form, FlashcardForm).ChangeState(mode)
    End Sub

    ''' <summary>
    ''' ApplyDjeStep and ApplyLayoutFlags both call UpdatePictureInfo with first and second in the
    ''' same order.
    ''' </summary>
    Friend Shared Sub ApplyDjeStep(ByVal form As Object, ByVal first As Boolean, ByVal second As Boolean)
        DirectCast(form, FlashcardForm).UpdatePictureInfo(first, second)
    End Sub

    Friend Shared Sub ApplyLayoutFlags(ByVal form As Object, ByVal first As Boolean, ByVal second As Boolean)
        DirectCast(form, FlashcardForm).UpdatePictureInfo(first, second)
    End Sub

    ''' <summary>
    ''' Passes both flags to PlayCardSound in order.
    ''' </summary>
    Friend Shared Sub SetCakFlags(ByVal form As Object, ByVal first As Boolean, ByVal second As Boolean)
        DirectCast(form, FlashcardForm).PlayCardSound(first, second)
    End Sub

    ''' <summary>
    ''' ApplyStateFlag, EnableAnswerInput and SetAnswerEnabled all call ShowWaitCursor with value,
    ''' whatever their names say.
    ''' </summary>
    Friend Shared Sub ApplyStateFlag(ByVal form As Object, ByVal value As Boolean)
        DirectCast(form, FlashcardForm).ShowWaitCursor(value)
    End Sub

    Friend Shared Sub EnableAnswerInput(ByVal form As Object, ByVal value As Boolean)
        DirectCast(form, FlashcardForm).ShowWaitCursor(value)
    End Sub

    Friend Shared Sub SetAnswerEnabled(ByVal form As Object, ByVal value As Boolean)
        DirectCast(form, FlashcardForm).ShowWaitCursor(value)
    End Sub

    ''' <summary>
    ''' PrepareChoices calls this with False straight after clearing _isMultipleChoice and before
    ''' InvokeResetState, so ApplyFlags runs before RefreshLabels for each card. ResetState below
    ''' makes the same ApplyFlags(False) call with the argument fixed.
    ''' </summary>
    Friend Shared Sub InvokeSetFlag(ByVal form As Object, ByVal value As Boolean)
        DirectCast(form, FlashcardForm).ApplyFlags(value)
    End Sub

    ''' <summary>
    ''' Passes value on to HidePicture. RefreshLayout below calls HidePicture with True fixed.
    ''' </summary>
    Friend Shared Sub SetPictureState(ByVal form As Object, ByVal value As Boolean, ByVal picture As Object)
        DirectCast(form, FlashcardForm).HidePicture(value)
    End Sub

    ''' <summary>
    ''' PrepareChoices calls this after refreshing the form and before showing and raising the
    ''' choice panel. That way FitChoiceRows sees the new row text before the panel appears.
    ''' InvokeStepB makes the same call.
    ''' </summary>
    Friend Shared Sub InvokeCce(ByVal form As Object)
        DirectCast(form, FlashcardForm).FitChoiceRows()
    End Sub

    Friend Shared Sub InvokeStepB(ByVal form As Object)
        DirectCast(form, FlashcardForm).FitChoiceRows()
    End Sub

    ''' <summary>
    ''' Runs RestoreChoiceRowTops. It returns at once while the row 1 Y still holds -100, so it has
    ''' an effect only after RefreshPanels has let SaveChoiceRowTops capture the tops.
    ''' </summary>
    Friend Shared Sub InvokeDkoHandler(ByVal form As Object)
        DirectCast(form, FlashcardForm).RestoreChoiceRowTops()
    End Sub

    ''' <summary>
    ''' InvokeResetState and PrepareCard both call RefreshLabels. PrepareChoices reaches it through
    ''' InvokeResetState at the start of every card.
    ''' </summary>
    Friend Shared Sub InvokeResetState(ByVal form As Object)
        DirectCast(form, FlashcardForm).RefreshLabels()
    End Sub

    ''' <summary>
    ''' ResetDisplay and RunCao both call RebuildView.
    ''' </summary>
    Friend Shared Sub ResetDisplay(ByVal form As Object)
        DirectCast(form, FlashcardForm).RebuildView()
    End Sub

    ''' <summary>
    ''' InvokeStepA and InvokeStepC both call ArrangeControls.
    ''' </summary>
    Friend Shared Sub InvokeStepA(ByVal form As Object)
        DirectCast(form, FlashcardForm).ArrangeControls()
    End Sub

    Friend Shared Sub InvokeStepC(ByVal form As Object)
        DirectCast(form, FlashcardForm).ArrangeControls()
    End Sub

    ''' <summary>
    ''' Calls StopPlayback. No value is returned.
    ''' </summary>
    Friend Shared Sub IsCardAnswered(ByVal form As Object)
        DirectCast(form, FlashcardForm).StopPlayback()
    End Sub

    Friend Shared Sub PrepareCard(ByVal form As Object)
        DirectCast(form, FlashcardForm).RefreshLabels()
    End Sub

    Friend Shared Sub RunCao(ByVal form As Object)
        DirectCast(form, FlashcardForm).RebuildView()
    End Sub

    Friend Shared Sub RefreshLayout(ByVal form As Object)
        DirectCast(form, FlashcardForm).HidePicture(True)
    End Sub

    ''' <summary>
    ''' Runs SaveChoiceRowTops. Only the first call after the row 1 Y is -100 records tops. Later
    ''' calls leave the recorded values, so rows can drift and still be put back by
    ''' RestoreChoiceRowTops.
    ''' </summary>
    Friend Shared Sub RefreshPanels(ByVal form As Object)
        DirectCast(form, FlashcardForm).SaveChoiceRowTops()
    End Sub

    ''' <summary>
    ''' Calls BuildMenu.
    ''' </summary>
    Friend Shared Sub ResetDisplay2(ByVal form As Object)
        DirectCast(form, FlashcardForm).BuildMenu()
    End Sub

    Friend Shared Sub ResetState(ByVal form As Object)
        DirectCast(form, FlashcardForm).ApplyFlags(False)
    End Sub

    ''' <summary>
    ''' Calls RefreshControls.
    ''' </summary>
    Friend Shared Sub RunBzz(ByVal form As Object)
        DirectCast(form, FlashcardForm).RefreshControls()
    End Sub

    ''' <summary>
    ''' The picture argument must be a PictureBox or Nothing. Any other type throws
    ''' InvalidCastException before ShowInputPicture runs.
    ''' </summary>
    Friend Shared Sub LoadPicture(ByVal form As Object, ByVal picture As Object)
        DirectCast(form, FlashcardForm).ShowInputPicture(DirectCast(picture, System.Windows.Forms.PictureBox))
    End Sub

    ''' <summary>
    ''' SetCaqValue and SetQuestionIndex both pass value to UpdateDisplayText.
    ''' </summary>
    Friend Shared Sub SetCaqValue(ByVal form As Object, ByVal value As Integer)
        DirectCast(form, FlashcardForm).UpdateDisplayText(value)
    End Sub

    Friend Shared Sub SetQuestionIndex(ByVal form As Object, ByVal value As Integer)
        DirectCast(form, FlashcardForm).UpdateDisplayText(value)
    End Sub

    ''' <summary>
    ''' SetCarValue and SetStageIndex both pass value to ShowCardsToDo.
    ''' </summary>
    Friend Shared Sub SetCarValue(ByVal form As Object, ByVal value As Integer)
        DirectCast(form, FlashcardForm).ShowCardsToDo(value)
    End Sub

    Friend Shared Sub SetStageIndex(ByVal form As Object, ByVal value As Integer)
        DirectCast(form, FlashcardForm).ShowCardsToDo(value)
    End Sub

    ''' <summary>
    ''' Passes value to RefreshPanel.
    ''' </summary>
    Friend Shared Sub SetCasValue(ByVal form As Object, ByVal value As Integer)
        DirectCast(form, FlashcardForm).RefreshPanel(value)
    End Sub

    ''' <summary>
    ''' Casts card to Domain.Card and runs PrepareChoices. That method reads card.Label and trims it
    ''' at once, so a Nothing card throws NullReferenceException there, and a Nothing label throws
    ''' in TrimString.
    ''' </summary>
    Friend Shared Sub SetCurrentCard(ByVal form As Object, ByVal card As Object)
        DirectCast(form, FlashcardForm).PrepareChoices(DirectCast(card, Domain.Card))
    End Sub

    ''' <summary>
    ''' The session helpers cast their argument to Interop.DataOperations, so any other object
    ''' throws InvalidCastException. This one returns GetAutoSave.
    ''' </summary>
    Friend Shared Function CanAdvanceCard(ByVal session As Object) As Boolean
        Return DirectCast(session, Global.Interop.DataOperations).GetAutoSave()
    End Function

    ''' <summary>
    ''' Returns GetShowWarnings.
    ''' </summary>
    Friend Shared Function CheckCardState(ByVal session As Object) As Boolean
        Return DirectCast(session, Global.Interop.DataOperations).GetShowWarnings()
    End Function

    ''' <summary>
    ''' This and the next six helpers, through IsSlideDoneC, each return GetIsDirty unchanged. Any
    ''' two of them give the same answer at the same moment.
    ''' </summary>
    Friend Shared Function CheckSlideShowDone(ByVal session As Object) As Boolean
        Return DirectCast(session, Global.Interop.DataOperations).GetIsDirty()
    End Function

    Friend Shared Function IsCardFinished(ByVal session As Object) As Boolean
        Return DirectCast(session, Global.Interop.DataOperations).GetIsDirty()
    End Function

    Friend Shared Function IsCardReady2(ByVal session As Object) As Boolean
        Return DirectCast(session, Global.Interop.DataOperations).GetIsDirty()
    End Function

    Friend Shared Function IsSlideActive(ByVal session As Object) As Boolean
        Return DirectCast(session, Global.Interop.DataOperations).GetIsDirty()
    End Function

    Friend Shared Function IsSlideDone(ByVal session As Object) As Boolean
        Return DirectCast(session, Global.Interop.DataOperations).GetIsDirty()
    End Function

    Friend Shared Function IsSlideDoneB(ByVal session As Object) As Boolean
        Return DirectCast(session, Global.Interop.DataOperations).GetIsDirty()
    End Function

    Friend Shared Function IsSlideDoneC(ByVal session As Object) As Boolean
        Return DirectCast(session, Global.Interop.DataOperations).GetIsDirty()
    End Function

    ''' <summary>
    ''' Returns GetCardsLeft.
    ''' </summary>
    Friend Shared Function GetAlyValue(ByVal session As Object) As Integer
        Return DirectCast(session, Global.Interop.DataOperations).GetCardsLeft()
    End Function

    ''' <summary>
    ''' Returns TrimAndCount.
    ''' </summary>
    Friend Shared Function GetAniValue(ByVal session As Object) As Integer
        Return DirectCast(session, Global.Interop.DataOperations).TrimAndCount()
    End Function

    ''' <summary>
    ''' Returns GetLessonTitle as Object.
    ''' </summary>
    Friend Shared Function GetCardItem(ByVal session As Object) As Object
        Return DirectCast(session, Global.Interop.DataOperations).GetLessonTitle()
    End Function

    ''' <summary>
    ''' Returns GetAnswerFontSize. The next helper returns GetQuestionFontSize.
    ''' </summary>
    Friend Shared Function GetPendingCount(ByVal session As Object) As Integer
        Return DirectCast(session, Global.Interop.DataOperations).GetAnswerFontSize()
    End Function

    Friend Shared Function GetRemainingCount(ByVal session As Object) As Integer
        Return DirectCast(session, Global.Interop.DataOperations).GetQuestionFontSize()
    End Function

    ''' <summary>
    ''' Reads GetTimeoutMs. SetSlideIndex below writes the same setting through SetTimeoutMs.
    ''' </summary>
    Friend Shared Function GetSlideIndex(ByVal session As Object) As Integer
        Return DirectCast(session, Global.Interop.DataOperations).GetTimeoutMs()
    End Function

    ''' <summary>
    ''' OrElse short-circuits, so GetBusy is called only when GetAutoSave returns False. With
    ''' GetAutoSave True the result is True whatever GetBusy would say.
    ''' </summary>
    Friend Shared Function IsAluActive(ByVal session As Object) As Boolean
        Return DirectCast(session, Global.Interop.DataOperations).GetAutoSave() OrElse DirectCast(session, Global.Interop.DataOperations).GetBusy()
    End Function

    ''' <summary>
    ''' Returns GetBusy alone, the second half of the test in IsAluActive.
    ''' </summary>
    Friend Shared Function IsAnbSet(ByVal session As Object) As Boolean
        Return DirectCast(session, Global.Interop.DataOperations).GetBusy()
    End Function

    ''' <summary>
    ''' Returns GetIsInitialized.
    ''' </summary>
    Friend Shared Function IsCardDone(ByVal session As Object) As Boolean
        Return DirectCast(session, Global.Interop.DataOperations).GetIsInitialized()
    End Function

    ''' <summary>
    ''' Returns the Boolean from TryOpen.
    ''' </summary>
    Friend Shared Function IsCardReady(ByVal session As Object) As Boolean
        Return DirectCast(session, Global.Interop.DataOperations).TryOpen()
    End Function

    ''' <summary>
    ''' GetCardByKey and InvokeAnswerLookup both pass CStr(text) to NormalizeFieldName, so a Nothing
    ''' text arrives as Nothing.
    ''' </summary>
    Friend Shared Function GetCardByKey(ByVal session As Object, ByVal text As Object) As Object
        Return DirectCast(session, Global.Interop.DataOperations).NormalizeFieldName(CStr(text))
    End Function

    ''' <summary>
    ''' PrepareChoices passes _cardDeck and the trimmed card label here. It then cuts the result
    ''' with SubstringFrom on the first IndexOf of its opening character, so the returned text must
    ''' contain that character. A -1 start makes String.Substring throw ArgumentOutOfRangeException.
    ''' </summary>
    Friend Shared Function InvokeAnswerLookup(ByVal session As Object, ByVal text As Object) As Object
        Return DirectCast(session, Global.Interop.DataOperations).NormalizeFieldName(CStr(text))
    End Function

    ''' <summary>
    ''' Passes CStr(storedName) to GetMediaPath.
    ''' </summary>
    Friend Shared Function GetCardByName(ByVal session As Object, ByVal storedName As Object) As Object
        Return DirectCast(session, Global.Interop.DataOperations).GetMediaPath(CStr(storedName))
    End Function

    ''' <summary>
    ''' Passes isCorrect to Commit and returns the StatusRecord it gives back.
    ''' </summary>
    Friend Shared Function GetCardResultFor(ByVal session As Object, ByVal isCorrect As Boolean) As Status.StatusRecord
        Return DirectCast(session, Global.Interop.DataOperations).Commit(isCorrect)
    End Function

    ''' <summary>
    ''' count is ByRef. Through it, FindEntry reaches the caller's variable, not a copy made here.
    ''' </summary>
    Friend Shared Function GetCardValue(ByVal session As Object, ByRef count As Integer) As Object
        Return DirectCast(session, Global.Interop.DataOperations).FindEntry(count)
    End Function

    Friend Shared Sub SetSlideIndex(ByVal session As Object, ByVal value As Integer)
        DirectCast(session, Global.Interop.DataOperations).SetTimeoutMs(value)
    End Sub

    ''' <summary>
    ''' Passes value to SetSelectedIndex.
    ''' </summary>
    Friend Shared Sub SetCnAmi(ByVal session As Object, ByVal value As Integer)
        DirectCast(session, Global.Interop.DataOperations).SetSelectedIndex(value)
    End Sub

    ''' <summary>
    ''' Casts to ScrollableControl, so it works on panels as well as forms. SetAutoScroll further
    ''' down casts to Form and accepts only forms.
    ''' </summary>
    Friend Shared Sub SetAutoScroll2(ByVal form As Object, ByVal value As Boolean)
        DirectCast(form, System.Windows.Forms.ScrollableControl).AutoScroll = value
    End Sub

    ''' <summary>
    ''' form must be a Quiz.MainForm and owner a Form. Either mismatch throws InvalidCastException
    ''' before SetParentForm runs.
    ''' </summary>
    Friend Shared Sub SetHostForm(ByVal form As Object, ByVal owner As Object)
        DirectCast(form, Global.Quiz.MainForm).SetParentForm(DirectCast(owner, System.Windows.Forms.Form))
    End Sub

    ''' <summary>
    ''' Hands the DataOperations session to the MainForm's ApplySettings.
    ''' </summary>
    Friend Shared Sub SetHostCn(ByVal form As Object, ByVal session As Object)
        DirectCast(form, Global.Quiz.MainForm).ApplySettings(DirectCast(session, Global.Interop.DataOperations))
    End Sub

    ''' <summary>
    ''' ShowDialog blocks until the form closes and returns its DialogResult.
    ''' </summary>
    Friend Shared Function ShowFormDialog(ByVal form As Object) As System.Windows.Forms.DialogResult
        Return DirectCast(form, System.Windows.Forms.Form).ShowDialog()
    End Function

    ''' <summary>
    ''' Returns whatever GetDataStore gives, typed as Logging.LogLevel.
    ''' </summary>
    Friend Shared Function GetHostScreen(ByVal form As Object) As Logging.LogLevel
        Return DirectCast(form, Global.Quiz.MainForm).GetDataStore()
    End Function

    ''' <summary>
    ''' Passes CStr(path) to the PlaybackSession's Prepare.
    ''' </summary>
    Friend Shared Sub SetProgressText(ByVal session As Object, ByVal path As Object)
        DirectCast(session, Global.bi.PlaybackSession).Prepare(CStr(path))
    End Sub

    ''' <summary>
    ''' GetProgressCount, GetProgressIndex and GetProgressTotal all return the same PlayerKind
    ''' value.
    ''' </summary>
    Friend Shared Function GetProgressCount(ByVal session As Object) As Integer
        Return DirectCast(session, Global.bi.PlaybackSession).PlayerKind
    End Function

    Friend Shared Function GetProgressIndex(ByVal session As Object) As Integer
        Return DirectCast(session, Global.bi.PlaybackSession).PlayerKind
    End Function

    Friend Shared Function GetProgressTotal(ByVal session As Object) As Integer
        Return DirectCast(session, Global.bi.PlaybackSession).PlayerKind
    End Function

    ''' <summary>
    ''' Sets the Windows Media Player URL from CStr(url).
    ''' </summary>
    Friend Shared Sub SetMediaUrl(ByVal player As Object, ByVal url As Object)
        DirectCast(player, Global.WMPLib.WindowsMediaPlayer).URL = CStr(url)
    End Sub

    ''' <summary>
    ''' GetPlayerControls2 and FetchPlayerControls return the player's controls object. PlayMedia
    ''' and StopMedia cast that object to IWMPControls.
    ''' </summary>
    Friend Shared Function GetPlayerControls2(ByVal player As Object) As Object
        Return DirectCast(player, Global.WMPLib.WindowsMediaPlayer).controls
    End Function

    Friend Shared Function FetchPlayerControls(ByVal player As Object) As Object
        Return DirectCast(player, Global.WMPLib.WindowsMediaPlayer).controls
    End Function

    ''' <summary>
    ''' play() acts on whatever URL the player holds, so SetMediaUrl must run first for a given
    ''' file.
    ''' </summary>
    Friend Shared Sub PlayMedia(ByVal controls As Object)
        DirectCast(controls, Global.WMPLib.IWMPControls).play()
    End Sub

    Friend Shared Sub StopMedia(ByVal controls As Object)
        DirectCast(controls, Global.WMPLib.IWMPControls).stop()
    End Sub

    ''' <summary>
    ''' Returns the player's current WMPPlayState.
    ''' </summary>
    Friend Shared Function GetPlayState2(ByVal player As Object) As Global.WMPLib.WMPPlayState
        Return DirectCast(player, Global.WMPLib.WindowsMediaPlayer).playState
    End Function

    ''' <summary>
    ''' The resource getters read a Strings2 property on each call and return it as Object. This one
    ''' returns LearnOpenErrorText.
    ''' </summary>
    Friend Shared Function GetAppSession() As Object
        Return Global.App.Resources.Strings2.LearnOpenErrorText
    End Function

    ''' <summary>
    ''' GetDefaultCaption and GetDefaultCaptionB both return LearnSlideTimeFormat.
    ''' </summary>
    Friend Shared Function GetDefaultCaption() As Object
        Return Global.App.Resources.Strings2.LearnSlideTimeFormat
    End Function

    Friend Shared Function GetDefaultCaptionB() As Object
        Return Global.App.Resources.Strings2.LearnSlideTimeFormat
    End Function

    ''' <summary>
    ''' Returns LearnFinishTitleBravo.
    ''' </summary>
    Friend Shared Function GetPfyValue() As Object
        Return Global.App.Resources.Strings2.LearnFinishTitleBravo
    End Function

    ''' <summary>
    ''' Returns LearnCardsToDoFormat.
    ''' </summary>
    Friend Shared Function GetPgxValue() As Object
        Return Global.App.Resources.Strings2.LearnCardsToDoFormat
    End Function

    ''' <summary>
    ''' Returns LearnFinishTitleDone. The next getter returns LearnFinishTitleStop.
    ''' </summary>
    Friend Shared Function GetPhrValue() As Object
        Return Global.App.Resources.Strings2.LearnFinishTitleDone
    End Function

    Friend Shared Function GetPhsValue() As Object
        Return Global.App.Resources.Strings2.LearnFinishTitleStop
    End Function

    ''' <summary>
    ''' GetPhzValue, GetPjtValue, GetResourceA and GetSettingsQuaternary all return NamedText.
    ''' </summary>
    Friend Shared Function GetPhzValue() As Object
        Return Global.App.Resources.Strings2.NamedText
    End Function

    ''' <summary>
    ''' Returns LearnLevelFormat.
    ''' </summary>
    Friend Shared Function GetPinValue() As Object
        Return Global.App.Resources.Strings2.LearnLevelFormat
    End Function

    ''' <summary>
    ''' GetPisValue, GetResourceB and GetResourceD all return LearnContinueMenu.
    ''' </summary>
    Friend Shared Function GetPisValue() As Object
        Return Global.App.Resources.Strings2.LearnContinueMenu
    End Function

    ''' <summary>
    ''' GetPiwValue, GetPixValue, GetPiyValue and GetPizValue return the four LearnFinishText
    ''' resources: Done, Bravo, LessonDone and Stop, in that order.
    ''' </summary>
    Friend Shared Function GetPiwValue() As Object
        Return Global.App.Resources.Strings2.LearnFinishTextDone
    End Function

    Friend Shared Function GetPixValue() As Object
        Return Global.App.Resources.Strings2.LearnFinishTextBravo
    End Function

    Friend Shared Function GetPiyValue() As Object
        Return Global.App.Resources.Strings2.LearnFinishTextLessonDone
    End Function

    Friend Shared Function GetPizValue() As Object
        Return Global.App.Resources.Strings2.LearnFinishTextStop
    End Function

    Friend Shared Function GetPjtValue() As Object
        Return Global.App.Resources.Strings2.NamedText
    End Function

    Friend Shared Function GetResourceA() As Object
        Return Global.App.Resources.Strings2.NamedText
    End Function

    Friend Shared Function GetResourceB() As Object
        Return Global.App.Resources.Strings2.LearnContinueMenu
    End Function

    ''' <summary>
    ''' GetResourceC, GetResourceE and GetSettingsPrimary all return LearnCaption. GetResourceF and
    ''' GetResourceG both return LearnPauseMenu.
    ''' </summary>
    Friend Shared Function GetResourceC() As Object
        Return Global.App.Resources.Strings2.LearnCaption
    End Function

    Friend Shared Function GetResourceD() As Object
        Return Global.App.Resources.Strings2.LearnContinueMenu
    End Function

    Friend Shared Function GetResourceE() As Object
        Return Global.App.Resources.Strings2.LearnCaption
    End Function

    Friend Shared Function GetResourceF() As Object
        Return Global.App.Resources.Strings2.LearnPauseMenu
    End Function

    Friend Shared Function GetResourceG() As Object
        Return Global.App.Resources.Strings2.LearnPauseMenu
    End Function

    ''' <summary>
    ''' The GetSettings getters each return a different Strings2 resource, matched by the property
    ''' named in their body, not by their ordinal suffix.
    ''' </summary>
    Friend Shared Function GetSettingsNonary() As Object
        Return Global.App.Resources.Strings2.LearnCardLoadErrorText
    End Function

    Friend Shared Function GetSettingsOctonary() As Object
        Return Global.App.Resources.Strings2.LearnNextMenu
    End Function

    Friend Shared Function GetSettingsPrimary() As Object
        Return Global.App.Resources.Strings2.LearnCaption
    End Function

    Friend Shared Function GetSettingsQuaternary() As Object
        Return Global.App.Resources.Strings2.NamedText
    End Function

    Friend Shared Function GetSettingsQuinary() As Object
        Return Global.App.Resources.Strings2.SecondaryText
    End Function

    Friend Shared Function GetSettingsSecondary() As Object
        Return Global.App.Resources.Strings2.LearnNoSoundText
    End Function

    Friend Shared Function GetSettingsSenary() As Object
        Return Global.App.Resources.Strings2.LearnKnownMenu
    End Function

    Friend Shared Function GetSettingsSeptenary() As Object
        Return Global.App.Resources.Strings2.LearnNotKnownMenu
    End Function

    Friend Shared Function GetSettingsTertiary() As Object
        Return Global.App.Resources.Strings2.LearnLevelErrorText
    End Function

    ''' <summary>
    ''' ApplyFont, SetControlFont2 and SetFontValue all assign a Font to any Control. A value that
    ''' is not a Font throws InvalidCastException.
    ''' </summary>
    Friend Shared Sub ApplyFont(ByVal control As Object, ByVal value As Object)
        DirectCast(control, System.Windows.Forms.Control).Font = DirectCast(value, System.Drawing.Font)
    End Sub

    Friend Shared Sub SetControlFont2(ByVal control As Object, ByVal value As Object)
        DirectCast(control, System.Windows.Forms.Control).Font = DirectCast(value, System.Drawing.Font)
    End Sub

    Friend Shared Sub SetFontValue(ByVal control As Object, ByVal value As Object)
        DirectCast(control, System.Windows.Forms.Control).Font = DirectCast(value, System.Drawing.Font)
    End Sub

    Friend Shared Function GetControlFont(ByVal control As Object) As System.Drawing.Font
        Return DirectCast(control, System.Windows.Forms.Control).Font
    End Function

    Friend Shared Function GetControlFont2(ByVal control As Object) As System.Drawing.Font
        Return DirectCast(control, System.Windows.Forms.Control).Font
    End Function

    ''' <summary>
    ''' TryFitText measures both the space and every word with the font read here, so the estimate
    ''' follows the box's current font.
    ''' </summary>
    Friend Shared Function GetControlFont3(ByVal control As Object) As System.Drawing.Font
        Return DirectCast(control, System.Windows.Forms.Control).Font
    End Function

    Friend Shared Function ReadFont(ByVal control As Object) As System.Drawing.Font
        Return DirectCast(control, System.Windows.Forms.Control).Font
    End Function

    ''' <summary>
    ''' The five size setters are interchangeable and set Size in one assignment.
    ''' </summary>
    Friend Shared Sub ApplySize(ByVal control As Object, ByVal value As System.Drawing.Size)
        DirectCast(control, System.Windows.Forms.Control).Size = value
    End Sub

    Friend Shared Sub ApplyControlSize(ByVal control As Object, ByVal value As System.Drawing.Size)
        DirectCast(control, System.Windows.Forms.Control).Size = value
    End Sub

    Friend Shared Sub SetControlSize22(ByVal control As Object, ByVal value As System.Drawing.Size)
        DirectCast(control, System.Windows.Forms.Control).Size = value
    End Sub

    Friend Shared Sub SetControlSize32(ByVal control As Object, ByVal value As System.Drawing.Size)
        DirectCast(control, System.Windows.Forms.Control).Size = value
    End Sub

    Friend Shared Sub SetControlSize4(ByVal control As Object, ByVal value As System.Drawing.Size)
        DirectCast(control, System.Windows.Forms.Control).Size = value
    End Sub

    ''' <summary>
    ''' The five location setters are interchangeable and move the control in one assignment.
    ''' </summary>
    Friend Shared Sub ApplyLocation(ByVal control As Object, ByVal value As System.Drawing.Point)
        DirectCast(control, System.Windows.Forms.Control).Location = value
    End Sub

    Friend Shared Sub SetControlLocation2(ByVal control As Object, ByVal value As System.Drawing.Point)
        DirectCast(control, System.Windows.Forms.Control).Location = value
    End Sub

    Friend Shared Sub SetControlLocation22(ByVal control As Object, ByVal value As System.Drawing.Point)
        DirectCast(control, System.Windows.Forms.Control).Location = value
    End Sub

    Friend Shared Sub SetControlLocation3(ByVal control As Object, ByVal value As System.Drawing.Point)
        DirectCast(control, System.Windows.Forms.Control).Location = value
    End Sub

    Friend Shared Sub SetControlLocation32(ByVal control As Object, ByVal value As System.Drawing.Point)
        DirectCast(control, System.Windows.Forms.Control).Location = value
    End Sub

    Friend Shared Function GetControlLocation(ByVal control As Object) As System.Drawing.Point
        Return DirectCast(control, System.Windows.Forms.Control).Location
    End Function

    ''' <summary>
    ''' Both image setters require a PictureBox target. GetPictureImage3 reads the image back.
    ''' </summary>
    Friend Shared Sub ApplyPictureImage(ByVal control As Object, ByVal value As Object)
        DirectCast(control, System.Windows.Forms.PictureBox).Image = DirectCast(value, System.Drawing.Image)
    End Sub

    Friend Shared Sub SetPictureImage3(ByVal control As Object, ByVal value As Object)
        DirectCast(control, System.Windows.Forms.PictureBox).Image = DirectCast(value, System.Drawing.Image)
    End Sub

    Friend Shared Function GetPictureImage3(ByVal control As Object) As System.Drawing.Image
        Return DirectCast(control, System.Windows.Forms.PictureBox).Image
    End Function

    Friend Shared Sub SetPictureSizeMode(ByVal control As Object, ByVal value As System.Windows.Forms.PictureBoxSizeMode)
        DirectCast(control, System.Windows.Forms.PictureBox).SizeMode = value
    End Sub

    ''' <summary>
    ''' These ten setters all set Timer.Enabled. True starts the timer ticking at its Interval and
    ''' False stops it. Only the name at the call site tells which timer is meant.
    ''' </summary>
    Friend Shared Sub ApplyTimerEnabled(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Timer).Enabled = value
    End Sub

    Friend Shared Sub SetTimerEnabled(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Timer).Enabled = value
    End Sub

    Friend Shared Sub SetTimerEnabled8(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Timer).Enabled = value
    End Sub

    Friend Shared Sub SetTimerEnabled9(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Timer).Enabled = value
    End Sub

    Friend Shared Sub SetTimerEnabled32(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Timer).Enabled = value
    End Sub

    Friend Shared Sub SetTimerEnabled42(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Timer).Enabled = value
    End Sub

    Friend Shared Sub SetTimerEnabled52(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Timer).Enabled = value
    End Sub

    Friend Shared Sub SetTimerEnabled62(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Timer).Enabled = value
    End Sub

    Friend Shared Sub SetTimFinishEnabled(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Timer).Enabled = value
    End Sub

    Friend Shared Sub SetTimSlideShowEnabled(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Timer).Enabled = value
    End Sub

    Friend Shared Function IsTimerEnabled3(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Timer).Enabled
    End Function

    ''' <summary>
    ''' The three interval setters and the two getters below work on Timer.Interval, in
    ''' milliseconds.
    ''' </summary>
    Friend Shared Sub SetTimerDelay(ByVal control As Object, ByVal value As Integer)
        DirectCast(control, System.Windows.Forms.Timer).Interval = value
    End Sub

    Friend Shared Sub SetTimerInterval2(ByVal control As Object, ByVal value As Integer)
        DirectCast(control, System.Windows.Forms.Timer).Interval = value
    End Sub

    Friend Shared Sub SetTimerInterval5(ByVal control As Object, ByVal value As Integer)
        DirectCast(control, System.Windows.Forms.Timer).Interval = value
    End Sub

    Friend Shared Function GetTimerInterval(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Timer).Interval
    End Function

    Friend Shared Function GetTimerIntervalB(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Timer).Interval
    End Function

    ''' <summary>
    ''' The four text setters take CStr of value and cast the target to MenuItem, so they fail on
    ''' controls such as labels.
    ''' </summary>
    Friend Shared Sub SetMenuItemText(ByVal control As Object, ByVal value As Object)
        DirectCast(control, System.Windows.Forms.MenuItem).Text = CStr(value)
    End Sub

    Friend Shared Sub SetMenuItemText4(ByVal control As Object, ByVal value As Object)
        DirectCast(control, System.Windows.Forms.MenuItem).Text = CStr(value)
    End Sub

    Friend Shared Sub SetMenuItemText5(ByVal control As Object, ByVal value As Object)
        DirectCast(control, System.Windows.Forms.MenuItem).Text = CStr(value)
    End Sub

    Friend Shared Sub SetMenuItemTextB(ByVal control As Object, ByVal value As Object)
        DirectCast(control, System.Windows.Forms.MenuItem).Text = CStr(value)
    End Sub

    Friend Shared Function GetMenuItemText(ByVal control As Object) As Object
        Return DirectCast(control, System.Windows.Forms.MenuItem).Text
    End Function

    Friend Shared Function GetMenuItemTextB(ByVal control As Object) As Object
        Return DirectCast(control, System.Windows.Forms.MenuItem).Text
    End Function

    Friend Shared Function GetMenuItemTextC(ByVal control As Object) As Object
        Return DirectCast(control, System.Windows.Forms.MenuItem).Text
    End Function

    Friend Shared Sub SetMenuItemEnabled2(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.MenuItem).Enabled = value
    End Sub

    ''' <summary>
    ''' These cast to Menu, the base of both MainMenu and MenuItem, so they return the submenu list
    ''' of a MenuItem such as miLeft.
    ''' </summary>
    Friend Shared Function GetMenuItemList(ByVal control As Object) As Object
        Return DirectCast(control, System.Windows.Forms.Menu).MenuItems
    End Function

    Friend Shared Function GetMenuItems2(ByVal control As Object) As Object
        Return DirectCast(control, System.Windows.Forms.Menu).MenuItems
    End Function

    Friend Shared Function GetMenuItems4(ByVal control As Object) As Object
        Return DirectCast(control, System.Windows.Forms.Menu).MenuItems
    End Function

    ''' <summary>
    ''' Clear empties the collection. AddMenuItem2 then appends items at the end, so the add order
    ''' is the menu order.
    ''' </summary>
    Friend Shared Sub ClearMenuItems(ByVal items As Object)
        DirectCast(items, System.Windows.Forms.Menu.MenuItemCollection).Clear()
    End Sub

    Friend Shared Sub ClearMenuItems3(ByVal items As Object)
        DirectCast(items, System.Windows.Forms.Menu.MenuItemCollection).Clear()
    End Sub

    Friend Shared Sub AddMenuItem2(ByVal items As Object, ByVal item As Object)
        DirectCast(items, System.Windows.Forms.Menu.MenuItemCollection).Add(DirectCast(item, System.Windows.Forms.MenuItem))
    End Sub

    ''' <summary>
    ''' AddHandler adds another subscription on each call. Adding the same handler twice makes one
    ''' click run it twice.
    ''' </summary>
    Friend Shared Sub AddMenuItemClick(ByVal item As Object, ByVal handler As Object)
        AddHandler DirectCast(item, System.Windows.Forms.MenuItem).Click, DirectCast(handler, System.EventHandler)
    End Sub

    ''' <summary>
    ''' The five back color setters are interchangeable. The four getters that follow read the same
    ''' property.
    ''' </summary>
    Friend Shared Sub SetControlBackColor(ByVal control As Object, ByVal value As System.Drawing.Color)
        DirectCast(control, System.Windows.Forms.Control).BackColor = value
    End Sub

    Friend Shared Sub SetControlBackColor2(ByVal control As Object, ByVal value As System.Drawing.Color)
        DirectCast(control, System.Windows.Forms.Control).BackColor = value
    End Sub

    Friend Shared Sub SetControlBackColor3(ByVal control As Object, ByVal value As System.Drawing.Color)
        DirectCast(control, System.Windows.Forms.Control).BackColor = value
    End Sub

    Friend Shared Sub SetBackColor(ByVal control As Object, ByVal value As System.Drawing.Color)
        DirectCast(control, System.Windows.Forms.Control).BackColor = value
    End Sub

    Friend Shared Sub SetBackColorValue(ByVal control As Object, ByVal value As System.Drawing.Color)
        DirectCast(control, System.Windows.Forms.Control).BackColor = value
    End Sub

    Friend Shared Function GetControlBackColor(ByVal control As Object) As System.Drawing.Color
        Return DirectCast(control, System.Windows.Forms.Control).BackColor
    End Function

    Friend Shared Function GetControlBackColor2(ByVal control As Object) As System.Drawing.Color
        Return DirectCast(control, System.Windows.Forms.Control).BackColor
    End Function

    Friend Shared Function GetBackColor(ByVal control As Object) As System.Drawing.Color
        Return DirectCast(control, System.Windows.Forms.Control).BackColor
    End Function

    Friend Shared Function ReadBackColor(ByVal control As Object) As System.Drawing.Color
        Return DirectCast(control, System.Windows.Forms.Control).BackColor
    End Function

    ''' <summary>
    ''' The three fore color setters are interchangeable.
    ''' </summary>
    Friend Shared Sub SetControlForeColor(ByVal control As Object, ByVal value As System.Drawing.Color)
        DirectCast(control, System.Windows.Forms.Control).ForeColor = value
    End Sub

    Friend Shared Sub SetControlForeColor2(ByVal control As Object, ByVal value As System.Drawing.Color)
        DirectCast(control, System.Windows.Forms.Control).ForeColor = value
    End Sub

    Friend Shared Sub SetForeColor(ByVal control As Object, ByVal value As System.Drawing.Color)
        DirectCast(control, System.Windows.Forms.Control).ForeColor = value
    End Sub

    Friend Shared Function GetControlForeColor(ByVal control As Object) As System.Drawing.Color
        Return DirectCast(control, System.Windows.Forms.Control).ForeColor
    End Function

    ''' <summary>
    ''' The eight text setters all assign CStr(value) to Control.Text.
    ''' </summary>
    Friend Shared Sub SetControlText(ByVal control As Object, ByVal value As Object)
        DirectCast(control, System.Windows.Forms.Control).Text = CStr(value)
    End Sub

    Friend Shared Sub SetControlText2(ByVal control As Object, ByVal value As Object)
        DirectCast(control, System.Windows.Forms.Control).Text = CStr(value)
    End Sub

    Friend Shared Sub SetControlText4(ByVal control As Object, ByVal value As Object)
        DirectCast(control, System.Windows.Forms.Control).Text = CStr(value)
    End Sub

    Friend Shared Sub SetControlText5(ByVal control As Object, ByVal value As Object)
        DirectCast(control, System.Windows.Forms.Control).Text = CStr(value)
    End Sub

    Friend Shared Sub SetControlTextB(ByVal control As Object, ByVal value As Object)
        DirectCast(control, System.Windows.Forms.Control).Text = CStr(value)
    End Sub

    Friend Shared Sub SetControlCaption(ByVal control As Object, ByVal value As Object)
        DirectCast(control, System.Windows.Forms.Control).Text = CStr(value)
    End Sub

    Friend Shared Sub SetControlCaptionText(ByVal control As Object, ByVal value As Object)
        DirectCast(control, System.Windows.Forms.Control).Text = CStr(value)
    End Sub

    ''' <summary>
    ''' PrepareChoices writes each row's stripped choice text through this setter, after the markers
    ''' have been removed.
    ''' </summary>
    Friend Shared Sub SetTextValue(ByVal control As Object, ByVal value As Object)
        DirectCast(control, System.Windows.Forms.Control).Text = CStr(value)
    End Sub

    Friend Shared Function FetchControlText(ByVal control As Object) As Object
        Return DirectCast(control, System.Windows.Forms.Control).Text
    End Function

    ''' <summary>
    ''' TryFitText reads the box text through this getter and splits it on spaces to estimate line
    ''' wraps.
    ''' </summary>
    Friend Shared Function GetControlTextAgain(ByVal control As Object) As Object
        Return DirectCast(control, System.Windows.Forms.Control).Text
    End Function

    Friend Shared Sub SetControlTag(ByVal control As Object, ByVal value As Object)
        DirectCast(control, System.Windows.Forms.Control).Tag = value
    End Sub

    Friend Shared Sub SetControlTag2(ByVal control As Object, ByVal value As Object)
        DirectCast(control, System.Windows.Forms.Control).Tag = value
    End Sub

    ''' <summary>
    ''' PrepareChoices stores the Boolean isChecked in each row check box's Tag here, boxed as
    ''' Object. ToBooleanValue turns a Tag read back with GetControlTag into a Boolean again, and an
    ''' empty Tag gives False.
    ''' </summary>
    Friend Shared Sub SetTagValue(ByVal control As Object, ByVal value As Object)
        DirectCast(control, System.Windows.Forms.Control).Tag = value
    End Sub

    Friend Shared Function GetControlTag(ByVal control As Object) As Object
        Return DirectCast(control, System.Windows.Forms.Control).Tag
    End Function

    Friend Shared Function GetControlTag3(ByVal control As Object) As Object
        Return DirectCast(control, System.Windows.Forms.Control).Tag
    End Function

    ''' <summary>
    ''' The five height setters are interchangeable. PrepareChoices uses SetControlHeight3 on the
    ''' question box, RestoreChoiceRowTops uses SetControlHeight4, and TryFitText uses
    ''' SetControlHeightAgain.
    ''' </summary>
    Friend Shared Sub SetControlHeight(ByVal control As Object, ByVal value As Integer)
        DirectCast(control, System.Windows.Forms.Control).Height = value
    End Sub

    Friend Shared Sub SetControlHeight3(ByVal control As Object, ByVal value As Integer)
        DirectCast(control, System.Windows.Forms.Control).Height = value
    End Sub

    Friend Shared Sub SetControlHeight4(ByVal control As Object, ByVal value As Integer)
        DirectCast(control, System.Windows.Forms.Control).Height = value
    End Sub

    Friend Shared Sub SetControlHeight22(ByVal control As Object, ByVal value As Integer)
        DirectCast(control, System.Windows.Forms.Control).Height = value
    End Sub

    Friend Shared Sub SetControlHeightAgain(ByVal control As Object, ByVal value As Integer)
        DirectCast(control, System.Windows.Forms.Control).Height = value
    End Sub

    Friend Shared Function GetControlHeight(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Height
    End Function

    ' The layout reads the form's size as on the device, where a form has no frame: its client area.
    Friend Shared Function GetControlHeight3(ByVal control As Object) As Integer
        ' If() evaluates only the chosen branch, so the Form cast runs only after TypeOf has
        ' confirmed it. A 240 by 320 form with a 26 pixel menu would report 294 here, not 320.
        Return If(TypeOf control Is System.Windows.Forms.Form, DirectCast(control, System.Windows.Forms.Form).ClientSize.Height, DirectCast(control, System.Windows.Forms.Control).Height)
    End Function

    ''' <summary>
    ''' PrepareChoices reads the choice panel's and the answer box's height through this getter to
    ''' size the question box.
    ''' </summary>
    Friend Shared Function GetControlHeight6(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Height
    End Function

    ''' <summary>
    ''' RestoreChoiceRowTops reads chkAnswer1's height here once and applies the same value to all
    ''' eight rows.
    ''' </summary>
    Friend Shared Function GetControlHeight7(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Height
    End Function

    Friend Shared Function GetControlHeight22(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Height
    End Function

    Friend Shared Function GetControlHeight32(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Height
    End Function

    Friend Shared Function GetControlHeight42(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Height
    End Function

    ''' <summary>
    ''' TryFitText reads the box height here before resizing. changed compares the new height
    ''' against this value.
    ''' </summary>
    Friend Shared Function GetControlHeightAgain(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Height
    End Function

    Friend Shared Function MeasureControlHeight(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Height
    End Function

    ''' <summary>
    ''' Both width setters are interchangeable.
    ''' </summary>
    Friend Shared Sub SetControlWidth(ByVal control As Object, ByVal value As Integer)
        DirectCast(control, System.Windows.Forms.Control).Width = value
    End Sub

    Friend Shared Sub SetControlWidth22(ByVal control As Object, ByVal value As Integer)
        DirectCast(control, System.Windows.Forms.Control).Width = value
    End Sub

    Friend Shared Function GetControlWidth(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Width
    End Function

    Friend Shared Function GetControlWidth3(ByVal control As Object) As Integer
        ' Width counterpart of GetControlHeight3: a Form reports ClientSize.Width, and any other
        ' control its outer Width.
        Return If(TypeOf control Is System.Windows.Forms.Form, DirectCast(control, System.Windows.Forms.Form).ClientSize.Width, DirectCast(control, System.Windows.Forms.Control).Width)
    End Function

    ''' <summary>
    ''' TryFitText compares its running Single line width against this Integer width. A line that
    ''' sums to exactly the width still fits, because the test is less than or equal.
    ''' </summary>
    Friend Shared Function GetControlWidth5(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Width
    End Function

    Friend Shared Function GetControlWidth22(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Width
    End Function

    Friend Shared Function GetControlWidth32(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Width
    End Function

    Friend Shared Function GetControlWidth42(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Width
    End Function

    Friend Shared Sub SetControlLeft(ByVal control As Object, ByVal value As Integer)
        DirectCast(control, System.Windows.Forms.Control).Left = value
    End Sub

    Friend Shared Sub SetControlLeft2(ByVal control As Object, ByVal value As Integer)
        DirectCast(control, System.Windows.Forms.Control).Left = value
    End Sub

    Friend Shared Function GetControlLeft(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Left
    End Function

    ''' <summary>
    ''' The three top setters are interchangeable. RestoreChoiceRowTops uses SetControlTop4 for both
    ''' the text boxes and the check boxes.
    ''' </summary>
    Friend Shared Sub SetControlTop(ByVal control As Object, ByVal value As Integer)
        DirectCast(control, System.Windows.Forms.Control).Top = value
    End Sub

    Friend Shared Sub SetControlTop2(ByVal control As Object, ByVal value As Integer)
        DirectCast(control, System.Windows.Forms.Control).Top = value
    End Sub

    Friend Shared Sub SetControlTop4(ByVal control As Object, ByVal value As Integer)
        DirectCast(control, System.Windows.Forms.Control).Top = value
    End Sub

    Friend Shared Function GetControlTop(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Top
    End Function

    ''' <summary>
    ''' SaveChoiceRowTops records each row's Top through this getter. Tops are relative to the
    ''' parent's client area, so they depend on the panel's scroll position at capture time.
    ''' </summary>
    Friend Shared Function GetControlTop2(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Top
    End Function

    ''' <summary>
    ''' RestoreChoiceRowTops reads back each text box's top after setting it and places the check
    ''' box 1 pixel lower. For example, a saved top of 40 puts the check box at 41.
    ''' </summary>
    Friend Shared Function GetControlTopAgain(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Top
    End Function

    ''' <summary>
    ''' Bottom equals Top plus Height. Right, below, equals Left plus Width.
    ''' </summary>
    Friend Shared Function GetControlBottom(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Bottom
    End Function

    Friend Shared Function GetControlRight(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Right
    End Function

    Friend Shared Sub SetControlVisible(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Control).Visible = value
    End Sub

    Friend Shared Sub SetControlVisible32(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Control).Visible = value
    End Sub

    Friend Shared Sub SetControlVisible42(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Control).Visible = value
    End Sub

    Friend Shared Sub SetControlVisible5(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Control).Visible = value
    End Sub

    ''' <summary>
    ''' PrepareChoices uses this setter to show the rows it fills, the choice panel and the input
    ''' box. Rows past the last filled one keep whatever visibility they already had.
    ''' </summary>
    Friend Shared Sub SetVisibleValue(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Control).Visible = value
    End Sub

    Friend Shared Sub SetControlVisibility(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Control).Visible = value
    End Sub

    Friend Shared Sub SetControlShown(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Control).Visible = value
    End Sub

    ''' <summary>
    ''' ShowControl is overloaded: with a Boolean it sets Visible to that value, and without one it
    ''' calls Show, which makes the control visible.
    ''' </summary>
    Friend Shared Sub ShowControl(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Control).Visible = value
    End Sub

    Friend Shared Sub ShowControl(ByVal control As Object)
        DirectCast(control, System.Windows.Forms.Control).Show()
    End Sub

    ''' <summary>
    ''' Private Shared, so only FlashcardForm's own code can use it. It sets Visible like the public
    ''' setters.
    ''' </summary>
    Private Shared Sub ApplyVisibility(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Control).Visible = value
    End Sub

    Friend Shared Function GetControlVisible(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Visible
    End Function

    Friend Shared Function IsControlOnScreen(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Visible
    End Function

    Friend Shared Function IsControlShown(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Visible
    End Function

    Friend Shared Function IsControlVisible(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Visible
    End Function

    ''' <summary>
    ''' Both enabled setters are interchangeable. The eight getters that follow read the same
    ''' Enabled property.
    ''' </summary>
    Friend Shared Sub SetEnabledValue(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Control).Enabled = value
    End Sub

    Friend Shared Sub SetControlEnabled(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Control).Enabled = value
    End Sub

    Friend Shared Function IsControlEnabled(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Enabled
    End Function

    Friend Shared Function IsControlEnabled2(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Enabled
    End Function

    Friend Shared Function IsControlEnabled22(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Enabled
    End Function

    Friend Shared Function IsControlEnabled3(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Enabled
    End Function

    Friend Shared Function IsControlEnabled32(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Enabled
    End Function

    Friend Shared Function IsControlEnabled4(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Enabled
    End Function

    Friend Shared Function IsControlEnabled42(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Enabled
    End Function

    Friend Shared Function IsControlEnabled5(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Enabled
    End Function

    ''' <summary>
    ''' The nine checked getters cast to CheckBox. Handing one the Object from a text box accessor
    ''' compiles but throws InvalidCastException at run time.
    ''' </summary>
    Friend Shared Function IsCheckBoxChecked(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.CheckBox).Checked
    End Function

    Friend Shared Function IsCheckBoxChecked2(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.CheckBox).Checked
    End Function

    Friend Shared Function IsCheckBoxChecked22(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.CheckBox).Checked
    End Function

    Friend Shared Function IsCheckBoxChecked3(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.CheckBox).Checked
    End Function

    Friend Shared Function IsCheckBoxChecked32(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.CheckBox).Checked
    End Function

    Friend Shared Function IsCheckBoxChecked4(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.CheckBox).Checked
    End Function

    Friend Shared Function IsCheckBoxChecked42(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.CheckBox).Checked
    End Function

    Friend Shared Function IsCheckBoxChecked5(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.CheckBox).Checked
    End Function

    Friend Shared Function ReadCheckBoxChecked(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.CheckBox).Checked
    End Function

    ''' <summary>
    ''' Setting Checked raises CheckedChanged only when the value actually changes. The nine setters
    ''' here are interchangeable.
    ''' </summary>
    Friend Shared Sub SetCheckBoxChecked(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.CheckBox).Checked = value
    End Sub

    Friend Shared Sub SetCheckBoxChecked2(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.CheckBox).Checked = value
    End Sub

    Friend Shared Sub SetCheckBoxChecked22(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.CheckBox).Checked = value
    End Sub

    Friend Shared Sub SetCheckBoxChecked3(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.CheckBox).Checked = value
    End Sub

    Friend Shared Sub SetCheckBoxChecked32(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.CheckBox).Checked = value
    End Sub

    Friend Shared Sub SetCheckBoxChecked4(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.CheckBox).Checked = value
    End Sub

    Friend Shared Sub SetCheckBoxChecked42(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.CheckBox).Checked = value
    End Sub

    Friend Shared Sub SetCheckBoxChecked5(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.CheckBox).Checked = value
    End Sub

    Friend Shared Sub SetCheckCheckedC(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.CheckBox).Checked = value
    End Sub

    Friend Shared Sub BringControlToFront2(ByVal control As Object)
        DirectCast(control, System.Windows.Forms.Control).BringToFront()
    End Sub

    Friend Shared Sub BringControlToFront22(ByVal control As Object)
        DirectCast(control, System.Windows.Forms.Control).BringToFront()
    End Sub

    ''' <summary>
    ''' PrepareChoices raises the choice panel through this one after showing it, so the panel draws
    ''' over overlapping siblings.
    ''' </summary>
    Friend Shared Sub BringControlToFront4(ByVal control As Object)
        DirectCast(control, System.Windows.Forms.Control).BringToFront()
    End Sub

    Friend Shared Sub RaiseControl(ByVal control As Object)
        DirectCast(control, System.Windows.Forms.Control).BringToFront()
    End Sub

    ''' <summary>
    ''' Both send-to-back helpers put the control behind its siblings in z-order.
    ''' </summary>
    Friend Shared Sub SendControlToBack3(ByVal control As Object)
        DirectCast(control, System.Windows.Forms.Control).SendToBack()
    End Sub

    Friend Shared Sub SendControlToBack4(ByVal control As Object)
        DirectCast(control, System.Windows.Forms.Control).SendToBack()
    End Sub

    ''' <summary>
    ''' Refresh invalidates and repaints at once instead of waiting for the message loop.
    ''' PrepareChoices refreshes the whole form through RefreshControl4, and RestoreChoiceRowTops
    ''' refreshes the panel through RefreshControlAgain.
    ''' </summary>
    Friend Shared Sub RefreshControl2(ByVal control As Object)
        DirectCast(control, System.Windows.Forms.Control).Refresh()
    End Sub

    Friend Shared Sub RefreshControl22(ByVal control As Object)
        DirectCast(control, System.Windows.Forms.Control).Refresh()
    End Sub

    Friend Shared Sub RefreshControl3(ByVal control As Object)
        DirectCast(control, System.Windows.Forms.Control).Refresh()
    End Sub

    Friend Shared Sub RefreshControl4(ByVal control As Object)
        DirectCast(control, System.Windows.Forms.Control).Refresh()
    End Sub

    Friend Shared Sub RefreshControlAgain(ByVal control As Object)
        DirectCast(control, System.Windows.Forms.Control).Refresh()
    End Sub

    Friend Shared Sub RepaintControl(ByVal control As Object)
        DirectCast(control, System.Windows.Forms.Control).Refresh()
    End Sub

    ''' <summary>
    ''' Focus returns True only if the control actually took focus. A hidden or disabled control
    ''' returns False.
    ''' </summary>
    Friend Shared Function FocusControl(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Focus()
    End Function

    Friend Shared Function FocusControl3(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Focus()
    End Function

    Friend Shared Function FocusControl4(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Focus()
    End Function

    ''' <summary>
    ''' Both getters report whether the control holds input focus now.
    ''' </summary>
    Friend Shared Function IsControlFocused(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Focused
    End Function

    Friend Shared Function IsQuestionFocused(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Focused
    End Function

    ''' <summary>
    ''' Multiline and WordWrap are TextBox properties, so these casts fail on labels and other
    ''' controls.
    ''' </summary>
    Friend Shared Sub EnableMultiline(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.TextBox).Multiline = value
    End Sub

    Friend Shared Sub EnableWordWrap(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.TextBox).WordWrap = value
    End Sub

    ''' <summary>
    ''' Moves the caret. Values past the text length are clamped by the TextBox.
    ''' </summary>
    Friend Shared Sub SetSelectionStart2(ByVal control As Object, ByVal value As Integer)
        DirectCast(control, System.Windows.Forms.TextBoxBase).SelectionStart = value
    End Sub

    ''' <summary>
    ''' Returns the extra space kept beyond the last child when the panel scrolls.
    ''' </summary>
    Friend Shared Function GetAutoScrollMargin(ByVal control As Object) As System.Drawing.Size
        Return DirectCast(control, System.Windows.Forms.ScrollableControl).AutoScrollMargin
    End Function

    ''' <summary>
    ''' AutoScrollPosition takes positive offsets when set, though it reports negative ones when
    ''' read. RestoreChoiceRowTops passes 0,0 so the saved tops, captured unscrolled, apply to an
    ''' unscrolled panel.
    ''' </summary>
    Friend Shared Sub SetScrollPosition(ByVal control As Object, ByVal value As System.Drawing.Point)
        DirectCast(control, System.Windows.Forms.ScrollableControl).AutoScrollPosition = value
    End Sub

    ''' <summary>
    ''' Both button helpers cast to Controls.ImageButton, so a plain Button throws
    ''' InvalidCastException.
    ''' </summary>
    Friend Shared Sub SetButtonActive(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, Global.Controls.ImageButton).Enabled = value
    End Sub

    Friend Shared Sub SetButtonImage2(ByVal control As Object, ByVal value As Object)
        DirectCast(control, Global.Controls.ImageButton).Image = DirectCast(value, System.Drawing.Image)
    End Sub

    ''' <summary>
    ''' Form-only version of SetAutoScroll2.
    ''' </summary>
    Friend Shared Sub SetAutoScroll(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Form).AutoScroll = value
    End Sub

    Friend Shared Sub SetControlBox(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Form).ControlBox = value
    End Sub

    Friend Shared Sub SetMinimizeBox(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Form).MinimizeBox = value
    End Sub

    ''' <summary>
    ''' With KeyPreview True the form receives key events before the focused control.
    ''' </summary>
    Friend Shared Sub SetKeyPreview(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Form).KeyPreview = value
    End Sub

    ''' <summary>
    ''' Calls to SuspendControlLayout should be paired with ResumeControlLayout. Layout changes made
    ''' in between are applied together when ResumeLayout runs.
    ''' </summary>
    Friend Shared Sub SuspendControlLayout(ByVal control As Object)
        DirectCast(control, System.Windows.Forms.Control).SuspendLayout()
    End Sub

    Friend Shared Sub ResumeControlLayout(ByVal control As Object)
        DirectCast(control, System.Windows.Forms.Control).ResumeLayout()
    End Sub

    ''' <summary>
    ''' Both return the ImageList's ImageCollection, which GetImageAt and GetImageAt2 index into.
    ''' </summary>
    Friend Shared Function GetImages2(ByVal list As Object) As Object
        Return DirectCast(list, System.Windows.Forms.ImageList).Images
    End Function

    Friend Shared Function GetImages3(ByVal list As Object) As Object
        Return DirectCast(list, System.Windows.Forms.ImageList).Images
    End Function

    Friend Shared Function GetImageAt(ByVal images As Object, ByVal index As Integer) As Object
        Return DirectCast(images, System.Windows.Forms.ImageList.ImageCollection)(index)
    End Function

    ''' <summary>
    ''' An index outside the collection throws ArgumentOutOfRangeException. TryFitText always asks
    ''' for index 0.
    ''' </summary>
    Friend Shared Function GetImageAt2(ByVal images As Object, ByVal index As Integer) As Object
        Return DirectCast(images, System.Windows.Forms.ImageList.ImageCollection)(index)
    End Function

    Friend Shared Function GetImageWidth2(ByVal image As Object) As Integer
        Return DirectCast(image, System.Drawing.Image).Width
    End Function

    Friend Shared Function GetImageHeight2(ByVal image As Object) As Integer
        Return DirectCast(image, System.Drawing.Image).Height
    End Function

    ''' <summary>
    ''' Declared Overloads because Control already has a parameterless CreateGraphics. This Shared
    ''' one-argument form calls Graphics.FromImage. The caller must dispose the Graphics, as
    ''' TryFitText does.
    ''' </summary>
    Friend Shared Overloads Function CreateGraphics(ByVal image As Object) As Object
        Return System.Drawing.Graphics.FromImage(DirectCast(image, System.Drawing.Image))
    End Function

    ''' <summary>
    ''' MeasureString returns the size in pixels of the text in the given font. TryFitText calls it
    ''' once for a single space and once per word.
    ''' </summary>
    Friend Shared Function MeasureText(ByVal g As Object, ByVal text As Object, ByVal font As Object) As System.Drawing.SizeF
        Return DirectCast(g, System.Drawing.Graphics).MeasureString(CStr(text), DirectCast(font, System.Drawing.Font))
    End Function

    ''' <summary>
    ''' Same name, one argument: overload resolution picks this one, which returns Len of the
    ''' string, a character count rather than a pixel width. A Nothing string counts as 0.
    ''' </summary>
    Friend Shared Function MeasureText(ByVal text As Object) As Integer
        Return Len(CStr(text))
    End Function

    ''' <summary>
    ''' The font getters read Style, Name and Size, with Size in the font's own unit.
    ''' </summary>
    Friend Shared Function GetFontStyle(ByVal font As Object) As System.Drawing.FontStyle
        Return DirectCast(font, System.Drawing.Font).Style
    End Function

    Friend Shared Function GetFontName(ByVal font As Object) As Object
        Return DirectCast(font, System.Drawing.Font).Name
    End Function

    Friend Shared Function GetFontSize(ByVal font As Object) As Single
        Return DirectCast(font, System.Drawing.Font).Size
    End Function

    ''' <summary>
    ''' BlackColor and GetBlackColor return the same color, as do the three white color getters.
    ''' </summary>
    Friend Shared Function BlackColor() As System.Drawing.Color
        Return System.Drawing.Color.Black
    End Function

    Friend Shared Function GetBlackColor() As System.Drawing.Color
        Return System.Drawing.Color.Black
    End Function

    Friend Shared Function WhiteColor() As System.Drawing.Color
        Return System.Drawing.Color.White
    End Function

    Friend Shared Function GetWhiteColor2() As System.Drawing.Color
        Return System.Drawing.Color.White
    End Function

    Friend Shared Function GetWhiteColor3() As System.Drawing.Color
        Return System.Drawing.Color.White
    End Function

    Friend Shared Function GetDarkOrangeColor2() As System.Drawing.Color
        Return System.Drawing.Color.DarkOrange
    End Function

    Friend Shared Function GetTransparentColor() As System.Drawing.Color
        Return System.Drawing.Color.Transparent
    End Function

    Friend Shared Function GetDefaultHighlightColor() As System.Drawing.Color
        Return System.Drawing.SystemColors.Highlight
    End Function

    ''' <summary>
    ''' Builds a fully opaque color. Each component must be 0 to 255, or Color.FromArgb throws
    ''' ArgumentException.
    ''' </summary>
    Friend Shared Function MakeColorFromArgb(ByVal red As Integer, ByVal green As Integer, ByVal blue As Integer) As System.Drawing.Color
        Return System.Drawing.Color.FromArgb(red, green, blue)
    End Function

    Friend Shared Function GetPrimaryScreen() As Object
        Return System.Windows.Forms.Screen.PrimaryScreen
    End Function

    Friend Shared Function GetPrimaryScreen3() As Object
        Return System.Windows.Forms.Screen.PrimaryScreen
    End Function

    ''' <summary>
    ''' PrepareChoices takes the primary screen's bounds through this getter to decide isSquare.
    ''' </summary>
    Friend Shared Function GetPrimaryScreen5() As Object
        Return System.Windows.Forms.Screen.PrimaryScreen
    End Function

    Friend Shared Function GetScreenBounds(ByVal screen As Object) As System.Drawing.Rectangle
        Return DirectCast(screen, System.Windows.Forms.Screen).Bounds
    End Function

    Friend Shared Function GetScreenBounds2(ByVal screen As Object) As System.Drawing.Rectangle
        Return DirectCast(screen, System.Windows.Forms.Screen).Bounds
    End Function

    ''' <summary>
    ''' PrepareChoices compares Width with Height from these bounds. A 240 by 240 screen sets
    ''' isSquare and gets the rotated layout, while a 240 by 320 screen does not.
    ''' </summary>
    Friend Shared Function GetScreenBounds4(ByVal screen As Object) As System.Drawing.Rectangle
        Return DirectCast(screen, System.Windows.Forms.Screen).Bounds
    End Function

    Friend Shared Function GetScreenOrientation2() As Microsoft.WindowsCE.Forms.ScreenOrientation
        Return Microsoft.WindowsCE.Forms.SystemSettings.ScreenOrientation
    End Function

    ''' <summary>
    ''' SystemSettings.ScreenOrientation is read on each call. PrepareChoices calls this getter
    ''' repeatedly and checks for Angle90 or Angle270.
    ''' </summary>
    Friend Shared Function GetScreenOrientation4() As Microsoft.WindowsCE.Forms.ScreenOrientation
        Return Microsoft.WindowsCE.Forms.SystemSettings.ScreenOrientation
    End Function

    ''' <summary>
    ''' Pairs with GetWaitCursor and GetDefaultCursor to switch the busy cursor on and off.
    ''' </summary>
    Friend Shared Sub SetCurrentCursor(ByVal cursor As Object)
        System.Windows.Forms.Cursor.Current = DirectCast(cursor, System.Windows.Forms.Cursor)
    End Sub

    Friend Shared Function GetWaitCursor() As Object
        Return System.Windows.Forms.Cursors.WaitCursor
    End Function

    Friend Shared Function GetDefaultCursor() As Object
        Return System.Windows.Forms.Cursors.Default
    End Function

    Friend Shared Sub ShowCursor()
        System.Windows.Forms.Cursor.Show()
    End Sub

    Friend Shared Sub HideCursor()
        System.Windows.Forms.Cursor.Hide()
    End Sub

    ''' <summary>
    ''' AssociatedControl chooses which control receives the hardware key's events. SetHardwareKey
    ''' chooses which key the HardwareButton handles.
    ''' </summary>
    Friend Shared Sub SetHardwareButtonControl(ByVal button As Object, ByVal control As Object)
        DirectCast(button, Microsoft.WindowsCE.Forms.HardwareButton).AssociatedControl = DirectCast(control, System.Windows.Forms.Control)
    End Sub

    Friend Shared Sub SetHardwareKey(ByVal button As Object, ByVal key As Microsoft.WindowsCE.Forms.HardwareKeys)
        DirectCast(button, Microsoft.WindowsCE.Forms.HardwareButton).HardwareKey = key
    End Sub

    ''' <summary>
    ''' GetTickCountA and GetTickCountC both return ProductConfig's major version value.
    ''' GetTickCountB and GetTickCountD return the minor one.
    ''' </summary>
    Friend Shared Function GetTickCountA() As Integer
        Return Licensing.ProductConfig.GetMajorVersion()
    End Function

    Friend Shared Function GetTickCountC() As Integer
        Return Licensing.ProductConfig.GetMajorVersion()
    End Function

    Friend Shared Function GetTickCountB() As Integer
        Return Licensing.ProductConfig.GetMinorVersion()
    End Function

    Friend Shared Function GetTickCountD() As Integer
        Return Licensing.ProductConfig.GetMinorVersion()
    End Function

    ''' <summary>
    ''' KeyCode holds the key without modifier flags.
    ''' </summary>
    Friend Shared Function GetKeyCode(ByVal e As Object) As System.Windows.Forms.Keys
        Return DirectCast(e, System.Windows.Forms.KeyEventArgs).KeyCode
    End Function

    ''' <summary>
    ''' Returns local wall-clock time.
    ''' </summary>
    Friend Shared Function GetCurrentTime() As DateTime
        Return DateTime.Now
    End Function

    ''' <summary>
    ''' DoEvents runs queued messages before returning, so timer ticks and other handlers can run
    ''' inside the caller. ProcessPendingEvents2 does the same.
    ''' </summary>
    Friend Shared Sub ProcessEvents()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Friend Shared Sub ProcessPendingEvents2()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Blocks the calling thread for the given milliseconds. On the UI thread no painting or input
    ''' is handled meanwhile.
    ''' </summary>
    Friend Shared Sub SleepThread(ByVal milliseconds As Integer)
        System.Threading.Thread.Sleep(milliseconds)
    End Sub

    Friend Shared Function RoundValue(ByVal value As Double) As Double
        Return Math.Round(value)
    End Function

    Friend Shared Function RoundValue22(ByVal value As Double) As Double
        Return Math.Round(value)
    End Function

    Friend Shared Function RoundValue3(ByVal value As Double) As Double
        Return Math.Round(value)
    End Function

    Friend Shared Function RoundValue32(ByVal value As Double) As Double
        Return Math.Round(value)
    End Function

    Friend Shared Function RoundValue4(ByVal value As Double) As Double
        Return Math.Round(value)
    End Function

    ''' <summary>
    ''' Math.Round rounds halves to the even neighbour. In TryFitText, 2 lines of height 13.25 give
    ''' 26.5, which becomes 26, while 3 lines of 14.5 give 43.5, which becomes 44.
    ''' </summary>
    Friend Shared Function RoundValue5(ByVal value As Double) As Double
        Return Math.Round(value)
    End Function

    ''' <summary>
    ''' Randomize with no argument reseeds the Visual Basic Rnd generator from the system timer.
    ''' </summary>
    Friend Shared Sub RandomizeSeed()
        Randomize()
    End Sub

    ''' <summary>
    ''' Random.Next returns a value from minValue up to maxValue minus 1. PrepareChoices passes 0
    ''' and parts.Length, so with 5 entries it draws 0 to 4 and never -1. Equal bounds return
    ''' minValue, and minValue above maxValue throws ArgumentOutOfRangeException.
    ''' </summary>
    Friend Shared Function RandomNext(ByVal rng As Object, ByVal minValue As Integer, ByVal maxValue As Integer) As Integer
        Return DirectCast(rng, Random).Next(minValue, maxValue)
    End Function

    ''' <summary>
    ''' StrComp returns -1, 0 or 1. textCompare True compares case-insensitively by culture, and
    ''' False compares binary. The B and C variants behave the same.
    ''' </summary>
    Friend Shared Function CompareStrings(ByVal left As Object, ByVal right As Object, ByVal textCompare As Boolean) As Integer
        Return StrComp(CStr(left), CStr(right), If(textCompare, CompareMethod.Text, CompareMethod.Binary))
    End Function

    Friend Shared Function CompareStringsB(ByVal left As Object, ByVal right As Object, ByVal textCompare As Boolean) As Integer
        Return StrComp(CStr(left), CStr(right), If(textCompare, CompareMethod.Text, CompareMethod.Binary))
    End Function

    Friend Shared Function CompareStringsC(ByVal left As Object, ByVal right As Object, ByVal textCompare As Boolean) As Integer
        Return StrComp(CStr(left), CStr(right), If(textCompare, CompareMethod.Text, CompareMethod.Binary))
    End Function

    ''' <summary>
    ''' Exactly one argument is passed, so the format may use only index 0. A {1} throws
    ''' FormatException. The three other format helpers behave the same.
    ''' </summary>
    Friend Shared Function FormatString(ByVal format As Object, ByVal value As Object) As Object
        Return String.Format(CStr(format), value)
    End Function

    Friend Shared Function FormatStringB(ByVal format As Object, ByVal value As Object) As Object
        Return String.Format(CStr(format), value)
    End Function

    Friend Shared Function FormatMessage(ByVal format As Object, ByVal value As Object) As Object
        Return String.Format(CStr(format), value)
    End Function

    Friend Shared Function FormatText(ByVal format As Object, ByVal value As Object) As Object
        Return String.Format(CStr(format), value)
    End Function

    ''' <summary>
    ''' All three message getters cast to Exception and return its Message.
    ''' </summary>
    Friend Shared Function GetExceptionText(ByVal ex As Object) As Object
        Return DirectCast(ex, Exception).Message
    End Function

    Friend Shared Function GetExceptionTextB(ByVal ex As Object) As Object
        Return DirectCast(ex, Exception).Message
    End Function

    Friend Shared Function GetExceptionMessage(ByVal ex As Object) As Object
        Return DirectCast(ex, Exception).Message
    End Function

    ''' <summary>
    ''' The four dialog helpers all call MessageDialogs.ShowInfo with CStr of text and caption, and
    ''' return its DialogResult.
    ''' </summary>
    Friend Shared Function ShowConfirmDialog(ByVal text As Object, ByVal caption As Object) As System.Windows.Forms.DialogResult
        Return Global.Common.MessageDialogs.ShowInfo(CStr(text), CStr(caption))
    End Function

    Friend Shared Function ShowConfirmDialogB(ByVal text As Object, ByVal caption As Object) As System.Windows.Forms.DialogResult
        Return Global.Common.MessageDialogs.ShowInfo(CStr(text), CStr(caption))
    End Function

    Friend Shared Function ShowMessageDialog(ByVal text As Object, ByVal caption As Object) As System.Windows.Forms.DialogResult
        Return Global.Common.MessageDialogs.ShowInfo(CStr(text), CStr(caption))
    End Function

    Friend Shared Function ShowAppMessage(ByVal text As Object, ByVal caption As Object) As System.Windows.Forms.DialogResult
        Return Global.Common.MessageDialogs.ShowInfo(CStr(text), CStr(caption))
    End Function

    ''' <summary>
    ''' Logs with sender and exception only. The three helpers below add a message string.
    ''' </summary>
    Friend Shared Sub LogError(ByVal sender As Object, ByVal ex As Object)
        Global.ErrorHandling2.ErrorReporter.LogError(sender, DirectCast(ex, Exception))
    End Sub

    Friend Shared Sub LogErrorWithContext(ByVal sender As Object, ByVal ex As Object, ByVal message As Object)
        Global.ErrorHandling2.ErrorReporter.LogError(sender, DirectCast(ex, Exception), CStr(message))
    End Sub

    Friend Shared Sub LogErrorContext(ByVal sender As Object, ByVal ex As Object, ByVal message As Object)
        Global.ErrorHandling2.ErrorReporter.LogError(sender, DirectCast(ex, Exception), CStr(message))
    End Sub

    Friend Shared Sub LogErrorWithDetail(ByVal sender As Object, ByVal ex As Object, ByVal message As Object)
        Global.ErrorHandling2.ErrorReporter.LogError(sender, DirectCast(ex, Exception), CStr(message))
    End Sub

    ''' <summary>
    ''' LogWarning, ReportError and ReportError2 all call ErrorReporter.ReportError, passing
    ''' showMessage through.
    ''' </summary>
    Friend Shared Sub LogWarning(ByVal ex As Object, ByVal showMessage As Boolean)
        Global.ErrorHandling2.ErrorReporter.ReportError(DirectCast(ex, Exception), showMessage)
    End Sub

    Friend Shared Sub ReportError(ByVal ex As Object, ByVal showMessage As Boolean)
        Global.ErrorHandling2.ErrorReporter.ReportError(DirectCast(ex, Exception), showMessage)
    End Sub

    Friend Shared Sub ReportError2(ByVal ex As Object, ByVal showMessage As Boolean)
        Global.ErrorHandling2.ErrorReporter.ReportError(DirectCast(ex, Exception), showMessage)
    End Sub

    Friend Shared Function GetStringLength3(ByVal text As Object) As Integer
        Return Len(CStr(text))
    End Function

    ''' <summary>
    ''' Len returns 0 for a Nothing string, so the length checks in PrepareChoices treat a missing
    ''' value as empty rather than failing.
    ''' </summary>
    Friend Shared Function StringLength(ByVal text As Object) As Integer
        Return Len(CStr(text))
    End Function

    ''' <summary>
    ''' CStr(Nothing) is Nothing, so trimming a Nothing value throws NullReferenceException.
    ''' PrepareChoices trims the card label and every split part through this helper.
    ''' </summary>
    Friend Shared Function TrimString(ByVal text As Object) As Object
        Return CStr(text).Trim()
    End Function

    Friend Shared Function IntToString(ByVal value As Integer) As Object
        Return CStr(value)
    End Function

    ''' <summary>
    ''' String.Replace replaces every occurrence, and an empty oldValue throws ArgumentException.
    ''' PrepareChoices chains four calls to strip the markers from a choice.
    ''' </summary>
    Friend Shared Function StringReplace(ByVal text As Object, ByVal oldValue As Object, ByVal newValue As Object) As Object
        Return CStr(text).Replace(CStr(oldValue), CStr(newValue))
    End Function

    ''' <summary>
    ''' PrepareChoices reads a choice's checked flag with this test before the markers are stripped.
    ''' </summary>
    Friend Shared Function StringStartsWith(ByVal text As Object, ByVal value As Object) As Boolean
        Return CStr(text).StartsWith(CStr(value))
    End Function

    Friend Shared Function StringEndsWith(ByVal text As Object, ByVal value As Object) As Boolean
        Return CStr(text).EndsWith(CStr(value))
    End Function

    ''' <summary>
    ''' Returns -1 when value is absent. The threshold tests in PrepareChoices (at least 2 or 3, or
    ''' above 1) therefore reject a missing marker as well as one too near the start.
    ''' </summary>
    Friend Shared Function StringIndexOf(ByVal text As Object, ByVal value As Object) As Integer
        Return CStr(text).IndexOf(CStr(value))
    End Function

    ''' <summary>
    ''' In PrepareChoices, a missing closing character makes this -1. The length passed to
    ''' SubstringRange is then 0 and the answer text becomes empty.
    ''' </summary>
    Friend Shared Function StringLastIndexOf(ByVal text As Object, ByVal value As Object) As Integer
        Return CStr(text).LastIndexOf(CStr(value))
    End Function

    ''' <summary>
    ''' startIndex must lie within the string, and for IndexOfInRange startIndex plus count must not
    ''' pass its end, or IndexOf throws ArgumentOutOfRangeException.
    ''' </summary>
    Friend Shared Function IndexOfFrom(ByVal text As Object, ByVal value As Object, ByVal startIndex As Integer) As Integer
        Return CStr(text).IndexOf(CStr(value), startIndex)
    End Function

    Friend Shared Function IndexOfInRange(ByVal text As Object, ByVal value As Object, ByVal startIndex As Integer, ByVal count As Integer) As Integer
        Return CStr(text).IndexOf(CStr(value), startIndex, count)
    End Function

    ''' <summary>
    ''' Remove and Insert return new strings and leave the input unchanged.
    ''' </summary>
    Friend Shared Function RemoveSubstring(ByVal text As Object, ByVal startIndex As Integer, ByVal count As Integer) As Object
        Return CStr(text).Remove(startIndex, count)
    End Function

    Friend Shared Function InsertSubstring(ByVal text As Object, ByVal startIndex As Integer, ByVal value As Object) As Object
        Return CStr(text).Insert(startIndex, CStr(value))
    End Function

    ''' <summary>
    ''' A negative or too large startIndex throws ArgumentOutOfRangeException.
    ''' </summary>
    Friend Shared Function SubstringFrom(ByVal text As Object, ByVal startIndex As Integer) As Object
        Return CStr(text).Substring(startIndex)
    End Function

    ''' <summary>
    ''' startIndex plus length must not exceed the string length. For example, with "{a}{b}" and a
    ''' start of 0, a last closing index of 5 gives length 6, the whole string.
    ''' </summary>
    Friend Shared Function SubstringRange(ByVal text As Object, ByVal startIndex As Integer, ByVal length As Integer) As Object
        Return CStr(text).Substring(startIndex, length)
    End Function

    ''' <summary>
    ''' String.Split keeps empty entries between adjacent separators. PrepareChoices trims and then
    ''' skips them by length.
    ''' </summary>
    Friend Shared Function SplitChars(ByVal text As Object, ByVal separators As Char()) As Object
        Return CStr(text).Split(separators)
    End Function

    ''' <summary>
    ''' TryFitText splits on single spaces here. Two adjacent spaces yield an empty word, which
    ''' still passes through the width loop.
    ''' </summary>
    Friend Shared Function SplitText(ByVal text As Object, ByVal separators As Char()) As Object
        Return CStr(text).Split(separators)
    End Function

    ''' <summary>
    ''' Strings.Split with limit -1 returns every piece. Empty input gives one empty element, and an
    ''' empty delimiter gives the whole input as one element. PrepareChoices passes
    ''' CompareMethod.Binary, so delimiters match case-sensitively.
    ''' </summary>
    Friend Shared Function SplitVisualBasic(ByVal text As Object, ByVal delimiter As Object, ByVal limit As Integer, ByVal compare As CompareMethod) As Object
        Return Strings.Split(CStr(text), CStr(delimiter), limit, compare)
    End Function

    ''' <summary>
    ''' String.Concat treats a Nothing part as empty, so a missing piece just drops out of the
    ''' result.
    ''' </summary>
    Friend Shared Function ConcatTwo(ByVal first As Object, ByVal second As Object) As Object
        Return String.Concat(CStr(first), CStr(second))
    End Function

    Friend Shared Function ConcatThree(ByVal first As Object, ByVal second As Object, ByVal third As Object) As Object
        Return String.Concat(CStr(first), CStr(second), CStr(third))
    End Function

    Friend Shared Function ConcatFour(ByVal first As Object, ByVal second As Object, ByVal third As Object, ByVal fourth As Object) As Object
        Return String.Concat(CStr(first), CStr(second), CStr(third), CStr(fourth))
    End Function

    Friend Shared Function ConvertCharToString(ByVal value As Char) As Object
        Return value.ToString()
    End Function

    ''' <summary>
    ''' ChrW maps a code to its character. PrepareChoices passes 13 and 10 to build the carriage
    ''' return and line feed used in its split separators.
    ''' </summary>
    Friend Shared Function ConvertIntToChar(ByVal value As Integer) As Char
        Return ChrW(value)
    End Function

    ''' <summary>
    ''' CChar keeps only the first character of the string. PrepareChoices builds its single split
    ''' separator this way.
    ''' </summary>
    Friend Shared Function ConvertToChar(ByVal value As Object) As Char
        Return CChar(CStr(value))
    End Function

    Friend Shared Function CopyArrayValues(ByVal source As Object, ByVal target As Object) As Object
        ' Copies target.Length items from the start of source. In PrepareChoices the target holds
        ' count items, so exactly the first count compacted entries survive. With count 0 nothing
        ' is copied, and a source shorter than the target throws ArgumentException.
        Array.Copy(DirectCast(source, Array), DirectCast(target, Array), DirectCast(target, Array).Length)
        ' Returns the filled target, not the source, so the caller's new array has the trimmed
        ' length.
        Return target
    End Function

    ''' <summary>
    ''' CBool turns a boxed Boolean back into a Boolean and Nothing into False. This suits a check
    ''' box Tag that PrepareChoices never set.
    ''' </summary>
    Friend Shared Function ToBooleanValue(ByVal value As Object) As Boolean
        Return CBool(value)
    End Function

End Class
End Namespace
