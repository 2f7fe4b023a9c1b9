Namespace Quiz3
Partial Public Class QuizForm
    ''' <summary>
    ''' Called first in the constructor; the base constructor has already run, so nothing is left to do.
    ''' </summary>
    Friend Shared Sub InitializeInstance(ByVal instance As Object)
    End Sub
End Class
End Namespace
