Namespace Views
Partial Class ImageViewerForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImageViewerForm))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject(TextHelpers.DecodeBase64Unicode("UABpAGMAdAB1AHIAZQBCAG8AeAAxAC4ASQBtAGEAZwBlAA==")), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = TextHelpers.DecodeBase64Unicode("UABpAGMAdAB1AHIAZQBCAG8AeAAxAA==")
        Me.PictureBox1.Size = New System.Drawing.Size(240, 294)
        '
        'ImageViewerForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(240, 294)
        Me.ControlBox = False
        Me.Controls.Add(Me.PictureBox1)
        Me.MinimizeBox = False
        Me.Name = TextHelpers.DecodeBase64Unicode("RgBvAHIAbQBCAGEAcwBlAA==")
        Me.Text = TextHelpers.DecodeBase64Unicode("RgBvAHIAbQBCAGEAcwBlAA==")
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
