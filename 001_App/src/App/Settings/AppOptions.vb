' Holds a set of option fields; only the label is private, reached through GetLabel and SetLabel,
' so a stored label is always trimmed and at most 32 characters.
Namespace App.Settings

    Friend Class AppOptions

        Friend Timeout As Integer

        Private _label As String

        Friend Port As Integer

        Friend Source As Domain.Card

        Friend Host As String

        Friend Description As String

        Friend Limit As Integer

        Friend Prefix As String

        Friend Suffix As String

        Friend Mode As Byte


        Public Sub New()
            MyBase.New()
            _label = ""
            Port = 0
            Host = ""
            Description = ""
            Limit = 0
            Prefix = ""
            Suffix = ""
            Mode = 0
        End Sub

        Friend Function GetLabel() As String
            Return _label
        End Function

        ''' <summary>
        ''' Trims before cutting, so "  abc  " stores "abc"; a Nothing value throws at Trim.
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
