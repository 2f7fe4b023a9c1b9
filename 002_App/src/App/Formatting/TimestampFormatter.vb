' KeyRef holds fifteen integer segment fields and two timestamps that start at the local time of
' creation, and renders either timestamp as text. Each formatting property decodes its format and
' separator strings on every read and joins the pieces, so nothing is cached between calls.
Namespace e
    Friend Class KeyRef
        Friend Segment01 As Integer = 0
        Friend Segment02 As Integer = 0
        ''' <summary>
        ''' Each initializer reads Now separately, so CreatedAt and UpdatedAt can differ slightly on
        ''' a new instance.
        ''' </summary>
        Friend CreatedAt As DateTime = Now
        Friend UpdatedAt As DateTime = Now
        Friend Segment03 As Integer = 0
        Friend Segment04 As Integer = 0
        Friend Segment05 As Integer = 0
        Friend Segment06 As Integer = 0
        Friend Segment07 As Integer = 0
        Friend Segment08 As Integer = 0
        Friend Segment09 As Integer = 0
        Friend Segment10 As Integer = 0
        Friend Segment11 As Integer = 0
        Friend Segment12 As Integer = 0
        Friend Segment13 As Integer = 0
        Friend Segment14 As Integer = 0
        Friend Segment15 As Integer = 0

        ''' <summary>
        ''' The text is built from six numeric parts of CreatedAt (month, day, year, hour, minute,
        ''' second), each formatted with a decoded format string. Decoded literal separators sit
        ''' between the parts, and String.Concat joins them in array order.
        ''' </summary>
        Friend ReadOnly Property FormatCreatedAt() As String
            Get
                ' A bound of 10 gives eleven slots, indices 0 through 10, for six numeric parts
                ' and the five separators between them.
                Dim data(10) As String
                data(0) = CreatedAt.Month.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
                data(1) = Utilities.DecodeBase64Text("LwA=")
                data(2) = CreatedAt.Day.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
                data(3) = Utilities.DecodeBase64Text("LwA=")
                data(4) = CreatedAt.Year.ToString(Utilities.DecodeBase64Text("MAAwADAAMAA="))
                data(5) = Utilities.DecodeBase64Text("IAA=")
                ' Hour is the 0 to 23 value of the DateTime.
                data(6) = CreatedAt.Hour.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
                data(7) = Utilities.DecodeBase64Text("OgA=")
                data(8) = CreatedAt.Minute.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
                data(9) = Utilities.DecodeBase64Text("OgA=")
                data(10) = CreatedAt.Second.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
                Return String.Concat(data)
            End Get
        End Property

        ''' <summary>
        ''' This property mirrors FormatCreatedAt but reads UpdatedAt, so any change to the layout
        ''' has to be made in both properties.
        ''' </summary>
        Friend ReadOnly Property FormatUpdatedAt() As String
            Get
                Dim data(10) As String
                data(0) = UpdatedAt.Month.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
                data(1) = Utilities.DecodeBase64Text("LwA=")
                data(2) = UpdatedAt.Day.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
                data(3) = Utilities.DecodeBase64Text("LwA=")
                data(4) = UpdatedAt.Year.ToString(Utilities.DecodeBase64Text("MAAwADAAMAA="))
                data(5) = Utilities.DecodeBase64Text("IAA=")
                data(6) = UpdatedAt.Hour.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
                data(7) = Utilities.DecodeBase64Text("OgA=")
                data(8) = UpdatedAt.Minute.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
                data(9) = Utilities.DecodeBase64Text("OgA=")
                data(10) = UpdatedAt.Second.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
                Return String.Concat(data)
            End Get
        End Property

    End Class
End Namespace
