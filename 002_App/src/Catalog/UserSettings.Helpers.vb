Namespace Domain
Partial Friend Class Card

    ' Runs first in New; every field it could set is assigned again by New.
    Friend Shared Sub Initialize(ByVal item As Object)
    End Sub

End Class
End Namespace
