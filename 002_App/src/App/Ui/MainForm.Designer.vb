Namespace App.Ui
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class MainForm
        Inherits System.Windows.Forms.Form

        'Form overrides dispose to clean up the component list.
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If components IsNot Nothing Then
                    components.Dispose()
                End If
            End If
            MyBase.Dispose(disposing)
        End Sub

        'Required by the Windows Form Designer
        Private components As System.ComponentModel.IContainer

        'NOTE: The following procedure is required by the Windows Form Designer
        'It can be modified using the Windows Form Designer.  
        'Do not modify it using the code editor.
        Private MainMenu1 As System.Windows.Forms.MainMenu
        Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
        Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
        Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
        Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar

        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.MainMenu1 = New System.Windows.Forms.MainMenu()
            Me.CheckBox1 = New System.Windows.Forms.CheckBox()
            Me.ComboBox1 = New System.Windows.Forms.ComboBox()
            Me.TextBox1 = New System.Windows.Forms.TextBox()
            Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
            Me.SuspendLayout()
            '
            'CheckBox1
            '
            Me.CheckBox1.Location = New System.Drawing.Point(34, 28)
            Me.CheckBox1.Name = Utilities.DecodeBase64Text("QwBoAGUAYwBrAEIAbwB4ADEA")
            Me.CheckBox1.Size = New System.Drawing.Size(152, 22)
            Me.CheckBox1.TabIndex = 0
            Me.CheckBox1.Text = Utilities.DecodeBase64Text("QwBoAGUAYwBrAEIAbwB4ADEA")
            '
            'ComboBox1
            '
            Me.ComboBox1.Location = New System.Drawing.Point(34, 73)
            Me.ComboBox1.Name = Utilities.DecodeBase64Text("")
            Me.ComboBox1.Size = New System.Drawing.Size(113, 8)
            Me.ComboBox1.TabIndex = 1
            '
            'TextBox1
            '
            Me.TextBox1.Location = New System.Drawing.Point(12, 101)
            Me.TextBox1.Name = Utilities.DecodeBase64Text("VABlAHgAdABCAG8AeAAxAA==")
            Me.TextBox1.Size = New System.Drawing.Size(135, 22)
            Me.TextBox1.TabIndex = 2
            Me.TextBox1.Text = Utilities.DecodeBase64Text("VABlAHgAdABCAG8AeAAxAA==")
            '
            'ProgressBar1
            '
            Me.ProgressBar1.Location = New System.Drawing.Point(13, 146)
            Me.ProgressBar1.Name = Utilities.DecodeBase64Text("UAByAG8AZwByAGUAcwBzAEIAYQByADEA")
            Me.ProgressBar1.Size = New System.Drawing.Size(133, 15)
            '
            'MainForm
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
            Me.AutoScroll = True
            Me.ClientSize = New System.Drawing.Size(176, 173)
            Me.Controls.Add(Me.ProgressBar1)
            Me.Controls.Add(Me.TextBox1)
            Me.Controls.Add(Me.ComboBox1)
            Me.Controls.Add(Me.CheckBox1)
            Me.KeyPreview = True
            Me.Menu = Me.MainMenu1
            Me.Name = "bunumedecem"
            Me.Text = Utilities.DecodeBase64Text("")
            Me.ResumeLayout(False)

        End Sub

    End Class
End Namespace
