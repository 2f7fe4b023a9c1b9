' Exception type that passes an optional message and inner exception unchanged to
' System.Exception, so it adds no data of its own.
Imports System.Data.SqlServerCe
Namespace Errors2
    Public Class LoadException
        Inherits System.Exception
        ''' <summary>
        ''' Leaves the message and inner exception at the base class defaults.
        ''' </summary>
        Public Sub New()
        End Sub
        Public Sub New( _
            ByVal message As String)
            MyBase.New(message)
        End Sub
        Public Sub New( _
            ByVal message As String, _
            ByVal innerException As Exception)
            MyBase.New(message, innerException)
        End Sub
    End Class

End Namespace
