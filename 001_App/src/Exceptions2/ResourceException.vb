Imports System.Globalization

Namespace Exceptions2
	Public Class ResourceException
		Inherits Exception

		'''<summary>
		'''Initializes a new instance of the <see cref="ResourceException"/> class.
		'''</summary>
		Friend Sub New()
			' The cast picks the Exception overload; bare Nothing would be ambiguous with the
			' String one.
			Me.New(DirectCast(Nothing, Exception))
		End Sub

		'''<summary>
		'''Initializes a new instance of the <see cref="ResourceException"/> class.
		'''</summary>
		'''<param name="InnerException">The inner exception.</param>
		Friend Sub New(ByVal InnerException As Exception)
			' No arguments are passed, so the text must hold no {n} placeholders.
			MyBase.New(String.Format(CultureInfo.CurrentCulture, App.Resources.Strings2.GetText(), New Object() {}), InnerException)
		End Sub

		'''<summary>
		'''Initializes a new instance of the <see cref="ResourceException"/> class.
		'''</summary>
		'''<param name="Message">The message String.</param>
		Friend Sub New(ByVal Message As String)
			MyBase.New(String.Format(CultureInfo.CurrentCulture, Message, New Object() {}))
		End Sub

	End Class
End Namespace
