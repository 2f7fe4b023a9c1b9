Namespace Flashcards4
''' <summary>
''' The extras menu: subjects, lessons, browse cards, options; back returns to the start.
''' </summary>
Public Class HomeForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmdSubjects As System.Windows.Forms.Button
    Friend WithEvents cmdLessons As System.Windows.Forms.Button
    Friend WithEvents cmdBrowse As System.Windows.Forms.Button
    Friend WithEvents cmdOptions As System.Windows.Forms.Button
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents miBack As System.Windows.Forms.MenuItem

    Private _dataStore As Interop.DataOperations
    ''' <summary>
    ''' Starts as None, so GetScreenControl returns None until a button or the back item stores
    ''' another value.
    ''' </summary>
    Private _result As Rendering.ColorScheme = Rendering.ColorScheme.None

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.cmdSubjects = New System.Windows.Forms.Button()
        Me.cmdLessons = New System.Windows.Forms.Button()
        Me.cmdBrowse = New System.Windows.Forms.Button()
        Me.cmdOptions = New System.Windows.Forms.Button()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.miBack = New System.Windows.Forms.MenuItem()
        Me.SuspendLayout()
        '
        'cmdSubjects
        '
        Me.cmdSubjects.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdSubjects.Location = New System.Drawing.Point(8, 20)
        Me.cmdSubjects.Size = New System.Drawing.Size(224, 32)
        Me.cmdSubjects.Text = "Fächer"
        '
        'cmdLessons
        '
        Me.cmdLessons.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdLessons.Location = New System.Drawing.Point(8, 62)
        Me.cmdLessons.Size = New System.Drawing.Size(224, 32)
        Me.cmdLessons.Text = "Lektionen"
        '
        'cmdBrowse
        '
        Me.cmdBrowse.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdBrowse.Location = New System.Drawing.Point(8, 104)
        Me.cmdBrowse.Size = New System.Drawing.Size(224, 32)
        Me.cmdBrowse.Text = "Karten durchsehen"
        '
        'cmdOptions
        '
        Me.cmdOptions.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdOptions.Location = New System.Drawing.Point(8, 146)
        Me.cmdOptions.Size = New System.Drawing.Size(224, 32)
        Me.cmdOptions.Text = "Optionen"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.miBack)
        Me.miBack.Text = "Zurück"
        '
        'HomeForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = ErrorHandling2.ErrorReporter.GetFormBackColor()
        Me.Menu = Me.MainMenu1
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdSubjects)
        Me.Controls.Add(Me.cmdLessons)
        Me.Controls.Add(Me.cmdBrowse)
        Me.Controls.Add(Me.cmdOptions)
        Me.MinimizeBox = False
        Me.Text = ErrorHandling2.ErrorReporter.FormTitle()
        Me.ResumeLayout(False)
    End Sub

    Friend Sub SetStudyStore(ByVal dataStore As Interop.DataOperations)
        _dataStore = dataStore
    End Sub

    ''' <summary>
    ''' The screen results share one numbering; ViewHost reads this one as a Rendering.ColorScheme.
    ''' </summary>
    Friend Function GetScreenControl() As Errors3.ErrorCode
        ' The conversion keeps the number unchanged, so the result only means something to a
        ' caller that shares this numbering.
        Return CType(_result, Errors3.ErrorCode)
    End Function

    ''' <summary>
    ''' The result is stored before Close, so it is already set when the form has closed and the
    ''' caller reads it.
    ''' </summary>
    Private Sub Leave(ByVal result As Rendering.ColorScheme)
        _result = result
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each button stores a different value and closes the form: Subjects stores Edit, Lessons
    ''' Export, Browse Import and Options Confirm.
    ''' </summary>
    Private Sub cmdSubjects_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSubjects.Click
        Leave(Rendering.ColorScheme.Edit)
    End Sub

    Private Sub cmdLessons_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdLessons.Click
        Leave(Rendering.ColorScheme.Export)
    End Sub

    Private Sub cmdBrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdBrowse.Click
        Leave(Rendering.ColorScheme.Import)
    End Sub

    Private Sub cmdOptions_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOptions.Click
        Leave(Rendering.ColorScheme.Confirm)
    End Sub

    ''' <summary>
    ''' Back stores None, the starting value, so it cannot be told apart from a form that closed
    ''' before any choice.
    ''' </summary>
    Private Sub miBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miBack.Click
        Leave(Rendering.ColorScheme.None)
    End Sub

End Class
End Namespace
