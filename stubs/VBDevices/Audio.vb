' Stand-in for Visual Basic's My.Computer.Audio (Microsoft.VisualBasic.Devices.Audio; only what
' C_AudioTool calls). On Windows, Play checks the file before it returns: a missing file throws
' FileNotFoundException and a file that is not a PCM wave throws InvalidOperationException, so that
' C_AudioTool falls back to Windows Media Player. Mono's Play (Background, BackgroundLoop) returns at
' once and loads the file on a pool thread (a missing file ends the process, other formats play
' silence); this class makes that check first and then hands the file to the given Mono Audio.
Namespace VBDevices

    Public Class Audio
        Private ReadOnly _audio As Microsoft.VisualBasic.Devices.Audio

        Public Sub New(ByVal audio As Microsoft.VisualBasic.Devices.Audio)
            _audio = audio
        End Sub

        ' A PCM wave: "RIFF", "WAVE", then chunks (id, size, data padded to even) up to "fmt ", whose
        ' format tag is 1.
        Public Sub Play(ByVal location As String, ByVal playMode As AudioPlayMode)
            Dim b = IO.File.ReadAllBytes(location)
            Dim chunk = Function(at As Long) If(at + 8 <= b.Length, Text.Encoding.ASCII.GetString(b, at, 4), "")
            Dim i As Long = If(chunk(0) = "RIFF" AndAlso chunk(8) = "WAVE", 12, b.Length)
            Do While chunk(i) <> "" AndAlso chunk(i) <> "fmt "
                Dim size As Long = BitConverter.ToUInt32(b, i + 4)
                i += 8 + size + (size And 1)
            Loop
            If chunk(i) <> "fmt " OrElse i + 10 > b.Length OrElse BitConverter.ToInt16(b, i + 8) <> 1 Then
                Throw New InvalidOperationException("Only PCM wave files can be played: " & location)
            End If
            _audio.Play(location, playMode)
        End Sub

        Public Sub [Stop]()
            _audio.Stop()
        End Sub
    End Class
End Namespace
