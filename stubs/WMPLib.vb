' Stand-in for WMPLib (the Windows Media Player COM control), for which there is no COM here.
' It keeps the URL and the play state and raises PlayStateChange as the real player does; it
' plays no sound, so a started play runs to its end and stops as soon as the message loop runs,
' after play has returned, as the real player reports it.
Namespace WMPLib

    Public Enum WMPPlayState
        wmppsUndefined = 0
        wmppsStopped = 1
        wmppsPlaying = 3
        wmppsMediaEnded = 8
    End Enum

    Public Delegate Sub _WMPOCXEvents_PlayStateChangeEventHandler(ByVal NewState As Integer)

    Public Interface _WMPOCXEvents_Event
        Event PlayStateChange As _WMPOCXEvents_PlayStateChangeEventHandler
    End Interface

    Public Class IWMPControls
        Private ReadOnly _player As WindowsMediaPlayer

        Friend Sub New(ByVal player As WindowsMediaPlayer)
            _player = player
        End Sub

        Public Sub play()
            If String.IsNullOrEmpty(_player.URL) Then Return
            _player.ChangeState(WMPPlayState.wmppsPlaying)
            Dim ending As New Timer() With {.Interval = 1}
            AddHandler ending.Tick, Sub()
                                        ending.Dispose()
                                        _player.ChangeState(WMPPlayState.wmppsMediaEnded)
                                        _player.ChangeState(WMPPlayState.wmppsStopped)
                                    End Sub
            ending.Start()
        End Sub

        Public Sub [stop]()
            If _player.playState <> WMPPlayState.wmppsStopped Then _player.ChangeState(WMPPlayState.wmppsStopped)
        End Sub
    End Class

    Public Class WindowsMediaPlayer
        Implements _WMPOCXEvents_Event

        Private _url As String = ""
        Private _state As WMPPlayState = WMPPlayState.wmppsUndefined
        Private ReadOnly _controls As IWMPControls

        Public Event PlayStateChange As _WMPOCXEvents_PlayStateChangeEventHandler Implements _WMPOCXEvents_Event.PlayStateChange

        Public Sub New()
            _controls = New IWMPControls(Me)
        End Sub

        Public Property URL As String
            Get
                Return _url
            End Get
            Set(ByVal value As String)
                _url = If(value, "")
            End Set
        End Property

        Public ReadOnly Property controls As IWMPControls
            Get
                Return _controls
            End Get
        End Property

        Public ReadOnly Property playState As WMPPlayState
            Get
                Return _state
            End Get
        End Property

        Public Sub close()
            _controls.stop()
            _url = ""
        End Sub

        Friend Sub ChangeState(ByVal state As WMPPlayState)
            _state = state
            RaiseEvent PlayStateChange(CInt(state))
        End Sub
    End Class

End Namespace
