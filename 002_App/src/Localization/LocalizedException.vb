' Exception whose constructors are Friend, so only code in the same assembly can raise it. The
' message-taking constructors do not store the caller's text directly: they decode a format
' template with Utilities.DecodeBase64Text and format Message into it with the current culture.
Imports System.Data.SqlServerCe
Namespace Localization

    Public Class LocalizedException
        Inherits System.Exception
        Friend Sub New()
            MyBase.New()
        End Sub
        Friend Sub New( _
                   ByVal Message As String)
            ' The template is decoded again on each construction, and Message is its only format
            ' argument.
            MyBase.New(String.Format( _
                    System.Globalization.CultureInfo.CurrentCulture, _
            Utilities.DecodeBase64Text("SQBuACAAZABlAHIAIABEAGUAbQBvAHYAZQByAHMAaQBvAG4AIABrAPYAbgBuAGUAbgAgAG0AYQB4AGkAbQBhAGwAIAB7ADAAfQBhAG4AZwBlAGwAZQBnAHQAIAB3AGUAcgBkAGUAbgAuAA=="), _
            Message))
        End Sub

        Friend Sub New( _
                   ByVal Message As String, _
                   ByVal InnerException As Exception)
            ' Builds the same message as the single-argument constructor and also keeps
            ' InnerException as the cause.
            MyBase.New(String.Format( _
                    System.Globalization.CultureInfo.CurrentCulture, _
            Utilities.DecodeBase64Text("SQBuACAAZABlAHIAIABEAGUAbQBvAHYAZQByAHMAaQBvAG4AIABrAPYAbgBuAGUAbgAgAG0AYQB4AGkAbQBhAGwAIAB7ADAAfQBhAG4AZwBlAGwAZQBnAHQAIAB3AGUAcgBkAGUAbgAuAA=="), _
            Message), InnerException)
        End Sub
    End Class
End Namespace
