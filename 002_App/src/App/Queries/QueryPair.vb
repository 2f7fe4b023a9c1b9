' Holds an insert and a select statement, set together by the constructor and defaulting to empty.
Namespace App.Queries

Friend Class QueryPair

    Friend InsertStatement As String = ""
    Friend SelectStatement As String = ""

    Friend Sub New(ByVal insertString As String, ByVal selectString As String)
        InsertStatement = insertString

        SelectStatement = selectString
    End Sub
End Class
End Namespace
