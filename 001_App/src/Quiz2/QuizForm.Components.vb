Namespace Quiz2
Partial Public Class QuizForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These Friend WithEvents controls are created and placed by InitializeComponent, and
    ''' WireEvents attaches their handlers with AddHandler rather than Handles clauses.
    ''' </summary>
    Friend WithEvents lblSubjectLesson As System.Windows.Forms.Label
    Friend WithEvents lblNumOfCards As System.Windows.Forms.Label
    Friend WithEvents lblQuestion As System.Windows.Forms.Label
    Friend WithEvents lblAnswer As System.Windows.Forms.Label
    Friend WithEvents lblLevel As System.Windows.Forms.Label
    ''' <summary>
    ''' cmdInsertSound is the first of seven image buttons that InitializeComponent lays out in a
    ''' row 34 pixels apart, so index 0 sits at x=2 and index 6 at x=206, all at y=228.
    ''' </summary>
    Friend WithEvents cmdInsertSound As Controls.ImageButton
    ''' <summary>
    ''' The eight check boxes pair by index with txtAnswer1 to txtAnswer8 inside panMC, with row i
    ''' at y = i*22+1; the last row (i=7) lands at 155, well past the panel's 78-pixel height, so
    ''' the panel's AutoScroll brings it into view.
    ''' </summary>
    Friend WithEvents chkAnswer1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkAnswer2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkAnswer3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkAnswer4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkAnswer5 As System.Windows.Forms.CheckBox
    Friend WithEvents chkAnswer6 As System.Windows.Forms.CheckBox
    Friend WithEvents chkAnswer7 As System.Windows.Forms.CheckBox
    Friend WithEvents chkAnswer8 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' miCancel and miSave are the two soft-key entries of MainMenu1, and WireEvents routes their
    ''' Click events to CancelAndClose and SaveCard.
    ''' </summary>
    Friend WithEvents miCancel As System.Windows.Forms.MenuItem
    Friend WithEvents miSave As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' InputPanel1 raises EnabledChanged when the on-screen keyboard opens or closes, which
    ''' WireEvents sends to OnLayoutChanged so the layout can follow.
    ''' </summary>
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        _questionSoundPath = ""
        _answerSoundPath = ""
        ' UpdatePointPositions records the row tops only while this marker is set.
        _answer1Location.Y = -100
        _mediaItem = New bi.PlaybackSession()
        Try
            ' If the media player cannot be created, _mediaPlayer stays Nothing and WireEvents
            ' skips its PlayStateChange handler, so the form still opens without playback.
            _mediaPlayer = New WMPLib.WindowsMediaPlayer()
        Catch ex As Exception
            _mediaPlayer = Nothing
        End Try
        ' WireEvents must come last: it attaches to the controls InitializeComponent created, and
        ' AddHandler on a control field that is still Nothing would throw.
        WireEvents()
    End Sub

    Private Sub InitializeComponent()
        Dim answerBoxes() As System.Windows.Forms.TextBox
        Dim checks() As System.Windows.Forms.CheckBox
        Dim buttons() As Controls.ImageButton
        _components = New System.ComponentModel.Container()
        Me.ImageList1 = New System.Windows.Forms.ImageList()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.miCancel = New System.Windows.Forms.MenuItem()
        Me.miSave = New System.Windows.Forms.MenuItem()
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel()
        Me.lblSubjectLesson = New System.Windows.Forms.Label()
        Me.lblNumOfCards = New System.Windows.Forms.Label()
        Me.lblQuestion = New System.Windows.Forms.Label()
        Me.lblAnswer = New System.Windows.Forms.Label()
        Me.lblLevel = New System.Windows.Forms.Label()
        Me.txtQuestion = New System.Windows.Forms.TextBox()
        Me.txtAnswer = New System.Windows.Forms.TextBox()
        Me.panMC = New System.Windows.Forms.Panel()
        Me.txtAnswer1 = New System.Windows.Forms.TextBox()
        Me.txtAnswer2 = New System.Windows.Forms.TextBox()
        Me.txtAnswer3 = New System.Windows.Forms.TextBox()
        Me.txtAnswer4 = New System.Windows.Forms.TextBox()
        Me.txtAnswer5 = New System.Windows.Forms.TextBox()
        Me.txtAnswer6 = New System.Windows.Forms.TextBox()
        Me.txtAnswer7 = New System.Windows.Forms.TextBox()
        Me.txtAnswer8 = New System.Windows.Forms.TextBox()
        Me.chkAnswer1 = New System.Windows.Forms.CheckBox()
        Me.chkAnswer2 = New System.Windows.Forms.CheckBox()
        Me.chkAnswer3 = New System.Windows.Forms.CheckBox()
        Me.chkAnswer4 = New System.Windows.Forms.CheckBox()
        Me.chkAnswer5 = New System.Windows.Forms.CheckBox()
        Me.chkAnswer6 = New System.Windows.Forms.CheckBox()
        Me.chkAnswer7 = New System.Windows.Forms.CheckBox()
        Me.chkAnswer8 = New System.Windows.Forms.CheckBox()
        Me.cmdInsertSound = New Controls.ImageButton()
        Me.cmdPlaySound = New Controls.ImageButton()
        Me.cmdRemoveSound = New Controls.ImageButton()
        Me.cmdInsertPicture = New Controls.ImageButton()
        Me.cmdShowPicture = New Controls.ImageButton()
        Me.cmdRemovePicture = New Controls.ImageButton()
        Me.cmdMC_Template = New Controls.ImageButton()
        Me.picInputQ = New System.Windows.Forms.PictureBox()
        Me.picInput = New System.Windows.Forms.PictureBox()
        Me.panMC.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu1: left soft key cancels, right soft key stores the card
        '
        Me.MainMenu1.MenuItems.Add(Me.miCancel)
        Me.MainMenu1.MenuItems.Add(Me.miSave)
        Me.miCancel.Text = TextHelpers.DecodeBase64Unicode("QQBiAGIAcgBlAGMAaABlAG4A")
        Me.miSave.Text = App.Resources.Strings2.NewCardSaveMenu
        '
        'labels
        '
        Me.lblSubjectLesson.Font = New System.Drawing.Font(Licensing.ProductConfig.Vendor, 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblSubjectLesson.Location = New System.Drawing.Point(0, 0)
        Me.lblSubjectLesson.Name = "lblSubjectLesson"
        Me.lblSubjectLesson.Size = New System.Drawing.Size(240, 16)
        Me.lblQuestion.Font = New System.Drawing.Font(Licensing.ProductConfig.Vendor, 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblQuestion.ForeColor = System.Drawing.Color.White
        Me.lblQuestion.Location = New System.Drawing.Point(2, 17)
        Me.lblQuestion.Name = "lblQuestion"
        Me.lblQuestion.Size = New System.Drawing.Size(120, 16)
        Me.lblNumOfCards.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblNumOfCards.Font = New System.Drawing.Font(Licensing.ProductConfig.Vendor, 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblNumOfCards.ForeColor = System.Drawing.Color.White
        Me.lblNumOfCards.Location = New System.Drawing.Point(140, 17)
        Me.lblNumOfCards.Name = "lblNumOfCards"
        Me.lblNumOfCards.Size = New System.Drawing.Size(98, 16)
        Me.lblNumOfCards.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblAnswer.Font = New System.Drawing.Font(Licensing.ProductConfig.Vendor, 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblAnswer.ForeColor = System.Drawing.Color.White
        Me.lblAnswer.Location = New System.Drawing.Point(2, 114)
        Me.lblAnswer.Name = "lblAnswer"
        Me.lblAnswer.Size = New System.Drawing.Size(120, 16)
        Me.lblAnswer.Text = TextHelpers.DecodeBase64Unicode("QQBuAHQAdwBvAHIAdAA=")
        Me.lblLevel.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblLevel.Font = New System.Drawing.Font(Licensing.ProductConfig.Vendor, 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblLevel.ForeColor = System.Drawing.Color.White
        Me.lblLevel.Location = New System.Drawing.Point(140, 114)
        Me.lblLevel.Name = "lblLevel"
        Me.lblLevel.Size = New System.Drawing.Size(98, 16)
        Me.lblLevel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'question and answer boxes
        '
        Me.txtQuestion.Location = New System.Drawing.Point(0, 32)
        Me.txtQuestion.Multiline = True
        Me.txtQuestion.Name = "txtQuestion"
        Me.txtQuestion.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtQuestion.Size = New System.Drawing.Size(240, 80)
        Me.txtQuestion.TabIndex = 0
        Me.txtAnswer.Location = New System.Drawing.Point(0, 129)
        Me.txtAnswer.Multiline = True
        Me.txtAnswer.Name = "txtAnswer"
        Me.txtAnswer.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAnswer.Size = New System.Drawing.Size(240, 80)
        Me.txtAnswer.TabIndex = 1
        '
        'panMC: the eight multiple-choice answers, each with the check box that marks it right
        '
        Me.panMC.AutoScroll = True
        Me.panMC.BackColor = System.Drawing.Color.White
        Me.panMC.Location = New System.Drawing.Point(1, 130)
        Me.panMC.Name = "panMC"
        Me.panMC.Size = New System.Drawing.Size(238, 78)
        Me.panMC.Visible = False
        answerBoxes = New System.Windows.Forms.TextBox() {Me.txtAnswer1, Me.txtAnswer2, Me.txtAnswer3, Me.txtAnswer4, Me.txtAnswer5, Me.txtAnswer6, Me.txtAnswer7, Me.txtAnswer8}
        checks = New System.Windows.Forms.CheckBox() {Me.chkAnswer1, Me.chkAnswer2, Me.chkAnswer3, Me.chkAnswer4, Me.chkAnswer5, Me.chkAnswer6, Me.chkAnswer7, Me.chkAnswer8}
        For index As Integer = 0 To 7
            checks(index).Location = New System.Drawing.Point(2, index * 22 + 1)
            checks(index).Name = "chkAnswer" & CStr(index + 1)
            checks(index).Size = New System.Drawing.Size(20, 20)
            answerBoxes(index).BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            answerBoxes(index).Location = New System.Drawing.Point(24, index * 22)
            answerBoxes(index).Name = "txtAnswer" & CStr(index + 1)
            answerBoxes(index).Size = New System.Drawing.Size(190, 20)
            answerBoxes(index).TabIndex = index + 1
            Me.panMC.Controls.Add(checks(index))
            Me.panMC.Controls.Add(answerBoxes(index))
        Next
        '
        'media buttons along the bottom
        '
        buttons = New Controls.ImageButton() {Me.cmdInsertSound, Me.cmdPlaySound, Me.cmdRemoveSound, Me.cmdInsertPicture, Me.cmdShowPicture, Me.cmdRemovePicture, Me.cmdMC_Template}
        For index As Integer = 0 To buttons.Length - 1
            buttons(index).Location = New System.Drawing.Point(2 + index * 34, 228)
            buttons(index).Size = New System.Drawing.Size(32, 32)
            buttons(index).TabStop = False
        Next
        Me.cmdInsertSound.Name = "cmdInsertSound"
        Me.cmdPlaySound.Name = "cmdPlaySound"
        Me.cmdRemoveSound.Name = "cmdRemoveSound"
        Me.cmdInsertPicture.Name = "cmdInsertPicture"
        Me.cmdShowPicture.Name = "cmdShowPicture"
        Me.cmdRemovePicture.Name = "cmdRemovePicture"
        Me.cmdMC_Template.Name = "cmdMC_Template"
        '
        AddButtonPlaceholders(Me.ImageList1)
        '
        'pictures of question and answer, shown over the form on demand
        '
        Me.picInputQ.Name = "picInputQ"
        Me.picInputQ.Size = New System.Drawing.Size(200, 200)
        Me.picInputQ.Visible = False
        Me.picInput.Name = "picInput"
        Me.picInput.Size = New System.Drawing.Size(200, 200)
        Me.picInput.Visible = False
        '
        'QuizForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.picInputQ)
        Me.Controls.Add(Me.picInput)
        Me.Controls.Add(Me.panMC)
        Me.Controls.Add(Me.txtAnswer)
        Me.Controls.Add(Me.txtQuestion)
        Me.Controls.Add(Me.lblLevel)
        Me.Controls.Add(Me.lblAnswer)
        Me.Controls.Add(Me.lblNumOfCards)
        Me.Controls.Add(Me.lblQuestion)
        Me.Controls.Add(Me.lblSubjectLesson)
        For index As Integer = 0 To buttons.Length - 1
            Me.Controls.Add(buttons(index))
        Next
        Me.Menu = Me.MainMenu1
        Me.Name = "QuizForm"
        Me.panMC.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' The button pictures are not in the sources; a blank picture with a frame stands in for each of
    ''' them, so that an enabled button still shows.
    ''' </summary>
    Friend Shared Sub AddButtonPlaceholders(ByVal images As System.Windows.Forms.ImageList)
        ' Each placeholder is a 16x16 bitmap with a white frame drawn from (1,1) with width and
        ' height 13, so the frame covers pixels 1 to 14 on each axis.
        Dim placeholder As New System.Drawing.Bitmap(16, 16)
        Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(placeholder)
            g.DrawRectangle(System.Drawing.Pens.White, 1, 1, 13, 13)
        End Using
        ' The same bitmap is added 22 times, filling image indexes 0 to 21.
        For index As Integer = 0 To 21
            images.Images.Add(placeholder)
        Next
    End Sub

    ''' <summary>
    ''' Loads a chosen picture into the picture box of the focused side (question or answer) and
    ''' keeps its path in the Tag, where SubmitCurrentRecord takes it from. The side is taken before
    ''' the file dialog opens, since the focus may not have come back when it closes.
    ''' </summary>
    Friend Sub InsertPicture(ByVal choosePath As System.Func(Of String))
        Dim picture As Object
        If GetControlFocused(GetQuestionTextBox2(Me)) Then
            picture = GetQuestionPictureBoxC(Me)
        ElseIf GetControlFocused(GetAnswerTextBoxB(Me)) Then
            picture = GetInputPictureBoxB(Me)
        Else
            ' With neither text box focused, the message shown depends on whether the
            ' multiple-choice panel is visible, and the method returns before any dialog opens.
            If GetControlVisible(GetMultipleChoicePanel(Me)) Then
                ShowMessage(TextHelpers.DecodeBase64Unicode("QgBpAHQAdABlACAAZABlAG4AIABDAHUAcgBzAG8AcgAgAGkAbgAgAGQAYQBzACAARgByAGEAZwBlAGYAZQBsAGQAIABzAGUAdAB6AGUAbgAuAA=="), TextHelpers.DecodeBase64Unicode(""))
            Else
                ShowMessage(TextHelpers.DecodeBase64Unicode("QgBpAHQAdABlACAAZABlAG4AIABDAHUAcgBzAG8AcgAgAGkAbgAgAGQAYQBzACAARgByAGEAZwBlAC0AIABvAGQAZQByACAATAD2AHMAdQBuAGcAcwBmAGUAbABkACAAcwBlAHQAegBlAG4ALgA="), TextHelpers.DecodeBase64Unicode(""))
            End If
            ' This early exit restores the main menu bar, as the error path in OnInsertPicture
            ' also does.
            SetFormMenu(Me, GetMainMenuBar(Me))
            Return
        End If
        Dim path As String = choosePath()
        ' A cancelled dialog gives an empty string, and a path to a missing file is rejected as
        ' well, so nothing on the form changes in either case.
        If GetStringLength(path) = 0 OrElse Not FileExists(path) Then
            Return
        End If
        ' The Bitmap is built before SetPictureImage runs and before the Tag is set, so if loading
        ' the file throws, neither the picture nor its Tag changes and OnInsertPicture reports the
        ' error.
        SetPictureImage(picture, New System.Drawing.Bitmap(path))
        SetControlTag(picture, path)
        SetControlVisible(GetShowPictureButtonB(Me), True)
        SetButtonEnabled(GetShowPictureButtonB(Me), True)
        ' The remove button copies the show button's state, which the line above has just set to
        ' enabled.
        SetButtonEnabled(GetRemovePictureButtonB(Me), IsButtonEnabled(GetShowPictureButtonB(Me)))
    End Sub

    ''' <summary>
    ''' Any exception from RefreshLoxState, the dialog or loading the picture is passed to
    ''' ReportError, and the main menu bar is then put back.
    ''' </summary>
    Private Sub OnInsertPicture(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            RefreshLoxState(Me)
            InsertPicture(AddressOf ChoosePictureFile)
        Catch ex As Exception
            ReportError(Me, ex, True)
            SetFormMenu(Me, GetMainMenuBar(Me))
        End Try
    End Sub

    ''' <summary>
    ''' Returns the chosen file name only on OK and an empty string for any other result; Using
    ''' disposes the dialog on both paths.
    ''' </summary>
    Private Shared Function ChoosePictureFile() As String
        Using dialog As New System.Windows.Forms.OpenFileDialog()
            dialog.Filter = "*.jpg;*.jpeg;*.bmp;*.gif;*.png|*.jpg;*.jpeg;*.bmp;*.gif;*.png"
            If dialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Return dialog.FileName
            End If
        End Using
        Return ""
    End Function

    ''' <summary>
    ''' Joins each handler to the control and event its name and body stand for.
    ''' </summary>
    Private Sub WireEvents()
        AddHandler Me.Load, AddressOf OnFormLoaded
        AddHandler Me.Activated, AddressOf OnActivated
        ' Activated and Resize share OnActivated, so a size change runs the same handler as
        ' activation.
        AddHandler Me.Resize, AddressOf OnActivated
        AddHandler Me.KeyDown, AddressOf OnKeyDown
        AddHandler Me.GotFocus, AddressOf OnGotFocus
        AddHandler Me.LostFocus, AddressOf OnLostFocus
        AddHandler Me.miCancel.Click, AddressOf CancelAndClose
        AddHandler Me.miSave.Click, AddressOf SaveCard
        AddHandler Me.InputPanel1.EnabledChanged, AddressOf OnLayoutChanged
        AddHandler Me.picInputQ.Click, AddressOf OnQuestionPictureClicked
        AddHandler Me.picInput.Click, AddressOf OnAnswerPictureClicked
        AddHandler Me.cmdInsertSound.Click, AddressOf OnInsertSoundClicked
        AddHandler Me.cmdInsertPicture.Click, AddressOf OnInsertPicture
        AddHandler Me.cmdPlaySound.Click, AddressOf OnPlaySoundClicked
        AddHandler Me.cmdRemoveSound.Click, AddressOf OnRemoveSoundClicked
        AddHandler Me.cmdShowPicture.Click, AddressOf OnShowPictureClicked
        AddHandler Me.cmdRemovePicture.Click, AddressOf OnRemovePictureClicked
        AddHandler Me.cmdMC_Template.Click, AddressOf OnMcTemplateClicked
        AddHandler Me.txtQuestion.GotFocus, AddressOf OnQuestionGotFocus
        AddHandler Me.txtQuestion.Click, AddressOf OnQuestionClicked
        ' The question box handles KeyDown while the answer box handles KeyUp.
        AddHandler Me.txtQuestion.KeyDown, AddressOf HandleKeyDown
        AddHandler Me.txtAnswer.GotFocus, AddressOf OnAnswerGotFocus
        AddHandler Me.txtAnswer.Click, AddressOf OnAnswerClicked
        AddHandler Me.txtAnswer.KeyUp, AddressOf HandleKeyUp
        ' Each multiple-choice box N is wired to the stage N+1 handlers for both GotFocus and
        ' KeyDown, so txtAnswer1 goes to the Two handlers and txtAnswer8 to the Nine handlers.
        AddHandler Me.txtAnswer1.GotFocus, AddressOf OnFocusStageTwo
        AddHandler Me.txtAnswer2.GotFocus, AddressOf OnFocusStageThree
        AddHandler Me.txtAnswer3.GotFocus, AddressOf OnFocusStageFour
        AddHandler Me.txtAnswer4.GotFocus, AddressOf OnFocusStageFive
        AddHandler Me.txtAnswer5.GotFocus, AddressOf OnFocusStageSix
        AddHandler Me.txtAnswer6.GotFocus, AddressOf OnFocusStageSeven
        AddHandler Me.txtAnswer7.GotFocus, AddressOf OnFocusStageEight
        AddHandler Me.txtAnswer8.GotFocus, AddressOf OnFocusStageNine
        AddHandler Me.txtAnswer1.KeyDown, AddressOf OnKeyStageTwo
        AddHandler Me.txtAnswer2.KeyDown, AddressOf OnKeyStageThree
        AddHandler Me.txtAnswer3.KeyDown, AddressOf OnKeyStageFour
        AddHandler Me.txtAnswer4.KeyDown, AddressOf OnKeyStageFive
        AddHandler Me.txtAnswer5.KeyDown, AddressOf OnKeyStageSix
        AddHandler Me.txtAnswer6.KeyDown, AddressOf OnKeyStageSeven
        AddHandler Me.txtAnswer7.KeyDown, AddressOf OnKeyStageEight
        AddHandler Me.txtAnswer8.KeyDown, AddressOf OnKeyStageNine
        ' This handler is attached only when the constructor managed to create the player.
        If _mediaPlayer IsNot Nothing Then
            AddHandler _mediaPlayer.PlayStateChange, AddressOf ResetPlaybackFlag
        End If
    End Sub

End Class
End Namespace
