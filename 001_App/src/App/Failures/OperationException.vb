' Exception whose message always comes from Strings2 resource text, formatted for the current
' culture, optionally wrapping an inner exception.
Imports System.Globalization
Imports App.Resources

Namespace App.Failures

	Public Class OperationException
		Inherits Exception

		Public Sub New()
			Me.New(CType(Nothing, Exception))
		End Sub

		Public Sub New(ByVal InnerException As Exception)
			MyBase.New(String.Format(CultureInfo.CurrentCulture, Strings2.OperationExceptionMessage()), InnerException)
		End Sub
	End Class

End Namespace
