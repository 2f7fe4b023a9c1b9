' Manages the eight-row multiple-choice panel of the quiz form. It styles the rows and sets their
' tab order, shows or hides the panel, clears the rows, turns them into one answer string, and
' sizes and places them. CopyChoicesToAnswer reads each row's text box and check box and writes
' the combined string into the answer text box, while ResetInputFields empties both kinds of
' control with _isClearingFields raised. Layout takes two steps: UpdatePointPositions records the
' row tops once, and ApplyPointOffsets does nothing until that recording exists. The focus and key
' handlers write _focusedField, which is shared with the rest of the form.
Namespace Quiz2
Partial Public Class QuizForm
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Set True only for the span of ResetInputFields, so any handler that reads it while those
	''' text and check changes fire sees True; at all other times it is False.
	''' </summary>
	Dim _isClearingFields As Boolean
	''' <summary>
	''' Only the Y of these points is used. Each holds the recorded top of one answer row, 1 to 8 in
	''' declaration order, and -100 in _answer1Location.Y means none are recorded.
	''' </summary>
	Dim _answer1Location As System.Drawing.Point
	Dim _answer2Location As System.Drawing.Point
	Dim _answer3Location As System.Drawing.Point
	Dim _answer4Location As System.Drawing.Point
	Dim _answer5Location As System.Drawing.Point
	Dim _answer6Location As System.Drawing.Point
	Dim _answer7Location As System.Drawing.Point
	Dim _answer8Location As System.Drawing.Point

    ''' <summary>
    ''' Colors cascade in order: the panel first copies the answer text box's back color, and only
    ''' then do the sixteen row controls copy the panel's color. If the panel line ran later, the
    ''' rows would keep the panel's previous color.
    ''' </summary>
    Private Sub SetUpChoiceBoxes()
        SetBackColor(GetPanMCB(Me), GetBackColor(GetAnswerTextB(Me)))
        SetBackColor(GetAnswerCheck1A(Me), GetBackColor(GetPanMCB(Me)))
        SetBackColor(GetAnswerCheck2A(Me), GetBackColor(GetPanMCB(Me)))
        SetBackColor(GetAnswerCheck3A(Me), GetBackColor(GetPanMCB(Me)))
        SetBackColor(GetAnswerCheck4A(Me), GetBackColor(GetPanMCB(Me)))
        SetBackColor(GetAnswerCheck5A(Me), GetBackColor(GetPanMCB(Me)))
        SetBackColor(GetAnswerCheck6A(Me), GetBackColor(GetPanMCB(Me)))
        SetBackColor(GetAnswerCheck7A(Me), GetBackColor(GetPanMCB(Me)))
        SetBackColor(GetAnswerCheck8A(Me), GetBackColor(GetPanMCB(Me)))
        SetBackColor(GetAnswerText1B(Me), GetBackColor(GetPanMCB(Me)))
        SetBackColor(GetAnswerText2B(Me), GetBackColor(GetPanMCB(Me)))
        SetBackColor(GetAnswerText3B(Me), GetBackColor(GetPanMCB(Me)))
        SetBackColor(GetAnswerText4B(Me), GetBackColor(GetPanMCB(Me)))
        SetBackColor(GetAnswerText5C(Me), GetBackColor(GetPanMCB(Me)))
        SetBackColor(GetAnswerText6C(Me), GetBackColor(GetPanMCB(Me)))
        SetBackColor(GetAnswerText7C(Me), GetBackColor(GetPanMCB(Me)))
        SetBackColor(GetAnswerText8C(Me), GetBackColor(GetPanMCB(Me)))
        ' All eight row text boxes take their font from the same answer text box, and
        ' MeasureTextBox later measures each row with the font it holds.
        SetFont(GetAnswerText1B(Me), GetFont(GetAnswerTextB(Me)))
        SetFont(GetAnswerText2B(Me), GetFont(GetAnswerTextB(Me)))
        SetFont(GetAnswerText3B(Me), GetFont(GetAnswerTextB(Me)))
        SetFont(GetAnswerText4B(Me), GetFont(GetAnswerTextB(Me)))
        SetFont(GetAnswerText5C(Me), GetFont(GetAnswerTextB(Me)))
        SetFont(GetAnswerText6C(Me), GetFont(GetAnswerTextB(Me)))
        SetFont(GetAnswerText7C(Me), GetFont(GetAnswerTextB(Me)))
        SetFont(GetAnswerText8C(Me), GetFont(GetAnswerTextB(Me)))
        ' Row texts get tab indexes 1 to 8 in row order, and the check boxes are removed from
        ' tabbing below, so Tab moves from one row's text straight to the next row's text.
        SetTabIndexA(GetAnswerText1B(Me), 1)
        SetTabIndexA(GetAnswerText2B(Me), 2)
        SetTabIndexA(GetAnswerText3B(Me), 3)
        SetTabIndexA(GetAnswerText4B(Me), 4)
        SetTabIndexA(GetAnswerText5C(Me), 5)
        SetTabIndexA(GetAnswerText6C(Me), 6)
        SetTabIndexA(GetAnswerText7C(Me), 7)
        SetTabIndexA(GetAnswerText8C(Me), 8)
        SetTabStop(GetAnswerCheck1A(Me), False)
        SetTabStop(GetAnswerCheck2A(Me), False)
        SetTabStop(GetAnswerCheck3A(Me), False)
        SetTabStop(GetAnswerCheck4A(Me), False)
        SetTabStop(GetAnswerCheck5A(Me), False)
        SetTabStop(GetAnswerCheck6A(Me), False)
        SetTabStop(GetAnswerCheck7A(Me), False)
        SetTabStop(GetAnswerCheck8A(Me), False)
    End Sub

    Private Sub SetChoicePanelVisible(ByVal showPanel As Boolean)
        SetVisible(GetPanMCC(Me), showPanel)
        ' The branch reads visibility back from the panel instead of using showPanel, so which
        ' control gets tab index 1 follows what the panel reports after the assignment.
        If IsVisibleC(GetPanMCC(Me)) Then
            BringToFrontB(GetPanMCC(Me))
            SetTabIndexB(GetPanMCC(Me), 1)
        Else
            ' With the panel hidden, the answer text box takes tab index 1 instead, so one input
            ' sits first in the tab order in either state.
            SetTabIndexB(GetAnswerTextC(Me), 1)
        End If
    End Sub

    Private Sub ResetInputFields()
        ' Raised before the first change and lowered after the last one, so it covers every text
        ' and check change made here, including the sixteen row controls and the single answer
        ' text box.
        _isClearingFields = True
        SetTextB(GetAnswerTextD(Me), "")
        SetChecked(GetAnswerCheck1B(Me), False)
        SetChecked(GetAnswerCheck2B(Me), False)
        SetChecked(GetAnswerCheck3B(Me), False)
        SetChecked(GetAnswerCheck4B(Me), False)
        SetChecked(GetAnswerCheck5B(Me), False)
        SetChecked(GetAnswerCheck6B(Me), False)
        SetChecked(GetAnswerCheck7B(Me), False)
        SetChecked(GetAnswerCheck8B(Me), False)
        SetTextB(GetAnswerText1C(Me), "")
        SetTextB(GetAnswerText2C(Me), "")
        SetTextB(GetAnswerText3C(Me), "")
        SetTextB(GetAnswerText4C(Me), "")
        SetTextB(GetAnswerText5D(Me), "")
        SetTextB(GetAnswerText6D(Me), "")
        SetTextB(GetAnswerText7D(Me), "")
        SetTextB(GetAnswerText8D(Me), "")
        _isClearingFields = False
    End Sub

	''' <summary>
	''' Builds the answer string by visiting rows 1 to 8 in order and appending only the rows whose
	''' text is not empty after TrimText3. A checked row is wrapped in one fixed marker pair and an
	''' unchecked row in another, and each appended row is followed by a fixed separator. For
	''' example, if row 1 is unchecked, row 2 is blank and row 3 is checked, the result is row 1
	''' inside the unchecked pair, then the separator, then row 3 inside the checked pair, then the
	''' separator.
	''' </summary>
	Private Function CopyChoicesToAnswer() As Boolean
		Dim s As String = ""
		Dim hasCorrectAnswer As Boolean = False
        ' Each row reads the same text control for both the length test and the appended value, so
        ' what is tested is exactly what is written. Rows that are blank or trim to nothing add no
        ' marker and no separator.
        If (GetTextLengthD(TrimText3(GetTextB(GetAnswerText1D(Me)))) >= 1) Then
            If (GetChecked(GetAnswerCheck1C(Me))) Then
                ' The trimmed text, not the raw text, goes between the markers, so the surrounding
                ' whitespace typed into a row never reaches the answer.
                s = DirectCast(ConcatFourStrings(s, TextHelpers.DecodeBase64Unicode("ewAqACMAIAA="), TrimText3(GetTextB(GetAnswerText1D(Me))), TextHelpers.DecodeBase64Unicode("IAAjACoAfQA=")), String)
                hasCorrectAnswer = True
            Else
                ' The unchecked pair uses different markers from the checked pair, so the check
                ' state of every row can be read back from the string alone.
                s = DirectCast(ConcatFourStrings(s, TextHelpers.DecodeBase64Unicode("ewAqAD4AIAA="), TrimText3(GetTextB(GetAnswerText1D(Me))), TextHelpers.DecodeBase64Unicode("IAA8ACoAfQA=")), String)
            End If
            ' The separator is added after every included row, including the last one, so the
            ' string always ends with the separator when it is not empty.
            s = DirectCast(ConcatTwoStrings(s, TextHelpers.DecodeBase64Unicode("DQAKAA==")), String)
        End If
        If (GetTextLengthD(TrimText3(GetTextB(GetAnswerText2D(Me)))) >= 1) Then
            If (GetChecked(GetAnswerCheck2C(Me))) Then
                s = DirectCast(ConcatFourStrings(s, TextHelpers.DecodeBase64Unicode("ewAqACMAIAA="), TrimText3(GetTextB(GetAnswerText2D(Me))), TextHelpers.DecodeBase64Unicode("IAAjACoAfQA=")), String)
                hasCorrectAnswer = True
            Else
                s = DirectCast(ConcatFourStrings(s, TextHelpers.DecodeBase64Unicode("ewAqAD4AIAA="), TrimText3(GetTextB(GetAnswerText2D(Me))), TextHelpers.DecodeBase64Unicode("IAA8ACoAfQA=")), String)
            End If
            s = DirectCast(ConcatTwoStrings(s, TextHelpers.DecodeBase64Unicode("DQAKAA==")), String)
        End If
        If (GetTextLengthD(TrimText3(GetTextB(GetAnswerText3D(Me)))) >= 1) Then
            If (GetChecked(GetAnswerCheck3C(Me))) Then
                s = DirectCast(ConcatFourStrings(s, TextHelpers.DecodeBase64Unicode("ewAqACMAIAA="), TrimText3(GetTextB(GetAnswerText3D(Me))), TextHelpers.DecodeBase64Unicode("IAAjACoAfQA=")), String)
                hasCorrectAnswer = True
            Else
                s = DirectCast(ConcatFourStrings(s, TextHelpers.DecodeBase64Unicode("ewAqAD4AIAA="), TrimText3(GetTextB(GetAnswerText3D(Me))), TextHelpers.DecodeBase64Unicode("IAA8ACoAfQA=")), String)
            End If
            s = DirectCast(ConcatTwoStrings(s, TextHelpers.DecodeBase64Unicode("DQAKAA==")), String)
        End If
        If (GetTextLengthD(TrimText3(GetTextB(GetAnswerText4D(Me)))) >= 1) Then
            If (GetChecked(GetAnswerCheck4C(Me))) Then
                s = DirectCast(ConcatFourStrings(s, TextHelpers.DecodeBase64Unicode("ewAqACMAIAA="), TrimText3(GetTextB(GetAnswerText4D(Me))), TextHelpers.DecodeBase64Unicode("IAAjACoAfQA=")), String)
                hasCorrectAnswer = True
            Else
                s = DirectCast(ConcatFourStrings(s, TextHelpers.DecodeBase64Unicode("ewAqAD4AIAA="), TrimText3(GetTextB(GetAnswerText4D(Me))), TextHelpers.DecodeBase64Unicode("IAA8ACoAfQA=")), String)
            End If
            s = DirectCast(ConcatTwoStrings(s, TextHelpers.DecodeBase64Unicode("DQAKAA==")), String)
        End If
        If (GetTextLengthD(TrimText3(GetTextB(GetAnswerText5E(Me)))) >= 1) Then
            If (GetChecked(GetAnswerCheck5C(Me))) Then
                s = DirectCast(ConcatFourStrings(s, TextHelpers.DecodeBase64Unicode("ewAqACMAIAA="), TrimText3(GetTextB(GetAnswerText5E(Me))), TextHelpers.DecodeBase64Unicode("IAAjACoAfQA=")), String)
                hasCorrectAnswer = True
            Else
                s = DirectCast(ConcatFourStrings(s, TextHelpers.DecodeBase64Unicode("ewAqAD4AIAA="), TrimText3(GetTextB(GetAnswerText5E(Me))), TextHelpers.DecodeBase64Unicode("IAA8ACoAfQA=")), String)
            End If
            s = DirectCast(ConcatTwoStrings(s, TextHelpers.DecodeBase64Unicode("DQAKAA==")), String)
        End If
        If (GetTextLengthD(TrimText3(GetTextB(GetAnswerText6E(Me)))) >= 1) Then
            If (GetChecked(GetAnswerCheck6C(Me))) Then
                s = DirectCast(ConcatFourStrings(s, TextHelpers.DecodeBase64Unicode("ewAqACMAIAA="), TrimText3(GetTextB(GetAnswerText6E(Me))), TextHelpers.DecodeBase64Unicode("IAAjACoAfQA=")), String)
                hasCorrectAnswer = True
            Else
                s = DirectCast(ConcatFourStrings(s, TextHelpers.DecodeBase64Unicode("ewAqAD4AIAA="), TrimText3(GetTextB(GetAnswerText6E(Me))), TextHelpers.DecodeBase64Unicode("IAA8ACoAfQA=")), String)
            End If
            s = DirectCast(ConcatTwoStrings(s, TextHelpers.DecodeBase64Unicode("DQAKAA==")), String)
        End If
        If (GetTextLengthD(TrimText3(GetTextB(GetAnswerText7E(Me)))) >= 1) Then
            If (GetChecked(GetAnswerCheck7C(Me))) Then
                s = DirectCast(ConcatFourStrings(s, TextHelpers.DecodeBase64Unicode("ewAqACMAIAA="), TrimText3(GetTextB(GetAnswerText7E(Me))), TextHelpers.DecodeBase64Unicode("IAAjACoAfQA=")), String)
                hasCorrectAnswer = True
            Else
                s = DirectCast(ConcatFourStrings(s, TextHelpers.DecodeBase64Unicode("ewAqAD4AIAA="), TrimText3(GetTextB(GetAnswerText7E(Me))), TextHelpers.DecodeBase64Unicode("IAA8ACoAfQA=")), String)
            End If
            s = DirectCast(ConcatTwoStrings(s, TextHelpers.DecodeBase64Unicode("DQAKAA==")), String)
        End If
        If (GetTextLengthD(TrimText3(GetTextB(GetAnswerText8E(Me)))) >= 1) Then
            If (GetChecked(GetAnswerCheck8C(Me))) Then
                s = DirectCast(ConcatFourStrings(s, TextHelpers.DecodeBase64Unicode("ewAqACMAIAA="), TrimText3(GetTextB(GetAnswerText8E(Me))), TextHelpers.DecodeBase64Unicode("IAAjACoAfQA=")), String)
                hasCorrectAnswer = True
            Else
                s = DirectCast(ConcatFourStrings(s, TextHelpers.DecodeBase64Unicode("ewAqAD4AIAA="), TrimText3(GetTextB(GetAnswerText8E(Me))), TextHelpers.DecodeBase64Unicode("IAA8ACoAfQA=")), String)
            End If
            s = DirectCast(ConcatTwoStrings(s, TextHelpers.DecodeBase64Unicode("DQAKAA==")), String)
        End If
		' Every included row adds at least its markers, so s is empty only when all eight rows
		' were skipped. In that case the answer text box keeps its previous text instead of being
		' cleared.
		If (GetTextLengthD(s) >= 1) Then
            SetTextA(GetAnswerTextE(Me), s)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Each row's focus handler records that row's stage, 2 to 9, in _focusedField. The matching key
    ''' handler below sets the same value, so either event leaves the same mode.
    ''' </summary>
    Private Sub OnFocusStageTwo(ByVal sender As Object, ByVal e As System.EventArgs)
        _focusedField = 2
    End Sub

    Private Sub OnFocusStageThree(ByVal sender As Object, ByVal e As System.EventArgs)
        _focusedField = 3
    End Sub

    Private Sub OnFocusStageFour(ByVal sender As Object, ByVal e As System.EventArgs)
        _focusedField = 4
    End Sub

    Private Sub OnFocusStageFive(ByVal sender As Object, ByVal e As System.EventArgs)
        _focusedField = 5
    End Sub

    Private Sub OnFocusStageSix(ByVal sender As Object, ByVal e As System.EventArgs)
        _focusedField = 6
    End Sub

    Private Sub OnFocusStageSeven(ByVal sender As Object, ByVal e As System.EventArgs)
        _focusedField = 7
    End Sub

    Private Sub OnFocusStageEight(ByVal sender As Object, ByVal e As System.EventArgs)
        _focusedField = 8
    End Sub

    Private Sub OnFocusStageNine(ByVal sender As Object, ByVal e As System.EventArgs)
        _focusedField = 9
    End Sub

    ''' <summary>
    ''' These key handlers take a plain EventArgs and ignore which key was pressed, so any key event
    ''' that reaches them just writes the row's stage again.
    ''' </summary>
    Private Sub OnKeyStageTwo(ByVal sender As Object, ByVal e As System.EventArgs)
        _focusedField = 2
    End Sub

    Private Sub OnKeyStageThree(ByVal sender As Object, ByVal e As System.EventArgs)
        _focusedField = 3
    End Sub

    Private Sub OnKeyStageFour(ByVal sender As Object, ByVal e As System.EventArgs)
        _focusedField = 4
    End Sub

    Private Sub OnKeyStageFive(ByVal sender As Object, ByVal e As System.EventArgs)
        _focusedField = 5
    End Sub

    Private Sub OnKeyStageSix(ByVal sender As Object, ByVal e As System.EventArgs)
        _focusedField = 6
    End Sub

    Private Sub OnKeyStageSeven(ByVal sender As Object, ByVal e As System.EventArgs)
        _focusedField = 7
    End Sub

    Private Sub OnKeyStageEight(ByVal sender As Object, ByVal e As System.EventArgs)
        _focusedField = 8
    End Sub

    Private Sub OnKeyStageNine(ByVal sender As Object, ByVal e As System.EventArgs)
        _focusedField = 9
    End Sub

	''' <summary>
	''' Records the tops of all eight rows only while row 1 still holds the -100 marker. After the
	''' first run, later calls change nothing, so the layout first seen is the one ApplyPointOffsets
	''' restores.
	''' </summary>
	Private Sub UpdatePointPositions()
        If (_answer1Location.Y = -100) Then
            _answer1Location.Y = ReadControlTop(GetAnswerText1E(Me))
            _answer2Location.Y = ReadControlTop(ReadAnswerBox2(Me))
            _answer3Location.Y = ReadControlTop(ReadAnswerBox3(Me))
            _answer4Location.Y = ReadControlTop(ReadAnswerBox4(Me))
            _answer5Location.Y = ReadControlTop(ReadAnswerBox5(Me))
            _answer6Location.Y = ReadControlTop(ReadAnswerBox6(Me))
            _answer7Location.Y = ReadControlTop(ReadAnswerBox7(Me))
            _answer8Location.Y = ReadControlTop(ReadAnswerBox8(Me))
        End If
	End Sub

    ''' <summary>
    ''' Restores the row layout recorded by UpdatePointPositions: every row box gets one height,
    ''' then its recorded top, and each check box is placed just below its box's top.
    ''' </summary>
    Private Sub ApplyPointOffsets()
        Dim ht As Integer
        ' Before any recording exists there are no tops to restore, so the method leaves every
        ' control as it is.
        If (_answer1Location.Y = -100) Then
            Return
        End If
        ' The height of the first check box is used for all eight boxes, so every row gets the
        ' same height whatever text it holds.
        ht = ReadControlHeight(ReadAnswerCheck1(Me))
        AssignControlHeight(ReadAnswerBox1(Me), ht)
        AssignControlHeight(FetchAnswerBox2(Me), ht)
        AssignControlHeight(FetchAnswerBox3(Me), ht)
        AssignControlHeight(FetchAnswerBox4(Me), ht)
        AssignControlHeight(FetchAnswerBox5(Me), ht)
        AssignControlHeight(FetchAnswerBox6(Me), ht)
        AssignControlHeight(FetchAnswerBox7(Me), ht)
        AssignControlHeight(FetchAnswerBox8(Me), ht)
        ' The scroll position is reset to the origin and the panel refreshed before any top is
        ' assigned, so the recorded tops are written with the panel at the same origin each time.
        AssignScrollPosition(ReadMultipleChoicePanel(Me), New System.Drawing.Point(0, 0))
        RefreshControl2(ReadMultipleChoicePanel(Me))
        AssignControlTop(ReadAnswerBox1(Me), _answer1Location.Y)
        AssignControlTop(FetchAnswerBox2(Me), _answer2Location.Y)
        AssignControlTop(FetchAnswerBox3(Me), _answer3Location.Y)
        AssignControlTop(FetchAnswerBox4(Me), _answer4Location.Y)
        AssignControlTop(FetchAnswerBox5(Me), _answer5Location.Y)
        AssignControlTop(FetchAnswerBox6(Me), _answer6Location.Y)
        AssignControlTop(FetchAnswerBox7(Me), _answer7Location.Y)
        AssignControlTop(FetchAnswerBox8(Me), _answer8Location.Y)
        ' Each check box is placed 1 pixel below its box's top; a box restored to top 40 puts its
        ' check box at 41. The tops are read back from the boxes, so this must run after the box
        ' tops are assigned.
        AssignControlTop(ReadAnswerCheck1(Me), PeekControlTop(ReadAnswerBox1(Me)) + 1)
        AssignControlTop(ReadAnswerCheck2(Me), PeekControlTop(FetchAnswerBox2(Me)) + 1)
        AssignControlTop(ReadAnswerCheck3(Me), PeekControlTop(FetchAnswerBox3(Me)) + 1)
        AssignControlTop(ReadAnswerCheck4(Me), PeekControlTop(FetchAnswerBox4(Me)) + 1)
        AssignControlTop(ReadAnswerCheck5(Me), PeekControlTop(FetchAnswerBox5(Me)) + 1)
        AssignControlTop(ReadAnswerCheck6(Me), PeekControlTop(FetchAnswerBox6(Me)) + 1)
        AssignControlTop(ReadAnswerCheck7(Me), PeekControlTop(FetchAnswerBox7(Me)) + 1)
        AssignControlTop(ReadAnswerCheck8(Me), PeekControlTop(FetchAnswerBox8(Me)) + 1)
    End Sub

    ''' <summary>
    ''' Sizes one answer box to fit its text, using graphics made from the first image of the answer
    ''' image list. The box is never made shorter than the first check box. The result is True when
    ''' the computed height differs from the box's height before the call.
    ''' </summary>
    Private Function MeasureTextBox(ByRef answerBox As System.Windows.Forms.TextBox) As Boolean
        Dim result As Boolean
        Dim ht As Integer = PeekControlHeight(PeekAnswerCheck1(Me))
        Dim measureImage As System.Drawing.Image = ReadImageAt(ReadImageCollection(ReadAnswerImageList(Me)), 0)
        Dim g As System.Drawing.Graphics = CreateGraphicsFromImage(measureImage)
        Dim s As System.Drawing.SizeF
        ' The Finally block disposes the graphics and the image even when measuring throws. In
        ' that case the exception leaves the method before any height is changed.
        Try
            s = MeasureTextSize(g, ReadControlText(answerBox), ReadControlFont(answerBox))
        Finally
            g.Dispose()
            measureImage.Dispose()
        End Try
        ' Adds 5 to the measured height before RoundToWhole and CInt. For example, a measured
        ' height of 17.4 gives 22.4; if that becomes 22 and the box was already 22 high, the
        ' result stays False.
        ht = CInt(RoundToWhole(s.Height + 5))
        ' The comparison uses the computed height, not the height finally applied. A box raised to
        ' the check box's minimum can therefore report True even when the applied height equals
        ' its old height.
        If (ht <> PeekControlHeight(answerBox)) Then
            result = True
        End If
        ' With a check box 20 high, a computed 18 is raised to 20 and a computed 22 is kept. This
        ' keeps every row at least as tall as its check box.
        If (ht <= PeekControlHeight(PeekAnswerCheck1(Me))) Then
            ApplyControlHeight(answerBox, PeekControlHeight(PeekAnswerCheck1(Me)))
        Else
            ApplyControlHeight(answerBox, ht)
        End If
        Return result
    End Function

    ''' <summary>
    ''' Each of these shared functions takes no arguments and returns a fixed value, True or False
    ''' as its name says.
    ''' </summary>
    Friend Shared Function GetTrueOne() As Boolean
        Return True
    End Function

    Friend Shared Function GetFalseOne() As Boolean
        Return False
    End Function

    Friend Shared Function GetTrueTwo() As Boolean
        Return True
    End Function

    Friend Shared Function GetFalseTwo() As Boolean
        Return False
    End Function

    Friend Shared Function GetTrueThree() As Boolean
        Return True
    End Function

    Friend Shared Function GetFalseThree() As Boolean
        Return False
    End Function

    Friend Shared Function GetTrueFour() As Boolean
        Return True
    End Function

    Friend Shared Function GetFalseFour() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Casts target to Control and handler to KeyEventHandler before removing it. An argument of
    ''' another type throws InvalidCastException, and removing a handler that was never attached
    ''' leaves the event unchanged.
    ''' </summary>
    Friend Shared Sub DetachKeyDownHandler(ByVal target As System.Object, ByVal handler As System.Object)
        RemoveHandler CType(target, System.Windows.Forms.Control).KeyDown, CType(handler, System.Windows.Forms.KeyEventHandler)
    End Sub

    ''' <summary>
    ''' The focus and text-change helpers cast handler to EventHandler, so a KeyEventHandler passed
    ''' here throws instead of being removed.
    ''' </summary>
    Friend Shared Sub DetachLostFocusHandler(ByVal target As System.Object, ByVal handler As System.Object)
        RemoveHandler CType(target, System.Windows.Forms.Control).LostFocus, CType(handler, System.EventHandler)
    End Sub

    Friend Shared Sub DetachGotFocusHandler(ByVal target As System.Object, ByVal handler As System.Object)
        RemoveHandler CType(target, System.Windows.Forms.Control).GotFocus, CType(handler, System.EventHandler)
    End Sub

    Friend Shared Sub DetachTextChangedHandler(ByVal target As System.Object, ByVal handler As System.Object)
        RemoveHandler CType(target, System.Windows.Forms.Control).TextChanged, CType(handler, System.EventHandler)
    End Sub

    ''' <summary>
    ''' The attach helpers mirror the detach helpers with the same casts. Attaching the same handler
    ''' twice adds it twice, and it then needs two matching detach calls to be fully removed.
    ''' </summary>
    Friend Shared Sub AttachKeyDownHandler(ByVal target As System.Object, ByVal handler As System.Object)
        AddHandler CType(target, System.Windows.Forms.Control).KeyDown, CType(handler, System.Windows.Forms.KeyEventHandler)
    End Sub

    Friend Shared Sub AttachLostFocusHandler(ByVal target As System.Object, ByVal handler As System.Object)
        AddHandler CType(target, System.Windows.Forms.Control).LostFocus, CType(handler, System.EventHandler)
    End Sub

    Friend Shared Sub AttachGotFocusHandler(ByVal target As System.Object, ByVal handler As System.Object)
        AddHandler CType(target, System.Windows.Forms.Control).GotFocus, CType(handler, System.EventHandler)
    End Sub

    ''' <summary>
    ''' Text changes made by ResetInputFields reach any handler attached here while
    ''' _isClearingFields is True.
    ''' </summary>
    Friend Shared Sub AttachTextChangedHandler(ByVal target As System.Object, ByVal handler As System.Object)
        AddHandler CType(target, System.Windows.Forms.Control).TextChanged, CType(handler, System.EventHandler)
    End Sub

    Friend Shared Function GetTrueFive() As Boolean
        Return True
    End Function

End Class
End Namespace
