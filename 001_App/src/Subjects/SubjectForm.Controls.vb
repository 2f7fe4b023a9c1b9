' Lays out the subject form's controls to suit the current screen shape, and provides many small
' shared helpers that the rest of the form uses to build and wire itself. LayoutControls switches
' between two layouts. On a primary screen that is turned a quarter turn or is square, it captures
' the original positions and sizes once, then sizes and stacks the buttons and panels from the
' form's dimensions. Otherwise it puts back what it captured. Captured positions live in each
' control's Tag and two sizes live in _savedButtonWidth and _savedPanelHeight, so a capture must
' happen before a restore has anything to use. The other shared members cast an Object to the
' form, a control, a menu item or the input panel, then attach or detach a handler, set or read a
' control field, apply resources, build a colour or return a constant Boolean.
Namespace Subjects
Partial Public Class SubjectForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Does nothing until _formLoaded is set, so calls made while the form is still being built
    ''' leave the designer layout alone. The new-subject panel's Tag works as the flag for whether
    ''' originals were captured. It is Nothing before the first rotated or square layout, and this
    ''' method never clears it. The captured values are therefore always those from the first time,
    ''' and a restore returns to them rather than to an intermediate layout.
    ''' </summary>
    Private Sub LayoutControls()
        Dim isSquare As Boolean
        Dim screenBounds As System.Drawing.Rectangle

        ' Nothing is moved until the form has loaded.
        If _formLoaded Then
            screenBounds = GetScreenBounds2(GetPrimaryScreen2())
            ' The screen counts as square when its width equals its height, for example 240 by
            ' 240. A square screen gets the rotated layout even in its normal orientation.
            isSquare = screenBounds.Width = GetScreenBounds2(GetPrimaryScreen2()).Height

            ' A quarter turn either way, or a square screen, selects the rotated layout. Any other
            ' orientation on a non-square screen falls through to the restore test below.
            If (GetScreenOrientation2() = Microsoft.WindowsCE.Forms.ScreenOrientation.Angle90 Or GetScreenOrientation2() = Microsoft.WindowsCE.Forms.ScreenOrientation.Angle270) OrElse isSquare Then
                ' Capture happens only while the sentinel Tag is still empty. This keeps a second
                ' rotation from overwriting the originals with positions this method has already
                ' moved.
                If GetControlTag2(GetNewSubjectPanelCopy(Me)) Is Nothing Then
                    ' Each Tag receives the control's current location as a boxed Point, which the
                    ' restore branch casts back.
                    SetControlTag2(GetShowNewSubjectButton(Me), GetControlLocation2(GetShowNewSubjectButton(Me)))
                    SetControlTag2(GetShowDeleteSubjectButton2(Me), GetControlLocation2(GetShowDeleteSubjectButton2(Me)))
                    SetControlTag2(GetShowRenameSubjectButton2(Me), GetControlLocation2(GetShowRenameSubjectButton2(Me)))
                    ' This is the Tag the If above tests, so once it is set the capture block is
                    ' skipped on every later call.
                    SetControlTag2(GetNewSubjectPanelCopy(Me), GetControlLocation2(GetNewSubjectPanelCopy(Me)))
                    SetControlTag2(GetDeleteSubjectPanelCopy(Me), GetControlLocation2(GetDeleteSubjectPanelCopy(Me)))
                    SetControlTag2(GetRenameSubjectPanelCopy(Me), GetControlLocation2(GetRenameSubjectPanelCopy(Me)))
                    SetControlTag2(GetNewSubjectButtonCopy(Me), GetControlLocation2(GetNewSubjectButtonCopy(Me)))
                    SetControlTag2(GetDeleteSubjectButtonCopy(Me), GetControlLocation2(GetDeleteSubjectButtonCopy(Me)))
                    SetControlTag2(GetRenameSubjectButtonCopy(Me), GetControlLocation2(GetRenameSubjectButtonCopy(Me)))
                    ' These two saved sizes are what the restore branch puts back. _savedButtonWidth
                    ' holds the show-new button's original width and _savedPanelHeight the rename panel's
                    ' original height.
                    _savedButtonWidth = GetControlWidth(GetShowNewSubjectButton(Me))
                    _savedPanelHeight = GetControlHeight(GetRenameSubjectPanelCopy(Me))
                End If

                ' Each show button takes half of what remains after 18.75% of the form width is
                ' set aside for margins. A 320-pixel-wide form gives (320 - 60) * 0.5 = 130
                ' pixels.
                SetControlWidth(GetShowNewSubjectButton(Me), CInt(RoundValue((GetControlWidth(Me) - GetControlWidth(Me) * 0.1875) * 0.5)))
                SetControlWidth(GetShowDeleteSubjectButton2(Me), GetControlWidth(GetShowNewSubjectButton(Me)))
                ' The rename button drops to a second row, below the new button by that button's
                ' height plus 2.5% of the form height. With the new button at top 10, height 30
                ' and a form 320 high, that is 10 + 30 + 8 = 48.
                SetControlTop2(GetShowRenameSubjectButton2(Me), CInt(RoundValue(GetControlTop2(GetShowNewSubjectButton(Me)) + GetControlHeight(GetShowNewSubjectButton(Me)) + GetControlHeight(Me) * 0.025)))
                ' The delete button mirrors the new button: its right edge sits as far from the
                ' form's right edge as the new button's left edge is from the left. With a 320
                ' form, width 130 and left 20, its left becomes 320 - 130 - 20 = 170. It reads the
                ' delete button's width, so it must follow the width set two lines up.
                SetControlLocation2(GetShowDeleteSubjectButton2(Me), New Point(GetControlWidth(Me) - GetControlWidth(GetShowDeleteSubjectButton2(Me)) - GetControlLeft(GetShowNewSubjectButton(Me)), GetControlTop2(GetShowNewSubjectButton(Me))))
                ' The rename button spans the row with its current left margin repeated on the
                ' right, so a left of 20 on a 320 form gives a width of 280.
                SetControlWidth(GetShowRenameSubjectButton2(Me), GetControlWidth(Me) - GetControlLeft(GetShowRenameSubjectButton2(Me)) * 2)
                ' All three panels share one top just under the rename button, separated by one
                ' sixtieth of the form height (about 5.3 pixels on a 320-high form). The delete
                ' and rename panels copy this top, so they sit at the same spot as the new panel.
                SetControlTop2(GetNewSubjectPanelCopy(Me), CInt(RoundValue(GetControlTop2(GetShowRenameSubjectButton2(Me)) + GetControlHeight(GetShowRenameSubjectButton2(Me)) + GetControlHeight(Me) * 0.01666666)))
                SetControlTop2(GetDeleteSubjectPanelCopy(Me), GetControlTop2(GetNewSubjectPanelCopy(Me)))
                SetControlTop2(GetRenameSubjectPanelCopy(Me), GetControlTop2(GetNewSubjectPanelCopy(Me)))

                If isSquare Then
                    ' Only on square screens are the panels pulled in to a fixed 3-pixel left
                    ' margin.
                    SetControlLeft(GetNewSubjectPanelCopy(Me), 3)
                    SetControlLeft(GetDeleteSubjectPanelCopy(Me), 3)
                    SetControlLeft(GetRenameSubjectPanelCopy(Me), 3)
                    ' _savedButtonWidth is 0 until a width has been saved. While it is 0, the inputs keep
                    ' their width rather than getting a size computed from nothing.
                    If _savedButtonWidth > 0 Then
                        ' Each input gets the saved original button width minus 58% of the delete
                        ' action button's width, which leaves room for an action button beside it.
                        ' For example, a saved width of 100 and a button 50 wide give 100 - 29 =
                        ' 71. All four inputs receive the same value.
                        SetControlWidth(GetDeleteSubjectComboBox2(Me), CInt(RoundValue(_savedButtonWidth - GetControlWidth(GetDeleteSubjectButtonCopy(Me)) * 0.58)))
                        SetControlWidth(GetRenameSubjectTextBox2(Me), CInt(RoundValue(_savedButtonWidth - GetControlWidth(GetDeleteSubjectButtonCopy(Me)) * 0.58)))
                        SetControlWidth(GetNewSubjectTextBox3(Me), CInt(RoundValue(_savedButtonWidth - GetControlWidth(GetDeleteSubjectButtonCopy(Me)) * 0.58)))
                        SetControlWidth(GetRenameSubjectComboBox2(Me), CInt(RoundValue(_savedButtonWidth - GetControlWidth(GetDeleteSubjectButtonCopy(Me)) * 0.58)))
                    End If
                End If

                ' Each action button goes to the right of its input, with a gap of 1/64 of the
                ' form width (5 pixels on a 320-wide form), and takes the input's top. It uses
                ' whatever input width is in place at this point, so it must run after the width
                ' block above.
                SetControlLocation2(GetNewSubjectButtonCopy(Me), New Point(CInt(RoundValue(GetControlLeft(GetNewSubjectTextBox3(Me)) + GetControlWidth(GetNewSubjectTextBox3(Me)) + GetControlWidth(Me) * 0.015625)), GetControlTop2(GetNewSubjectTextBox3(Me))))
                SetControlLocation2(GetDeleteSubjectButtonCopy(Me), New Point(CInt(RoundValue(GetControlLeft(GetDeleteSubjectComboBox2(Me)) + GetControlWidth(GetDeleteSubjectComboBox2(Me)) + GetControlWidth(Me) * 0.015625)), GetControlTop2(GetDeleteSubjectComboBox2(Me))))
                SetControlLocation2(GetRenameSubjectButtonCopy(Me), New Point(CInt(RoundValue(GetControlLeft(GetRenameSubjectTextBox2(Me)) + GetControlWidth(GetRenameSubjectTextBox2(Me)) + GetControlWidth(Me) * 0.015625)), GetControlTop2(GetRenameSubjectTextBox2(Me))))
                ' On rotated and square screens the rename panel is half the form height.
                ' Restoring sets it back to _savedPanelHeight.
                SetControlHeight(GetRenameSubjectPanelCopy(Me), CInt(RoundValue(GetControlHeight(Me) * 0.5)))
            ElseIf GetControlTag2(GetNewSubjectPanelCopy(Me)) IsNot Nothing Then
                ' Runs only once positions have been captured. Each Tag holds the Point stored by
                ' the capture block, and CType unboxes it back into a location.
                SetControlLocation2(GetShowNewSubjectButton(Me), CType(GetControlTag2(GetShowNewSubjectButton(Me)), Point))
                SetControlLocation2(GetShowDeleteSubjectButton2(Me), CType(GetControlTag2(GetShowDeleteSubjectButton2(Me)), Point))
                SetControlLocation2(GetShowRenameSubjectButton2(Me), CType(GetControlTag2(GetShowRenameSubjectButton2(Me)), Point))
                SetControlLocation2(GetNewSubjectPanelCopy(Me), CType(GetControlTag2(GetNewSubjectPanelCopy(Me)), Point))
                SetControlLocation2(GetDeleteSubjectPanelCopy(Me), CType(GetControlTag2(GetDeleteSubjectPanelCopy(Me)), Point))
                SetControlLocation2(GetRenameSubjectPanelCopy(Me), CType(GetControlTag2(GetRenameSubjectPanelCopy(Me)), Point))
                SetControlLocation2(GetNewSubjectButtonCopy(Me), CType(GetControlTag2(GetNewSubjectButtonCopy(Me)), Point))
                SetControlLocation2(GetDeleteSubjectButtonCopy(Me), CType(GetControlTag2(GetDeleteSubjectButtonCopy(Me)), Point))
                SetControlLocation2(GetRenameSubjectButtonCopy(Me), CType(GetControlTag2(GetRenameSubjectButtonCopy(Me)), Point))
                ' All three show buttons and all four inputs get one width: the width the show-new
                ' button had when it was captured.
                SetControlWidth(GetShowNewSubjectButton(Me), _savedButtonWidth)
                SetControlWidth(GetShowDeleteSubjectButton2(Me), _savedButtonWidth)
                SetControlWidth(GetShowRenameSubjectButton2(Me), _savedButtonWidth)
                SetControlWidth(GetDeleteSubjectComboBox2(Me), _savedButtonWidth)
                SetControlWidth(GetRenameSubjectTextBox2(Me), _savedButtonWidth)
                SetControlWidth(GetNewSubjectTextBox3(Me), _savedButtonWidth)
                SetControlWidth(GetRenameSubjectComboBox2(Me), _savedButtonWidth)
                SetControlHeight(GetRenameSubjectPanelCopy(Me), _savedPanelHeight)
            End If

            ' Runs after either branch, and also when neither applies (an unturned, non-square
            ' screen before any capture), so once loaded the panels always span the form's full
            ' width.
            SetControlWidth(GetNewSubjectPanelCopy(Me), GetControlWidth(Me))
            SetControlWidth(GetDeleteSubjectPanelCopy(Me), GetControlWidth(Me))
            SetControlWidth(GetRenameSubjectPanelCopy(Me), GetControlWidth(Me))
        End If
    End Sub

    ''' <summary>
    ''' Busy shows the wait cursor and makes it visible; not busy sets the default cursor and hides
    ''' it; either way the form is then refreshed. Nothing here counts nesting, so two busy calls
    ''' are both undone by a single non-busy call.
    ''' </summary>
    Private Sub SetBusyCursor(ByVal busy As Boolean)
        If busy Then
            SetCurrentCursor(GetWaitCursor())
            ShowCursor()
        Else
            SetCurrentCursor(GetDefaultCursor())
            HideCursor()
        End If
        RefreshControl(Me)
    End Sub

    ''' <summary>
    ''' Constant helpers: each GetTrueN returns True and each GetFalseN returns False, with no state
    ''' or side effects. All the numbered pairs further down behave the same way.
    ''' </summary>
    Friend Shared Function GetTrue1() As Boolean
        Return True
    End Function

    Friend Shared Function GetFalse1() As Boolean
        Return False
    End Function

    Friend Shared Function GetTrue2() As Boolean
        Return True
    End Function

    Friend Shared Function GetFalse2() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Detaches handler from the control's Click event. Both arguments go through DirectCast, so a
    ''' value of the wrong type throws InvalidCastException. Removing a handler that was never
    ''' attached has no effect, and removal only matches a delegate with the same target object and
    ''' method.
    ''' </summary>
    Friend Shared Sub RemoveControlClickA(ByVal control As Object, ByVal handler As Object)
        RemoveHandler DirectCast(control, System.Windows.Forms.Control).Click, DirectCast(handler, System.EventHandler)
    End Sub

    ''' <summary>
    ''' Attaches handler to Click. Adding the same handler twice makes it run twice per click, so
    ''' each add should be paired with the matching remove.
    ''' </summary>
    Friend Shared Sub AddControlClickA(ByVal control As Object, ByVal handler As Object)
        AddHandler DirectCast(control, System.Windows.Forms.Control).Click, DirectCast(handler, System.EventHandler)
    End Sub

    Friend Shared Function GetTrue3() As Boolean
        Return True
    End Function

    Friend Shared Function GetFalse3() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Same as the first Click pair: detaches handler from the control's Click event through
    ''' DirectCast casts.
    ''' </summary>
    Friend Shared Sub RemoveControlClickB(ByVal control As Object, ByVal handler As Object)
        RemoveHandler DirectCast(control, System.Windows.Forms.Control).Click, DirectCast(handler, System.EventHandler)
    End Sub

    Friend Shared Sub AddControlClickB(ByVal control As Object, ByVal handler As Object)
        AddHandler DirectCast(control, System.Windows.Forms.Control).Click, DirectCast(handler, System.EventHandler)
    End Sub

    Friend Shared Function GetTrue4() As Boolean
        Return True
    End Function

    Friend Shared Function GetFalse4() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Another identical Click removal, taking the same Object arguments and casts.
    ''' </summary>
    Friend Shared Sub RemoveControlClickC(ByVal control As Object, ByVal handler As Object)
        RemoveHandler DirectCast(control, System.Windows.Forms.Control).Click, DirectCast(handler, System.EventHandler)
    End Sub

    Friend Shared Sub AddControlClickC(ByVal control As Object, ByVal handler As Object)
        AddHandler DirectCast(control, System.Windows.Forms.Control).Click, DirectCast(handler, System.EventHandler)
    End Sub

    Friend Shared Function GetTrue5() As Boolean
        Return True
    End Function

    Friend Shared Function GetFalse5() As Boolean
        Return False
    End Function

    Friend Shared Function GetTrue6() As Boolean
        Return True
    End Function

    Friend Shared Function GetFalse6() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Identical Click removal helper; a non-Control argument throws InvalidCastException.
    ''' </summary>
    Friend Shared Sub RemoveControlClickD(ByVal control As Object, ByVal handler As Object)
        RemoveHandler DirectCast(control, System.Windows.Forms.Control).Click, DirectCast(handler, System.EventHandler)
    End Sub

    Friend Shared Sub AddControlClickD(ByVal control As Object, ByVal handler As Object)
        AddHandler DirectCast(control, System.Windows.Forms.Control).Click, DirectCast(handler, System.EventHandler)
    End Sub

    Friend Shared Function GetTrue7() As Boolean
        Return True
    End Function

    Friend Shared Function GetFalse7() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Detaches from TextChanged, which fires on every change to the control's Text, including
    ''' changes made in code.
    ''' </summary>
    Friend Shared Sub RemoveControlTextChanged(ByVal control As Object, ByVal handler As Object)
        RemoveHandler DirectCast(control, System.Windows.Forms.Control).TextChanged, DirectCast(handler, System.EventHandler)
    End Sub

    ''' <summary>
    ''' Attaches to TextChanged. The handler then runs for programmatic text changes as well as
    ''' typing.
    ''' </summary>
    Friend Shared Sub AddControlTextChanged(ByVal control As Object, ByVal handler As Object)
        AddHandler DirectCast(control, System.Windows.Forms.Control).TextChanged, DirectCast(handler, System.EventHandler)
    End Sub

    Friend Shared Function GetTrue8() As Boolean
        Return True
    End Function

    Friend Shared Function GetFalse8() As Boolean
        Return False
    End Function

    Friend Shared Function GetTrue9() As Boolean
        Return True
    End Function

    Friend Shared Function GetFalse9() As Boolean
        Return False
    End Function

    Friend Shared Function GetTrue10() As Boolean
        Return True
    End Function

    Friend Shared Function GetFalse10() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Works on SelectedIndexChanged, so the object must be a ComboBox, not just any Control.
    ''' </summary>
    Friend Shared Sub RemoveComboSelectionChanged(ByVal combo As Object, ByVal handler As Object)
        RemoveHandler DirectCast(combo, System.Windows.Forms.ComboBox).SelectedIndexChanged, DirectCast(handler, System.EventHandler)
    End Sub

    ''' <summary>
    ''' Attaches to SelectedIndexChanged. This event also fires when code changes the selected
    ''' index.
    ''' </summary>
    Friend Shared Sub AddComboSelectionChanged(ByVal combo As Object, ByVal handler As Object)
        AddHandler DirectCast(combo, System.Windows.Forms.ComboBox).SelectedIndexChanged, DirectCast(handler, System.EventHandler)
    End Sub

    Friend Shared Function GetTrue11() As Boolean
        Return True
    End Function

    Friend Shared Function GetFalse11() As Boolean
        Return False
    End Function

    Friend Shared Function GetTrue12() As Boolean
        Return True
    End Function

    Friend Shared Function GetFalse12() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Identical Click removal helper.
    ''' </summary>
    Friend Shared Sub RemoveControlClickE(ByVal control As Object, ByVal handler As Object)
        RemoveHandler DirectCast(control, System.Windows.Forms.Control).Click, DirectCast(handler, System.EventHandler)
    End Sub

    Friend Shared Sub AddControlClickE(ByVal control As Object, ByVal handler As Object)
        AddHandler DirectCast(control, System.Windows.Forms.Control).Click, DirectCast(handler, System.EventHandler)
    End Sub

    Friend Shared Function GetTrue13() As Boolean
        Return True
    End Function

    Friend Shared Function GetFalse13() As Boolean
        Return False
    End Function

    Friend Shared Function GetTrue14() As Boolean
        Return True
    End Function

    Friend Shared Function GetFalse14() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Same ComboBox SelectedIndexChanged removal as the first combo pair.
    ''' </summary>
    Friend Shared Sub RemoveComboSelectionChangedB(ByVal combo As Object, ByVal handler As Object)
        RemoveHandler DirectCast(combo, System.Windows.Forms.ComboBox).SelectedIndexChanged, DirectCast(handler, System.EventHandler)
    End Sub

    Friend Shared Sub AddComboSelectionChangedB(ByVal combo As Object, ByVal handler As Object)
        AddHandler DirectCast(combo, System.Windows.Forms.ComboBox).SelectedIndexChanged, DirectCast(handler, System.EventHandler)
    End Sub

    Friend Shared Function GetTrue15() As Boolean
        Return True
    End Function

    Friend Shared Function GetFalse15() As Boolean
        Return False
    End Function

    Friend Shared Function GetTrue16() As Boolean
        Return True
    End Function

    Friend Shared Function GetFalse16() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Identical Click removal helper.
    ''' </summary>
    Friend Shared Sub RemoveControlClickF(ByVal control As Object, ByVal handler As Object)
        RemoveHandler DirectCast(control, System.Windows.Forms.Control).Click, DirectCast(handler, System.EventHandler)
    End Sub

    Friend Shared Sub AddControlClickF(ByVal control As Object, ByVal handler As Object)
        AddHandler DirectCast(control, System.Windows.Forms.Control).Click, DirectCast(handler, System.EventHandler)
    End Sub

    Friend Shared Function GetTrue17() As Boolean
        Return True
    End Function

    Friend Shared Function GetFalse17() As Boolean
        Return False
    End Function

    Friend Shared Function GetTrue18() As Boolean
        Return True
    End Function

    Friend Shared Function GetFalse18() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Same TextChanged removal as the first pair.
    ''' </summary>
    Friend Shared Sub RemoveControlTextChangedB(ByVal control As Object, ByVal handler As Object)
        RemoveHandler DirectCast(control, System.Windows.Forms.Control).TextChanged, DirectCast(handler, System.EventHandler)
    End Sub

    Friend Shared Sub AddControlTextChangedB(ByVal control As Object, ByVal handler As Object)
        AddHandler DirectCast(control, System.Windows.Forms.Control).TextChanged, DirectCast(handler, System.EventHandler)
    End Sub

    Friend Shared Function GetTrue19() As Boolean
        Return True
    End Function

    Friend Shared Function GetFalse19() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Works on the input panel's EnabledChanged event, which is raised when the soft input panel
    ''' is shown or hidden.
    ''' </summary>
    Friend Shared Sub RemoveInputPanelEnabledChanged(ByVal panel As Object, ByVal handler As Object)
        RemoveHandler DirectCast(panel, Microsoft.WindowsCE.Forms.InputPanel).EnabledChanged, DirectCast(handler, System.EventHandler)
    End Sub

    Friend Shared Sub AddInputPanelEnabledChanged(ByVal panel As Object, ByVal handler As Object)
        AddHandler DirectCast(panel, Microsoft.WindowsCE.Forms.InputPanel).EnabledChanged, DirectCast(handler, System.EventHandler)
    End Sub

    Friend Shared Function GetTrue20() As Boolean
        Return True
    End Function

    Friend Shared Function GetFalse20() As Boolean
        Return False
    End Function

    Friend Shared Function GetTrue21() As Boolean
        Return True
    End Function

    Friend Shared Function GetFalse21() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' MenuItem is not a Control, so menu clicks need their own helpers that cast to MenuItem.
    ''' </summary>
    Friend Shared Sub RemoveMenuItemClick(ByVal item As Object, ByVal handler As Object)
        RemoveHandler DirectCast(item, System.Windows.Forms.MenuItem).Click, DirectCast(handler, System.EventHandler)
    End Sub

    Friend Shared Sub AddMenuItemClick(ByVal item As Object, ByVal handler As Object)
        AddHandler DirectCast(item, System.Windows.Forms.MenuItem).Click, DirectCast(handler, System.EventHandler)
    End Sub

    Friend Shared Function GetTrue22() As Boolean
        Return True
    End Function

    Friend Shared Function GetFalse22() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Same MenuItem Click removal as the pair above.
    ''' </summary>
    Friend Shared Sub RemoveMenuItemClickB(ByVal item As Object, ByVal handler As Object)
        RemoveHandler DirectCast(item, System.Windows.Forms.MenuItem).Click, DirectCast(handler, System.EventHandler)
    End Sub

    Friend Shared Sub AddMenuItemClickB(ByVal item As Object, ByVal handler As Object)
        AddHandler DirectCast(item, System.Windows.Forms.MenuItem).Click, DirectCast(handler, System.EventHandler)
    End Sub

    Friend Shared Function GetTrue23() As Boolean
        Return True
    End Function

    Friend Shared Function GetFalse23() As Boolean
        Return False
    End Function

    Friend Shared Function GetTrue24() As Boolean
        Return True
    End Function

    Friend Shared Function GetFalse24() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Calls the form's own Dispose(Boolean) overload and passes the disposing flag through
    ''' unchanged.
    ''' </summary>
    Friend Shared Sub DisposeControl(ByVal control As Object, ByVal disposing As Boolean)
        DirectCast(control, SubjectForm).Dispose(disposing)
    End Sub

    Friend Shared Function GetTrue25() As Boolean
        Return True
    End Function

    Friend Shared Function GetFalse25() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Thin wrapper that turns a runtime type handle into its Type through Type.GetTypeFromHandle.
    ''' </summary>
    Friend Shared Function GetTypeFromHandle(ByVal handle As System.RuntimeTypeHandle) As System.Type
        Return System.Type.GetTypeFromHandle(handle)
    End Function

    ''' <summary>
    ''' Field setters: each casts the form to SubjectForm and the value to the field's control type.
    ''' Nothing passes through DirectCast and clears the field; a value of the wrong type throws
    ''' InvalidCastException.
    ''' </summary>
    Friend Shared Sub SetLabel2(ByVal form As Object, ByVal value As Object)
        DirectCast(form, SubjectForm).Label2 = DirectCast(value, System.Windows.Forms.Label)
    End Sub

    Friend Shared Sub SetCmdBack(ByVal form As Object, ByVal value As Object)
        DirectCast(form, SubjectForm).cmdBack = DirectCast(value, System.Windows.Forms.Button)
    End Sub

    Friend Shared Sub SetCmdGotoNewLesson(ByVal form As Object, ByVal value As Object)
        DirectCast(form, SubjectForm).cmdGotoNewLesson = DirectCast(value, System.Windows.Forms.Button)
    End Sub

    Friend Shared Sub SetCmdShowNewSubject(ByVal form As Object, ByVal value As Object)
        DirectCast(form, SubjectForm).cmdShowNewSubject = DirectCast(value, System.Windows.Forms.Button)
    End Sub

    Friend Shared Sub SetCmdShowDeleteSubject(ByVal form As Object, ByVal value As Object)
        DirectCast(form, SubjectForm).cmdShowDeleteSubject = DirectCast(value, System.Windows.Forms.Button)
    End Sub

    Friend Shared Sub SetCmdShowRenameSubject(ByVal form As Object, ByVal value As Object)
        DirectCast(form, SubjectForm).cmdShowRenameSubject = DirectCast(value, System.Windows.Forms.Button)
    End Sub

    Friend Shared Sub SetGbNewSubject(ByVal form As Object, ByVal value As Object)
        DirectCast(form, SubjectForm).gbNewSubject = DirectCast(value, System.Windows.Forms.Panel)
    End Sub

    Friend Shared Sub SetCmdNewSubject(ByVal form As Object, ByVal value As Object)
        DirectCast(form, SubjectForm).cmdNewSubject = DirectCast(value, System.Windows.Forms.Button)
    End Sub

    Friend Shared Sub SetTxtNewSubject(ByVal form As Object, ByVal value As Object)
        DirectCast(form, SubjectForm).txtNewSubject = DirectCast(value, System.Windows.Forms.TextBox)
    End Sub

    Friend Shared Sub SetLblDeskNew(ByVal form As Object, ByVal value As Object)
        DirectCast(form, SubjectForm).lblDeskNew = DirectCast(value, System.Windows.Forms.Label)
    End Sub

    Friend Shared Sub SetGbDeleteSubject(ByVal form As Object, ByVal value As Object)
        DirectCast(form, SubjectForm).gbDeleteSubject = DirectCast(value, System.Windows.Forms.Panel)
    End Sub

    Friend Shared Sub SetCboDeleteSubject(ByVal form As Object, ByVal value As Object)
        DirectCast(form, SubjectForm).cboDeleteSubject = DirectCast(value, System.Windows.Forms.ComboBox)
    End Sub

    Friend Shared Sub SetCmdDeleteSubject(ByVal form As Object, ByVal value As Object)
        DirectCast(form, SubjectForm).cmdDeleteSubject = DirectCast(value, System.Windows.Forms.Button)
    End Sub

    Friend Shared Sub SetLblDescDelete(ByVal form As Object, ByVal value As Object)
        DirectCast(form, SubjectForm).lblDescDelete = DirectCast(value, System.Windows.Forms.Label)
    End Sub

    Friend Shared Sub SetGbRenameSubject(ByVal form As Object, ByVal value As Object)
        DirectCast(form, SubjectForm).gbRenameSubject = DirectCast(value, System.Windows.Forms.Panel)
    End Sub

    Friend Shared Sub SetTxtRenameSubject(ByVal form As Object, ByVal value As Object)
        DirectCast(form, SubjectForm).txtRenameSubject = DirectCast(value, System.Windows.Forms.TextBox)
    End Sub

    Friend Shared Sub SetCboRenameSubject(ByVal form As Object, ByVal value As Object)
        DirectCast(form, SubjectForm).cboRenameSubject = DirectCast(value, System.Windows.Forms.ComboBox)
    End Sub

    Friend Shared Sub SetCmdRenameSubject(ByVal form As Object, ByVal value As Object)
        DirectCast(form, SubjectForm).cmdRenameSubject = DirectCast(value, System.Windows.Forms.Button)
    End Sub

    Friend Shared Sub SetLblDescRenameSubject(ByVal form As Object, ByVal value As Object)
        DirectCast(form, SubjectForm).lblDescRenameSubject = DirectCast(value, System.Windows.Forms.Label)
    End Sub

    Friend Shared Sub SetLblDescSelectRenameSubject(ByVal form As Object, ByVal value As Object)
        DirectCast(form, SubjectForm).lblDescSelectRenameSubject = DirectCast(value, System.Windows.Forms.Label)
    End Sub

    ''' <summary>
    ''' The input panel is a component rather than a Control, so it is cast to its own type.
    ''' </summary>
    Friend Shared Sub SetIpSubject(ByVal form As Object, ByVal value As Object)
        DirectCast(form, SubjectForm).ipSubject = DirectCast(value, Microsoft.WindowsCE.Forms.InputPanel)
    End Sub

    ''' <summary>
    ''' Menu objects are cast to MainMenu and MenuItem, not Control.
    ''' </summary>
    Friend Shared Sub SetMainMenu1(ByVal form As Object, ByVal value As Object)
        DirectCast(form, SubjectForm).MainMenu1 = DirectCast(value, System.Windows.Forms.MainMenu)
    End Sub

    Friend Shared Sub SetMiBack(ByVal form As Object, ByVal value As Object)
        DirectCast(form, SubjectForm).miBack = DirectCast(value, System.Windows.Forms.MenuItem)
    End Sub

    Friend Shared Sub SetMiGotoNewLesson(ByVal form As Object, ByVal value As Object)
        DirectCast(form, SubjectForm).miGotoNewLesson = DirectCast(value, System.Windows.Forms.MenuItem)
    End Sub

    ''' <summary>
    ''' Field getters return the stored control as Object, or Nothing if the matching setter has not
    ''' run yet.
    ''' </summary>
    Friend Shared Function GetGbNewSubject(ByVal form As Object) As Object
        Return DirectCast(form, SubjectForm).gbNewSubject
    End Function

    ''' <summary>
    ''' Layout stays suspended until ResumeLayout is called on the same control, so each call here
    ''' needs a matching resume.
    ''' </summary>
    Friend Shared Sub SuspendControlLayout(ByVal control As Object)
        DirectCast(control, System.Windows.Forms.Control).SuspendLayout()
    End Sub

    Friend Shared Function GetGbDeleteSubject(ByVal form As Object) As Object
        Return DirectCast(form, SubjectForm).gbDeleteSubject
    End Function

    Friend Shared Function GetGbRenameSubject(ByVal form As Object) As Object
        Return DirectCast(form, SubjectForm).gbRenameSubject
    End Function

    Friend Shared Function GetLabel2(ByVal form As Object) As Object
        Return DirectCast(form, SubjectForm).Label2
    End Function

    ''' <summary>
    ''' Takes three components and builds a fully opaque colour. Each must lie in 0 to 255, or
    ''' FromArgb throws ArgumentException.
    ''' </summary>
    Friend Shared Function MakeColorFromArgb(ByVal red As Integer, ByVal green As Integer, ByVal blue As Integer) As System.Drawing.Color
        Return System.Drawing.Color.FromArgb(red, green, blue)
    End Function

    Friend Shared Sub SetControlBackColor(ByVal control As Object, ByVal color As System.Drawing.Color)
        DirectCast(control, System.Windows.Forms.Control).BackColor = color
    End Sub

    ''' <summary>
    ''' Copies the resource entries stored under objectName, keys such as objectName.Text, onto
    ''' value using the current UI culture. The name must match the resource keys exactly, or
    ''' nothing is applied.
    ''' </summary>
    Friend Shared Sub ApplyResourcesToControl(ByVal resources As Object, ByVal value As Object, ByVal objectName As Object)
        DirectCast(resources, System.ComponentModel.ComponentResourceManager).ApplyResources(value, DirectCast(objectName, String))
    End Sub

    ''' <summary>
    ''' A non-String name throws InvalidCastException from DirectCast before the assignment happens.
    ''' </summary>
    Friend Shared Sub SetControlName(ByVal control As Object, ByVal name As Object)
        DirectCast(control, System.Windows.Forms.Control).Name = DirectCast(name, String)
    End Sub

    Friend Shared Function GetCmdBack(ByVal form As Object) As Object
        Return DirectCast(form, SubjectForm).cmdBack
    End Function

    ''' <summary>
    ''' Returns the fixed light-grey system colour.
    ''' </summary>
    Friend Shared Function GetGainsboroColor() As System.Drawing.Color
        Return System.Drawing.Color.Gainsboro
    End Function

    Friend Shared Function GetCmdGotoNewLesson(ByVal form As Object) As Object
        Return DirectCast(form, SubjectForm).cmdGotoNewLesson
    End Function

    Friend Shared Function GetCmdShowNewSubject(ByVal form As Object) As Object
        Return DirectCast(form, SubjectForm).cmdShowNewSubject
    End Function

End Class
End Namespace
