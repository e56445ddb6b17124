' Stand-in for Microsoft.Speech.Synthesis (only what C_VoiceMessage calls): the text is handed to
' espeak-ng (Debian package espeak-ng), which writes real WAV data into the output stream.
' The installed voices are espeak-ng's (from "espeak-ng --voices"), each reporting the culture of
' its language (Japanese: ja-JP); voices whose language has no .NET culture are left out.
' GetInstalledVoices(culture) lists the voices of exactly that culture, so the invariant culture
' (Mono's InstalledUICulture here) lists none; the synthesizer's default voice is the Japanese one,
' as on a Japanese Windows with the ja-JP Speech runtime language.
Imports System.Collections.ObjectModel
Imports System.Globalization
Imports System.IO
Imports System.Text

Namespace Microsoft.Speech.Synthesis

    Public Class VoiceInfo
        Public ReadOnly Property Name As String
        Public ReadOnly Property Culture As CultureInfo
        ''' <summary>espeak-ng's voice file, passed to -v.</summary>
        Friend ReadOnly Property Id As String

        Friend Sub New(name As String, culture As CultureInfo, id As String)
            Me.Name = name : Me.Culture = culture : Me.Id = id
        End Sub
    End Class

    Public Class InstalledVoice
        Public ReadOnly Property VoiceInfo As VoiceInfo

        Friend Sub New(info As VoiceInfo)
            VoiceInfo = info
        End Sub
    End Class

    Public Class PromptBuilder
        Friend ReadOnly Text As New StringBuilder()

        Public Sub AppendText(textToSpeak As String)
            If Text.Length > 0 Then Text.Append(" "c)
            Text.Append(textToSpeak)
        End Sub
    End Class

    Public Class SpeechSynthesizer
        Implements IDisposable

        Public Const DefaultVoiceLanguage As String = "ja"
        Private Shared _voices As List(Of InstalledVoice)
        Private _voice As VoiceInfo
        Private _rate As Integer = 0
        Private _volume As Integer = 100
        Private _out As Stream

        ' Reads espeak-ng's voice list once: columns Pty, Language, Age/Gender, VoiceName, File.
        Private Shared Function Voices() As List(Of InstalledVoice)
            If _voices IsNot Nothing Then Return _voices
            Dim list As New List(Of InstalledVoice)
            Dim text = Run("--voices", Nothing)
            For Each line In text.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Skip(1)
                Dim f = line.Split({" "c, vbTab}, StringSplitOptions.RemoveEmptyEntries)
                If f.Length < 5 Then Continue For
                Dim ci As CultureInfo = Nothing
                Try
                    ci = CultureInfo.CreateSpecificCulture(f(1))
                Catch ex As Exception
                End Try
                If ci Is Nothing OrElse ci.Name = "" Then Continue For
                list.Add(New InstalledVoice(New VoiceInfo(f(3), ci, f(4))))
            Next
            _voices = list
            Return list
        End Function

        ' Runs espeak-ng with the arguments; returns its standard output, throws when it fails.
        Private Shared Function Run(args As String, stdin As String) As String
            Dim psi As New ProcessStartInfo("espeak-ng", args) With {.UseShellExecute = False, .RedirectStandardOutput = True,
                .RedirectStandardError = True, .RedirectStandardInput = stdin IsNot Nothing, .StandardOutputEncoding = Encoding.UTF8}
            Using p = Process.Start(psi)
                Dim errText = p.StandardError.ReadToEndAsync()
                If stdin IsNot Nothing Then
                    Dim w As New StreamWriter(p.StandardInput.BaseStream, New UTF8Encoding(False))
                    w.Write(stdin) : w.Close()
                End If
                Dim out = p.StandardOutput.ReadToEnd()
                p.WaitForExit()
                If p.ExitCode <> 0 Then Throw New InvalidOperationException("espeak-ng failed: " & errText.Result)
                Return out
            End Using
        End Function

        Public Sub New()
            _voice = Voices().Select(Function(v) v.VoiceInfo).FirstOrDefault(Function(v) v.Id.EndsWith("/" & DefaultVoiceLanguage))
        End Sub

        Public Function GetInstalledVoices(culture As CultureInfo) As ReadOnlyCollection(Of InstalledVoice)
            If culture Is Nothing Then Throw New ArgumentNullException(NameOf(culture))
            Return Voices().Where(Function(v) v.VoiceInfo.Culture.Name = culture.Name AndAlso culture.Name <> "").ToList().AsReadOnly()
        End Function

        Public Sub SelectVoice(name As String)
            Dim v = Voices().FirstOrDefault(Function(x) x.VoiceInfo.Name = name)
            If v Is Nothing Then Throw New ArgumentException("Cannot set voice. No matching voice is installed or the voice was disabled.", NameOf(name))
            _voice = v.VoiceInfo
        End Sub

        ''' <summary>-10 to 10; espeak-ng speaks 175 words a minute at 0, three times faster at 10.</summary>
        Public Property Rate As Integer
            Get
                Return _rate
            End Get
            Set(value As Integer)
                If value < -10 OrElse value > 10 Then Throw New ArgumentOutOfRangeException(NameOf(value))
                _rate = value
            End Set
        End Property

        ''' <summary>0 to 100; espeak-ng's amplitude (its default is 100).</summary>
        Public Property Volume As Integer
            Get
                Return _volume
            End Get
            Set(value As Integer)
                If value < 0 OrElse value > 100 Then Throw New ArgumentOutOfRangeException(NameOf(value))
                _volume = value
            End Set
        End Property

        Public Sub SetOutputToWaveStream(audioDestination As Stream)
            If audioDestination Is Nothing Then Throw New ArgumentNullException(NameOf(audioDestination))
            _out = audioDestination
        End Sub

        ' Speaks into the wave stream: espeak-ng writes a WAV file, whose bytes are copied at the
        ' stream's position.
        Public Sub Speak(prompt As PromptBuilder)
            If prompt Is Nothing Then Throw New ArgumentNullException(NameOf(prompt))
            If _out Is Nothing Then Throw New InvalidOperationException("No output is set; call SetOutputToWaveStream first.")
            Dim wav = Path.GetTempFileName()
            Try
                Dim wpm = Math.Max(80, Math.Min(450, CInt(175 * Math.Pow(3, _rate / 10))))
                Dim args = String.Format("{0}-s {1} -a {2} -w ""{3}"" --stdin",
                    If(_voice Is Nothing, "", "-v " & _voice.Id & " "), wpm, _volume, wav)
                Run(args, prompt.Text.ToString())
                Dim data = File.ReadAllBytes(wav)
                _out.Write(data, 0, data.Length)
            Finally
                File.Delete(wav)
            End Try
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Namespace
