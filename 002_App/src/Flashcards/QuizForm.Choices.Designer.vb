Namespace Flashcards
Partial Class QuizForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents ChoicePanel As System.Windows.Forms.Panel
    Friend WithEvents txtAnswer5 As System.Windows.Forms.Label
    Friend WithEvents chkAnswer5 As System.Windows.Forms.CheckBox
    Friend WithEvents txtAnswer4 As System.Windows.Forms.Label
    Friend WithEvents chkAnswer4 As System.Windows.Forms.CheckBox
    Friend WithEvents txtAnswer3 As System.Windows.Forms.Label
    Friend WithEvents chkAnswer3 As System.Windows.Forms.CheckBox
    Friend WithEvents txtAnswer2 As System.Windows.Forms.Label
    Friend WithEvents chkAnswer2 As System.Windows.Forms.CheckBox
    Friend WithEvents txtAnswer1 As System.Windows.Forms.Label
    Friend WithEvents chkAnswer1 As System.Windows.Forms.CheckBox
    Friend WithEvents txtAnswer6 As System.Windows.Forms.Label
    Friend WithEvents chkAnswer6 As System.Windows.Forms.CheckBox
    Friend WithEvents txtAnswer8 As System.Windows.Forms.Label
    Friend WithEvents chkAnswer8 As System.Windows.Forms.CheckBox
    Friend WithEvents txtAnswer7 As System.Windows.Forms.Label
    Friend WithEvents chkAnswer7 As System.Windows.Forms.CheckBox

    Private Enum DisplayMode As Integer
        Initial = 0
        Active = 1
        Complete = 2
    End Enum
End Class
End Namespace
