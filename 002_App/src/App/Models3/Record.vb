' Plain record with empty text fields, Index starting at -1 and Flags at 1.
Namespace App.Models3
    Public Class Record
        Public Index As Integer = -1
        Public Title As String = ""
        Public Summary As String = ""
        Public Notes As String = ""
        Public Flags As Integer = 1

    End Class
End Namespace
