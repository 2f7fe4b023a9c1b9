Imports Microsoft.WindowsCE.Forms
Imports WMPLib

Namespace Flashcards2
Partial Public Class FlashcardForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The eight labels are filled in by InitializeComponent; lblFinish's click is attached with
    ''' AddHandler in WireEvents, so assigning another label to the field later would leave that
    ''' click on the old control.
    ''' </summary>
    Friend WithEvents lblSubjectLesson As System.Windows.Forms.Label
    Friend WithEvents lblDescQuestion As System.Windows.Forms.Label
    Friend WithEvents lblDescAnswer As System.Windows.Forms.Label
    Friend WithEvents lblDescSolution As System.Windows.Forms.Label
    Friend WithEvents lblLevel As System.Windows.Forms.Label
    Friend WithEvents lblNumOfCardsToDo As System.Windows.Forms.Label
    Friend WithEvents lblFinishTitle As System.Windows.Forms.Label
    Friend WithEvents lblFinish As System.Windows.Forms.Label

    ''' <summary>
    ''' The controls are created first; the hardware buttons, the sound player and the event
    ''' wiring need them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        _pageSize = 1500
        _choiceRow1Location.Y = -100
        ' The playback session is created outside the Try, so it exists even when no media player
        ' can be made.
        _playback = New bi.PlaybackSession()
        Try
            _mediaPlayer = New WindowsMediaPlayer()
            SubscribePlayStateChange(_mediaPlayer, New _WMPOCXEvents_PlayStateChangeEventHandler(AddressOf PlayStateChanged))
        Catch ex As Exception
            ' If creating the player or subscribing to its play-state event throws, the form still
            ' opens with _mediaPlayer set to Nothing, and sound code has to allow for that.
            _mediaPlayer = Nothing
        End Try
        InitHardwareButtons()
        WireEvents()
    End Sub

    ''' <summary>
    ''' Handlers attached to the same event run in attachment order, and calling this twice would
    ''' attach every handler twice.
    ''' </summary>
    Private Sub WireEvents()
        ' ApplyScreenLayout runs before ShowFinishWhenNoCard on Load, so the finish check comes
        ' after the layout pass.
        AddHandler Me.Load, AddressOf ApplyScreenLayout
        AddHandler Me.Load, AddressOf ShowFinishWhenNoCard
        AddHandler Me.Resize, AddressOf RefreshView
        ' KeyPreview is set in InitializeComponent, so these two handlers see keys before the
        ' focused control does.
        AddHandler Me.KeyDown, AddressOf HandleKeyDown
        AddHandler Me.KeyDown, AddressOf HandleKeyDown2
        AddHandler miLeft.Click, AddressOf HandleModeChange
        AddHandler miRight.Click, AddressOf HandleNavigation
        AddHandler txtAnswer.Click, AddressOf OnResized
        AddHandler cmdShowPicture.Click, AddressOf TogglePicture
        AddHandler picInput.Click, AddressOf DismissPicture
        AddHandler cmdPlaySound.Click, AddressOf ToggleSound
        AddHandler cmdEditCard.Click, AddressOf EditCard
        ' The panel and its label are both wired because a click on the label is not raised as a
        ' click on the panel.
        AddHandler panFinish.Click, AddressOf FinishPanelClicked
        AddHandler lblFinish.Click, AddressOf FinishPanelClicked
        ' These timers are created disabled, so each tick handler only runs once other code
        ' enables its timer.
        AddHandler timSlideShow.Tick, AddressOf HandleTimerTick2
        AddHandler timPicDelay.Tick, AddressOf ResetOptions
        AddHandler timExplodePicture.Tick, AddressOf ArrangeWindow
        AddHandler timImplodePicture.Tick, AddressOf ImplodePicture
        AddHandler timButtonDelay.Tick, AddressOf EndButtonDelay
        AddHandler timLevel.Tick, AddressOf FlashLevel
        AddHandler timFinish.Tick, AddressOf FlashCardsToDo
        ' Each of the eight option boxes has its own handler.
        AddHandler txtAnswer1.Click, AddressOf ToggleOption1
        AddHandler txtAnswer2.Click, AddressOf ToggleOption2
        AddHandler txtAnswer3.Click, AddressOf ToggleOption3
        AddHandler txtAnswer4.Click, AddressOf ToggleOption4
        AddHandler txtAnswer5.Click, AddressOf ToggleOption5
        AddHandler txtAnswer6.Click, AddressOf ToggleOption6
        AddHandler txtAnswer7.Click, AddressOf ToggleOption7
        AddHandler txtAnswer8.Click, AddressOf ToggleOption8
    End Sub

    ''' <summary>
    ''' Load sets the menus for a question, which hides the finish panel; with no card due it is
    ''' shown again.
    ''' </summary>
    Private Sub ShowFinishWhenNoCard(ByVal sender As Object, ByVal e As EventArgs)
        ' Only a missing card is checked here.
        If _card Is Nothing Then RefreshPanel(3)
    End Sub

        <System.Diagnostics.DebuggerStepThrough()>
        Private Sub InitializeComponent()
            Me.lblNumOfCardsToDo = New System.Windows.Forms.Label()
            Me.txtQuestion = New System.Windows.Forms.TextBox()
            Me.txtAnswer = New System.Windows.Forms.TextBox()
            Me.MainMenu1 = New System.Windows.Forms.MainMenu()
            Me.miLeft = New System.Windows.Forms.MenuItem()
            Me.miRight = New System.Windows.Forms.MenuItem()
            Me.lblLevel = New System.Windows.Forms.Label()
            Me.lblDescSolution = New System.Windows.Forms.Label()
            Me.lblDescQuestion = New System.Windows.Forms.Label()
            Me.timSlideShow = New System.Windows.Forms.Timer()
            Me.timFinish = New System.Windows.Forms.Timer()
            Me.timLevel = New System.Windows.Forms.Timer()
            Me.panFinish = New System.Windows.Forms.Panel()
            Me.lblFinish = New System.Windows.Forms.Label()
            Me.lblFinishTitle = New System.Windows.Forms.Label()
            Me.timLearnDuration = New System.Windows.Forms.Timer()
            Me.picInput = New System.Windows.Forms.PictureBox()
            Me.timImplodePicture = New System.Windows.Forms.Timer()
            Me.timExplodePicture = New System.Windows.Forms.Timer()
            Me.timPicDelay = New System.Windows.Forms.Timer()
            Me.MultipleChoicePanel = New System.Windows.Forms.Panel()
            Me.chkAnswer8 = New System.Windows.Forms.CheckBox()
            Me.chkAnswer7 = New System.Windows.Forms.CheckBox()
            Me.chkAnswer6 = New System.Windows.Forms.CheckBox()
            Me.chkAnswer5 = New System.Windows.Forms.CheckBox()
            Me.chkAnswer4 = New System.Windows.Forms.CheckBox()
            Me.chkAnswer3 = New System.Windows.Forms.CheckBox()
            Me.chkAnswer2 = New System.Windows.Forms.CheckBox()
            Me.chkAnswer1 = New System.Windows.Forms.CheckBox()
            Me.txtAnswer8 = New System.Windows.Forms.TextBox()
            Me.txtAnswer7 = New System.Windows.Forms.TextBox()
            Me.txtAnswer6 = New System.Windows.Forms.TextBox()
            Me.txtAnswer5 = New System.Windows.Forms.TextBox()
            Me.txtAnswer4 = New System.Windows.Forms.TextBox()
            Me.txtAnswer3 = New System.Windows.Forms.TextBox()
            Me.txtAnswer2 = New System.Windows.Forms.TextBox()
            Me.txtAnswer1 = New System.Windows.Forms.TextBox()
            Me.lblSlideTime = New System.Windows.Forms.Label()
            Me.lblSubjectLesson = New System.Windows.Forms.Label()
            Me.lblDescAnswer = New System.Windows.Forms.Label()
            Me.txtInput = New System.Windows.Forms.TextBox()
            Me.cmdShowPicture = New Global.Controls.ImageButton()
            Me.cmdPlaySound = New Global.Controls.ImageButton()
            Me.cmdEditCard = New Global.Controls.ImageButton()
            Me.timButtonDelay = New System.Windows.Forms.Timer()
            Me.ImageList1 = New System.Windows.Forms.ImageList()
            Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel()
            Me.panFinish.SuspendLayout()
            Me.MultipleChoicePanel.SuspendLayout()
            Me.SuspendLayout()
            '
            'lblNumOfCardsToDo
            '
            Me.lblNumOfCardsToDo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.lblNumOfCardsToDo.Font = New System.Drawing.Font(TextHelpers.DecodeBase64Unicode("TgBpAG4AYQA="), 9.0!, System.Drawing.FontStyle.Bold)
            Me.lblNumOfCardsToDo.ForeColor = System.Drawing.Color.White
            Me.lblNumOfCardsToDo.Location = New System.Drawing.Point(56, 16)
            Me.lblNumOfCardsToDo.Name = TextHelpers.DecodeBase64Unicode("")
            Me.lblNumOfCardsToDo.Size = New System.Drawing.Size(118, 16)
            Me.lblNumOfCardsToDo.Text = TextHelpers.DecodeBase64Unicode("")
            Me.lblNumOfCardsToDo.TextAlign = System.Drawing.ContentAlignment.TopRight
            '
            'txtQuestion
            '
            Me.txtQuestion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.txtQuestion.Font = New System.Drawing.Font(TextHelpers.DecodeBase64Unicode("TgBpAG4AYQA="), 9.0!, System.Drawing.FontStyle.Regular)
            Me.txtQuestion.Location = New System.Drawing.Point(0, 32)
            Me.txtQuestion.Multiline = True
            Me.txtQuestion.Name = TextHelpers.DecodeBase64Unicode("dAB4AHQAUQB1AGUAcwB0AGkAbwBuAA==")
            Me.txtQuestion.Size = New System.Drawing.Size(176, 75)
            Me.txtQuestion.TabIndex = 5
            Me.txtQuestion.Text = TextHelpers.DecodeBase64Unicode("VABlAHgAdABCAG8AeAAxAA==")
            '
            'txtAnswer
            '
            Me.txtAnswer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.txtAnswer.Font = New System.Drawing.Font(TextHelpers.DecodeBase64Unicode("TgBpAG4AYQA="), 9.0!, System.Drawing.FontStyle.Regular)
            Me.txtAnswer.Location = New System.Drawing.Point(0, 118)
            Me.txtAnswer.Multiline = True
            Me.txtAnswer.Name = TextHelpers.DecodeBase64Unicode("dAB4AHQAQQBuAHMAdwBlAHIA")
            Me.txtAnswer.Size = New System.Drawing.Size(176, 75)
            Me.txtAnswer.TabIndex = 7
            Me.txtAnswer.Text = TextHelpers.DecodeBase64Unicode("VABlAHgAdABCAG8AeAAyAA==")
            '
            'MainMenu1
            '
            Me.MainMenu1.MenuItems.Add(Me.miLeft)
            Me.MainMenu1.MenuItems.Add(Me.miRight)
            '
            'miLeft
            '
            Me.miLeft.Text = TextHelpers.DecodeBase64Unicode("QQBiAGIAcgBlAGMAaABlAG4A")
            '
            'miRight
            '
            Me.miRight.Text = TextHelpers.DecodeBase64Unicode("TQBlAG4A/AA=")
            '
            'lblLevel
            '
            Me.lblLevel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.lblLevel.Font = New System.Drawing.Font(TextHelpers.DecodeBase64Unicode("TgBpAG4AYQA="), 9.0!, System.Drawing.FontStyle.Bold)
            Me.lblLevel.ForeColor = System.Drawing.Color.White
            Me.lblLevel.Location = New System.Drawing.Point(90, 104)
            Me.lblLevel.Name = TextHelpers.DecodeBase64Unicode("")
            Me.lblLevel.Size = New System.Drawing.Size(83, 16)
            Me.lblLevel.Text = TextHelpers.DecodeBase64Unicode("TABlAHYAZQBsADoAIAAyAA==")
            Me.lblLevel.TextAlign = System.Drawing.ContentAlignment.TopRight
            '
            'lblDescSolution
            '
            Me.lblDescSolution.Font = New System.Drawing.Font(TextHelpers.DecodeBase64Unicode("TgBpAG4AYQA="), 9.0!, System.Drawing.FontStyle.Bold)
            Me.lblDescSolution.ForeColor = System.Drawing.Color.White
            Me.lblDescSolution.Location = New System.Drawing.Point(0, 104)
            Me.lblDescSolution.Name = TextHelpers.DecodeBase64Unicode("bABiAGwAQQBuAHMAdwBlAHIA")
            Me.lblDescSolution.Size = New System.Drawing.Size(83, 16)
            Me.lblDescSolution.Text = TextHelpers.DecodeBase64Unicode("QQBuAHQAdwBvAHIAdAA=")
            '
            'lblDescQuestion
            '
            Me.lblDescQuestion.Font = New System.Drawing.Font(TextHelpers.DecodeBase64Unicode("TgBpAG4AYQA="), 9.0!, System.Drawing.FontStyle.Bold)
            Me.lblDescQuestion.ForeColor = System.Drawing.Color.White
            Me.lblDescQuestion.Location = New System.Drawing.Point(2, 16)
            Me.lblDescQuestion.Name = TextHelpers.DecodeBase64Unicode("bABiAGwAUQB1AGUAcwB0AGkAbwBuAA==")
            Me.lblDescQuestion.Size = New System.Drawing.Size(51, 16)
            Me.lblDescQuestion.Text = TextHelpers.DecodeBase64Unicode("")
            '
            'timSlideShow
            '
            Me.timSlideShow.Interval = 7000
            '
            'timFinish
            '
            Me.timFinish.Interval = 500
            '
            'timLevel
            '
            Me.timLevel.Interval = 500
            '
            'panFinish
            '
            Me.panFinish.BackColor = System.Drawing.Color.FromArgb(83, 98, 147)
            Me.panFinish.Controls.Add(Me.lblFinish)
            Me.panFinish.Controls.Add(Me.lblFinishTitle)
            Me.panFinish.Location = New System.Drawing.Point(23, 28)
            Me.panFinish.Name = TextHelpers.DecodeBase64Unicode("")
            Me.panFinish.Size = New System.Drawing.Size(120, 151)
            Me.panFinish.Visible = False
            '
            'lblFinish
            '
            Me.lblFinish.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.lblFinish.Font = New System.Drawing.Font(TextHelpers.DecodeBase64Unicode("TgBpAG4AYQA="), 10.0!, System.Drawing.FontStyle.Regular)
            Me.lblFinish.ForeColor = System.Drawing.Color.White
            Me.lblFinish.Location = New System.Drawing.Point(7, 42)
            Me.lblFinish.Name = TextHelpers.DecodeBase64Unicode("")
            Me.lblFinish.Size = New System.Drawing.Size(108, 105)
            Me.lblFinish.Text = TextHelpers.DecodeBase64Unicode("UwBpAGUAIABoAGEAYgBlAG4AIABkAGkAZQBzAGUAIABMAGUAawB0AGkAbwBuACAAZQByAGYAbwBsAGcAcgBlAGkAYwBoACAAdwBpAGUAZABlAHIAaABvAGwAdAAuACAASwBlAGgAcgBlAG4AIABTAGkAZQAgAHoAdQByACAAQQB1AHMAdwBhAGgAbAAgAHoAdQByAPwAYwBrACwAIAB1AG0AIAB3AGUAaQB0AGUAcgBlACAATABlAHIAbgBlAGkAbgBoAGUAaQB0AGUAbgAgAGEAdQBzACAAYQBuAGQAZQByAGUAbgAgAEwAZQBrAHQAaQBvAG4AZQBuACAAegB1ACAAdwBpAGUAZABlAHIAaABvAGwAZQBuAC4A")
            '
            'lblFinishTitle
            '
            Me.lblFinishTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.lblFinishTitle.Font = New System.Drawing.Font(TextHelpers.DecodeBase64Unicode("TgBpAG4AYQA="), 14.0!, System.Drawing.FontStyle.Bold)
            Me.lblFinishTitle.ForeColor = System.Drawing.Color.DarkOrange
            Me.lblFinishTitle.Location = New System.Drawing.Point(3, 12)
            Me.lblFinishTitle.Name = TextHelpers.DecodeBase64Unicode("")
            Me.lblFinishTitle.Size = New System.Drawing.Size(115, 24)
            Me.lblFinishTitle.Text = TextHelpers.DecodeBase64Unicode("QgByAGEAdgBvACEA")
            Me.lblFinishTitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
            '
            'timLearnDuration
            '
            Me.timLearnDuration.Interval = 1000
            '
            'picInput
            '
            Me.picInput.Location = New System.Drawing.Point(0, 15)
            Me.picInput.Name = TextHelpers.DecodeBase64Unicode("cABpAGMASQBuAHAAdQB0AA==")
            Me.picInput.Size = New System.Drawing.Size(178, 178)
            Me.picInput.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
            Me.picInput.Visible = False
            '
            'timImplodePicture
            '
            Me.timImplodePicture.Interval = 10
            '
            'timExplodePicture
            '
            Me.timExplodePicture.Interval = 10
            '
            'timPicDelay
            '
            Me.timPicDelay.Interval = 1000
            '
            'MultipleChoicePanel
            '
            Me.MultipleChoicePanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.MultipleChoicePanel.AutoScroll = True
            Me.MultipleChoicePanel.BackColor = System.Drawing.Color.White
            Me.MultipleChoicePanel.Controls.Add(Me.chkAnswer8)
            Me.MultipleChoicePanel.Controls.Add(Me.chkAnswer7)
            Me.MultipleChoicePanel.Controls.Add(Me.chkAnswer6)
            Me.MultipleChoicePanel.Controls.Add(Me.chkAnswer5)
            Me.MultipleChoicePanel.Controls.Add(Me.chkAnswer4)
            Me.MultipleChoicePanel.Controls.Add(Me.chkAnswer3)
            Me.MultipleChoicePanel.Controls.Add(Me.chkAnswer2)
            Me.MultipleChoicePanel.Controls.Add(Me.chkAnswer1)
            Me.MultipleChoicePanel.Controls.Add(Me.txtAnswer8)
            Me.MultipleChoicePanel.Controls.Add(Me.txtAnswer7)
            Me.MultipleChoicePanel.Controls.Add(Me.txtAnswer6)
            Me.MultipleChoicePanel.Controls.Add(Me.txtAnswer5)
            Me.MultipleChoicePanel.Controls.Add(Me.txtAnswer4)
            Me.MultipleChoicePanel.Controls.Add(Me.txtAnswer3)
            Me.MultipleChoicePanel.Controls.Add(Me.txtAnswer2)
            Me.MultipleChoicePanel.Controls.Add(Me.txtAnswer1)
            Me.MultipleChoicePanel.Location = New System.Drawing.Point(0, 118)
            Me.MultipleChoicePanel.Name = TextHelpers.DecodeBase64Unicode("cABhAG4ATQBDAA==")
            Me.MultipleChoicePanel.Size = New System.Drawing.Size(175, 75)
            Me.MultipleChoicePanel.Visible = False
            '
            'chkAnswer8
            '
            Me.chkAnswer8.Font = New System.Drawing.Font(TextHelpers.DecodeBase64Unicode(""), 10.0!, System.Drawing.FontStyle.Regular)
            Me.chkAnswer8.ForeColor = System.Drawing.Color.White
            Me.chkAnswer8.Location = New System.Drawing.Point(2, 108)
            Me.chkAnswer8.Name = TextHelpers.DecodeBase64Unicode("YwBoAGsAQQBuAHMAdwBlAHIAOAA=")
            Me.chkAnswer8.Size = New System.Drawing.Size(18, 18)
            Me.chkAnswer8.TabIndex = 31
            Me.chkAnswer8.Text = TextHelpers.DecodeBase64Unicode("")
            Me.chkAnswer8.Visible = False
            '
            'chkAnswer7
            '
            Me.chkAnswer7.Font = New System.Drawing.Font(TextHelpers.DecodeBase64Unicode(""), 10.0!, System.Drawing.FontStyle.Regular)
            Me.chkAnswer7.ForeColor = System.Drawing.Color.White
            Me.chkAnswer7.Location = New System.Drawing.Point(2, 92)
            Me.chkAnswer7.Name = TextHelpers.DecodeBase64Unicode("YwBoAGsAQQBuAHMAdwBlAHIANwA=")
            Me.chkAnswer7.Size = New System.Drawing.Size(18, 18)
            Me.chkAnswer7.TabIndex = 30
            Me.chkAnswer7.Text = TextHelpers.DecodeBase64Unicode("")
            Me.chkAnswer7.Visible = False
            '
            'chkAnswer6
            '
            Me.chkAnswer6.Font = New System.Drawing.Font(TextHelpers.DecodeBase64Unicode(""), 10.0!, System.Drawing.FontStyle.Regular)
            Me.chkAnswer6.ForeColor = System.Drawing.Color.White
            Me.chkAnswer6.Location = New System.Drawing.Point(2, 76)
            Me.chkAnswer6.Name = TextHelpers.DecodeBase64Unicode("YwBoAGsAQQBuAHMAdwBlAHIANgA=")
            Me.chkAnswer6.Size = New System.Drawing.Size(18, 18)
            Me.chkAnswer6.TabIndex = 22
            Me.chkAnswer6.Text = TextHelpers.DecodeBase64Unicode("")
            Me.chkAnswer6.Visible = False
            '
            'chkAnswer5
            '
            Me.chkAnswer5.Font = New System.Drawing.Font(TextHelpers.DecodeBase64Unicode(""), 10.0!, System.Drawing.FontStyle.Regular)
            Me.chkAnswer5.ForeColor = System.Drawing.Color.White
            Me.chkAnswer5.Location = New System.Drawing.Point(2, 60)
            Me.chkAnswer5.Name = TextHelpers.DecodeBase64Unicode("YwBoAGsAQQBuAHMAdwBlAHIANQA=")
            Me.chkAnswer5.Size = New System.Drawing.Size(18, 18)
            Me.chkAnswer5.TabIndex = 19
            Me.chkAnswer5.Text = TextHelpers.DecodeBase64Unicode("")
            Me.chkAnswer5.Visible = False
            '
            'chkAnswer4
            '
            Me.chkAnswer4.Font = New System.Drawing.Font(TextHelpers.DecodeBase64Unicode(""), 10.0!, System.Drawing.FontStyle.Regular)
            Me.chkAnswer4.ForeColor = System.Drawing.Color.White
            Me.chkAnswer4.Location = New System.Drawing.Point(2, 45)
            Me.chkAnswer4.Name = TextHelpers.DecodeBase64Unicode("YwBoAGsAQQBuAHMAdwBlAHIANAA=")
            Me.chkAnswer4.Size = New System.Drawing.Size(18, 18)
            Me.chkAnswer4.TabIndex = 16
            Me.chkAnswer4.Text = TextHelpers.DecodeBase64Unicode("")
            Me.chkAnswer4.Visible = False
            '
            'chkAnswer3
            '
            Me.chkAnswer3.Font = New System.Drawing.Font(TextHelpers.DecodeBase64Unicode(""), 10.0!, System.Drawing.FontStyle.Regular)
            Me.chkAnswer3.ForeColor = System.Drawing.Color.White
            Me.chkAnswer3.Location = New System.Drawing.Point(2, 30)
            Me.chkAnswer3.Name = TextHelpers.DecodeBase64Unicode("YwBoAGsAQQBuAHMAdwBlAHIAMwA=")
            Me.chkAnswer3.Size = New System.Drawing.Size(18, 18)
            Me.chkAnswer3.TabIndex = 13
            Me.chkAnswer3.Text = TextHelpers.DecodeBase64Unicode("")
            Me.chkAnswer3.Visible = False
            '
            'chkAnswer2
            '
            Me.chkAnswer2.Font = New System.Drawing.Font(TextHelpers.DecodeBase64Unicode(""), 10.0!, System.Drawing.FontStyle.Regular)
            Me.chkAnswer2.ForeColor = System.Drawing.Color.White
            Me.chkAnswer2.Location = New System.Drawing.Point(2, 15)
            Me.chkAnswer2.Name = TextHelpers.DecodeBase64Unicode("YwBoAGsAQQBuAHMAdwBlAHIAMgA=")
            Me.chkAnswer2.Size = New System.Drawing.Size(18, 18)
            Me.chkAnswer2.TabIndex = 10
            Me.chkAnswer2.Text = TextHelpers.DecodeBase64Unicode("")
            Me.chkAnswer2.Visible = False
            '
            'chkAnswer1
            '
            Me.chkAnswer1.Font = New System.Drawing.Font(TextHelpers.DecodeBase64Unicode(""), 10.0!, System.Drawing.FontStyle.Regular)
            Me.chkAnswer1.ForeColor = System.Drawing.Color.White
            Me.chkAnswer1.Location = New System.Drawing.Point(2, 0)
            Me.chkAnswer1.Name = TextHelpers.DecodeBase64Unicode("YwBoAGsAQQBuAHMAdwBlAHIAMQA=")
            Me.chkAnswer1.Size = New System.Drawing.Size(18, 18)
            Me.chkAnswer1.TabIndex = 6
            Me.chkAnswer1.Text = TextHelpers.DecodeBase64Unicode("")
            Me.chkAnswer1.Visible = False
            '
            'txtAnswer8
            '
            Me.txtAnswer8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.txtAnswer8.Font = New System.Drawing.Font(TextHelpers.DecodeBase64Unicode("TgBpAG4AYQA="), 9.0!, System.Drawing.FontStyle.Regular)
            Me.txtAnswer8.ForeColor = System.Drawing.Color.Black
            Me.txtAnswer8.Location = New System.Drawing.Point(20, 109)
            Me.txtAnswer8.Name = TextHelpers.DecodeBase64Unicode("dAB4AHQAQQBuAHMAdwBlAHIAOAA=")
            Me.txtAnswer8.Size = New System.Drawing.Size(136, 14)
            Me.txtAnswer8.Tag = TextHelpers.DecodeBase64Unicode("")
            Me.txtAnswer8.Text = TextHelpers.DecodeBase64Unicode("")
            Me.txtAnswer8.Visible = False
            '
            'txtAnswer7
            '
            Me.txtAnswer7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.txtAnswer7.Font = New System.Drawing.Font(TextHelpers.DecodeBase64Unicode("TgBpAG4AYQA="), 9.0!, System.Drawing.FontStyle.Regular)
            Me.txtAnswer7.ForeColor = System.Drawing.Color.Black
            Me.txtAnswer7.Location = New System.Drawing.Point(20, 94)
            Me.txtAnswer7.Name = TextHelpers.DecodeBase64Unicode("dAB4AHQAQQBuAHMAdwBlAHIANwA=")
            Me.txtAnswer7.Size = New System.Drawing.Size(136, 14)
            Me.txtAnswer7.Tag = TextHelpers.DecodeBase64Unicode("")
            Me.txtAnswer7.Text = TextHelpers.DecodeBase64Unicode("")
            Me.txtAnswer7.Visible = False
            '
            'txtAnswer6
            '
            Me.txtAnswer6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.txtAnswer6.Font = New System.Drawing.Font(TextHelpers.DecodeBase64Unicode("TgBpAG4AYQA="), 9.0!, System.Drawing.FontStyle.Regular)
            Me.txtAnswer6.ForeColor = System.Drawing.Color.Black
            Me.txtAnswer6.Location = New System.Drawing.Point(20, 77)
            Me.txtAnswer6.Name = TextHelpers.DecodeBase64Unicode("dAB4AHQAQQBuAHMAdwBlAHIANgA=")
            Me.txtAnswer6.Size = New System.Drawing.Size(136, 14)
            Me.txtAnswer6.Tag = TextHelpers.DecodeBase64Unicode("")
            Me.txtAnswer6.Text = TextHelpers.DecodeBase64Unicode("")
            Me.txtAnswer6.Visible = False
            '
            'txtAnswer5
            '
            Me.txtAnswer5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.txtAnswer5.Font = New System.Drawing.Font(TextHelpers.DecodeBase64Unicode("TgBpAG4AYQA="), 9.0!, System.Drawing.FontStyle.Regular)
            Me.txtAnswer5.ForeColor = System.Drawing.Color.Black
            Me.txtAnswer5.Location = New System.Drawing.Point(20, 62)
            Me.txtAnswer5.Name = TextHelpers.DecodeBase64Unicode("dAB4AHQAQQBuAHMAdwBlAHIANQA=")
            Me.txtAnswer5.Size = New System.Drawing.Size(136, 14)
            Me.txtAnswer5.Tag = TextHelpers.DecodeBase64Unicode("")
            Me.txtAnswer5.Text = TextHelpers.DecodeBase64Unicode("")
            Me.txtAnswer5.Visible = False
            '
            'txtAnswer4
            '
            Me.txtAnswer4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.txtAnswer4.Font = New System.Drawing.Font(TextHelpers.DecodeBase64Unicode("TgBpAG4AYQA="), 9.0!, System.Drawing.FontStyle.Regular)
            Me.txtAnswer4.ForeColor = System.Drawing.Color.Black
            Me.txtAnswer4.Location = New System.Drawing.Point(20, 47)
            Me.txtAnswer4.Name = TextHelpers.DecodeBase64Unicode("dAB4AHQAQQBuAHMAdwBlAHIANAA=")
            Me.txtAnswer4.Size = New System.Drawing.Size(136, 14)
            Me.txtAnswer4.Tag = TextHelpers.DecodeBase64Unicode("")
            Me.txtAnswer4.Text = TextHelpers.DecodeBase64Unicode("")
            Me.txtAnswer4.Visible = False
            '
            'txtAnswer3
            '
            Me.txtAnswer3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.txtAnswer3.Font = New System.Drawing.Font(TextHelpers.DecodeBase64Unicode("TgBpAG4AYQA="), 9.0!, System.Drawing.FontStyle.Regular)
            Me.txtAnswer3.ForeColor = System.Drawing.Color.Black
            Me.txtAnswer3.Location = New System.Drawing.Point(20, 32)
            Me.txtAnswer3.Name = TextHelpers.DecodeBase64Unicode("dAB4AHQAQQBuAHMAdwBlAHIAMwA=")
            Me.txtAnswer3.Size = New System.Drawing.Size(136, 14)
            Me.txtAnswer3.Tag = TextHelpers.DecodeBase64Unicode("")
            Me.txtAnswer3.Text = TextHelpers.DecodeBase64Unicode("")
            Me.txtAnswer3.Visible = False
            '
            'txtAnswer2
            '
            Me.txtAnswer2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.txtAnswer2.Font = New System.Drawing.Font(TextHelpers.DecodeBase64Unicode("TgBpAG4AYQA="), 9.0!, System.Drawing.FontStyle.Regular)
            Me.txtAnswer2.ForeColor = System.Drawing.Color.Black
            Me.txtAnswer2.Location = New System.Drawing.Point(20, 17)
            Me.txtAnswer2.Name = TextHelpers.DecodeBase64Unicode("dAB4AHQAQQBuAHMAdwBlAHIAMgA=")
            Me.txtAnswer2.Size = New System.Drawing.Size(136, 14)
            Me.txtAnswer2.Tag = TextHelpers.DecodeBase64Unicode("")
            Me.txtAnswer2.Text = TextHelpers.DecodeBase64Unicode("")
            Me.txtAnswer2.Visible = False
            '
            'txtAnswer1
            '
            Me.txtAnswer1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.txtAnswer1.Font = New System.Drawing.Font(TextHelpers.DecodeBase64Unicode("TgBpAG4AYQA="), 9.0!, System.Drawing.FontStyle.Regular)
            Me.txtAnswer1.ForeColor = System.Drawing.Color.Black
            Me.txtAnswer1.Location = New System.Drawing.Point(20, 2)
            Me.txtAnswer1.Name = TextHelpers.DecodeBase64Unicode("dAB4AHQAQQBuAHMAdwBlAHIAMQA=")
            Me.txtAnswer1.Size = New System.Drawing.Size(136, 14)
            Me.txtAnswer1.Tag = TextHelpers.DecodeBase64Unicode("")
            Me.txtAnswer1.Text = TextHelpers.DecodeBase64Unicode("")
            Me.txtAnswer1.Visible = False
            '
            'lblSlideTime
            '
            Me.lblSlideTime.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.lblSlideTime.Font = New System.Drawing.Font(TextHelpers.DecodeBase64Unicode("TgBpAG4AYQA="), 9.0!, System.Drawing.FontStyle.Bold)
            Me.lblSlideTime.ForeColor = System.Drawing.Color.White
            Me.lblSlideTime.Location = New System.Drawing.Point(2, 16)
            Me.lblSlideTime.Name = TextHelpers.DecodeBase64Unicode("")
            Me.lblSlideTime.Size = New System.Drawing.Size(51, 16)
            Me.lblSlideTime.Text = TextHelpers.DecodeBase64Unicode("")
            Me.lblSlideTime.TextAlign = System.Drawing.ContentAlignment.TopCenter
            Me.lblSlideTime.Visible = False
            '
            'lblSubjectLesson
            '
            Me.lblSubjectLesson.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.lblSubjectLesson.Font = New System.Drawing.Font(TextHelpers.DecodeBase64Unicode("TgBpAG4AYQA="), 9.0!, System.Drawing.FontStyle.Bold)
            Me.lblSubjectLesson.Location = New System.Drawing.Point(0, 0)
            Me.lblSubjectLesson.Size = New System.Drawing.Size(176, 16)
            '
            'lblDescAnswer
            '
            Me.lblDescAnswer.Font = New System.Drawing.Font(TextHelpers.DecodeBase64Unicode("TgBpAG4AYQA="), 9.0!, System.Drawing.FontStyle.Bold)
            Me.lblDescAnswer.ForeColor = System.Drawing.Color.White
            Me.lblDescAnswer.Location = New System.Drawing.Point(0, 104)
            Me.lblDescAnswer.Size = New System.Drawing.Size(83, 16)
            Me.lblDescAnswer.Visible = False
            '
            'txtInput
            '
            Me.txtInput.Font = New System.Drawing.Font(TextHelpers.DecodeBase64Unicode("TgBpAG4AYQA="), 9.0!, System.Drawing.FontStyle.Regular)
            Me.txtInput.Location = New System.Drawing.Point(0, 118)
            Me.txtInput.Multiline = True
            Me.txtInput.Size = New System.Drawing.Size(176, 40)
            Me.txtInput.Visible = False
            '
            'cmdShowPicture, cmdPlaySound, cmdEditCard
            '
            Me.cmdShowPicture.Location = New System.Drawing.Point(2, 196)
            Me.cmdShowPicture.Size = New System.Drawing.Size(22, 22)
            Me.cmdShowPicture.Visible = False
            Me.cmdPlaySound.Location = New System.Drawing.Point(28, 196)
            Me.cmdPlaySound.Size = New System.Drawing.Size(22, 22)
            Me.cmdPlaySound.Visible = False
            Me.cmdEditCard.Location = New System.Drawing.Point(54, 196)
            Me.cmdEditCard.Size = New System.Drawing.Size(22, 22)
            Me.cmdEditCard.Visible = False
            '
            'timButtonDelay
            '
            Me.timButtonDelay.Interval = 500
            '
            'ImageList1: the button pictures are not in the sources; the new-card screen's placeholders
            'stand in, the first of them also the one TryFitText measures the choice texts with.
            '
            Quiz2.QuizForm.AddButtonPlaceholders(Me.ImageList1)
            '
            'FlashcardForm
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
            Me.BackColor = System.Drawing.Color.FromArgb(170, 183, 217)
            Me.ClientSize = New System.Drawing.Size(176, 220)
            Me.Controls.Add(Me.lblSubjectLesson)
            Me.Controls.Add(Me.lblNumOfCardsToDo)
            Me.Controls.Add(Me.lblDescAnswer)
            Me.Controls.Add(Me.txtInput)
            Me.Controls.Add(Me.cmdShowPicture)
            Me.Controls.Add(Me.cmdPlaySound)
            Me.Controls.Add(Me.cmdEditCard)
            Me.Controls.Add(Me.lblSlideTime)
            Me.Controls.Add(Me.lblLevel)
            Me.Controls.Add(Me.lblDescQuestion)
            Me.Controls.Add(Me.lblDescSolution)
            Me.Controls.Add(Me.txtQuestion)
            Me.Controls.Add(Me.MultipleChoicePanel)
            Me.Controls.Add(Me.txtAnswer)
            Me.Controls.Add(Me.picInput)
            Me.Controls.Add(Me.panFinish)
            Me.KeyPreview = True
            Me.Menu = Me.MainMenu1
            Me.Name = TextHelpers.DecodeBase64Unicode("RgBvAHIAbQBMAGUAcwBzAG8AbgA=")
            Me.Text = TextHelpers.DecodeBase64Unicode("")
            Me.panFinish.ResumeLayout(False)
            Me.MultipleChoicePanel.ResumeLayout(False)
            Me.ResumeLayout(False)
        End Sub

End Class
End Namespace
