Namespace c
''' <summary>
''' Result of the start screen: the chosen user and where to go next.
''' </summary>
Public Class ImportResult
    Friend bov As App.Reporting.ReportDocument
    Friend bou As Navigation.Direction
End Class
End Namespace
