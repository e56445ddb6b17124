''' <summary>
''' マルチメディア共通関連
''' </summary>
''' <remarks></remarks>
Public Class C_Media

    ''' <summary>
    ''' 音関連ツール
    ''' </summary>
    ''' <remarks></remarks>
    Public Class SoundTool

        ''' <summary>
        ''' 音声合成エンジン関連
        ''' </summary>
        ''' <remarks></remarks>
        Public Class VoiceTool : Inherits C_VoiceMessage

        End Class

        ''' <summary>
        ''' Makes C_VoiceRecgnizer available under this nested name, and adds nothing but a
        ''' constructor.
        ''' </summary>
        Public Class VoiceRecognizer : Inherits C_VoiceRecgnizer

            Public Sub New(ByVal GrammerFileName As String)

                ' The grammar file name is passed to the base constructor unchanged.
                MyBase.New(GrammerFileName)

            End Sub

        End Class

        Public Class VoiceEventArgs : Inherits C_SpeechEventArgs

            Public Sub New(ByVal Count As Integer)

                ' Count is passed to the base event-args constructor unchanged.
                MyBase.New(Count)

            End Sub

        End Class

        ''' <summary>
        ''' Adds no members of its own to C_AudioTool.
        ''' </summary>
        Public Class AudioTool : Inherits C_AudioTool
        End Class

    End Class

End Class
