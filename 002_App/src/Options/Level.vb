' Three levels ranked Low as 0, Medium as 1 and High as 2.
Namespace Options
Public Enum Level
    Low = 0
    Medium = 1
    High = 2
End Enum
End Namespace
