' Bundles a completion flag with a count and a limit as one value.
Namespace Status
Public Structure StatusRecord
    Friend IsComplete As Boolean
    Friend Count As Integer
    Friend Limit As Integer
End Structure
End Namespace
