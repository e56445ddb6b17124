' Plays an alarm sound chosen by file extension: a .txt file's text is spoken by the voice tool,
' looping when PlayStyle is BGMLOOP, and any other file goes to the audio tool with the same play
' style. AudioPath and PlayStyle are read at play time, so set them before calling PlayAudio;
' StopAudio stops both tools.
Imports GarvaNex.Common
Imports GarvaNex.Common.C_Media
Imports System.IO
Imports System.Text

''' <summary>
''' サウンドコントロール
''' </summary>
''' <remarks></remarks>
Public Class C_SoundCtrl

    Private _AudioPath As String
    Private _PlayStyle As C_AudioTool.PLAY_STYLE

    Private _AudioUtil As New SoundTool.AudioTool
    Private _VoiceUtil As New SoundTool.VoiceTool

    Public Property AudioPath() As String
        Set(ByVal value As String)
            _AudioPath = value
        End Set
        Get
            Return _AudioPath
        End Get
    End Property
    Public Property PlayStyle() As C_AudioTool.PLAY_STYLE
        Set(ByVal value As C_AudioTool.PLAY_STYLE)
            _PlayStyle = value
        End Set
        Get
            Return _PlayStyle
        End Get
    End Property

    Public Function PlayAudio(Optional ByVal dmsg As String = "") As Boolean

        Try
            If Path.GetExtension(_AudioPath) = ".txt" Then

                Dim tmpMessage As String = File.ReadAllText(_AudioPath, Encoding.Default)

                'オプションに応じて再生
                If _PlayStyle = C_AudioTool.PLAY_STYLE.BGMLOOP Then
                    _VoiceUtil.IsLoop = True
                Else
                    _VoiceUtil.IsLoop = False
                End If

                ' An empty text file falls back to dmsg, the caller's default message.
                If tmpMessage <> "" Then
                    _VoiceUtil.Voice(tmpMessage)
                Else
                    _VoiceUtil.Voice(dmsg)
                End If

            Else
                _AudioUtil.PlayStyle = _PlayStyle
                Return _AudioUtil.PlayAutoModuleSelect(_AudioPath)
            End If
            ' The speech branch returns True once speech starts; only the audio branch passes on
            ' the tool's own result.
            Return True
        Catch ex As Exception
            ' The callers show the error with the file name.
            Throw ex
        End Try

    End Function

    Public Function StopAudio() As Boolean

        Try

            ' Both tools are stopped whichever one played, and any exception is swallowed.
            _VoiceUtil.VoiceStop()
            _AudioUtil.StopAutoModuleSelect()

        Catch ex As Exception

        End Try
    End Function

End Class
