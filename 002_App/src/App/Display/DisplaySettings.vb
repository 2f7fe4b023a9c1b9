' Holds display values for one subject. It has plain fields for sizes, position and text, two
' fonts, and a caption that is cleaned when it is set. The constructor sets every string field to
' empty and every integer to 0, so a new instance returns no Nothing strings. Renderer is left
' unset.
Namespace Queries
    Friend Class Subject
        Friend Depth As Integer
        Private _caption As String
        Friend Index As Integer
        Friend Renderer As Global.App.Settings.LabelSettings
        Friend Label As String
        Friend Tooltip As String
        Friend Width As Integer
        Friend Prefix As String
        Friend Suffix As String
        Friend Height As Integer
        Public HeaderFont As Font
        Public BodyFont As Font


        Public Sub New()
            Depth = Nothing
            _caption = ""
            Index = Nothing
            Label = ""
            Tooltip = ""
            Width = Nothing
            Prefix = ""
            Suffix = ""
            Height = Nothing
            ' Both fonts start as separate 11 point regular Font objects built from the same
            ' decoded family name.
            HeaderFont = New Font(Utilities.DecodeBase64Text(""), 11, FontStyle.Regular)
            BodyFont = New Font(Utilities.DecodeBase64Text(""), 11, FontStyle.Regular)

        End Sub


        Friend Property Caption() As String
            Get
                Return _caption
            End Get
            Set(ByVal value As String)
                ' Assigning Nothing throws at Trim, because the value is used without a null
                ' check.
                value = CType(value, String).Trim 'remove leading and trailing whitespaces
                ' Trimming first means surrounding spaces don't count toward the limit. "  abc  "
                ' is stored as "abc", and a 40-character value keeps only its first 32 characters.
                If (CType(value, String).Length > 32) Then
                    value = CType(value, String).Substring(0, 32)
                End If
                _caption = CType(value, String)
            End Set
        End Property


    End Class
End Namespace
