Namespace an
''' <summary>
''' Chooses subject, lesson, the direction and how to learn; each lesson shows its count of due cards.
''' Accepting sets the lesson as the current one and leads to the learn screen.
''' </summary>
Public Class SelectionDialog
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblSubject As System.Windows.Forms.Label
    Friend WithEvents cboSubject As System.Windows.Forms.ComboBox
    Friend WithEvents lblLesson As System.Windows.Forms.Label
    Friend WithEvents lstLesson As System.Windows.Forms.ListBox
    Friend WithEvents lblDirection As System.Windows.Forms.Label
    Friend WithEvents cboDirection As System.Windows.Forms.ComboBox
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents cboMode As System.Windows.Forms.ComboBox
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents miBack As System.Windows.Forms.MenuItem
    Friend WithEvents miLearn As System.Windows.Forms.MenuItem

    Private _dataStore As Interop.DataOperations
    Private _subjects As SortedList(Of String, Queries.Subject)
    Private _lessons As New List(Of App.Settings.AppOptions)
    Private _selection As Global.Layout.Alignment = Global.Layout.Alignment.None

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Both directions, question to answer, answer to question (the data store's mode 0, 1, 2).
        cboDirection.Items.AddRange(New Object() {"Beide Richtungen", "Frage - Antwort", "Antwort - Frage"})
        ' Due cards; due cards with a typed answer; the learned cards, due or not, without changing
        ' their level; all cards as a slide show (see SetLearnMode).
        cboMode.Items.AddRange(New Object() {"Lernen", "Lernen mit Eingabe", "Üben ohne Wertung", "Diashow"})
        cboMode.SelectedIndex = 0
    End Sub

    Private Sub InitializeComponent()
        Me.lblSubject = New System.Windows.Forms.Label()
        Me.cboSubject = New System.Windows.Forms.ComboBox()
        Me.lblLesson = New System.Windows.Forms.Label()
        Me.lstLesson = New System.Windows.Forms.ListBox()
        Me.lblDirection = New System.Windows.Forms.Label()
        Me.cboDirection = New System.Windows.Forms.ComboBox()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.cboMode = New System.Windows.Forms.ComboBox()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.miBack = New System.Windows.Forms.MenuItem()
        Me.miLearn = New System.Windows.Forms.MenuItem()
        Me.SuspendLayout()
        '
        'lblSubject
        '
        Me.lblSubject.ForeColor = System.Drawing.Color.White
        Me.lblSubject.Location = New System.Drawing.Point(8, 8)
        Me.lblSubject.Size = New System.Drawing.Size(224, 20)
        Me.lblSubject.Text = "Fach"
        '
        'cboSubject
        '
        Me.cboSubject.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSubject.Location = New System.Drawing.Point(8, 28)
        Me.cboSubject.Size = New System.Drawing.Size(224, 22)
        '
        'lblLesson
        '
        Me.lblLesson.ForeColor = System.Drawing.Color.White
        Me.lblLesson.Location = New System.Drawing.Point(8, 56)
        Me.lblLesson.Size = New System.Drawing.Size(224, 20)
        Me.lblLesson.Text = "Lektion (fällige Karten)"
        '
        'lstLesson
        '
        Me.lstLesson.Location = New System.Drawing.Point(8, 76)
        Me.lstLesson.Size = New System.Drawing.Size(224, 128)
        '
        'lblDirection
        '
        Me.lblDirection.ForeColor = System.Drawing.Color.White
        Me.lblDirection.Location = New System.Drawing.Point(8, 212)
        Me.lblDirection.Size = New System.Drawing.Size(224, 20)
        Me.lblDirection.Text = "Richtung"
        '
        'cboDirection
        '
        Me.cboDirection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDirection.Location = New System.Drawing.Point(8, 232)
        Me.cboDirection.Size = New System.Drawing.Size(224, 22)
        '
        'lblMode
        '
        Me.lblMode.ForeColor = System.Drawing.Color.White
        Me.lblMode.Location = New System.Drawing.Point(8, 260)
        Me.lblMode.Size = New System.Drawing.Size(224, 20)
        Me.lblMode.Text = "Lernart"
        '
        'cboMode
        '
        Me.cboMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMode.Location = New System.Drawing.Point(8, 280)
        Me.cboMode.Size = New System.Drawing.Size(224, 22)
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.miBack)
        Me.MainMenu1.MenuItems.Add(Me.miLearn)
        Me.miBack.Text = "Zurück"
        Me.miLearn.Text = "Lernen"
        '
        'SelectionDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = ErrorHandling2.ErrorReporter.GetFormBackColor()
        Me.Menu = Me.MainMenu1
        Me.ClientSize = New System.Drawing.Size(240, 316)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblSubject)
        Me.Controls.Add(Me.cboSubject)
        Me.Controls.Add(Me.lblLesson)
        Me.Controls.Add(Me.lstLesson)
        Me.Controls.Add(Me.lblDirection)
        Me.Controls.Add(Me.cboDirection)
        Me.Controls.Add(Me.lblMode)
        Me.Controls.Add(Me.cboMode)
        Me.MinimizeBox = False
        Me.Text = ErrorHandling2.ErrorReporter.FormTitle()
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Lists the subjects of the current user and selects the current subject (else the first).
    ''' </summary>
    Friend Sub SetDataStore(ByVal dataStore As Interop.DataOperations)
        _dataStore = dataStore
        _subjects = _dataStore.GetTables()
        cboDirection.SelectedIndex = CInt(_dataStore.GetStartupMode())
        For Each name As String In _subjects.Keys
            cboSubject.Items.Add(name)
        Next
        If _dataStore.GetCurrentGroup() IsNot Nothing AndAlso _subjects.ContainsKey(_dataStore.GetCurrentGroup().Caption) Then
            cboSubject.SelectedItem = _dataStore.GetCurrentGroup().Caption
        ElseIf cboSubject.Items.Count > 0 Then
            cboSubject.SelectedIndex = 0
        End If
    End Sub

    Friend Function GetSelection() As Global.Layout.Alignment
        Return _selection
    End Function

    ''' <summary>
    ''' Sets the data store's switches for the chosen way to learn, all off for plain learning: the
    ''' typed answer box (ShowWarnings), practice of the learned cards without a level change
    ''' (IsInitialized) and the slide show (IsDirty). The last two setters clear each other.
    ''' </summary>
    Private Sub SetLearnMode()
        _dataStore.SetShowWarnings(cboMode.SelectedIndex = 1)
        _dataStore.SetIsInitialized(cboMode.SelectedIndex = 2)
        _dataStore.SetIsDirty(cboMode.SelectedIndex = 3)
    End Sub

    ''' <summary>
    ''' Lists the lessons of the chosen subject with their due cards in the chosen direction and way to
    ''' learn, as the learn screen will load them, and selects the current lesson (else the first).
    ''' </summary>
    Private Sub FillLessons()
        If _dataStore Is Nothing OrElse cboSubject.SelectedIndex < 0 Then Exit Sub
        Dim current As App.Settings.AppOptions = _dataStore.GetCurrentBinding()
        _dataStore.SetCurrentGroup(_subjects(CStr(cboSubject.SelectedItem)))
        _dataStore.SetStartupMode(CType(cboDirection.SelectedIndex, Items.ItemKind))
        SetLearnMode()
        _lessons.Clear()
        lstLesson.Items.Clear()
        For Each lesson As App.Settings.AppOptions In _dataStore.GetEntryIndex().Values
            Dim due As Integer = 0
            _dataStore.SetCurrentBinding(lesson)
            If _dataStore.TryOpen() Then
                For Each group As SortedList(Of String, Domain.Card) In _dataStore.GetOptionSetsByGroup().Values
                    due += group.Count
                Next
            End If
            _lessons.Add(lesson)
            lstLesson.Items.Add(lesson.GetLabel() & " (" & due & ")")
            If current IsNot Nothing AndAlso current.Timeout = lesson.Timeout Then lstLesson.SelectedIndex = _lessons.Count - 1
        Next
        _dataStore.SetCurrentBinding(current)
        If lstLesson.SelectedIndex < 0 AndAlso lstLesson.Items.Count > 0 Then lstLesson.SelectedIndex = 0
    End Sub

    Private Sub cboSubject_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboSubject.SelectedIndexChanged
        FillLessons()
    End Sub

    Private Sub cboDirection_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboDirection.SelectedIndexChanged, cboMode.SelectedIndexChanged
        FillLessons()
    End Sub

    Private Sub miLearn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miLearn.Click
        If lstLesson.SelectedIndex < 0 Then
            MessageBox.Show("Bitte wählen Sie eine Lektion.", ErrorHandling2.ErrorReporter.ApplicationTitle)
            Exit Sub
        End If
        _dataStore.SetStartupMode(CType(cboDirection.SelectedIndex, Items.ItemKind))
        SetLearnMode()
        _dataStore.SetCurrentBinding(_lessons(lstLesson.SelectedIndex))
        _selection = Global.Layout.Alignment.Accept
        Me.Close()
    End Sub

    Private Sub miBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miBack.Click
        _selection = Global.Layout.Alignment.None
        Me.Close()
    End Sub

End Class
End Namespace
