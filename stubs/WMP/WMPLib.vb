' Stand-in for WMPLib, the Windows Media Player type library (a player, a device: not served).
' The player keeps its media URL, play state, volume and position and plays nothing.
Namespace WMPLib

    ''' <summary>
    ''' The player's states, with the values the code compares against (3 is playing).
    ''' </summary>
    Public Enum WMPPlayState
        wmppsUndefined = 0
        wmppsStopped = 1
        wmppsPaused = 2
        wmppsPlaying = 3
        wmppsScanForward = 4
        wmppsScanReverse = 5
        wmppsBuffering = 6
        wmppsWaiting = 7
        wmppsMediaEnded = 8
        wmppsTransitioning = 9
        wmppsReady = 10
        wmppsReconnecting = 11
        wmppsLast = 12
    End Enum

    ''' <summary>
    ''' The player's settings: volume 0 to 100, and whether a new URL starts at once.
    ''' </summary>
    Public Interface IWMPSettings
        Property volume As Integer
    End Interface

    ''' <summary>
    ''' The transport controls: play, pause, stop and the position in seconds.
    ''' </summary>
    Public Interface IWMPControls
        Sub play()
        Sub pause()
        Sub [stop]()
        Property currentPosition As Double
    End Interface

    ''' <summary>
    ''' The state behind one player: what the controls and settings act on.
    ''' </summary>
    Friend Class PlayerCore
        Implements IWMPSettings, IWMPControls

        Private pURL As String = ""
        Private pState As WMPPlayState = WMPPlayState.wmppsUndefined
        Private pVolume As Integer = 50
        Private pPosition As Double = 0

        Public Event StateChanged()

        Public Property URL As String
            Get
                Return pURL
            End Get
            Set(value As String)
                pURL = If(value, "")
                pPosition = 0
                If pURL = "" Then
                    SetState(WMPPlayState.wmppsUndefined)
                Else
                    SetState(WMPPlayState.wmppsPlaying)
                End If
            End Set
        End Property

        Public ReadOnly Property playState As WMPPlayState
            Get
                Return pState
            End Get
        End Property

        Public Property volume As Integer Implements IWMPSettings.volume
            Get
                Return pVolume
            End Get
            Set(value As Integer)
                ' The real player keeps the volume within 0 to 100.
                pVolume = Math.Max(0, Math.Min(100, value))
                RaiseEvent StateChanged()
            End Set
        End Property

        Public Sub play() Implements IWMPControls.play
            ' Nothing to play without media.
            If pURL <> "" Then SetState(WMPPlayState.wmppsPlaying)
        End Sub

        Public Sub pause() Implements IWMPControls.pause
            If pState = WMPPlayState.wmppsPlaying Then SetState(WMPPlayState.wmppsPaused)
        End Sub

        Public Sub [stop]() Implements IWMPControls.stop
            If pURL <> "" Then
                pPosition = 0
                SetState(WMPPlayState.wmppsStopped)
            End If
        End Sub

        Public Property currentPosition As Double Implements IWMPControls.currentPosition
            Get
                Return pPosition
            End Get
            Set(value As Double)
                If pURL <> "" Then pPosition = Math.Max(0, value)
            End Set
        End Property

        ''' <summary>
        ''' Releases the media: the URL is cleared and the state is undefined.
        ''' </summary>
        Public Sub close()
            pURL = ""
            pPosition = 0
            SetState(WMPPlayState.wmppsUndefined)
        End Sub

        Private Sub SetState(value As WMPPlayState)
            pState = value
            RaiseEvent StateChanged()
        End Sub
    End Class

    ''' <summary>
    ''' The player object without a window (the shared player of the program).
    ''' </summary>
    Public Class WindowsMediaPlayer
        Private pCore As New PlayerCore

        Public Property URL As String
            Get
                Return pCore.URL
            End Get
            Set(value As String)
                pCore.URL = value
            End Set
        End Property

        Public ReadOnly Property playState As WMPPlayState
            Get
                Return pCore.playState
            End Get
        End Property

        Public ReadOnly Property controls As IWMPControls
            Get
                Return pCore
            End Get
        End Property

        Public ReadOnly Property settings As IWMPSettings
            Get
                Return pCore
            End Get
        End Property

        Public Sub close()
            pCore.close()
        End Sub
    End Class

End Namespace
