' Holds a text string with an integer position, both starting at zero and empty.
Namespace App.Text
Partial Public Class TextBuffer

    Public Position As Integer
    Public Text As String

    Public Sub New()
        ' Position and Text are assigned after Initialize runs, so they end as 0 and "" whatever
        ' Initialize sets.
        Initialize(Me)
        Position = 0
        Text = ""
    End Sub

    Friend Shared Function IsEnabled() As Boolean
        Return True
    End Function

    Friend Shared Function IsDisabled() As Boolean
        Return False
    End Function

End Class
End Namespace
