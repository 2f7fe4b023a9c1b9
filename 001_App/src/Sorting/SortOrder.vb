Namespace Sorting
''' <summary>
''' Result of the subject screen (SubjectForm sets 0, 23, 24, 25).
''' </summary>
Public Enum SortOrder
    None = 0
    [Next] = 23
    Menu = 24
    Extended = 25
End Enum
End Namespace
