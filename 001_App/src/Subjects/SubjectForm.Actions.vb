' Handles the subject-management actions of a form: showing the rename panel, enabling action
' buttons as text changes, and creating, deleting and renaming subjects through `_dataSource`.
' `LoadSubjects` fills `_subjects`, which is keyed by subject name, from `_dataSource.GetTables()`
' and copies each name into both the delete and rename combo boxes; the delete and rename handlers
' then look up the selected name in that collection. Each action validates the input, may ask the
' user to confirm, switches editing mode on, calls the data source, and switches editing mode off
' again. Errors from the data source are reported through the form's error helpers instead of
' being rethrown. `OnLayoutChanged` repositions the rename controls when the screen is landscape
' or square.
Imports Common
Imports Interop
Imports Queries
Imports App.Failures
Imports Licensing
Imports Microsoft.WindowsCE.Forms
Namespace Subjects
Partial Public Class SubjectForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Opens the rename panel and preselects the first subject when the combo is blank, so the text
    ''' box and button have a source to work with. The combo then gets the lowest tab index, so Tab
    ''' moves from combo to new-name box to button.
    ''' </summary>
    Private Sub OnShowRenameSubjectClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        UpdateRenameSubjectView(Me)
        SetRenameSubjectPanelVisible(GetRenameSubjectPanel(Me), True)
        If GetStringLengthAgain2(GetComboBoxTextAgain(GetRenameSubjectComboBoxAgain(Me))) = 0 Then
            If GetItemCountAgain(GetComboBoxItemsAgain(GetRenameSubjectComboBoxAgain(Me))) > 0 Then
                SetSelectedIndexAgain(GetRenameSubjectComboBoxAgain(Me), 0)
            End If
        End If
        FocusControlAgain2(GetRenameSubjectComboBoxAgain(Me))
        SetTabIndexAgain2(GetRenameSubjectComboBoxAgain(Me), 1)
        SetTabIndexAgain2(GetRenameSubjectTextBoxAgain2(Me), 2)
        SetTabIndexAgain2(GetRenameSubjectButtonAgain(Me), 3)
    End Sub

    ''' <summary>
    ''' The create button is enabled only when the trimmed text is non-empty, so a name of only
    ''' spaces keeps it disabled.
    ''' </summary>
    Private Sub OnNewSubjectTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetControlEnabled(GetNewSubjectButtonAgain2(Me), (GetStringLengthAgain3(TrimText(GetControlTextAgain(GetNewSubjectTextBoxAgain3(Me)))) > 0))
    End Sub

    ''' <summary>
    ''' Creates a subject from the trimmed text box value. A blank name or a failed name check stops
    ''' early and keeps focus on the text box. Otherwise the result of `FindSubjectIndex` decides
    ''' what the user sees next.
    ''' </summary>
    Private Sub OnNewSubjectClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ret As Integer
        Dim item As Subject = Nothing
        If GetTextLength(TrimText2(GetControlText2(GetNewSubjectTextBoxAgain4(Me)))) = 0 Then
            MessageDialogs.ShowInfo(CStr(GetNewSubjectPrompt()), CStr(GetSubjectCaption()), MessageBoxDefaultButton.Button1)
            SetFormMenu2(Me, GetMenuBar2(Me))
            FocusControl2(GetNewSubjectTextBoxAgain4(Me))
            Return
        End If
        ' A True result means the name was rejected, so the text is selected for retyping and
        ' nothing is sent to the data source.
        If ValidateSubjectName(Me, TrimText2(GetControlText2(GetNewSubjectTextBoxAgain4(Me)))) Then
            SelectAllText(GetNewSubjectTextBoxAgain4(Me))
            FocusControl2(GetNewSubjectTextBoxAgain4(Me))
            Return
        End If
        item = New Subject()
        SetSubjectName(item, TrimText2(GetControlText2(GetNewSubjectTextBoxAgain4(Me))))
        ' Editing mode is switched off straight after `FindSubjectIndex` returns, so each Return
        ' inside the Select leaves it off.
        SetEditingMode(Me, True)
        Try
            ret = FindSubjectIndex(Me._dataSource, item)
            SetEditingMode(Me, False)
            Select Case ret
                ' A result of 0 shows a message built from the subject name and resets the tab
                ' order so the user can retype the name.
                Case 0
                    ShowConfirmDialog(FormatText(GetSubjectRepository(), GetSubjectName(item)), GetSubjectCaption())
                    SetFormMenu2(Me, GetMenuBar2(Me))
                    SetTabIndex2(GetNewSubjectTextBoxAgain4(Me), 0)
                    SetTabIndex2(GetNewSubjectButton2(Me), 1)
                    SelectAllText(GetNewSubjectTextBoxAgain4(Me))
                    FocusControl2(GetNewSubjectTextBoxAgain4(Me))
                    Return
                ' A result of -1 shows a message that includes `ProductConfig.ReadTimeoutSeconds`,
                ' clears the text box and moves focus to the back button.
                Case -1
                    ShowConfirmDialog(FormatText(GetNewSubjectCaption(), ProductConfig.ReadTimeoutSeconds), GetRenameCaption())
                    SetFormMenu2(Me, GetMenuBar2(Me))
                    SetControlText(GetNewSubjectTextBoxAgain4(Me), "")
                    FocusControl2(GetBackButton(Me))
                    Return
                ' Any other result commits the changes. When the data source still reports pending
                ' changes, the name is registered and `HandleSubjectEvent` runs.
                Case Else
                    CommitSubjectChanges(Me)
                    SelectAllText(GetNewSubjectTextBoxAgain4(Me))
                    FocusControl2(GetNewSubjectTextBoxAgain4(Me))
                    If HasPendingChanges(Me._dataSource) Then
                        RegisterSubject(Me._dataSource, TrimText2(GetControlText2(GetNewSubjectTextBoxAgain4(Me))))
                        HandleSubjectEvent(Me, Nothing, Nothing)
                        Return
                    End If
            End Select
        Catch ex As OperationException
            ReportError(Me, ex)
        Catch ex As Exception
            ReportError(Me, ex)
        End Try
        ' Only reached when an exception skipped the call at the top of the Try, or when the Else
        ' branch did not return; it keeps editing mode from staying on after a failure.
        SetEditingMode(Me, False)
    End Sub

    ''' <summary>
    ''' The delete button follows the trimmed combo text, so it is enabled only when the combo shows
    ''' a name.
    ''' </summary>
    Private Sub OnListItemChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetControlEnabled2(GetDeleteSubjectButton2(Me), (GetDeleteTextLength(TrimDeleteText(GetDeleteComboText(GetDeleteComboBox(Me)))) > 0))
    End Sub

    ''' <summary>
    ''' Deletion needs a non-blank selection and two separate Yes answers. Both prompts default to
    ''' the second button, so pressing Enter does not delete.
    ''' </summary>
    Private Sub OnDeleteSubjectClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim name As String = Nothing
        Dim deleted As Boolean
        If GetDeleteComboLength(TrimDeleteComboText(GetDeleteComboSourceText(GetDeleteComboSourceBox(Me)))) = 0 Then
            MessageDialogs.ShowInfo(CStr(GetDeleteCaption()), CStr(GetDeleteErrorTitle()), MessageBoxDefaultButton.Button1)
            SetDeleteFormMenu(Me, GetDeleteMenu(Me))
            FocusDeleteControl(GetDeleteComboSourceBox(Me))
            Return
        End If
        name = CStr(GetDeleteComboSourceText(GetDeleteComboSourceBox(Me)))
        ' The form menu is reapplied after every dialog, on both the No path and the Yes path.
        If MessageDialogs.AskYesNoConfirm(CStr(FormatDeleteText(GetDeletePrompt(), name)), CStr(GetDeleteErrorTitle()), MessageBoxDefaultButton.Button2) = DialogResult.No Then
            SetDeleteFormMenu(Me, GetDeleteMenu(Me))
            FocusDeleteControl(GetDeleteComboSourceBox(Me))
            Return
        End If
        SetDeleteFormMenu(Me, GetDeleteMenu(Me))
        If MessageDialogs.AskYesNoConfirm(CStr(GetDeleteDialogTitle()), CStr(GetDeleteErrorTitle()), MessageBoxDefaultButton.Button2) = DialogResult.No Then
            SetDeleteFormMenu(Me, GetDeleteMenu(Me))
            FocusDeleteControl(GetDeleteComboSourceBox(Me))
            Return
        End If
        SetDeleteFormMenu(Me, GetDeleteMenu(Me))
        SetDeleteEditingMode(Me, True)
        Try
            ' The subject is looked up in `_subjects` by the exact combo text, and its `Depth` is
            ' passed to the data source. Any failure in the lookup or the call lands in the Catch
            ' blocks below.
            deleted = RemoveSubjectAt(Me._dataSource, Me._subjects(CStr(GetDeleteComboSourceText(GetDeleteComboSourceBox(Me)))).Depth)
            SetDeleteEditingMode(Me, False)
            ' A False result shows a message but does not skip the steps after the Try.
            If Not deleted Then
                ShowDeleteConfirm(GetDeleteSuccessText(), GetDeleteErrorTitle())
                SetDeleteFormMenu(Me, GetDeleteMenu(Me))
            End If
        Catch ex As OperationException
            ReportDeleteError(Me, ex)
        Catch ex As Exception
            ReportDeleteError(Me, ex)
        End Try
        ' Runs whether the removal succeeded, failed or threw, and then reselects the first
        ' remaining item when the combo still has one.
        CommitDeletion(Me)
        SetDeleteEditingMode(Me, False)
        If GetDeleteItemCount(GetDeleteItems(GetDeleteComboSourceBox(Me))) > 0 Then
            SetDeleteSelectedIndex(GetDeleteComboSourceBox(Me), 0)
        End If
        FocusDeleteControl(GetDeleteComboSourceBox(Me))
        RefreshDeleteComboBox(GetDeleteComboSourceBox(Me))
    End Sub

    ''' <summary>
    ''' Copies the chosen subject name into the rename box and selects it, so typing replaces the
    ''' whole name.
    ''' </summary>
    Private Sub OnRenameSubjectSelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetRenameText(GetRenameTextBox(Me), GetRenameComboText(GetRenameComboBox(Me)))
        FocusRenameControl(GetRenameTextBox(Me))
        SelectAllRenameText(GetRenameTextBox(Me))
    End Sub

    Private Sub OnRenameSubjectTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Both the new-name box and the source combo must be non-blank after trimming. `And`
        ' evaluates both sides, which only reads text here.
        SetRenameEnabled(GetRenameButton(Me), GetRenameTextLength(TrimRenameText(GetRenameControlText(GetRenameInput(Me)))) > 0 And GetRenameTextLength(TrimRenameText(GetRenameSourceText(GetRenameSourceBox(Me)))) > 0)
    End Sub

    ''' <summary>
    ''' Renames the subject selected in the combo. Both fields must be non-blank, the new name must
    ''' pass `ValidateRenameName`, and the user must confirm a prompt that shows the old and new
    ''' names.
    ''' </summary>
    Private Sub OnRenameSubjectClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim renamed As Boolean = False
        Dim newName As String = Nothing
        Dim oldName As String = Nothing
        Dim item As Subject
        If GetRenameSourceLength(TrimRenameSourceText(GetRenameSourceComboText(GetRenameSourceCombo(Me)))) = 0 Then
            MessageDialogs.ShowInfo(CStr(GetRenameDialogCaption()), CStr(GetRenameErrorTitle()), MessageBoxDefaultButton.Button1)
            SetRenameFormMenu(Me, GetRenameMenu(Me))
            FocusRenameBox(GetRenameSourceCombo(Me))
            Return
        End If
        If GetRenameSourceLength(TrimRenameSourceText(GetRenameInputText(GetRenameInputBox(Me)))) = 0 Then
            MessageDialogs.ShowInfo(CStr(GetRenameStatusText()), CStr(GetRenameErrorTitle()), MessageBoxDefaultButton.Button1)
            SetRenameFormMenu(Me, GetRenameMenu(Me))
            FocusRenameBox(GetRenameInputBox(Me))
            Return
        End If
        If ValidateRenameName(Me, TrimRenameSourceText(GetRenameInputText(GetRenameInputBox(Me)))) Then
            SelectAllRenameInput(GetRenameInputBox(Me))
            FocusRenameBox(GetRenameInputBox(Me))
            Return
        End If
        ' The untrimmed combo text is kept so that the combo can be restored to it if the rename
        ' does not succeed.
        oldName = CStr(GetRenameSourceComboText(GetRenameSourceCombo(Me)))
        If MessageDialogs.AskYesNoConfirm(CStr(FormatRenameText(GetRenameHintText(), oldName, GetRenameInputText(GetRenameInputBox(Me)))), CStr(GetRenameErrorTitle()), MessageBoxDefaultButton.Button2) = DialogResult.No Then
            SetRenameFormMenu(Me, GetRenameMenu(Me))
            FocusRenameBox(GetRenameSourceCombo(Me))
            Return
        End If
        SetRenameFormMenu(Me, GetRenameMenu(Me))
        newName = CStr(TrimRenameSourceText(GetRenameInputText(GetRenameInputBox(Me))))
        SetRenameEditingMode(Me, True)
        renamed = False
        Try
            item = Me._subjects(CStr(GetRenameSourceComboText(GetRenameSourceCombo(Me))))
            ' The cached `Subject` object gets the new name before the data source is asked, and
            ' the boolean result decides which branch runs below.
            SetRenameSubjectName(item, TrimRenameSourceText(GetRenameInputText(GetRenameInputBox(Me))))
            renamed = IsSubjectRegistered(Me._dataSource, item)
        Catch ex As OperationException
            ReportRenameError(Me, ex)
        Catch ex As Exception
            ReportRenameError(Me, ex)
        End Try
        ' Runs after success, failure or an exception, before the combo and text box are updated.
        CommitRename(Me)
        SetRenameEditingMode(Me, False)
        If renamed Then
            SetRenameSelectedItem(GetRenameSourceCombo(Me), newName)
            SetRenameInputText(GetRenameInputBox(Me), "")
        Else
            ' On failure the combo shows the old name again, the input keeps its text, and a
            ' message is shown.
            SetRenameComboText(GetRenameSourceCombo(Me), oldName)
            ShowRenameConfirm(GetRenameSuccessText(), GetRenameErrorTitle())
            SetRenameFormMenu(Me, GetRenameMenu(Me))
        End If
        FocusRenameBox(GetRenameSourceCombo(Me))
    End Sub

    ''' <summary>
    ''' Repositions the rename controls for landscape or square screens, depending on whether the
    ''' input panel is enabled. Afterwards it reapplies the menu and refocuses whichever panel is
    ''' visible.
    ''' </summary>
    Private Sub OnLayoutChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim isSquare As Boolean = False
        Dim bounds As Rectangle
        bounds = GetScreenBounds(GetPrimaryScreen())
        ' A square screen such as 240×240 counts like landscape, so the branch below runs even at
        ' the default rotation. A 240×320 portrait screen leaves every control where it is.
        isSquare = (bounds.Width = GetScreenBounds(GetPrimaryScreen()).Height)
        ' `Or` and `OrElse` share a precedence level, so this reads as (Angle90 Or Angle270)
        ' OrElse isSquare.
        If GetScreenOrientation() = ScreenOrientation.Angle90 Or GetScreenOrientation() = ScreenOrientation.Angle270 OrElse isSquare Then
            If IsInputPanelEnabled(GetInputPanel(Me)) Then
                ' The original label and field locations are saved in their `Tag` only the first
                ' time. The Tag is never cleared, so later passes keep the first saved positions.
                If GetControlTag(GetRenameDescriptionLabel(Me)) Is Nothing Then
                    SetControlTag(GetRenameDescriptionLabel(Me), GetControlLocation(GetRenameDescriptionLabel(Me)))
                    SetControlTag(GetRenameInputField(Me), GetControlLocation(GetRenameInputField(Me)))
                End If
                ' While the input panel is enabled, the description label and input field move up
                ' to the rows of the select label and combo and are layered over them, keeping
                ' them above the input panel.
                SetControlTop(GetRenameDescriptionLabel(Me), GetControlTop(GetRenameSelectLabel(Me)))
                SendControlToBack(GetRenameSelectLabel(Me))
                SetControlTop(GetRenameInputField(Me), GetControlTop(GetRenameComboForLayout(Me)))
                BringControlToFront(GetRenameInputField(Me))
                SetControlTop(GetRenameCommitButton(Me), GetControlTop(GetRenameInputField(Me)))
            Else
                ' With the input panel disabled, a missing Tag means no positions were saved yet,
                ' so fixed tops are applied; otherwise the saved locations are restored.
                If GetControlTag(GetRenameDescriptionLabel(Me)) Is Nothing Then
                    SetControlTop(GetRenameInputField(Me), 67)
                    SetControlTop(GetRenameDescriptionLabel(Me), 51)
                    SetControlTop(GetRenameCommitButton(Me), GetControlTop(GetRenameInputField(Me)))
                Else
                    SetControlLocation(GetRenameDescriptionLabel(Me), CType(GetControlTag(GetRenameDescriptionLabel(Me)), Point))
                    SetControlLocation(GetRenameInputField(Me), CType(GetControlTag(GetRenameInputField(Me)), Point))
                    SetControlTop(GetRenameCommitButton(Me), GetControlTop(GetRenameInputField(Me)))
                End If
            End If
        End If
        SetFormMenuBar(Me, GetFormMenuBar(Me))
        ' The new-subject panel is checked first; the rename field gets focus only when that panel
        ' is hidden and the rename panel is visible.
        If IsNewSubjectPanelVisible(GetNewSubjectPanel(Me)) Then
            FocusNewSubjectControl(GetNewSubjectTextBox2(Me))
        ElseIf IsNewSubjectPanelVisible(GetRenamePanel(Me)) Then
            FocusNewSubjectControl(GetRenameInputField(Me))
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds `_subjects` and both combo boxes from the data source, adding names in the order in
    ''' which the collection's `Values` enumerate.
    ''' </summary>
    Private Sub LoadSubjects()
        Dim item As Subject = Nothing
        ClearDeleteComboItems(GetDeleteComboItems(GetDeleteComboSource(Me)))
        ClearDeleteComboItems(GetDeleteComboItems(GetRenameComboSource(Me)))
        ' Both combos and the cached list are cleared first. If loading fails, they stay empty and
        ' _subjects stays Nothing.
        If Me._subjects IsNot Nothing Then
            ClearSubjectSortedList(Me._subjects)
            Me._subjects = Nothing
        End If
        ClearSubjectCache(Me)
        Try
            ' When `GetTables` returns Nothing, the combos stay empty and `_subjects` stays
            ' Nothing.
            Me._subjects = Me._dataSource.GetTables()
            If Me._subjects IsNot Nothing Then
                For Each item In Me._subjects.Values
                    AddDeleteComboItem(GetDeleteComboItems(GetDeleteComboSource(Me)), GetSubjectNameValue(item))
                    AddDeleteComboItem(GetDeleteComboItems(GetRenameComboSource(Me)), GetSubjectNameValue(item))
                Next
            End If
        Catch ex As OperationException
            ReportError2(Me, ex)
        Catch ex As Exception
            ReportError2(Me, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Hides the delete, new and rename panels together.
    ''' </summary>
    Private Sub HidePanels()
        SetControlVisible(GetDeleteSubjectPanel2(Me), False)
        SetControlVisible(GetNewSubjectPanel2(Me), False)
        SetControlVisible(GetRenameSubjectPanel2(Me), False)
    End Sub

    ''' <summary>
    ''' Disables the delete, new and rename action buttons together.
    ''' </summary>
    Private Sub DisableActionButtons()
        SetControlEnabled3(GetDeleteSubjectButton3(Me), False)
        SetControlEnabled3(GetNewSubjectButton3(Me), False)
        SetControlEnabled3(GetRenameSubjectButton2(Me), False)
    End Sub

    ''' <summary>
    ''' Returns True, after showing a message and reapplying the menu, when `_subjects` already
    ''' holds the name as a key. It needs `_subjects` to have been loaded by `LoadSubjects`.
    ''' </summary>
    Private Function IsNameTaken(ByVal name As String) As Boolean
        If Me._subjects.ContainsKey(name) Then
            MessageDialogs.ShowInfo(CStr(GetFeFirst()), CStr(GetFeSecond()), MessageBoxDefaultButton.Button1)
            SetFormMenu3(Me, GetMenuBar3(Me))
            Return True
        End If
        Return False
    End Function


End Class
End Namespace
