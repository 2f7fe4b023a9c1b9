Namespace Logging
''' <summary>
''' Result of the card editor: Active when a card was saved.
''' </summary>
Public Enum LogLevel
    None = 0
    Active = 10
End Enum
End Namespace
