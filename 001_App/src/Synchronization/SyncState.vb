Namespace Synchronization
''' <summary>
''' Result of the learn screen.
''' </summary>
Public Enum SyncState
    None = 0
    Accept = 1
End Enum
End Namespace
