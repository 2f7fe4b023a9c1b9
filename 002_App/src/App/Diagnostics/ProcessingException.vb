' Defines an exception type whose three constructors hand no message, a message, or a message plus
' inner exception straight to System.Exception.
Namespace App.Diagnostics
    Public Class ProcessingException
        Inherits System.Exception

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal innerException As System.Exception)
            MyBase.New(message, innerException)
        End Sub
    End Class
End Namespace
