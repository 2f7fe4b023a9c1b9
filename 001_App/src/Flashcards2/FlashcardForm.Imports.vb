Namespace Flashcards2
Partial Public Class FlashcardForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' With WithEvents, Handles clauses follow the field: assigning another control moves its
    ''' handlers there, and assigning Nothing detaches them.
    ''' </summary>
    Friend WithEvents txtInput As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Values are explicit, so DisplayMode to Integer conversion stays Question 0, Answer 1,
    ''' Result 2, SlideShow 3 even if members are reordered or added.
    ''' </summary>
    Private Enum DisplayMode As Integer
        Question = 0
        Answer = 1
        Result = 2
        SlideShow = 3
    End Enum

End Class
End Namespace
