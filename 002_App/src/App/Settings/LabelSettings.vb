' Holds a group of label settings. The label text is private and is reached only through GetLabel
' and SetLabel.
Namespace App.Settings
    Friend Class LabelSettings
        Friend Count As Integer
        Private _label As String = ""
        Friend Offset As Integer = 0
        Friend Mode As Domain.Card
        Friend Prefix As String = ""
        Friend Suffix As String = ""
        Friend Length As Integer = 0
        Friend Header As String = ""
        Friend Footer As String = ""
        Friend Level As Byte = 0

        Friend Function GetLabel() As String
            Return _label
        End Function

        ''' <summary>
        ''' SetLabel trims first and then keeps at most 32 characters, so a 40-character trimmed
        ''' value is stored as its first 32. A Nothing value makes Trim throw a
        ''' NullReferenceException.
        ''' </summary>
        Friend Sub SetLabel(ByVal value As String)
            value = value.Trim()
            If value.Length > 32 Then
                value = value.Substring(0, 32)
            End If
            _label = value
        End Sub
    End Class
End Namespace
