' Defines an exception whose four public constructors format their message under the current
' culture. The message is a fixed decoded text, with or without an inner exception, a decoded
' template filled with a file name, or a message supplied by the caller.
Namespace App.Storage2
    Public Class FileAccessException
        Inherits System.Exception

        Public Sub New()
            MyBase.New(System.String.Format(System.Globalization.CultureInfo.CurrentCulture, Utilities.DecodeBase64Text("RABpAGUAIABhAG4AZwBlAGcAZQBiAGUAbgBlACAARABhAHQAZQBpACAAawBvAG4AbgB0AGUAIABuAGkAYwBoAHQAIABnAGUAZgB1AG4AZABlAG4AIAB3AGUAcgBkAGUAbgAuAA==")))
        End Sub

        ''' <summary>
        ''' This constructor uses the same decoded text as the parameterless one, so the two must be
        ''' changed together.
        ''' </summary>
        Public Sub New(ByVal InnerException As System.Exception)
            MyBase.New(System.String.Format(System.Globalization.CultureInfo.CurrentCulture, Utilities.DecodeBase64Text("RABpAGUAIABhAG4AZwBlAGcAZQBiAGUAbgBlACAARABhAHQAZQBpACAAawBvAG4AbgB0AGUAIABuAGkAYwBoAHQAIABnAGUAZgB1AG4AZABlAG4AIAB3AGUAcgBkAGUAbgAuAA==")), InnerException)
        End Sub

        Public Sub New(ByVal FileName As String)
            ' FileName is the only format argument for this template.
            MyBase.New(System.String.Format(System.Globalization.CultureInfo.CurrentCulture, Utilities.DecodeBase64Text("RABpAGUAIABEAGEAdABlAGkAIAB7ADAAfQAgAGsAbwBuAG4AdABlACAAbgBpAGMAaAB0ACAAZwBlAGYAdQBuAGQAZQBuACAAdwBlAHIAZABlAG4ALgA="), FileName))
        End Sub

        ''' <summary>
        ''' Message is the format string itself with no arguments, so any literal braces in it must
        ''' be doubled.
        ''' </summary>
        Public Sub New(ByVal Message As String, ByVal InnerException As System.Exception)
            MyBase.New(System.String.Format(System.Globalization.CultureInfo.CurrentCulture, Message), InnerException)
        End Sub

    End Class
End Namespace
