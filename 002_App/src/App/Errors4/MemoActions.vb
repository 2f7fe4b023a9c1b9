' Defines an exception that builds its message when it is created, plus a small row-and-column
' value type. Each constructor decodes a stored Base64 text, or takes the caller's message, and
' formats it with String.Format under the current culture. Each constructor pairs a culture getter
' with a formatting helper, and the helpers differ only in name: they cast their Object parameters
' back to IFormatProvider, String and Object().
Namespace App.Errors4
    Public Class OperationException
        Inherits Exception

        Public Sub New()
            MyBase.New(CStr(FormatText(GetCurrentCulture(), Utilities.DecodeBase64Text("QgBlAGkAbQAgAEEAbgBsAGUAZwBlAG4AIABkAGUAcgAgAEQAYQB0AGUAbgBiAGEAbgBrACAAaQBzAHQAIABlAGkAbgAgAEYAZQBoAGwAZQByACAAYQB1AGYAZwBlAHQAcgBlAHQAZQBuAC4A"), New Object() {})))
        End Sub

        Public Sub New(ByVal InnerException As Exception)
            ' Uses the same text as the parameterless constructor and keeps InnerException as the
            ' base exception's InnerException.
            MyBase.New(CStr(FormatInnerMessage(GetInnerCulture(), Utilities.DecodeBase64Text("QgBlAGkAbQAgAEEAbgBsAGUAZwBlAG4AIABkAGUAcgAgAEQAYQB0AGUAbgBiAGEAbgBrACAAaQBzAHQAIABlAGkAbgAgAEYAZQBoAGwAZQByACAAYQB1AGYAZwBlAHQAcgBlAHQAZQBuAC4A"), New Object() {})), InnerException)
        End Sub

        Public Sub New(ByVal FileName As String)
            ' FileName is passed as argument {0}, so it shows in the message only where the
            ' decoded text has that placeholder.
            MyBase.New(CStr(FormatMessageWithArgs(GetFormatCulture(), Utilities.DecodeBase64Text("QgBlAGkAbQAgAEEAbgBsAGUAZwBlAG4AIABkAGUAcgAgAEQAYQB0AGUAbgBiAGEAbgBrACAAaQBzAHQAIABlAGkAbgAgAEYAZQBoAGwAZQByACAAYQB1AGYAZwBlAHQAcgBlAHQAZQBuAC4A"), New Object() {FileName})))
        End Sub

        Public Sub New(ByVal Message As String, ByVal InnerException As Exception)
            ' Message itself is the format string, with no arguments, so any literal braces in it
            ' must be doubled or String.Format throws FormatException.
            MyBase.New(CStr(FormatMessageBody(GetMessageCulture(), Message, New Object() {})), InnerException)
        End Sub

        ''' <summary>
        ''' The culture is read once, when the exception is created, not each time the message is
        ''' read.
        ''' </summary>
        Friend Shared Function GetCurrentCulture() As Object
            Return System.Globalization.CultureInfo.CurrentCulture
        End Function

        Friend Shared Function FormatText(ByVal provider As Object, ByVal text As Object, ByVal args As Object) As Object
            Return String.Format(CType(provider, IFormatProvider), CStr(text), CType(args, Object()))
        End Function

        Friend Shared Function GetInnerCulture() As Object
            Return System.Globalization.CultureInfo.CurrentCulture
        End Function

        Friend Shared Function FormatInnerMessage(ByVal provider As Object, ByVal text As Object, ByVal args As Object) As Object
            Return String.Format(CType(provider, IFormatProvider), CStr(text), CType(args, Object()))
        End Function

        Friend Shared Function GetFormatCulture() As Object
            Return System.Globalization.CultureInfo.CurrentCulture
        End Function

        Friend Shared Function FormatMessageWithArgs(ByVal provider As Object, ByVal text As Object, ByVal args As Object) As Object
            Return String.Format(CType(provider, IFormatProvider), CStr(text), CType(args, Object()))
        End Function

        Friend Shared Function GetMessageCulture() As Object
            Return System.Globalization.CultureInfo.CurrentCulture
        End Function

        Friend Shared Function FormatMessageBody(ByVal provider As Object, ByVal text As Object, ByVal args As Object) As Object
            Return String.Format(CType(provider, IFormatProvider), CStr(text), CType(args, Object()))
        End Function
    End Class
End Namespace

Namespace App.Grid
    ''' <summary>
    ''' In a default Coordinates, IsSet is False and Row and Column are 0, the same numbers as a
    ''' cell at the origin.
    ''' </summary>
    Public Structure Coordinates
        Friend IsSet As Boolean
        Friend Row As Integer
        Friend Column As Integer
    End Structure
End Namespace
