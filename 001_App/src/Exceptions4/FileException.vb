' Builds an exception whose message is formatted from Strings2 under the current culture; the
' file-name constructor inserts the name, while the others wrap an optional inner exception.
Imports App.Resources

Namespace Exceptions4
Public Class FileException : Inherits Exception

    Public Sub New()
        ' Casting Nothing selects the Exception overload, since a bare Nothing would be ambiguous
        ' with the String one.
        Me.New(CType(Nothing, Exception))
    End Sub

    Public Sub New(ByVal InnerException As Exception)
        MyBase.New(
            String.Format(
                System.Globalization.CultureInfo.CurrentCulture,
                Strings2.NotCachedInMemory),
            InnerException)
    End Sub


    Public Sub New(ByVal FileName As String)
        MyBase.New(
            String.Format(
                System.Globalization.CultureInfo.CurrentCulture,
                Strings2.FileNotFound,
                FileName))
    End Sub

End Class
End Namespace
