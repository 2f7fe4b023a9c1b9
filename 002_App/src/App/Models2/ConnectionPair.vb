' Holds a key and a value string as assembly-visible fields.
Namespace App.Models2

Public Structure ConnectionPair
    Friend Key As String
    Friend Value As String
End Structure

End Namespace
