Namespace LessonApp
''' <summary>
''' The start screen: choose the user, then learn, manage, the extras, the backup or close. The
''' result carries the user and the direction the navigation loop takes next.
''' </summary>
Public Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblUser As System.Windows.Forms.Label
    Friend WithEvents lstUser As System.Windows.Forms.ListBox
    Friend WithEvents txtNewUser As System.Windows.Forms.TextBox
    Friend WithEvents cmdNewUser As System.Windows.Forms.Button
    Friend WithEvents cmdLearn As System.Windows.Forms.Button
    Friend WithEvents cmdManage As System.Windows.Forms.Button
    Friend WithEvents cmdExtras As System.Windows.Forms.Button
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents miClose As System.Windows.Forms.MenuItem
    Friend WithEvents miMenu As System.Windows.Forms.MenuItem
    Friend WithEvents miBackup As System.Windows.Forms.MenuItem

    ''' <summary>
    ''' Set only by SetPlayer, which has to run before the form is used, because FillUsers and
    ''' cmdNewUser_Click both call through it.
    ''' </summary>
    Private _dataStore As Interop.DataOperations
    ''' <summary>
    ''' Maps each user's Title to its record. FillUsers rebuilds it every time, so the list box
    ''' shows exactly these keys, and Leave can look a user up by the selected text.
    ''' </summary>
    Private _users As SortedList(Of String, App.Reporting.ReportDocument)
    ''' <summary>
    ''' The result object that GetSession hands back. Leave fills the chosen user into bov and the
    ''' next direction into bou.
    ''' </summary>
    Private _session As New c.ImportResult

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Until Leave sets a direction, the result says Close.
        _session.bou = Navigation.Direction.Close
    End Sub

    Private Sub InitializeComponent()
        Me.lblUser = New System.Windows.Forms.Label()
        Me.lstUser = New System.Windows.Forms.ListBox()
        Me.txtNewUser = New System.Windows.Forms.TextBox()
        Me.cmdNewUser = New System.Windows.Forms.Button()
        Me.cmdLearn = New System.Windows.Forms.Button()
        Me.cmdManage = New System.Windows.Forms.Button()
        Me.cmdExtras = New System.Windows.Forms.Button()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.miClose = New System.Windows.Forms.MenuItem()
        Me.miMenu = New System.Windows.Forms.MenuItem()
        Me.miBackup = New System.Windows.Forms.MenuItem()
        Me.SuspendLayout()
        '
        'lblUser
        '
        Me.lblUser.ForeColor = System.Drawing.Color.White
        Me.lblUser.Location = New System.Drawing.Point(8, 8)
        Me.lblUser.Size = New System.Drawing.Size(224, 20)
        Me.lblUser.Text = "Benutzer"
        '
        'lstUser
        '
        Me.lstUser.Location = New System.Drawing.Point(8, 28)
        Me.lstUser.Size = New System.Drawing.Size(224, 96)
        '
        'txtNewUser
        '
        Me.txtNewUser.Location = New System.Drawing.Point(8, 128)
        Me.txtNewUser.Size = New System.Drawing.Size(150, 22)
        '
        'cmdNewUser
        '
        Me.cmdNewUser.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdNewUser.Location = New System.Drawing.Point(162, 126)
        Me.cmdNewUser.Size = New System.Drawing.Size(70, 26)
        Me.cmdNewUser.Text = "Neu"
        '
        'cmdLearn
        '
        Me.cmdLearn.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdLearn.Location = New System.Drawing.Point(8, 158)
        Me.cmdLearn.Size = New System.Drawing.Size(224, 28)
        Me.cmdLearn.Text = "Lernen"
        '
        'cmdManage
        '
        Me.cmdManage.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdManage.Location = New System.Drawing.Point(8, 192)
        Me.cmdManage.Size = New System.Drawing.Size(224, 28)
        Me.cmdManage.Text = "Verwalten"
        '
        'cmdExtras
        '
        Me.cmdExtras.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdExtras.Location = New System.Drawing.Point(8, 226)
        Me.cmdExtras.Size = New System.Drawing.Size(224, 28)
        Me.cmdExtras.Text = "Extras"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.miClose)
        Me.MainMenu1.MenuItems.Add(Me.miMenu)
        Me.miClose.Text = "Beenden"
        Me.miMenu.Text = "Menü"
        Me.miMenu.MenuItems.Add(Me.miBackup)
        Me.miBackup.Text = "Datensicherung"
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = ErrorHandling2.ErrorReporter.GetFormBackColor()
        Me.Menu = Me.MainMenu1
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblUser)
        Me.Controls.Add(Me.lstUser)
        Me.Controls.Add(Me.txtNewUser)
        Me.Controls.Add(Me.cmdNewUser)
        Me.Controls.Add(Me.cmdLearn)
        Me.Controls.Add(Me.cmdManage)
        Me.Controls.Add(Me.cmdExtras)
        Me.MinimizeBox = False
        Me.Text = ErrorHandling2.ErrorReporter.FormTitle()
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Lists the users and selects the current one (else the first).
    ''' </summary>
    Friend Sub SetPlayer(ByVal dataStore As Interop.DataOperations)
        _dataStore = dataStore
        ' The store's current item is passed on, so that user is preselected when its Title is one
        ' of the keys.
        FillUsers(_dataStore.GetCurrentItem())
    End Sub

    Private Sub FillUsers(ByVal selected As App.Reporting.ReportDocument)
        ' The records come back as a SortedList, so the names are added in sorted key order.
        _users = _dataStore.GetRecords()
        lstUser.Items.Clear()
        For Each name As String In _users.Keys
            lstUser.Items.Add(name)
        Next
        ' The match is made on Title, so a record whose Title is not a key falls back to the first
        ' entry.
        If selected IsNot Nothing AndAlso _users.ContainsKey(selected.Title) Then
            lstUser.SelectedItem = selected.Title
        ElseIf lstUser.Items.Count > 0 Then
            lstUser.SelectedIndex = 0
        End If
    End Sub

    Friend Function GetSession() As c.ImportResult
        ' Returns the same instance every time; read it after the form has closed to get the user
        ' and the direction.
        Return _session
    End Function

    ''' <summary>
    ''' Closes with the chosen user and the next direction; every direction but Close needs a user.
    ''' </summary>
    Private Sub Leave(ByVal direction As Navigation.Direction)
        ' With a selection, the user is stored for every direction, Close included. With none,
        ' Close still goes ahead and bov keeps its previous value.
        If lstUser.SelectedIndex >= 0 Then
            _session.bov = _users(CStr(lstUser.SelectedItem))
        ElseIf direction <> Navigation.Direction.Close Then
            MessageBox.Show("Bitte wählen Sie einen Benutzer.", ErrorHandling2.ErrorReporter.ApplicationTitle)
            Exit Sub
        End If
        ' This is set only after the user check passes, so a refused click leaves the result
        ' unchanged.
        _session.bou = direction
        Me.Close()
    End Sub

    ''' <summary>
    ''' Adds a user of the typed name (an empty database has none) and selects it.
    ''' </summary>
    Private Sub cmdNewUser_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNewUser.Click
        ' A name of only spaces counts as empty, and AddUser gets the trimmed text.
        If txtNewUser.Text.Trim().Length = 0 Then
            MessageBox.Show("Bitte geben Sie einen Namen ein.", ErrorHandling2.ErrorReporter.ApplicationTitle)
            Exit Sub
        End If
        Dim user As App.Reporting.ReportDocument = _dataStore.AddUser(txtNewUser.Text.Trim())
        ' AddUser answers Nothing for a name it already has; the typed text stays in the box so it
        ' can be edited.
        If user Is Nothing Then
            MessageBox.Show("Diesen Benutzer gibt es schon.", ErrorHandling2.ErrorReporter.ApplicationTitle)
            Exit Sub
        End If
        txtNewUser.Text = ""
        ' Refilling from the store puts the new user in its sorted place and makes it the
        ' selection.
        FillUsers(user)
    End Sub

    Private Sub cmdLearn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdLearn.Click
        Leave(Navigation.Direction.Selection)
    End Sub

    Private Sub cmdManage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdManage.Click
        Leave(Navigation.Direction.List)
    End Sub

    Private Sub cmdExtras_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdExtras.Click
        Leave(Navigation.Direction.Summary)
    End Sub

    Private Sub miBackup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miBackup.Click
        Leave(Navigation.Direction.Backup)
    End Sub

    ''' <summary>
    ''' Close is the one direction that passes Leave without a selected user.
    ''' </summary>
    Private Sub miClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miClose.Click
        Leave(Navigation.Direction.Close)
    End Sub

End Class
End Namespace
