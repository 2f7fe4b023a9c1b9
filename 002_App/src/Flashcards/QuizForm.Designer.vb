Namespace Flashcards
Partial Class QuizForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents miMenue As System.Windows.Forms.MenuItem
    Friend WithEvents miCancel As System.Windows.Forms.MenuItem
    Friend WithEvents txtAnswer As System.Windows.Forms.TextBox
    Friend WithEvents txtQuestion As System.Windows.Forms.TextBox
    Friend WithEvents lblLevel As System.Windows.Forms.Label
    Friend WithEvents timSlideShow As System.Windows.Forms.Timer
    Friend WithEvents timLevel As System.Windows.Forms.Timer
    Friend WithEvents panFinish As System.Windows.Forms.Panel
    Friend WithEvents picInput As System.Windows.Forms.PictureBox
    Friend WithEvents timPicDelay As System.Windows.Forms.Timer

End Class
End Namespace
