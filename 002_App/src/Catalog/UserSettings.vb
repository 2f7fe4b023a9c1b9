' Holds a card's many loosely related fields, fills each with a default when constructed, and
' renders four of its dates as text. The constructor passes the new instance to Initialize and
' then assigns the defaults, so the four date fields hold values read from the clock at
' construction time. Length and Offset store their values in private backing fields and cap them
' on write. Each Format property builds an eleven-slot string array of date components and
' separators, then passes it to a matching shared Join function that concatenates the slots in
' index order.
Namespace Domain
Partial Friend Class Card

    Friend Position As Long
    Friend UserName As String
    Friend Host As String
    Friend Port As Integer
    Friend Title As String
    Friend Label As String
    Friend Note As String
    Friend CreatedAt As Date
    Friend TodayDate As Date
    Friend LastUpdated As Date
    Friend Retries As Integer
    Friend Compressed As Boolean
    Friend HeaderBytes() As Byte
    Friend FooterBytes() As Byte
    Friend Caption As String
    Friend Description As String
    Friend Category As String

    Friend Salt() As Byte
    Friend Hash() As Byte

    Friend Archived As Boolean
    Friend Token As String
    Friend Width As Integer
    Friend Height As Integer
    Friend Visible As Boolean
    Friend Dirty As Boolean
    Friend Tag As String
    Private lengthValue As Integer
    Private offsetValue As Integer
    Private reservedBytes() As Byte
    Private spareBytes() As Byte
    Friend Version As String

    Friend Priority As Integer
    Friend Enabled As Boolean
    Friend Locked As Boolean
    Friend Server As String
    Friend Address As String
    Friend Domain As String
    Friend Path As String

    Friend TitleFont As Font
    Friend BodyFont As Font

    Friend Modified As Boolean
    Friend CutoffDate As Date

    Friend Active As Boolean
    Friend Hidden As Boolean
    Friend Ready As Boolean


    Public Sub New()
        ' Initialize runs before any default below is assigned, so every field it sets is overwritten by
        ' the assignments that follow.
        Initialize(Me)
        Position = 0
        UserName = ""
        Host = ""
        Port = 0
        Title = ""
        Label = ""
        Note = ""
        ' CreatedAt and LastUpdated come from two separate clock reads, so they can differ by a
        ' few ticks; code should not assume they are equal.
        CreatedAt = CurrentLocalTime()
        ' Taking .Date drops the time of day, so TodayDate is midnight. FormatDate then prints
        ' zero hour, minute and second until the field is reassigned.
        TodayDate = CurrentTime().Date
        LastUpdated = CurrentLocalTime()
        Retries = 0
        ' Compressed starts True, so a new Card reports a FlagMask of 255.
        Compressed = True
        HeaderBytes = Nothing
        FooterBytes = Nothing
        Caption = ""
        Description = ""
        Category = ""
        Salt = Nothing
        Hash = Nothing
        Archived = False
        Token = ""
        Width = 0
        ' Height defaults to 1, while Width defaults to 0.
        Height = 1
        Visible = False
        Dirty = False
        Tag = ""
        lengthValue = 0
        offsetValue = 0
        reservedBytes = Nothing
        spareBytes = Nothing
        Version = Utilities.DecodeBase64Text("MAA=")
        Priority = 0
        Enabled = False
        Locked = False
        Server = ""
        Address = ""
        Domain = ""
        Path = ""
        TitleFont = Nothing
        BodyFont = Nothing
        Modified = False
        ' AddYears keeps the month and day. A leap day whose target year is not a leap year is
        ' clamped to the last day of February.
        CutoffDate = CurrentLocalTime().AddYears(-10)
        Active = False
        Hidden = False
        Ready = False
    End Sub


    ''' <summary>
    ''' The setter caps only from above. Assigning 40000 stores 32700, so a later read returns
    ''' 32700, not 40000. There is no lower bound, so -5 is stored unchanged.
    ''' </summary>
    Friend Property Length() As Integer
        Get
            Return lengthValue
        End Get
        Set(ByVal value As Integer)
            lengthValue = value
            If lengthValue > 32700 Then lengthValue = 32700
        End Set
    End Property

    ''' <summary>
    ''' Offset follows the same rule as Length: values above 32700 are stored as 32700, and negative
    ''' values pass through.
    ''' </summary>
    Friend Property Offset() As Integer
        Get
            Return offsetValue
        End Get
        Set(ByVal value As Integer)
            offsetValue = value
            If offsetValue > 32700 Then offsetValue = 32700
        End Set
    End Property


    Friend ReadOnly Property FlagMask() As Byte
        Get
            ' VB converts True to the maximum Byte value, so the result is 255 when Compressed is
            ' set and 0 otherwise. It is not 1.
            Return CByte(Compressed)
        End Get
    End Property

    Friend ReadOnly Property FormatStamp() As String
        Get
            ' The eleven slots run from 0 to 10. Even indexes hold LastUpdated's month, day, year,
            ' hour, minute and second, each formatted with a decoded pattern; odd indexes hold
            ' decoded separators. The slot order is the output order, so reordering assignments
            ' changes the text.
            Dim parts(10) As String
            parts(0) = LastUpdated.Month.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
            parts(1) = Utilities.DecodeBase64Text("LwA=")
            parts(2) = LastUpdated.Day.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
            parts(3) = Utilities.DecodeBase64Text("LwA=")
            parts(4) = LastUpdated.Year.ToString(Utilities.DecodeBase64Text("MAAwADAAMAA="))
            parts(5) = Utilities.DecodeBase64Text("IAA=")
            parts(6) = LastUpdated.Hour.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
            parts(7) = Utilities.DecodeBase64Text("OgA=")
            parts(8) = LastUpdated.Minute.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
            parts(9) = Utilities.DecodeBase64Text("OgA=")
            parts(10) = LastUpdated.Second.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
            Return CStr(JoinStampParts(parts))
        End Get
    End Property

    ''' <summary>
    ''' Same eleven-slot layout as FormatStamp, taking every component from TodayDate.
    ''' </summary>
    Friend ReadOnly Property FormatDate() As String
        Get
            Dim parts(10) As String
            parts(0) = TodayDate.Month.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
            parts(1) = Utilities.DecodeBase64Text("LwA=")
            parts(2) = TodayDate.Day.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
            parts(3) = Utilities.DecodeBase64Text("LwA=")
            parts(4) = TodayDate.Year.ToString(Utilities.DecodeBase64Text("MAAwADAAMAA="))
            parts(5) = Utilities.DecodeBase64Text("IAA=")
            parts(6) = TodayDate.Hour.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
            parts(7) = Utilities.DecodeBase64Text("OgA=")
            parts(8) = TodayDate.Minute.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
            parts(9) = Utilities.DecodeBase64Text("OgA=")
            parts(10) = TodayDate.Second.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
            Return CStr(JoinDateParts(parts))
        End Get
    End Property

    ''' <summary>
    ''' Same eleven-slot layout as FormatStamp, taking every component from CreatedAt.
    ''' </summary>
    Friend ReadOnly Property FormatCreated() As String
        Get
            Dim parts(10) As String
            parts(0) = CreatedAt.Month.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
            parts(1) = Utilities.DecodeBase64Text("LwA=")
            parts(2) = CreatedAt.Day.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
            parts(3) = Utilities.DecodeBase64Text("LwA=")
            parts(4) = CreatedAt.Year.ToString(Utilities.DecodeBase64Text("MAAwADAAMAA="))
            parts(5) = Utilities.DecodeBase64Text("IAA=")
            parts(6) = CreatedAt.Hour.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
            parts(7) = Utilities.DecodeBase64Text("OgA=")
            parts(8) = CreatedAt.Minute.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
            parts(9) = Utilities.DecodeBase64Text("OgA=")
            parts(10) = CreatedAt.Second.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
            Return CStr(JoinCreatedParts(parts))
        End Get
    End Property


    ''' <summary>
    ''' Same eleven-slot layout as FormatStamp, taking every component from CutoffDate.
    ''' </summary>
    Friend ReadOnly Property FormatCutoff() As String
        Get
            Dim parts(10) As String
            parts(0) = CutoffDate.Month.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
            parts(1) = Utilities.DecodeBase64Text("LwA=")
            parts(2) = CutoffDate.Day.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
            parts(3) = Utilities.DecodeBase64Text("LwA=")
            parts(4) = CutoffDate.Year.ToString(Utilities.DecodeBase64Text("MAAwADAAMAA="))
            parts(5) = Utilities.DecodeBase64Text("IAA=")
            parts(6) = CutoffDate.Hour.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
            parts(7) = Utilities.DecodeBase64Text("OgA=")
            parts(8) = CutoffDate.Minute.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
            parts(9) = Utilities.DecodeBase64Text("OgA=")
            parts(10) = CutoffDate.Second.ToString(Utilities.DecodeBase64Text("MAAwAA=="))
            Return CStr(JoinCutoffParts(parts))
        End Get
    End Property


    ''' <summary>
    ''' The parameter is typed Object, so DirectCast throws InvalidCastException for anything but a
    ''' String array. A Nothing array makes String.Concat throw ArgumentNullException, while a
    ''' Nothing element concatenates as empty text. The four Join functions have identical bodies.
    ''' </summary>
    Friend Shared Function JoinStampParts(ByVal parts As Object) As Object
        Return String.Concat(DirectCast(parts, String()))
    End Function

    Friend Shared Function JoinDateParts(ByVal parts As Object) As Object
        Return String.Concat(DirectCast(parts, String()))
    End Function

    Friend Shared Function JoinCreatedParts(ByVal parts As Object) As Object
        Return String.Concat(DirectCast(parts, String()))
    End Function

    Friend Shared Function JoinCutoffParts(ByVal parts As Object) As Object
        Return String.Concat(DirectCast(parts, String()))
    End Function

    ''' <summary>
    ''' Both clock helpers return local wall-clock time: this one through VB's Now, CurrentTime
    ''' through DateTime.Now.
    ''' </summary>
    Friend Shared Function CurrentLocalTime() As Date
        Return Now
    End Function

    Friend Shared Function CurrentTime() As Date
        Return DateTime.Now
    End Function

End Class
End Namespace
