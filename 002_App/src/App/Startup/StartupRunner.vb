' Runs one import job and then exits the Windows Forms application. An ApplicationException is
' shown in a warning box first, while other exceptions propagate and skip the exit.
Namespace App.Startup
Public Class StartupRunner

    Friend Shared Sub RunImport()
        Dim job As New App.Importing.ImportJob
        Try

            job.Run()
        Catch ex As ApplicationException
            System.Windows.Forms.MessageBox.Show(ex.Message, aj.AppServices.ApplicationTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, System.Windows.Forms.MessageBoxDefaultButton.Button1)
        End Try
        System.Windows.Forms.Application.Exit()

    End Sub

End Class
End Namespace
