' Defines a two-valued choice: First is 0 and Second is 1.
Imports System

Namespace Choices
Public Enum Choice
    First = 0
    Second = 1
End Enum
End Namespace
