Namespace Flashcards2
Partial Public Class FlashcardForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' With WithEvents, Handles clauses follow the field: assigning another control moves its
    ''' handlers there, and assigning Nothing detaches them.
    ''' </summary>
    Friend WithEvents txtInput As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Values are explicit, so DisplayMode to Integer conversion stays Blank 0, Right 1, Wrong 2
    ''' even if members are reordered or added.
    ''' </summary>
    Private Enum DisplayMode As Integer
        Blank = 0
        Right = 1
        Wrong = 2
    End Enum

End Class
End Namespace
