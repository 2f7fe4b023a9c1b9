' Access has a single member, None, with the value 0.
Namespace Utility
Public Enum Access
    None = 0
End Enum
End Namespace
