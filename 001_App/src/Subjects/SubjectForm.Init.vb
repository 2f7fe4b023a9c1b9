Imports Microsoft.WindowsCE.Forms

Namespace Subjects
Partial Public Class SubjectForm
    Inherits Form

#Region "Member/Properties Declaration"


    ''' <summary>
    ''' CurrentState returns _result, which only OnBackClicked and OnGotoNewLessonClicked set, each
    ''' just before the form closes, so a caller reads it after the form is closed to learn which
    ''' exit was taken.
    ''' </summary>
    Friend ReadOnly Property CurrentState() As Sorting.SortOrder
        Get
            Return _result
        End Get
    End Property

#End Region

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SubjectForm))
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdBack = New System.Windows.Forms.Button()
        Me.cmdGotoNewLesson = New System.Windows.Forms.Button()
        Me.cmdShowNewSubject = New System.Windows.Forms.Button()
        Me.cmdShowDeleteSubject = New System.Windows.Forms.Button()
        Me.cmdShowRenameSubject = New System.Windows.Forms.Button()
        Me.gbNewSubject = New System.Windows.Forms.Panel()
        Me.cmdNewSubject = New System.Windows.Forms.Button()
        Me.txtNewSubject = New System.Windows.Forms.TextBox()
        Me.lblDeskNew = New System.Windows.Forms.Label()
        Me.gbDeleteSubject = New System.Windows.Forms.Panel()
        Me.cboDeleteSubject = New System.Windows.Forms.ComboBox()
        Me.cmdDeleteSubject = New System.Windows.Forms.Button()
        Me.lblDescDelete = New System.Windows.Forms.Label()
        Me.gbRenameSubject = New System.Windows.Forms.Panel()
        Me.txtRenameSubject = New System.Windows.Forms.TextBox()
        Me.cboRenameSubject = New System.Windows.Forms.ComboBox()
        Me.cmdRenameSubject = New System.Windows.Forms.Button()
        Me.lblDescRenameSubject = New System.Windows.Forms.Label()
        Me.lblDescSelectRenameSubject = New System.Windows.Forms.Label()
        Me.ipSubject = New Microsoft.WindowsCE.Forms.InputPanel()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu()
        Me.miBack = New System.Windows.Forms.MenuItem()
        Me.miGotoNewLesson = New System.Windows.Forms.MenuItem()
        Me.gbNewSubject.SuspendLayout()
        Me.gbDeleteSubject.SuspendLayout()
        Me.gbRenameSubject.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(83, 98, 147)
        resources.ApplyResources(Me.Label2, TextHelpers.DecodeBase64Unicode("TABhAGIAZQBsADIA"))
        Me.Label2.Name = TextHelpers.DecodeBase64Unicode("TABhAGIAZQBsADIA")
        '
        'cmdBack
        '
        Me.cmdBack.BackColor = System.Drawing.Color.Gainsboro
        resources.ApplyResources(Me.cmdBack, TextHelpers.DecodeBase64Unicode(""))
        Me.cmdBack.Name = TextHelpers.DecodeBase64Unicode("")
        '
        'cmdGotoNewLesson
        '
        Me.cmdGotoNewLesson.BackColor = System.Drawing.Color.Gainsboro
        resources.ApplyResources(Me.cmdGotoNewLesson, TextHelpers.DecodeBase64Unicode("YwBtAGQARwBvAHQAbwBOAGUAdwBMAGUAcwBzAG8AbgA="))
        Me.cmdGotoNewLesson.Name = TextHelpers.DecodeBase64Unicode("YwBtAGQARwBvAHQAbwBOAGUAdwBMAGUAcwBzAG8AbgA=")
        '
        'cmdShowNewSubject
        '
        Me.cmdShowNewSubject.BackColor = System.Drawing.Color.Gainsboro
        resources.ApplyResources(Me.cmdShowNewSubject, TextHelpers.DecodeBase64Unicode("YwBtAGQAUwBoAG8AdwBOAGUAdwBTAHUAYgBqAGUAYwB0AA=="))
        Me.cmdShowNewSubject.Name = TextHelpers.DecodeBase64Unicode("YwBtAGQAUwBoAG8AdwBOAGUAdwBTAHUAYgBqAGUAYwB0AA==")
        '
        'cmdShowDeleteSubject
        '
        Me.cmdShowDeleteSubject.BackColor = System.Drawing.Color.Gainsboro
        resources.ApplyResources(Me.cmdShowDeleteSubject, TextHelpers.DecodeBase64Unicode("YwBtAGQAUwBoAG8AdwBEAGUAbABlAHQAZQBTAHUAYgBqAGUAYwB0AA=="))
        Me.cmdShowDeleteSubject.Name = TextHelpers.DecodeBase64Unicode("YwBtAGQAUwBoAG8AdwBEAGUAbABlAHQAZQBTAHUAYgBqAGUAYwB0AA==")
        '
        'cmdShowRenameSubject
        '
        resources.ApplyResources(Me.cmdShowRenameSubject, TextHelpers.DecodeBase64Unicode("YwBtAGQAUwBoAG8AdwBSAGUAbgBhAG0AZQBTAHUAYgBqAGUAYwB0AA=="))
        Me.cmdShowRenameSubject.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdShowRenameSubject.Name = TextHelpers.DecodeBase64Unicode("YwBtAGQAUwBoAG8AdwBSAGUAbgBhAG0AZQBTAHUAYgBqAGUAYwB0AA==")
        '
        'gbNewSubject
        '
        Me.gbNewSubject.BackColor = System.Drawing.Color.FromArgb(83, 98, 147)
        Me.gbNewSubject.Controls.Add(Me.cmdNewSubject)
        Me.gbNewSubject.Controls.Add(Me.txtNewSubject)
        Me.gbNewSubject.Controls.Add(Me.lblDeskNew)
        resources.ApplyResources(Me.gbNewSubject, TextHelpers.DecodeBase64Unicode("ZwBiAE4AZQB3AFMAdQBiAGoAZQBjAHQA"))
        Me.gbNewSubject.Name = TextHelpers.DecodeBase64Unicode("ZwBiAE4AZQB3AFMAdQBiAGoAZQBjAHQA")
        '
        'cmdNewSubject
        '
        Me.cmdNewSubject.BackColor = System.Drawing.Color.Gainsboro
        resources.ApplyResources(Me.cmdNewSubject, TextHelpers.DecodeBase64Unicode(""))
        Me.cmdNewSubject.Name = TextHelpers.DecodeBase64Unicode("")
        '
        'txtNewSubject
        '
        resources.ApplyResources(Me.txtNewSubject, TextHelpers.DecodeBase64Unicode(""))
        Me.txtNewSubject.Name = TextHelpers.DecodeBase64Unicode("")
        '
        'lblDeskNew
        '
        resources.ApplyResources(Me.lblDeskNew, TextHelpers.DecodeBase64Unicode("bABiAGwARABlAHMAawBOAGUAdwA="))
        Me.lblDeskNew.ForeColor = System.Drawing.SystemColors.ControlLight
        Me.lblDeskNew.Name = TextHelpers.DecodeBase64Unicode("bABiAGwARABlAHMAawBOAGUAdwA=")
        '
        'gbDeleteSubject
        '
        Me.gbDeleteSubject.BackColor = System.Drawing.Color.FromArgb(83, 98, 147)
        Me.gbDeleteSubject.Controls.Add(Me.cboDeleteSubject)
        Me.gbDeleteSubject.Controls.Add(Me.cmdDeleteSubject)
        Me.gbDeleteSubject.Controls.Add(Me.lblDescDelete)
        resources.ApplyResources(Me.gbDeleteSubject, TextHelpers.DecodeBase64Unicode("ZwBiAEQAZQBsAGUAdABlAFMAdQBiAGoAZQBjAHQA"))
        Me.gbDeleteSubject.Name = TextHelpers.DecodeBase64Unicode("ZwBiAEQAZQBsAGUAdABlAFMAdQBiAGoAZQBjAHQA")
        '
        'cboDeleteSubject
        '
        resources.ApplyResources(Me.cboDeleteSubject, TextHelpers.DecodeBase64Unicode("YwBiAG8ARABlAGwAZQB0AGUAUwB1AGIAagBlAGMAdAA="))
        Me.cboDeleteSubject.Name = TextHelpers.DecodeBase64Unicode("YwBiAG8ARABlAGwAZQB0AGUAUwB1AGIAagBlAGMAdAA=")
        '
        'cmdDeleteSubject
        '
        Me.cmdDeleteSubject.BackColor = System.Drawing.Color.Gainsboro
        resources.ApplyResources(Me.cmdDeleteSubject, TextHelpers.DecodeBase64Unicode("YwBtAGQARABlAGwAZQB0AGUAUwB1AGIAagBlAGMAdAA="))
        Me.cmdDeleteSubject.Name = TextHelpers.DecodeBase64Unicode("YwBtAGQARABlAGwAZQB0AGUAUwB1AGIAagBlAGMAdAA=")
        '
        'lblDescDelete
        '
        resources.ApplyResources(Me.lblDescDelete, TextHelpers.DecodeBase64Unicode("bABiAGwARABlAHMAYwBEAGUAbABlAHQAZQA="))
        Me.lblDescDelete.ForeColor = System.Drawing.SystemColors.ControlLight
        Me.lblDescDelete.Name = TextHelpers.DecodeBase64Unicode("bABiAGwARABlAHMAYwBEAGUAbABlAHQAZQA=")
        '
        'gbRenameSubject
        '
        resources.ApplyResources(Me.gbRenameSubject, TextHelpers.DecodeBase64Unicode("ZwBiAFIAZQBuAGEAbQBlAFMAdQBiAGoAZQBjAHQA"))
        Me.gbRenameSubject.BackColor = System.Drawing.Color.FromArgb(83, 98, 147)
        Me.gbRenameSubject.Controls.Add(Me.txtRenameSubject)
        Me.gbRenameSubject.Controls.Add(Me.cboRenameSubject)
        Me.gbRenameSubject.Controls.Add(Me.cmdRenameSubject)
        Me.gbRenameSubject.Controls.Add(Me.lblDescRenameSubject)
        Me.gbRenameSubject.Controls.Add(Me.lblDescSelectRenameSubject)
        Me.gbRenameSubject.Name = TextHelpers.DecodeBase64Unicode("ZwBiAFIAZQBuAGEAbQBlAFMAdQBiAGoAZQBjAHQA")
        '
        'txtRenameSubject
        '
        resources.ApplyResources(Me.txtRenameSubject, TextHelpers.DecodeBase64Unicode("dAB4AHQAUgBlAG4AYQBtAGUAUwB1AGIAagBlAGMAdAA="))
        Me.txtRenameSubject.Name = TextHelpers.DecodeBase64Unicode("dAB4AHQAUgBlAG4AYQBtAGUAUwB1AGIAagBlAGMAdAA=")
        '
        'cboRenameSubject
        '
        resources.ApplyResources(Me.cboRenameSubject, TextHelpers.DecodeBase64Unicode("YwBiAG8AUgBlAG4AYQBtAGUAUwB1AGIAagBlAGMAdAA="))
        Me.cboRenameSubject.Name = TextHelpers.DecodeBase64Unicode("YwBiAG8AUgBlAG4AYQBtAGUAUwB1AGIAagBlAGMAdAA=")
        '
        'cmdRenameSubject
        '
        Me.cmdRenameSubject.BackColor = System.Drawing.Color.Gainsboro
        resources.ApplyResources(Me.cmdRenameSubject, TextHelpers.DecodeBase64Unicode("YwBtAGQAUgBlAG4AYQBtAGUAUwB1AGIAagBlAGMAdAA="))
        Me.cmdRenameSubject.Name = TextHelpers.DecodeBase64Unicode("YwBtAGQAUgBlAG4AYQBtAGUAUwB1AGIAagBlAGMAdAA=")
        '
        'lblDescRenameSubject
        '
        resources.ApplyResources(Me.lblDescRenameSubject, TextHelpers.DecodeBase64Unicode("bABiAGwARABlAHMAYwBSAGUAbgBhAG0AZQBTAHUAYgBqAGUAYwB0AA=="))
        Me.lblDescRenameSubject.ForeColor = System.Drawing.SystemColors.ControlLight
        Me.lblDescRenameSubject.Name = TextHelpers.DecodeBase64Unicode("bABiAGwARABlAHMAYwBSAGUAbgBhAG0AZQBTAHUAYgBqAGUAYwB0AA==")
        '
        'lblDescSelectRenameSubject
        '
        resources.ApplyResources(Me.lblDescSelectRenameSubject, TextHelpers.DecodeBase64Unicode("bABiAGwARABlAHMAYwBTAGUAbABlAGMAdABSAGUAbgBhAG0AZQBTAHUAYgBqAGUAYwB0AA=="))
        Me.lblDescSelectRenameSubject.ForeColor = System.Drawing.SystemColors.ControlLight
        Me.lblDescSelectRenameSubject.Name = TextHelpers.DecodeBase64Unicode("bABiAGwARABlAHMAYwBTAGUAbABlAGMAdABSAGUAbgBhAG0AZQBTAHUAYgBqAGUAYwB0AA==")
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.miBack)
        Me.mainMenu1.MenuItems.Add(Me.miGotoNewLesson)
        '
        'miBack
        '
        resources.ApplyResources(Me.miBack, TextHelpers.DecodeBase64Unicode(""))
        '
        'miGotoNewLesson
        '
        resources.ApplyResources(Me.miGotoNewLesson, TextHelpers.DecodeBase64Unicode(""))
        '
        'SubjectForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(83, 98, 147)
        resources.ApplyResources(Me, TextHelpers.DecodeBase64Unicode(""))
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdGotoNewLesson)
        Me.Controls.Add(Me.cmdBack)
        Me.Controls.Add(Me.cmdShowRenameSubject)
        Me.Controls.Add(Me.cmdShowDeleteSubject)
        Me.Controls.Add(Me.cmdShowNewSubject)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.gbDeleteSubject)
        Me.Controls.Add(Me.gbRenameSubject)
        Me.Controls.Add(Me.gbNewSubject)
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = TextHelpers.DecodeBase64Unicode("RgBvAHIAbQBFAGQAaQB0AFMAdQBiAGoAZQBjAHQA")
        Me.gbNewSubject.ResumeLayout(False)
        Me.gbDeleteSubject.ResumeLayout(False)
        Me.gbRenameSubject.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    ''' <summary>
    ''' SetDataSource stores the data operations object that both exit handlers pass on. It then
    ''' opens the new-subject panel as the starting view, resets state and clears the controller's
    ''' busy flag, so it has to run before either exit handler.
    ''' </summary>
    Friend Sub SetDataSource(ByVal dataSource As Interop.DataOperations)

        _dataSource = dataSource

        Me.OnShowNewSubjectClicked(Nothing, Nothing)
        ResetState(Me)

        SetControllerBusy(_dataSource, False)

    End Sub

    Private Sub HandleFormLoad(ByVal sender As Object, ByVal e As System.EventArgs)

        Me.Text = ErrorHandling2.ErrorReporter.ApplicationTitle
        Me.BackColor = GetBackgroundColor()
        Me.ControlBox = False
        Me.MinimizeBox = False

        ' ResetUi runs before _formLoaded becomes True, and RefreshSubjects runs only after that.
        ResetUi(Me)
        _formLoaded = True
        RefreshSubjects(Me)

    End Sub

    Private Sub HandleFormResize(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Every resize rebuilds the subject list, so its layout follows the new form size.
        RefreshSubjectList(Me)
    End Sub

    Private Sub CreateHardwareButtons()

        ' KeyPreview lets the form receive key presses before the focused control does, and
        ' HandleKeyDown depends on that.
        Me.KeyPreview = True

        _firstHardwareButton = New HardwareButton()
        _hardwareButtonSecond = New HardwareButton()

        Try
            _firstHardwareButton.AssociatedControl = Me
            _hardwareButtonSecond.AssociatedControl = Me
            _firstHardwareButton.HardwareKey = HardwareKeys.ApplicationKey1
            _hardwareButtonSecond.HardwareKey = HardwareKeys.ApplicationKey2
            ' The named application keys are replaced here by 192 plus a configured code; for
            ' example, a code of 1 gives key value 193. If an exception occurs, whatever was
            ' assigned last stays in place.
            _firstHardwareButton.HardwareKey = CType(192 + GetKeyCodeOne(), HardwareKeys)
            _hardwareButtonSecond.HardwareKey = CType(192 + GetKeyCodeTwo(), HardwareKeys)
        Catch ex As Exception
        End Try

    End Sub

    Private Sub HandleKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        Try
            Dim key As HardwareKeys = CType(e.KeyCode, HardwareKeys)

            ' Key codes are compared as integers, so a configured code of 3 matches KeyCode 195.
            ' The third code acts as back and the fourth as new lesson; any other key is ignored.
            If CInt(key) = 192 + GetKeyCodeThree() Then
                Me.OnBackClicked(Nothing, Nothing)
                Return
            ElseIf CInt(key) = 192 + GetKeyCodeFour() Then
                Me.OnGotoNewLessonClicked(Nothing, Nothing)
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' OnBackClicked disables the input panel and clears the selected subject and lesson. It then
    ''' chooses _result, tears down the menu and closes the form.
    ''' </summary>
    Private Sub OnBackClicked(ByVal sender As Object, ByVal e As System.EventArgs)

        If Me.ipSubject IsNot Nothing Then
            Me.ipSubject.Enabled = False
        End If

        Try
            SetSelectedSubject(_dataSource, Nothing)
            SetSelectedLesson(_dataSource, Nothing)
            SetControllerBusyState(_dataSource, False)
        Catch ex As Exception
        End Try

        ' While busy, the controller name and title are cleared and the result is 24; otherwise
        ' the result is 0.
        If IsBusy Then
            SetControllerName(_dataSource, "")
            SetControllerTitle(_dataSource, "")
            _result = CType(24, Sorting.SortOrder)
        Else
            _result = CType(0, Sorting.SortOrder)
        End If

        Try
            ' The input panel and menu are dropped before Close. A failure here is reported, but
            ' the form still closes.
            Me.ipSubject = Nothing
            Me.mainMenu1.MenuItems.Clear()
            Me.mainMenu1 = Nothing
            Me.Menu = Nothing
        Catch ex As Exception
            ReportException(ex, True)
        End Try

        Me.Close()

    End Sub

    ''' <summary>
    ''' OnGotoNewLessonClicked follows the same steps as OnBackClicked, but the result is 25 when
    ''' busy and 23 otherwise.
    ''' </summary>
    Private Sub OnGotoNewLessonClicked(ByVal sender As Object, ByVal e As System.EventArgs)

        If Me.ipSubject IsNot Nothing Then
            Me.ipSubject.Enabled = False
        End If

        Try
            SetSelectedSubjectAgain(_dataSource, Nothing)
            SetSelectedLessonAgain(_dataSource, Nothing)
            SetControllerVisible(_dataSource, False)
        Catch ex As Exception
        End Try

        If IsBusy Then
            _result = CType(25, Sorting.SortOrder)

            ' New-subject text takes priority over rename text, and it is trimmed first. When both
            ' boxes are empty, no name is set.
            If Me.txtNewSubject.Text.Length > 0 Then
                SetControllerNameAgain(_dataSource, Me.txtNewSubject.Text.Trim())
            ElseIf Me.txtRenameSubject.Text.Length > 0 Then
                SetControllerNameAgain(_dataSource, Me.txtRenameSubject.Text.Trim())
            End If
        Else
            _result = CType(23, Sorting.SortOrder)
        End If

        Try
            Me.ipSubject = Nothing
            Me.mainMenu1.MenuItems.Clear()
            Me.mainMenu1 = Nothing
            Me.Menu = Nothing
        Catch ex As Exception
            ReportExceptionAgain(ex, True)
        End Try

        Me.Close()

    End Sub

    Private Sub OnShowNewSubjectClicked(ByVal sender As Object, ByVal e As System.EventArgs)

        UpdateNewSubjectView(Me)
        Me.gbNewSubject.Visible = True
        Me.txtNewSubject.Focus()
        Me.txtNewSubject.TabIndex = 1
        Me.cmdNewSubject.TabIndex = 2

    End Sub

    Private Sub OnShowDeleteSubjectClicked(ByVal sender As Object, ByVal e As System.EventArgs)

        UpdateDeleteSubjectView(Me)
        Me.gbDeleteSubject.Visible = True

        ' Index 0 is chosen only when nothing is shown and the list has items, so an empty list is
        ' left alone.
        If Me.cboDeleteSubject.Text.Length = 0 AndAlso Me.cboDeleteSubject.Items.Count > 0 Then
            Me.cboDeleteSubject.SelectedIndex = 0
        End If

        Me.cboDeleteSubject.Focus()
        Me.cboDeleteSubject.TabIndex = 1
        Me.cmdDeleteSubject.TabIndex = 2

    End Sub

End Class
End Namespace
