Namespace Rendering
''' <summary>
''' Result of the summary screen.
''' </summary>
Public Enum ColorScheme
    None = 0
    Confirm = 4
    Edit = 6
    Export = 7
    Import = 8
End Enum
End Namespace
