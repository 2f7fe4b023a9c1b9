Namespace Layout
''' <summary>
''' Result of the selection and learn screens.
''' </summary>
Public Enum Alignment
    None = 0
    Accept = 1
End Enum
End Namespace
