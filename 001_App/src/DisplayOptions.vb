' Holds five public display fields, each given a default by the constructor.
Imports System.Data.SqlServerCe

Public Class DisplayOptions

    Sub New()
        Status = -1
        ' Text fields start empty rather than Nothing.
        Title = ""
        Label = ""
        Footer = ""
        Level = 1
    End Sub

    Public Status As Int32
    Public Title As String
    Public Label As String
    Public Footer As String
    Public Level As Integer

End Class
