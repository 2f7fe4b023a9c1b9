' Holds the settings of one report document as plain fields: text, margins, spacing, layout bytes,
' timestamps, a header font and optional image bytes. The constructor gives every field except
' CreatedAt a starting value, taking the margins, line spacing and page width from ProductConfig.
' The two stamp functions build text from ModifiedAt and CreatedAt by the same fixed sequence of
' parts, reading the field at call time, so a later change to either shows in the next stamp.
Imports Licensing

Namespace App.Reporting

    Friend Class ReportDocument

        Friend Index As Integer

        Friend Title As String

        Friend Subtitle As String

        Friend IsVisible As Boolean

        Friend LeftMargin As Integer

        Friend TopMargin As Integer

        Friend RightMargin As Integer

        Friend BottomMargin As Integer

        Friend LineSpacing As Integer

        Friend PageWidth As Integer

        Friend Alignment As Byte

        Friend Style As Byte

        ''' <summary>
        ''' No starting value is assigned to this field, so it holds the DateTime default of year 1,
        ''' January 1, midnight until a caller sets it.
        ''' </summary>
        Friend CreatedAt As DateTime

        Public HeaderFont As Font

        Friend ModifiedAt As DateTime

        Friend FontName As String

        Friend Flags As Byte

        Friend Orientation As Byte

        Friend Layout As Byte

        Friend Offset As Integer

        Friend Width As Integer

        Friend Spacing As Integer

        Friend PrintedAt As DateTime

        Friend Density As Byte

        Friend Copies As Integer

        Friend Footer As String

        Friend Header As String

        Friend Columns As Integer

        Friend ImageData As Byte()

        Friend Quality As Byte


        ''' <summary>
        ''' Fields not set here keep their language defaults, which for CreatedAt is
        ''' DateTime.MinValue.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Index = -1
            Title = ""
            Subtitle = ""
            IsVisible = False
            ' These six values are read from ProductConfig each time a document is constructed, so
            ' a change there only affects documents created afterwards.
            LeftMargin = ProductConfig.Offset
            TopMargin = ProductConfig.ErrorLevel
            RightMargin = ProductConfig.Priority
            BottomMargin = ProductConfig.Flags
            LineSpacing = ProductConfig.Threshold
            PageWidth = ProductConfig.Mask
            Alignment = 0
            Style = 0
            ' Each document creates its own 11-point regular Font, a GDI+ object that holds
            ' unmanaged resources until it is disposed.
            HeaderFont = New Font(TextHelpers.DecodeBase64Unicode(""), 11.0F, FontStyle.Regular)
            ' ModifiedAt and PrintedAt come from two separate Now calls, so they can differ by a
            ' few ticks.
            ModifiedAt = Now
            FontName = TextHelpers.DecodeBase64Unicode("")
            Flags = 1
            Orientation = 1
            Layout = 1
            Offset = 0
            Width = 400
            Spacing = 10
            PrintedAt = Now
            Density = 0
            Copies = 1
            Footer = ""
            Header = ""
            Columns = 0
            ImageData = Nothing
            Quality = 0
        End Sub

        ''' <summary>
        ''' Formats month, day, year, hour, minute and second each with a format string decoded by
        ''' TextHelpers and joins them with decoded separators. The order of parts is fixed here,
        ''' not taken from a culture's date pattern, and the hour is DateTime.Hour, 0 to 23.
        ''' </summary>
        Friend Function GetModifiedStamp() As String
            Return ModifiedAt.Month.ToString(TextHelpers.DecodeBase64Unicode("MAAwAA==")) & _
                TextHelpers.DecodeBase64Unicode("LwA=") & _
                ModifiedAt.Day.ToString(TextHelpers.DecodeBase64Unicode("MAAwAA==")) & _
                TextHelpers.DecodeBase64Unicode("LwA=") & _
                ModifiedAt.Year.ToString(TextHelpers.DecodeBase64Unicode("MAAwADAAMAA=")) & _
                TextHelpers.DecodeBase64Unicode("IAA=") & _
                ModifiedAt.Hour.ToString(TextHelpers.DecodeBase64Unicode("MAAwAA==")) & _
                TextHelpers.DecodeBase64Unicode("OgA=") & _
                ModifiedAt.Minute.ToString(TextHelpers.DecodeBase64Unicode("MAAwAA==")) & _
                TextHelpers.DecodeBase64Unicode("OgA=") & _
                ModifiedAt.Second.ToString(TextHelpers.DecodeBase64Unicode("MAAwAA=="))
        End Function

        ''' <summary>
        ''' Same layout as GetModifiedStamp but reads CreatedAt; if that was never set, this formats
        ''' the year 1, January 1 default.
        ''' </summary>
        Friend Function GetCreatedStamp() As String
            Return CreatedAt.Month.ToString(TextHelpers.DecodeBase64Unicode("MAAwAA==")) & _
                TextHelpers.DecodeBase64Unicode("LwA=") & _
                CreatedAt.Day.ToString(TextHelpers.DecodeBase64Unicode("MAAwAA==")) & _
                TextHelpers.DecodeBase64Unicode("LwA=") & _
                CreatedAt.Year.ToString(TextHelpers.DecodeBase64Unicode("MAAwADAAMAA=")) & _
                TextHelpers.DecodeBase64Unicode("IAA=") & _
                CreatedAt.Hour.ToString(TextHelpers.DecodeBase64Unicode("MAAwAA==")) & _
                TextHelpers.DecodeBase64Unicode("OgA=") & _
                CreatedAt.Minute.ToString(TextHelpers.DecodeBase64Unicode("MAAwAA==")) & _
                TextHelpers.DecodeBase64Unicode("OgA=") & _
                CreatedAt.Second.ToString(TextHelpers.DecodeBase64Unicode("MAAwAA=="))
        End Function

    End Class

End Namespace
