Namespace am
''' <summary>
''' The manage menu: enter new cards, the subjects or the lessons; back returns to the start.
''' </summary>
Public Class ListDialog
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmdNewCards As System.Windows.Forms.Button
    Friend WithEvents cmdSubjects As System.Windows.Forms.Button
    Friend WithEvents cmdLessons As System.Windows.Forms.Button
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents miBack As System.Windows.Forms.MenuItem

    Private _dataStore As Interop.DataOperations
    Private _result As Errors3.ErrorCode = Errors3.ErrorCode.None

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.cmdNewCards = New System.Windows.Forms.Button()
        Me.cmdSubjects = New System.Windows.Forms.Button()
        Me.cmdLessons = New System.Windows.Forms.Button()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.miBack = New System.Windows.Forms.MenuItem()
        Me.SuspendLayout()
        '
        'cmdNewCards
        '
        Me.cmdNewCards.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdNewCards.Location = New System.Drawing.Point(8, 20)
        Me.cmdNewCards.Size = New System.Drawing.Size(224, 32)
        Me.cmdNewCards.Text = "Neue Karten eingeben"
        '
        'cmdSubjects
        '
        Me.cmdSubjects.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdSubjects.Location = New System.Drawing.Point(8, 62)
        Me.cmdSubjects.Size = New System.Drawing.Size(224, 32)
        Me.cmdSubjects.Text = "Fächer verwalten"
        '
        'cmdLessons
        '
        Me.cmdLessons.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdLessons.Location = New System.Drawing.Point(8, 104)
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
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdNewCards)
        Me.Controls.Add(Me.cmdSubjects)
        Me.Controls.Add(Me.cmdLessons)
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Text = ErrorHandling2.ErrorReporter.FormTitle()
        Me.ResumeLayout(False)
    End Sub

    Friend Sub SetDataStore(ByVal dataStore As Interop.DataOperations)
        _dataStore = dataStore
    End Sub

    Friend Function GetResult() As Errors3.ErrorCode
        Return _result
    End Function

    Private Sub Leave(ByVal result As Errors3.ErrorCode)
        _result = result
        Me.Close()
    End Sub

    Private Sub cmdNewCards_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNewCards.Click
        Leave(Errors3.ErrorCode.Log)
    End Sub

    Private Sub cmdSubjects_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSubjects.Click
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
