' Mutable field holder for parsing, visible only inside the assembly.
Imports System.Data.SqlServerCe
Namespace Parsing

    Friend Class ParserState
        Friend State As Integer
        Friend Offset As Integer
        Friend Label As String

        Friend Buffer() As Byte
        Friend Title As String
        Friend Description As String

        Public Sub New()
            ' A new instance starts with State at -1 rather than zero.
            Me.State = -1
            Me.Offset = 0
            Me.Label = ""
            ' Buffer stays Nothing until something assigns it, so code must check it before
            ' indexing.
            Me.Buffer = Nothing
            Me.Title = ""
            Me.Description = ""
        End Sub
    End Class
End Namespace
