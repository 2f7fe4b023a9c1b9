Namespace bi
''' <summary>
''' The sound of a card, played through the media player (WMPLib). Prepare takes the file; the
''' form then plays it with its player when PlayerKind is 2. IsPlaying is set while a sound plays and
''' LastError holds the error of the last Prepare, if any.
''' </summary>
Public Class PlaybackSession

    Public Const MediaPlayerKind As Integer = 2

    Private _isPlaying As Boolean
    Private _lastError As Exception

    Private _playerKind As Integer
    Private _source As String = ""

    Public Sub New()
    End Sub

    ''' <summary>
    ''' A missing file leaves PlayerKind at 0 and puts a FileNotFoundException into LastError, so the
    ''' caller plays nothing and can tell the user why.
    ''' </summary>
    Public Sub Prepare(ByVal path As String)
        _lastError = Nothing
        _playerKind = 0
        _source = If(path, "")
        If _source.Length = 0 OrElse Not System.IO.File.Exists(_source) Then
            _lastError = New System.IO.FileNotFoundException(_source)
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
            Return _isPlaying
        End Get
        Set(ByVal value As Boolean)
            _isPlaying = value
        End Set
    End Property

    Public ReadOnly Property LastError() As Exception
        Get
            Return _lastError
        End Get
    End Property

    ''' <summary>
    ''' Asks the user for the sound file to attach to a card; "" when cancelled.
    ''' </summary>
    Public Shared Function GetCurrentSource() As String
        Return SoundFileChooser()
    End Function

    Friend Shared SoundFileChooser As System.Func(Of String) = AddressOf ChooseSoundFile

    Private Shared Function ChooseSoundFile() As String
        Using dialog As New System.Windows.Forms.OpenFileDialog()
            dialog.Filter = "*.wav;*.mp3;*.wma|*.wav;*.mp3;*.wma"
            If dialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Return dialog.FileName
            End If
        End Using
        Return ""
    End Function

End Class
End Namespace
