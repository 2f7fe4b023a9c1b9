' Keeps a state index, a summary and a display text, and returns the display text clipped to at
' most 12 characters. The clipping uses the shared Substring and length helpers below. The
' constructor passes the new instance to Initialize before setting the field defaults.
Namespace Labels
Partial Friend Class LabelHolder

    Friend StateIndex As Integer
    Private displayText As String
    Friend Summary As String

    Public Sub New()
        Initialize(Me)
        ' The index starts at -1 and both texts start empty.
        StateIndex = -1
        displayText = ""
        Summary = ""
    End Sub

    Friend Function GetDisplayText() As String
        ' Text over 12 characters first loses its first two, then is cut to 12 if still too long.
        ' A 15-character value becomes 13 and then 12, while a 13-character value ends at 11. The
        ' shortened text is stored back into the field.
        If GetLength(displayText) > 12 Then
            displayText = CStr(SkipChars(displayText, 2))
            If GetLength(displayText) > 12 Then
                displayText = CStr(TakeChars(displayText, 0, 12))
            End If
        End If
        Return displayText
    End Function

    Friend Sub SetDisplayText(ByVal value As String)
        displayText = value
    End Sub

    Friend Shared Function GetLength(ByVal text As Object) As Integer
        Return DirectCast(text, String).Length
    End Function

    Friend Shared Function SkipChars(ByVal text As Object, ByVal count As Integer) As Object
        ' Substring throws ArgumentOutOfRangeException when count exceeds the length.
        Return DirectCast(text, String).Substring(count)
    End Function

    Friend Shared Function TakeChars(ByVal text As Object, ByVal start As Integer, ByVal length As Integer) As Object
        ' start plus length must not exceed the text length.
        Return DirectCast(text, String).Substring(start, length)
    End Function

    Friend Shared Function FlagTrueOne() As Boolean
        Return True
    End Function

    Friend Shared Function FlagFalseOne() As Boolean
        Return False
    End Function

    Friend Shared Function FlagTrueTwo() As Boolean
        Return True
    End Function

    Friend Shared Function FlagFalseTwo() As Boolean
        Return False
    End Function

    Friend Shared Function FlagTrueThree() As Boolean
        Return True
    End Function

    Friend Shared Function FlagFalseThree() As Boolean
        Return False
    End Function

End Class
End Namespace
