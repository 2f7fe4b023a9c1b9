''' <summary>
''' The 001 name of the text decoder; it is Utilities.DecodeBase64Text.
''' </summary>
Friend Class TextHelpers
    Friend Shared Function DecodeBase64Unicode(ByVal s As String) As String
        Return Utilities.DecodeBase64Text(s)
    End Function
End Class
