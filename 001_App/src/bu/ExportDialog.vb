Namespace bu
''' <summary>
''' Manages the lessons of a subject: add, rename, delete. Opened from the extras menu
''' (IncludeOptions), back returns there; else back returns to the screen it came from.
''' </summary>
Public Class ExportDialog
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblSubject As System.Windows.Forms.Label
    Friend WithEvents cboSubject As System.Windows.Forms.ComboBox
    Friend WithEvents lstLesson As System.Windows.Forms.ListBox
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents cmdRename As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents miBack As System.Windows.Forms.MenuItem

    ''' <summary>
    ''' Set by the opener before the dialog is shown, and read only by miBack: True reports Menu,
    ''' False reports Back.
    ''' </summary>
    Friend IncludeOptions As Boolean

    Private _dataStore As Interop.DataOperations
    Private _subjects As SortedList(Of String, Queries.Subject)
    ''' <summary>
    ''' Holds the selected subject's lessons keyed by name and is reloaded by FillLessons. It stays
    ''' Nothing while no subject exists, and the first test in CheckName returns before it is read.
    ''' </summary>
    Private _lessons As SortedList(Of String, App.Settings.AppOptions)
    ''' <summary>
    ''' Stays None unless miBack sets it, so a caller reading GetResult after any other close gets
    ''' None.
    ''' </summary>
    Private _result As Priorities.Priority = Priorities.Priority.None

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.lblSubject = New System.Windows.Forms.Label()
        Me.cboSubject = New System.Windows.Forms.ComboBox()
        Me.lstLesson = New System.Windows.Forms.ListBox()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.cmdRename = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.miBack = New System.Windows.Forms.MenuItem()
        Me.SuspendLayout()
        '
        'lblSubject
        '
        Me.lblSubject.ForeColor = System.Drawing.Color.White
        Me.lblSubject.Location = New System.Drawing.Point(8, 8)
        Me.lblSubject.Size = New System.Drawing.Size(224, 20)
        Me.lblSubject.Text = "Lektionen des Fachs"
        '
        'cboSubject
        '
        Me.cboSubject.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSubject.Location = New System.Drawing.Point(8, 28)
        Me.cboSubject.Size = New System.Drawing.Size(224, 22)
        '
        'lstLesson
        '
        Me.lstLesson.Location = New System.Drawing.Point(8, 56)
        Me.lstLesson.Size = New System.Drawing.Size(224, 114)
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(8, 178)
        Me.txtName.Size = New System.Drawing.Size(224, 22)
        '
        'cmdAdd
        '
        Me.cmdAdd.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdAdd.Location = New System.Drawing.Point(8, 208)
        Me.cmdAdd.Size = New System.Drawing.Size(50, 28)
        Me.cmdAdd.Text = "Neu"
        '
        'cmdRename
        '
        Me.cmdRename.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdRename.Location = New System.Drawing.Point(62, 208)
        Me.cmdRename.Size = New System.Drawing.Size(94, 28)
        Me.cmdRename.Text = "Umbenennen"
        '
        'cmdDelete
        '
        Me.cmdDelete.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdDelete.Location = New System.Drawing.Point(160, 208)
        Me.cmdDelete.Size = New System.Drawing.Size(72, 28)
        Me.cmdDelete.Text = "Löschen"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.miBack)
        Me.miBack.Text = "Zurück"
        '
        'ExportDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = ErrorHandling2.ErrorReporter.GetFormBackColor()
        Me.Menu = Me.MainMenu1
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblSubject)
        Me.Controls.Add(Me.cboSubject)
        Me.Controls.Add(Me.lstLesson)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.cmdRename)
        Me.Controls.Add(Me.cmdDelete)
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
        For Each name As String In _subjects.Keys
            cboSubject.Items.Add(name)
        Next
        If _dataStore.GetCurrentGroup() IsNot Nothing AndAlso _subjects.ContainsKey(_dataStore.GetCurrentGroup().Caption) Then
            ' Setting the selection raises SelectedIndexChanged, which runs FillLessons, so the
            ' lesson list fills as soon as a subject is chosen here; with no subjects, nothing is
            ' selected and the list stays empty.
            cboSubject.SelectedItem = _dataStore.GetCurrentGroup().Caption
        ElseIf cboSubject.Items.Count > 0 Then
            cboSubject.SelectedIndex = 0
        End If
    End Sub

    Friend Function GetResult() As Priorities.Priority
        Return _result
    End Function

    Private Sub FillLessons()
        ' Makes the chosen subject the data store's current group, so GetEntryIndex returns that
        ' subject's lessons and cmdAdd reads its Depth; names are listed in the sorted key order.
        _dataStore.SetCurrentGroup(_subjects(CStr(cboSubject.SelectedItem)))
        _lessons = _dataStore.GetEntryIndex()
        lstLesson.Items.Clear()
        For Each name As String In _lessons.Keys
            lstLesson.Items.Add(name)
        Next
    End Sub

    Private Sub cboSubject_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboSubject.SelectedIndexChanged
        FillLessons()
    End Sub

    Private Sub lstLesson_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstLesson.SelectedIndexChanged
        ' Copies the chosen name into the box, so a rename starts from the old name.
        If lstLesson.SelectedIndex >= 0 Then txtName.Text = CStr(lstLesson.SelectedItem)
    End Sub

    ''' <summary>
    ''' A name is needed, and one the subject's lessons do not hold yet.
    ''' </summary>
    Private Function CheckName() As Boolean
        If cboSubject.SelectedIndex < 0 Then
            MessageBox.Show("Bitte legen Sie zuerst ein Fach an.", ErrorHandling2.ErrorReporter.ApplicationTitle)
            Return False
        End If
        If txtName.Text.Trim().Length = 0 Then
            MessageBox.Show("Bitte geben Sie einen Namen ein.", ErrorHandling2.ErrorReporter.ApplicationTitle)
            Return False
        End If
        ' Compares case-insensitively against every key, including the selected lesson's own name,
        ' so a rename that only changes letter case is refused as a duplicate.
        For Each name As String In _lessons.Keys
            If String.Compare(name, txtName.Text.Trim(), True) = 0 Then
                MessageBox.Show("Diese Lektion gibt es schon.", ErrorHandling2.ErrorReporter.ApplicationTitle)
                Return False
            End If
        Next
        Return True
    End Function

    Private Sub cmdAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAdd.Click
        If Not CheckName() Then Exit Sub
        Dim lesson As New App.Settings.AppOptions()
        lesson.SetLabel(txtName.Text)
        ' The new lesson takes its Port from the current subject's Depth, which FillLessons set
        ' from the combo box.
        lesson.Port = _dataStore.GetCurrentGroup().Depth
        Try
            ' -1: the trial version holds no more lessons.
            If _dataStore.ValidateColumn(lesson) < 0 Then
                MessageBox.Show("Die Testversion erlaubt keine weiteren Lektionen.", ErrorHandling2.ErrorReporter.ApplicationTitle)
            End If
        Catch ex As Exception
            ErrorHandling2.ErrorReporter.LogError(Me, ex)
        End Try
        ' Reloads whether or not the store took the lesson, and any exception is only logged, so
        ' the list shows what the store now holds.
        FillLessons()
        txtName.Text = ""
    End Sub

    Private Sub cmdRename_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdRename.Click
        If lstLesson.SelectedIndex < 0 OrElse Not CheckName() Then Exit Sub
        ' The label is changed on the listed object before the store call; FillLessons then
        ' rebuilds _lessons from the store, so the list shows the names the store holds, even when
        ' the call failed.
        Dim lesson As App.Settings.AppOptions = _lessons(CStr(lstLesson.SelectedItem))
        lesson.SetLabel(txtName.Text)
        Try
            Interop.DataOperations.ContainsEcItem(Interop.DataOperations.ReadAliValue(_dataStore), lesson)
        Catch ex As Exception
            ErrorHandling2.ErrorReporter.LogError(Me, ex)
        End Try
        FillLessons()
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDelete.Click
        If lstLesson.SelectedIndex < 0 Then Exit Sub
        Dim lesson As App.Settings.AppOptions = _lessons(CStr(lstLesson.SelectedItem))
        ' The second button, No, is the default, so accepting the default deletes nothing.
        If MessageBox.Show("Lektion """ & lesson.GetLabel() & """ mit allen Karten löschen?", ErrorHandling2.ErrorReporter.ApplicationTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Exit Sub
        Try
            Interop.DataOperations.HasClItemAt(Interop.DataOperations.ReadAliValue(_dataStore), lesson.Timeout)
            ' Lessons are matched by Timeout, as SelectionDialog matches the current lesson;
            ' clearing the binding leaves no current lesson pointing at the deleted one.
            If _dataStore.GetCurrentBinding() IsNot Nothing AndAlso _dataStore.GetCurrentBinding().Timeout = lesson.Timeout Then _dataStore.SetCurrentBinding(Nothing)
        Catch ex As Exception
            ErrorHandling2.ErrorReporter.LogError(Me, ex)
        End Try
        FillLessons()
        txtName.Text = ""
    End Sub

    Private Sub miBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miBack.Click
        If IncludeOptions Then
            _result = Priorities.Priority.Menu
        Else
            _result = Priorities.Priority.Back
        End If
        Me.Close()
    End Sub

End Class
End Namespace
