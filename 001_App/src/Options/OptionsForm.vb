Namespace Options
''' <summary>
''' The options of the settings file: font sizes of question and answer, show pictures and play
''' sounds at once, and the two hardware keys (1 to 6). Saving writes them into the settings table,
''' lets the data store read them again and writes the settings file.
''' </summary>
Public Class OptionsForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblQuestionFont As System.Windows.Forms.Label
    Friend WithEvents nudQuestionFont As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblAnswerFont As System.Windows.Forms.Label
    Friend WithEvents nudAnswerFont As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkPicture As System.Windows.Forms.CheckBox
    Friend WithEvents chkSound As System.Windows.Forms.CheckBox
    Friend WithEvents lblKeyLeft As System.Windows.Forms.Label
    Friend WithEvents nudKeyLeft As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblKeyRight As System.Windows.Forms.Label
    Friend WithEvents nudKeyRight As System.Windows.Forms.NumericUpDown
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents miBack As System.Windows.Forms.MenuItem
    Friend WithEvents miSave As System.Windows.Forms.MenuItem

    ''' <summary>
    ''' Set by SetSettingsStore, which has to run before saving, because miSave_Click reads the
    ''' settings table through it outside the Try.
    ''' </summary>
    Private _settingsStore As Interop.DataOperations

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.lblQuestionFont = New System.Windows.Forms.Label()
        Me.nudQuestionFont = New System.Windows.Forms.NumericUpDown()
        Me.lblAnswerFont = New System.Windows.Forms.Label()
        Me.nudAnswerFont = New System.Windows.Forms.NumericUpDown()
        Me.chkPicture = New System.Windows.Forms.CheckBox()
        Me.chkSound = New System.Windows.Forms.CheckBox()
        Me.lblKeyLeft = New System.Windows.Forms.Label()
        Me.nudKeyLeft = New System.Windows.Forms.NumericUpDown()
        Me.lblKeyRight = New System.Windows.Forms.Label()
        Me.nudKeyRight = New System.Windows.Forms.NumericUpDown()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.miBack = New System.Windows.Forms.MenuItem()
        Me.miSave = New System.Windows.Forms.MenuItem()
        Me.SuspendLayout()
        '
        'lblQuestionFont
        '
        Me.lblQuestionFont.ForeColor = System.Drawing.Color.White
        Me.lblQuestionFont.Location = New System.Drawing.Point(8, 12)
        Me.lblQuestionFont.Size = New System.Drawing.Size(150, 20)
        Me.lblQuestionFont.Text = "Schriftgröße Frage"
        '
        'nudQuestionFont
        '
        Me.nudQuestionFont.Location = New System.Drawing.Point(168, 10)
        Me.nudQuestionFont.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.nudQuestionFont.Minimum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.nudQuestionFont.Size = New System.Drawing.Size(64, 22)
        Me.nudQuestionFont.Value = New Decimal(New Integer() {9, 0, 0, 0})
        '
        'lblAnswerFont
        '
        Me.lblAnswerFont.ForeColor = System.Drawing.Color.White
        Me.lblAnswerFont.Location = New System.Drawing.Point(8, 42)
        Me.lblAnswerFont.Size = New System.Drawing.Size(150, 20)
        Me.lblAnswerFont.Text = "Schriftgröße Antwort"
        '
        'nudAnswerFont
        '
        Me.nudAnswerFont.Location = New System.Drawing.Point(168, 40)
        Me.nudAnswerFont.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.nudAnswerFont.Minimum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.nudAnswerFont.Size = New System.Drawing.Size(64, 22)
        Me.nudAnswerFont.Value = New Decimal(New Integer() {9, 0, 0, 0})
        '
        'chkPicture
        '
        Me.chkPicture.ForeColor = System.Drawing.Color.White
        Me.chkPicture.Location = New System.Drawing.Point(8, 74)
        Me.chkPicture.Size = New System.Drawing.Size(224, 22)
        Me.chkPicture.Text = "Bilder sofort zeigen"
        '
        'chkSound
        '
        Me.chkSound.ForeColor = System.Drawing.Color.White
        Me.chkSound.Location = New System.Drawing.Point(8, 100)
        Me.chkSound.Size = New System.Drawing.Size(224, 22)
        Me.chkSound.Text = "Töne sofort abspielen"
        '
        'lblKeyLeft
        '
        Me.lblKeyLeft.ForeColor = System.Drawing.Color.White
        Me.lblKeyLeft.Location = New System.Drawing.Point(8, 136)
        Me.lblKeyLeft.Size = New System.Drawing.Size(150, 20)
        Me.lblKeyLeft.Text = "Hardwaretaste links"
        '
        'nudKeyLeft
        '
        Me.nudKeyLeft.Location = New System.Drawing.Point(168, 134)
        Me.nudKeyLeft.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.nudKeyLeft.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudKeyLeft.Size = New System.Drawing.Size(64, 22)
        Me.nudKeyLeft.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblKeyRight
        '
        Me.lblKeyRight.ForeColor = System.Drawing.Color.White
        Me.lblKeyRight.Location = New System.Drawing.Point(8, 166)
        Me.lblKeyRight.Size = New System.Drawing.Size(150, 20)
        Me.lblKeyRight.Text = "Hardwaretaste rechts"
        '
        'nudKeyRight
        '
        Me.nudKeyRight.Location = New System.Drawing.Point(168, 164)
        Me.nudKeyRight.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.nudKeyRight.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudKeyRight.Size = New System.Drawing.Size(64, 22)
        Me.nudKeyRight.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.miBack)
        Me.MainMenu1.MenuItems.Add(Me.miSave)
        Me.miBack.Text = "Zurück"
        Me.miSave.Text = "Speichern"
        '
        'OptionsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = ErrorHandling2.ErrorReporter.GetFormBackColor()
        Me.Menu = Me.MainMenu1
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblQuestionFont)
        Me.Controls.Add(Me.nudQuestionFont)
        Me.Controls.Add(Me.lblAnswerFont)
        Me.Controls.Add(Me.nudAnswerFont)
        Me.Controls.Add(Me.chkPicture)
        Me.Controls.Add(Me.chkSound)
        Me.Controls.Add(Me.lblKeyLeft)
        Me.Controls.Add(Me.nudKeyLeft)
        Me.Controls.Add(Me.lblKeyRight)
        Me.Controls.Add(Me.nudKeyRight)
        Me.MinimizeBox = False
        Me.Text = ErrorHandling2.ErrorReporter.FormTitle()
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Shows the values the data store read from the settings file.
    ''' </summary>
    Friend Sub SetSettingsStore(ByVal settingsStore As Interop.DataOperations)
        _settingsStore = settingsStore
        ' Stored values are clamped to the control's range, e.g. 25 becomes 20 and 3 becomes 6,
        ' because assigning a Value outside Minimum and Maximum would throw.
        nudQuestionFont.Value = Math.Max(nudQuestionFont.Minimum, Math.Min(nudQuestionFont.Maximum, _settingsStore.GetMaxRetries()))
        nudAnswerFont.Value = Math.Max(nudAnswerFont.Minimum, Math.Min(nudAnswerFont.Maximum, _settingsStore.GetPollInterval()))
        chkPicture.Checked = _settingsStore.GetAutoSave()
        chkSound.Checked = _settingsStore.GetBusy()
        ' Both key values come from ProductConfig and are clamped to 1 to 6, e.g. 0 shows as 1 and
        ' 9 as 6.
        nudKeyLeft.Value = Math.Max(1, Math.Min(6, Licensing.ProductConfig.GetMajorVersion()))
        nudKeyRight.Value = Math.Max(1, Math.Min(6, Licensing.ProductConfig.GetMinorVersion()))
    End Sub

    ''' <summary>
    ''' Returns None whether or not the options were saved.
    ''' </summary>
    Friend Function GetPendingResult() As Options2.DisplayMode
        Return Options2.DisplayMode.None
    End Function

    ''' <summary>
    ''' Sets the value of the settings row with this name, adding the row when it is missing.
    ''' </summary>
    Private Sub SetSetting(ByVal table As DataTable, ByVal name As String, ByVal value As String)
        ' Matches on the first column's text and writes the value into the second column; only the
        ' first matching row changes.
        For Each row As DataRow In table.Rows
            If row(0).ToString() = name Then
                row(1) = value
                Exit Sub
            End If
        Next
        ' The row is added by column order, so the table needs the name column first and the value
        ' column second.
        table.Rows.Add(name, value)
    End Sub

    Private Sub miSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miSave.Click
        ' Two equal key numbers are refused before anything is written, and the form stays open.
        If nudKeyLeft.Value = nudKeyRight.Value Then
            MessageBox.Show("Bitte wählen Sie zwei verschiedene Hardwaretasten.", ErrorHandling2.ErrorReporter.ApplicationTitle)
            Exit Sub
        End If
        ' Fetched outside the Try, so an error while getting the table is not logged here.
        Dim table As DataTable = _settingsStore.GetSettingsTable()
        Try
            ' Both font sizes share one value, question first, e.g. 9 and 12 give "9#12".
            SetSetting(table, TextHelpers.DecodeBase64Unicode("UABhAHIAdABpAGEAbABVAHAAZABhAHQAZQA="), CInt(nudQuestionFont.Value) & "#" & CInt(nudAnswerFont.Value))
            ' Check boxes are stored as "1" or "0".
            SetSetting(table, TextHelpers.DecodeBase64Unicode("UABpAGMAQQB1AHQAbwBTAGgAbwB3AA=="), CStr(If(chkPicture.Checked, 1, 0)))
            SetSetting(table, TextHelpers.DecodeBase64Unicode("UwBvAHUAbgBkAEEAdQB0AG8AUABsAGEAeQA="), CStr(If(chkSound.Checked, 1, 0)))
            SetSetting(table, TextHelpers.DecodeBase64Unicode("QgB1AHQAdABvAG4ATABlAGYAdAA="), CStr(CInt(nudKeyLeft.Value)))
            SetSetting(table, TextHelpers.DecodeBase64Unicode("TgBvAG4ATQBhAG4AYQBnAGUAbQBlAG4AdABTAGsA"), CStr(CInt(nudKeyRight.Value)))
            ' The data store reads the table again, as at its start.
            Interop.DataOperations.CloseWrapped(_settingsStore)
            ' After the store is closed, the table's whole DataSet is written to a path joined
            ' from GetSharedState, a decoded string and the settings file name.
            Interop.DataOperations.WriteDataSetXml2(table.DataSet, Interop.DataOperations.ConcatStrings(Interop.DataOperations.GetSharedState(), TextHelpers.DecodeBase64Unicode("XAA="), ErrorHandling2.ErrorReporter.SettingsFileName))
        Catch ex As Exception
            ' Errors are logged, not shown, and rows already changed in the table stay changed.
            ErrorHandling2.ErrorReporter.LogError(Me, ex)
        End Try
        ' The form closes whether or not the write succeeded.
        Me.Close()
    End Sub

    Private Sub miBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miBack.Click
        ' Back closes without touching the settings table.
        Me.Close()
    End Sub

End Class
End Namespace
