Namespace Flashcards3
Partial Public Class CardBrowser
    Inherits System.Windows.Forms.Form

End Class
End Namespace
