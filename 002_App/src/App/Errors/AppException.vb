' Defines an application exception whose message always passes through String.Format with the
' current culture. The constructors without a message share one fixed text from
' Utilities.DecodeBase64Text. The others use the caller's text as the format string, and the
' InnerException overloads also keep the causing exception.
Namespace App.Errors

Public Class AppException
    Inherits System.Exception

    Public Sub New()
        MyBase.New( _
            System.String.Format( _
                System.Globalization.CultureInfo.CurrentCulture, _
                Utilities.DecodeBase64Text("SwBlAGkAbgBlACAAZgB1AG4AawB0AGkAbwBuAGkAZQByAGUAbgBkAGUAIABOAGUAdAB6AHcAZQByAGsAdgBlAHIAYgBpAG4AZAB1AG4AZwAgAHYAbwByAGgAYQBuAGQAZQBuAC4A") _
            ))
    End Sub

    Public Sub New(ByVal InnerException As System.Exception)
        MyBase.New( _
            System.String.Format( _
                System.Globalization.CultureInfo.CurrentCulture, _
                Utilities.DecodeBase64Text("SwBlAGkAbgBlACAAZgB1AG4AawB0AGkAbwBuAGkAZQByAGUAbgBkAGUAIABOAGUAdAB6AHcAZQByAGsAdgBlAHIAYgBpAG4AZAB1AG4AZwAgAHYAbwByAGgAYQBuAGQAZQBuAC4A") _
            ), _
            InnerException _
        )
    End Sub

    ''' <summary>
    ''' Message is a composite format string with no arguments, so literal braces must be doubled. A
    ''' placeholder such as {0} makes String.Format throw FormatException, and Nothing throws
    ''' ArgumentNullException.
    ''' </summary>
    Public Sub New(ByVal Message As String)
        MyBase.New( _
            System.String.Format( _
                System.Globalization.CultureInfo.CurrentCulture, _
                Message _
            ))
    End Sub

    Public Sub New(ByVal Message As String, ByVal InnerException As System.Exception)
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
