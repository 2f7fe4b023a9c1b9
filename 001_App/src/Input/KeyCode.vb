Namespace Input
''' <summary>
''' The screens of the navigation loop in ImportForm.RunImport.
''' </summary>
Public Enum KeyCode
    Start = 0
    Summary = 1
    Selection = 2
    Picker = 3
    List = 4
    Log = 5
    Editor = 6
    EditorExtended = 7
    Export = 8
    ExportFromList = 9
    ExportExtended = 10
    Confirm = 11
    Import = 12
    Review = 13
    Backup = 14
End Enum
End Namespace
