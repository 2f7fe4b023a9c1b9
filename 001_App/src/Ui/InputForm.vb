' Declares the InputForm class in the Ui namespace, with an empty body.
Namespace Ui
Public Class InputForm

End Class
End Namespace
