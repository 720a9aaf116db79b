' Stand-in for WMPLib, the phone's Windows Media Player, with no sound: a clock runs while it
' plays, and the length of a recording comes from its file size at a fixed bit rate.
Imports System.IO

Namespace WMPLib

    Public Enum WMPPlayState
        wmppsStopped = 1
        wmppsPaused = 2
        wmppsPlaying = 3
    End Enum

    Public Class WindowsMediaPlayer
        Public ReadOnly settings As New PlayerSettings
        Public ReadOnly controls As New PlayerControls
        Private source As String = ""

        Public Property URL() As String
            Get
                Return source
            End Get
            Set(ByVal value As String)
                ' Setting URL here only loads the file and leaves the player stopped until
                ' controls.play is called, whereas Windows Media Player starts playback on a new
                ' URL when settings.autoStart is true, which is its default.
                source = value
                controls.Load(value)
            End Set
        End Property

        Public ReadOnly Property playState() As WMPPlayState
            Get
                Return controls.State()
            End Get
        End Property

        Public ReadOnly Property currentMedia() As PlayerMedia
            Get
                Return New PlayerMedia With {.duration = controls.Duration}
            End Get
        End Property

        Public Sub close()
            URL = ""
        End Sub
    End Class

    Public Class WindowsMediaPlayerClass
        Inherits WindowsMediaPlayer
    End Class

    Public Class PlayerSettings
        Public volume As Integer
    End Class

    Public Class PlayerMedia
        Public duration As Double
    End Class

    Public Class PlayerControls
        ''' <summary>32 kbit/s.</summary>
        Private Const BytesPerSecond As Double = 4000
        Friend Duration As Double
        Private playing As WMPPlayState = WMPPlayState.wmppsStopped
        Private offset As Double
        Private startedAt As DateTime

        Friend Sub Load(ByVal file As String)
            [stop]()
            Duration = 0
            ' The length comes from the file size, not from the media: an 8000-byte file reports 2
            ' seconds, whatever its encoding.
            If System.IO.File.Exists(file) Then Duration = New FileInfo(file).Length / BytesPerSecond
        End Sub

        ''' <summary>Playing ends by itself at the end of the recording.</summary>
        Friend Function State() As WMPPlayState
            If playing = WMPPlayState.wmppsPlaying AndAlso currentPosition >= Duration Then [stop]()
            Return playing
        End Function

        Public Sub play()
            If playing <> WMPPlayState.wmppsPlaying Then startedAt = DateTime.Now
            playing = WMPPlayState.wmppsPlaying
        End Sub

        Public Sub pause()
            If playing = WMPPlayState.wmppsPlaying Then
                offset = currentPosition
                playing = WMPPlayState.wmppsPaused
            End If
        End Sub

        Public Sub [stop]()
            playing = WMPPlayState.wmppsStopped
            offset = 0
        End Sub

        Public Property currentPosition() As Double
            Get
                If playing <> WMPPlayState.wmppsPlaying Then Return offset
                Return Math.Min(Duration, offset + (DateTime.Now - startedAt).TotalSeconds)
            End Get
            Set(ByVal value As Double)
                offset = value
                startedAt = DateTime.Now
            End Set
        End Property
    End Class

End Namespace
