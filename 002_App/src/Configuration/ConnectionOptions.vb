' Holds a retry count and host name, which start as zero and an empty string.
Option Strict On
Option Explicit On

Namespace Configuration
    Public Class ConnectionOptions
        Public RetryCount As Integer
        Public Host As String
        Public Sub New()
            Me.RetryCount = 0
            Me.Host = ""
        End Sub
    End Class
End Namespace
