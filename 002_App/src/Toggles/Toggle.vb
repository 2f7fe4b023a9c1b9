' A two-state switch where Off is 0 and On is 1.
Namespace Toggles
Public Enum Toggle
    [Off] = 0
    [On] = 1
End Enum
End Namespace
