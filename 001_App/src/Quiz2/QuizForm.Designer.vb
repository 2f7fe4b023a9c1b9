Namespace Quiz2
Partial Class QuizForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtQuestion As System.Windows.Forms.TextBox
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents cmdInsertPicture As Controls.ImageButton
    Friend WithEvents picInput As System.Windows.Forms.PictureBox
    Friend WithEvents cmdShowPicture As Controls.ImageButton
    Friend WithEvents cmdRemovePicture As Controls.ImageButton
    Friend WithEvents cmdRemoveSound As Controls.ImageButton
    Friend WithEvents cmdPlaySound As Controls.ImageButton
    Friend WithEvents cmdMC_Template As Controls.ImageButton
    Friend WithEvents panMC As System.Windows.Forms.Panel
    Friend WithEvents txtAnswer5 As System.Windows.Forms.TextBox
    Friend WithEvents txtAnswer4 As System.Windows.Forms.TextBox
    Friend WithEvents txtAnswer3 As System.Windows.Forms.TextBox
    Friend WithEvents txtAnswer2 As System.Windows.Forms.TextBox
    Friend WithEvents txtAnswer1 As System.Windows.Forms.TextBox
    Friend WithEvents txtAnswer8 As System.Windows.Forms.TextBox
    Friend WithEvents txtAnswer7 As System.Windows.Forms.TextBox
    Friend WithEvents txtAnswer6 As System.Windows.Forms.TextBox
    Friend WithEvents picInputQ As System.Windows.Forms.PictureBox
    Friend WithEvents txtAnswer As System.Windows.Forms.TextBox

    Friend Shared Function GetRemoveSoundButton(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).cmdRemoveSound
    End Function

    Friend Shared Function GetInsertPictureButton(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).cmdInsertPicture
    End Function

    Friend Shared Function GetRemovePictureButton(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).cmdRemovePicture
    End Function

    Friend Shared Function GetMultipleChoiceTemplateButton(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).cmdMC_Template
    End Function

    Friend Shared Function GetShowPictureButton(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).cmdShowPicture
    End Function

    Friend Shared Function GetPlaySoundButton(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).cmdPlaySound
    End Function

    Friend Shared Sub RecordVbError(ByVal ex As Object)
        Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(DirectCast(ex, System.Exception))
    End Sub

    Friend Shared Sub ClearVbError()
        Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError()
    End Sub

    Friend Shared Sub SetPictureSizeMode(ByVal picture As Object, ByVal value As System.Windows.Forms.PictureBoxSizeMode)
        DirectCast(picture, System.Windows.Forms.PictureBox).SizeMode = value
    End Sub

    Friend Shared Sub SetControlSize(ByVal control As Object, ByVal value As System.Drawing.Size)
        DirectCast(control, System.Windows.Forms.Control).Size = value
    End Sub

    Friend Shared Function GetControlWidth(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Width
    End Function

    Friend Shared Function RoundNumber(ByVal value As Double) As Double
        Return System.Math.Round(value)
    End Function

    Friend Shared Function GetControlHeight(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Height
    End Function

    Friend Shared Sub SetControlLocation(ByVal control As Object, ByVal value As System.Drawing.Point)
        DirectCast(control, System.Windows.Forms.Control).Location = value
    End Sub

    Friend Shared Function GetQuestionPictureBox(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).picInputQ
    End Function

    Friend Shared Function GetPictureSizeMode(ByVal picture As Object) As System.Windows.Forms.PictureBoxSizeMode
        Return DirectCast(picture, System.Windows.Forms.PictureBox).SizeMode
    End Function

    Friend Shared Function GetControlSize(ByVal control As Object) As System.Drawing.Size
        Return DirectCast(control, System.Windows.Forms.Control).Size
    End Function

    Friend Shared Function GetControlLocation(ByVal control As Object) As System.Drawing.Point
        Return DirectCast(control, System.Windows.Forms.Control).Location
    End Function

    Friend Shared Sub ApplyLayout(ByVal form As Object)
        DirectCast(form, QuizForm).UpdatePointPositions()
    End Sub

    Friend Shared Function GetAnswerTextBox1(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer1
    End Function

    Friend Shared Sub SetTextBoxMultiline(ByVal textBox As Object, ByVal value As Boolean)
        DirectCast(textBox, System.Windows.Forms.TextBoxBase).Multiline = value
    End Sub

    Friend Shared Function GetAnswerTextBox2(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer2
    End Function

    Friend Shared Function GetAnswerTextBox3(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer3
    End Function

    Friend Shared Function GetAnswerTextBox4(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer4
    End Function

    Friend Shared Function GetAnswerTextBox5(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer5
    End Function

    Friend Shared Function GetAnswerTextBox6(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer6
    End Function

    Friend Shared Function GetAnswerTextBox7(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer7
    End Function

    Friend Shared Function GetAnswerTextBox8(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer8
    End Function

    Friend Shared Sub SetTextBoxWordWrap(ByVal textBox As Object, ByVal value As Boolean)
        DirectCast(textBox, System.Windows.Forms.TextBoxBase).WordWrap = value
    End Sub

    Friend Shared Sub ResetAnswerState(ByVal form As Object)
        DirectCast(form, QuizForm).LayoutControls()
    End Sub

    Friend Shared Function FocusControl2(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Focus()
    End Function

    Friend Shared Function AlwaysTrueA() As Boolean
        Return True
    End Function

    Friend Shared Function AlwaysFalseA() As Boolean
        Return False
    End Function

    Friend Shared Sub ResetAnswerFields(ByVal form As Object)
        DirectCast(form, QuizForm).LayoutControls()
    End Sub

    Friend Shared Sub SetFormKeyPreview(ByVal form As Object, ByVal value As Boolean)
        DirectCast(form, System.Windows.Forms.Form).KeyPreview = value
    End Sub

    Friend Shared Sub SetHardwareButtonControl(ByVal button As Object, ByVal control As Object)
        DirectCast(button, Microsoft.WindowsCE.Forms.HardwareButton).AssociatedControl = DirectCast(control, System.Windows.Forms.Control)
    End Sub

    Friend Shared Sub SetHardwareButtonKey(ByVal button As Object, ByVal value As Microsoft.WindowsCE.Forms.HardwareKeys)
        DirectCast(button, Microsoft.WindowsCE.Forms.HardwareButton).HardwareKey = value
    End Sub

    Friend Shared Function GetAnswerLimit() As Integer
        Return Licensing.ProductConfig.GetMajorVersion()
    End Function

    Friend Shared Function GetQuestionLimit() As Integer
        Return Licensing.ProductConfig.GetMinorVersion()
    End Function

    Friend Shared Sub RecordVbErrorB(ByVal ex As Object)
        Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(DirectCast(ex, System.Exception))
    End Sub

    Friend Shared Sub ClearVbErrorB()
        Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError()
    End Sub

    Friend Shared Function AlwaysTrueB() As Boolean
        Return True
    End Function

    Friend Shared Function AlwaysFalseB() As Boolean
        Return False
    End Function

    Friend Shared Function GetKeyEventKeyCode(ByVal e As Object) As System.Windows.Forms.Keys
        Return DirectCast(e, System.Windows.Forms.KeyEventArgs).KeyCode
    End Function

    Friend Shared Function GetAnswerLimitB() As Integer
        Return Licensing.ProductConfig.GetMajorVersion()
    End Function

    Friend Shared Sub HandleQuestionEvent(ByVal form As Object, ByVal sender As Object, ByVal e As Object)
        DirectCast(form, QuizForm).CancelAndClose(sender, DirectCast(e, System.EventArgs))
    End Sub

    Friend Shared Function GetQuestionLimitB() As Integer
        Return Licensing.ProductConfig.GetMinorVersion()
    End Function

    Friend Shared Sub HandleAnswerEvent(ByVal form As Object, ByVal sender As Object, ByVal e As Object)
        DirectCast(form, QuizForm).SaveCard(sender, DirectCast(e, System.EventArgs))
    End Sub

    Friend Shared Sub RecordVbErrorC(ByVal ex As Object)
        Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(DirectCast(ex, System.Exception))
    End Sub

    Friend Shared Sub ClearVbErrorC()
        Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError()
    End Sub

    Friend Shared Function AlwaysTrueC() As Boolean
        Return True
    End Function

    Friend Shared Function AlwaysFalseC() As Boolean
        Return False
    End Function

    Friend Shared Sub RefreshPictureState(ByVal form As Object)
        DirectCast(form, QuizForm).HandleShown()
    End Sub

    Friend Shared Sub RefreshPictureStateB(ByVal form As Object)
        DirectCast(form, QuizForm).HandleShown()
    End Sub

    Friend Shared Function GetQuestionPictureBoxB(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).picInputQ
    End Function

    Friend Shared Sub HideControl(ByVal control As Object)
        DirectCast(control, System.Windows.Forms.Control).Hide()
    End Sub

    Friend Shared Function AlwaysTrueD() As Boolean
        Return True
    End Function

    Friend Shared Function AlwaysFalseD() As Boolean
        Return False
    End Function

    Friend Shared Function GetInputPictureBox(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).picInput
    End Function

    Friend Shared Sub HideControlB(ByVal control As Object)
        DirectCast(control, System.Windows.Forms.Control).Hide()
    End Sub

    Friend Shared Function AlwaysTrueE() As Boolean
        Return True
    End Function

    Friend Shared Function AlwaysFalseE() As Boolean
        Return False
    End Function

    Friend Shared Sub RefreshLoxState(ByVal form As Object)
        DirectCast(form, QuizForm).StopPlayback()
    End Sub

    Friend Shared Function GetScreenOrientation() As Microsoft.WindowsCE.Forms.ScreenOrientation
        Return Microsoft.WindowsCE.Forms.SystemSettings.ScreenOrientation
    End Function

    Friend Shared Function GetPrimaryScreen2() As Object
        Return System.Windows.Forms.Screen.PrimaryScreen
    End Function

    Friend Shared Function GetWorkingArea(ByVal screen As Object) As System.Drawing.Rectangle
        Return DirectCast(screen, System.Windows.Forms.Screen).WorkingArea
    End Function

    Friend Shared Function GetQuestionPictureBoxC(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).picInputQ
    End Function

    Friend Shared Sub SetControlSizeB(ByVal control As Object, ByVal value As System.Drawing.Size)
        DirectCast(control, System.Windows.Forms.Control).Size = value
    End Sub

    Friend Shared Function GetInputPictureBoxB(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).picInput
    End Function

    Friend Shared Function GetQuestionTextBox2(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtQuestion
    End Function

    Friend Shared Function GetControlFocused(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Focused
    End Function

    Friend Shared Function GetPictureImage(ByVal picture As Object) As Object
        Return DirectCast(picture, System.Windows.Forms.PictureBox).Image
    End Function

    Friend Shared Function ShowMessageWithOptions(ByVal text As Object, ByVal caption As Object, ByVal buttons As System.Windows.Forms.MessageBoxButtons, ByVal icon As System.Windows.Forms.MessageBoxIcon, ByVal defaultButton As System.Windows.Forms.MessageBoxDefaultButton) As System.Windows.Forms.DialogResult
        Return System.Windows.Forms.MessageBox.Show(DirectCast(text, String), DirectCast(caption, String), buttons, icon, defaultButton)
    End Function

    Friend Shared Sub SetQuestionPictureBox(ByVal form As Object, ByVal picture As Object)
        DirectCast(form, QuizForm).picInputQ = DirectCast(picture, System.Windows.Forms.PictureBox)
    End Sub

    Friend Shared Function GetImageWidth(ByVal image As Object) As Integer
        Return DirectCast(image, System.Drawing.Image).Width
    End Function

    Friend Shared Function GetImageHeight(ByVal image As Object) As Integer
        Return DirectCast(image, System.Drawing.Image).Height
    End Function

    Friend Shared Sub SetControlHeight(ByVal control As Object, ByVal value As Integer)
        DirectCast(control, System.Windows.Forms.Control).Height = value
    End Sub

    Friend Shared Sub SetControlWidth(ByVal control As Object, ByVal value As Integer)
        DirectCast(control, System.Windows.Forms.Control).Width = value
    End Sub

    Friend Shared Function GetShowPictureButtonB(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).cmdShowPicture
    End Function

    Friend Shared Sub SetControlVisible(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Control).Visible = value
    End Sub

    Friend Shared Function GetControlVisible(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Visible
    End Function

    Friend Shared Sub SetButtonEnabled(ByVal button As Object, ByVal value As Boolean)
        DirectCast(button, Controls.ImageButton).SetEnabled(value)
    End Sub

    Friend Shared Function GetRemovePictureButtonB(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).cmdRemovePicture
    End Function

    Friend Shared Function IsButtonEnabled(ByVal button As Object) As Boolean
        Return DirectCast(button, Controls.ImageButton).GetEnabled()
    End Function

    Friend Shared Function GetControlWidthB(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Width
    End Function

    Friend Shared Function RoundNumberB(ByVal value As Double) As Double
        Return System.Math.Round(value)
    End Function

    Friend Shared Function GetControlHeightB(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Height
    End Function

    Friend Shared Sub SetControlLocationB(ByVal control As Object, ByVal value As System.Drawing.Point)
        DirectCast(control, System.Windows.Forms.Control).Location = value
    End Sub

    Friend Shared Sub BringControlToFront(ByVal control As Object)
        DirectCast(control, System.Windows.Forms.Control).BringToFront()
    End Sub

    Friend Shared Function GetAnswerTextBoxB(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer
    End Function

    Friend Shared Sub SetInputPictureBox(ByVal form As Object, ByVal picture As Object)
        DirectCast(form, QuizForm).picInput = DirectCast(picture, System.Windows.Forms.PictureBox)
    End Sub

    Friend Shared Function GetMultipleChoicePanel(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).panMC
    End Function

    Friend Shared Function ShowMessage(ByVal text As Object, ByVal caption As Object) As System.Windows.Forms.DialogResult
        Return System.Windows.Forms.MessageBox.Show(DirectCast(text, String), DirectCast(caption, String))
    End Function

    Friend Shared Function GetMainMenuBar(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).MainMenu1
    End Function

    Friend Shared Sub SetFormMenu(ByVal form As Object, ByVal menu As Object)
        DirectCast(form, System.Windows.Forms.Form).Menu = DirectCast(menu, System.Windows.Forms.MainMenu)
    End Sub

    Friend Shared Sub RecordVbErrorD(ByVal ex As Object)
        Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(DirectCast(ex, System.Exception))
    End Sub

    Friend Shared Sub ReportError(ByVal source As Object, ByVal ex As Object, ByVal showMessage As Boolean)
        ErrorHandling2.ErrorReporter.Report(source, DirectCast(ex, System.Exception), showMessage)
    End Sub

    Friend Shared Sub ClearVbErrorD()
        Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError()
    End Sub

    Friend Shared Function AlwaysTrueF() As Boolean
        Return True
    End Function

    Friend Shared Function AlwaysFalseF() As Boolean
        Return False
    End Function

    Friend Shared Function GetQuestionTextBoxB(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtQuestion
    End Function

    Friend Shared Function GetControlFocusedB(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Focused
    End Function

    Friend Shared Function GetQuestionPictureBoxD(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).picInputQ
    End Function

    Friend Shared Function GetPictureImageB(ByVal picture As Object) As Object
        Return DirectCast(picture, System.Windows.Forms.PictureBox).Image
    End Function

    Friend Shared Function GetCurrentItem() As Object
        Return App.Resources.Strings2.ItemText()
    End Function

    Friend Shared Function GetCurrentItemB() As Object
        Return App.Resources.Strings2.ItemTextB()
    End Function

    Friend Shared Function ShowMessageWithOptionsB(ByVal text As Object, ByVal caption As Object, ByVal buttons As System.Windows.Forms.MessageBoxButtons, ByVal icon As System.Windows.Forms.MessageBoxIcon, ByVal defaultButton As System.Windows.Forms.MessageBoxDefaultButton) As System.Windows.Forms.DialogResult
        Return System.Windows.Forms.MessageBox.Show(DirectCast(text, String), DirectCast(caption, String), buttons, icon, defaultButton)
    End Function

    Friend Shared Function GetMainMenuBarB(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).MainMenu1
    End Function

    Friend Shared Sub SetFormMenuB(ByVal form As Object, ByVal menu As Object)
        DirectCast(form, System.Windows.Forms.Form).Menu = DirectCast(menu, System.Windows.Forms.MainMenu)
    End Sub

    Friend Shared Sub SetPictureImage(ByVal picture As Object, ByVal image As Object)
        DirectCast(picture, System.Windows.Forms.PictureBox).Image = DirectCast(image, System.Drawing.Image)
    End Sub

    Friend Shared Sub SetControlTag(ByVal control As Object, ByVal value As Object)
        DirectCast(control, System.Windows.Forms.Control).Tag = value
    End Sub

    Friend Shared Function GetShowPictureButtonC(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).cmdShowPicture
    End Function

    Friend Shared Function GetInputPictureBoxC(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).picInput
    End Function

    Friend Shared Sub SetControlVisibleB(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Control).Visible = value
    End Sub

    Friend Shared Sub SetButtonEnabledB(ByVal button As Object, ByVal value As Boolean)
        DirectCast(button, Controls.ImageButton).SetEnabled(value)
    End Sub

    Friend Shared Function GetRemovePictureButtonC(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).cmdRemovePicture
    End Function

    Friend Shared Function IsButtonEnabledB(ByVal button As Object) As Boolean
        Return DirectCast(button, Controls.ImageButton).GetEnabled()
    End Function

    Friend Shared Function GetAnswerTextBoxC(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer
    End Function

    Friend Shared Function GetMultipleChoicePanelB(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).panMC
    End Function

    Friend Shared Function GetControlVisibleB(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Visible
    End Function

    Friend Shared Function ShowMessageC(ByVal text As Object, ByVal caption As Object) As System.Windows.Forms.DialogResult
        Return System.Windows.Forms.MessageBox.Show(DirectCast(text, String), DirectCast(caption, String))
    End Function

    Friend Shared Sub RecordVbErrorE(ByVal ex As Object)
        Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(DirectCast(ex, System.Exception))
    End Sub

    Friend Shared Sub ReportErrorB(ByVal source As Object, ByVal ex As Object, ByVal showMessage As Boolean)
        ErrorHandling2.ErrorReporter.Report(source, DirectCast(ex, System.Exception), showMessage)
    End Sub

    Friend Shared Sub ClearVbErrorE()
        Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError()
    End Sub

    Friend Shared Function AlwaysTrueG() As Boolean
        Return True
    End Function

    Friend Shared Function AlwaysFalseG() As Boolean
        Return False
    End Function

    Friend Shared Sub RefreshQuestionState(ByVal form As Object)
        DirectCast(form, QuizForm).TogglePicture()
    End Sub

    Friend Shared Sub RefreshLoxStateB(ByVal form As Object)
        DirectCast(form, QuizForm).StopPlayback()
    End Sub

    Friend Shared Function GetQuestionTextBoxC(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtQuestion
    End Function

    Friend Shared Function GetControlFocusedC(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Focused
    End Function

    Friend Shared Function GetCurrentSource() As Object
        Return bi.PlaybackSession.GetCurrentSource()
    End Function

    Friend Shared Function GetStringLength(ByVal text As Object) As Integer
        Return DirectCast(text, String).Length
    End Function

    Friend Shared Function FileExists(ByVal path As Object) As Boolean
        Return System.IO.File.Exists(DirectCast(path, String))
    End Function

    Friend Shared Sub RefreshPictureStateC(ByVal form As Object)
        DirectCast(form, QuizForm).HandleShown()
    End Sub

    Friend Shared Function GetAnswerTextBoxD(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).txtAnswer
    End Function

    Friend Shared Function GetMultipleChoicePanelC(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).panMC
    End Function

    Friend Shared Function GetControlVisibleC(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Visible
    End Function

    Friend Shared Function ShowMessageD(ByVal text As Object, ByVal caption As Object) As System.Windows.Forms.DialogResult
        Return System.Windows.Forms.MessageBox.Show(DirectCast(text, String), DirectCast(caption, String))
    End Function

    Friend Shared Function GetMainMenuBarC(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).MainMenu1
    End Function

    Friend Shared Sub SetFormMenuC(ByVal form As Object, ByVal menu As Object)
        DirectCast(form, System.Windows.Forms.Form).Menu = DirectCast(menu, System.Windows.Forms.MainMenu)
    End Sub

    Friend Shared Function GetPlaySoundButtonB(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).cmdPlaySound
    End Function

    Friend Shared Sub SetControlVisibleC(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Control).Visible = value
    End Sub

    Friend Shared Sub SetButtonEnabledC(ByVal button As Object, ByVal value As Boolean)
        DirectCast(button, Controls.ImageButton).SetEnabled(value)
    End Sub

    Friend Shared Function GetRemoveSoundButtonB(ByVal form As Object) As Object
        Return DirectCast(form, QuizForm).cmdRemoveSound
    End Function

    Friend Shared Function IsButtonEnabledC(ByVal button As Object) As Boolean
        Return DirectCast(button, Controls.ImageButton).GetEnabled()
    End Function
End Class
End Namespace
