' An exception whose Friend constructors, usable only within this assembly, decode Base64 message
' text through Utilities.DecodeBase64Text and format it with the current culture.
Namespace Faults
Public Class FormattedException
  Inherits Exception

  Friend Sub New()
    MyBase.New(String.Format(Globalization.CultureInfo.CurrentCulture, Utilities.DecodeBase64Text("RABlAHIAIABPAHIAZABuAGUAcgAgAGsAbwBuAG4AdABlACAAbgBpAGMAaAB0ACAAZwBlAGYAdQBuAGQAZQBuACAAdwBlAHIAZABlAG4ALgA=")))
  End Sub

  ''' <summary>
  ''' Uses the same decoded text as the parameterless constructor and keeps the cause as
  ''' InnerException.
  ''' </summary>
  Friend Sub New(ByVal InnerException As Exception)
    MyBase.New(String.Format(Globalization.CultureInfo.CurrentCulture, Utilities.DecodeBase64Text("RABlAHIAIABPAHIAZABuAGUAcgAgAGsAbwBuAG4AdABlACAAbgBpAGMAaAB0ACAAZwBlAGYAdQBuAGQAZQBuACAAdwBlAHIAZABlAG4ALgA=")), InnerException)
  End Sub

  ''' <summary>
  ''' DirectoryName is the only format argument for the decoded template.
  ''' </summary>
  Friend Sub New(ByVal DirectoryName As String)
    MyBase.New(String.Format(Globalization.CultureInfo.CurrentCulture, Utilities.DecodeBase64Text("RABlAHIAIABPAHIAZABuAGUAcgAgACcAewAwAH0AJwAgAGsAbwBuAG4AdABlACAAbgBpAGMAaAB0ACAAZwBlAGYAdQBuAGQAZQBuACAAdwBlAHIAZABlAG4ALgA="), DirectoryName))
  End Sub

  ''' <summary>
  ''' Message is itself the format string, so braces in it must be valid composite-format syntax.
  ''' </summary>
  Friend Sub New(ByVal Message As String, ByVal InnerException As Exception)
    MyBase.New(String.Format(Globalization.CultureInfo.CurrentCulture, Message), InnerException)
  End Sub

End Class
End Namespace
