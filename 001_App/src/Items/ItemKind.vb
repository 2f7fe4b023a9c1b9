Namespace Items
''' <summary>
''' Mode the data store was started in.
''' </summary>
Public Enum ItemKind
    All = 0
    Bearbeiten = 1
End Enum
End Namespace
