Namespace Client.Views

    Partial Public Class ViewHost

        ''' <summary>
        ''' Called by the constructor with the new host. No screen reads a host back, so nothing is
        ''' kept.
        ''' </summary>
        Friend Shared Sub RegisterHost(ByVal host As Object)
        End Sub

    End Class

End Namespace
