Imports App.Data, System.Threading, System.Runtime.InteropServices, System.Data.SqlServerCe

Namespace Quiz
Partial Public Class QuizForm

    Inherits System.Windows.Forms.Form

End Class
End Namespace
