Namespace Flashcards

    Partial Public Class QuizForm
        Inherits System.Windows.Forms.Form

        <System.Diagnostics.DebuggerStepThrough()>
        Private Sub InitializeComponent()
            Me.lblNumOfCardsToDo = New System.Windows.Forms.Label()
            Me.txtQuestion = New System.Windows.Forms.TextBox()
            Me.txtAnswer = New System.Windows.Forms.TextBox()
            Me.MainMenu1 = New System.Windows.Forms.MainMenu()
            Me.miCancel = New System.Windows.Forms.MenuItem()
            Me.miMenue = New System.Windows.Forms.MenuItem()
            Me.lblLevel = New System.Windows.Forms.Label()
            Me.lblAnswer = New System.Windows.Forms.Label()
            Me.lblQuestion = New System.Windows.Forms.Label()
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
            Me.panMC = New System.Windows.Forms.Panel()
            Me.chkAnswer8 = New System.Windows.Forms.CheckBox()
            Me.chkAnswer7 = New System.Windows.Forms.CheckBox()
            Me.chkAnswer6 = New System.Windows.Forms.CheckBox()
            Me.chkAnswer5 = New System.Windows.Forms.CheckBox()
            Me.chkAnswer4 = New System.Windows.Forms.CheckBox()
            Me.chkAnswer3 = New System.Windows.Forms.CheckBox()
            Me.chkAnswer2 = New System.Windows.Forms.CheckBox()
            Me.chkAnswer1 = New System.Windows.Forms.CheckBox()
            Me.txtAnswer8 = New System.Windows.Forms.Label()
            Me.txtAnswer7 = New System.Windows.Forms.Label()
            Me.txtAnswer6 = New System.Windows.Forms.Label()
            Me.txtAnswer5 = New System.Windows.Forms.Label()
            Me.txtAnswer4 = New System.Windows.Forms.Label()
            Me.txtAnswer3 = New System.Windows.Forms.Label()
            Me.txtAnswer2 = New System.Windows.Forms.Label()
            Me.txtAnswer1 = New System.Windows.Forms.Label()
            Me.lblSlideTime = New System.Windows.Forms.Label()
            Me.panFinish.SuspendLayout()
            Me.panMC.SuspendLayout()
            Me.SuspendLayout()
            '
            'lblNumOfCardsToDo
            '
            Me.lblNumOfCardsToDo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.lblNumOfCardsToDo.Font = New System.Drawing.Font(Utilities.DecodeBase64Text("TgBpAG4AYQA="), 9.0!, System.Drawing.FontStyle.Bold)
            Me.lblNumOfCardsToDo.ForeColor = System.Drawing.Color.White
            Me.lblNumOfCardsToDo.Location = New System.Drawing.Point(114, -1)
            Me.lblNumOfCardsToDo.Name = Utilities.DecodeBase64Text("")
            Me.lblNumOfCardsToDo.Size = New System.Drawing.Size(60, 14)
            Me.lblNumOfCardsToDo.Text = Utilities.DecodeBase64Text("")
            Me.lblNumOfCardsToDo.TextAlign = System.Drawing.ContentAlignment.TopRight
            '
            'txtQuestion
            '
            Me.txtQuestion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.txtQuestion.Font = New System.Drawing.Font(Utilities.DecodeBase64Text("TgBpAG4AYQA="), 9.0!, System.Drawing.FontStyle.Regular)
            Me.txtQuestion.Location = New System.Drawing.Point(0, 14)
            Me.txtQuestion.Multiline = True
            Me.txtQuestion.Name = Utilities.DecodeBase64Text("dAB4AHQAUQB1AGUAcwB0AGkAbwBuAA==")
            Me.txtQuestion.Size = New System.Drawing.Size(176, 75)
            Me.txtQuestion.TabIndex = 5
            Me.txtQuestion.Text = Utilities.DecodeBase64Text("VABlAHgAdABCAG8AeAAxAA==")
            '
            'txtAnswer
            '
            Me.txtAnswer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.txtAnswer.Font = New System.Drawing.Font(Utilities.DecodeBase64Text("TgBpAG4AYQA="), 9.0!, System.Drawing.FontStyle.Regular)
            Me.txtAnswer.Location = New System.Drawing.Point(0, 104)
            Me.txtAnswer.Multiline = True
            Me.txtAnswer.Name = Utilities.DecodeBase64Text("dAB4AHQAQQBuAHMAdwBlAHIA")
            Me.txtAnswer.Size = New System.Drawing.Size(176, 75)
            Me.txtAnswer.TabIndex = 7
            Me.txtAnswer.Text = Utilities.DecodeBase64Text("VABlAHgAdABCAG8AeAAyAA==")
            '
            'MainMenu1
            '
            Me.MainMenu1.MenuItems.Add(Me.miCancel)
            Me.MainMenu1.MenuItems.Add(Me.miMenue)
            '
            'miCancel
            '
            Me.miCancel.Text = Utilities.DecodeBase64Text("QQBiAGIAcgBlAGMAaABlAG4A")
            '
            'miMenue
            '
            Me.miMenue.Text = Utilities.DecodeBase64Text("TQBlAG4A/AA=")
            '
            'lblLevel
            '
            Me.lblLevel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.lblLevel.Font = New System.Drawing.Font(Utilities.DecodeBase64Text("TgBpAG4AYQA="), 9.0!, System.Drawing.FontStyle.Bold)
            Me.lblLevel.ForeColor = System.Drawing.Color.White
            Me.lblLevel.Location = New System.Drawing.Point(90, 90)
            Me.lblLevel.Name = Utilities.DecodeBase64Text("")
            Me.lblLevel.Size = New System.Drawing.Size(83, 13)
            Me.lblLevel.Text = Utilities.DecodeBase64Text("TABlAHYAZQBsADoAIAAyAA==")
            Me.lblLevel.TextAlign = System.Drawing.ContentAlignment.TopRight
            '
            'lblAnswer
            '
            Me.lblAnswer.Font = New System.Drawing.Font(Utilities.DecodeBase64Text("TgBpAG4AYQA="), 9.0!, System.Drawing.FontStyle.Bold)
            Me.lblAnswer.ForeColor = System.Drawing.Color.White
            Me.lblAnswer.Location = New System.Drawing.Point(0, 90)
            Me.lblAnswer.Name = Utilities.DecodeBase64Text("bABiAGwAQQBuAHMAdwBlAHIA")
            Me.lblAnswer.Size = New System.Drawing.Size(83, 13)
            Me.lblAnswer.Text = Utilities.DecodeBase64Text("QQBuAHQAdwBvAHIAdAA=")
            '
            'lblQuestion
            '
            Me.lblQuestion.Font = New System.Drawing.Font(Utilities.DecodeBase64Text("TgBpAG4AYQA="), 9.0!, System.Drawing.FontStyle.Bold)
            Me.lblQuestion.ForeColor = System.Drawing.Color.White
            Me.lblQuestion.Location = New System.Drawing.Point(2, -1)
            Me.lblQuestion.Name = Utilities.DecodeBase64Text("bABiAGwAUQB1AGUAcwB0AGkAbwBuAA==")
            Me.lblQuestion.Size = New System.Drawing.Size(51, 14)
            Me.lblQuestion.Text = Utilities.DecodeBase64Text("")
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
            Me.panFinish.Location = New System.Drawing.Point(23, 14)
            Me.panFinish.Name = Utilities.DecodeBase64Text("")
            Me.panFinish.Size = New System.Drawing.Size(120, 151)
            Me.panFinish.Visible = False
            '
            'lblFinish
            '
            Me.lblFinish.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.lblFinish.Font = New System.Drawing.Font(Utilities.DecodeBase64Text("TgBpAG4AYQA="), 10.0!, System.Drawing.FontStyle.Regular)
            Me.lblFinish.ForeColor = System.Drawing.Color.White
            Me.lblFinish.Location = New System.Drawing.Point(7, 42)
            Me.lblFinish.Name = Utilities.DecodeBase64Text("")
            Me.lblFinish.Size = New System.Drawing.Size(108, 105)
            Me.lblFinish.Text = Utilities.DecodeBase64Text("UwBpAGUAIABoAGEAYgBlAG4AIABkAGkAZQBzAGUAIABMAGUAawB0AGkAbwBuACAAZQByAGYAbwBsAGcAcgBlAGkAYwBoACAAdwBpAGUAZABlAHIAaABvAGwAdAAuACAASwBlAGgAcgBlAG4AIABTAGkAZQAgAHoAdQByACAAQQB1AHMAdwBhAGgAbAAgAHoAdQByAPwAYwBrACwAIAB1AG0AIAB3AGUAaQB0AGUAcgBlACAATABlAHIAbgBlAGkAbgBoAGUAaQB0AGUAbgAgAGEAdQBzACAAYQBuAGQAZQByAGUAbgAgAEwAZQBrAHQAaQBvAG4AZQBuACAAegB1ACAAdwBpAGUAZABlAHIAaABvAGwAZQBuAC4A")
            '
            'lblFinishTitle
            '
            Me.lblFinishTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.lblFinishTitle.Font = New System.Drawing.Font(Utilities.DecodeBase64Text("TgBpAG4AYQA="), 14.0!, System.Drawing.FontStyle.Bold)
            Me.lblFinishTitle.ForeColor = System.Drawing.Color.DarkOrange
            Me.lblFinishTitle.Location = New System.Drawing.Point(3, 12)
            Me.lblFinishTitle.Name = Utilities.DecodeBase64Text("")
            Me.lblFinishTitle.Size = New System.Drawing.Size(115, 21)
            Me.lblFinishTitle.Text = Utilities.DecodeBase64Text("QgByAGEAdgBvACEA")
            Me.lblFinishTitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
            '
            'timLearnDuration
            '
            Me.timLearnDuration.Interval = 1000
            '
            'picInput
            '
            Me.picInput.Location = New System.Drawing.Point(0, 1)
            Me.picInput.Name = Utilities.DecodeBase64Text("cABpAGMASQBuAHAAdQB0AA==")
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
            'panMC
            '
            Me.panMC.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.panMC.AutoScroll = True
            Me.panMC.BackColor = System.Drawing.Color.White
            Me.panMC.Controls.Add(Me.chkAnswer8)
            Me.panMC.Controls.Add(Me.chkAnswer7)
            Me.panMC.Controls.Add(Me.chkAnswer6)
            Me.panMC.Controls.Add(Me.chkAnswer5)
            Me.panMC.Controls.Add(Me.chkAnswer4)
            Me.panMC.Controls.Add(Me.chkAnswer3)
            Me.panMC.Controls.Add(Me.chkAnswer2)
            Me.panMC.Controls.Add(Me.chkAnswer1)
            Me.panMC.Controls.Add(Me.txtAnswer8)
            Me.panMC.Controls.Add(Me.txtAnswer7)
            Me.panMC.Controls.Add(Me.txtAnswer6)
            Me.panMC.Controls.Add(Me.txtAnswer5)
            Me.panMC.Controls.Add(Me.txtAnswer4)
            Me.panMC.Controls.Add(Me.txtAnswer3)
            Me.panMC.Controls.Add(Me.txtAnswer2)
            Me.panMC.Controls.Add(Me.txtAnswer1)
            Me.panMC.Location = New System.Drawing.Point(0, 104)
            Me.panMC.Name = Utilities.DecodeBase64Text("cABhAG4ATQBDAA==")
            Me.panMC.Size = New System.Drawing.Size(175, 75)
            Me.panMC.Visible = False
            '
            'chkAnswer8
            '
            Me.chkAnswer8.Font = New System.Drawing.Font(Utilities.DecodeBase64Text(""), 10.0!, System.Drawing.FontStyle.Regular)
            Me.chkAnswer8.ForeColor = System.Drawing.Color.White
            Me.chkAnswer8.Location = New System.Drawing.Point(2, 108)
            Me.chkAnswer8.Name = Utilities.DecodeBase64Text("YwBoAGsAQQBuAHMAdwBlAHIAOAA=")
            Me.chkAnswer8.Size = New System.Drawing.Size(18, 18)
            Me.chkAnswer8.TabIndex = 31
            Me.chkAnswer8.Text = Utilities.DecodeBase64Text("")
            Me.chkAnswer8.Visible = False
            '
            'chkAnswer7
            '
            Me.chkAnswer7.Font = New System.Drawing.Font(Utilities.DecodeBase64Text(""), 10.0!, System.Drawing.FontStyle.Regular)
            Me.chkAnswer7.ForeColor = System.Drawing.Color.White
            Me.chkAnswer7.Location = New System.Drawing.Point(2, 92)
            Me.chkAnswer7.Name = Utilities.DecodeBase64Text("YwBoAGsAQQBuAHMAdwBlAHIANwA=")
            Me.chkAnswer7.Size = New System.Drawing.Size(18, 18)
            Me.chkAnswer7.TabIndex = 30
            Me.chkAnswer7.Text = Utilities.DecodeBase64Text("")
            Me.chkAnswer7.Visible = False
            '
            'chkAnswer6
            '
            Me.chkAnswer6.Font = New System.Drawing.Font(Utilities.DecodeBase64Text(""), 10.0!, System.Drawing.FontStyle.Regular)
            Me.chkAnswer6.ForeColor = System.Drawing.Color.White
            Me.chkAnswer6.Location = New System.Drawing.Point(2, 76)
            Me.chkAnswer6.Name = Utilities.DecodeBase64Text("YwBoAGsAQQBuAHMAdwBlAHIANgA=")
            Me.chkAnswer6.Size = New System.Drawing.Size(18, 18)
            Me.chkAnswer6.TabIndex = 22
            Me.chkAnswer6.Text = Utilities.DecodeBase64Text("")
            Me.chkAnswer6.Visible = False
            '
            'chkAnswer5
            '
            Me.chkAnswer5.Font = New System.Drawing.Font(Utilities.DecodeBase64Text(""), 10.0!, System.Drawing.FontStyle.Regular)
            Me.chkAnswer5.ForeColor = System.Drawing.Color.White
            Me.chkAnswer5.Location = New System.Drawing.Point(2, 60)
            Me.chkAnswer5.Name = Utilities.DecodeBase64Text("YwBoAGsAQQBuAHMAdwBlAHIANQA=")
            Me.chkAnswer5.Size = New System.Drawing.Size(18, 18)
            Me.chkAnswer5.TabIndex = 19
            Me.chkAnswer5.Text = Utilities.DecodeBase64Text("")
            Me.chkAnswer5.Visible = False
            '
            'chkAnswer4
            '
            Me.chkAnswer4.Font = New System.Drawing.Font(Utilities.DecodeBase64Text(""), 10.0!, System.Drawing.FontStyle.Regular)
            Me.chkAnswer4.ForeColor = System.Drawing.Color.White
            Me.chkAnswer4.Location = New System.Drawing.Point(2, 45)
            Me.chkAnswer4.Name = Utilities.DecodeBase64Text("YwBoAGsAQQBuAHMAdwBlAHIANAA=")
            Me.chkAnswer4.Size = New System.Drawing.Size(18, 18)
            Me.chkAnswer4.TabIndex = 16
            Me.chkAnswer4.Text = Utilities.DecodeBase64Text("")
            Me.chkAnswer4.Visible = False
            '
            'chkAnswer3
            '
            Me.chkAnswer3.Font = New System.Drawing.Font(Utilities.DecodeBase64Text(""), 10.0!, System.Drawing.FontStyle.Regular)
            Me.chkAnswer3.ForeColor = System.Drawing.Color.White
            Me.chkAnswer3.Location = New System.Drawing.Point(2, 30)
            Me.chkAnswer3.Name = Utilities.DecodeBase64Text("YwBoAGsAQQBuAHMAdwBlAHIAMwA=")
            Me.chkAnswer3.Size = New System.Drawing.Size(18, 18)
            Me.chkAnswer3.TabIndex = 13
            Me.chkAnswer3.Text = Utilities.DecodeBase64Text("")
            Me.chkAnswer3.Visible = False
            '
            'chkAnswer2
            '
            Me.chkAnswer2.Font = New System.Drawing.Font(Utilities.DecodeBase64Text(""), 10.0!, System.Drawing.FontStyle.Regular)
            Me.chkAnswer2.ForeColor = System.Drawing.Color.White
            Me.chkAnswer2.Location = New System.Drawing.Point(2, 15)
            Me.chkAnswer2.Name = Utilities.DecodeBase64Text("YwBoAGsAQQBuAHMAdwBlAHIAMgA=")
            Me.chkAnswer2.Size = New System.Drawing.Size(18, 18)
            Me.chkAnswer2.TabIndex = 10
            Me.chkAnswer2.Text = Utilities.DecodeBase64Text("")
            Me.chkAnswer2.Visible = False
            '
            'chkAnswer1
            '
            Me.chkAnswer1.Font = New System.Drawing.Font(Utilities.DecodeBase64Text(""), 10.0!, System.Drawing.FontStyle.Regular)
            Me.chkAnswer1.ForeColor = System.Drawing.Color.White
            Me.chkAnswer1.Location = New System.Drawing.Point(2, 0)
            Me.chkAnswer1.Name = Utilities.DecodeBase64Text("YwBoAGsAQQBuAHMAdwBlAHIAMQA=")
            Me.chkAnswer1.Size = New System.Drawing.Size(18, 18)
            Me.chkAnswer1.TabIndex = 6
            Me.chkAnswer1.Text = Utilities.DecodeBase64Text("")
            Me.chkAnswer1.Visible = False
            '
            'txtAnswer8
            '
            Me.txtAnswer8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.txtAnswer8.Font = New System.Drawing.Font(Utilities.DecodeBase64Text("TgBpAG4AYQA="), 9.0!, System.Drawing.FontStyle.Regular)
            Me.txtAnswer8.ForeColor = System.Drawing.Color.Black
            Me.txtAnswer8.Location = New System.Drawing.Point(20, 109)
            Me.txtAnswer8.Name = Utilities.DecodeBase64Text("dAB4AHQAQQBuAHMAdwBlAHIAOAA=")
            Me.txtAnswer8.Size = New System.Drawing.Size(136, 14)
            Me.txtAnswer8.Tag = Utilities.DecodeBase64Text("")
            Me.txtAnswer8.Text = Utilities.DecodeBase64Text("")
            Me.txtAnswer8.Visible = False
            '
            'txtAnswer7
            '
            Me.txtAnswer7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.txtAnswer7.Font = New System.Drawing.Font(Utilities.DecodeBase64Text("TgBpAG4AYQA="), 9.0!, System.Drawing.FontStyle.Regular)
            Me.txtAnswer7.ForeColor = System.Drawing.Color.Black
            Me.txtAnswer7.Location = New System.Drawing.Point(20, 94)
            Me.txtAnswer7.Name = Utilities.DecodeBase64Text("dAB4AHQAQQBuAHMAdwBlAHIANwA=")
            Me.txtAnswer7.Size = New System.Drawing.Size(136, 14)
            Me.txtAnswer7.Tag = Utilities.DecodeBase64Text("")
            Me.txtAnswer7.Text = Utilities.DecodeBase64Text("")
            Me.txtAnswer7.Visible = False
            '
            'txtAnswer6
            '
            Me.txtAnswer6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.txtAnswer6.Font = New System.Drawing.Font(Utilities.DecodeBase64Text("TgBpAG4AYQA="), 9.0!, System.Drawing.FontStyle.Regular)
            Me.txtAnswer6.ForeColor = System.Drawing.Color.Black
            Me.txtAnswer6.Location = New System.Drawing.Point(20, 77)
            Me.txtAnswer6.Name = Utilities.DecodeBase64Text("dAB4AHQAQQBuAHMAdwBlAHIANgA=")
            Me.txtAnswer6.Size = New System.Drawing.Size(136, 14)
            Me.txtAnswer6.Tag = Utilities.DecodeBase64Text("")
            Me.txtAnswer6.Text = Utilities.DecodeBase64Text("")
            Me.txtAnswer6.Visible = False
            '
            'txtAnswer5
            '
            Me.txtAnswer5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.txtAnswer5.Font = New System.Drawing.Font(Utilities.DecodeBase64Text("TgBpAG4AYQA="), 9.0!, System.Drawing.FontStyle.Regular)
            Me.txtAnswer5.ForeColor = System.Drawing.Color.Black
            Me.txtAnswer5.Location = New System.Drawing.Point(20, 62)
            Me.txtAnswer5.Name = Utilities.DecodeBase64Text("dAB4AHQAQQBuAHMAdwBlAHIANQA=")
            Me.txtAnswer5.Size = New System.Drawing.Size(136, 14)
            Me.txtAnswer5.Tag = Utilities.DecodeBase64Text("")
            Me.txtAnswer5.Text = Utilities.DecodeBase64Text("")
            Me.txtAnswer5.Visible = False
            '
            'txtAnswer4
            '
            Me.txtAnswer4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.txtAnswer4.Font = New System.Drawing.Font(Utilities.DecodeBase64Text("TgBpAG4AYQA="), 9.0!, System.Drawing.FontStyle.Regular)
            Me.txtAnswer4.ForeColor = System.Drawing.Color.Black
            Me.txtAnswer4.Location = New System.Drawing.Point(20, 47)
            Me.txtAnswer4.Name = Utilities.DecodeBase64Text("dAB4AHQAQQBuAHMAdwBlAHIANAA=")
            Me.txtAnswer4.Size = New System.Drawing.Size(136, 14)
            Me.txtAnswer4.Tag = Utilities.DecodeBase64Text("")
            Me.txtAnswer4.Text = Utilities.DecodeBase64Text("")
            Me.txtAnswer4.Visible = False
            '
            'txtAnswer3
            '
            Me.txtAnswer3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.txtAnswer3.Font = New System.Drawing.Font(Utilities.DecodeBase64Text("TgBpAG4AYQA="), 9.0!, System.Drawing.FontStyle.Regular)
            Me.txtAnswer3.ForeColor = System.Drawing.Color.Black
            Me.txtAnswer3.Location = New System.Drawing.Point(20, 32)
            Me.txtAnswer3.Name = Utilities.DecodeBase64Text("dAB4AHQAQQBuAHMAdwBlAHIAMwA=")
            Me.txtAnswer3.Size = New System.Drawing.Size(136, 14)
            Me.txtAnswer3.Tag = Utilities.DecodeBase64Text("")
            Me.txtAnswer3.Text = Utilities.DecodeBase64Text("")
            Me.txtAnswer3.Visible = False
            '
            'txtAnswer2
            '
            Me.txtAnswer2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.txtAnswer2.Font = New System.Drawing.Font(Utilities.DecodeBase64Text("TgBpAG4AYQA="), 9.0!, System.Drawing.FontStyle.Regular)
            Me.txtAnswer2.ForeColor = System.Drawing.Color.Black
            Me.txtAnswer2.Location = New System.Drawing.Point(20, 17)
            Me.txtAnswer2.Name = Utilities.DecodeBase64Text("dAB4AHQAQQBuAHMAdwBlAHIAMgA=")
            Me.txtAnswer2.Size = New System.Drawing.Size(136, 14)
            Me.txtAnswer2.Tag = Utilities.DecodeBase64Text("")
            Me.txtAnswer2.Text = Utilities.DecodeBase64Text("")
            Me.txtAnswer2.Visible = False
            '
            'txtAnswer1
            '
            Me.txtAnswer1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.txtAnswer1.Font = New System.Drawing.Font(Utilities.DecodeBase64Text("TgBpAG4AYQA="), 9.0!, System.Drawing.FontStyle.Regular)
            Me.txtAnswer1.ForeColor = System.Drawing.Color.Black
            Me.txtAnswer1.Location = New System.Drawing.Point(20, 2)
            Me.txtAnswer1.Name = Utilities.DecodeBase64Text("dAB4AHQAQQBuAHMAdwBlAHIAMQA=")
            Me.txtAnswer1.Size = New System.Drawing.Size(136, 14)
            Me.txtAnswer1.Tag = Utilities.DecodeBase64Text("")
            Me.txtAnswer1.Text = Utilities.DecodeBase64Text("")
            Me.txtAnswer1.Visible = False
            '
            'lblSlideTime
            '
            Me.lblSlideTime.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.lblSlideTime.Font = New System.Drawing.Font(Utilities.DecodeBase64Text("TgBpAG4AYQA="), 9.0!, System.Drawing.FontStyle.Bold)
            Me.lblSlideTime.ForeColor = System.Drawing.Color.White
            Me.lblSlideTime.Location = New System.Drawing.Point(64, -1)
            Me.lblSlideTime.Name = Utilities.DecodeBase64Text("")
            Me.lblSlideTime.Size = New System.Drawing.Size(51, 14)
            Me.lblSlideTime.Text = Utilities.DecodeBase64Text("")
            Me.lblSlideTime.TextAlign = System.Drawing.ContentAlignment.TopCenter
            Me.lblSlideTime.Visible = False
            '
            'QuizForm
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
            Me.BackColor = System.Drawing.Color.FromArgb(170, 183, 217)
            Me.ClientSize = New System.Drawing.Size(176, 180)
            Me.Controls.Add(Me.lblNumOfCardsToDo)
            Me.Controls.Add(Me.lblSlideTime)
            Me.Controls.Add(Me.lblLevel)
            Me.Controls.Add(Me.lblQuestion)
            Me.Controls.Add(Me.lblAnswer)
            Me.Controls.Add(Me.txtQuestion)
            Me.Controls.Add(Me.panMC)
            Me.Controls.Add(Me.txtAnswer)
            Me.Controls.Add(Me.picInput)
            Me.Controls.Add(Me.panFinish)
            Me.KeyPreview = True
            Me.Menu = Me.MainMenu1
            Me.Name = Utilities.DecodeBase64Text("RgBvAHIAbQBMAGUAcwBzAG8AbgA=")
            Me.Text = Utilities.DecodeBase64Text("")
            Me.panFinish.ResumeLayout(False)
            Me.panMC.ResumeLayout(False)
            Me.ResumeLayout(False)
        End Sub

    End Class

End Namespace
