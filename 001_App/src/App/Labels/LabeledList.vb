' Holds a named list of strings; two shared checks always report ready and never disabled.
Namespace App.Labels
Partial Friend Class LabeledList

  ' フィールド.
  Friend Label As String
  Friend Items As List(Of String)

  ' コンストラクタ.
  Friend Sub New(ByVal Name As String)
    Initialize(Me)
    Label = ""
    ' Each instance gets its own empty list, so items never leak between labels.
    Items = New List(Of String)
    ' The constructor argument replaces the empty label set above.
    Label = Name
  End Sub

  Friend Shared Function IsReady() As Boolean
    Return True
  End Function

  Friend Shared Function IsDisabled() As Boolean
    Return False
  End Function
End Class
End Namespace
