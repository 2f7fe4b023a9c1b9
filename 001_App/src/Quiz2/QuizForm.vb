' Declares the form's image list and component container, and disposes that container when the
' form is explicitly disposed.
Namespace Quiz2
Partial Public Class QuizForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend _components As System.ComponentModel.IContainer

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Skips the container when disposing is False or no container was assigned; base cleanup
        ' below still runs.
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class
End Namespace
