' Holds a cursor starting at -1, a count, a byte buffer and text.
Namespace App.Parsing
Friend Class ParserState
    Friend Cursor As Integer = -1
    Friend Count As Integer = 0
    Friend Buffer() As Byte = Nothing
    Friend Content As String = ""
End Class
End Namespace
