' Shows an error text in a form: the caller sets the message before the form loads, Load copies it
' into txtError and applies the shared back color, and the close menu item clears it.
Imports System
Imports System.Drawing
Imports System.Windows.Forms

Namespace ErrorViewer
Partial Public Class MainForm

    Private errorMessage As String = ""

#Region "Eigenschaften"
    Public Function GetErrorMessage() As String
        Return errorMessage
    End Function

    Public Sub SetErrorMessage(ByVal value As String)
        errorMessage = value
    End Sub
#End Region

    Private Sub All_Views_Mcf_Load(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles Me.Load
        Me.BackColor = aj.AppServices.GetBackColor()
        Me.txtError.Text = Me.errorMessage
    End Sub

    Private Sub mciClose_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) Handles MenuItem1.Click
        ' Cleared before closing, so GetErrorMessage returns an empty string afterwards.
        Me.errorMessage = ""
        Me.Close()
    End Sub

End Class
End Namespace
