' Tests of the library's media jobs: voice output, audio playback, voice recognition
' and the grammar file editor form. Sound goes to AlsaSink, ALSA's file plugin standing in for a sound card.
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports System.Threading
Imports GarvaNex.Common

''' <summary>
''' ALSA's default device for this test process and its children (ALSA_CONFIG_PATH): the file plugin
''' over the null device, writing what is played into a file that each opening
''' of the device truncates. Nothing paces it, so a sound is written as fast as it is produced, except
''' its last half second (the device's buffer), which Mono leaves there until it closes the device. (A FIFO
''' read at playing speed would pace it, but the plugin aborts the process when one of Mono's signals
''' cuts short its write into a full FIFO.)
''' </summary>
Friend NotInheritable Class AlsaSink
    ''' <summary>
    ''' Holds the raw output file's path. It stays Nothing until Start runs, and Start uses that as
    ''' its once-only guard. Bytes and Clear use it as is, so Start must run before either of them.
    ''' </summary>
    Private Shared _out As String

    ''' <summary>Bytes played since the device was last opened (0 when it was not opened since Clear).</summary>
    Public Shared ReadOnly Property Bytes As Long
        Get
            ' A new FileInfo is built on each read so the length is never a cached value from an
            ' earlier call. A missing file, as left by Clear, counts as 0 bytes.
            Dim f As New FileInfo(_out)
            Return If(f.Exists, f.Length, 0)
        End Get
    End Property

    ''' <summary>
    ''' Tests call this just before making a sound, so Bytes then measures only that sound.
    ''' File.Delete raises no error when the file is already gone.
    ''' </summary>
    Public Shared Sub Clear()
        File.Delete(_out)
    End Sub

    ''' <summary>
    ''' Runs once per process, under a lock on the type because test classes may be built on
    ''' parallel threads. It must run before the process first opens ALSA. Child processes inherit
    ''' the environment variable, so they write to the same file.
    ''' </summary>
    Public Shared Sub Start()
        SyncLock GetType(AlsaSink)
            If _out IsNot Nothing Then Exit Sub
            Dim dir = Path.Combine(Path.GetTempPath(), "timersuite-alsa-" & Process.GetCurrentProcess().Id)
            Directory.CreateDirectory(dir)
            Dim conf = Path.Combine(dir, "asound.conf")
            _out = Path.Combine(dir, "out.raw")
            ' In ALSA's configuration syntax, "pcm.!default" replaces the default device rather
            ' than adding to it. The raw format writes bare samples with no header, so the file
            ' length is the played data.
            File.WriteAllText(conf, "pcm.!default { type file; slave.pcm ""null""; file """ & _out & """; format ""raw"" }" & vbLf)
            ' The system alsa.conf is loaded first and this file after it, so the override applies
            ' on top of the normal definitions.
            Environment.SetEnvironmentVariable("ALSA_CONFIG_PATH", "/usr/share/alsa/alsa.conf:" & conf)
            AddHandler AppDomain.CurrentDomain.DomainUnload, Sub() Directory.Delete(dir, True)
        End SyncLock
    End Sub
End Class

''' <summary>
''' Each test gets a new instance, so each test has its own temporary folder, removed in Dispose.
''' </summary>
Public Class MediaTests
    Implements IDisposable
    ''' <summary>
    ''' The GUID in the folder name keeps parallel test classes and repeated runs from sharing
    ''' files.
    ''' </summary>
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "timersuite-media-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        AlsaSink.Start()
        Directory.CreateDirectory(_dir)
    End Sub

    ''' <summary>
    ''' A failed delete is swallowed so that a leftover folder does not turn a passing test into a
    ''' failure.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            Directory.Delete(_dir, True)
        Catch ex As IOException
        End Try
    End Sub

    ''' <summary>
    ''' Blocks until the program ends; its exit code is not checked. It is used to make tones with
    ''' sox and to mark the reader script executable.
    ''' </summary>
    Friend Shared Sub Run(program As String, args As String)
        Using p = Process.Start(New ProcessStartInfo(program, args) With {.UseShellExecute = False})
            p.WaitForExit()
        End Using
    End Sub

    ''' <summary>
    ''' Polls the condition every 50 ms and gives up after ms (default 8 s). It returns False rather
    ''' than throwing, so the caller's Assert supplies the message. A condition already true returns
    ''' at once.
    ''' </summary>
    Private Shared Function WaitFor(cond As Func(Of Boolean), Optional ms As Integer = 8000) As Boolean
        Dim sw = Stopwatch.StartNew()
        Do Until cond()
            If sw.ElapsedMilliseconds > ms Then Return False
            Thread.Sleep(50)
        Loop
        Return True
    End Function

    ' True when nothing more is played: the sink's bytes stay the same for a second (after 300 ms).
    Private Shared Function StaysSilent() As Boolean
        ' The first pause lets a stop take effect before the byte count is sampled. The second
        ' checks that the count did not grow for a full second.
        Thread.Sleep(300)
        Dim b = AlsaSink.Bytes
        Thread.Sleep(1000)
        Return AlsaSink.Bytes = b
    End Function

    ''' <summary>A sine tone of the given seconds, 16-bit mono 22050 Hz (44100 data bytes a second).</summary>
    Private Function Tone(seconds As Double) As String
        ' Putting the length in the file name keeps tones of different lengths from overwriting
        ' each other. InvariantCulture keeps a fractional length written with a point. A 2-second
        ' tone is 2 × 44100 = 88200 data bytes.
        Dim f = Path.Combine(_dir, "tone" & seconds & ".wav")
        Run("sox", String.Format(Globalization.CultureInfo.InvariantCulture, "-n -r 22050 -c 1 -b 16 ""{0}"" synth {1} sine 440", f, seconds))
        Return f
    End Function

    ' ---- voice output ----

    ''' <summary>The library's VoiceWord.txt, beside its program (My.Application.Info.DirectoryPath).</summary>
    Private Shared ReadOnly Property WordFile As String
        Get
            ' Reaches the library's own non-public My.Application through reflection, then
            ' Info.DirectoryPath by late binding. This way the test uses the same folder the
            ' library reads the dictionary from.
            Dim my = GetType(C_VoiceMessage).Assembly.GetType("GarvaNex.Common.My.MyProject")
            Dim app = my.GetProperty("Application", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
            Return Path.Combine(CStr(CallByName(CallByName(app, "Info", CallType.Get), "DirectoryPath", CallType.Get)), "VoiceWord.txt")
        End Get
    End Property

    ' Runs f with VoiceWord.txt holding content (Nothing: no file), then puts the file back as it was.
    Private Shared Sub WithWordFile(content As String, f As Action)
        Dim sjis = Encoding.GetEncoding("shift_jis")
        ' Raw bytes are saved, not text, so the file is put back byte for byte whatever its
        ' encoding.
        Dim saved = If(File.Exists(WordFile), File.ReadAllBytes(WordFile), Nothing)
        Try
            If content Is Nothing Then File.Delete(WordFile) Else File.WriteAllText(WordFile, content, sjis)
            f()
        Finally
            ' Runs in Finally, so the dictionary is restored even when an assertion inside f
            ' fails.
            If saved Is Nothing Then File.Delete(WordFile) Else File.WriteAllBytes(WordFile, saved)
        End Try
    End Sub

    ''' <summary>An external reader program that records its arguments; Voice hands the message to it.</summary>
    Private Function ExternalReaderArgs(v As C_VoiceMessage, msg As String) As String
        ' The script writes "$*", all its arguments joined by single spaces, so the result is the
        ' exact argument line Voice built.
        Dim script = Path.Combine(_dir, "reader.sh"), args = Path.Combine(_dir, "args.txt")
        File.WriteAllText(script, "#!/bin/sh" & vbLf & "printf '%s' ""$*"" > """ & args & """" & vbLf)
        Run("chmod", "+x """ & script & """")
        v.ISInnerVoice = False
        v.Path = script
        ' Waiting for exit makes Voice return only after the script has written args.txt. Nothing
        ' is returned when the script never ran.
        v.IsWaitForExit = True
        v.Voice(msg)
        Return If(File.Exists(args), File.ReadAllText(args, Encoding.UTF8), Nothing)
    End Function

    <Fact>
    Public Sub Voice_SpeaksJapaneseMessage()
        Dim v As New C_VoiceMessage()
        AlsaSink.Clear()
        v.Voice("時間です")
        ' Stopping afterwards keeps the speech from running on into the next test's byte count.
        Assert.True(WaitFor(Function() AlsaSink.Bytes > 40000), "no speech reached the sound device")
        v.VoiceStop()
    End Sub

    <Fact>
    Public Sub DirectVoice_WaitsUntilSpoken()
        AlsaSink.Clear()
        ' With isWait the call returns only after speaking, so the byte count is checked at once,
        ' without WaitFor.
        Assert.True(C_VoiceMessage.DirectVoice("タイマーが終了しました", 0, 100, isWait:=True))
        Assert.True(AlsaSink.Bytes > 40000, "returned before the speech was played")
    End Sub

    <Fact>
    Public Sub VoiceStop_EndsLoopingVoice()
        Dim v As New C_VoiceMessage() With {.IsLoop = True}
        AlsaSink.Clear()
        v.Voice("てすと")
        ' The threshold is well past the 40000 bytes expected of a single utterance in the other
        ' tests. Only repetition is expected to reach it.
        Assert.True(WaitFor(Function() AlsaSink.Bytes > 200000), "the voice did not keep repeating")
        ' VoiceStop reports True when it ended a voice. After the silence check, a second call
        ' finds nothing to stop and reports False.
        Assert.True(v.VoiceStop())
        Assert.True(StaysSilent())
        Assert.False(v.VoiceStop())
    End Sub

    <Fact>
    Public Sub VoiceStop_EndsLoopingDirectVoice()
        AlsaSink.Clear()
        Assert.True(C_VoiceMessage.DirectVoice("てすと", isLoop:=True))
        Assert.True(WaitFor(Function() AlsaSink.Bytes > 200000), "the voice did not keep repeating")
        ' A fresh instance stops the loop that the shared DirectVoice started, so stopping does
        ' not depend on the instance that began the voice.
        Assert.True(New C_VoiceMessage().VoiceStop())
        Assert.True(StaysSilent())
    End Sub

    <Fact>
    Public Sub Voice_ExternalReaderGetsOptionAndMessage()
        Dim v As New C_VoiceMessage() With {.OptionParam = "-r 2"}
        ' The option string comes first, then the message with "/W:" in front of it.
        Assert.Equal("-r 2 /W:こんにちは", ExternalReaderArgs(v, "こんにちは"))
    End Sub

    <Fact>
    Public Sub Voice_WordDictionaryGivesReading()
        ' A dictionary line "word,reading" makes the reader receive the reading in place of the
        ' word.
        WithWordFile("時間,じかん" & vbCrLf, Sub() Assert.Equal("/W:じかんです", ExternalReaderArgs(New C_VoiceMessage(), "時間です")))
    End Sub

    <Fact>
    Public Sub Voice_InlineWordIsReadAndSavedToDictionary()
        WithWordFile("", Sub()
                             ' An inline ((word,reading)) marker is replaced by its reading and is
                             ' also written into the dictionary.
                             Assert.Equal("/W:ぷろぐらむを開始", ExternalReaderArgs(New C_VoiceMessage(), "((プログラム,ぷろぐらむ))を開始"))
                             Assert.Contains("プログラム,ぷろぐらむ", File.ReadAllText(WordFile, Encoding.GetEncoding("shift_jis")))
                         End Sub)
    End Sub

    <Fact>
    Public Sub Voice_MissingDictionaryIsCreatedWithDefaults()
        WithWordFile(Nothing, Sub()
                                  ' With no dictionary file, one is created holding exactly one
                                  ' default entry, which is then applied to this message.
                                  Assert.Equal("/W:しきいちを超えた", ExternalReaderArgs(New C_VoiceMessage(), "閾値を超えた"))
                                  Assert.Equal("閾値,しきいち" & vbCrLf, File.ReadAllText(WordFile, Encoding.GetEncoding("shift_jis")))
                              End Sub)
    End Sub

    <Fact>
    Public Sub Voice_InlineMarkersWithoutCommaAreDropped()
        ' A marker with no comma loses only its brackets; the enclosed text is kept.
        Assert.Equal("/W:abcです", ExternalReaderArgs(New C_VoiceMessage(), "((abc))です"))
    End Sub

    <Theory>
    <InlineData(11, 100)>
    <InlineData(-11, 100)>
    <InlineData(0, 101)>
    <InlineData(0, -1)>
    Public Sub DirectVoice_RefusesRateOrVolumeOutOfRange(rate As Integer, vol As Integer)
        ' Each rejected case lies just past a rate of ±10 or a volume of 0 to 100, and none of
        ' them speaks.
        Assert.False(C_VoiceMessage.DirectVoice("テスト", rate, vol))
    End Sub

    <Fact>
    Public Sub Voice_OutOfRangeVolumeSpeaksNothing()
        ' An out-of-range volume on an instance speaks nothing. After 1.5 s the device was not
        ' even opened, since Bytes is still 0.
        Dim v As New C_VoiceMessage() With {.InnerVoiceVolume = 101}
        AlsaSink.Clear()
        v.Voice("時間です")
        Thread.Sleep(1500)
        Assert.Equal(0L, AlsaSink.Bytes)
    End Sub

    ' ---- audio playback ----

    <Fact>
    Public Sub AudioTool_PlaysOnce()
        Dim a As New C_AudioTool() With {.PlayStyle = C_AudioTool.PLAY_STYLE.BGMatONCE}
        Dim f = Tone(2)
        AlsaSink.Clear()
        Assert.True(a.PlayAutoModuleSelect(f))
        Assert.True(WaitFor(Function() AlsaSink.Bytes > 44100), "the tone did not play")
        Assert.True(StaysSilent())
        ' The 2-second tone is 88200 bytes. The upper bound, 88200 + 8192 = 96392, allows slack
        ' for one play but not a second full play.
        Assert.InRange(AlsaSink.Bytes, 44100, 2 * 44100 + 8192)
    End Sub

    <Fact>
    Public Sub AudioTool_LoopsUntilStopped()
        Dim a As New C_AudioTool() With {.PlayStyle = C_AudioTool.PLAY_STYLE.BGMLOOP}
        Dim f = Tone(1)
        AlsaSink.Clear()
        Assert.True(a.PlayAutoModuleSelect(f))
        ' The tone lasts 1 s (44100 bytes), so more than 132300 bytes means it was played more
        ' than three times.
        Assert.True(WaitFor(Function() AlsaSink.Bytes > 3 * 44100), "the tone did not repeat")
        a.StopAutoModuleSelect()
        Assert.True(StaysSilent())
    End Sub

    <Fact>
    Public Sub AudioTool_WaitingReturnsAfterPlaying()
        Dim a As New C_AudioTool() With {.PlayStyle = C_AudioTool.PLAY_STYLE.WAITING}
        Dim f = Tone(2)
        AlsaSink.Clear()
        Assert.True(a.PlayAutoModuleSelect(f))
        ' WAITING returns only after playback, so the count is checked with no wait.
        Assert.True(AlsaSink.Bytes > 44100, "returned before the tone was played")
    End Sub

    <Fact>
    Public Sub AudioTool_PlaysMp3ThroughMediaPlayer()
        Dim a As New C_AudioTool() With {.PlayStyle = C_AudioTool.PLAY_STYLE.BGMatONCE}
        Dim f = Path.Combine(_dir, "tone.mp3")
        ' This MP3 is 44100 Hz, so the 88200-byte threshold below is reached only by sound from
        ' this file.
        Run("sox", "-n -r 44100 -c 1 """ & f & """ synth 2 sine 440")
        ' An empty path box played first (the alarm dialog's test button) does not hold up the file.
        Assert.True(a.PlayAutoModuleSelect(""))
        Thread.Sleep(1000)
        ' The sink is cleared after the empty-path call and a one-second pause, so nothing that
        ' call produced is counted.
        AlsaSink.Clear()
        Assert.True(a.PlayAutoModuleSelect(f))
        Assert.True(WaitFor(Function() AlsaSink.Bytes > 2 * 44100), "the MP3 did not play")
    End Sub

    <Fact>
    Public Sub AudioTool_MissingFileDoesNotEndTheProgram()
        Dim a As New C_AudioTool() With {.PlayStyle = C_AudioTool.PLAY_STYLE.BGMatONCE}
        ' A missing file still reports True. The 1.5 s sleep keeps the test running long enough
        ' for a failure on another thread to surface in the run.
        Assert.True(a.PlayAutoModuleSelect(Path.Combine(_dir, "none.mp3")))
        Thread.Sleep(1500)
    End Sub

    ' ---- voice recognition ----

    Private Const Grammar As String =
        "<GRAMMAR LANGID=""411"">" &
        "<DEFINE><ID NAME=""VID_Stop"" VAL=""2""/></DEFINE>" &
        "<RULE ID=""1"" NAME=""top"" TOPLEVEL=""ACTIVE""><O>タイマー</O><RULEREF NAME=""command""/></RULE>" &
        "<RULE NAME=""command""><L PROPNAME=""action""><P VAL=""1"">スタート</P><P VAL=""VID_Stop"">ストップ</P></L>" &
        "<O>して ください</O></RULE>" &
        "<RULE ID=""2"" NAME=""greet"" TOPLEVEL=""ACTIVE""><RULEREF NAME=""hello""/></RULE>" &
        "<RULE NAME=""hello""><P>こんにちは</P></RULE>" &
        "</GRAMMAR>"

    ' A recognizer over the test grammar whose microphone is a fresh file; events are collected.
    Private Function NewRecognizer(heard As List(Of C_SpeechEventArgs), ByRef mic As String) As C_VoiceRecgnizer
        ' SAPI_MICROPHONE_FILE is set before the recognizer is made; each line appended to that
        ' file is then taken as speech. A new empty file means lines from an earlier test are not
        ' heard.
        Dim g = Path.Combine(_dir, "grammar.xml")
        File.WriteAllText(g, Grammar, Encoding.UTF8)
        mic = Path.Combine(_dir, "mic.txt")
        File.WriteAllText(mic, "")
        Environment.SetEnvironmentVariable("SAPI_MICROPHONE_FILE", mic)
        Dim r As New C_Media.SoundTool.VoiceRecognizer(g)
        AddHandler r.Recognition, Sub(s, e)
                                      ' Events may arrive on another thread, so additions to the
                                      ' shared list are made under its lock.
                                      SyncLock heard
                                          heard.Add(e)
                                      End SyncLock
                                  End Sub
        Return r
    End Function

    Private Shared Sub Say(mic As String, line As String)
        ' One utterance per line, ended with LF.
        File.AppendAllText(mic, line & vbLf, Encoding.UTF8)
    End Sub

    <Fact>
    Public Sub Recognizer_RaisesRecognitionWithRuleAndProperty()
        Dim heard As New List(Of C_SpeechEventArgs), mic As String = Nothing
        Dim r = NewRecognizer(heard, mic)
        r.Enabled = True
        Say(mic, "ストップしてください")
        Assert.True(WaitFor(Function() heard.Count > 0, 5000), "no recognition")
        r.Enabled = False
        Dim e = heard(0)
        Assert.Equal("command", e.RuleName)
        Assert.Equal(1, e.RecoCount)
        Assert.Equal("action", e.ItemName(0))
        Assert.Equal(2, e.values(0))
        Assert.Equal("ストップ", e.Words(0))
    End Sub

    <Fact>
    Public Sub Recognizer_SkipsUnmatchedSpeechAndReportsRuleWithoutProperties()
        Dim heard As New List(Of C_SpeechEventArgs), mic As String = Nothing
        Dim r = NewRecognizer(heard, mic)
        r.Enabled = True
        ' "こんばんは" matches no rule and raises nothing. "こんにちは" matches greet through hello, which
        ' has no PROPNAME, so RecoCount is 0.
        Say(mic, "こんばんは")
        Say(mic, "こんにちは")
        Assert.True(WaitFor(Function() heard.Count > 0, 5000), "no recognition")
        ' The extra wait gives a late second event time to arrive before the count is checked.
        Thread.Sleep(300)
        r.Enabled = False
        Assert.Equal(1, heard.Count)
        Assert.Equal("hello", heard(0).RuleName)
        Assert.Equal(0, heard(0).RecoCount)
    End Sub

    <Fact>
    Public Sub Recognizer_HearsNothingWhenDisabled()
        Dim heard As New List(Of C_SpeechEventArgs), mic As String = Nothing
        Dim r = NewRecognizer(heard, mic)
        ' The recognizer is switched on and off before anything is said, so a line spoken while
        ' disabled must raise no event.
        r.Enabled = True
        r.Enabled = False
        Say(mic, "スタート")
        Thread.Sleep(1000)
        Assert.Empty(heard)
    End Sub

    ' ---- grammar file editor ----

    <Fact>
    Public Sub GrammarBuilder_SelectButtonPutsChosenPathInTextBox()
        ' The file dialog needs an STA thread. An exception there, including a failed Assert, is
        ' captured and rethrown on the test thread so it fails this test.
        Dim g = Path.Combine(_dir, "grammar.xml")
        File.WriteAllText(g, Grammar, Encoding.UTF8)
        Dim nonPublic = BindingFlags.NonPublic Or BindingFlags.Instance
        ' A thread of its own: a quit that an earlier test's form left on a pool thread would end the dialog at once.
        Dim failure As Exception = Nothing
        Dim ui As New Thread(Sub()
                                 Try
                                     SelectGrammar(g, nonPublic)
                                 Catch ex As Exception
                                     failure = ex
                                 End Try
                             End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        ui.Join()
        If failure IsNot Nothing Then Throw failure
    End Sub

    Private Shared Sub SelectGrammar(ByVal g As String, ByVal nonPublic As BindingFlags)
        ' The form's controls and dialog are reached by reflection as non-public instance
        ' properties.
        Using f As New F_VoiceGrammerBuilder()
            f.Show()
            Dim member = Function(name As String) GetType(F_VoiceGrammerBuilder).GetProperty(name, nonPublic).GetValue(f)
            Dim dlg = CType(member("ofdGrammer"), OpenFileDialog)
            ' The user: once the dialog is up, types the file's full path and presses Open (Mono's dialog).
            Dim dialogField = Function(name As String) GetType(FileDialog).GetField(name, nonPublic).GetValue(dlg)
            ' PerformClick below blocks while the dialog is modal, so the timer is started first.
            ' Its ticks run inside the dialog's message loop.
            Dim answer As New Windows.Forms.Timer With {.Interval = 200}
            AddHandler answer.Tick, Sub()
                                        Dim box = CType(dialogField("fileNameComboBox"), ComboBox)
                                        ' Ticks do nothing until the dialog's file name box is on
                                        ' screen. The timer then stops itself so the dialog is
                                        ' answered only once.
                                        If Not box.Visible Then Exit Sub
                                        answer.Stop()
                                        box.Text = g
                                        CType(dialogField("openSaveButton"), Button).PerformClick()
                                    End Sub
            answer.Start()
            CType(member("btnSelectFile"), Button).PerformClick()
            answer.Dispose()
            ' When PerformClick returns, the dialog has closed and the chosen path should be in
            ' the text box.
            Assert.Equal(g, CType(member("txtFile"), TextBox).Text)
        End Using
    End Sub
End Class
