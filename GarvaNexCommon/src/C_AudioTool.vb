Imports WMPLib

''' <summary>
''' 音楽再生クラス
''' </summary>
''' <remarks></remarks>
Public Class C_AudioTool
    ''' <summary>
    ''' Selects how PlayAutoModuleSelect and the worker loop in bgPlay play the file.
    ''' </summary>
    Private _pPlayStyle As PLAY_STYLE ''' <summary>再生形態を決定する</summary>
    Private _MediaPlayer As WMPLib.WindowsMediaPlayer = Nothing ''' <summary>Mediaプレイヤーインスタンス</summary>
    Private _bgThread As Threading.Thread = Nothing ''' <summary>バックグラウンドスレッド用</summary>
    Private _File As String ''' <summary>バックグラウンド再生ファイル名</summary>
    Private _IsPlayStop As Boolean = False ''' <summary>バックグラウンド再生停止フラグ</summary>
    ''' <summary>
    ''' My.Computer.Audio of the creating context: play and stop must reach the same player, and
    ''' My.Computer differs in a call made through Control.Invoke from another thread. Played through
    ''' its stand-in (stubs/VBDevices), which checks the file before playing as Windows does.
    ''' </summary>
    Private _Audio As VBDevices.Audio = New VBDevices.Audio(My.Computer.Audio)

    Public Property PlayStyle() As PLAY_STYLE
        Get
            Return _pPlayStyle
        End Get
        Set(ByVal value As PLAY_STYLE)
            _pPlayStyle = value
        End Set
    End Property

    ''' <summary>再生はVB.NET標準メソッドによることを前提とする。フォーマットはコンピュータ設定に依存</summary>
    ''' <param name="file"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function PlayAutoModuleSelect(ByVal file As String) As Boolean
        ' Any failure on the fallback path lands in the outer handler, which aborts a running
        ' worker thread and returns False.
        Try
            Try
                '' 再生モードで再生方法を決定
                Select Case _pPlayStyle
                    Case PLAY_STYLE.BGMatONCE
                        _Audio.Play(file, AudioPlayMode.Background)
                    Case PLAY_STYLE.BGMLOOP
                        _Audio.Play(file, AudioPlayMode.BackgroundLoop)
                    Case PLAY_STYLE.WAITING
                        _Audio.Play(file, AudioPlayMode.WaitToComplete)
                End Select

            Catch ex As Exception
                ' When My.Computer.Audio.Play throws for this file, playback falls back to a
                ' Windows Media Player worker thread.


                '' 再生は
                ''（１）BackGroundスレッドによる請け負い
                ''（２）Timer処理によるProcess処理予測がベスト
                '' 今回は１方式にての再生
                _File = file
                ' The flag is reset before the worker reads it, so an earlier StopAutoModuleSelect
                ' does not end the new playback at once.
                _IsPlayStop = False
                Try

                    ' While a worker is still alive, no new thread starts; the running loop
                    ' notices the changed _File and switches to it.
                    If (_bgThread IsNot Nothing) Then
                        If _bgThread.IsAlive Then
                            Exit Try
                        End If
                    End If

                    _bgThread = New Threading.Thread(New Threading.ThreadStart(AddressOf Me.bgPlay))
                    _bgThread.IsBackground = True
                    Select Case _pPlayStyle
                        Case PLAY_STYLE.WAITING
                            '' 再生終了待ち
                            _bgThread.Start()
                            ' WAITING blocks the caller until bgPlay returns, either at the end of
                            ' playback or after a stop request.
                            _bgThread.Join()
                        Case Else
                            _bgThread.Start()
                    End Select

                Catch ex2 As Exception
                    Throw ex2
                End Try
            End Try

            Return True
        Catch ex3 As Exception
            If _bgThread IsNot Nothing Then
                If _bgThread.IsAlive Then
                    _bgThread.Abort()
                End If
                _bgThread = Nothing
            End If
            Return False
        End Try
    End Function

    Public Sub StopAutoModuleSelect()
        Try
            '' 再生再生ストップ及び旧再生スレッドを閉じる
            '' （１）ワンスのみ等は、再生終了にしておき、次処理は行わない
            '' （２）ループの場合は、タイマー更新上切断
            '' （３）BGMの場合は、再生停止

            _Audio.Stop()

            ' _Audio.Stop only affects the first path; the worker loop reads this flag
            ' on its next one-second tick and stops the player.
            _IsPlayStop = True
        Catch ex As Exception

        End Try
    End Sub

    Private Sub bgPlay()
        Try
            '' バックグラウンド再生準備
            _MediaPlayer = New WMPLib.WindowsMediaPlayerClass()
            _MediaPlayer.settings.autoStart = True
            _MediaPlayer.settings.playCount = 1
            _MediaPlayer.URL = _File
            _MediaPlayer.controls.play()
            '' 再生開始を待つ
            Do While Not _IsPlayStop AndAlso (_MediaPlayer.playState = WMPLib.WMPPlayState.wmppsTransitioning _
                OrElse _MediaPlayer.playState = WMPLib.WMPPlayState.wmppsBuffering OrElse _MediaPlayer.playState = WMPLib.WMPPlayState.wmppsWaiting)
                ' Polls once per second while the player prepares the file. A stop request, or a player that
                ' cannot open the file or has already played it to the end, ends the wait; the loop below
                ' then stops, ends or (BGMLOOP) starts the file again.
                Threading.Thread.Sleep(1000)
            Loop

            '' 再生処理は継続
            Do
                '' 再生停止が入ったら抜ける
                If _IsPlayStop Then
                    _MediaPlayer.controls.stop()
                    Exit Do
                End If

                '' 再生モードで再生方法を決定
                Select Case _pPlayStyle
                    Case PLAY_STYLE.BGMatONCE
                        If _MediaPlayer.playState <> WMPLib.WMPPlayState.wmppsPlaying Then
                            Exit Do
                        End If
                    Case PLAY_STYLE.BGMLOOP
                        ' playCount is 1, so looping is done here by starting again whenever the
                        ' player reports Stopped.
                        If _MediaPlayer.playState = WMPLib.WMPPlayState.wmppsStopped Then
                            _MediaPlayer.controls.play()
                        End If
                    Case PLAY_STYLE.WAITING
                        If _MediaPlayer.playState <> WMPLib.WMPPlayState.wmppsPlaying Then
                            Exit Do
                        End If
                End Select

                '' 再生中に新規設定がきた場合は
                '' 再生し直し
                If _File <> _MediaPlayer.URL Then
                    _MediaPlayer.controls.stop()
                    _MediaPlayer.URL = _File
                    _MediaPlayer.controls.play()
                End If
                Threading.Thread.Sleep(1000)
            Loop

        Catch ex As Exception
        Finally
            ' The player is released (a COM object on Windows; the stand-in is none) and its reference
            ' cleared when the worker ends, whether normally or by exception.
            If _MediaPlayer IsNot Nothing AndAlso Runtime.InteropServices.Marshal.IsComObject(_MediaPlayer) Then
                Runtime.InteropServices.Marshal.ReleaseComObject(_MediaPlayer)
            End If
            _MediaPlayer = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Numeric values are fixed at 0 to 2.
    ''' </summary>
    Public Enum PLAY_STYLE
        BGMatONCE = 0
        BGMLOOP = 1
        WAITING = 2
    End Enum
End Class
