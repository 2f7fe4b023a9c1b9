' Raises an operation failure whose message is Strings2.OperationMessage formatted under the
' current culture.
Imports App.Resources

Namespace Failures
Public Class OperationException
    Inherits Exception

    Public Sub New()
        MyBase.New(String.Format(System.Globalization.CultureInfo.CurrentCulture, Strings2.OperationMessage))
    End Sub
End Class
End Namespace
