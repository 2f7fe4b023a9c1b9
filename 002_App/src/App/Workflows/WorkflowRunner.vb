' Drives a series of modal dialogs over one shared data object, while a main form stays shown for
' the runner's lifetime. The constructor opens that form. Each of the four dialog methods creates
' its dialog, hands it the shared object, blocks in ShowDialog and casts what the dialog reports
' to the caller's type. Dispose releases the main form, so call it once the dialogs are done.
Namespace App.Workflows
Public Class WorkflowRunner
    Implements IDisposable
    Private _business As App.Data.CompatHelpers = Nothing
    Private _mainForm As h.MainForm

    Friend Sub New(Business As App.Data.CompatHelpers)

        Me._business = Business
        _mainForm = New h.MainForm
        _mainForm.Show()
        _mainForm.BringToFront()

    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        _mainForm.Dispose()
    End Sub

    Public Function RunAndGetResult() As bb.Toggle
        Dim sf As New Flashcards2.FlashcardForm
        sf.SetStudySession(_business)
        sf.ShowDialog()
        ' The mode is read after ShowDialog returns, while the form object still exists and before
        ' Dispose below.
        Dim mode As bb.Toggle = CType(sf.GetStudyMode, bb.Toggle)
        sf.BringToFront()
        sf.Dispose()
        Return mode

    End Function

    Public Function RunReport() As u.Access
        Using sf As New Quiz.QuizForm
            sf.ApplyLayout(_business)
            sf.ShowDialog()
            sf.BringToFront()
            ' Returning from inside Using still disposes the form, and it does so after the cast
            ' value has been read.
            Return CType(sf.CurrentItem, u.Access)
        End Using

    End Function

    Public Function BuildItemList(Auswahl As System.Collections.ArrayList) As Core.SettingsPair
        Using sf As New App.Setup.SetupForm
            sf.SetSession(_business)
            sf.ShowDialog()
            sf.BringToFront()
            Return CType(sf.GetSettings, Core.SettingsPair)
        End Using
    End Function

    Friend Function BuildSummary() As ax.Flags
        Using sf As New Preferences.SettingsForm
            sf.SetDataSource(_business)
            sf.ShowDialog()
            sf.BringToFront()
            Return CType(sf.GetActiveSession, ax.Flags)
        End Using
    End Function
    Public Function IsReady() As Boolean
        Return True
    End Function
End Class
End Namespace
