' Defines a storage exception that only code in the same assembly can create, since every
' constructor is Friend. Messages pass through String.Format with the current culture. The
' parameterless and InnerException overloads share one fixed text, the String overload formats a
' directory name into another, and the last overload takes a caller message.
Namespace App.Storage

Public Class StorageException
    Inherits System.Exception

    Friend Sub New()
        MyBase.New( _
            System.String.Format( _
                System.Globalization.CultureInfo.CurrentCulture, _
                Utilities.DecodeBase64Text("QgBlAGkAbQAgAEUAcgBzAHQAZQBsAGwAZQBuACAAZABlAHMAIABPAHIAZABuAGUAcgBzACAAaQBzAHQAIABlAGkAbgAgAEYAZQBoAGwAZQByACAAYQB1AGYAZwBlAHQAcgBlAHQAZQBuAC4A") _
            ))
    End Sub

    Friend Sub New(ByVal InnerException As System.Exception)
        MyBase.New( _
            System.String.Format( _
                System.Globalization.CultureInfo.CurrentCulture, _
                Utilities.DecodeBase64Text("QgBlAGkAbQAgAEUAcgBzAHQAZQBsAGwAZQBuACAAZABlAHMAIABPAHIAZABuAGUAcgBzACAAaQBzAHQAIABlAGkAbgAgAEYAZQBoAGwAZQByACAAYQB1AGYAZwBlAHQAcgBlAHQAZQBuAC4A") _
            ), _
            InnerException _
        )
    End Sub

    ''' <summary>
    ''' Unlike AppException's one-string constructor, this argument is a format argument rather than
    ''' the message, so braces in a directory name are copied literally.
    ''' </summary>
    Friend Sub New(ByVal DirectoryName As String)
        MyBase.New( _
            String.Format( _
                System.Globalization.CultureInfo.CurrentCulture, _
                Utilities.DecodeBase64Text("RABlAHIAIABPAHIAZABuAGUAcgAgACcAewAwAH0AJwAgAGsAbwBuAG4AdABlACAAbgBpAGMAaAB0ACAAZQByAHMAdABlAGwAbAB0ACAAdwBlAHIAZABlAG4ALgA="), _
                DirectoryName _
            ))
    End Sub

    ''' <summary>
    ''' Message is the format string here, so literal braces must be doubled.
    ''' </summary>
    Friend Sub New(ByVal Message As String, ByVal InnerException As System.Exception)
        MyBase.New( _
            System.String.Format( _
                System.Globalization.CultureInfo.CurrentCulture, _
                Message _
            ), _
            InnerException _
        )
    End Sub
End Class
End Namespace
