Namespace Errors3
''' <summary>
''' Screen result. The screen results share one numbering, as they are converted into each other.
''' </summary>
Public Enum ErrorCode
    None = 0
    Edit = 6
    Export = 7
    Log = 9
End Enum
End Namespace
