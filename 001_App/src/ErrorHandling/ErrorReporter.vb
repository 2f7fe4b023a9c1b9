' Runs one import through ImportForm and shows any ApplicationException's message in a warning box
' titled with ApplicationTitle.
Imports Importing

Namespace ErrorHandling2
Public Partial Class ErrorReporter
    Public Sub New()
        MyBase.New()

        Initialize(Me)
    End Sub

    Friend Shared Sub RunWithErrorHandling()
        Dim import_form As New ImportForm
        Dim language_code As String = TextHelpers.DecodeBase64Unicode("ZQBuAA==")

        Try
            import_form.RunImport()
        Catch error_type As ApplicationException
            Dim error_message As String
            error_message = error_type.Message
            MessageBox.Show(error_message, ErrorHandling2.ErrorReporter.ApplicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        End Try

        ' Reached after success or a caught ApplicationException, so both paths exit; any other
        ' exception propagates and skips this.
        Application.Exit()
    End Sub
End Class
End Namespace
