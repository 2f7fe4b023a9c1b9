Namespace bi
''' <summary>
''' The sound of a card, played through the media player (WMPLib). Prepare takes the file; the
''' form then plays it with its player when PlayerKind is 2. nla is set while a sound plays and
''' nlb holds the error of the last Prepare, if any.
''' </summary>
Public Class PlaybackSession

    Public Const MediaPlayerKind As Integer = 2

    Public nla As Boolean
    Public nlb As Exception

    Private _playerKind As Integer
    Private _source As String = ""
    Private Shared _currentSource As String = ""

    Public Sub New()
    End Sub

    ''' <summary>
    ''' A missing file leaves PlayerKind at 0 and puts a FileNotFoundException into nlb, so the
    ''' caller plays nothing and can tell the user why.
    ''' </summary>
    Public Sub Prepare(ByVal path As String)
        nlb = Nothing
        _playerKind = 0
        _source = If(path, "")
        _currentSource = _source
        If _source.Length = 0 OrElse Not System.IO.File.Exists(_source) Then
            nlb = New System.IO.FileNotFoundException(_source)
            Return
        End If
        _playerKind = MediaPlayerKind
    End Sub

    Public ReadOnly Property PlayerKind() As Integer
        Get
            Return _playerKind
        End Get
    End Property

    Public ReadOnly Property Source() As String
        Get
            Return _source
        End Get
    End Property

    Public Property IsPlaying() As Boolean
        Get
            Return nla
        End Get
        Set(ByVal value As Boolean)
            nla = value
        End Set
    End Property

    Public ReadOnly Property LastError() As Exception
        Get
            Return nlb
        End Get
    End Property

    ''' <summary>
    ''' The file handed to the last Prepare of any session; "" before the first.
    ''' </summary>
    Public Shared Function GetCurrentSource() As String
        Return _currentSource
    End Function

End Class
End Namespace
