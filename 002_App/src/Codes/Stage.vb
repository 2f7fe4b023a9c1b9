' Lists stages: Initial is 0, and the rest take the ascending values 11 through 15.
Namespace Codes
Public Enum Stage
    Initial = 0

    Loading = 11

    Ready = 12
    Running = 13
    Stopped = 14
    Closed = 15
End Enum
End Namespace
