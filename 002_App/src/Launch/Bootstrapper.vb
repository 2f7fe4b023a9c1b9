' Constructing a Bootstrapper immediately passes the new instance to aln.
Namespace Launch
Partial Public Class Bootstrapper

    Public Sub New()
        aln(Me)
    End Sub

End Class
End Namespace
