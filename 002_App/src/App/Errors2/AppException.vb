Imports System.Globalization

Namespace App.Errors2
    Public Class AppException
        Inherits System.Exception

        Public Sub New()
            MyBase.New(String.Format(CultureInfo.CurrentCulture, Utilities.DecodeBase64Text("QgBlAGkAbQAgAEEAYgBzAHAAZQBpAGMAaABlAHIAbgAgAGQAZQByACAAUwBjAGgAcgBpAGYAdABhAHIAdAAgAGkAcwB0ACAAZQBpAG4AIABGAGUAaABsAGUAcgAgAGEAdQBmAGcAZQB0AHIAZQB0AGUAbgAuAA=="), New Object(-1) {}))
        End Sub


        Public Sub New(ByVal InnerException As Exception)
            MyBase.New(String.Format(CultureInfo.CurrentCulture, Utilities.DecodeBase64Text("QgBlAGkAbQAgAEEAYgBzAHAAZQBpAGMAaABlAHIAbgAgAGQAZQByACAAUwBjAGgAcgBpAGYAdABhAHIAdAAgAGkAcwB0ACAAZQBpAG4AIABGAGUAaABsAGUAcgAgAGEAdQBmAGcAZQB0AHIAZQB0AGUAbgAuAA=="), New Object(-1) {}), InnerException)
        End Sub


        Public Sub New(ByVal Message As String)
            ' With no format arguments, a placeholder such as {0} in Message raises
            ' FormatException, and doubled braces {{ }} become single braces.
            MyBase.New(String.Format(CultureInfo.CurrentCulture, Message, New Object(-1) {}))
        End Sub


        Public Sub New(ByVal Message As String, ByVal InnerException As Exception)
            MyBase.New(String.Format(CultureInfo.CurrentCulture, Message, New Object(-1) {}), InnerException)
        End Sub

    End Class
End Namespace
