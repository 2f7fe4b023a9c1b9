' Holds a pair of statement strings, an insert text and a select text, both set by the
' constructor.
Namespace Statements
Friend Class StatementTemplate

    Friend InsertText As String = ""
    Friend SelectText As String = ""

    Friend Sub New(ByVal insertString As String, ByVal selectString As String)
        InsertText = insertString
        SelectText = selectString
    End Sub
End Class
End Namespace
