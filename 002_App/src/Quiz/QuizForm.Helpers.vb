' Handles the Left, Right and Return keys for the quiz form and provides shared helpers that take
' Object arguments, cast them to a concrete Windows Forms or QuizForm type, and then read a field,
' set a property, or attach or detach an event handler. HandleKeyNavigation chooses between
' InvokeDjw, InvokeDje, InvokeDjg and InvokeDjh from which text box has focus, whether the input
' picture is visible, and text lengths checked against 32. The Set helpers store controls, timers,
' menus and image lists into the form's fields, and the Get helpers read those fields back, so a
' caller can build and wire the form entirely through Object-typed calls. Every helper uses
' DirectCast, so an argument of the wrong runtime type raises InvalidCastException instead of
' being ignored.
Namespace Quiz
Partial Public Class QuizForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The signature fits a KeyEventHandler. The Left and Right blocks are independent If
    ''' statements, and each one passes True to SetKeyHandled for its key whether or not an action
    ''' ran. The Return block ends the handler.
    ''' </summary>
    Private Sub HandleKeyNavigation(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' With Left, a visible input picture takes priority: InvokeDjw runs and the text-box
        ' conditions are not evaluated at all.
        If GetPressedKey(e) = System.Windows.Forms.Keys.Left Then
            If IsControlVisible5(GetInputPicture4(Me)) Then
                InvokeDjw(Me)
            ElseIf (IsControlFocused2(GetQuestionBox(Me)) AndAlso GetTextLengthAlt(TimingConstants.ajw) >= 32) OrElse (IsControlFocused2(GetAnswerBox(Me)) AndAlso GetTextLengthAlt(TimingConstants.ajx) >= 32 AndAlso (CompareStrings(GetMenuItemText(GetMenuItem3(Me)), Utilities.DecodeBase64Text(""), False) = 0 OrElse (QueryBtState(_campaign) AndAlso _currentLevel <> 2))) Then
                ' Reached when the question box has focus and
                ' GetTextLengthAlt(TimingConstants.ajw) is at least 32, or when the answer box has
                ' focus, GetTextLengthAlt(TimingConstants.ajx) is at least 32, and either the menu
                ' item text equals the decoded string or QueryBtState is true while _currentLevel
                ' is not 2. For example, with the answer box focused, a length of 40, a
                ' non-matching menu text, QueryBtState true and _currentLevel 2, nothing is
                ' invoked.
                InvokeDje(Me, True, False)
            End If
            ' Runs for every Left press, including the case where neither branch above invoked
            ' anything.
            SetKeyHandled(e, True)
        End If

        ' Right checks FeatureFlags.fsc instead of the picture's visibility. Its text-box test
        ' uses ajy and ajz with the same threshold of 32, and it has no menu-text or level
        ' condition.
        If GetPressedKey(e) = System.Windows.Forms.Keys.Right Then
            If FeatureFlags.fsc Then
                ' When FeatureFlags.fsc is set, InvokeDjh runs and the focus and length checks are
                ' skipped.
                InvokeDjh(Me)
            ElseIf (IsControlFocused2(GetQuestionBox(Me)) AndAlso GetTextLengthAlt(TimingConstants.ajy) >= 32) OrElse (IsControlFocused2(GetAnswerBox(Me)) AndAlso GetTextLengthAlt(TimingConstants.ajz) >= 32) Then
                ' Receives the same True, False arguments that the Left path passes to InvokeDje.
                InvokeDjg(Me, True, False)
            End If
            SetKeyHandled(e, True)
        End If

        ' Return reuses the Left conditions but applies them only when the picture is hidden and
        ' the answer-check guard below allows it.
        If GetPressedKey(e) = System.Windows.Forms.Keys.Return Then
            ' A visible input picture makes Return act like Left, calling InvokeDjw and marking
            ' the key handled only in this branch.
            If IsControlVisible5(GetInputPicture4(Me)) Then
                InvokeDjw(Me)
                SetKeyHandled(e, True)
            Else
                ' The block is skipped only when _isAnswerChecked is true and one of the eight
                ' answer check boxes has focus. In that case e is left unhandled here, and the
                ' focused check box receives Return. When _isAnswerChecked is false, the block is
                ' always entered.
                If Not (_isAnswerChecked And (IsControlFocused2(GetAnswerCheck1Alt22(Me)) OrElse IsControlFocused2(GetAnswerCheck2Alt2(Me)) OrElse IsControlFocused2(GetAnswerCheck3Alt2(Me)) OrElse IsControlFocused2(GetAnswerCheck4Alt2(Me)) OrElse IsControlFocused2(GetAnswerCheck5Alt2(Me)) OrElse IsControlFocused2(GetAnswerCheck6Alt2(Me)) OrElse IsControlFocused2(GetAnswerCheck7Alt2(Me)) OrElse IsControlFocused2(GetAnswerCheck8Alt2(Me)))) Then
                    ' Uses exactly the same question-box and answer-box condition as the Left
                    ' branch, including the ajw and ajx lengths and the menu-text or level
                    ' alternative.
                    If (IsControlFocused2(GetQuestionBox(Me)) AndAlso GetTextLengthAlt(TimingConstants.ajw) >= 32) OrElse (IsControlFocused2(GetAnswerBox(Me)) AndAlso GetTextLengthAlt(TimingConstants.ajx) >= 32 AndAlso (CompareStrings(GetMenuItemText(GetMenuItem3(Me)), Utilities.DecodeBase64Text(""), False) = 0 OrElse (QueryBtState(_campaign) AndAlso _currentLevel <> 2))) Then
                        InvokeDje(Me, True, False)
                    End If
                    ' Marks Return handled whenever the answer-check guard passes, even if
                    ' InvokeDje was not called.
                    SetKeyHandled(e, True)
                End If
            End If
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Disposes any object passed as Object. An argument that does not implement IDisposable throws
    ''' InvalidCastException, and Nothing throws NullReferenceException at the Dispose call.
    ''' </summary>
    Friend Shared Sub DisposeObject(ByVal obj As Object)
        DirectCast(obj, IDisposable).Dispose()
    End Sub

    ''' <summary>
    ''' The handler must be an EventHandler, or the cast fails. Removing a delegate that was never
    ''' attached leaves the Click subscribers unchanged.
    ''' </summary>
    Friend Shared Sub RemoveMenuItemClick(ByVal obj As Object, ByVal handler As Object)
        RemoveHandler DirectCast(obj, System.Windows.Forms.MenuItem).Click, DirectCast(handler, EventHandler)
    End Sub

    ''' <summary>
    ''' Attaching the same delegate twice makes Click run it twice, so every AddMenuItemClick needs
    ''' a matching removal to fully detach it.
    ''' </summary>
    Friend Shared Sub AddMenuItemClick(ByVal obj As Object, ByVal handler As Object)
        AddHandler DirectCast(obj, System.Windows.Forms.MenuItem).Click, DirectCast(handler, EventHandler)
    End Sub

    ''' <summary>
    ''' Has the same body as RemoveMenuItemClick. The delegate, not the helper, identifies the
    ''' subscription, so either remove helper undoes either add helper.
    ''' </summary>
    Friend Shared Sub RemoveMenuItemClickAlt(ByVal obj As Object, ByVal handler As Object)
        RemoveHandler DirectCast(obj, System.Windows.Forms.MenuItem).Click, DirectCast(handler, EventHandler)
    End Sub

    ''' <summary>
    ''' Has the same body as AddMenuItemClick and subscribes the handler to the MenuItem's Click
    ''' event.
    ''' </summary>
    Friend Shared Sub AddMenuItemClickAlt(ByVal obj As Object, ByVal handler As Object)
        AddHandler DirectCast(obj, System.Windows.Forms.MenuItem).Click, DirectCast(handler, EventHandler)
    End Sub

    ''' <summary>
    ''' Works on any Control, because GotFocus is declared on the Control base class.
    ''' </summary>
    Friend Shared Sub RemoveControlGotFocus(ByVal obj As Object, ByVal handler As Object)
        RemoveHandler DirectCast(obj, System.Windows.Forms.Control).GotFocus, DirectCast(handler, EventHandler)
    End Sub

    ''' <summary>
    ''' Each call adds one more subscription to GotFocus. Repeated calls with one delegate make it
    ''' run once per call.
    ''' </summary>
    Friend Shared Sub AddControlGotFocus(ByVal obj As Object, ByVal handler As Object)
        AddHandler DirectCast(obj, System.Windows.Forms.Control).GotFocus, DirectCast(handler, EventHandler)
    End Sub

    ''' <summary>
    ''' Has the same cast and removal as RemoveControlGotFocus.
    ''' </summary>
    Friend Shared Sub RemoveControlGotFocusAlt(ByVal obj As Object, ByVal handler As Object)
        RemoveHandler DirectCast(obj, System.Windows.Forms.Control).GotFocus, DirectCast(handler, EventHandler)
    End Sub

    ''' <summary>
    ''' Has the same cast and subscription as AddControlGotFocus.
    ''' </summary>
    Friend Shared Sub AddControlGotFocusAlt(ByVal obj As Object, ByVal handler As Object)
        AddHandler DirectCast(obj, System.Windows.Forms.Control).GotFocus, DirectCast(handler, EventHandler)
    End Sub

    ''' <summary>
    ''' Detaches a Tick handler from a Windows Forms Timer. Stopping the timer is a separate step,
    ''' and this helper does not do it.
    ''' </summary>
    Friend Shared Sub RemoveTimerTick(ByVal obj As Object, ByVal handler As Object)
        RemoveHandler DirectCast(obj, System.Windows.Forms.Timer).Tick, DirectCast(handler, EventHandler)
    End Sub

    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the thread that owns the form's message loop, so the
    ''' handler can touch controls directly.
    ''' </summary>
    Friend Shared Sub AddTimerTick(ByVal obj As Object, ByVal handler As Object)
        AddHandler DirectCast(obj, System.Windows.Forms.Timer).Tick, DirectCast(handler, EventHandler)
    End Sub

    ''' <summary>
    ''' Converts a RuntimeTypeHandle into its Type, letting callers obtain a Type through a method
    ''' call instead of GetType.
    ''' </summary>
    Friend Shared Function ResolveType(ByVal handle As RuntimeTypeHandle) As Type
        Return Type.GetTypeFromHandle(handle)
    End Function

    ''' <summary>
    ''' Begins the setters that store a control into a QuizForm field. The first argument must be a
    ''' QuizForm and the second must be the field's control type; Nothing is accepted and clears the
    ''' field.
    ''' </summary>
    Friend Shared Sub SetNumOfCardsLabel(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, QuizForm).lblNumOfCardsToDo = DirectCast(value, System.Windows.Forms.Label)
    End Sub

    Friend Shared Sub SetQuestionTextBox(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, QuizForm).txtQuestion = DirectCast(value, System.Windows.Forms.TextBox)
    End Sub

    Friend Shared Sub SetAnswerTextBox(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, QuizForm).txtAnswer = DirectCast(value, System.Windows.Forms.TextBox)
    End Sub

    Friend Shared Sub SetMainMenu(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, QuizForm).MainMenu1 = DirectCast(value, System.Windows.Forms.MainMenu)
    End Sub

    Friend Shared Sub SetCancelMenuItem(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, QuizForm).miCancel = DirectCast(value, System.Windows.Forms.MenuItem)
    End Sub

    Friend Shared Sub SetMenuMenuItem(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, QuizForm).miMenue = DirectCast(value, System.Windows.Forms.MenuItem)
    End Sub

    Friend Shared Sub SetLevelLabel(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, QuizForm).lblLevel = DirectCast(value, System.Windows.Forms.Label)
    End Sub

    Friend Shared Sub SetAnswerLabel(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, QuizForm).lblAnswer = DirectCast(value, System.Windows.Forms.Label)
    End Sub

    Friend Shared Sub SetQuestionLabel(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, QuizForm).lblQuestion = DirectCast(value, System.Windows.Forms.Label)
    End Sub

    ''' <summary>
    ''' The four timer fields set in this group are separate objects: slide show, finish, level and
    ''' learn duration. Setting one does not affect the others.
    ''' </summary>
    Friend Shared Sub SetSlideShowTimer(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, QuizForm).timSlideShow = DirectCast(value, System.Windows.Forms.Timer)
    End Sub

    Friend Shared Sub SetFinishTimer(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, QuizForm).timFinish = DirectCast(value, System.Windows.Forms.Timer)
    End Sub

    Friend Shared Sub SetLevelTimer(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, QuizForm).timLevel = DirectCast(value, System.Windows.Forms.Timer)
    End Sub

    Friend Shared Sub SetFinishPanel(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, QuizForm).panFinish = DirectCast(value, System.Windows.Forms.Panel)
    End Sub

    Friend Shared Sub SetFinishLabel(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, QuizForm).lblFinish = DirectCast(value, System.Windows.Forms.Label)
    End Sub

    Friend Shared Sub SetFinishTitleLabel(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, QuizForm).lblFinishTitle = DirectCast(value, System.Windows.Forms.Label)
    End Sub

    Friend Shared Sub SetLearnDurationTimer(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, QuizForm).timLearnDuration = DirectCast(value, System.Windows.Forms.Timer)
    End Sub

    ''' <summary>
    ''' Stores the PictureBox that HandleKeyNavigation tests for visibility through GetInputPicture4
    ''' before it tries any text-box action.
    ''' </summary>
    Friend Shared Sub SetInputPictureBox(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, QuizForm).picInput = DirectCast(value, System.Windows.Forms.PictureBox)
    End Sub

    ''' <summary>
    ''' Implode, explode and picture-delay timers are each stored in their own field.
    ''' </summary>
    Friend Shared Sub SetImplodePictureTimer(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, QuizForm).timImplodePicture = DirectCast(value, System.Windows.Forms.Timer)
    End Sub

    Friend Shared Sub SetExplodePictureTimer(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, QuizForm).timExplodePicture = DirectCast(value, System.Windows.Forms.Timer)
    End Sub

    Friend Shared Sub SetPictureDelayTimer(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, QuizForm).timPicDelay = DirectCast(value, System.Windows.Forms.Timer)
    End Sub

    ''' <summary>
    ''' Assigns the MainPanel field; the helper's name does not match the field name.
    ''' </summary>
    Friend Shared Sub SetMcPanel(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, QuizForm).MainPanel = DirectCast(value, System.Windows.Forms.Panel)
    End Sub

    ''' <summary>
    ''' The eight check-box setters run from 8 down to 1, and each writes only its numbered field.
    ''' </summary>
    Friend Shared Sub SetAnswerCheckBox8(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, QuizForm).chkAnswer8 = DirectCast(value, System.Windows.Forms.CheckBox)
    End Sub

    Friend Shared Sub SetAnswerCheckBox7(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, QuizForm).chkAnswer7 = DirectCast(value, System.Windows.Forms.CheckBox)
    End Sub

    Friend Shared Sub SetAnswerCheckBox6(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, QuizForm).chkAnswer6 = DirectCast(value, System.Windows.Forms.CheckBox)
    End Sub

    Friend Shared Sub SetAnswerCheckBox5(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, QuizForm).chkAnswer5 = DirectCast(value, System.Windows.Forms.CheckBox)
    End Sub

    Friend Shared Sub SetAnswerCheckBox4(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, QuizForm).chkAnswer4 = DirectCast(value, System.Windows.Forms.CheckBox)
    End Sub

    Friend Shared Sub SetAnswerCheckBox3(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, QuizForm).chkAnswer3 = DirectCast(value, System.Windows.Forms.CheckBox)
    End Sub

    Friend Shared Sub SetAnswerCheckBox2(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, QuizForm).chkAnswer2 = DirectCast(value, System.Windows.Forms.CheckBox)
    End Sub

    Friend Shared Sub SetAnswerCheckBox1(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, QuizForm).chkAnswer1 = DirectCast(value, System.Windows.Forms.CheckBox)
    End Sub

    ''' <summary>
    ''' These eight numbered answer text boxes are separate fields from txtAnswer, which
    ''' SetAnswerTextBox assigns.
    ''' </summary>
    Friend Shared Sub SetAnswerTextBox8(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, QuizForm).txtAnswer8 = DirectCast(value, System.Windows.Forms.TextBox)
    End Sub

    Friend Shared Sub SetAnswerTextBox7(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, QuizForm).txtAnswer7 = DirectCast(value, System.Windows.Forms.TextBox)
    End Sub

    Friend Shared Sub SetAnswerTextBox6(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, QuizForm).txtAnswer6 = DirectCast(value, System.Windows.Forms.TextBox)
    End Sub

    Friend Shared Sub SetAnswerTextBox5(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, QuizForm).txtAnswer5 = DirectCast(value, System.Windows.Forms.TextBox)
    End Sub

    Friend Shared Sub SetAnswerTextBox4(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, QuizForm).txtAnswer4 = DirectCast(value, System.Windows.Forms.TextBox)
    End Sub

    Friend Shared Sub SetAnswerTextBox3(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, QuizForm).txtAnswer3 = DirectCast(value, System.Windows.Forms.TextBox)
    End Sub

    Friend Shared Sub SetAnswerTextBox2(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, QuizForm).txtAnswer2 = DirectCast(value, System.Windows.Forms.TextBox)
    End Sub

    Friend Shared Sub SetAnswerTextBox1(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, QuizForm).txtAnswer1 = DirectCast(value, System.Windows.Forms.TextBox)
    End Sub

    Friend Shared Sub SetSlideTimeLabel(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, QuizForm).lblSlideTime = DirectCast(value, System.Windows.Forms.Label)
    End Sub

    Friend Shared Sub SetImageList(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, QuizForm).ImageList1 = DirectCast(value, System.Windows.Forms.ImageList)
    End Sub

    ''' <summary>
    ''' Returns the stored panel as Object, so it can be passed straight to SetVisible, GetControls
    ''' or SetBackColor. The result is Nothing if SetFinishPanel has not run.
    ''' </summary>
    Friend Shared Function GetFinishPanel(ByVal obj As Object) As Object
        Return DirectCast(obj, QuizForm).panFinish
    End Function

    ''' <summary>
    ''' Layout stays suspended until ResumeLayout is called on the same control. Suspensions nest,
    ''' so each call needs its own matching resume.
    ''' </summary>
    Friend Shared Sub SuspendControlLayout(ByVal obj As Object)
        DirectCast(obj, System.Windows.Forms.Control).SuspendLayout()
    End Sub

    Friend Shared Function GetMcPanel(ByVal obj As Object) As Object
        Return DirectCast(obj, QuizForm).MainPanel
    End Function

    Friend Shared Function GetNumOfCardsLabel(ByVal obj As Object) As Object
        Return DirectCast(obj, QuizForm).lblNumOfCardsToDo
    End Function

    ''' <summary>
    ''' Anchor decides which edges of the parent the control keeps its distance to when the parent
    ''' is resized.
    ''' </summary>
    Friend Shared Sub SetAnchor(ByVal obj As Object, ByVal value As System.Windows.Forms.AnchorStyles)
        DirectCast(obj, System.Windows.Forms.Control).Anchor = value
    End Sub

    ''' <summary>
    ''' The value must be a System.Drawing.Font.
    ''' </summary>
    Friend Shared Sub SetFont(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, System.Windows.Forms.Control).Font = DirectCast(value, System.Drawing.Font)
    End Sub

    ''' <summary>
    ''' Returns the named color White for callers that only call methods.
    ''' </summary>
    Friend Shared Function WhiteColor() As System.Drawing.Color
        Return System.Drawing.Color.White
    End Function

    Friend Shared Sub SetForeColor(ByVal obj As Object, ByVal value As System.Drawing.Color)
        DirectCast(obj, System.Windows.Forms.Control).ForeColor = value
    End Sub

    Friend Shared Sub SetLocation(ByVal obj As Object, ByVal value As System.Drawing.Point)
        DirectCast(obj, System.Windows.Forms.Control).Location = value
    End Sub

    ''' <summary>
    ''' Name is a string property, so a value that is not a String fails the cast, while Nothing is
    ''' accepted.
    ''' </summary>
    Friend Shared Sub SetName(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, System.Windows.Forms.Control).Name = DirectCast(value, String)
    End Sub

    Friend Shared Sub SetSize(ByVal obj As Object, ByVal value As System.Drawing.Size)
        DirectCast(obj, System.Windows.Forms.Control).Size = value
    End Sub

    ''' <summary>
    ''' Sets Control.Text, which is the caption for labels, panels and the form, and the content for
    ''' text boxes.
    ''' </summary>
    Friend Shared Sub SetText(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, System.Windows.Forms.Control).Text = DirectCast(value, String)
    End Sub

    Friend Shared Sub SetLabelTextAlign(ByVal obj As Object, ByVal value As System.Drawing.ContentAlignment)
        DirectCast(obj, System.Windows.Forms.Label).TextAlign = value
    End Sub

    Friend Shared Function GetQuestionTextBox(ByVal obj As Object) As Object
        Return DirectCast(obj, QuizForm).txtQuestion
    End Function

    ''' <summary>
    ''' Casts to TextBoxBase rather than TextBox, so any TextBoxBase-derived control is accepted.
    ''' </summary>
    Friend Shared Sub SetMultiline(ByVal obj As Object, ByVal value As Boolean)
        DirectCast(obj, System.Windows.Forms.TextBoxBase).Multiline = value
    End Sub

    Friend Shared Sub SetTabIndex(ByVal obj As Object, ByVal value As Integer)
        DirectCast(obj, System.Windows.Forms.Control).TabIndex = value
    End Sub

    Friend Shared Function GetAnswerTextBox(ByVal obj As Object) As Object
        Return DirectCast(obj, QuizForm).txtAnswer
    End Function

    Friend Shared Function GetMainMenu(ByVal obj As Object) As Object
        Return DirectCast(obj, QuizForm).MainMenu1
    End Function

    ''' <summary>
    ''' Works on any Menu, whether a MainMenu or a MenuItem. Pass its result to AddMenuItem to
    ''' append children.
    ''' </summary>
    Friend Shared Function GetMenuItems(ByVal obj As Object) As Object
        Return DirectCast(obj, System.Windows.Forms.Menu).MenuItems
    End Function

    Friend Shared Function GetCancelMenuItem(ByVal obj As Object) As Object
        Return DirectCast(obj, QuizForm).miCancel
    End Function

    ''' <summary>
    ''' Returns the zero-based position of the newly added item. On an empty collection, the first
    ''' Add returns 0 and the second returns 1.
    ''' </summary>
    Friend Shared Function AddMenuItem(ByVal obj As Object, ByVal item As Object) As Integer
        Return DirectCast(obj, System.Windows.Forms.Menu.MenuItemCollection).Add(DirectCast(item, System.Windows.Forms.MenuItem))
    End Function

    Friend Shared Function GetMenuMenuItem(ByVal obj As Object) As Object
        Return DirectCast(obj, QuizForm).miMenue
    End Function

    ''' <summary>
    ''' Sets the caption of a MenuItem. This is the kind of text the key handler compares through
    ''' GetMenuItemText.
    ''' </summary>
    Friend Shared Sub SetMenuItemText(ByVal obj As Object, ByVal value As Object)
        DirectCast(obj, System.Windows.Forms.MenuItem).Text = DirectCast(value, String)
    End Sub

    Friend Shared Function GetLevelLabel(ByVal obj As Object) As Object
        Return DirectCast(obj, QuizForm).lblLevel
    End Function

    Friend Shared Function GetAnswerLabel(ByVal obj As Object) As Object
        Return DirectCast(obj, QuizForm).lblAnswer
    End Function

    Friend Shared Function GetQuestionLabel(ByVal obj As Object) As Object
        Return DirectCast(obj, QuizForm).lblQuestion
    End Function

    Friend Shared Function GetSlideShowTimer(ByVal obj As Object) As Object
        Return DirectCast(obj, QuizForm).timSlideShow
    End Function

    ''' <summary>
    ''' The interval is in milliseconds: 1000 gives roughly one Tick per second. Values below 1
    ''' raise ArgumentOutOfRangeException.
    ''' </summary>
    Friend Shared Sub SetTimerInterval(ByVal obj As Object, ByVal value As Integer)
        DirectCast(obj, System.Windows.Forms.Timer).Interval = value
    End Sub

    Friend Shared Function GetFinishTimer(ByVal obj As Object) As Object
        Return DirectCast(obj, QuizForm).timFinish
    End Function

    Friend Shared Function GetLevelTimer(ByVal obj As Object) As Object
        Return DirectCast(obj, QuizForm).timLevel
    End Function

    ''' <summary>
    ''' With three arguments the alpha is 255, so the color is fully opaque. Each component must be
    ''' between 0 and 255, or FromArgb throws ArgumentException.
    ''' </summary>
    Friend Shared Function ColorFromArgb(ByVal red As Integer, ByVal green As Integer, ByVal blue As Integer) As System.Drawing.Color
        Return System.Drawing.Color.FromArgb(red, green, blue)
    End Function

    Friend Shared Sub SetBackColor(ByVal obj As Object, ByVal value As System.Drawing.Color)
        DirectCast(obj, System.Windows.Forms.Control).BackColor = value
    End Sub

    ''' <summary>
    ''' Returns the ControlCollection of any control, which is the argument AddControl expects as
    ''' its first parameter.
    ''' </summary>
    Friend Shared Function GetControls(ByVal obj As Object) As Object
        Return DirectCast(obj, System.Windows.Forms.Control).Controls
    End Function

    Friend Shared Function GetFinishLabel(ByVal obj As Object) As Object
        Return DirectCast(obj, QuizForm).lblFinish
    End Function

    ''' <summary>
    ''' Adding a control that already has another parent moves it out of that parent's collection.
    ''' </summary>
    Friend Shared Sub AddControl(ByVal obj As Object, ByVal ctl As Object)
        DirectCast(obj, System.Windows.Forms.Control.ControlCollection).Add(DirectCast(ctl, System.Windows.Forms.Control))
    End Sub

    Friend Shared Function GetFinishTitleLabel(ByVal obj As Object) As Object
        Return DirectCast(obj, QuizForm).lblFinishTitle
    End Function

    ''' <summary>
    ''' Hiding a control also hides its child controls.
    ''' </summary>
    Friend Shared Sub SetVisible(ByVal obj As Object, ByVal value As Boolean)
        DirectCast(obj, System.Windows.Forms.Control).Visible = value
    End Sub

    ''' <summary>
    ''' Returns the named color DarkOrange for callers that only call methods.
    ''' </summary>
    Friend Shared Function DarkOrangeColor() As System.Drawing.Color
        Return System.Drawing.Color.DarkOrange
    End Function

    Friend Shared Function GetLearnDurationTimer(ByVal obj As Object) As Object
        Return DirectCast(obj, QuizForm).timLearnDuration
    End Function

    Friend Shared Function GetInputPictureBox(ByVal obj As Object) As Object
        Return DirectCast(obj, QuizForm).picInput
    End Function

    ''' <summary>
    ''' Takes a PictureBoxSizeMode value, which decides how an image is fitted inside the
    ''' PictureBox.
    ''' </summary>
    Friend Shared Sub SetPictureSizeMode(ByVal obj As Object, ByVal value As System.Windows.Forms.PictureBoxSizeMode)
        DirectCast(obj, System.Windows.Forms.PictureBox).SizeMode = value
    End Sub

    ''' <summary>
    ''' Returns the stored implode timer as Object, or Nothing if SetImplodePictureTimer has not
    ''' run.
    ''' </summary>
    Friend Shared Function GetImplodePictureTimer(ByVal obj As Object) As Object
        Return DirectCast(obj, QuizForm).timImplodePicture
    End Function

    Friend Shared Function GetExplodePictureTimer(ByVal obj As Object) As Object
        Return DirectCast(obj, QuizForm).timExplodePicture
    End Function

    ''' <summary>
    ''' Returns the stored picture-delay timer as Object, ready to pass to SetTimerInterval or
    ''' AddTimerTick.
    ''' </summary>
    Friend Shared Function GetPictureDelayTimer(ByVal obj As Object) As Object
        Return DirectCast(obj, QuizForm).timPicDelay
    End Function

End Class
End Namespace
