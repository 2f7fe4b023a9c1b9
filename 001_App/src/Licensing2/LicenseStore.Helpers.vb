Namespace Licensing2
Partial Friend NotInheritable Class LicenseStore
    ''' <summary>
    ''' Called first in the constructor; the base constructor has already run, so nothing is left to do.
    ''' </summary>
    Friend Shared Sub qyf(ByVal instance As Object)
    End Sub
End Class
End Namespace
