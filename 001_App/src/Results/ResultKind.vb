Namespace Results
''' <summary>
''' Result of the card entry screen.
''' </summary>
Public Enum ResultKind
    None = 0
End Enum
End Namespace
