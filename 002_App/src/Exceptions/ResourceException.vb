' An Exception subtype whose four constructors, all limited to the same assembly, either supply
' one fixed built-in message or pass the caller's message through, each optionally wrapping a
' causing exception.
Imports System.Globalization

Namespace Exceptions
Public Class ResourceException
    Inherits Exception

#Region " Declarations "

    Friend Sub New()
        MyBase.New(String.Format(CultureInfo.CurrentCulture, Utilities.DecodeBase64Text("QgBlAGkAbQAgAEwAYQBkAGUAbgAgAGQAZQBzACAAQgBpAGwAZABlAHMAIABpAHMAdAAgAGUAaQBuACAAdQBuAGUAcgB3AGEAcgB0AGUAdABlAHIAIABGAGUAaABsAGUAcgAgAGEAdQBmAGcAZQB0AHIAZQB0AGUAbgAuAA==")))
    End Sub

    Friend Sub New(ByVal InnerException As Exception)
        MyBase.New(String.Format(CultureInfo.CurrentCulture, Utilities.DecodeBase64Text("QgBlAGkAbQAgAEwAYQBkAGUAbgAgAGQAZQBzACAAQgBpAGwAZABlAHMAIABpAHMAdAAgAGUAaQBuACAAdQBuAGUAcgB3AGEAcgB0AGUAdABlAHIAIABGAGUAaABsAGUAcgAgAGEAdQBmAGcAZQB0AHIAZQB0AGUAbgAuAA==")), InnerException)
    End Sub

    ''' <summary>
    ''' Message is treated as a composite format string with no arguments, so literal braces must be
    ''' doubled or String.Format throws FormatException.
    ''' </summary>
    Friend Sub New(ByVal Message As String)
        MyBase.New(String.Format(CultureInfo.CurrentCulture, Message))
    End Sub

    Friend Sub New(ByVal Message As String, ByVal InnerException As Exception)
        MyBase.New(String.Format(CultureInfo.CurrentCulture, Message), InnerException)
    End Sub

#End Region

End Class
End Namespace
