Namespace Priorities
''' <summary>
''' Result of the export screen.
''' </summary>
Public Enum Priority
    None = 0
    Back = 2
    Menu = 24
    Extended = 25
End Enum
End Namespace
