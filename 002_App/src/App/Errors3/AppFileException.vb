' Defines an exception whose message comes from one fixed Base64 text decoded by
' Utilities.DecodeBase64Text and formatted with String.Format under the current culture. One
' constructor instead takes its format text from the caller.
Namespace App.Errors3
Public Class AppFileException
    Inherits System.Exception

    Public Sub New()
        MyBase.New(String.Format(System.Globalization.CultureInfo.CurrentCulture, Utilities.DecodeBase64Text("RABpAGUAcwBlAHMAIABGAG8AcgBtAGEAdAAgAGQAZQByACAARABhAHQAZQBuAGIAYQBuAGsAIAB3AGkAcgBkACAAdgBvAG4AIABNAGUAbQBvAFMAdABlAHAANgAgAG4AaQBjAGgAdAAgAHUAbgB0AGUAcgBzAHQA/AB0AHoAdAAuAA=="), New Object(-1) {}))
    End Sub

    Public Sub New(ByVal InnerException As System.Exception)
        ' Same fixed text as the parameterless constructor, with the cause kept as InnerException.
        MyBase.New(String.Format(System.Globalization.CultureInfo.CurrentCulture, Utilities.DecodeBase64Text("RABpAGUAcwBlAHMAIABGAG8AcgBtAGEAdAAgAGQAZQByACAARABhAHQAZQBuAGIAYQBuAGsAIAB3AGkAcgBkACAAdgBvAG4AIABNAGUAbQBvAFMAdABlAHAANgAgAG4AaQBjAGgAdAAgAHUAbgB0AGUAcgBzAHQA/AB0AHoAdAAuAA=="), New Object(-1) {}), InnerException)
    End Sub

    Public Sub New(ByVal FileName As String)
        ' FileName is the only format argument, so it shows only where the decoded text has a {0}
        ' placeholder.
        MyBase.New(String.Format(System.Globalization.CultureInfo.CurrentCulture, Utilities.DecodeBase64Text("RABpAGUAcwBlAHMAIABGAG8AcgBtAGEAdAAgAGQAZQByACAARABhAHQAZQBuAGIAYQBuAGsAIAB3AGkAcgBkACAAdgBvAG4AIABNAGUAbQBvAFMAdABlAHAANgAgAG4AaQBjAGgAdAAgAHUAbgB0AGUAcgBzAHQA/AB0AHoAdAAuAA=="), New Object() {FileName}))
    End Sub

    Public Sub New(ByVal Message As String, ByVal InnerException As Exception)
        ' Message itself is the format string with no arguments, so braces in it are read as
        ' format syntax.
        MyBase.New(String.Format(System.Globalization.CultureInfo.CurrentCulture, Message, New Object(-1) {}), InnerException)
    End Sub

End Class
End Namespace
