Namespace Quiz2
Partial Public Class QuizForm

    ' Call-site helpers of the new-card screen: each hands on to the control, property or method its
    ' name and its call site point at.

    ' Form control getters: name -> field.

    Friend Shared Function GetAnswerInput(ByVal form As Object) As Object
        ' Casts the Object argument back to QuizForm and returns its txtAnswer field itself, not
        ' the text in it. DirectCast throws InvalidCastException for any other type. A Nothing
        ' argument gets through the cast and then fails with NullReferenceException when the field
        ' is read. Because the method is Shared and sits inside QuizForm, it can read the form's
        ' fields whatever their access level.
        Return DirectCast(form, QuizForm).txtAnswer
    End Function

    Friend Shared Function GetAnswerText(ByVal form As Object) As Object
        ' Hands back the control object, not a string. To read what was typed, pass the result on
        ' to GetControlText or ReadControlText.
        Return DirectCast(form, QuizForm).txtAnswer
    End Function

    Friend Shared Function GetAnswerTextBox(ByVal form As Object) As Object
        ' Every getter from GetAnswerInput down to GetAnswerTextE returns this same txtAnswer
        ' instance, so a change made through one of them shows through all the others.
        Return DirectCast(form, QuizForm).txtAnswer
    End Function

    Friend Shared Function GetAnswerBox(ByVal form As Object) As Object
        ' Same txtAnswer field as the getters around it.
        Return DirectCast(form, QuizForm).txtAnswer
    End Function

    Friend Shared Function GetAnswerBox2(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer
    End Function

    Friend Shared Function GetAnswerBoxValue(ByVal form As Object) As Object
        ' Returns the control, not its value. Assigning a new object to the variable that receives
        ' it leaves the form's field untouched; only setting members on the returned control
        ' changes the screen.
        Return DirectCast(form, QuizForm).txtAnswer
    End Function

    Friend Shared Function GetAnswerControl(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer
    End Function

    Friend Shared Function GetAnswerField(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer
    End Function

    Friend Shared Function GetAnswerBoxContent(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer
    End Function

    Friend Shared Function GetAnswerBoxText(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer
    End Function

    Friend Shared Function GetAnswerTextA(ByVal form As Object) As Object
        ' Returns txtAnswer again; the letter suffixes A to E on these getters do not pick
        ' different controls.
        Return DirectCast(form, QuizForm).txtAnswer
    End Function

    Friend Shared Function GetAnswerTextB(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer
    End Function

    Friend Shared Function GetAnswerTextC(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer
    End Function

    Friend Shared Function GetAnswerTextD(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer
    End Function

    Friend Shared Function GetAnswerTextE(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer
    End Function

    Friend Shared Function GetQuestionInput(ByVal form As Object) As Object
        ' Question counterpart of the answer getters: reads the txtQuestion field, and each getter
        ' from GetQuestionInput to GetQuestionBoxValue returns that one field.
        Return DirectCast(form, QuizForm).txtQuestion
    End Function

    Friend Shared Function GetQuestionText(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtQuestion
    End Function

    Friend Shared Function GetQuestionTextBox(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtQuestion
    End Function

    Friend Shared Function GetQuestionBox(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtQuestion
    End Function

    Friend Shared Function GetQuestionBox2(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtQuestion
    End Function

    Friend Shared Function GetQuestionBoxText(ByVal form As Object) As Object
        ' Despite the word Text, the result is the txtQuestion control; chain it with
        ' GetControlText to get its string.
        Return DirectCast(form, QuizForm).txtQuestion
    End Function

    Friend Shared Function GetQuestionEntry(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtQuestion
    End Function

    Friend Shared Function GetQuestionField(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtQuestion
    End Function

    Friend Shared Function GetQuestionBoxText2(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtQuestion
    End Function

    Friend Shared Function GetQuestionBoxValue(ByVal form As Object) As Object
        ' Returns txtQuestion. Its text can be measured with GetTextLength on the result of
        ' GetControlText, which yields 0 for an empty box.
        Return DirectCast(form, QuizForm).txtQuestion
    End Function

    Friend Shared Function GetImageListHolder(ByVal form As Object) As Object
        ' Returns the ImageList1 component. Chained with GetImageListImages and then GetImageAt,
        ' it yields one stored image: form, then ImageList1, then Images, then the image at the
        ' given index.
        Return DirectCast(form, QuizForm).ImageList1
    End Function

    Friend Shared Function ReadAnswerImageList(ByVal form As Object) As Object
        ' Same ImageList1 instance as GetImageListHolder.
        Return DirectCast(form, QuizForm).ImageList1
    End Function

    Friend Shared Function GetInsertSoundButton(ByVal form As Object) As Object
        ' Returns cmdInsertSound. The image button helpers further down cast their argument to
        ' Controls.ImageButton, so they accept this result only when the field holds that type.
        Return DirectCast(form, QuizForm).cmdInsertSound
    End Function

    Friend Shared Function GetInsertSoundButton2(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).cmdInsertSound
    End Function

    Friend Shared Function GetInsertPictureButton2(ByVal form As Object) As Object
        ' Returns cmdInsertPicture; it follows the same casting rule as the sound button getters.
        Return DirectCast(form, QuizForm).cmdInsertPicture
    End Function

    Friend Shared Function GetMainMenu2(ByVal form As Object) As Object
        ' Returns the MainMenu1 field. Showing it as the form's menu bar is a separate step
        ' through AttachMenu or one of its siblings, which set Form.Menu.
        Return DirectCast(form, QuizForm).MainMenu1
    End Function

    Friend Shared Function GetMainMenu3(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).MainMenu1
    End Function

    Friend Shared Function GetMainMenuHolder(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).MainMenu1
    End Function

    Friend Shared Function GetMainMenuItem(ByVal form As Object) As Object
        ' Returns the whole MainMenu1 menu, not a single menu item; GetMenuItems2 reaches its
        ' items.
        Return DirectCast(form, QuizForm).MainMenu1
    End Function

    Friend Shared Function GetMenuBar(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).MainMenu1
    End Function

    Friend Shared Function GetMenuContainer(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).MainMenu1
    End Function

    Friend Shared Function GetMainMenuCopy(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).MainMenu1
    End Function

    Friend Shared Function GetMediaPanel(ByVal form As Object) As Object
        ' Returns the panMC field, the same panel whose Visible flag HasPendingWork tests.
        Return DirectCast(form, QuizForm).panMC
    End Function

    Friend Shared Function GetMainPanel(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).panMC
    End Function

    Friend Shared Function GetMainPanelRef(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).panMC
    End Function

    Friend Shared Function GetPanelContainer(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).panMC
    End Function

    Friend Shared Function GetPanelHost(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).panMC
    End Function

    Friend Shared Function GetMainPanelHandle(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).panMC
    End Function

    Friend Shared Function GetMainPanelItem(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).panMC
    End Function

    Friend Shared Function GetPanMCA(ByVal form As Object) As Object
        ' The suffixes A, B and C on these panel getters all reach the one panMC field.
        Return DirectCast(form, QuizForm).panMC
    End Function

    Friend Shared Function GetPanMCB(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).panMC
    End Function

    Friend Shared Function GetPanMCC(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).panMC
    End Function

    Friend Shared Function ReadMultipleChoicePanel(ByVal form As Object) As Object
        ' Returns panMC; SetChoicePanelVisible and ToggleChoicePanel act on the form itself, while
        ' this getter lets a caller read or set the panel's own members.
        Return DirectCast(form, QuizForm).panMC
    End Function

    Friend Shared Function GetNumOfCardsLabel(ByVal form As Object) As Object
        ' Returns lblNumOfCards. A count text can be built with FormatText and written with
        ' SetControlText; for example, the format "{0}" with 12 gives "12".
        Return DirectCast(form, QuizForm).lblNumOfCards
    End Function

    Friend Shared Function GetCardCountLabel(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).lblNumOfCards
    End Function

    Friend Shared Function GetCardCountLabelValue(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).lblNumOfCards
    End Function

    Friend Shared Function GetSubjectLessonControl(ByVal form As Object) As Object
        ' Returns lblSubjectLesson; GetSubjectLessonLabel below returns the same field.
        Return DirectCast(form, QuizForm).lblSubjectLesson
    End Function

    Friend Shared Function GetSubjectLessonLabel(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).lblSubjectLesson
    End Function

    Friend Shared Function GetQuestionDescLabel(ByVal form As Object) As Object
        ' Returns lblQuestion, the label field, which is distinct from the txtQuestion input
        ' control.
        Return DirectCast(form, QuizForm).lblQuestion
    End Function

    Friend Shared Function GetAnswerDescLabel(ByVal form As Object) As Object
        ' Returns lblAnswer, the label field, which is distinct from the txtAnswer input control.
        Return DirectCast(form, QuizForm).lblAnswer
    End Function

    Friend Shared Function GetLevelLabel(ByVal form As Object) As Object
        ' Returns the lblLevel field.
        Return DirectCast(form, QuizForm).lblLevel
    End Function

    Friend Shared Function GetPicInputControl(ByVal form As Object) As Object
        ' Returns picInput. GetPictureImage2 and SetPictureImage2 cast their argument to
        ' PictureBox, so they work on this result only if the field has that type.
        Return DirectCast(form, QuizForm).picInput
    End Function

    Friend Shared Function GetInputImage(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).picInput
    End Function

    Friend Shared Function GetInputPicture(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).picInput
    End Function

    Friend Shared Function GetInputPicture2(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).picInput
    End Function

    Friend Shared Function GetInputPictureRef(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).picInput
    End Function

    Friend Shared Function GetInputPictureValue(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).picInput
    End Function

    Friend Shared Function GetPicInput2(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).picInput
    End Function

    Friend Shared Function GetQuestionImage(ByVal form As Object) As Object
        ' Returns picInputQ, a separate field from picInput. Every getter from GetQuestionImage to
        ' GetPicInputQ2 reaches it.
        Return DirectCast(form, QuizForm).picInputQ
    End Function

    Friend Shared Function GetQuestionPicture(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).picInputQ
    End Function

    Friend Shared Function GetInputQuestionPicture(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).picInputQ
    End Function

    Friend Shared Function GetInputQuestionPictureRef(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).picInputQ
    End Function

    Friend Shared Function GetInputQuestionPictureValue(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).picInputQ
    End Function

    Friend Shared Function GetPicInputQ2(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).picInputQ
    End Function

    Friend Shared Function GetPlaySoundButton2(ByVal form As Object) As Object
        ' Returns cmdPlaySound; the suffixes 2, 3, A and B2 all lead to this one field.
        Return DirectCast(form, QuizForm).cmdPlaySound
    End Function

    Friend Shared Function GetPlaySoundButton3(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).cmdPlaySound
    End Function

    Friend Shared Function GetPlaySoundButtonA(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).cmdPlaySound
    End Function

    Friend Shared Function GetPlaySoundButtonB2(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).cmdPlaySound
    End Function

    Friend Shared Function GetRemoveSoundButton2(ByVal form As Object) As Object
        ' Returns cmdRemoveSound; each of the four variants here reads the same field.
        Return DirectCast(form, QuizForm).cmdRemoveSound
    End Function

    Friend Shared Function GetRemoveSoundButton3(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).cmdRemoveSound
    End Function

    Friend Shared Function GetRemoveSoundButtonA(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).cmdRemoveSound
    End Function

    Friend Shared Function GetRemoveSoundButtonB2(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).cmdRemoveSound
    End Function

    Friend Shared Function GetRemovePictureButton2(ByVal form As Object) As Object
        ' Returns cmdRemovePicture.
        Return DirectCast(form, QuizForm).cmdRemovePicture
    End Function

    Friend Shared Function GetRemovePictureButtonA(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).cmdRemovePicture
    End Function

    Friend Shared Function GetRemovePictureButtonB2(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).cmdRemovePicture
    End Function

    Friend Shared Function GetShowPictureButton2(ByVal form As Object) As Object
        ' Returns cmdShowPicture; the four variants are interchangeable.
        Return DirectCast(form, QuizForm).cmdShowPicture
    End Function

    Friend Shared Function GetShowPictureButtonA(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).cmdShowPicture
    End Function

    Friend Shared Function GetShowPictureButtonB2(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).cmdShowPicture
    End Function

    Friend Shared Function GetShowPictureButtonRef(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).cmdShowPicture
    End Function

    Friend Shared Function GetInputPanel(ByVal form As Object) As Object
        ' Returns whatever AssignInputPanel last stored in InputPanel1, or the field's value from
        ' form setup if AssignInputPanel has not run.
        Return DirectCast(form, QuizForm).InputPanel1
    End Function

    Friend Shared Function GetInputPanelHandle(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).InputPanel1
    End Function

    Friend Shared Function GetAnswerBox1(ByVal form As Object) As Object
        ' Returns txtAnswer1. Each numbered box from txtAnswer1 to txtAnswer8 is its own field,
        ' unlike the un-numbered txtAnswer.
        Return DirectCast(form, QuizForm).txtAnswer1
    End Function

    Friend Shared Function GetAnswerBox1Value(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer1
    End Function

    Friend Shared Function GetAnswerText1A(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer1
    End Function

    Friend Shared Function GetAnswerText1B(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer1
    End Function

    Friend Shared Function GetAnswerText1C(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer1
    End Function

    Friend Shared Function GetAnswerText1D(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer1
    End Function

    Friend Shared Function GetAnswerText1E(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer1
    End Function

    Friend Shared Function ReadAnswerBox1(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer1
    End Function

    Friend Shared Function GetAnswerBox22(ByVal form As Object) As Object
        ' Returns txtAnswer2, whereas GetAnswerBox2 further up returns txtAnswer. Choose between
        ' them by the field read, not by the digits in the name.
        Return DirectCast(form, QuizForm).txtAnswer2
    End Function

    Friend Shared Function GetAnswerBox2Value(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer2
    End Function

    Friend Shared Function GetAnswerText2A(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer2
    End Function

    Friend Shared Function GetAnswerText2B(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer2
    End Function

    Friend Shared Function GetAnswerText2C(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer2
    End Function

    Friend Shared Function GetAnswerText2D(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer2
    End Function

    Friend Shared Function ReadAnswerBox2(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer2
    End Function

    Friend Shared Function FetchAnswerBox2(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer2
    End Function

    Friend Shared Function GetAnswerBox3(ByVal form As Object) As Object
        ' Returns txtAnswer3; all eight getters in this group read the same field.
        Return DirectCast(form, QuizForm).txtAnswer3
    End Function

    Friend Shared Function GetAnswerBox3Value(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer3
    End Function

    Friend Shared Function GetAnswerText3A(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer3
    End Function

    Friend Shared Function GetAnswerText3B(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer3
    End Function

    Friend Shared Function GetAnswerText3C(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer3
    End Function

    Friend Shared Function GetAnswerText3D(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer3
    End Function

    Friend Shared Function ReadAnswerBox3(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer3
    End Function

    Friend Shared Function FetchAnswerBox3(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer3
    End Function

    Friend Shared Function GetAnswerBox4(ByVal form As Object) As Object
        ' Returns txtAnswer4.
        Return DirectCast(form, QuizForm).txtAnswer4
    End Function

    Friend Shared Function GetAnswerBox4Value(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer4
    End Function

    Friend Shared Function GetAnswerText4A(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer4
    End Function

    Friend Shared Function GetAnswerText4B(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer4
    End Function

    Friend Shared Function GetAnswerText4C(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer4
    End Function

    Friend Shared Function GetAnswerText4D(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer4
    End Function

    Friend Shared Function ReadAnswerBox4(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer4
    End Function

    Friend Shared Function FetchAnswerBox4(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer4
    End Function

    Friend Shared Function GetAnswerBox5(ByVal form As Object) As Object
        ' Returns txtAnswer5; the group from GetAnswerBox5 to FetchAnswerBox5 shares the field.
        Return DirectCast(form, QuizForm).txtAnswer5
    End Function

    Friend Shared Function GetAnswerText5A(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer5
    End Function

    Friend Shared Function GetAnswerText5B(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer5
    End Function

    Friend Shared Function GetAnswerText5C(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer5
    End Function

    Friend Shared Function GetAnswerText5D(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer5
    End Function

    Friend Shared Function GetAnswerText5E(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer5
    End Function

    Friend Shared Function ReadAnswerBox5(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer5
    End Function

    Friend Shared Function FetchAnswerBox5(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer5
    End Function

    Friend Shared Function GetAnswerBox6(ByVal form As Object) As Object
        ' Returns txtAnswer6.
        Return DirectCast(form, QuizForm).txtAnswer6
    End Function

    Friend Shared Function GetAnswerText6A(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer6
    End Function

    Friend Shared Function GetAnswerText6B(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer6
    End Function

    Friend Shared Function GetAnswerText6C(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer6
    End Function

    Friend Shared Function GetAnswerText6D(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer6
    End Function

    Friend Shared Function GetAnswerText6E(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer6
    End Function

    Friend Shared Function ReadAnswerBox6(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer6
    End Function

    Friend Shared Function FetchAnswerBox6(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer6
    End Function

    Friend Shared Function GetAnswerBox7(ByVal form As Object) As Object
        ' Returns txtAnswer7.
        Return DirectCast(form, QuizForm).txtAnswer7
    End Function

    Friend Shared Function GetAnswerText7A(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer7
    End Function

    Friend Shared Function GetAnswerText7B(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer7
    End Function

    Friend Shared Function GetAnswerText7C(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer7
    End Function

    Friend Shared Function GetAnswerText7D(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer7
    End Function

    Friend Shared Function GetAnswerText7E(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer7
    End Function

    Friend Shared Function ReadAnswerBox7(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer7
    End Function

    Friend Shared Function FetchAnswerBox7(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer7
    End Function

    Friend Shared Function GetAnswerBox8(ByVal form As Object) As Object
        ' Returns txtAnswer8, the last of the numbered answer boxes.
        Return DirectCast(form, QuizForm).txtAnswer8
    End Function

    Friend Shared Function GetAnswerText8A(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer8
    End Function

    Friend Shared Function GetAnswerText8B(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer8
    End Function

    Friend Shared Function GetAnswerText8C(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer8
    End Function

    Friend Shared Function GetAnswerText8D(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer8
    End Function

    Friend Shared Function GetAnswerText8E(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer8
    End Function

    Friend Shared Function ReadAnswerBox8(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer8
    End Function

    Friend Shared Function FetchAnswerBox8(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer8
    End Function

    Friend Shared Function GetAnswerCheckBox1(ByVal form As Object) As Object
        ' Returns chkAnswer1. Pass it to GetChecked or SetChecked, which cast to CheckBox, to read
        ' or change its tick.
        Return DirectCast(form, QuizForm).chkAnswer1
    End Function

    Friend Shared Function GetAnswerCheck1A(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).chkAnswer1
    End Function

    Friend Shared Function GetAnswerCheck1B(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).chkAnswer1
    End Function

    Friend Shared Function GetAnswerCheck1C(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).chkAnswer1
    End Function

    Friend Shared Function ReadAnswerCheck1(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).chkAnswer1
    End Function

    Friend Shared Function PeekAnswerCheck1(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).chkAnswer1
    End Function

    Friend Shared Function GetAnswerCheck2A(ByVal form As Object) As Object
        ' Returns chkAnswer2; the group has no GetAnswerCheckBox2, only the lettered variants and
        ' ReadAnswerCheck2.
        Return DirectCast(form, QuizForm).chkAnswer2
    End Function

    Friend Shared Function GetAnswerCheck2B(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).chkAnswer2
    End Function

    Friend Shared Function GetAnswerCheck2C(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).chkAnswer2
    End Function

    Friend Shared Function ReadAnswerCheck2(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).chkAnswer2
    End Function

    Friend Shared Function GetAnswerCheck3A(ByVal form As Object) As Object
        ' Returns chkAnswer3.
        Return DirectCast(form, QuizForm).chkAnswer3
    End Function

    Friend Shared Function GetAnswerCheck3B(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).chkAnswer3
    End Function

    Friend Shared Function GetAnswerCheck3C(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).chkAnswer3
    End Function

    Friend Shared Function ReadAnswerCheck3(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).chkAnswer3
    End Function

    Friend Shared Function GetAnswerCheck4A(ByVal form As Object) As Object
        ' Returns chkAnswer4.
        Return DirectCast(form, QuizForm).chkAnswer4
    End Function

    Friend Shared Function GetAnswerCheck4B(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).chkAnswer4
    End Function

    Friend Shared Function GetAnswerCheck4C(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).chkAnswer4
    End Function

    Friend Shared Function ReadAnswerCheck4(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).chkAnswer4
    End Function

    Friend Shared Function GetAnswerCheck5A(ByVal form As Object) As Object
        ' Returns chkAnswer5.
        Return DirectCast(form, QuizForm).chkAnswer5
    End Function

    Friend Shared Function GetAnswerCheck5B(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).chkAnswer5
    End Function

    Friend Shared Function GetAnswerCheck5C(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).chkAnswer5
    End Function

    Friend Shared Function ReadAnswerCheck5(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).chkAnswer5
    End Function

    Friend Shared Function GetAnswerCheck6A(ByVal form As Object) As Object
        ' Returns chkAnswer6.
        Return DirectCast(form, QuizForm).chkAnswer6
    End Function

    Friend Shared Function GetAnswerCheck6B(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).chkAnswer6
    End Function

    Friend Shared Function GetAnswerCheck6C(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).chkAnswer6
    End Function

    Friend Shared Function ReadAnswerCheck6(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).chkAnswer6
    End Function

    Friend Shared Function GetAnswerCheck7A(ByVal form As Object) As Object
        ' Returns chkAnswer7.
        Return DirectCast(form, QuizForm).chkAnswer7
    End Function

    Friend Shared Function GetAnswerCheck7B(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).chkAnswer7
    End Function

    Friend Shared Function GetAnswerCheck7C(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).chkAnswer7
    End Function

    Friend Shared Function ReadAnswerCheck7(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).chkAnswer7
    End Function

    Friend Shared Function GetAnswerCheck8A(ByVal form As Object) As Object
        ' Returns chkAnswer8.
        Return DirectCast(form, QuizForm).chkAnswer8
    End Function

    Friend Shared Function GetAnswerCheck8B(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).chkAnswer8
    End Function

    Friend Shared Function GetAnswerCheck8C(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).chkAnswer8
    End Function

    Friend Shared Function ReadAnswerCheck8(ByVal form As Object) As Object
        ' Last checkbox getter; chkAnswer1 to chkAnswer8 pair by number with txtAnswer1 to
        ' txtAnswer8.
        Return DirectCast(form, QuizForm).chkAnswer8
    End Function

    ' Form steps: name|(extra param)|method call.

    Friend Shared Sub ApplyLpkFlag(ByVal form As Object, ByVal value As Boolean)
        ' Passes the flag straight to the form's SetWaitCursor; RunStepK makes the identical call.
        DirectCast(form, QuizForm).SetWaitCursor(value)
    End Sub

    Friend Shared Sub RunStepK(ByVal form As Object, ByVal value As Boolean)
        ' Same call as ApplyLpkFlag, so either may be used.
        DirectCast(form, QuizForm).SetWaitCursor(value)
    End Sub

    Friend Shared Sub CloseForm(ByVal form As Object)
        ' Calls only StopPlayback and does not close the window; CloseWindow further down is the
        ' helper that calls Form.Close.
        DirectCast(form, QuizForm).StopPlayback()
    End Sub

    Friend Shared Sub CloseFormNow(ByVal form As Object)
        DirectCast(form, QuizForm).StopPlayback()
    End Sub

    Friend Shared Sub CloseFormSafely(ByVal form As Object)
        ' Identical to CloseForm: StopPlayback is the only call.
        DirectCast(form, QuizForm).StopPlayback()
    End Sub

    Friend Shared Sub ShutDownForm(ByVal form As Object)
        DirectCast(form, QuizForm).StopPlayback()
    End Sub

    Friend Shared Sub IsCaptureReady(ByVal form As Object)
        ' A Sub that returns nothing despite its name; it stops playback exactly as CloseForm
        ' does.
        DirectCast(form, QuizForm).StopPlayback()
    End Sub

    Friend Shared Sub RunLokStep(ByVal form As Object)
        ' Runs the form's InitializeButtons once per call; no other helper here routes to it.
        DirectCast(form, QuizForm).InitializeButtons()
    End Sub

    Friend Shared Sub RunLpeStep(ByVal form As Object)
        ' Calls ClearMediaFields; RunLpeStepAgain and RunStepE make the same call.
        DirectCast(form, QuizForm).ClearMediaFields()
    End Sub

    Friend Shared Sub RunLpeStepAgain(ByVal form As Object)
        DirectCast(form, QuizForm).ClearMediaFields()
    End Sub

    Friend Shared Sub RunStepE(ByVal form As Object)
        DirectCast(form, QuizForm).ClearMediaFields()
    End Sub

    Friend Shared Sub RunLptStep(ByVal form As Object)
        ' Calls SetUpChoiceBoxes; RunStepTwo is the other route to it.
        DirectCast(form, QuizForm).SetUpChoiceBoxes()
    End Sub

    Friend Shared Sub RunStepTwo(ByVal form As Object)
        DirectCast(form, QuizForm).SetUpChoiceBoxes()
    End Sub

    Friend Shared Sub RunLpvStep(ByVal form As Object)
        ' Calls ResetInputFields; RunStepV and RunStepFour are the same.
        DirectCast(form, QuizForm).ResetInputFields()
    End Sub

    Friend Shared Sub RunStepV(ByVal form As Object)
        DirectCast(form, QuizForm).ResetInputFields()
    End Sub

    Friend Shared Sub RunStepFour(ByVal form As Object)
        DirectCast(form, QuizForm).ResetInputFields()
    End Sub

    Friend Shared Sub RunLqoStep(ByVal form As Object)
        ' Calls ApplyPointOffsets; RunStepQ and RunStepThree make the same call.
        DirectCast(form, QuizForm).ApplyPointOffsets()
    End Sub

    Friend Shared Sub RunStepQ(ByVal form As Object)
        DirectCast(form, QuizForm).ApplyPointOffsets()
    End Sub

    Friend Shared Sub RunStepThree(ByVal form As Object)
        DirectCast(form, QuizForm).ApplyPointOffsets()
    End Sub

    Friend Shared Sub SetCardIndex(ByVal form As Object, ByVal batch As Integer)
        ' Hands the integer straight to LoadRows unchanged; RunStepI below is identical.
        DirectCast(form, QuizForm).LoadRows(batch)
    End Sub

    Friend Shared Sub RunStepI(ByVal form As Object, ByVal batch As Integer)
        DirectCast(form, QuizForm).LoadRows(batch)
    End Sub

    Friend Shared Sub SetLowState(ByVal form As Object, ByVal value As Boolean)
        ' Passes the Boolean to OpenMedia; this is the only route here to that method.
        DirectCast(form, QuizForm).OpenMedia(value)
    End Sub

    Friend Shared Sub SetLpuState(ByVal form As Object, ByVal value As Boolean)
        ' Forwards the flag to SetChoicePanelVisible, as SetStepEnabled also does.
        DirectCast(form, QuizForm).SetChoicePanelVisible(value)
    End Sub

    Friend Shared Sub SetStepEnabled(ByVal form As Object, ByVal value As Boolean)
        DirectCast(form, QuizForm).SetChoicePanelVisible(value)
    End Sub

    Friend Shared Sub RefreshHint(ByVal form As Object)
        ' Calls SubmitCurrentRecord despite the name, so each call submits once more.
        DirectCast(form, QuizForm).SubmitCurrentRecord()
    End Sub

    Friend Shared Sub RunStepOne(ByVal form As Object)
        ' Calls ToggleChoicePanel, so two calls in a row hand the panel two toggles.
        DirectCast(form, QuizForm).ToggleChoicePanel()
    End Sub

    Friend Shared Function HasPendingWork(ByVal form As Object) As Boolean
        ' Returns True at once when panMC is hidden, and OrElse then skips CopyChoicesToAnswer
        ' entirely. Only when the panel is visible does the copy run, and its Boolean becomes the
        ' result. For example, a hidden panel gives True with no copy, while a visible panel whose
        ' copy returns False gives False.
        Return Not DirectCast(form, QuizForm).panMC.Visible OrElse DirectCast(form, QuizForm).CopyChoicesToAnswer()
    End Function

    ' Generic control helpers.

    Friend Shared Function GetControlHeight2(ByVal control As Object) As Integer
        ' Plain outer Height of any Control, a Form included; GetControlHeightValue is the variant
        ' that reads a form's client area.
        Return DirectCast(control, System.Windows.Forms.Control).Height
    End Function

    Friend Shared Function GetControlHeight3(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Height
    End Function

    ' The layout reads the form's size as on the device, where a form has no frame: its client area.
    Friend Shared Function GetControlHeightValue(ByVal control As Object) As Integer
        ' Form is tested first because a Form is also a Control; without the TypeOf check this
        ' would return the outer height including any frame. For example, a form 320 high with a
        ' 268-high client area yields 268, while any other control yields its plain Height.
        Return If(TypeOf control Is System.Windows.Forms.Form, DirectCast(control, System.Windows.Forms.Form).ClientSize.Height, DirectCast(control, System.Windows.Forms.Control).Height)
    End Function

    Friend Shared Function PeekControlHeight(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Height
    End Function

    Friend Shared Function ReadControlHeight(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Height
    End Function

    Friend Shared Function GetControlWidth2(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Width
    End Function

    Friend Shared Function GetControlWidth3(ByVal control As Object) As Integer
        ' Width counterpart of GetControlHeightValue: a Form gives ClientSize.Width and any other
        ' control its outer Width. GetControlWidth2 above always gives the outer Width.
        Return If(TypeOf control Is System.Windows.Forms.Form, DirectCast(control, System.Windows.Forms.Form).ClientSize.Width, DirectCast(control, System.Windows.Forms.Control).Width)
    End Function

    Friend Shared Function GetControlTop(ByVal control As Object) As Integer
        ' Top is measured from the top edge of the parent's client area, not from the screen.
        Return DirectCast(control, System.Windows.Forms.Control).Top
    End Function

    Friend Shared Function GetControlTopValue(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Top
    End Function

    Friend Shared Function PeekControlTop(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Top
    End Function

    Friend Shared Function ReadControlTop(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Top
    End Function

    Friend Shared Function GetControlLeft(ByVal control As Object) As Integer
        ' Left is measured from the parent's client area, like Top.
        Return DirectCast(control, System.Windows.Forms.Control).Left
    End Function

    Friend Shared Function GetControlBottom(ByVal control As Object) As Integer
        ' Bottom equals Top plus Height; for example, Top 10 with Height 30 gives 40. It is
        ' read-only, so moving a control goes through SetControlTop.
        Return DirectCast(control, System.Windows.Forms.Control).Bottom
    End Function

    Friend Shared Function GetControlLocation2(ByVal control As Object) As System.Drawing.Point
        ' Location is a Point value, so changing the copy returned here does not move the control;
        ' use SetControlLocation2 for that.
        Return DirectCast(control, System.Windows.Forms.Control).Location
    End Function

    Friend Shared Function GetControlSize2(ByVal control As Object) As System.Drawing.Size
        Return DirectCast(control, System.Windows.Forms.Control).Size
    End Function

    Friend Shared Function GetControlTag(ByVal control As Object) As Object
        ' Returns whatever object was last stored through SetControlTag2 or SetControlTagValue, or
        ' Nothing if none was.
        Return DirectCast(control, System.Windows.Forms.Control).Tag
    End Function

    Friend Shared Function GetControlTag2(ByVal control As Object) As Object
        Return DirectCast(control, System.Windows.Forms.Control).Tag
    End Function

    Friend Shared Function GetControlTagValue(ByVal control As Object) As Object
        Return DirectCast(control, System.Windows.Forms.Control).Tag
    End Function

    Friend Shared Function GetControlText(ByVal control As Object) As String
        ' Reads Control.Text; for a text box this is the typed content, and for a label its
        ' caption.
        Return DirectCast(control, System.Windows.Forms.Control).Text
    End Function

    Friend Shared Function GetControlText2(ByVal control As Object) As String
        Return DirectCast(control, System.Windows.Forms.Control).Text
    End Function

    Friend Shared Function GetTextA(ByVal control As Object) As String
        Return DirectCast(control, System.Windows.Forms.Control).Text
    End Function

    Friend Shared Function GetTextB(ByVal control As Object) As String
        Return DirectCast(control, System.Windows.Forms.Control).Text
    End Function

    Friend Shared Function ReadControlText(ByVal control As Object) As String
        Return DirectCast(control, System.Windows.Forms.Control).Text
    End Function

    Friend Shared Function GetControlBackColor(ByVal control As Object) As System.Drawing.Color
        ' Returns the control's BackColor; GetBackColor below is the same read.
        Return DirectCast(control, System.Windows.Forms.Control).BackColor
    End Function

    Friend Shared Function GetBackColor(ByVal control As Object) As System.Drawing.Color
        Return DirectCast(control, System.Windows.Forms.Control).BackColor
    End Function

    Friend Shared Function GetControlFont(ByVal control As Object) As System.Drawing.Font
        ' Returns the Font object the control uses, not a copy; MeasureTextSize accepts it
        ' directly.
        Return DirectCast(control, System.Windows.Forms.Control).Font
    End Function

    Friend Shared Function GetFont(ByVal control As Object) As System.Drawing.Font
        Return DirectCast(control, System.Windows.Forms.Control).Font
    End Function

    Friend Shared Function ReadControlFont(ByVal control As Object) As System.Drawing.Font
        Return DirectCast(control, System.Windows.Forms.Control).Font
    End Function

    Friend Shared Function IsControlFocused(ByVal control As Object) As Boolean
        ' True only while this control itself holds keyboard focus.
        Return DirectCast(control, System.Windows.Forms.Control).Focused
    End Function

    Friend Shared Function IsFocusedControl(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Focused
    End Function

    Friend Shared Function IsInputFocused(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Focused
    End Function

    Friend Shared Function IsQuestionControlFocused(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Focused
    End Function

    Friend Shared Function IsControlVisible(ByVal control As Object) As Boolean
        ' Visible reads False whenever a parent is hidden, even if the control's own flag was set
        ' True.
        Return DirectCast(control, System.Windows.Forms.Control).Visible
    End Function

    Friend Shared Function IsControlVisible2(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Visible
    End Function

    Friend Shared Function IsControlShown(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Visible
    End Function

    Friend Shared Function CheckVisibility(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Visible
    End Function

    Friend Shared Function IsQuestionImageVisible(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Visible
    End Function

    Friend Shared Function IsControlVisibleFlag(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Visible
    End Function

    Friend Shared Function IsVisibleA(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Visible
    End Function

    Friend Shared Function IsVisibleB(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Visible
    End Function

    Friend Shared Function IsVisibleC(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Visible
    End Function

    Friend Shared Function FocusControl(ByVal control As Object) As Boolean
        ' Returns True when focus was set; it returns False when the control cannot take focus,
        ' for instance while hidden or disabled.
        Return DirectCast(control, System.Windows.Forms.Control).Focus()
    End Function

    Friend Shared Function FocusControl3(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Focus()
    End Function

    Friend Shared Function FocusControl4(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Focus()
    End Function

    Friend Shared Function FocusControl5(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Focus()
    End Function

    Friend Shared Function FocusControlNow(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Focus()
    End Function

    Friend Shared Function GetAutoScrollMargin(ByVal control As Object) As System.Drawing.Size
        ' The cast is to ScrollableControl, so passing a control that does not derive from it
        ' throws InvalidCastException.
        Return DirectCast(control, System.Windows.Forms.ScrollableControl).AutoScrollMargin
    End Function

    Friend Shared Function GetVerticalScrollBarWidth() As Integer
        ' A system metric in pixels; it can be subtracted from a client width to leave room for a
        ' vertical scroll bar.
        Return System.Windows.Forms.SystemInformation.VerticalScrollBarWidth
    End Function

    Friend Shared Function GetChecked(ByVal checkBox As Object) As Boolean
        ' Reads CheckBox.Checked; the argument must be a CheckBox such as one returned by the
        ' chkAnswer getters.
        Return DirectCast(checkBox, System.Windows.Forms.CheckBox).Checked
    End Function

    Friend Shared Sub SetControlBackground(ByVal control As Object, ByVal value As System.Drawing.Color)
        ' Sets BackColor; SetBackColor is identical, and GetThemeColor or the fixed colours below
        ' supply values.
        DirectCast(control, System.Windows.Forms.Control).BackColor = value
    End Sub

    Friend Shared Sub SetBackColor(ByVal control As Object, ByVal value As System.Drawing.Color)
        DirectCast(control, System.Windows.Forms.Control).BackColor = value
    End Sub

    Friend Shared Sub SetControlForeground(ByVal control As Object, ByVal value As System.Drawing.Color)
        ' Sets ForeColor, the colour used for the control's text.
        DirectCast(control, System.Windows.Forms.Control).ForeColor = value
    End Sub

    Friend Shared Sub SetControlFont(ByVal control As Object, ByVal value As System.Drawing.Font)
        ' Replaces the control's Font; the font can come from GetControlFont on another control.
        DirectCast(control, System.Windows.Forms.Control).Font = value
    End Sub

    Friend Shared Sub SetFont(ByVal control As Object, ByVal value As System.Drawing.Font)
        DirectCast(control, System.Windows.Forms.Control).Font = value
    End Sub

    Friend Shared Sub SetControlTabIndex(ByVal control As Object, ByVal value As Integer)
        ' Sets TabIndex, which orders keyboard focus among siblings; lower numbers are reached
        ' first.
        DirectCast(control, System.Windows.Forms.Control).TabIndex = value
    End Sub

    Friend Shared Sub SetControlTabIndex2(ByVal control As Object, ByVal value As Integer)
        DirectCast(control, System.Windows.Forms.Control).TabIndex = value
    End Sub

    Friend Shared Sub SetTabIndexA(ByVal control As Object, ByVal value As Integer)
        DirectCast(control, System.Windows.Forms.Control).TabIndex = value
    End Sub

    Friend Shared Sub SetTabIndexB(ByVal control As Object, ByVal value As Integer)
        DirectCast(control, System.Windows.Forms.Control).TabIndex = value
    End Sub

    Friend Shared Sub SetTabStop(ByVal control As Object, ByVal value As Boolean)
        ' With TabStop False, the Tab key skips the control, though Focus can still reach it.
        DirectCast(control, System.Windows.Forms.Control).TabStop = value
    End Sub

    Friend Shared Sub SetControlText(ByVal control As Object, ByVal value As Object)
        ' CStr turns numbers into text (5 becomes "5"). A Nothing value sets Text to Nothing,
        ' which the control shows as empty.
        DirectCast(control, System.Windows.Forms.Control).Text = CStr(value)
    End Sub

    Friend Shared Sub SetControlCaption(ByVal control As Object, ByVal value As Object)
        DirectCast(control, System.Windows.Forms.Control).Text = CStr(value)
    End Sub

    Friend Shared Sub SetControlText2(ByVal control As Object, ByVal value As Object)
        DirectCast(control, System.Windows.Forms.Control).Text = CStr(value)
    End Sub

    Friend Shared Sub SetControlCaption2(ByVal control As Object, ByVal value As Object)
        DirectCast(control, System.Windows.Forms.Control).Text = CStr(value)
    End Sub

    Friend Shared Sub SetTextA(ByVal control As Object, ByVal value As Object)
        DirectCast(control, System.Windows.Forms.Control).Text = CStr(value)
    End Sub

    Friend Shared Sub SetTextB(ByVal control As Object, ByVal value As Object)
        DirectCast(control, System.Windows.Forms.Control).Text = CStr(value)
    End Sub

    Friend Shared Sub SetControlVisible2(ByVal control As Object, ByVal value As Boolean)
        ' Sets the control's own Visible flag; it still shows only while all its parents are
        ' visible.
        DirectCast(control, System.Windows.Forms.Control).Visible = value
    End Sub

    Friend Shared Sub SetControlVisible3(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Control).Visible = value
    End Sub

    Friend Shared Sub ShowOrHideControl(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Control).Visible = value
    End Sub

    Friend Shared Sub SetVisible(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Control).Visible = value
    End Sub

    Friend Shared Sub SetControlHeight2(ByVal control As Object, ByVal value As Integer)
        ' Sets the outer Height; the four height setters here are interchangeable.
        DirectCast(control, System.Windows.Forms.Control).Height = value
    End Sub

    Friend Shared Sub SetControlHeight3(ByVal control As Object, ByVal value As Integer)
        DirectCast(control, System.Windows.Forms.Control).Height = value
    End Sub

    Friend Shared Sub ApplyControlHeight(ByVal control As Object, ByVal value As Integer)
        DirectCast(control, System.Windows.Forms.Control).Height = value
    End Sub

    Friend Shared Sub AssignControlHeight(ByVal control As Object, ByVal value As Integer)
        DirectCast(control, System.Windows.Forms.Control).Height = value
    End Sub

    Friend Shared Sub SetControlWidth2(ByVal control As Object, ByVal value As Integer)
        DirectCast(control, System.Windows.Forms.Control).Width = value
    End Sub

    Friend Shared Sub SetControlWidth3(ByVal control As Object, ByVal value As Integer)
        DirectCast(control, System.Windows.Forms.Control).Width = value
    End Sub

    Friend Shared Sub SetControlTop(ByVal control As Object, ByVal value As Integer)
        ' Moves the control vertically within its parent; Height is kept, so Bottom moves by the
        ' same amount.
        DirectCast(control, System.Windows.Forms.Control).Top = value
    End Sub

    Friend Shared Sub SetControlTopValue(ByVal control As Object, ByVal value As Integer)
        DirectCast(control, System.Windows.Forms.Control).Top = value
    End Sub

    Friend Shared Sub AssignControlTop(ByVal control As Object, ByVal value As Integer)
        DirectCast(control, System.Windows.Forms.Control).Top = value
    End Sub

    Friend Shared Sub SetControlLeft(ByVal control As Object, ByVal value As Integer)
        ' Moves the control horizontally within its parent.
        DirectCast(control, System.Windows.Forms.Control).Left = value
    End Sub

    Friend Shared Sub SetControlLocation2(ByVal control As Object, ByVal value As System.Drawing.Point)
        ' Sets Top and Left together in one assignment from a Point.
        DirectCast(control, System.Windows.Forms.Control).Location = value
    End Sub

    Friend Shared Sub SetControlLocation3(ByVal control As Object, ByVal value As System.Drawing.Point)
        DirectCast(control, System.Windows.Forms.Control).Location = value
    End Sub

    Friend Shared Sub SetControlSize2(ByVal control As Object, ByVal value As System.Drawing.Size)
        ' Sets Width and Height together in one assignment from a Size.
        DirectCast(control, System.Windows.Forms.Control).Size = value
    End Sub

    Friend Shared Sub SetControlTag2(ByVal control As Object, ByVal value As Object)
        ' Stores any object in Tag; the GetControlTag family reads it back unchanged.
        DirectCast(control, System.Windows.Forms.Control).Tag = value
    End Sub

    Friend Shared Sub SetControlTagValue(ByVal control As Object, ByVal value As Object)
        DirectCast(control, System.Windows.Forms.Control).Tag = value
    End Sub

    Friend Shared Sub BringControlForward(ByVal control As Object)
        ' Moves the control to the top of its parent's z-order, so it draws over overlapping
        ' siblings.
        DirectCast(control, System.Windows.Forms.Control).BringToFront()
    End Sub

    Friend Shared Sub BringControlToFront2(ByVal control As Object)
        DirectCast(control, System.Windows.Forms.Control).BringToFront()
    End Sub

    Friend Shared Sub BringToFrontA(ByVal control As Object)
        DirectCast(control, System.Windows.Forms.Control).BringToFront()
    End Sub

    Friend Shared Sub BringToFrontB(ByVal control As Object)
        DirectCast(control, System.Windows.Forms.Control).BringToFront()
    End Sub

    Friend Shared Sub HideControl2(ByVal control As Object)
        ' Hide has the same effect as setting Visible to False.
        DirectCast(control, System.Windows.Forms.Control).Hide()
    End Sub

    Friend Shared Sub RefreshControl(ByVal control As Object)
        ' Refresh invalidates the control and repaints it at once, rather than waiting for the
        ' next paint message.
        DirectCast(control, System.Windows.Forms.Control).Refresh()
    End Sub

    Friend Shared Sub RefreshControl2(ByVal control As Object)
        DirectCast(control, System.Windows.Forms.Control).Refresh()
    End Sub

    Friend Shared Sub SelectAllText(ByVal textBox As Object)
        ' The cast is to TextBoxBase, so only text boxes are accepted here.
        DirectCast(textBox, System.Windows.Forms.TextBoxBase).SelectAll()
    End Sub

    Friend Shared Sub SetSelectionStart(ByVal textBox As Object, ByVal value As Integer)
        ' Setting the start to the text's length, for example 4 for "test", puts the caret after
        ' the last character.
        DirectCast(textBox, System.Windows.Forms.TextBoxBase).SelectionStart = value
    End Sub

    Friend Shared Sub SetChecked(ByVal checkBox As Object, ByVal value As Boolean)
        ' Setting Checked to a new value raises the checkbox's CheckedChanged event; setting the
        ' same value raises nothing.
        DirectCast(checkBox, System.Windows.Forms.CheckBox).Checked = value
    End Sub

    Friend Shared Sub AssignScrollPosition(ByVal control As Object, ByVal value As System.Drawing.Point)
        ' Set with positive offsets: assigning (0, 50) scrolls 50 pixels down, and reading
        ' AutoScrollPosition back gives (0, -50).
        DirectCast(control, System.Windows.Forms.ScrollableControl).AutoScrollPosition = value
    End Sub

    Friend Shared Sub SetFormControlBox(ByVal form As Object, ByVal value As Boolean)
        ' ControlBox decides whether the form's title bar shows its system buttons at all.
        DirectCast(form, System.Windows.Forms.Form).ControlBox = value
    End Sub

    Friend Shared Sub SetFormMinimizeBox(ByVal form As Object, ByVal value As Boolean)
        ' On the device, MinimizeBox True shows the X button that minimises the form, and False
        ' shows an OK button that closes it.
        DirectCast(form, System.Windows.Forms.Form).MinimizeBox = value
    End Sub

    Friend Shared Sub AssignMenu(ByVal form As Object, ByVal menu As Object)
        ' Sets the menu bar the form displays. Passing Nothing gets through DirectCast and removes
        ' the menu bar.
        DirectCast(form, System.Windows.Forms.Form).Menu = DirectCast(menu, System.Windows.Forms.MainMenu)
    End Sub

    Friend Shared Sub AssignFormMenu(ByVal form As Object, ByVal menu As Object)
        DirectCast(form, System.Windows.Forms.Form).Menu = DirectCast(menu, System.Windows.Forms.MainMenu)
    End Sub

    Friend Shared Sub AttachFormMenu(ByVal form As Object, ByVal menu As Object)
        DirectCast(form, System.Windows.Forms.Form).Menu = DirectCast(menu, System.Windows.Forms.MainMenu)
    End Sub

    Friend Shared Sub AttachMenu(ByVal form As Object, ByVal menu As Object)
        DirectCast(form, System.Windows.Forms.Form).Menu = DirectCast(menu, System.Windows.Forms.MainMenu)
    End Sub

    Friend Shared Sub SetFormMenu2(ByVal form As Object, ByVal menu As Object)
        ' Identical to AttachMenu: it sets Form.Menu.
        DirectCast(form, System.Windows.Forms.Form).Menu = DirectCast(menu, System.Windows.Forms.MainMenu)
    End Sub

    Friend Shared Sub SetFormMenu3(ByVal form As Object, ByVal menu As Object)
        DirectCast(form, System.Windows.Forms.Form).Menu = DirectCast(menu, System.Windows.Forms.MainMenu)
    End Sub

    Friend Shared Sub SetMainMenuRef(ByVal form As Object, ByVal menu As Object)
        DirectCast(form, System.Windows.Forms.Form).Menu = DirectCast(menu, System.Windows.Forms.MainMenu)
    End Sub

    Friend Shared Sub AssignMainMenu(ByVal form As Object, ByVal menu As Object)
        ' Only stores the menu in the MainMenu1 field and does not show it. A following call to
        ' one of the Form.Menu setters attaches it to the form.
        DirectCast(form, QuizForm).MainMenu1 = DirectCast(menu, System.Windows.Forms.MainMenu)
    End Sub

    Friend Shared Sub AssignInputPanel(ByVal form As Object, ByVal panel As Object)
        ' Replaces the InputPanel1 field; later calls to GetInputPanel and GetInputPanelHandle
        ' return this new object.
        DirectCast(form, QuizForm).InputPanel1 = DirectCast(panel, Microsoft.WindowsCE.Forms.InputPanel)
    End Sub

    Friend Shared Sub CloseWindow(ByVal form As Object)
        ' Form.Close raises the closing events and, when not cancelled, closes the form. It does
        ' not call StopPlayback on its own.
        DirectCast(form, System.Windows.Forms.Form).Close()
    End Sub

    Friend Shared Function GetMenuItems2(ByVal menu As Object) As Object
        ' Returns the live MenuItemCollection of a menu, such as the result of GetMainMenu2, ready
        ' for ClearMenuItems.
        Return DirectCast(menu, System.Windows.Forms.Menu).MenuItems
    End Function

    Friend Shared Sub ClearMenuItems(ByVal items As Object)
        ' Removes every item from the collection at once; clearing an already empty collection
        ' does nothing.
        DirectCast(items, System.Windows.Forms.Menu.MenuItemCollection).Clear()
    End Sub

    ' Image button.

    Friend Shared Sub SetSoundButtonState(ByVal button As Object, ByVal value As Boolean)
        ' Sets Enabled on an ImageButton; the four setters here are interchangeable.
        DirectCast(button, Controls.ImageButton).Enabled = value
    End Sub

    Friend Shared Sub ApplyStateFlag(ByVal button As Object, ByVal value As Boolean)
        DirectCast(button, Controls.ImageButton).Enabled = value
    End Sub

    Friend Shared Sub SetMediaEnabledA(ByVal button As Object, ByVal value As Boolean)
        DirectCast(button, Controls.ImageButton).Enabled = value
    End Sub

    Friend Shared Sub SetMediaEnabledB(ByVal button As Object, ByVal value As Boolean)
        DirectCast(button, Controls.ImageButton).Enabled = value
    End Sub

    Friend Shared Function IsSoundButtonActive(ByVal button As Object) As Boolean
        ' Reads back the Enabled flag set through SetSoundButtonState or its siblings.
        Return DirectCast(button, Controls.ImageButton).Enabled
    End Function

    Friend Shared Function IsMediaReadyA(ByVal button As Object) As Boolean
        Return DirectCast(button, Controls.ImageButton).Enabled
    End Function

    Friend Shared Function IsMediaReadyB(ByVal button As Object) As Boolean
        Return DirectCast(button, Controls.ImageButton).Enabled
    End Function

    Friend Shared Sub DisplayImage(ByVal button As Object, ByVal image As Object)
        ' Gives the button a new Image; a Nothing image passes the cast unchanged.
        DirectCast(button, Controls.ImageButton).Image = DirectCast(image, System.Drawing.Image)
    End Sub

    ' Pictures and images.

    Friend Shared Function GetPictureImage2(ByVal picture As Object) As Object
        ' Returns the PictureBox's current Image, or Nothing when none is set.
        Return DirectCast(picture, System.Windows.Forms.PictureBox).Image
    End Function

    Friend Shared Function GetPictureImageA(ByVal picture As Object) As Object
        Return DirectCast(picture, System.Windows.Forms.PictureBox).Image
    End Function

    Friend Shared Function GetPictureImageB2(ByVal picture As Object) As Object
        Return DirectCast(picture, System.Windows.Forms.PictureBox).Image
    End Function

    Friend Shared Sub SetPictureImage2(ByVal picture As Object, ByVal image As Object)
        ' Assigns the image to the PictureBox; Nothing clears it.
        DirectCast(picture, System.Windows.Forms.PictureBox).Image = DirectCast(image, System.Drawing.Image)
    End Sub

    Friend Shared Function GetImageWidth2(ByVal image As Object) As Integer
        ' Width of the image in pixels; GetImageHeight2 gives the height the same way.
        Return DirectCast(image, System.Drawing.Image).Width
    End Function

    Friend Shared Function GetImageHeight2(ByVal image As Object) As Integer
        Return DirectCast(image, System.Drawing.Image).Height
    End Function

    Friend Shared Function GetImageListImages(ByVal imageList As Object) As Object
        ' Returns the ImageCollection of an ImageList, which GetImageAt and ReadImageAt index
        ' into.
        Return DirectCast(imageList, System.Windows.Forms.ImageList).Images
    End Function

    Friend Shared Function ReadImageCollection(ByVal imageList As Object) As Object
        Return DirectCast(imageList, System.Windows.Forms.ImageList).Images
    End Function

    Friend Shared Function GetImageAt(ByVal images As Object, ByVal index As Integer) As Object
        ' Index runs from 0 to Count minus 1; a value outside that range throws.
        Return DirectCast(images, System.Windows.Forms.ImageList.ImageCollection)(index)
    End Function

    Friend Shared Function ReadImageAt(ByVal images As Object, ByVal index As Integer) As Object
        Return DirectCast(images, System.Windows.Forms.ImageList.ImageCollection)(index)
    End Function

    Friend Shared Function CreateGraphicsFromImage(ByVal image As Object) As System.Drawing.Graphics
        ' Returns a new Graphics that draws onto the image; the caller owns it and should Dispose
        ' it when done.
        Return System.Drawing.Graphics.FromImage(DirectCast(image, System.Drawing.Image))
    End Function

    Friend Shared Function MeasureTextSize(ByVal graphics As Object, ByVal text As Object, ByVal font As Object) As System.Drawing.SizeF
        ' Returns a SizeF in pixels with a fractional part. RoundValue can turn, for example, a
        ' width of 57.6 into 58.
        Return DirectCast(graphics, System.Drawing.Graphics).MeasureString(CStr(text), DirectCast(font, System.Drawing.Font))
    End Function

    Friend Shared Function GetFontStyle(ByVal font As Object) As System.Drawing.FontStyle
        ' FontStyle is a flag set, so a bold italic font yields Bold Or Italic together.
        Return DirectCast(font, System.Drawing.Font).Style
    End Function

    ' Screen.

    Friend Shared Function GetPrimaryScreen() As Object
        ' Returns the primary Screen; GetScreenBounds and GetScreenWorkingArea read its
        ' rectangles.
        Return System.Windows.Forms.Screen.PrimaryScreen
    End Function

    Friend Shared Function GetPrimaryScreen3() As Object
        Return System.Windows.Forms.Screen.PrimaryScreen
    End Function

    Friend Shared Function GetPrimaryScreen4() As Object
        Return System.Windows.Forms.Screen.PrimaryScreen
    End Function

    Friend Shared Function GetScreenBounds(ByVal screen As Object) As System.Drawing.Rectangle
        ' Bounds covers the whole display, including areas the system reserves.
        Return DirectCast(screen, System.Windows.Forms.Screen).Bounds
    End Function

    Friend Shared Function GetScreenBounds2(ByVal screen As Object) As System.Drawing.Rectangle
        Return DirectCast(screen, System.Windows.Forms.Screen).Bounds
    End Function

    Friend Shared Function GetScreenBounds3(ByVal screen As Object) As System.Drawing.Rectangle
        Return DirectCast(screen, System.Windows.Forms.Screen).Bounds
    End Function

    Friend Shared Function GetScreenWorkingArea(ByVal screen As Object) As System.Drawing.Rectangle
        ' WorkingArea excludes system-reserved areas such as a taskbar, so it can be smaller than
        ' Bounds.
        Return DirectCast(screen, System.Windows.Forms.Screen).WorkingArea
    End Function

    Friend Shared Function GetScreenOrientation2() As Microsoft.WindowsCE.Forms.ScreenOrientation
        ' Reports the current display rotation as Angle0, Angle90, Angle180 or Angle270.
        Return Microsoft.WindowsCE.Forms.SystemSettings.ScreenOrientation
    End Function

    Friend Shared Function GetScreenOrientation3() As Microsoft.WindowsCE.Forms.ScreenOrientation
        Return Microsoft.WindowsCE.Forms.SystemSettings.ScreenOrientation
    End Function

    ' Colours, cursors.

    Friend Shared Function GetThemeColor() As System.Drawing.Color
        ' Hands on the background colour that ErrorHandling2.ErrorReporter provides for forms.
        Return ErrorHandling2.ErrorReporter.GetFormBackColor()
    End Function

    Friend Shared Function GetDarkOrangeColor() As System.Drawing.Color
        ' A fixed library colour; GetWhiteColor and GetTransparentColor below work the same way.
        Return System.Drawing.Color.DarkOrange
    End Function

    Friend Shared Function GetWhiteColor() As System.Drawing.Color
        Return System.Drawing.Color.White
    End Function

    Friend Shared Function GetTransparentColor() As System.Drawing.Color
        Return System.Drawing.Color.Transparent
    End Function

    Friend Shared Function GetWaitCursor() As System.Windows.Forms.Cursor
        ' Returns the hourglass cursor object, which only takes effect once it is handed to
        ' SetCurrentCursor.
        Return System.Windows.Forms.Cursors.WaitCursor
    End Function

    Friend Shared Function GetDefaultCursor() As System.Windows.Forms.Cursor
        Return System.Windows.Forms.Cursors.Default
    End Function

    Friend Shared Sub SetCurrentCursor(ByVal cursor As Object)
        ' A typical pair is SetCurrentCursor with GetWaitCursor before long work, then
        ' SetCurrentCursor with GetDefaultCursor afterwards.
        System.Windows.Forms.Cursor.Current = DirectCast(cursor, System.Windows.Forms.Cursor)
    End Sub

    Friend Shared Sub ShowCursor()
        ' Shows the mouse cursor; ShowCursor and HideCursor act on the cursor for the whole
        ' application.
        System.Windows.Forms.Cursor.Show()
    End Sub

    Friend Shared Sub HideCursor()
        ' Hides the cursor until ShowCursor is called.
        System.Windows.Forms.Cursor.Hide()
    End Sub

    ' Input panel.

    Friend Shared Function IsInputPanelEnabled(ByVal panel As Object) As Boolean
        ' Reports whether the soft input panel is currently shown.
        Return DirectCast(panel, Microsoft.WindowsCE.Forms.InputPanel).Enabled
    End Function

    Friend Shared Sub SetInputPanelEnabled(ByVal panel As Object, ByVal value As Boolean)
        ' Setting Enabled to True shows the soft input panel, and False hides it.
        DirectCast(panel, Microsoft.WindowsCE.Forms.InputPanel).Enabled = value
    End Sub

    Friend Shared Function GetInputPanelBounds(ByVal panel As Object) As System.Drawing.Rectangle
        ' The panel's rectangle in screen coordinates. For example, with a 320-high screen and
        ' Bounds.Top at 240, the bottom 80 pixels are covered while it is shown.
        Return DirectCast(panel, Microsoft.WindowsCE.Forms.InputPanel).Bounds
    End Function

    ' Text.

    Friend Shared Function GetTextLength(ByVal text As Object) As Integer
        ' Len returns 0 when CStr gives Nothing, so an empty or Nothing text both count as 0
        ' characters.
        Return Len(CStr(text))
    End Function

    Friend Shared Function GetTextLength2(ByVal text As Object) As Integer
        Return Len(CStr(text))
    End Function

    Friend Shared Function GetTextLengthA(ByVal text As Object) As Integer
        Return Len(CStr(text))
    End Function

    Friend Shared Function GetTextLengthB(ByVal text As Object) As Integer
        Return Len(CStr(text))
    End Function

    Friend Shared Function GetTextLengthC(ByVal text As Object) As Integer
        Return Len(CStr(text))
    End Function

    Friend Shared Function GetTextLengthD(ByVal text As Object) As Integer
        Return Len(CStr(text))
    End Function

    Friend Shared Function GetTrimmedLength(ByVal text As Object) As Integer
        ' Counts every character as given, leading and trailing spaces included; for example, "
        ' ab " gives 5.
        Return Len(CStr(text))
    End Function

    Friend Shared Function MeasureText(ByVal text As Object) As Integer
        ' Returns a character count, not a pixel size; MeasureTextSize gives sizes in pixels.
        Return Len(CStr(text))
    End Function

    Friend Shared Function TrimText(ByVal text As Object) As String
        ' Removes leading and trailing white space; a Nothing argument throws
        ' NullReferenceException because Trim is called on it.
        Return CStr(text).Trim()
    End Function

    Friend Shared Function TrimText2(ByVal text As Object) As String
        Return CStr(text).Trim()
    End Function

    Friend Shared Function TrimText3(ByVal text As Object) As String
        Return CStr(text).Trim()
    End Function

    Friend Shared Function ToLowerText(ByVal text As Object) As String
        ' Lowercases using the current culture's rules.
        Return CStr(text).ToLower()
    End Function

    Friend Shared Function ToStringValue(ByVal value As Object) As String
        ' Calls ToString on the object itself, so Nothing throws NullReferenceException.
        Return value.ToString()
    End Function

    Friend Shared Function FormatText(ByVal format As Object, ByVal value As Object) As String
        ' Fills the {0} placeholder with the value; for example, the format "{0} cards" with 5
        ' gives "5 cards". A format with {1} throws FormatException, because only one argument is
        ' supplied.
        Return String.Format(CStr(format), value)
    End Function

    Friend Shared Function FormatText2(ByVal format As Object, ByVal value As Object) As String
        Return String.Format(CStr(format), value)
    End Function

    Friend Shared Function CompareTextValues(ByVal first As Object, ByVal second As Object, ByVal ignoreCase As Boolean) As Integer
        ' Returns a negative number, zero or a positive number. With ignoreCase True, "abc" and
        ' "ABC" compare as 0.
        Return String.Compare(CStr(first), CStr(second), ignoreCase)
    End Function

    Friend Shared Function FindTextIndex(ByVal text As Object, ByVal value As Object, ByVal startIndex As Integer) As Integer
        ' Returns -1 when the value is not found. For example, "banana" searched for "an" from
        ' index 2 gives 3, and a start past the end throws.
        Return CStr(text).IndexOf(CStr(value), startIndex)
    End Function

    Friend Shared Function FindTextIndexInRange(ByVal text As Object, ByVal value As Object, ByVal startIndex As Integer, ByVal count As Integer) As Integer
        ' Searches only the count characters from startIndex onward. For example, "banana" with
        ' "an", start 2 and count 2 looks only at "na" and gives -1.
        Return CStr(text).IndexOf(CStr(value), startIndex, count)
    End Function

    Friend Shared Function RemoveTextRange(ByVal text As Object, ByVal startIndex As Integer, ByVal count As Integer) As String
        ' Returns a new string without count characters from startIndex on; for example, "banana"
        ' with start 1 and count 2 gives "bana".
        Return CStr(text).Remove(startIndex, count)
    End Function

    Friend Shared Function InsertTextAt(ByVal text As Object, ByVal startIndex As Integer, ByVal value As Object) As String
        ' Returns a new string with the value inserted before startIndex; for example, "bana" with
        ' start 1 and "an" gives "banana".
        Return CStr(text).Insert(startIndex, CStr(value))
    End Function

    Friend Shared Function ConcatTwoStrings(ByVal first As Object, ByVal second As Object) As Object
        ' The & operator treats a Nothing string as empty, so "a" with Nothing gives "a". The
        ' result comes back typed as Object.
        Return CStr(first) & CStr(second)
    End Function

    Friend Shared Function ConcatFourStrings(ByVal first As Object, ByVal second As Object, ByVal third As Object, ByVal fourth As Object) As Object
        ' Joins four texts in order; each Nothing counts as empty.
        Return CStr(first) & CStr(second) & CStr(third) & CStr(fourth)
    End Function

    Friend Shared Function GetErrorMessage(ByVal ex As Object) As String
        ' Returns Exception.Message.
        Return DirectCast(ex, System.Exception).Message
    End Function

    ' Numbers, time, files, threads.

    Friend Shared Function RoundValue(ByVal value As Double) As Double
        ' Math.Round on a Double rounds halves to the nearest even number: 2.5 gives 2 and 3.5
        ' gives 4. All four rounding helpers behave this way.
        Return System.Math.Round(value)
    End Function

    Friend Shared Function RoundValue2(ByVal value As Double) As Double
        Return System.Math.Round(value)
    End Function

    Friend Shared Function RoundValueAlt(ByVal value As Double) As Double
        Return System.Math.Round(value)
    End Function

    Friend Shared Function RoundToWhole(ByVal value As Double) As Double
        Return System.Math.Round(value)
    End Function

    Friend Shared Function GetVbNow() As Date
        ' DateAndTime.Now gives the same local time as DateTime.Now in GetCurrentTime.
        Return Microsoft.VisualBasic.DateAndTime.Now
    End Function

    Friend Shared Function GetCurrentTime() As Date
        Return System.DateTime.Now
    End Function

    Friend Shared Function FileExists2(ByVal path As Object) As Boolean
        ' File.Exists returns False, rather than throwing, for an empty or Nothing path, for a
        ' missing file, and when the path cannot be checked.
        Return System.IO.File.Exists(CStr(path))
    End Function

    Friend Shared Function FileExistsAt(ByVal path As Object) As Boolean
        Return System.IO.File.Exists(CStr(path))
    End Function

    Friend Shared Sub PauseThread(ByVal milliseconds As Integer)
        ' Blocks the calling thread for the given milliseconds; on the form's thread, the screen
        ' stops responding for that time.
        System.Threading.Thread.Sleep(milliseconds)
    End Sub

    Friend Shared Sub SleepThread(ByVal milliseconds As Integer)
        System.Threading.Thread.Sleep(milliseconds)
    End Sub

    Friend Shared Sub SleepMilliseconds2(ByVal milliseconds As Integer)
        System.Threading.Thread.Sleep(milliseconds)
    End Sub

    Friend Shared Sub CollectMemory()
        ' Forces a garbage collection. Objects with finalizers are only queued here;
        ' WaitForFinalizers lets those run.
        System.GC.Collect()
    End Sub

    Friend Shared Sub WaitForFinalizers()
        ' Blocks until the finalizer queue is empty, so calling it after CollectMemory lets
        ' objects found in that collection finish their finalizers.
        System.GC.WaitForPendingFinalizers()
    End Sub

    ' Data table.

    Friend Shared Function GetTableRows(ByVal table As Object) As Object
        ' Returns the DataTable's live row collection, for example from the table that
        ' GetDeckEntryAt returns.
        Return DirectCast(table, System.Data.DataTable).Rows
    End Function

    Friend Shared Function GetRowCount(ByVal rows As Object) As Integer
        ' Row count; 0 for an empty table, in which case GetRowAt has no valid index.
        Return DirectCast(rows, System.Data.DataRowCollection).Count
    End Function

    Friend Shared Function GetRowAt(ByVal rows As Object, ByVal index As Integer) As System.Data.DataRow
        ' Rows are numbered from 0 to Count minus 1; any other index throws
        ' IndexOutOfRangeException.
        Return DirectCast(rows, System.Data.DataRowCollection)(index)
    End Function

    Friend Shared Function GetRowField(ByVal row As Object, ByVal index As Integer) As Object
        ' Reads a column by its ordinal; a database null comes back as DBNull.Value, not Nothing.
        Return DirectCast(row, System.Data.DataRow)(index)
    End Function

    ' Messages and errors.

    Friend Shared Function ShowMessage2(ByVal text As Object, ByVal caption As Object) As System.Windows.Forms.DialogResult
        ' Shows a modal box with one OK button and waits until it is dismissed. The next three
        ' helpers make the same call.
        Return System.Windows.Forms.MessageBox.Show(CStr(text), CStr(caption))
    End Function

    Friend Shared Function ShowConfirmation(ByVal text As Object, ByVal caption As Object) As System.Windows.Forms.DialogResult
        Return System.Windows.Forms.MessageBox.Show(CStr(text), CStr(caption))
    End Function

    Friend Shared Function ShowNotice(ByVal text As Object, ByVal caption As Object) As System.Windows.Forms.DialogResult
        Return System.Windows.Forms.MessageBox.Show(CStr(text), CStr(caption))
    End Function

    Friend Shared Function ShowWarning(ByVal text As Object, ByVal caption As Object) As System.Windows.Forms.DialogResult
        Return System.Windows.Forms.MessageBox.Show(CStr(text), CStr(caption))
    End Function

    Friend Shared Sub HandleFault(ByVal source As Object, ByVal ex As Object, ByVal showMessage As Boolean)
        ' The exception goes through DirectCast, so an object that is not an Exception throws
        ' InvalidCastException before Report is reached.
        ErrorHandling2.ErrorReporter.Report(source, DirectCast(ex, System.Exception), showMessage)
    End Sub

    Friend Shared Sub ReportFault(ByVal source As Object, ByVal ex As Object, ByVal showMessage As Boolean)
        ErrorHandling2.ErrorReporter.Report(source, DirectCast(ex, System.Exception), showMessage)
    End Sub

    Friend Shared Sub ReportFaultDetails(ByVal source As Object, ByVal ex As Object, ByVal showMessage As Boolean)
        ErrorHandling2.ErrorReporter.Report(source, DirectCast(ex, System.Exception), showMessage)
    End Sub

    Friend Shared Sub ReportFaultSummary(ByVal source As Object, ByVal ex As Object, ByVal showMessage As Boolean)
        ErrorHandling2.ErrorReporter.Report(source, DirectCast(ex, System.Exception), showMessage)
    End Sub

    Friend Shared Sub ReportTaskFault(ByVal source As Object, ByVal ex As Object, ByVal showMessage As Boolean)
        ErrorHandling2.ErrorReporter.Report(source, DirectCast(ex, System.Exception), showMessage)
    End Sub

    Friend Shared Sub LogFault(ByVal ex As Object, ByVal showMessage As Boolean)
        ' Same cast as HandleFault, but calls ReportError without a source object.
        ErrorHandling2.ErrorReporter.ReportError(DirectCast(ex, System.Exception), showMessage)
    End Sub

    Friend Shared Sub LogFaultFlag(ByVal ex As Object, ByVal showMessage As Boolean)
        ErrorHandling2.ErrorReporter.ReportError(DirectCast(ex, System.Exception), showMessage)
    End Sub

    Friend Shared Sub LogExceptionA(ByVal ex As Object, ByVal showMessage As Boolean)
        ErrorHandling2.ErrorReporter.ReportError(DirectCast(ex, System.Exception), showMessage)
    End Sub

    Friend Shared Sub LogExceptionB(ByVal ex As Object, ByVal showMessage As Boolean)
        ErrorHandling2.ErrorReporter.ReportError(DirectCast(ex, System.Exception), showMessage)
    End Sub

    Friend Shared Sub LogErrorRecord(ByVal source As Object, ByVal ex As Object)
        ' Calls ReportErrorFromSender with the source and the exception, and passes no display
        ' flag.
        ErrorHandling2.ErrorReporter.ReportErrorFromSender(source, DirectCast(ex, System.Exception))
    End Sub

    Friend Shared Sub LogErrorRecordAlt(ByVal source As Object, ByVal ex As Object)
        ErrorHandling2.ErrorReporter.ReportErrorFromSender(source, DirectCast(ex, System.Exception))
    End Sub

    ' Data operations.

    Friend Shared Function GetCurrentCard(ByVal data As Object) As String
        ' Returns the result of GetLessonTitle from the data object.
        Return DirectCast(data, Interop.DataOperations).GetLessonTitle()
    End Function

    Friend Shared Function GetCardAlg(ByVal data As Object) As Object
        ' Returns whatever GetCurrentBinding gives, typed as Object.
        Return DirectCast(data, Interop.DataOperations).GetCurrentBinding()
    End Function

    Friend Shared Function GetCardTotal(ByVal data As Object) As Integer
        ' Returns the answer font size from GetAnswerFontSize.
        Return DirectCast(data, Interop.DataOperations).GetAnswerFontSize()
    End Function

    Friend Shared Function GetCardCount(ByVal data As Object) As Integer
        ' Returns the question font size from GetQuestionFontSize.
        Return DirectCast(data, Interop.DataOperations).GetQuestionFontSize()
    End Function

    Friend Shared Sub SetMeterActive(ByVal data As Object, ByVal value As Boolean)
        ' Passes the flag to SetIsReadOnly on the data object.
        DirectCast(data, Interop.DataOperations).SetIsReadOnly(value)
    End Sub

    Friend Shared Function GetDeckEntryAt(ByVal data As Object, ByVal lessonId As Integer) As System.Data.DataTable
        ' Returns a DataTable for the lesson, which chains with GetTableRows, GetRowCount,
        ' GetRowAt and GetRowField to read single fields.
        Return DirectCast(data, Interop.DataOperations).GetLessonCards(lessonId)
    End Function

    Friend Shared Function CountDeckEntries(ByVal data As Object, ByVal card As Object) As Integer
        ' Casts the argument to Domain.Card, passes it to AddCard and returns the Integer AddCard
        ' gives back.
        Return DirectCast(data, Interop.DataOperations).AddCard(DirectCast(card, Domain.Card))
    End Function

    Friend Shared Function QueryDeckByName(ByVal data As Object, ByVal path As Object, ByVal showErrors As Boolean) As String
        ' An empty or Nothing path returns "" at once, because the If operator evaluates only the
        ' chosen branch and ImportSound is never called. Any other path goes to ImportSound with
        ' the showErrors flag.
        Return If(Len(CStr(path)) = 0, "", DirectCast(data, Interop.DataOperations).ImportSound(CStr(path), showErrors))
    End Function

    Friend Shared Function QueryDeckByNameAlt(ByVal data As Object, ByVal path As Object, ByVal showErrors As Boolean) As String
        ' Passes the path straight to ImportPicture with no empty check, unlike QueryDeckByName.
        Return DirectCast(data, Interop.DataOperations).ImportPicture(CStr(path), showErrors)
    End Function

    ' Media player (wmplib stand-in) and playback session.

    Friend Shared Sub SetMediaUrl(ByVal player As Object, ByVal url As Object)
        ' Assigns the text to the player's URL property.
        DirectCast(player, WMPLib.WindowsMediaPlayer).URL = CStr(url)
    End Sub

    Friend Shared Function GetMediaControls2(ByVal player As Object) As Object
        ' Returns the player's controls object, which PlayMedia and StopMedia cast to
        ' IWMPControls.
        Return DirectCast(player, WMPLib.WindowsMediaPlayer).controls
    End Function

    Friend Shared Function GetPlayerControls(ByVal player As Object) As Object
        Return DirectCast(player, WMPLib.WindowsMediaPlayer).controls
    End Function

    Friend Shared Function GetPlayerControlSet(ByVal player As Object) As Object
        Return DirectCast(player, WMPLib.WindowsMediaPlayer).controls
    End Function

    Friend Shared Function GetPlayState2(ByVal player As Object) As WMPLib.WMPPlayState
        ' Reads playState, a WMPPlayState value; GetPlayerState is the same read.
        Return DirectCast(player, WMPLib.WindowsMediaPlayer).playState
    End Function

    Friend Shared Function GetPlayerState(ByVal player As Object) As WMPLib.WMPPlayState
        Return DirectCast(player, WMPLib.WindowsMediaPlayer).playState
    End Function

    Friend Shared Sub ClosePlayer(ByVal player As Object)
        ' Calls close on the player; ShutdownPlayer below makes the identical call.
        DirectCast(player, WMPLib.WindowsMediaPlayer).close()
    End Sub

    Friend Shared Sub ShutdownPlayer(ByVal player As Object)
        DirectCast(player, WMPLib.WindowsMediaPlayer).close()
    End Sub

    Friend Shared Sub PlayMedia(ByVal controls As Object)
        ' Calls play on a controls object obtained from GetMediaControls2 or one of its siblings.
        DirectCast(controls, WMPLib.IWMPControls).play()
    End Sub

    Friend Shared Sub StopMedia(ByVal controls As Object)
        ' Calls stop on the controls object; HaltMedia is the same.
        DirectCast(controls, WMPLib.IWMPControls).stop()
    End Sub

    Friend Shared Sub HaltMedia(ByVal controls As Object)
        DirectCast(controls, WMPLib.IWMPControls).stop()
    End Sub

    Friend Shared Sub SetAnswerValue(ByVal session As Object, ByVal path As Object)
        ' Passes the path as text to Prepare on the session.
        DirectCast(session, bi.PlaybackSession).Prepare(CStr(path))
    End Sub

    Friend Shared Function GetAnswerLength(ByVal session As Object) As Integer
        ' Returns the session's PlayerKind as an Integer; GetAnswerTotal reads the same member.
        Return DirectCast(session, bi.PlaybackSession).PlayerKind
    End Function

    Friend Shared Function GetAnswerTotal(ByVal session As Object) As Integer
        Return DirectCast(session, bi.PlaybackSession).PlayerKind
    End Function

    ' Resource texts.

    Friend Shared Function GetPiaObject() As Object
        ' Returns the NewCardCountFormat resource text; GetCatalogCount returns the same text,
        ' which can serve as the format for FormatText.
        Return App.Resources.Strings2.NewCardCountFormat
    End Function

    Friend Shared Function GetCatalogCount() As Object
        Return App.Resources.Strings2.NewCardCountFormat
    End Function

    Friend Shared Function GetCatalogValue() As Object
        ' The question texts and NewCardExistsCaption can be paired as text and caption in one of
        ' the MessageBox helpers above.
        Return App.Resources.Strings2.NewCardExistsQuestion
    End Function

    Friend Shared Function GetCatalogEntry() As Object
        Return App.Resources.Strings2.NewCardForwardExistsQuestion
    End Function

    Friend Shared Function GetCatalogName() As Object
        Return App.Resources.Strings2.NewCardReverseExistsQuestion
    End Function

    Friend Shared Function GetCatalogItem() As Object
        ' Caption resource; these helpers return Object, and the message helpers convert it with
        ' CStr.
        Return App.Resources.Strings2.NewCardExistsCaption
    End Function

    Friend Shared Function GetCatalogFlag() As Object
        Return App.Resources.Strings2.NewCardTrialLimitText
    End Function

    Friend Shared Function GetCatalogSize() As Object
        Return App.Resources.Strings2.NewCardTrialLimitCaption
    End Function

    Friend Shared Function FetchCachedResource() As Object
        ' FetchCachedResource and FetchStoredResource return the text and the caption of one
        ' message, in that order.
        Return App.Resources.Strings2.NewCardQuestionMissingText
    End Function

    Friend Shared Function FetchStoredResource() As Object
        Return App.Resources.Strings2.NewCardQuestionMissingCaption
    End Function

    Friend Shared Function FetchSessionResource() As Object
        ' Text resource whose caption comes from FetchPendingResource.
        Return App.Resources.Strings2.NewCardAnswerMissingText
    End Function

    Friend Shared Function FetchPendingResource() As Object
        Return App.Resources.Strings2.NewCardAnswerMissingCaption
    End Function

    Friend Shared Function FetchEntryResource() As Object
        ' Text resource whose caption comes from FetchQueuedResource.
        Return App.Resources.Strings2.NewCardTextMissingText
    End Function

    Friend Shared Function FetchQueuedResource() As Object
        Return App.Resources.Strings2.NewCardTextMissingCaption
    End Function

    Friend Shared Function FetchPrimaryResource() As Object
        ' Question text whose caption is given by FetchSecondaryResource.
        Return App.Resources.Strings2.NewCardRemoveSoundQuestion
    End Function

    Friend Shared Function FetchSecondaryResource() As Object
        Return App.Resources.Strings2.NewCardRemoveSoundCaption
    End Function

    Friend Shared Function FetchLocalizedResource() As Object
        ' Text resource; FetchFallbackResource below returns NewCardSoundCaption.
        Return App.Resources.Strings2.NewCardNoSoundText
    End Function

    Friend Shared Function FetchFallbackResource() As Object
        ' Returns NewCardSoundCaption.
        Return App.Resources.Strings2.NewCardSoundCaption
    End Function
End Class
End Namespace
