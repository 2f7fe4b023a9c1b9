Namespace ErrorDisplay
<CompilerServices.DesignerGenerated()> _
Partial Class ErrorForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtError As System.Windows.Forms.TextBox
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents miClose As System.Windows.Forms.MenuItem

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ErrorForm))
        Me.txtError = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.miClose = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.SuspendLayout()
        '
        'txtError
        '
        resources.ApplyResources(Me.txtError, "txtError")
        Me.txtError.BackColor = System.Drawing.Color.White
        Me.txtError.Name = "txtError"
        Me.txtError.ReadOnly = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(83, 98, 147)
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlLight
        Me.Label1.Name = "Label1"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.miClose)
        Me.MainMenu1.MenuItems.Add(Me.MenuItem1)
        '
        'miClose
        '
        resources.ApplyResources(Me.miClose, "miClose")
        '
        'MenuItem1
        '
        resources.ApplyResources(Me.MenuItem1, "MenuItem1")
        '
        'ErrorForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        resources.ApplyResources(Me, "$this")
        Me.BackColor = System.Drawing.Color.FromArgb(83, 98, 147)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtError)
        Me.Controls.Add(Me.Label1)
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Name = "ErrorForm"
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
