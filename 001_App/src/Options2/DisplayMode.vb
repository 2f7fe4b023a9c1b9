Namespace Options2
''' <summary>
''' Result of the options screen.
''' </summary>
Public Enum DisplayMode
    None = 0
End Enum
End Namespace
