' Groups integer layout values, two Boolean flags, a note and a score into one mutable record with
' no behavior of its own. The constructor resets each integer to 0, each Boolean to False and the
' note to an empty string. Callers can therefore read any field right after construction, and Note
' can be used without a null check.
Namespace App.Layout
    Friend Class LayoutState
        Friend Rows As Integer
        Friend Columns As Integer
        Friend Top As Integer
        Friend Left As Integer
        Friend Right As Integer
        Friend Bottom As Integer
        Friend Gap As Integer
        Friend Padding As Integer
        Friend Spacing As Integer
        Friend Offset As Integer
        Friend Scale As Integer
        Friend Ticks As Integer
        Friend Phase As Integer
        ''' <summary>
        ''' The brackets are needed because Step is a reserved word in Visual Basic.
        ''' </summary>
        Friend [Step] As Integer
        Friend Stride As Integer
        Friend Anchor As Integer
        Friend Level As Integer
        Friend Mode As Integer
        Friend Flags As Integer
        Friend Enabled As Boolean
        Friend Locked As Boolean
        Friend Note As String
        Friend Score As Integer

        Public Sub New()
            Rows = Nothing
            Columns = Nothing
            Top = Nothing
            Left = Nothing
            Right = Nothing
            Bottom = Nothing
            Gap = Nothing
            Padding = Nothing
            Spacing = Nothing
            Offset = Nothing
            Scale = Nothing
            Ticks = Nothing
            Phase = Nothing
            [Step] = Nothing
            Stride = Nothing
            Anchor = Nothing
            Level = Nothing
            Mode = Nothing
            Flags = Nothing
            ' Assigning Nothing to a Boolean field stores False.
            Enabled = Nothing
            Locked = Nothing
            Note = ""
            Score = Nothing
        End Sub
    End Class
End Namespace
