' Exception for resource failures; each constructor formats its message under the current culture,
' mostly from Strings2 text.
Imports System.Globalization
Imports App.Resources

Namespace App.Errors

	Public Class ResourceException
		Inherits Exception

		Friend Sub New()
			Me.New(CType(Nothing, Exception))
		End Sub

		Friend Sub New(ByVal InnerException As Exception)
			MyBase.New(String.Format(CultureInfo.CurrentCulture, Strings2.ResourceExceptionMessage()), InnerException)
		End Sub

		Friend Sub New(ByVal DirectoryName As String)
			MyBase.New(String.Format(CultureInfo.CurrentCulture, Strings2.ResourceExceptionDirectoryMessage(), DirectoryName))
		End Sub

		''' <summary>
		''' Message is the format string with no arguments, so a literal brace in it must be doubled
		''' or String.Format throws.
		''' </summary>
		Friend Sub New(ByVal Message As String, ByVal InnerException As Exception)
			MyBase.New(String.Format(CultureInfo.CurrentCulture, Message), InnerException)
		End Sub
	End Class

End Namespace
