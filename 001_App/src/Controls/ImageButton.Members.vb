Namespace Controls
Partial Public Class ImageButton
    ''' <summary>
    ''' Passes straight to the inherited Enabled property, which GetEnabled reads back.
    ''' </summary>
    Public Sub SetEnabled(ByVal value As Boolean)
        Me.Enabled = value
    End Sub

    Public Function GetEnabled() As Boolean
        Return Me.Enabled
    End Function
End Class
End Namespace
