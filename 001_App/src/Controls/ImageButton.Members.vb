Namespace Controls
Partial Public Class ImageButton
    Public Sub SetEnabled(ByVal value As Boolean)
        Me.Enabled = value
    End Sub
End Class
End Namespace
