Namespace Navigation
''' <summary>
''' Where the start screen goes next. Close ends the program.
''' </summary>
Public Enum Direction
    None = 0
    Close = 3
    Summary = 11
    Selection = 12
    List = 13
    Backup = 14
End Enum
End Namespace
