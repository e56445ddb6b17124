' Stand-in for Windows Media Player's WMPLib (only what C_AudioTool.bgPlay calls): the file is handed
' to sox's "play" (Debian package sox), and playState is read from that process: playing while it
' runs, stopped when it ends or is stopped, ready (nothing playing) when the player failed.
Namespace WMPLib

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

    Public Interface IWMPSettings
        Property autoStart As Boolean
        Property playCount As Integer
    End Interface

    Public Interface IWMPControls
        Sub play()
        Sub [stop]()
    End Interface

    Public Interface WindowsMediaPlayer
        Property URL As String
        ReadOnly Property settings As IWMPSettings
        ReadOnly Property controls As IWMPControls
        ReadOnly Property playState As WMPPlayState
    End Interface

    Public Class WindowsMediaPlayerClass
        Implements WindowsMediaPlayer, IWMPSettings, IWMPControls

        ''' <summary>The player program (sox); PATH is searched.</summary>
        Public Const PlayerProgram As String = "play"
        Private _url As String = ""
        Private _proc As Process
        Private _stopped As Boolean

        Public Property autoStart As Boolean = True Implements IWMPSettings.autoStart
        Public Property playCount As Integer = 1 Implements IWMPSettings.playCount

        Public ReadOnly Property settings As IWMPSettings Implements WindowsMediaPlayer.settings
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property controls As IWMPControls Implements WindowsMediaPlayer.controls
            Get
                Return Me
            End Get
        End Property

        ' Setting URL stops what plays and, with autoStart, starts the new file.
        Public Property URL As String Implements WindowsMediaPlayer.URL
            Get
                Return _url
            End Get
            Set(value As String)
                [stop]()
                _url = If(value, "")
                If autoStart AndAlso _url <> "" Then play()
            End Set
        End Property

        Public ReadOnly Property playState As WMPPlayState Implements WindowsMediaPlayer.playState
            Get
                SyncLock Me
                    If _proc Is Nothing Then Return If(_stopped, WMPPlayState.wmppsStopped, WMPPlayState.wmppsUndefined)
                    If Not _proc.HasExited Then Return WMPPlayState.wmppsPlaying
                    If _stopped OrElse _proc.ExitCode = 0 Then Return WMPPlayState.wmppsStopped
                    Return WMPPlayState.wmppsReady
                End SyncLock
            End Get
        End Property

        ' Starts the player unless it is already playing; playCount plays the file that many times.
        Public Sub play() Implements IWMPControls.play
            SyncLock Me
                If _url = "" OrElse (_proc IsNot Nothing AndAlso Not _proc.HasExited) Then Exit Sub
                Dim file = _url
                If file.StartsWith("file:", StringComparison.OrdinalIgnoreCase) Then file = New Uri(file).LocalPath
                file = file.Replace("\"c, "/"c)
                Dim args = "-q """ & file & """"
                If playCount > 1 Then args &= " repeat " & (playCount - 1)
                Dim psi As New ProcessStartInfo(PlayerProgram, args) With {.UseShellExecute = False, .RedirectStandardError = True}
                _stopped = False
                _proc = Process.Start(psi)
                _proc.BeginErrorReadLine()
            End SyncLock
        End Sub

        Public Sub [stop]() Implements IWMPControls.stop
            SyncLock Me
                If _proc Is Nothing Then Exit Sub
                _stopped = True
                Try
                    If Not _proc.HasExited Then _proc.Kill()
                    _proc.WaitForExit(2000)
                Catch ex As InvalidOperationException
                End Try
            End SyncLock
        End Sub
    End Class
End Namespace
