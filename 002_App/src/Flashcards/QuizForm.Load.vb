' Sets up the flashcard quiz form's display and menu. SetCurrentSlide takes a card object, sizes
' the answer and question fonts from it, centres the picture box and configures the picture-delay,
' slide and learn-duration timers. OnFormLoad applies colours and window options, enters question
' mode and enables the slideshow timer only when IsStateActive(_card) is true. OnFormResize hands
' off to InvokeGacAlternate, and BuildMenu fills a menu with items that share one click handler.
Namespace Flashcards
Partial Class QuizForm
    Inherits System.Windows.Forms.Form

    Friend Function GetSlideHost() As Toggles.Toggle
        Return _session
    End Function

    ''' <summary>
    ''' A Nothing value is still stored in _card, but no font, layout or timer setting is changed.
    ''' </summary>
    Friend Sub SetCurrentSlide(ByVal value As App.Data.CompatHelpers)
        _card = value
        If _card IsNot Nothing Then
            _currentSlide = 0
            ' The answer box keeps its current font style, but its family comes from
            ' GlobalSettings.DisplayName and its size from GetCurrentCardIndex(_card). The
            ' question box then copies this font.
            SetControlFont(GetAnswerInputBox(Me), New System.Drawing.Font(Configuration2.GlobalSettings.DisplayName, GetCurrentCardIndex(_card), GetFontStyle(GetControlFont(GetAnswerInputBox(Me)))))
            SetControlFont(GetQuestionInputBox(Me), GetControlFont(GetAnswerInputBox(Me)))
            SetImageSizeMode(GetInputImageBox(Me), System.Windows.Forms.PictureBoxSizeMode.CenterImage)
            SetControlSize(GetInputImageBox(Me), New System.Drawing.Size(Configuration2.GlobalSettings.Threshold, Configuration2.GlobalSettings.Threshold))
            ' Centres the picture box in the form: a form 800 wide with a box 200 wide gives x =
            ' (800 - 200) / 2 = 300.
            SetControlLocation(GetInputImageBox(Me), New System.Drawing.Point(CInt(RoundValue((GetControlWidth(Me) - GetControlWidth(GetInputImageBox(Me))) / 2)), CInt(RoundValue((GetControlHeight(Me) - GetControlHeight(GetInputImageBox(Me))) / 2))))
            ' The delay timer is stopped before its period is changed, so it does not tick until
            ' something enables it again.
            SetTimerEnabled(GetPictureDelayTimer(Me), False)
            SetTimerPeriod(GetPictureDelayTimer(Me), _slideDelayMs)
            ' _isReady is set before RunDeferredInitialization is called.
            _isReady = True
            RunDeferredInitialization(Me)
            SetTimerPeriod(GetSlideTimer(Me), GetRemainingCardCount(_card))
            ' The slide timer and its caption are turned on only when HasMoreCards(_card) is true.
            SetTimerEnabled(GetSlideTimer(Me), HasMoreCards(_card))
            SetControlVisible(GetSlideTimeLabelCaption(Me), HasMoreCards(_card))
            SetTimerEnabled(GetLearnDurationTimer2(Me), True)
        End If
    End Sub

    Private Sub OnFormLoad(ByVal sender As Object, ByVal e As System.EventArgs)
        SetControlText(Me, aj.AppServices.ApplicationTitle)
        SetControlBackColor(Me, GetDefaultColor())
        SetControlBackColor(GetFinishPanel2(Me), GetDefaultColor())
        SetFormControlBox(Me, False)
        SetFormMinimizeBox(Me, False)
        SetControlBackColor(GetAnswerBox(Me), MakeColorFromRgb(211, 218, 235))
        SetControlBackColor(GetQuestionBox(Me), MakeColorFromRgb(216, 222, 237))
        SetControlBackColor(GetInputPicture(Me), GetTransparentColor())
        SetTextBoxReadOnly(GetQuestionBox(Me), True)
        InvokeGasStep(Me)
        InvokeStateHandler(Me, DisplayMode.Question)
        _answerRevealed = True
        ' The slideshow timer runs only while IsStateActive(_card) holds; InvokeFzfStep is tied to
        ' the same condition.
        SetTimerEnabled2(GetSlideShowTimer2(Me), IsStateActive(_card))
        ClearMenuItemCollection(GetMenuItems2(GetMenuEntry(Me)))
        If IsStateActive(_card) Then
            InvokeFzfStep(Me)
        End If
        SetTimerEnabled2(GetLevelTimer2(Me), False)
        SetTimerEnabled2(GetFinishTimer2(Me), False)
        InvokeGacStep(Me)
        ' The interval is in milliseconds and "/" gives a Double, so 2500 is shown as 2.5.
        SetControlText(GetSlideTimeLabel(Me), FormatString(Utilities.DecodeBase64Text("ewAwAH0AcwA="), GetTimerInterval(GetSlideShowTimer2(Me)) / 1000))
        FocusControl(Me)
        If Not IsStateActive(_card) Then
            FocusControl(Me)
        End If
    End Sub

    Private Sub OnFormResize(ByVal sender As Object, ByVal e As System.EventArgs)
        InvokeGacAlternate(Me)
    End Sub

    Private Sub BuildMenu()
        Dim firstItem As System.Windows.Forms.MenuItem = Nothing
        Dim secondItem As System.Windows.Forms.MenuItem = Nothing
        Dim plusItem As System.Windows.Forms.MenuItem = Nothing
        ' The three items go into the menu in the order they are added here, and every one uses
        ' OnMenuItemClick.
        Try
            SetMenuItemText2(GetMenuEntryReference(Me), Utilities.DecodeBase64Text("UwBwAGUAZQBkAA=="))
            plusItem = New System.Windows.Forms.MenuItem()
            SetMenuItemText2(plusItem, Utilities.DecodeBase64Text("UABsAHUAcwA="))
            AddMenuItemClickHandler(plusItem, New System.EventHandler(AddressOf OnMenuItemClick))
            AddMenuItem2(GetMenuItemsOfMenu(GetMenuEntryReference(Me)), plusItem)
            firstItem = New System.Windows.Forms.MenuItem()
            SetMenuItemText2(firstItem, Utilities.DecodeBase64Text(""))
            AddMenuItemClickHandler(firstItem, New System.EventHandler(AddressOf OnMenuItemClick))
            AddMenuItem2(GetMenuItemsOfMenu(GetMenuEntryReference(Me)), firstItem)
            secondItem = New System.Windows.Forms.MenuItem()
            SetMenuItemText2(secondItem, Utilities.DecodeBase64Text("UABhAHUAcwBlAA=="))
            AddMenuItemClickHandler(secondItem, New System.EventHandler(AddressOf OnMenuItemClick))
            AddMenuItem2(GetMenuItemsOfMenu(GetMenuEntryReference(Me)), secondItem)
        Catch ex As Exception
            ' An exception is reported with the False flag, and any items added before the failure
            ' stay in the menu.
            ReportError(ex, False)
        End Try
    End Sub
End Class
End Namespace
