<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
  Inherits System.Windows.Forms.Form

  'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    Try
      If disposing AndAlso components IsNot Nothing Then
        components.Dispose()
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub
  Friend WithEvents timWait As System.Windows.Forms.Timer

  'Wird vom Windows Form-Designer benötigt.
  Private components As System.ComponentModel.IContainer

  'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
  'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
  'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
    Me.timWait = New System.Windows.Forms.Timer(Me.components)
    Me.timStartPause = New System.Windows.Forms.Timer(Me.components)
    Me.Label1 = New System.Windows.Forms.Label()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.pgbWait = New System.Windows.Forms.ProgressBar()
    Me.SuspendLayout
    '
    'Label1
    '
    Me.Label1.AccessibleDescription = Nothing
    Me.Label1.AccessibleName = Nothing
    resources.ApplyResources(Me.Label1, "Label1")
    Me.Label1.Name = "Label1"
    '
    'Label2
    '
    Me.Label2.AccessibleDescription = Nothing
    Me.Label2.AccessibleName = Nothing
    resources.ApplyResources(Me.Label2, "Label2")
    Me.Label2.Name = "Label2"
    '
    'pgbWait
    '
    Me.pgbWait.AccessibleDescription = Nothing
    Me.pgbWait.AccessibleName = Nothing
    resources.ApplyResources(Me.pgbWait, "pgbWait")
    Me.pgbWait.BackgroundImage = Nothing
    Me.pgbWait.Font = Nothing
    Me.pgbWait.Name = "pgbWait"
    Me.pgbWait.Style = System.Windows.Forms.ProgressBarStyle.Marquee
    '
    'FormMain
    '
    Me.AccessibleDescription = Nothing
    Me.AccessibleName = Nothing
    resources.ApplyResources(Me, "$this")
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.WhiteSmoke
    Me.BackgroundImage = Nothing
    Me.Controls.Add(Me.pgbWait)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.Label1)
    Me.Font = Nothing
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.MaximizeBox = false
    Me.MinimizeBox = false
    Me.Name = "FormMain"
    Me.ResumeLayout(false)

End Sub
  Friend WithEvents timStartPause As System.Windows.Forms.Timer
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents pgbWait As System.Windows.Forms.ProgressBar

End Class
