' Wraps a Windows Media Player COM object in a form-hosted control with three touch buttons and a
' percent trackbar. play loads a file, sets the audio route through the native DLL and starts
' tmrPos, whose ticks move the trackbar. Dragging the trackbar raises changePos, which seeks and
' keeps the previous play or pause state. The route is set from hSetOn before each start and set
' with False on pause or when playback ends. unload must be called once at the end; it disposes
' the parts and releases the COM object.
Imports StedySoft.SenseSDK 'Used for Touchscreenbuttonsize [32x16]
Imports WMPLib
Imports System.Reflection
''' <summary>
''' Audio player control with a trackbar that seeks in percent, plus rewind, play/pause and an audio
''' path toggle via DynRilDll.
''' </summary>
Public Class MediaPlayer

#Region " DECLARATION "
    ''' <summary>
    ''' Shows position as 0 to 100 percent of the media duration, and is disabled while nothing is
    ''' playing or paused.
    ''' </summary>
    Private playerPos As SenseTrackbarControl
    Private player As WMPLib.WindowsMediaPlayer
    ''' <summary>
    ''' Requested route: True makes setHeadset pass 1 and False passes 0. It starts True and only
    ''' btnSpkClick toggles it.
    ''' </summary>
    Private hSetOn As Boolean = True
    ''' <summary>
    ''' Current process id, passed to NetworkInit on every setHeadset call.
    ''' </summary>
    Dim hInstance As Int64
#End Region

#Region " INTERFACE "

    ''' <summary>
    ''' Native entry points used by setHeadset, where each route change sits between NetworkInit and
    ''' NetworkDeinit.
    ''' </summary>
    Public Declare Function NetworkInit Lib "DynRilDll.dll" ( _
                            ByVal hInstance As Int64) As Integer

    Public Declare Sub NetworkDeinit Lib "DynRilDll.dll" _
                            Alias "NetworkDeinit" ()

    Public Declare Function SetAudioPath Lib "DynRilDll.dll" ( _
                             ByVal nPath As Integer) As Integer

    Public Declare Sub DebugMode Lib "DynRilDll.dll" ( _
                            ByVal state As Boolean)

#End Region


#Region " CONSTRUCTOR "

    ''' <summary>
    ''' Initialize Audiosystem, Buttons, Trackbar, Timer...
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        InitializeComponent()

        playerPos = New SenseTrackbarControl
        player = New WMPLib.WindowsMediaPlayerClass
        hInstance = Process.GetCurrentProcess.Id

        playerPos.Dock = DockStyle.Fill
        playerPos.Enabled = False
        ' The trackbar stays disabled until play, the play button or the rewind button starts
        ' tracking.
        Me.pnlPlayerPos.Controls.Add(playerPos)

        Dim btn As New SenseButtonControl
        btn.Dock = DockStyle.Fill
        btn.Text = "|<<"
        Me.pnlPlayerRWD.Controls.Add(btn)
        ' The buttons are built in code and wired to private handlers. The Spkr label matches
        ' hSetOn starting as True.
        AddHandler btn.Click, AddressOf btnRwdClick

        btn = New SenseButtonControl
        btn.Dock = DockStyle.Fill
        btn.Text = ">/||"
        Me.pnlPlayerPlay.Controls.Add(btn)
        AddHandler btn.Click, AddressOf btnPlayClick

        btn = New SenseButtonControl
        btn.Dock = DockStyle.Fill
        btn.Text = "Spkr"
        Me.pnlPlayerSpkr.Controls.Add(btn)
        AddHandler btn.Click, AddressOf btnSpkClick

        ' Loads dummy.mp3 from the assembly folder, so the player holds a URL before any real file
        ' is played.
        Me.releaseUrl()
        'Setting the lautstärke
        player.settings.volume = 100
        AddHandler playerPos.OnValueChanged, AddressOf changePos
    End Sub

#End Region

#Region " METHODS MEDIAPLAYER "

    Public Sub releaseUrl()
        player.URL = System.IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly.GetName.CodeBase) & "\dummy.mp3"
    End Sub

    ''' <summary>
    ''' Returns the raw WMPPlayState value, typed as Object because the function has no declared
    ''' type.
    ''' </summary>
    Public Function getState()
        Return player.playState
    End Function

    Public Function getUrl()
        Return player.URL
    End Function

    ''' <summary>
    ''' Nothing happens if the file is missing. Otherwise it routes audio by hSetOn, stops a playing
    ''' track, loads the new URL at full volume, and enables the trackbar and timer so position
    ''' tracking starts.
    ''' </summary>
    Public Sub play(ByVal file As String)
        If System.IO.File.Exists(file) Then
            Me.setHeadset(hSetOn)
            If (player.playState = WMPPlayState.wmppsPlaying) Then
                player.controls.stop()
            End If

            player.URL = file
            player.settings.volume = 100
            player.controls.play()
            playerPos.Enabled = True
            tmrPos.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' While playing or paused, the position becomes a percent; for example, 30 s into a 120 s
    ''' track gives 30 / 120 * 100 = 25. Any other state sets the route with False, zeroes and
    ''' disables the trackbar, and stops the timer, so ticks cease until playback is started again.
    ''' </summary>
    Private Sub tmrPos_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrPos.Tick
        If (player.playState = WMPPlayState.wmppsPlaying) Or (player.playState = WMPPlayState.wmppsPaused) Then
            Me.playerPos.Enabled = True
            Me.playerPos.Value = player.controls.currentPosition / player.currentMedia.duration * 100
        Else
            Me.setHeadset(False)
            Me.playerPos.Value = 0
            Me.playerPos.Enabled = False
            Me.tmrPos.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Seeks to the start. The state is read before pausing, because pause changes playState, and
    ''' play resumes only if it was playing, so a paused track stays paused at 0.
    ''' </summary>
    Private Sub btnRwdClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If (player.playState = WMPPlayState.wmppsPlaying) Or (player.playState = WMPPlayState.wmppsPaused) Then
            Dim previousState As WMPPlayState = player.playState

            player.controls.pause()
            player.controls.currentPosition = 0

            If previousState = WMPPlayState.wmppsPlaying Then
                player.controls.play()
            End If

            Me.playerPos.Enabled = True
            Me.tmrPos.Enabled = True
        End If
    End Sub

    Private Sub btnFfClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If (player.playState = WMPPlayState.wmppsPlaying) Or (player.playState = WMPPlayState.wmppsPaused) Then
            player.controls.pause()
            player.controls.currentPosition = player.currentMedia.duration - 0.6
            player.controls.play()
            Me.playerPos.Enabled = True
            Me.tmrPos.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Flips the requested route and relabels the button: True shows Spkr, False shows HSet. A
    ''' playing track is paused around setHeadset so the new route applies at once; otherwise it
    ''' applies on the next start.
    ''' </summary>
    Private Sub btnSpkClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim btn As SenseButtonControl = DirectCast(sender, SenseButtonControl)

        hSetOn = Not hSetOn

        If hSetOn Then
            btn.Text = "Spkr"
        Else
            btn.Text = "HSet"
        End If

        If player.playState = WMPPlayState.wmppsPlaying Then
            player.controls.pause()
            Me.setHeadset(hSetOn)
            player.controls.play()
        End If
    End Sub

    ''' <summary>
    ''' Pausing sets the route with False. Starting restores the route from hSetOn and re-enables
    ''' the trackbar and timer, which the tick handler turns off once playback stops.
    ''' </summary>
    Private Sub btnPlayClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If (player.playState = WMPPlayState.wmppsPlaying) Then
            Me.setHeadset(False)
            player.controls.pause()
        Else
            Me.setHeadset(hSetOn)
            player.controls.play()
            Me.playerPos.Enabled = True
            Me.tmrPos.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Seeks to value percent of the duration; for example, value 25 on a 120 s track seeks to 30
    ''' s. Play resumes only if the track was playing before. Exceptions are caught and dropped, so
    ''' this handler never throws back into the trackbar.
    ''' </summary>
    Private Sub changePos(ByVal sender As Object, ByVal value As Integer)
        Try
            Dim previousState As WMPPlayState = player.playState

            tmrPos.Enabled = False

            player.controls.pause()


            player.controls.currentPosition = player.currentMedia.duration * (value / 100)


            If previousState = WMPPlayState.wmppsPlaying Then
                player.controls.play()
            End If
            tmrPos.Enabled = True
        Catch ex As Exception

        End Try
    End Sub

#End Region
#Region " METHODS AUDIOSYSTEM "

    ''' <summary>
    ''' Opens the native session, sets path 1 for True or 0 for False, and closes the session. It
    ''' returns the SetAudioPath result, which no caller here reads.
    ''' </summary>
    Private Function setHeadset(ByVal headsetOn As Boolean)
        NetworkInit(hInstance)
        Dim result As Integer

        If (headsetOn = True) Then
            result = SetAudioPath(1) 'Headset
        Else
            result = SetAudioPath(0) 'Speaker
        End If

        NetworkDeinit()
        Return result
    End Function

    ''' <summary>
    ''' Disposes the trackbar and timer, closes the player, and fully releases the COM reference
    ''' before dropping it. It then forces a collection and disposes the control, so the object
    ''' cannot be used afterwards.
    ''' </summary>
    Public Sub unload()
        playerPos.Dispose()
        tmrPos.Dispose()
        player.close()
        If Runtime.InteropServices.Marshal.IsComObject(Me.player) Then Runtime.InteropServices.Marshal.FinalReleaseComObject(Me.player)
        player = Nothing
        GC.Collect()
        Me.Dispose()
    End Sub

#End Region

End Class
