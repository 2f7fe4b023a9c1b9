Namespace Labels
Partial Friend Class LabelHolder
    ''' <summary>
    ''' Called first in the constructor; the base constructor has already run, so nothing is left to do.
    ''' </summary>
    Friend Shared Sub Initialize(ByVal instance As Object)
    End Sub
End Class
End Namespace
