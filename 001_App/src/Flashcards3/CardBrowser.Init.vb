Imports Microsoft.WindowsCE.Forms

Namespace Flashcards3
Partial Public Class CardBrowser
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Disposes the designer component container only when disposing is True, then always passes
    ''' the call to the base form so its own cleanup still runs.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CardBrowser))
        SetHeaderLabel(Me, New System.Windows.Forms.Label())
        SetLessonSelector(Me, New System.Windows.Forms.ComboBox())
        SetSubjectSelector(Me, New System.Windows.Forms.ComboBox())
        SetLessonDescriptionLabel(Me, New System.Windows.Forms.Label())
        SetSubjectDescriptionLabel(Me, New System.Windows.Forms.Label())
        SetCardsGrid(Me, New System.Windows.Forms.DataGrid())
        SetMenuBar(Me, New System.Windows.Forms.MainMenu())
        SetCancelMenuItem(Me, New System.Windows.Forms.MenuItem())
        SetEditMenuItem(Me, New System.Windows.Forms.MenuItem())
        SetMoveMenuItem(Me, New System.Windows.Forms.MenuItem())
        SetLevel0MenuItem(Me, New System.Windows.Forms.MenuItem())
        SetLevel1MenuItem(Me, New System.Windows.Forms.MenuItem())
        SetLevel2MenuItem(Me, New System.Windows.Forms.MenuItem())
        SetLevel3MenuItem(Me, New System.Windows.Forms.MenuItem())
        SetLevel4MenuItem(Me, New System.Windows.Forms.MenuItem())
        SetLevel5MenuItem(Me, New System.Windows.Forms.MenuItem())
        SetLessonsMenuItem(Me, New System.Windows.Forms.MenuItem())
        SetActivateCardsMenuItem(Me, New System.Windows.Forms.MenuItem())
        SetAddReverseCardMenuItem(Me, New System.Windows.Forms.MenuItem())
        SetSelectAllMenuItem(Me, New System.Windows.Forms.MenuItem())
        SetUnselectMenuItem(Me, New System.Windows.Forms.MenuItem())
        SetEditCardMenuItem(Me, New System.Windows.Forms.MenuItem())
        SetCardsMenuItem(Me, New System.Windows.Forms.MenuItem())
        SetDeleteCardsMenuItem(Me, New System.Windows.Forms.MenuItem())
        SetCardCountLabel(Me, New System.Windows.Forms.Label())
        SetSelectedCardCountLabel(Me, New System.Windows.Forms.Label())
        Me.SuspendLayout()
        '
        'header label
        '
        resources.ApplyResources(GetHeaderLabel(Me), TextHelpers.DecodeBase64Unicode("TABhAGIAZQBsADIA"))
        GetHeaderLabel(Me).BackColor = System.Drawing.Color.FromArgb(83, 98, 147)
        GetHeaderLabel(Me).Name = TextHelpers.DecodeBase64Unicode("TABhAGIAZQBsADIA")
        '
        'lesson selector
        '
        resources.ApplyResources(GetLessonSelector(Me), TextHelpers.DecodeBase64Unicode(""))
        GetLessonSelector(Me).Name = TextHelpers.DecodeBase64Unicode("")
        '
        'subject selector
        '
        resources.ApplyResources(GetSubjectSelector(Me), TextHelpers.DecodeBase64Unicode("YwBiAG8AUwBlAGwAZQBjAHQAUwB1AGIAagBlAGMAdAA="))
        GetSubjectSelector(Me).Name = TextHelpers.DecodeBase64Unicode("YwBiAG8AUwBlAGwAZQBjAHQAUwB1AGIAagBlAGMAdAA=")
        '
        'lesson description label
        '
        resources.ApplyResources(GetLessonDescriptionLabel(Me), TextHelpers.DecodeBase64Unicode("bABiAGwARABlAHMAYwBMAGUAcwBzAG8AbgA="))
        GetLessonDescriptionLabel(Me).BackColor = System.Drawing.Color.FromArgb(83, 98, 147)
        GetLessonDescriptionLabel(Me).ForeColor = GetControlLightColor()
        GetLessonDescriptionLabel(Me).Name = TextHelpers.DecodeBase64Unicode("bABiAGwARABlAHMAYwBMAGUAcwBzAG8AbgA=")
        '
        'subject description label
        '
        resources.ApplyResources(GetSubjectDescriptionLabel(Me), TextHelpers.DecodeBase64Unicode("bABiAGwARABlAHMAYwBTAHUAYgBqAGUAYwB0AA=="))
        GetSubjectDescriptionLabel(Me).BackColor = System.Drawing.Color.FromArgb(83, 98, 147)
        GetSubjectDescriptionLabel(Me).ForeColor = GetControlLightColor()
        GetSubjectDescriptionLabel(Me).Name = TextHelpers.DecodeBase64Unicode("bABiAGwARABlAHMAYwBTAHUAYgBqAGUAYwB0AA==")
        '
        'cards grid
        '
        resources.ApplyResources(GetCardsGrid(Me), TextHelpers.DecodeBase64Unicode("ZABnAEMAYQByAGQAcwA="))
        GetCardsGrid(Me).BackgroundColor = System.Drawing.Color.FromArgb(128, 128, 128)
        GetCardsGrid(Me).Name = TextHelpers.DecodeBase64Unicode("ZABnAEMAYQByAGQAcwA=")
        GetCardsGrid(Me).RowHeadersVisible = False
        '
        'menu bar
        '
        GetMenuBar(Me).MenuItems.Add(GetCancelMenuItem(Me))
        GetMenuBar(Me).MenuItems.Add(GetEditMenuItem(Me))
        '
        'cancel menu item
        '
        resources.ApplyResources(GetCancelMenuItem(Me), TextHelpers.DecodeBase64Unicode("bQBpAEMAYQBuAGMAZQBsAA=="))
        '
        'edit menu item
        '
        resources.ApplyResources(GetEditMenuItem(Me), TextHelpers.DecodeBase64Unicode(""))
        GetEditMenuItem(Me).MenuItems.Add(GetMoveMenuItem(Me))
        GetEditMenuItem(Me).MenuItems.Add(GetLessonsMenuItem(Me))
        GetEditMenuItem(Me).MenuItems.Add(GetActivateCardsMenuItem(Me))
        GetEditMenuItem(Me).MenuItems.Add(GetAddReverseCardMenuItem(Me))
        GetEditMenuItem(Me).MenuItems.Add(GetSelectAllMenuItem(Me))
        GetEditMenuItem(Me).MenuItems.Add(GetUnselectMenuItem(Me))
        GetEditMenuItem(Me).MenuItems.Add(GetEditCardMenuItem(Me))
        GetEditMenuItem(Me).MenuItems.Add(GetCardsMenuItem(Me))
        GetEditMenuItem(Me).MenuItems.Add(GetDeleteCardsMenuItem(Me))
        '
        'move menu item
        '
        resources.ApplyResources(GetMoveMenuItem(Me), TextHelpers.DecodeBase64Unicode(""))
        GetMoveMenuItem(Me).MenuItems.Add(GetLevel0MenuItem(Me))
        GetMoveMenuItem(Me).MenuItems.Add(GetLevel1MenuItem(Me))
        GetMoveMenuItem(Me).MenuItems.Add(GetLevel2MenuItem(Me))
        GetMoveMenuItem(Me).MenuItems.Add(GetLevel3MenuItem(Me))
        GetMoveMenuItem(Me).MenuItems.Add(GetLevel4MenuItem(Me))
        GetMoveMenuItem(Me).MenuItems.Add(GetLevel5MenuItem(Me))
        '
        'level menu items
        '
        resources.ApplyResources(GetLevel0MenuItem(Me), TextHelpers.DecodeBase64Unicode("bQBpAEwAZQB2AGUAbAAwAA=="))
        resources.ApplyResources(GetLevel1MenuItem(Me), TextHelpers.DecodeBase64Unicode("bQBpAEwAZQB2AGUAbAAxAA=="))
        resources.ApplyResources(GetLevel2MenuItem(Me), TextHelpers.DecodeBase64Unicode("bQBpAEwAZQB2AGUAbAAyAA=="))
        resources.ApplyResources(GetLevel3MenuItem(Me), TextHelpers.DecodeBase64Unicode("bQBpAEwAZQB2AGUAbAAzAA=="))
        resources.ApplyResources(GetLevel4MenuItem(Me), TextHelpers.DecodeBase64Unicode("bQBpAEwAZQB2AGUAbAA0AA=="))
        resources.ApplyResources(GetLevel5MenuItem(Me), TextHelpers.DecodeBase64Unicode("bQBpAEwAZQB2AGUAbAA1AA=="))
        '
        'edit submenu items
        '
        resources.ApplyResources(GetLessonsMenuItem(Me), TextHelpers.DecodeBase64Unicode("TQBlAG4AdQBJAHQAZQBtADIA"))
        resources.ApplyResources(GetActivateCardsMenuItem(Me), TextHelpers.DecodeBase64Unicode("bQBpAEEAYwB0AGkAdgBhAHQAZQBDAGEAcgBkAHMA"))
        resources.ApplyResources(GetAddReverseCardMenuItem(Me), TextHelpers.DecodeBase64Unicode("bQBpAEEAZABkAFIAZQB2AGUAcgBzAGUAQwBhAHIAZAA="))
        resources.ApplyResources(GetSelectAllMenuItem(Me), TextHelpers.DecodeBase64Unicode(""))
        resources.ApplyResources(GetUnselectMenuItem(Me), TextHelpers.DecodeBase64Unicode(""))
        resources.ApplyResources(GetEditCardMenuItem(Me), TextHelpers.DecodeBase64Unicode(""))
        resources.ApplyResources(GetCardsMenuItem(Me), TextHelpers.DecodeBase64Unicode("TQBlAG4AdQBJAHQAZQBtADEA"))
        resources.ApplyResources(GetDeleteCardsMenuItem(Me), TextHelpers.DecodeBase64Unicode("bQBpAEQAZQBsAGUAdABlAEMAYQByAGQAcwA="))
        '
        'card count label
        '
        resources.ApplyResources(GetCardCountLabel(Me), TextHelpers.DecodeBase64Unicode(""))
        GetCardCountLabel(Me).BackColor = System.Drawing.Color.FromArgb(83, 98, 147)
        GetCardCountLabel(Me).ForeColor = GetControlLightColor()
        GetCardCountLabel(Me).Name = TextHelpers.DecodeBase64Unicode("")
        '
        'selected card count label
        '
        resources.ApplyResources(GetSelectedCardCountLabel(Me), TextHelpers.DecodeBase64Unicode(""))
        GetSelectedCardCountLabel(Me).BackColor = System.Drawing.Color.FromArgb(83, 98, 147)
        GetSelectedCardCountLabel(Me).ForeColor = GetControlLightColor()
        GetSelectedCardCountLabel(Me).Name = TextHelpers.DecodeBase64Unicode("")
        '
        'CardBrowser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0F, 96.0F)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        resources.ApplyResources(Me, TextHelpers.DecodeBase64Unicode(""))
        Me.BackColor = System.Drawing.Color.FromArgb(83, 98, 147)
        Me.ControlBox = False
        Me.Controls.Add(GetLessonSelector(Me))
        Me.Controls.Add(GetSubjectSelector(Me))
        Me.Controls.Add(GetSelectedCardCountLabel(Me))
        Me.Controls.Add(GetCardsGrid(Me))
        Me.Controls.Add(GetLessonDescriptionLabel(Me))
        Me.Controls.Add(GetSubjectDescriptionLabel(Me))
        Me.Controls.Add(GetCardCountLabel(Me))
        Me.Controls.Add(GetHeaderLabel(Me))
        Me.KeyPreview = True
        Me.Menu = GetMenuBar(Me)
        Me.MinimizeBox = False
        Me.Name = TextHelpers.DecodeBase64Unicode("RgBvAHIAbQBTAGUAbABlAGMAdABFAGQAaQB0AEMAYQByAGQA")
        Me.ResumeLayout(False)

    End Sub

#End Region

    ''' <summary>
    ''' Returns _result converted with CType, so the stored value must convert to an
    ''' Errors3.ErrorCode value.
    ''' </summary>
    Friend Function GetCardProvider() As Errors3.ErrorCode
        Return CType(_result, Errors3.ErrorCode)
    End Function

    ''' <summary>
    ''' The store is saved before RunFormSetup runs, so setup and every handler that reads _cardSet
    ''' work on this store.
    ''' </summary>
    Friend Sub SetCardStore(ByVal store As Interop.DataOperations)
        _cardSet = store
        RunFormSetup(Me)
    End Sub

    ''' <summary>
    ''' Sets the title, colour and box options when the form loads. It then runs InvokeFormActionA,
    ''' marks the form as loaded, runs InvokeFormActionB and finally puts focus on the subject combo
    ''' box.
    ''' </summary>
    Private Sub HandleFormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Text = ErrorHandling2.ErrorReporter.ApplicationTitle
        Me.BackColor = GetDefaultBackColor()
        Me.ControlBox = False
        Me.MinimizeBox = False
        InvokeFormActionA(Me)
        ' _formLoaded is set between the two actions, so InvokeFormActionA sees it False and
        ' InvokeFormActionB sees it True.
        _formLoaded = True
        InvokeFormActionB(Me)
        GetSubjectComboBox(Me).Focus()
    End Sub

    Private Sub HandleActivate(ByVal sender As System.Object, ByVal e As System.EventArgs)
        InvokeFormActionC(Me)
    End Sub

    ''' <summary>
    ''' Binds two hardware buttons to this form so their presses arrive as form key events.
    ''' KeyPreview lets the form see keys before the focused control does.
    ''' </summary>
    Private Sub CreateHardwareButtons()
        Me.KeyPreview = True
        _firstHardwareButton = New HardwareButton()
        _hardwareButton2 = New HardwareButton()

        Try
            _firstHardwareButton.AssociatedControl = Me
            _hardwareButton2.AssociatedControl = Me

            _firstHardwareButton.HardwareKey = HardwareKeys.ApplicationKey1
            _hardwareButton2.HardwareKey = HardwareKeys.ApplicationKey2

            ' These assignments replace the defaults set just above. Each key code is 192 plus a
            ' value, so a value of 1 gives code 193. Any exception is swallowed and the form still
            ' opens.
            _firstHardwareButton.HardwareKey = CType(192 + GetIntValueA(), HardwareKeys)
            _hardwareButton2.HardwareKey = CType(192 + GetIntValueB(), HardwareKeys)

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Sets the Ctrl and Shift flags on either the key code or the modifier value. HandleKeyUp
    ''' clears them in the same way.
    ''' </summary>
    Private Sub HandleKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        If e.KeyCode = Keys.ControlKey Or e.KeyCode = Keys.Control Then
            _ctrlKeyDown = True
        End If

        If e.KeyCode = Keys.ShiftKey Or e.KeyCode = Keys.Shift Then
            _shiftKeyDown = True
        End If

    End Sub

    Private Sub HandleKeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        If e.KeyCode = Keys.ControlKey Or e.KeyCode = Keys.Control Then
            _ctrlKeyDown = False
        End If

        If e.KeyCode = Keys.ShiftKey Or e.KeyCode = Keys.Shift Then
            _shiftKeyDown = False
        End If

        ' Uses the same 192-plus-value scheme as CreateHardwareButtons. A match on either value
        ' calls HandleFormEvent, and any exception is discarded.
        Try
            Dim pressedKey As HardwareKeys = CType(e.KeyCode, HardwareKeys)
            If CInt(pressedKey) = 192 + GetIntValueC() Then
                HandleFormEvent(Me, Nothing, Nothing)
            ElseIf CInt(pressedKey) = 192 + GetIntValueD() Then
                HandleFormEvent(Me, Nothing, Nothing)
            End If

        Catch ex As Exception
        End Try

    End Sub

    Private Sub HandleEnterKey(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            GetLessonComboBox(Me).Focus()
        End If
    End Sub

    Private Sub HandleSubjectChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        InvokeFormActionE(Me)
    End Sub

    Private Sub HandleEnterPressed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
        End If
    End Sub

    ''' <summary>
    ''' When the record value is 0 or more, finds the first grid row whose first cell parses to it.
    ''' That row is selected and becomes the only entry in _cardIndexes. For example, a value of 42
    ''' found in row 3 leaves _cardIndexes holding just 3.
    ''' </summary>
    Private Sub HandleLessonChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        InvokeFormActionF(Me)

        If GetRecordIntA(_cardSet) > -1 Then
            InvokeFormActionG(Me)

            Try
                Dim i As Integer
                For i = 0 To _cardTable.Rows.Count - 1
                    If ParseIntegerText(GetGridCell(GetCardGrid(Me), i, 0).ToString()) = GetRecordIntA(_cardSet) Then
                        SelectGridRow(GetCardGrid(Me), i)
                        _cardIndexes.Clear()
                        _cardIndexes.Add(i)
                        Exit For
                    End If
                Next i

            Catch ex As Exception
            End Try

            ' Runs after the scan, whether or not a row matched.
            ApplyRecordIndex(_cardSet, -1)
        End If
    End Sub

End Class
End Namespace
