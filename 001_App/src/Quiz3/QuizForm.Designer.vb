Namespace Quiz3
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class QuizForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(QuizForm))
        Me.rbQuestion = New System.Windows.Forms.RadioButton
        Me.rbAnswer = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.miClose = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.SuspendLayout()
        resources.ApplyResources(Me.rbQuestion, TextHelpers.DecodeBase64Unicode(""))
        Me.rbQuestion.ForeColor = System.Drawing.Color.White
        Me.rbQuestion.Name = TextHelpers.DecodeBase64Unicode("")
        Me.rbQuestion.TabStop = False
        resources.ApplyResources(Me.rbAnswer, TextHelpers.DecodeBase64Unicode(""))
        Me.rbAnswer.Checked = True
        Me.rbAnswer.ForeColor = System.Drawing.Color.White
        Me.rbAnswer.Name = TextHelpers.DecodeBase64Unicode("")
        resources.ApplyResources(Me.Label1, TextHelpers.DecodeBase64Unicode("TABhAGIAZQBsADEA"))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Name = TextHelpers.DecodeBase64Unicode("TABhAGIAZQBsADEA")
        resources.ApplyResources(Me.Label2, TextHelpers.DecodeBase64Unicode("TABhAGIAZQBsADIA"))
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(83, 98, 147)
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlLight
        Me.Label2.Name = TextHelpers.DecodeBase64Unicode("TABhAGIAZQBsADIA")
        Me.MainMenu1.MenuItems.Add(Me.miClose)
        Me.MainMenu1.MenuItems.Add(Me.MenuItem1)
        resources.ApplyResources(Me.miClose, TextHelpers.DecodeBase64Unicode(""))
        resources.ApplyResources(Me.MenuItem1, TextHelpers.DecodeBase64Unicode("TQBlAG4AdQBJAHQAZQBtADEA"))
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        resources.ApplyResources(Me, TextHelpers.DecodeBase64Unicode(""))
        Me.BackColor = System.Drawing.Color.FromArgb(83, 98, 147)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.rbAnswer)
        Me.Controls.Add(Me.rbQuestion)
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Name = TextHelpers.DecodeBase64Unicode("")
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents rbQuestion As System.Windows.Forms.RadioButton
    Friend WithEvents rbAnswer As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents miClose As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem

End Class
End Namespace
