' Holds a name together with a list of strings that starts out empty, both exposed as Friend
' fields for direct use within the assembly.
Namespace App.Models
Friend Class NamedList
    Friend _name As String
    Friend _items As List(Of String)

    Friend Sub New(Name As String)

        Me._name = ""
        _items = New List(Of String)
        Me._name = Name

    End Sub
End Class
End Namespace
