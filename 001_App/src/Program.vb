''' <summary>
''' The start of the program: the navigation loop under the error reporter.
''' </summary>
Friend Module Program

    Friend Sub Main()
        ErrorHandling2.ErrorReporter.RunWithErrorHandling()
    End Sub

End Module
