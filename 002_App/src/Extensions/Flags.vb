' Flags has two values: None is 0 and Extended is 24.
Namespace Extensions
Public Enum Flags

    None = 0
    Extended = 24

End Enum
End Namespace
