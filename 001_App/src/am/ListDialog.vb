Namespace am
''' <summary>
''' The manage menu: enter new cards, the subjects or the lessons; back returns to the start.
''' New cards go into the subject and lesson chosen here, which become the current ones.
''' </summary>
Public Class ListDialog
    Inherits System.Windows.Forms.Form

    Friend WithEvents cboSubject As System.Windows.Forms.ComboBox
    Friend WithEvents cboLesson As System.Windows.Forms.ComboBox
    Friend WithEvents cmdNewCards As System.Windows.Forms.Button
    Friend WithEvents cmdSubjects As System.Windows.Forms.Button
    Friend WithEvents cmdLessons As System.Windows.Forms.Button
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents miBack As System.Windows.Forms.MenuItem

    ''' <summary>
    ''' Assigned in SetDataStore. The selection handlers dereference it, so it must be set before
    ''' any selection change.
    ''' </summary>
    Private _dataStore As Interop.DataOperations
    ''' <summary>
    ''' Starts as None, so closing without pressing a button reports None.
    ''' </summary>
    Private _result As Errors3.ErrorCode = Errors3.ErrorCode.None
    ''' <summary>
    ''' Keyed by name; SortedList keeps the keys ordered, which fixes the order of the combo
    ''' entries.
    ''' </summary>
    Private _subjects As SortedList(Of String, Queries.Subject)
    Private _lessons As SortedList(Of String, App.Settings.AppOptions)

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.cboSubject = New System.Windows.Forms.ComboBox()
        Me.cboLesson = New System.Windows.Forms.ComboBox()
        Me.cmdNewCards = New System.Windows.Forms.Button()
        Me.cmdSubjects = New System.Windows.Forms.Button()
        Me.cmdLessons = New System.Windows.Forms.Button()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.miBack = New System.Windows.Forms.MenuItem()
        Me.SuspendLayout()
        '
        'cboSubject
        '
        Me.cboSubject.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSubject.Location = New System.Drawing.Point(8, 8)
        Me.cboSubject.Size = New System.Drawing.Size(224, 22)
        '
        'cboLesson
        '
        Me.cboLesson.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLesson.Location = New System.Drawing.Point(8, 36)
        Me.cboLesson.Size = New System.Drawing.Size(224, 22)
        '
        'cmdNewCards
        '
        Me.cmdNewCards.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdNewCards.Location = New System.Drawing.Point(8, 64)
        Me.cmdNewCards.Size = New System.Drawing.Size(224, 32)
        Me.cmdNewCards.Text = "Neue Karten eingeben"
        '
        'cmdSubjects
        '
        Me.cmdSubjects.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdSubjects.Location = New System.Drawing.Point(8, 120)
        Me.cmdSubjects.Size = New System.Drawing.Size(224, 32)
        Me.cmdSubjects.Text = "Fächer verwalten"
        '
        'cmdLessons
        '
        Me.cmdLessons.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdLessons.Location = New System.Drawing.Point(8, 162)
        Me.cmdLessons.Size = New System.Drawing.Size(224, 32)
        Me.cmdLessons.Text = "Lektionen verwalten"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.miBack)
        Me.miBack.Text = "Zurück"
        '
        'ListDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = ErrorHandling2.ErrorReporter.GetFormBackColor()
        Me.Menu = Me.MainMenu1
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.ControlBox = False
        Me.Controls.Add(Me.cboSubject)
        Me.Controls.Add(Me.cboLesson)
        Me.Controls.Add(Me.cmdNewCards)
        Me.Controls.Add(Me.cmdSubjects)
        Me.Controls.Add(Me.cmdLessons)
        Me.MinimizeBox = False
        Me.Text = ErrorHandling2.ErrorReporter.FormTitle()
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Lists the subjects of the current user and selects the current subject (else the first).
    ''' </summary>
    Friend Sub SetDataStore(ByVal dataStore As Interop.DataOperations)
        ' _dataStore is assigned first because selecting a subject below raises
        ' cboSubject_SelectedIndexChanged, and that handler uses _dataStore.
        _dataStore = dataStore
        _subjects = _dataStore.GetTables()
        For Each name As String In _subjects.Keys
            cboSubject.Items.Add(name)
        Next
        ' The current group's Caption must be one of the keys. Otherwise the first subject is
        ' taken, and an empty list leaves both combos empty.
        If _dataStore.GetCurrentGroup() IsNot Nothing AndAlso _subjects.ContainsKey(_dataStore.GetCurrentGroup().Caption) Then
            cboSubject.SelectedItem = _dataStore.GetCurrentGroup().Caption
        ElseIf cboSubject.Items.Count > 0 Then
            cboSubject.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Lists the lessons of the chosen subject and selects the current lesson (else the first).
    ''' </summary>
    Private Sub cboSubject_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboSubject.SelectedIndexChanged
        ' The binding is read before SetCurrentGroup is called, so the lesson whose Timeout equals
        ' it can be reselected.
        Dim current As App.Settings.AppOptions = _dataStore.GetCurrentBinding()
        _dataStore.SetCurrentGroup(_subjects(CStr(cboSubject.SelectedItem)))
        _lessons = _dataStore.GetEntryIndex()
        cboLesson.Items.Clear()
        For Each name As String In _lessons.Keys
            cboLesson.Items.Add(name)
            ' If several lessons share that Timeout, the last one listed is selected.
            If current IsNot Nothing AndAlso current.Timeout = _lessons(name).Timeout Then cboLesson.SelectedIndex = cboLesson.Items.Count - 1
        Next
        ' When no lesson matches, the first one is chosen; an empty list stays unselected.
        If cboLesson.SelectedIndex < 0 AndAlso cboLesson.Items.Count > 0 Then cboLesson.SelectedIndex = 0
    End Sub

    Friend Function GetResult() As Errors3.ErrorCode
        Return _result
    End Function

    ''' <summary>
    ''' Leave stores the result for GetResult and then closes the form.
    ''' </summary>
    Private Sub Leave(ByVal result As Errors3.ErrorCode)
        _result = result
        Me.Close()
    End Sub

    Private Sub cmdNewCards_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNewCards.Click
        ' New cards need a lesson; without one, a message is shown and the form stays open.
        If cboLesson.SelectedIndex < 0 Then
            MessageBox.Show("Bitte wählen Sie eine Lektion.", ErrorHandling2.ErrorReporter.ApplicationTitle)
            Exit Sub
        End If
        ' The chosen lesson becomes the current binding before the form closes with Log.
        _dataStore.SetCurrentBinding(_lessons(CStr(cboLesson.SelectedItem)))
        Leave(Errors3.ErrorCode.Log)
    End Sub

    Private Sub cmdSubjects_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSubjects.Click
        ' The subjects button closes with Edit, the lessons button with Export and the back item
        ' with None.
        Leave(Errors3.ErrorCode.Edit)
    End Sub

    Private Sub cmdLessons_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdLessons.Click
        Leave(Errors3.ErrorCode.Export)
    End Sub

    Private Sub miBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miBack.Click
        Leave(Errors3.ErrorCode.None)
    End Sub

End Class
End Namespace
