Namespace Flashcards2
Partial Class FlashcardForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtQuestion As System.Windows.Forms.TextBox
    Friend WithEvents timSlideShow As System.Windows.Forms.Timer
    Friend WithEvents timFinish As System.Windows.Forms.Timer
    Friend WithEvents timLevel As System.Windows.Forms.Timer
    Friend WithEvents panFinish As System.Windows.Forms.Panel
    Friend WithEvents cmdShowPicture As Global.Controls.ImageButton
    Friend WithEvents picInput As System.Windows.Forms.PictureBox
    Friend WithEvents cmdPlaySound As Global.Controls.ImageButton
    Friend WithEvents cmdEditCard As Global.Controls.ImageButton
    Friend WithEvents timLearnDuration As System.Windows.Forms.Timer
    Friend WithEvents timButtonDelay As System.Windows.Forms.Timer
    Friend WithEvents timImplodePicture As System.Windows.Forms.Timer
    Friend WithEvents timExplodePicture As System.Windows.Forms.Timer

    Friend Shared Sub SetTimerEnabled2(ByVal timer As Object, ByVal value As Boolean)
        DirectCast(timer, System.Windows.Forms.Timer).Enabled = value
    End Sub

    Friend Shared Function ReadPrimaryResource() As Object
        Return Global.App.Resources.Strings2.PrimaryText()
    End Function

    Friend Shared Sub SetMenuItemText2(ByVal item As Object, ByVal text As Object)
        DirectCast(item, System.Windows.Forms.MenuItem).Text = DirectCast(text, String)
    End Sub

    Friend Shared Sub ReportProjectError(ByVal ex As Object)
        Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(DirectCast(ex, System.Exception))
    End Sub

    Friend Shared Sub LogException(ByVal ex As Object, ByVal flag As Boolean)
        Global.ErrorHandling2.ErrorReporter.ReportError(DirectCast(ex, System.Exception), flag)
    End Sub

    Friend Shared Sub ClearProjectError()
        Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError()
    End Sub

    Friend Shared Function ConstantTrue1() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalse1() As Boolean
        Return False
    End Function

    Friend Shared Sub TriggerCalStep(ByVal form As Object)
        DirectCast(form, FlashcardForm).StopPlayback()
    End Sub

    Friend Shared Function GetSlideShowTimer3(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).timSlideShow
    End Function

    Friend Shared Sub SetTimerEnabled22(ByVal timer As Object, ByVal value As Boolean)
        DirectCast(timer, System.Windows.Forms.Timer).Enabled = value
    End Sub

    Friend Shared Function GetLearnDurationTimer3(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).timLearnDuration
    End Function

    Friend Shared Function GetShowPictureButton3(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).cmdShowPicture
    End Function

    Friend Shared Sub SetControlVisible2(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Control).Visible = value
    End Sub

    Friend Shared Function GetPlaySoundButton3(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).cmdPlaySound
    End Function

    Friend Shared Function GetEditCardButton3(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).cmdEditCard
    End Function

    Friend Shared Function GetPicDelayTimer3(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).timPicDelay
    End Function

    Friend Shared Function GetExplodePictureTimer(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).timExplodePicture
    End Function

    Friend Shared Function GetImplodePictureTimer(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).timImplodePicture
    End Function

    Friend Shared Function GetButtonDelayTimer2(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).timButtonDelay
    End Function

    Friend Shared Function GetFinishPanel2(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).panFinish
    End Function

    Friend Shared Function IsControlVisible2(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Visible
    End Function

    Friend Shared Sub ApplyCasValue(ByVal form As Object, ByVal value As Integer)
        DirectCast(form, FlashcardForm).RefreshPanel(value)
    End Sub

    Friend Shared Function GetInputPicture2(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).picInput
    End Function

    Friend Shared Sub HideControl(ByVal control As Object)
        DirectCast(control, System.Windows.Forms.Control).Hide()
    End Sub

    Friend Shared Function GetSoftInputPanel(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).InputPanel1
    End Function

    Friend Shared Sub SetSoftInputPanelEnabled(ByVal panel As Object, ByVal value As Boolean)
        DirectCast(panel, Microsoft.WindowsCE.Forms.InputPanel).Enabled = value
    End Sub

    Friend Shared Function GetFinishTimer2(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).timFinish
    End Function

    Friend Shared Function GetLevelTimer2(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).timLevel
    End Function

    Friend Shared Sub ApplyCavState(ByVal form As Object, ByVal value As Boolean)
        DirectCast(form, FlashcardForm).ShowWaitCursor(value)
    End Sub

    Friend Shared Sub SetSessionIndex(ByVal session As Object, ByVal index As Integer)
        DirectCast(session, Global.Interop.DataOperations).SetIndex(index)
    End Sub

    Friend Shared Sub SetSessionFlag(ByVal session As Object, ByVal value As Boolean)
        DirectCast(session, Global.Interop.DataOperations).SetIsReadOnly(value)
    End Sub

    Friend Shared Sub SetSoftInputPanel(ByVal form As Object, ByVal panel As Object)
        DirectCast(form, FlashcardForm).InputPanel1 = DirectCast(panel, Microsoft.WindowsCE.Forms.InputPanel)
    End Sub

    Friend Shared Function GetMainMenuBar(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).MainMenu1
    End Function

    Friend Shared Function GetMenuItems3(ByVal menu As Object) As Object
        Return DirectCast(menu, System.Windows.Forms.Menu).MenuItems
    End Function

    Friend Shared Sub ClearMenuItems2(ByVal items As Object)
        DirectCast(items, System.Windows.Forms.Menu.MenuItemCollection).Clear()
    End Sub

    Friend Shared Sub SetMainMenuBar(ByVal form As Object, ByVal menu As Object)
        DirectCast(form, FlashcardForm).MainMenu1 = DirectCast(menu, System.Windows.Forms.MainMenu)
    End Sub

    Friend Shared Sub AssignFormMenu(ByVal form As Object, ByVal menu As Object)
        DirectCast(form, System.Windows.Forms.Form).Menu = DirectCast(menu, System.Windows.Forms.MainMenu)
    End Sub

    Friend Shared Sub ReportProjectError2(ByVal ex As Object)
        Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(DirectCast(ex, System.Exception))
    End Sub

    Friend Shared Sub LogException2(ByVal ex As Object, ByVal flag As Boolean)
        Global.ErrorHandling2.ErrorReporter.ReportError(DirectCast(ex, System.Exception), flag)
    End Sub

    Friend Shared Sub ClearProjectError2()
        Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError()
    End Sub

    Friend Shared Sub CloseForm(ByVal form As Object)
        DirectCast(form, System.Windows.Forms.Form).Close()
    End Sub

    Friend Shared Function ConstantTrue2() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalse2() As Boolean
        Return False
    End Function

    Friend Shared Sub TriggerCaoStep(ByVal form As Object)
        DirectCast(form, FlashcardForm).RebuildView()
    End Sub

    Friend Shared Function GetButtonDelayTimer22(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).timButtonDelay
    End Function

    Friend Shared Sub SetTimerEnabled3(ByVal timer As Object, ByVal value As Boolean)
        DirectCast(timer, System.Windows.Forms.Timer).Enabled = value
    End Sub

    Friend Shared Function ConstantTrue3() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalse3() As Boolean
        Return False
    End Function

    Friend Shared Function IsCbpReady(ByVal form As Object) As Boolean
        Return DirectCast(form, FlashcardForm).CanContinue()
    End Function

    Friend Shared Function GetRightMenuItem3(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).miRight
    End Function

    Friend Shared Function GetMenuItemText2(ByVal item As Object) As Object
        Return DirectCast(item, System.Windows.Forms.MenuItem).Text
    End Function

    Friend Shared Function ReadSecondaryResource() As Object
        Return Global.App.Resources.Strings2.SecondaryText()
    End Function

    Friend Shared Function CompareStringValues(ByVal left As Object, ByVal right As Object, ByVal textCompare As Boolean) As Integer
        If textCompare Then
            Return StrComp(DirectCast(left, String), DirectCast(right, String), CompareMethod.Text)
        End If
        Return StrComp(DirectCast(left, String), DirectCast(right, String), CompareMethod.Binary)
    End Function

    Friend Shared Function GetButtonDelayTimer3(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).timButtonDelay
    End Function

    Friend Shared Function IsTimerEnabled(ByVal timer As Object) As Boolean
        Return DirectCast(timer, System.Windows.Forms.Timer).Enabled
    End Function

    Friend Shared Sub SetTimerEnabled4(ByVal timer As Object, ByVal value As Boolean)
        DirectCast(timer, System.Windows.Forms.Timer).Enabled = value
    End Sub

    Friend Shared Sub RunBzzStep(ByVal form As Object)
        DirectCast(form, FlashcardForm).RefreshControls()
    End Sub

    Friend Shared Function ConstantTrue4() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalse4() As Boolean
        Return False
    End Function

    Friend Shared Function GetInputPicture22(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).picInput
    End Function

    Friend Shared Function IsControlVisible22(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Visible
    End Function

    Friend Shared Sub AssignPictureBox(ByVal form As Object, ByVal picture As Object)
        DirectCast(form, FlashcardForm).ShowInputPicture(DirectCast(picture, System.Windows.Forms.PictureBox))
    End Sub

    Friend Shared Function GetAnswerTextBox2(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer
    End Function

    Friend Shared Function LookupSessionItem(ByVal session As Object, ByVal fieldName As Object) As Object
        Return DirectCast(session, Global.Interop.DataOperations).NormalizeFieldName(DirectCast(fieldName, String))
    End Function

    Friend Shared Sub SetControlText3(ByVal control As Object, ByVal text As Object)
        DirectCast(control, System.Windows.Forms.Control).Text = DirectCast(text, String)
    End Sub

    Friend Shared Function IsCcaReady(ByVal form As Object) As Boolean
        Return DirectCast(form, FlashcardForm).MarkChoices()
    End Function

    Friend Shared Function GetPlaySoundButton22(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).cmdPlaySound
    End Function

    Friend Shared Function GetStringLength(ByVal text As Object) As Integer
        Return DirectCast(text, String).Length
    End Function

    Friend Shared Sub SetControlVisible22(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Control).Visible = value
    End Sub

    Friend Shared Sub SetActionButtonEnabled(ByVal button As Object, ByVal value As Boolean)
        DirectCast(button, Global.Controls.ImageButton).SetEnabled(value)
    End Sub

    Friend Shared Function GetShowPictureButton22(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).cmdShowPicture
    End Function

    Friend Shared Sub SendControlToBack(ByVal control As Object)
        DirectCast(control, System.Windows.Forms.Control).SendToBack()
    End Sub

    Friend Shared Function IsSessionComplete(ByVal session As Object) As Boolean
        Return DirectCast(session, Global.Interop.DataOperations).GetAutoSave()
    End Function

    Friend Shared Function GetPicDelayTimer22(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).timPicDelay
    End Function

    Friend Shared Sub SetTimerEnabled5(ByVal timer As Object, ByVal value As Boolean)
        DirectCast(timer, System.Windows.Forms.Timer).Enabled = value
    End Sub

    Private Shared Sub ApplyViewState(ByVal form As Object, ByVal mode As FlashcardForm.DisplayMode)
        DirectCast(form, FlashcardForm).ChangeState(mode)
    End Sub

    Friend Shared Function HasPendingCards(ByVal session As Object) As Boolean
        Return DirectCast(session, Global.Interop.DataOperations).GetIsDirty()
    End Function

    Friend Shared Function GetLeftMenuItem3(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).miLeft
    End Function

    Friend Shared Sub SetMenuItemText22(ByVal item As Object, ByVal text As Object)
        DirectCast(item, System.Windows.Forms.MenuItem).Text = DirectCast(text, String)
    End Sub

    Friend Shared Function GetRightMenuItem22(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).miRight
    End Function

    Friend Shared Sub ApplyCamState(ByVal form As Object, ByVal value As Boolean)
        DirectCast(form, FlashcardForm).RecordAnswer(value)
    End Sub

    Friend Shared Function IsSessionAnbReady(ByVal session As Object) As Boolean
        Return DirectCast(session, Global.Interop.DataOperations).GetBusy()
    End Function

    Friend Shared Sub SetMenuItemEnabled(ByVal item As Object, ByVal value As Boolean)
        DirectCast(item, System.Windows.Forms.MenuItem).Enabled = value
    End Sub

    Friend Shared Function GetQuestionTextBox2(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtQuestion
    End Function

    Friend Shared Sub SetSelectionStart(ByVal textBox As Object, ByVal start As Integer)
        DirectCast(textBox, System.Windows.Forms.TextBoxBase).SelectionStart = start
    End Sub

    Friend Shared Function FocusControl2(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Focus()
    End Function

    Friend Shared Sub RefreshControl(ByVal control As Object)
        DirectCast(control, System.Windows.Forms.Control).Refresh()
    End Sub

    Friend Shared Sub ApplyCakState(ByVal form As Object, ByVal first As Boolean, ByVal second As Boolean)
        DirectCast(form, FlashcardForm).PlayCardSound(first, second)
    End Sub

    Friend Shared Function GetEditCardButton22(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).cmdEditCard
    End Function

    Friend Shared Sub SelectTextRange(ByVal textBox As Object, ByVal start As Integer, ByVal length As Integer)
        DirectCast(textBox, System.Windows.Forms.TextBoxBase).Select(start, length)
    End Sub

    Friend Shared Function ConstantTrue5() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalse5() As Boolean
        Return False
    End Function

    Friend Shared Function IsCbpReady2(ByVal form As Object) As Boolean
        Return DirectCast(form, FlashcardForm).CanContinue()
    End Function

    Friend Shared Function GetButtonDelayTimer4(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).timButtonDelay
    End Function

    Friend Shared Function IsTimerEnabled2(ByVal timer As Object) As Boolean
        Return DirectCast(timer, System.Windows.Forms.Timer).Enabled
    End Function

    Friend Shared Sub ApplyCamState2(ByVal form As Object, ByVal value As Boolean)
        DirectCast(form, FlashcardForm).RecordAnswer(value)
    End Sub

    Friend Shared Sub HandleBzx(ByVal form As Object, ByVal sender As Object, ByVal e As Object)
        DirectCast(form, FlashcardForm).OnActivated(sender, DirectCast(e, System.EventArgs))
    End Sub

    Friend Shared Function ConstantTrue6() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalse6() As Boolean
        Return False
    End Function

    Friend Shared Function IsCbpReady3(ByVal form As Object) As Boolean
        Return DirectCast(form, FlashcardForm).CanContinue()
    End Function

    Friend Shared Sub ApplyCamState3(ByVal form As Object, ByVal value As Boolean)
        DirectCast(form, FlashcardForm).RecordAnswer(value)
    End Sub

    Friend Shared Sub HandleBzx2(ByVal form As Object, ByVal sender As Object, ByVal e As Object)
        DirectCast(form, FlashcardForm).OnActivated(sender, DirectCast(e, System.EventArgs))
    End Sub

    Friend Shared Function ConstantTrue7() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalse7() As Boolean
        Return False
    End Function

    Friend Shared Function GetInputPicture3(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).picInput
    End Function

    Friend Shared Function IsControlVisible3(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Visible
    End Function

    Friend Shared Sub AssignPictureBox2(ByVal form As Object, ByVal picture As Object)
        DirectCast(form, FlashcardForm).ShowInputPicture(DirectCast(picture, System.Windows.Forms.PictureBox))
    End Sub

    Friend Shared Sub ApplyCajState(ByVal form As Object, ByVal first As Boolean, ByVal second As Boolean)
        DirectCast(form, FlashcardForm).UpdatePictureInfo(first, second)
    End Sub

    Friend Shared Function ConstantTrue8() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalse8() As Boolean
        Return False
    End Function

    Friend Shared Function GetInputPicture4(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).picInput
    End Function

    Friend Shared Sub AssignPictureBox3(ByVal form As Object, ByVal picture As Object)
        DirectCast(form, FlashcardForm).ShowInputPicture(DirectCast(picture, System.Windows.Forms.PictureBox))
    End Sub

    Friend Shared Function ConstantTrue9() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalse9() As Boolean
        Return False
    End Function

    Friend Shared Function GetFinishPanel22(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).panFinish
    End Function

    Friend Shared Sub SetControlVisible3(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Control).Visible = value
    End Sub

    Friend Shared Function GetRightMenuItem32(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).miRight
    End Function

    Friend Shared Sub SetMenuItemText3(ByVal item As Object, ByVal text As Object)
        DirectCast(item, System.Windows.Forms.MenuItem).Text = DirectCast(text, String)
    End Sub

    Friend Shared Function GetShowPictureButton32(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).cmdShowPicture
    End Function

    Friend Shared Function GetStringLength2(ByVal text As Object) As Integer
        Return DirectCast(text, String).Length
    End Function

    Friend Shared Function IsControlVisible4(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Visible
    End Function

    Friend Shared Sub SendControlToBack2(ByVal control As Object)
        DirectCast(control, System.Windows.Forms.Control).SendToBack()
    End Sub

    Friend Shared Function GetEditCardButton32(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).cmdEditCard
    End Function

    Friend Shared Function HasPendingCards2(ByVal session As Object) As Boolean
        Return DirectCast(session, Global.Interop.DataOperations).GetIsDirty()
    End Function

    Friend Shared Function GetAnswerTextBox22(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).txtAnswer
    End Function

    Friend Shared Function GetControlText(ByVal control As Object) As Object
        Return DirectCast(control, System.Windows.Forms.Control).Text
    End Function

    Friend Shared Function GetLeftMenuItem22(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).miLeft
    End Function

    Friend Shared Function ReadNamedResource() As Object
        Return Global.App.Resources.Strings2.NamedText()
    End Function

    Friend Shared Sub RunBzuStep(ByVal form As Object)
        DirectCast(form, FlashcardForm).BuildMenu()
    End Sub

    Friend Shared Function ReadTertiaryResource() As Object
        Return Global.App.Resources.Strings2.SecondaryText()
    End Function

    Friend Shared Function GetSlideShowTimer22(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).timSlideShow
    End Function

    Friend Shared Sub SetTimerEnabled6(ByVal timer As Object, ByVal value As Boolean)
        DirectCast(timer, System.Windows.Forms.Timer).Enabled = value
    End Sub

    Friend Shared Function GetLearnDurationTimer22(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).timLearnDuration
    End Function

    Friend Shared Function ConstantTrue10() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalse10() As Boolean
        Return False
    End Function

    Friend Shared Sub HandleBzw(ByVal form As Object, ByVal sender As Object, ByVal e As Object)
        DirectCast(form, FlashcardForm).OnClosing(sender, DirectCast(e, System.EventArgs))
    End Sub

    Friend Shared Sub HandleCae(ByVal form As Object, ByVal sender As Object, ByVal e As Object)
        DirectCast(form, FlashcardForm).HandleSettingsChanged(sender, DirectCast(e, System.EventArgs))
    End Sub

    Friend Shared Sub ReportProjectError3(ByVal ex As Object)
        Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(DirectCast(ex, System.Exception))
    End Sub

    Friend Shared Sub ReportExceptionWithSender(ByVal sender As Object, ByVal ex As Object)
        Global.ErrorHandling2.ErrorReporter.ReportErrorFromSender(sender, DirectCast(ex, System.Exception))
    End Sub

    Friend Shared Function GetMainMenuBar2(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).MainMenu1
    End Function

    Friend Shared Sub AssignFormMenu2(ByVal form As Object, ByVal menu As Object)
        DirectCast(form, System.Windows.Forms.Form).Menu = DirectCast(menu, System.Windows.Forms.MainMenu)
    End Sub

    Friend Shared Sub ClearProjectError3()
        Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError()
    End Sub

    Friend Shared Function ConstantTrue11() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalse11() As Boolean
        Return False
    End Function

    Friend Shared Sub TriggerCalStep2(ByVal form As Object)
        DirectCast(form, FlashcardForm).StopPlayback()
    End Sub

    Friend Shared Sub ApplyCakState2(ByVal form As Object, ByVal first As Boolean, ByVal second As Boolean)
        DirectCast(form, FlashcardForm).PlayCardSound(first, second)
    End Sub

    Friend Shared Function ConstantTrue12() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalse12() As Boolean
        Return False
    End Function

    Friend Shared Sub SubscribePlayStateChange(ByVal player As Object, ByVal handler As Object)
        AddHandler DirectCast(player, WMPLib._WMPOCXEvents_Event).PlayStateChange, DirectCast(handler, WMPLib._WMPOCXEvents_PlayStateChangeEventHandler)
    End Sub

    Friend Shared Sub ReportProjectError4(ByVal ex As Object)
        Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(DirectCast(ex, System.Exception))
    End Sub

    Friend Shared Sub ClearProjectError4()
        Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError()
    End Sub

    Friend Shared Function ConstantTrue13() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalse13() As Boolean
        Return False
    End Function

    Friend Shared Function ConstantTrue14() As Boolean
        Return True
    End Function

    Friend Shared Function ConstantFalse14() As Boolean
        Return False
    End Function

    Friend Shared Function GetImplodePictureTimer2(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).timImplodePicture
    End Function

    Friend Shared Sub SetTimerEnabled7(ByVal timer As Object, ByVal value As Boolean)
        DirectCast(timer, System.Windows.Forms.Timer).Enabled = value
    End Sub

    Friend Shared Function GetExplodePictureTimer2(ByVal form As Object) As Object
        Return DirectCast(form, FlashcardForm).timExplodePicture
    End Function

    Friend Shared Function GetScreenOrientation() As Microsoft.WindowsCE.Forms.ScreenOrientation
        Return Microsoft.WindowsCE.Forms.SystemSettings.ScreenOrientation
    End Function
End Class
End Namespace
