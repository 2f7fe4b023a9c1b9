' Application exception whose constructors format the message under the current culture before
' handing it, with any inner exception, to System.Exception.
Imports System.Globalization

Namespace App.Exceptions
Public Class AppException
    Inherits System.Exception
    Public Sub New()
        MyBase.New(String.Format(CultureInfo.CurrentCulture, Utilities.DecodeBase64Text("")))
    End Sub

    Public Sub New(ByVal InnerException As System.Exception)
        MyBase.New(String.Format(CultureInfo.CurrentCulture, Utilities.DecodeBase64Text("")), InnerException)
    End Sub

    Public Sub New(ByVal Message As String)
        ' Message is treated as a format string without arguments, so an unmatched brace throws
        ' FormatException.
        MyBase.New(String.Format(CultureInfo.CurrentCulture, Message))
    End Sub

    Public Sub New(ByVal Message As String, ByVal InnerException As System.Exception)
        MyBase.New(String.Format(CultureInfo.CurrentCulture, Message), InnerException)
    End Sub
End Class
End Namespace
