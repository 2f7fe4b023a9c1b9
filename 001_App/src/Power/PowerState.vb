Namespace Power
''' <summary>
''' Result of the card browser.
''' </summary>
Public Enum PowerState
    None = 0
    Details = 5
End Enum
End Namespace
