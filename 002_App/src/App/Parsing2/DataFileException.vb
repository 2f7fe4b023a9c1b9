' Defines an exception whose constructors all build their message through String.Format under the
' current culture. Only the FileName overload is Public; the other three are Friend.
Namespace App.Parsing2
    Public Class DataFileException
        Inherits System.Exception

        Friend Sub New()
            MyBase.New(System.String.Format(System.Globalization.CultureInfo.CurrentCulture, Utilities.DecodeBase64Text("")))
        End Sub

        Friend Sub New(ByVal InnerException As System.Exception)
            MyBase.New(System.String.Format(System.Globalization.CultureInfo.CurrentCulture, Utilities.DecodeBase64Text("")), InnerException)
        End Sub

        ''' <summary>
        ''' FileName is the single format argument for the decoded template.
        ''' </summary>
        Public Sub New(ByVal FileName As String)
            MyBase.New(System.String.Format(System.Globalization.CultureInfo.CurrentCulture, Utilities.DecodeBase64Text("RABpAGUAIABEAGEAdABlAGkAIAB7ADAAfQAgAGsAbwBuAG4AdABlACAAbgBpAGMAaAB0ACAAZQByAHoAZQB1AGcAdAAgAHcAZQByAGQAZQBuAC4A"), FileName))
        End Sub

        ''' <summary>
        ''' Message itself is the format string and no arguments are given, so it must contain no
        ''' unescaped braces or String.Format raises a FormatException.
        ''' </summary>
        Friend Sub New(ByVal Message As String, ByVal InnerException As System.Exception)
            MyBase.New(System.String.Format(System.Globalization.CultureInfo.CurrentCulture, Message), InnerException)
        End Sub

    End Class
End Namespace
