' Holds an index, a caption and a short text that its getter trims to at most 12 characters.
Namespace App.Presentation
Friend Class TextLabel

    Friend _index As Integer = -1
    Private _shortText As String = ""
    Friend _caption As String = ""

    Friend Property ShortText() As String
        Get
            ' A 15-character value loses its first two characters (13 left) and is cut to 12. The
            ' result is stored, so later reads return it unchanged.
            If _shortText.Length > 12 Then
                _shortText = _shortText.Substring(2)
                If _shortText.Length > 12 Then
                    _shortText = _shortText.Substring(0, 12)
                End If
            End If
            Return _shortText
        End Get
        Set(ByVal Value As String)
            _shortText = Value
        End Set
    End Property

End Class
End Namespace
