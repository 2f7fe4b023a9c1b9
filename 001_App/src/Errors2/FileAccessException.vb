' Builds file-access exceptions whose messages come from Strings2 resources formatted with the
' current culture; the parameterless form delegates to the inner-exception form.
Imports App.Resources

Namespace Errors2
Public Class FileAccessException
    Inherits Exception

    Public Sub New()
        ' Casting Nothing to Exception picks the inner-exception overload, since a bare Nothing
        ' would match the String overload as well.
        MyClass.New(CType(Nothing, Exception))
    End Sub

    Public Sub New(ByVal InnerException As Exception)
        MyBase.New(String.Format(System.Globalization.CultureInfo.CurrentCulture, Strings2.FileAccessMessage), InnerException)
    End Sub

    Public Sub New(ByVal FileName As String)
        MyBase.New(String.Format(System.Globalization.CultureInfo.CurrentCulture, Strings2.FileAccessFileMessage, FileName))
    End Sub

    Public Sub New(ByVal Message As String, ByVal InnerException As Exception)
        MyBase.New(String.Format(System.Globalization.CultureInfo.CurrentCulture, Message), InnerException)
    End Sub
End Class
End Namespace
