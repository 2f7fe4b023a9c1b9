Namespace Subjects
Partial Public Class SubjectForm

    ''' <summary>
    ''' Places and labels the controls (the designer's own places and texts were in a resource file that
    ''' did not come with the code); sized for a 240 pixel wide screen, LayoutControls rearranges them.
    ''' </summary>
    Private Sub ApplyLayout()
        ' The form is 240 by 268 pixels, and every row below fits inside that width. A pair of
        ' buttons takes 5 to 117 and 123 to 235, which leaves a 6 pixel gap in the middle and a 5
        ' pixel margin on each side. The bottom row starts at 238 and is 24 high, so it ends at
        ' 262, six pixels above the bottom edge.
        Me.ClientSize = New Size(240, 268)
        ' Label2 is a 4 pixel strip across the full width. Its text is an empty string rather than
        ' Nothing, so Place really does assign Text and blanks whatever the label held before.
        Place(Label2, 0, 0, 240, 4, "")
        ' The three buttons in the top two rows choose which subject panel the user works in.
        ' Their Click handlers are attached in WireEvents.
        Place(cmdShowNewSubject, 5, 8, 112, 24, "Neues Fach")
        Place(cmdShowDeleteSubject, 123, 8, 112, 24, "Fach löschen")
        Place(cmdShowRenameSubject, 5, 38, 230, 24, "Fach umbenennen")
        ' All three panels get the same bounds (y 68, height 100, bottom edge 168), so they stack
        ' exactly on top of each other. Which one the user sees depends only on Visible and
        ' z-order, never on position. Text is Nothing here, so any panel text is left as it was.
        For Each panel As Panel In New Panel() {gbNewSubject, gbDeleteSubject, gbRenameSubject}
            Place(panel, 0, 68, 240, 100, Nothing)
        Next
        ' These coordinates are relative to each control's parent. Each panel uses the same
        ' pattern: a 16 pixel label at y 5, then an input at y 22 spanning 5 to 170, and a 60
        ' pixel button spanning 175 to 235.
        Place(lblDeskNew, 5, 5, 230, 16, "Name des neuen Faches:")
        Place(txtNewSubject, 5, 22, 165, 22, Nothing)
        Place(cmdNewSubject, 175, 22, 60, 22, "Anlegen")
        Place(lblDescDelete, 5, 5, 230, 16, "Fach:")
        Place(cboDeleteSubject, 5, 22, 165, 22, Nothing)
        Place(cmdDeleteSubject, 175, 22, 60, 22, "Löschen")
        Place(lblDescSelectRenameSubject, 5, 5, 230, 16, "Fach:")
        Place(cboRenameSubject, 5, 22, 165, 22, Nothing)
        ' The rename panel has a second label and input pair at y 51 and y 67. The input ends at
        ' 67 + 22 = 89, inside the 100 pixel panel height.
        Place(lblDescRenameSubject, 5, 51, 230, 16, "Neuer Name:")
        Place(txtRenameSubject, 5, 67, 165, 22, Nothing)
        Place(cmdRenameSubject, 175, 67, 60, 22, "Ändern")
        ' These two buttons sit at the same x positions as the top pair. They share their Click
        ' handlers with the menu items below, as wired in WireEvents.
        Place(cmdGotoNewLesson, 5, 238, 112, 24, "Lektionen")
        Place(cmdBack, 123, 238, 112, 24, "Zurück")
        ' Menu items are not Controls, so Place cannot reach them and their Text is set directly.
        miBack.Text = "Zurück"
        miGotoNewLesson.Text = "Lektionen"
    End Sub

    ''' <summary>
    ''' Passing Nothing for text keeps the control's current text. Any other string, including an
    ''' empty one, replaces it.
    ''' </summary>
    Private Shared Sub Place(ByVal control As Control, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer, ByVal text As String)
        ' Bounds sets location and size in one assignment, instead of four separate property
        ' writes.
        control.Bounds = New Rectangle(x, y, width, height)
        If text IsNot Nothing Then control.Text = text
    End Sub

    ''' <summary>
    ''' Attaches the handlers to the controls InitializeComponent made; the constructor calls it.
    ''' </summary>
    Private Sub WireEvents()
        ' AddHandler does not check for duplicates. If WireEvents ran twice, every handler below
        ' would fire twice per event, so it must run exactly once per form instance.
        AddHandler Me.Load, AddressOf HandleFormLoad
        AddHandler Me.Resize, AddressOf HandleFormResize
        AddHandler Me.KeyDown, AddressOf HandleKeyDown
        ' The button and its menu item feed the same handler, so both paths behave identically.
        ' The same pairing is used for going to lessons.
        AddHandler cmdBack.Click, AddressOf OnBackClicked
        AddHandler miBack.Click, AddressOf OnBackClicked
        AddHandler cmdGotoNewLesson.Click, AddressOf OnGotoNewLessonClicked
        AddHandler miGotoNewLesson.Click, AddressOf OnGotoNewLessonClicked
        AddHandler cmdShowNewSubject.Click, AddressOf OnShowNewSubjectClicked
        AddHandler cmdShowDeleteSubject.Click, AddressOf OnShowDeleteSubjectClicked
        AddHandler cmdShowRenameSubject.Click, AddressOf OnShowRenameSubjectClicked
        ' TextChanged also fires when code assigns Text, for example through SetControlText on
        ' this box, not only when the user types.
        AddHandler txtNewSubject.TextChanged, AddressOf OnNewSubjectTextChanged
        AddHandler cmdNewSubject.Click, AddressOf OnNewSubjectClicked
        ' Changing SelectedIndex from code, for example through SetDeleteSelectedIndex on this
        ' combo, raises SelectedIndexChanged and so runs OnListItemChanged as well.
        AddHandler cboDeleteSubject.SelectedIndexChanged, AddressOf OnListItemChanged
        AddHandler cmdDeleteSubject.Click, AddressOf OnDeleteSubjectClicked
        ' Assigning SelectedItem, for example through SetRenameSelectedItem on this combo, raises
        ' this event and runs OnRenameSubjectSelectionChanged.
        AddHandler cboRenameSubject.SelectedIndexChanged, AddressOf OnRenameSubjectSelectionChanged
        AddHandler txtRenameSubject.TextChanged, AddressOf OnRenameSubjectTextChanged
        AddHandler cmdRenameSubject.Click, AddressOf OnRenameSubjectClicked
        ' The input panel's EnabledChanged event fires when the on-screen keyboard is shown or
        ' hidden. The form hooks it so it can rearrange its controls when the usable area changes.
        AddHandler ipSubject.EnabledChanged, AddressOf OnLayoutChanged
    End Sub

    ' the controls the call sites work on
    Friend Shared Function GetBackButton(form As Object) As Object
        ' Every accessor in this group casts form with DirectCast. Passing an object of another
        ' type throws InvalidCastException, and Nothing passes the cast but then throws
        ' NullReferenceException on the member access. The result is typed as Object, so callers
        ' must cast it back before use.
        Return DirectCast(form, SubjectForm).cmdBack
    End Function

    Friend Shared Function GetShowNewSubjectButton(form As Object) As Object
        Return DirectCast(form, SubjectForm).cmdShowNewSubject
    End Function

    Friend Shared Function GetShowDeleteSubjectButton2(form As Object) As Object
        Return DirectCast(form, SubjectForm).cmdShowDeleteSubject
    End Function

    Friend Shared Function GetShowRenameSubjectButton2(form As Object) As Object
        Return DirectCast(form, SubjectForm).cmdShowRenameSubject
    End Function

    Friend Shared Function GetNewSubjectPanel(form As Object) As Object
        ' GetNewSubjectPanel, GetNewSubjectPanel2 and GetNewSubjectPanelCopy all return the same
        ' gbNewSubject instance. A change made through one is seen through the others.
        Return DirectCast(form, SubjectForm).gbNewSubject
    End Function

    Friend Shared Function GetNewSubjectPanel2(form As Object) As Object
        Return DirectCast(form, SubjectForm).gbNewSubject
    End Function

    Friend Shared Function GetNewSubjectPanelCopy(form As Object) As Object
        Return DirectCast(form, SubjectForm).gbNewSubject
    End Function

    Friend Shared Function GetDeleteSubjectPanel2(form As Object) As Object
        ' Both delete panel accessors return gbDeleteSubject.
        Return DirectCast(form, SubjectForm).gbDeleteSubject
    End Function

    Friend Shared Function GetDeleteSubjectPanelCopy(form As Object) As Object
        Return DirectCast(form, SubjectForm).gbDeleteSubject
    End Function

    Friend Shared Function GetRenameSubjectPanel(form As Object) As Object
        ' All four rename panel accessors, GetRenamePanel included, return the same
        ' gbRenameSubject.
        Return DirectCast(form, SubjectForm).gbRenameSubject
    End Function

    Friend Shared Function GetRenameSubjectPanel2(form As Object) As Object
        Return DirectCast(form, SubjectForm).gbRenameSubject
    End Function

    Friend Shared Function GetRenameSubjectPanelCopy(form As Object) As Object
        Return DirectCast(form, SubjectForm).gbRenameSubject
    End Function

    Friend Shared Function GetRenamePanel(form As Object) As Object
        Return DirectCast(form, SubjectForm).gbRenameSubject
    End Function

    Friend Shared Function GetNewSubjectTextBox2(form As Object) As Object
        ' The four text box accessors in this run all return txtNewSubject.
        Return DirectCast(form, SubjectForm).txtNewSubject
    End Function

    Friend Shared Function GetNewSubjectTextBox3(form As Object) As Object
        Return DirectCast(form, SubjectForm).txtNewSubject
    End Function

    Friend Shared Function GetNewSubjectTextBoxAgain3(form As Object) As Object
        Return DirectCast(form, SubjectForm).txtNewSubject
    End Function

    Friend Shared Function GetNewSubjectTextBoxAgain4(form As Object) As Object
        Return DirectCast(form, SubjectForm).txtNewSubject
    End Function

    Friend Shared Function GetNewSubjectButton2(form As Object) As Object
        ' These four all return cmdNewSubject.
        Return DirectCast(form, SubjectForm).cmdNewSubject
    End Function

    Friend Shared Function GetNewSubjectButton3(form As Object) As Object
        Return DirectCast(form, SubjectForm).cmdNewSubject
    End Function

    Friend Shared Function GetNewSubjectButtonAgain2(form As Object) As Object
        Return DirectCast(form, SubjectForm).cmdNewSubject
    End Function

    Friend Shared Function GetNewSubjectButtonCopy(form As Object) As Object
        Return DirectCast(form, SubjectForm).cmdNewSubject
    End Function

    Friend Shared Function GetDeleteComboBox(form As Object) As Object
        ' All four of these return cboDeleteSubject, including the ones whose names mention a
        ' source.
        Return DirectCast(form, SubjectForm).cboDeleteSubject
    End Function

    Friend Shared Function GetDeleteComboSource(form As Object) As Object
        Return DirectCast(form, SubjectForm).cboDeleteSubject
    End Function

    Friend Shared Function GetDeleteComboSourceBox(form As Object) As Object
        Return DirectCast(form, SubjectForm).cboDeleteSubject
    End Function

    Friend Shared Function GetDeleteSubjectComboBox2(form As Object) As Object
        Return DirectCast(form, SubjectForm).cboDeleteSubject
    End Function

    Friend Shared Function GetDeleteSubjectButton2(form As Object) As Object
        ' These three all return cmdDeleteSubject.
        Return DirectCast(form, SubjectForm).cmdDeleteSubject
    End Function

    Friend Shared Function GetDeleteSubjectButton3(form As Object) As Object
        Return DirectCast(form, SubjectForm).cmdDeleteSubject
    End Function

    Friend Shared Function GetDeleteSubjectButtonCopy(form As Object) As Object
        Return DirectCast(form, SubjectForm).cmdDeleteSubject
    End Function

    Friend Shared Function GetRenameComboBox(form As Object) As Object
        ' The seven accessors from here on, including GetRenameComboForLayout, all return
        ' cboRenameSubject.
        Return DirectCast(form, SubjectForm).cboRenameSubject
    End Function

    Friend Shared Function GetRenameComboSource(form As Object) As Object
        Return DirectCast(form, SubjectForm).cboRenameSubject
    End Function

    Friend Shared Function GetRenameComboForLayout(form As Object) As Object
        Return DirectCast(form, SubjectForm).cboRenameSubject
    End Function

    Friend Shared Function GetRenameSourceBox(form As Object) As Object
        Return DirectCast(form, SubjectForm).cboRenameSubject
    End Function

    Friend Shared Function GetRenameSourceCombo(form As Object) As Object
        Return DirectCast(form, SubjectForm).cboRenameSubject
    End Function

    Friend Shared Function GetRenameSubjectComboBox2(form As Object) As Object
        Return DirectCast(form, SubjectForm).cboRenameSubject
    End Function

    Friend Shared Function GetRenameSubjectComboBoxAgain(form As Object) As Object
        Return DirectCast(form, SubjectForm).cboRenameSubject
    End Function

    Friend Shared Function GetRenameTextBox(form As Object) As Object
        ' The six accessors from here on all return txtRenameSubject.
        Return DirectCast(form, SubjectForm).txtRenameSubject
    End Function

    Friend Shared Function GetRenameInput(form As Object) As Object
        Return DirectCast(form, SubjectForm).txtRenameSubject
    End Function

    Friend Shared Function GetRenameInputBox(form As Object) As Object
        Return DirectCast(form, SubjectForm).txtRenameSubject
    End Function

    Friend Shared Function GetRenameInputField(form As Object) As Object
        Return DirectCast(form, SubjectForm).txtRenameSubject
    End Function

    Friend Shared Function GetRenameSubjectTextBox2(form As Object) As Object
        Return DirectCast(form, SubjectForm).txtRenameSubject
    End Function

    Friend Shared Function GetRenameSubjectTextBoxAgain2(form As Object) As Object
        Return DirectCast(form, SubjectForm).txtRenameSubject
    End Function

    Friend Shared Function GetRenameButton(form As Object) As Object
        ' The five accessors from here on all return cmdRenameSubject.
        Return DirectCast(form, SubjectForm).cmdRenameSubject
    End Function

    Friend Shared Function GetRenameCommitButton(form As Object) As Object
        Return DirectCast(form, SubjectForm).cmdRenameSubject
    End Function

    Friend Shared Function GetRenameSubjectButton2(form As Object) As Object
        Return DirectCast(form, SubjectForm).cmdRenameSubject
    End Function

    Friend Shared Function GetRenameSubjectButtonAgain(form As Object) As Object
        Return DirectCast(form, SubjectForm).cmdRenameSubject
    End Function

    Friend Shared Function GetRenameSubjectButtonCopy(form As Object) As Object
        Return DirectCast(form, SubjectForm).cmdRenameSubject
    End Function

    Friend Shared Function GetRenameDescriptionLabel(form As Object) As Object
        ' This returns the "Neuer Name:" label, while GetRenameSelectLabel returns the "Fach:"
        ' label of the rename panel.
        Return DirectCast(form, SubjectForm).lblDescRenameSubject
    End Function

    Friend Shared Function GetRenameSelectLabel(form As Object) As Object
        Return DirectCast(form, SubjectForm).lblDescSelectRenameSubject
    End Function

    Friend Shared Function GetInputPanel(form As Object) As Object
        ' This returns ipSubject, the input panel whose EnabledChanged event is wired to
        ' OnLayoutChanged.
        Return DirectCast(form, SubjectForm).ipSubject
    End Function

    Friend Shared Function GetMenuBar2(form As Object) As Object
        ' All five menu getters, GetDeleteMenu and GetRenameMenu included, return the single
        ' MainMenu1.
        Return DirectCast(form, SubjectForm).MainMenu1
    End Function

    Friend Shared Function GetMenuBar3(form As Object) As Object
        Return DirectCast(form, SubjectForm).MainMenu1
    End Function

    Friend Shared Function GetDeleteMenu(form As Object) As Object
        Return DirectCast(form, SubjectForm).MainMenu1
    End Function

    Friend Shared Function GetRenameMenu(form As Object) As Object
        Return DirectCast(form, SubjectForm).MainMenu1
    End Function

    Friend Shared Function GetFormMenuBar(form As Object) As Object
        Return DirectCast(form, SubjectForm).MainMenu1
    End Function

    Friend Shared Sub SetFormMenu2(form As Object, menu As Object)
        ' All five setters below cast to Form rather than SubjectForm, so they work on any form. A
        ' menu argument of Nothing passes DirectCast and clears the form's menu bar. A
        ' non-MainMenu argument throws InvalidCastException.
        DirectCast(form, System.Windows.Forms.Form).Menu = DirectCast(menu, System.Windows.Forms.MainMenu)
    End Sub

    Friend Shared Sub SetFormMenu3(form As Object, menu As Object)
        DirectCast(form, System.Windows.Forms.Form).Menu = DirectCast(menu, System.Windows.Forms.MainMenu)
    End Sub

    Friend Shared Sub SetDeleteFormMenu(form As Object, menu As Object)
        DirectCast(form, System.Windows.Forms.Form).Menu = DirectCast(menu, System.Windows.Forms.MainMenu)
    End Sub

    Friend Shared Sub SetRenameFormMenu(form As Object, menu As Object)
        DirectCast(form, System.Windows.Forms.Form).Menu = DirectCast(menu, System.Windows.Forms.MainMenu)
    End Sub

    Friend Shared Sub SetFormMenuBar(form As Object, menu As Object)
        DirectCast(form, System.Windows.Forms.Form).Menu = DirectCast(menu, System.Windows.Forms.MainMenu)
    End Sub

    ' the form's own steps
    Friend Shared Sub ResetUi(form As Object)
        ' ResetUi does nothing except call CreateHardwareButtons on the form.
        DirectCast(form, SubjectForm).CreateHardwareButtons()
    End Sub

    Friend Shared Sub RefreshSubjects(form As Object)
        ' RefreshSubjects and RefreshSubjectList both only call LayoutControls. They do not reload
        ' any data.
        DirectCast(form, SubjectForm).LayoutControls()
    End Sub

    Friend Shared Sub RefreshSubjectList(form As Object)
        DirectCast(form, SubjectForm).LayoutControls()
    End Sub

    Friend Shared Sub ResetState(form As Object)
        ' ResetState, CommitSubjectChanges, CommitDeletion and CommitRename all do the same thing:
        ' they call LoadSubjects. Any store change those names refer to must already have been
        ' made through the data store helpers before these are called.
        DirectCast(form, SubjectForm).LoadSubjects()
    End Sub

    Friend Shared Sub CommitSubjectChanges(form As Object)
        DirectCast(form, SubjectForm).LoadSubjects()
    End Sub

    Friend Shared Sub CommitDeletion(form As Object)
        DirectCast(form, SubjectForm).LoadSubjects()
    End Sub

    Friend Shared Sub CommitRename(form As Object)
        DirectCast(form, SubjectForm).LoadSubjects()
    End Sub

    Friend Shared Sub ClearSubjectCache(form As Object)
        ' ClearSubjectCache only calls DisableActionButtons and touches no list or store.
        DirectCast(form, SubjectForm).DisableActionButtons()
    End Sub

    Friend Shared Sub UpdateNewSubjectView(form As Object)
        ' All three view updaters call HidePanels. None of them shows the panel its name refers
        ' to.
        DirectCast(form, SubjectForm).HidePanels()
    End Sub

    Friend Shared Sub UpdateDeleteSubjectView(form As Object)
        DirectCast(form, SubjectForm).HidePanels()
    End Sub

    Friend Shared Sub UpdateRenameSubjectView(form As Object)
        DirectCast(form, SubjectForm).HidePanels()
    End Sub

    Friend Shared Function ValidateSubjectName(form As Object, name As Object) As Boolean
        ' Both validators return IsNameTaken's answer unchanged. True here means what IsNameTaken
        ' reports, so callers must read it with that meaning. The name argument must be a String
        ' or Nothing, or the cast throws.
        Return DirectCast(form, SubjectForm).IsNameTaken(DirectCast(name, String))
    End Function

    Friend Shared Function ValidateRenameName(form As Object, name As Object) As Boolean
        Return DirectCast(form, SubjectForm).IsNameTaken(DirectCast(name, String))
    End Function

    Friend Shared Sub SetEditingMode(form As Object, busy As Boolean)
        ' All three editing mode helpers pass the flag straight to SetBusyCursor.
        DirectCast(form, SubjectForm).SetBusyCursor(busy)
    End Sub

    Friend Shared Sub SetDeleteEditingMode(form As Object, busy As Boolean)
        DirectCast(form, SubjectForm).SetBusyCursor(busy)
    End Sub

    Friend Shared Sub SetRenameEditingMode(form As Object, busy As Boolean)
        DirectCast(form, SubjectForm).SetBusyCursor(busy)
    End Sub

    Friend Shared Sub HandleSubjectEvent(form As Object, sender As Object, e As Object)
        ' This routes to the same handler as the Lektionen button and menu item. e must be an
        ' EventArgs or Nothing, or the cast throws.
        DirectCast(form, SubjectForm).OnGotoNewLessonClicked(sender, DirectCast(e, EventArgs))
    End Sub

    ' the data store
    Friend Shared Sub SetControllerBusy(data As Object, value As Boolean)
        ' SetControllerBusy, SetControllerBusyState and SetControllerVisible all call SetIsEnabled
        ' with the same value. None of them touches visibility.
        DirectCast(data, Global.Interop.DataOperations).SetIsEnabled(value)
    End Sub

    Friend Shared Sub SetControllerBusyState(data As Object, value As Boolean)
        DirectCast(data, Global.Interop.DataOperations).SetIsEnabled(value)
    End Sub

    Friend Shared Sub SetControllerVisible(data As Object, value As Boolean)
        DirectCast(data, Global.Interop.DataOperations).SetIsEnabled(value)
    End Sub

    Friend Shared Sub SetSelectedSubject(data As Object, subject As Object)
        ' Both subject setters hand the Subject to SetCurrentGroup. The argument must be a
        ' Queries.Subject or Nothing.
        DirectCast(data, Global.Interop.DataOperations).SetCurrentGroup(DirectCast(subject, Global.Queries.Subject))
    End Sub

    Friend Shared Sub SetSelectedSubjectAgain(data As Object, subject As Object)
        DirectCast(data, Global.Interop.DataOperations).SetCurrentGroup(DirectCast(subject, Global.Queries.Subject))
    End Sub

    Friend Shared Sub SetSelectedLesson(data As Object, lesson As Object)
        ' The lesson argument is cast to App.Settings.AppOptions, not to a lesson type. Passing
        ' anything else throws InvalidCastException before SetCurrentBinding is reached.
        DirectCast(data, Global.Interop.DataOperations).SetCurrentBinding(DirectCast(lesson, Global.App.Settings.AppOptions))
    End Sub

    Friend Shared Sub SetSelectedLessonAgain(data As Object, lesson As Object)
        DirectCast(data, Global.Interop.DataOperations).SetCurrentBinding(DirectCast(lesson, Global.App.Settings.AppOptions))
    End Sub

    Friend Shared Sub SetControllerName(data As Object, name As Object)
        ' SetControllerName, SetControllerNameAgain and RegisterSubject all end in
        ' SetStatusMessage. RegisterSubject adds nothing to the store itself.
        DirectCast(data, Global.Interop.DataOperations).SetStatusMessage(DirectCast(name, String))
    End Sub

    Friend Shared Sub SetControllerNameAgain(data As Object, name As Object)
        DirectCast(data, Global.Interop.DataOperations).SetStatusMessage(DirectCast(name, String))
    End Sub

    Friend Shared Sub RegisterSubject(data As Object, name As Object)
        DirectCast(data, Global.Interop.DataOperations).SetStatusMessage(DirectCast(name, String))
    End Sub

    Friend Shared Sub SetControllerTitle(data As Object, title As Object)
        ' The title is passed to SetLastError.
        DirectCast(data, Global.Interop.DataOperations).SetLastError(DirectCast(title, String))
    End Sub

    Friend Shared Function HasPendingChanges(data As Object) As Boolean
        ' This returns GetIsCustomized directly.
        Return DirectCast(data, Global.Interop.DataOperations).GetIsCustomized()
    End Function

    Friend Shared Function FindSubjectIndex(data As Object, subject As Object) As Integer
        ' The Integer returned by CheckTableAccess is passed back unchanged. Its range and meaning
        ' are whatever that method defines.
        Return DirectCast(data, Global.Interop.DataOperations).CheckTableAccess(DirectCast(subject, Global.Queries.Subject))
    End Function

    Friend Shared Function IsSubjectRegistered(data As Object, subject As Object) As Boolean
        Return DirectCast(data, Global.Interop.DataOperations).SelectTable(DirectCast(subject, Global.Queries.Subject))
    End Function

    Friend Shared Function RemoveSubjectAt(data As Object, id As Integer) As Boolean
        ' The id goes to DeleteSubject unchanged, and its Boolean result is returned as the
        ' outcome.
        Return DirectCast(data, Global.Interop.DataOperations).DeleteSubject(id)
    End Function

    Friend Shared Function GetSubjectName(subject As Object) As Object
        ' Both name getters return Caption boxed as Object.
        Return DirectCast(subject, Global.Queries.Subject).Caption
    End Function

    Friend Shared Function GetSubjectNameValue(subject As Object) As Object
        Return DirectCast(subject, Global.Queries.Subject).Caption
    End Function

    Friend Shared Sub SetSubjectName(subject As Object, name As Object)
        ' Both name setters write Caption directly. A non-String name throws InvalidCastException,
        ' and Nothing is stored as is.
        DirectCast(subject, Global.Queries.Subject).Caption = DirectCast(name, String)
    End Sub

    Friend Shared Sub SetRenameSubjectName(subject As Object, name As Object)
        DirectCast(subject, Global.Queries.Subject).Caption = DirectCast(name, String)
    End Sub

    Friend Shared Sub ClearSubjectSortedList(list As Object)
        ' The list must be exactly a SortedList(Of String, Queries.Subject). Clear removes every
        ' entry, and the same list object is kept.
        DirectCast(list, SortedList(Of String, Global.Queries.Subject)).Clear()
    End Sub

    ' texts
    Friend Shared Function GetNewSubjectPrompt() As Object
        ' Each text getter returns the string from the Strings2 resource method it calls, boxed as
        ' Object. Several names differ from the resource they read, so go by the call, not the
        ' getter's name.
        Return Global.App.Resources.Strings2.SubjectNameMissingText()
    End Function

    Friend Shared Function GetSubjectCaption() As Object
        ' GetSubjectCaption and GetFeSecond both return SubjectCaption.
        Return Global.App.Resources.Strings2.SubjectCaption()
    End Function

    Friend Shared Function GetSubjectRepository() As Object
        Return Global.App.Resources.Strings2.SubjectExistsText()
    End Function

    Friend Shared Function GetNewSubjectCaption() As Object
        ' GetNewSubjectCaption returns the trial limit text, while GetRenameCaption below returns
        ' TrialCaption.
        Return Global.App.Resources.Strings2.SubjectTrialLimitText()
    End Function

    Friend Shared Function GetRenameCaption() As Object
        Return Global.App.Resources.Strings2.TrialCaption()
    End Function

    Friend Shared Function GetDeleteCaption() As Object
        ' GetDeleteCaption and GetRenameDialogCaption both return SubjectNotSelectedText.
        Return Global.App.Resources.Strings2.SubjectNotSelectedText()
    End Function

    Friend Shared Function GetDeleteErrorTitle() As Object
        Return Global.App.Resources.Strings2.DeleteSubjectCaption()
    End Function

    Friend Shared Function GetDeletePrompt() As Object
        Return Global.App.Resources.Strings2.DeleteSubjectQuestionText()
    End Function

    Friend Shared Function GetDeleteDialogTitle() As Object
        Return Global.App.Resources.Strings2.DeleteSubjectLessonsQuestionText()
    End Function

    Friend Shared Function GetDeleteSuccessText() As Object
        ' GetDeleteSuccessText returns the not-deleted text, and GetRenameSuccessText below
        ' returns the not-renamed text.
        Return Global.App.Resources.Strings2.SubjectNotDeletedText()
    End Function

    Friend Shared Function GetRenameDialogCaption() As Object
        Return Global.App.Resources.Strings2.SubjectNotSelectedText()
    End Function

    Friend Shared Function GetRenameErrorTitle() As Object
        Return Global.App.Resources.Strings2.RenameSubjectCaption()
    End Function

    Friend Shared Function GetRenameStatusText() As Object
        Return Global.App.Resources.Strings2.NewSubjectNameMissingText()
    End Function

    Friend Shared Function GetRenameHintText() As Object
        Return Global.App.Resources.Strings2.RenameSubjectQuestionText()
    End Function

    Friend Shared Function GetRenameSuccessText() As Object
        Return Global.App.Resources.Strings2.SubjectNotRenamedText()
    End Function

    Friend Shared Function GetFeFirst() As Object
        ' GetFeFirst returns SubjectNameTakenText.
        Return Global.App.Resources.Strings2.SubjectNameTakenText()
    End Function

    Friend Shared Function GetFeSecond() As Object
        Return Global.App.Resources.Strings2.SubjectCaption()
    End Function

    Friend Shared Function FormatText(format As Object, arg As Object) As Object
        ' String.Format fills {0} with arg. For example, format "{0}?" with arg "Math" gives
        ' "Math?". A Nothing format throws ArgumentNullException, and a placeholder index above 0
        ' throws FormatException.
        Return String.Format(DirectCast(format, String), arg)
    End Function

    Friend Shared Function FormatDeleteText(format As Object, arg As Object) As Object
        Return String.Format(DirectCast(format, String), arg)
    End Function

    Friend Shared Function FormatRenameText(format As Object, firstArg As Object, secondArg As Object) As Object
        ' This takes two arguments. For example, "{0} -> {1}" with "Old" and "New" gives "Old ->
        ' New". Placeholders above {1} throw FormatException.
        Return String.Format(DirectCast(format, String), firstArg, secondArg)
    End Function

    Friend Shared Function ShowConfirmDialog(message As Object, caption As Object) As System.Windows.Forms.DialogResult
        ' All three confirm helpers show the same warning dialog and return its DialogResult.
        ' Callers decide what to do by comparing that result.
        Return Global.Common.MessageDialogs.ShowWarning(DirectCast(message, String), DirectCast(caption, String))
    End Function

    Friend Shared Function ShowDeleteConfirm(message As Object, caption As Object) As System.Windows.Forms.DialogResult
        Return Global.Common.MessageDialogs.ShowWarning(DirectCast(message, String), DirectCast(caption, String))
    End Function

    Friend Shared Function ShowRenameConfirm(message As Object, caption As Object) As System.Windows.Forms.DialogResult
        Return Global.Common.MessageDialogs.ShowWarning(DirectCast(message, String), DirectCast(caption, String))
    End Function

    ' error reporting
    Friend Shared Sub ReportError(form As Object, ex As Object)
        ' ReportError, ReportError2, ReportDeleteError and ReportRenameError all use the overload
        ' that takes the form as well as the exception.
        Global.ErrorHandling2.ErrorReporter.LogError(form, DirectCast(ex, Exception))
    End Sub

    Friend Shared Sub ReportError2(form As Object, ex As Object)
        Global.ErrorHandling2.ErrorReporter.LogError(form, DirectCast(ex, Exception))
    End Sub

    Friend Shared Sub ReportDeleteError(form As Object, ex As Object)
        Global.ErrorHandling2.ErrorReporter.LogError(form, DirectCast(ex, Exception))
    End Sub

    Friend Shared Sub ReportRenameError(form As Object, ex As Object)
        Global.ErrorHandling2.ErrorReporter.LogError(form, DirectCast(ex, Exception))
    End Sub

    Friend Shared Sub ReportException(ex As Object, showMessage As Boolean)
        ' This overload takes no form. showMessage is passed through to LogError, which decides
        ' whether a message is shown.
        Global.ErrorHandling2.ErrorReporter.LogError(DirectCast(ex, Exception), showMessage)
    End Sub

    Friend Shared Sub ReportExceptionAgain(ex As Object, showMessage As Boolean)
        Global.ErrorHandling2.ErrorReporter.LogError(DirectCast(ex, Exception), showMessage)
    End Sub

    ' colours, cursor, keys, screen
    Friend Shared Function GetBackgroundColor() As System.Drawing.Color
        ' The background colour is read from ErrorReporter.CurrentColor each time this is called.
        Return Global.ErrorHandling2.ErrorReporter.CurrentColor
    End Function

    Friend Shared Function GetWaitCursor() As Object
        Return System.Windows.Forms.Cursors.WaitCursor
    End Function

    Friend Shared Function GetDefaultCursor() As Object
        Return System.Windows.Forms.Cursors.Default
    End Function

    Friend Shared Sub SetCurrentCursor(cursor As Object)
        ' Setting Cursor.Current changes the pointer straight away. It stays until something sets
        ' it again, so a wait cursor must be followed by a call that restores the default.
        System.Windows.Forms.Cursor.Current = DirectCast(cursor, System.Windows.Forms.Cursor)
    End Sub

    Friend Shared Sub ShowCursor()
        System.Windows.Forms.Cursor.Show()
    End Sub

    Friend Shared Sub HideCursor()
        System.Windows.Forms.Cursor.Hide()
    End Sub

    Friend Shared Function GetKeyCodeOne() As Integer
        ' GetKeyCodeOne and GetKeyCodeThree both return the major version number from
        ' ProductConfig. GetKeyCodeTwo and GetKeyCodeFour both return the minor one.
        Return Global.Licensing.ProductConfig.GetMajorVersion()
    End Function

    Friend Shared Function GetKeyCodeTwo() As Integer
        Return Global.Licensing.ProductConfig.GetMinorVersion()
    End Function

    Friend Shared Function GetKeyCodeThree() As Integer
        Return Global.Licensing.ProductConfig.GetMajorVersion()
    End Function

    Friend Shared Function GetKeyCodeFour() As Integer
        Return Global.Licensing.ProductConfig.GetMinorVersion()
    End Function

    Friend Shared Function GetPrimaryScreen() As Object
        ' Both screen getters return the primary screen, and the two bounds getters return its
        ' full Bounds. That area includes space taken by taskbars, unlike the working area.
        Return System.Windows.Forms.Screen.PrimaryScreen
    End Function

    Friend Shared Function GetPrimaryScreen2() As Object
        Return System.Windows.Forms.Screen.PrimaryScreen
    End Function

    Friend Shared Function GetScreenBounds(screen As Object) As System.Drawing.Rectangle
        Return DirectCast(screen, System.Windows.Forms.Screen).Bounds
    End Function

    Friend Shared Function GetScreenBounds2(screen As Object) As System.Drawing.Rectangle
        Return DirectCast(screen, System.Windows.Forms.Screen).Bounds
    End Function

    Friend Shared Function GetScreenOrientation() As Microsoft.WindowsCE.Forms.ScreenOrientation
        ' Both orientation getters read the current device setting, such as Angle0 or Angle90, at
        ' the moment of the call.
        Return Microsoft.WindowsCE.Forms.SystemSettings.ScreenOrientation
    End Function

    Friend Shared Function GetScreenOrientation2() As Microsoft.WindowsCE.Forms.ScreenOrientation
        Return Microsoft.WindowsCE.Forms.SystemSettings.ScreenOrientation
    End Function

    Friend Shared Function IsInputPanelEnabled(panel As Object) As Boolean
        ' Enabled is True while the input panel is shown, and False while it is hidden.
        Return DirectCast(panel, Microsoft.WindowsCE.Forms.InputPanel).Enabled
    End Function

    Friend Shared Function RoundValue(number As Double) As Double
        ' Math.Round(Double) rounds halves to the nearest even number. So 2.5 becomes 2, 3.5
        ' becomes 4, and 2.6 becomes 3.
        Return Math.Round(number)
    End Function

    ' controls
    Friend Shared Function GetControlWidth(control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Width
    End Function

    Friend Shared Sub SetControlWidth(control As Object, width As Integer)
        ' Setting Width or Height changes only that dimension. Left and top stay where they are.
        DirectCast(control, System.Windows.Forms.Control).Width = width
    End Sub

    Friend Shared Function GetControlHeight(control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Height
    End Function

    Friend Shared Sub SetControlHeight(control As Object, height As Integer)
        DirectCast(control, System.Windows.Forms.Control).Height = height
    End Sub

    Friend Shared Function GetControlLeft(control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Left
    End Function

    Friend Shared Sub SetControlLeft(control As Object, leftPosition As Integer)
        ' Left and Top setters move the control without resizing it. Location sets both
        ' coordinates at once.
        DirectCast(control, System.Windows.Forms.Control).Left = leftPosition
    End Sub

    Friend Shared Function GetControlTop(control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Top
    End Function

    Friend Shared Function GetControlTop2(control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Top
    End Function

    Friend Shared Sub SetControlTop(control As Object, top As Integer)
        DirectCast(control, System.Windows.Forms.Control).Top = top
    End Sub

    Friend Shared Sub SetControlTop2(control As Object, top As Integer)
        DirectCast(control, System.Windows.Forms.Control).Top = top
    End Sub

    Friend Shared Function GetControlLocation(control As Object) As System.Drawing.Point
        Return DirectCast(control, System.Windows.Forms.Control).Location
    End Function

    Friend Shared Function GetControlLocation2(control As Object) As System.Drawing.Point
        Return DirectCast(control, System.Windows.Forms.Control).Location
    End Function

    Friend Shared Sub SetControlLocation(control As Object, location As System.Drawing.Point)
        DirectCast(control, System.Windows.Forms.Control).Location = location
    End Sub

    Friend Shared Sub SetControlLocation2(control As Object, location As System.Drawing.Point)
        DirectCast(control, System.Windows.Forms.Control).Location = location
    End Sub

    Friend Shared Function GetControlTag(control As Object) As Object
        ' Tag holds any object and is returned as stored, including Nothing.
        Return DirectCast(control, System.Windows.Forms.Control).Tag
    End Function

    Friend Shared Function GetControlTag2(control As Object) As Object
        Return DirectCast(control, System.Windows.Forms.Control).Tag
    End Function

    Friend Shared Sub SetControlTag(control As Object, tag As Object)
        DirectCast(control, System.Windows.Forms.Control).Tag = tag
    End Sub

    Friend Shared Sub SetControlTag2(control As Object, tag As Object)
        DirectCast(control, System.Windows.Forms.Control).Tag = tag
    End Sub

    Friend Shared Sub SendControlToBack(control As Object)
        ' SendToBack and BringToFront change z-order only among the control's siblings. This
        ' matters for the three panels that share one set of bounds.
        DirectCast(control, System.Windows.Forms.Control).SendToBack()
    End Sub

    Friend Shared Sub BringControlToFront(control As Object)
        DirectCast(control, System.Windows.Forms.Control).BringToFront()
    End Sub

    Friend Shared Sub SetControlVisible(control As Object, visible As Boolean)
        ' SetControlVisible and SetRenameSubjectPanelVisible do the same thing on whatever control
        ' they are given.
        DirectCast(control, System.Windows.Forms.Control).Visible = visible
    End Sub

    Friend Shared Sub SetRenameSubjectPanelVisible(control As Object, visible As Boolean)
        DirectCast(control, System.Windows.Forms.Control).Visible = visible
    End Sub

    Friend Shared Function IsNewSubjectPanelVisible(control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Visible
    End Function

    Friend Shared Sub SetControlEnabled(control As Object, enabled As Boolean)
        ' The four enable setters are identical. A disabled control cannot take focus or clicks.
        DirectCast(control, System.Windows.Forms.Control).Enabled = enabled
    End Sub

    Friend Shared Sub SetControlEnabled2(control As Object, enabled As Boolean)
        DirectCast(control, System.Windows.Forms.Control).Enabled = enabled
    End Sub

    Friend Shared Sub SetControlEnabled3(control As Object, enabled As Boolean)
        DirectCast(control, System.Windows.Forms.Control).Enabled = enabled
    End Sub

    Friend Shared Sub SetRenameEnabled(control As Object, enabled As Boolean)
        DirectCast(control, System.Windows.Forms.Control).Enabled = enabled
    End Sub

    Friend Shared Sub SetTabIndex2(control As Object, index As Integer)
        ' TabIndex sets the control's place in the tab order among its siblings.
        DirectCast(control, System.Windows.Forms.Control).TabIndex = index
    End Sub

    Friend Shared Sub SetTabIndexAgain2(control As Object, index As Integer)
        DirectCast(control, System.Windows.Forms.Control).TabIndex = index
    End Sub

    Friend Shared Function FocusControl2(control As Object) As Boolean
        ' All six focus helpers return the result of Focus. It is False when the control cannot
        ' take focus, for example while it is hidden or disabled.
        Return DirectCast(control, System.Windows.Forms.Control).Focus()
    End Function

    Friend Shared Function FocusControlAgain2(control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Focus()
    End Function

    Friend Shared Function FocusDeleteControl(control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Focus()
    End Function

    Friend Shared Function FocusNewSubjectControl(control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Focus()
    End Function

    Friend Shared Function FocusRenameBox(control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Focus()
    End Function

    Friend Shared Function FocusRenameControl(control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Focus()
    End Function

    Friend Shared Sub RefreshControl(control As Object)
        ' Refresh invalidates the control and repaints it immediately instead of waiting for the
        ' next paint cycle.
        DirectCast(control, System.Windows.Forms.Control).Refresh()
    End Sub

    Friend Shared Sub RefreshDeleteComboBox(control As Object)
        DirectCast(control, System.Windows.Forms.Control).Refresh()
    End Sub

    Friend Shared Function GetControlText2(control As Object) As Object
        ' The four text getters return the control's Text boxed as Object. Callers pass that value
        ' on to the trim and length helpers.
        Return DirectCast(control, System.Windows.Forms.Control).Text
    End Function

    Friend Shared Function GetControlTextAgain(control As Object) As Object
        Return DirectCast(control, System.Windows.Forms.Control).Text
    End Function

    Friend Shared Function GetRenameControlText(control As Object) As Object
        Return DirectCast(control, System.Windows.Forms.Control).Text
    End Function

    Friend Shared Function GetRenameInputText(control As Object) As Object
        Return DirectCast(control, System.Windows.Forms.Control).Text
    End Function

    Friend Shared Sub SetControlText(control As Object, text As Object)
        ' Writing Text raises TextChanged. On txtNewSubject or txtRenameSubject, that runs the
        ' handler wired to that box. A non-String value throws InvalidCastException.
        DirectCast(control, System.Windows.Forms.Control).Text = DirectCast(text, String)
    End Sub

    Friend Shared Sub SetRenameText(control As Object, text As Object)
        DirectCast(control, System.Windows.Forms.Control).Text = DirectCast(text, String)
    End Sub

    Friend Shared Sub SetRenameInputText(control As Object, text As Object)
        DirectCast(control, System.Windows.Forms.Control).Text = DirectCast(text, String)
    End Sub

    Friend Shared Sub SelectAllText(textBox As Object)
        ' SelectAll selects the whole text, so the next typed character replaces it. All three
        ' helpers require a TextBoxBase.
        DirectCast(textBox, System.Windows.Forms.TextBoxBase).SelectAll()
    End Sub

    Friend Shared Sub SelectAllRenameInput(textBox As Object)
        DirectCast(textBox, System.Windows.Forms.TextBoxBase).SelectAll()
    End Sub

    Friend Shared Sub SelectAllRenameText(textBox As Object)
        DirectCast(textBox, System.Windows.Forms.TextBoxBase).SelectAll()
    End Sub

    ' combo boxes
    Friend Shared Function GetComboBoxTextAgain(combo As Object) As Object
        ' A combo's Text is the text currently shown. It is read separately from SelectedItem.
        Return DirectCast(combo, System.Windows.Forms.ComboBox).Text
    End Function

    Friend Shared Function GetDeleteComboText(combo As Object) As Object
        Return DirectCast(combo, System.Windows.Forms.ComboBox).Text
    End Function

    Friend Shared Function GetDeleteComboSourceText(combo As Object) As Object
        Return DirectCast(combo, System.Windows.Forms.ComboBox).Text
    End Function

    Friend Shared Function GetRenameComboText(combo As Object) As Object
        Return DirectCast(combo, System.Windows.Forms.ComboBox).Text
    End Function

    Friend Shared Function GetRenameSourceText(combo As Object) As Object
        Return DirectCast(combo, System.Windows.Forms.ComboBox).Text
    End Function

    Friend Shared Function GetRenameSourceComboText(combo As Object) As Object
        Return DirectCast(combo, System.Windows.Forms.ComboBox).Text
    End Function

    Friend Shared Sub SetRenameComboText(combo As Object, text As Object)
        ' Assigning Text changes what the combo shows, but it does not itself select an item.
        DirectCast(combo, System.Windows.Forms.ComboBox).Text = DirectCast(text, String)
    End Sub

    Friend Shared Sub SetRenameSelectedItem(combo As Object, item As Object)
        ' SelectedItem is set to the given object. On cboRenameSubject this raises
        ' SelectedIndexChanged and runs OnRenameSubjectSelectionChanged.
        DirectCast(combo, System.Windows.Forms.ComboBox).SelectedItem = item
    End Sub

    Friend Shared Function GetComboBoxItemsAgain(combo As Object) As Object
        ' The three item getters return the live Items collection, not a copy, so adding or
        ' clearing through it changes the combo.
        Return DirectCast(combo, System.Windows.Forms.ComboBox).Items
    End Function

    Friend Shared Function GetDeleteItems(combo As Object) As Object
        Return DirectCast(combo, System.Windows.Forms.ComboBox).Items
    End Function

    Friend Shared Function GetDeleteComboItems(combo As Object) As Object
        Return DirectCast(combo, System.Windows.Forms.ComboBox).Items
    End Function

    Friend Shared Function GetItemCountAgain(items As Object) As Integer
        ' Both count helpers require a ComboBox.ObjectCollection. A count of 0 means the combo has
        ' no subjects to choose from.
        Return DirectCast(items, System.Windows.Forms.ComboBox.ObjectCollection).Count
    End Function

    Friend Shared Function GetDeleteItemCount(items As Object) As Integer
        Return DirectCast(items, System.Windows.Forms.ComboBox.ObjectCollection).Count
    End Function

    Friend Shared Sub ClearDeleteComboItems(items As Object)
        ' Clear empties the whole Items collection in one call.
        DirectCast(items, System.Windows.Forms.ComboBox.ObjectCollection).Clear()
    End Sub

    Friend Shared Function AddDeleteComboItem(items As Object, item As Object) As Integer
        ' Add appends the item and returns its zero-based index. The first item added after a
        ' clear gets 0.
        Return DirectCast(items, System.Windows.Forms.ComboBox.ObjectCollection).Add(item)
    End Function

    Friend Shared Sub SetSelectedIndexAgain(combo As Object, index As Integer)
        ' SelectedIndex -1 clears the selection. An index outside -1 to Count - 1 throws
        ' ArgumentOutOfRangeException. On cboDeleteSubject a change runs OnListItemChanged.
        DirectCast(combo, System.Windows.Forms.ComboBox).SelectedIndex = index
    End Sub

    Friend Shared Sub SetDeleteSelectedIndex(combo As Object, index As Integer)
        DirectCast(combo, System.Windows.Forms.ComboBox).SelectedIndex = index
    End Sub

    ' text
    Friend Shared Function TrimText(text As Object) As Object
        ' Trim removes leading and trailing whitespace, so "  Math " becomes "Math". All six trim
        ' helpers behave the same. A Nothing text throws NullReferenceException.
        Return DirectCast(text, String).Trim()
    End Function

    Friend Shared Function TrimText2(text As Object) As Object
        Return DirectCast(text, String).Trim()
    End Function

    Friend Shared Function TrimDeleteText(text As Object) As Object
        Return DirectCast(text, String).Trim()
    End Function

    Friend Shared Function TrimDeleteComboText(text As Object) As Object
        Return DirectCast(text, String).Trim()
    End Function

    Friend Shared Function TrimRenameText(text As Object) As Object
        Return DirectCast(text, String).Trim()
    End Function

    Friend Shared Function TrimRenameSourceText(text As Object) As Object
        Return DirectCast(text, String).Trim()
    End Function

    Friend Shared Function GetTextLength(text As Object) As Integer
        ' The seven length helpers return the string's character count. After a trim, a length of
        ' 0 means the input was blank. For example, "   " trims to "" with length 0, while " Art "
        ' trims to "Art" with length 3.
        Return DirectCast(text, String).Length
    End Function

    Friend Shared Function GetStringLengthAgain2(text As Object) As Integer
        Return DirectCast(text, String).Length
    End Function

    Friend Shared Function GetStringLengthAgain3(text As Object) As Integer
        Return DirectCast(text, String).Length
    End Function

    Friend Shared Function GetDeleteTextLength(text As Object) As Integer
        Return DirectCast(text, String).Length
    End Function

    Friend Shared Function GetDeleteComboLength(text As Object) As Integer
        Return DirectCast(text, String).Length
    End Function

    Friend Shared Function GetRenameTextLength(text As Object) As Integer
        Return DirectCast(text, String).Length
    End Function

    Friend Shared Function GetRenameSourceLength(text As Object) As Integer
        ' GetRenameSourceLength, like every length helper, throws NullReferenceException on
        ' Nothing. Callers must pass a string, such as a trimmed control text.
        Return DirectCast(text, String).Length
    End Function

End Class
End Namespace
