Namespace ErrorViewer
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents txtError As System.Windows.Forms.TextBox
    Friend WithEvents miClose As System.Windows.Forms.MainMenu

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.miClose = New System.Windows.Forms.MainMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.txtError = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'miClose
        '
        Me.miClose.MenuItems.Add(Me.MenuItem1)
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = ""
        '
        'txtError
        '
        Me.txtError.Anchor = ((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right))
        Me.txtError.Font = New System.Drawing.Font(Utilities.DecodeBase64Text("TgBpAG4AYQA="), 10.0!, System.Drawing.FontStyle.Regular)
        Me.txtError.Location = New System.Drawing.Point(0, 2)
        Me.txtError.Multiline = True
        Me.txtError.Name = Utilities.DecodeBase64Text("dAB4AHQARQByAHIAbwByAA==")
        Me.txtError.Size = New System.Drawing.Size(176, 177)
        Me.txtError.TabIndex = 1
        Me.txtError.Text = Utilities.DecodeBase64Text("VABlAHgAdABCAG8AeAAxAA==")
        '
        'All_Views_Mcf
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(183, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(176, 180)
        Me.Controls.Add(Me.txtError)
        Me.Menu = Me.miClose
        Me.Name = Utilities.DecodeBase64Text("RgBvAHIAbQBFAHIAcgBvAHIA")
        Me.Text = "All_Views_Mcf"
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
