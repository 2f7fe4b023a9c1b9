Namespace Flashcards2
Partial Class FlashcardForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents timPicDelay As System.Windows.Forms.Timer
    Friend WithEvents MultipleChoicePanel As System.Windows.Forms.Panel
    Friend WithEvents chkAnswer5 As System.Windows.Forms.CheckBox
    Friend WithEvents chkAnswer4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkAnswer3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkAnswer2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkAnswer1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkAnswer6 As System.Windows.Forms.CheckBox
    Friend WithEvents chkAnswer8 As System.Windows.Forms.CheckBox
    Friend WithEvents chkAnswer7 As System.Windows.Forms.CheckBox
    Friend WithEvents txtAnswer2 As System.Windows.Forms.TextBox
    Friend WithEvents txtAnswer8 As System.Windows.Forms.TextBox
    Friend WithEvents txtAnswer7 As System.Windows.Forms.TextBox
    Friend WithEvents txtAnswer6 As System.Windows.Forms.TextBox
    Friend WithEvents txtAnswer5 As System.Windows.Forms.TextBox
    Friend WithEvents txtAnswer4 As System.Windows.Forms.TextBox
    Friend WithEvents txtAnswer3 As System.Windows.Forms.TextBox
    Friend WithEvents txtAnswer1 As System.Windows.Forms.TextBox
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents miLeft As System.Windows.Forms.MenuItem
    Friend WithEvents miRight As System.Windows.Forms.MenuItem
    Friend WithEvents lblSlideTime As System.Windows.Forms.Label
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents txtAnswer As System.Windows.Forms.TextBox
    Friend _components As System.ComponentModel.IContainer

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If _components IsNot Nothing Then
                _components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
