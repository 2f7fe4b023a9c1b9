' Creates an exception whose message is a resource string formatted with the current culture,
' optionally wrapping an inner exception.
Imports System.Globalization

Namespace Exceptions
Public Class FormattedException
  Inherits Exception

  ' Methods
  Friend Sub New()
    Me.New(Nothing)
  End Sub

  Friend Sub New(ByVal InnerException As Exception)
    MyBase.New(String.Format(CultureInfo.CurrentCulture, App.Resources.Strings2.pex), InnerException)
  End Sub
End Class
End Namespace
