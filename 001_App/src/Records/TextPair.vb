' Holds two related strings together as a single value type.
Namespace Records
Public Structure TextPair

    Friend First As String
    Friend Second As String

End Structure
End Namespace
