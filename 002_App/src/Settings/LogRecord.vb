' Holds one record's settings as mutable fields with default values, several of them taken from
' Licensing.ProductConfig, plus a display font and timestamps. The two read-only properties turn
' ModifiedAt and CreatedAt into text by formatting each date part separately and joining the parts
' with fixed separators.
Imports System
Imports System.Data.SqlServerCe

Namespace Settings
Friend Class LogRecord

#Region " Declarations "

    ''' <summary>
    ''' Starts at -1, which lies outside any zero-based index.
    ''' </summary>
    Friend SelectedIndex As Integer = -1

    Friend Title As String = ""

    Friend Caption As String = ""

    Friend IsEnabled As Boolean = False

    ''' <summary>
    ''' These six defaults are read from Licensing.ProductConfig as each instance is created, so
    ''' later changes there do not alter an existing record.
    ''' </summary>
    Friend Margin As Integer = Licensing.ProductConfig.Offset

    Friend PageCount As Integer = Licensing.ProductConfig.ErrorLevel

    Friend Columns As Integer = Licensing.ProductConfig.Priority

    Friend Rows As Integer = Licensing.ProductConfig.Flags

    Friend Spacing As Integer = Licensing.ProductConfig.Threshold

    Friend Padding As Integer = Licensing.ProductConfig.Mask

    Friend Mode As Byte = 0

    Friend Level As Byte = 0

    ''' <summary>
    ''' Has no initializer, so it holds Date.MinValue until assigned.
    ''' </summary>
    Friend CreatedAt As Date

    ' StandardFont für Anzeige aller Felder
    Public DisplayFont As New Drawing.Font(Utilities.DecodeBase64Text("TQBpAGMAcgBvAHMAbwBmAHQAIABTAGEAbgBzACAAUwBlAHIAaQBmAA=="), 11, Drawing.FontStyle.Regular)

    ''' <summary>
    ''' Initialized to the current local time when the instance is constructed, as is ExpiresAt.
    ''' </summary>
    Friend ModifiedAt As Date = Now

    Friend Key As String = Utilities.DecodeBase64Text("")

    Friend Status As Byte = 1
    Friend Category As Byte = 1

    Friend Priority As Byte = 1

    Friend Limit As Integer = 170
    Friend MaxLength As Integer = 400
    Friend RetryCount As Integer = 10

    Friend ExpiresAt As DateTime = Now

    Friend Kind As Byte = 0

    Friend Revision As Integer = 1

    Friend Owner As String = ""

    Friend Label As String = ""

    Friend Offset As Integer = 0

    Friend Payload() As Byte = Nothing

    Friend Tag As Byte = 0

#End Region

#Region " Properties "

    ''' <summary>
    ''' Builds the text in the order month, day, year, hour, minute, second, each part formatted
    ''' from its integer with its own decoded format string, so the result does not follow the
    ''' culture's date pattern.
    ''' </summary>
    Friend ReadOnly Property BuildModifiedStamp() As String
        Get
            Return ModifiedAt.Month.ToString(Utilities.DecodeBase64Text("MAAwAA==")) & _
                Utilities.DecodeBase64Text("LwA=") & _
                ModifiedAt.Day.ToString(Utilities.DecodeBase64Text("MAAwAA==")) & _
                Utilities.DecodeBase64Text("LwA=") & _
                ModifiedAt.Year.ToString(Utilities.DecodeBase64Text("MAAwADAAMAA=")) & _
                Utilities.DecodeBase64Text("IAA=") & _
                ModifiedAt.Hour.ToString(Utilities.DecodeBase64Text("MAAwAA==")) & _
                Utilities.DecodeBase64Text("OgA=") & _
                ModifiedAt.Minute.ToString(Utilities.DecodeBase64Text("MAAwAA==")) & _
                Utilities.DecodeBase64Text("OgA=") & _
                ModifiedAt.Second.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
        End Get
    End Property

    ''' <summary>
    ''' Same layout as BuildModifiedStamp but read from CreatedAt; if CreatedAt was never set, the
    ''' parts are month 1, day 1, year 1, hour 0, minute 0, second 0.
    ''' </summary>
    Friend ReadOnly Property BuildCreatedStamp() As String
        Get
            Return CreatedAt.Month.ToString(Utilities.DecodeBase64Text("MAAwAA==")) & _
                Utilities.DecodeBase64Text("LwA=") & _
                CreatedAt.Day.ToString(Utilities.DecodeBase64Text("MAAwAA==")) & _
                Utilities.DecodeBase64Text("LwA=") & _
                CreatedAt.Year.ToString(Utilities.DecodeBase64Text("MAAwADAAMAA=")) & _
                Utilities.DecodeBase64Text("IAA=") & _
                CreatedAt.Hour.ToString(Utilities.DecodeBase64Text("MAAwAA==")) & _
                Utilities.DecodeBase64Text("OgA=") & _
                CreatedAt.Minute.ToString(Utilities.DecodeBase64Text("MAAwAA==")) & _
                Utilities.DecodeBase64Text("OgA=") & _
                CreatedAt.Second.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
        End Get
    End Property

#End Region

End Class
End Namespace
