' Speaks Japanese text in one of two ways: through a Microsoft.Speech synthesizer that renders
' into an in-memory WAV played by SoundPlayer, or by launching an external reading program with
' the text as an argument. Before speaking, Voice passes the text through RegWord, which turns
' inline ((word,reading)) markers into dictionary entries, and then through ExchVoiceSpell, which
' swaps each registered word for its reading. The dictionary starts from _WordsDB, is replaced by
' VoiceWord.txt beside the executable when that file exists, and is written back whenever a word
' is added. The instance player and the looping DirectVoice player are kept after they start so
' that VoiceStop can halt them.
Imports System.IO
Imports System.Globalization
Imports Microsoft.Speech
Imports Microsoft.Speech.Synthesis
Imports System.Media
Imports System.Collections.Specialized
Imports System.Text


''' <summary>
''' 音声出力クラス
''' 外部ソフトを利用して音声出力を行う。
''' </summary>
''' <remarks></remarks>
Public Class C_VoiceMessage

    Private Structure S_Words
        Public Kanji As String
        Public Yomi As String
    End Structure

    ''' <summary>
    ''' Set only by the rate and volume range checks in Voice, which then return without speaking;
    ''' every other failure in Voice is caught and discarded.
    ''' </summary>
    Private _Exception As Exception = Nothing ''' <summary>発生エラーを格納</summary>
    Private ReadOnly Property Exception() As Exception
        Get
            Return _Exception
        End Get
    End Property

    ''' <summary>
    ''' Read only on the external-program path of Voice, where it caps the wait at 5000 ms; the
    ''' built-in engine path ignores it.
    ''' </summary>
    Private _IsWait As Boolean = False ''' <summary>終了待ちを意図する場合True（デフォルトFalse）</summary>
    ''' <remarks></remarks>
    Public Property IsWaitForExit() As Boolean
        Get
            Return _IsWait
        End Get
        Set(value As Boolean)
            _IsWait = value
        End Set
    End Property

    ''' <summary>
    ''' Full path of the external program; on that path Voice does nothing when no file exists here.
    ''' </summary>
    Private _Path As String = "" ''' <summary>音読プログラムパスを格納する</summary>
    Public Property Path() As String
        Get
            Return _Path
        End Get
        Set(value As String)
            _Path = value
        End Set
    End Property

    ''' <summary>
    ''' Placed before the " /W:&lt;text&gt;" argument; when it is empty, Trim leaves just
    ''' "/W:&lt;text&gt;".
    ''' </summary>
    Private _Option As String = "" ''' <summary>オプションパラメータを格納しておく</summary>
    Public Property OptionParam() As String
        Get
            Return _Option
        End Get
        Set(value As String)
            _Option = value
        End Set
    End Property

    ''' <summary>
    ''' Rate and volume are range-checked only when Voice speaks (rate -10 to 10, volume 0 to 100);
    ''' New sets them to 0 and 100.
    ''' </summary>
    Private _InnerVoiceRate As Integer    ''' <summary>内蔵エンジン時速度指定</summary>
    Private _InnerVoiceVolume As Integer    ''' <summary>内蔵エンジン時音量指定</summary>
    Private _IsInnerVoice As Boolean = True    ''' <summary>内蔵音読しか行わない（デフォルトTrue）</summary>
    ''' <summary>
    ''' Only the built-in engine path uses this: True makes Voice call PlayLooping, which repeats
    ''' until VoiceStop.
    ''' </summary>
    Private _IsLoop As Boolean = False    ''' <summary>複数繰り返しの場合はTrueとする（デフォルトFalse）</summary>
    ''' <summary>
    ''' Kept after Voice returns so the asynchronous playback continues and VoiceStop can later stop
    ''' and dispose it.
    ''' </summary>
    Private _spl As System.Media.SoundPlayer = Nothing
    ''' <summary>
    ''' Shared across all instances, so VoiceStop, or Voice (which calls it), on any instance stops
    ''' a looping DirectVoice.
    ''' </summary>
    Private Shared _DirectSpl As System.Media.SoundPlayer = Nothing ''' <summary>DirectVoiceのループ再生プレイヤー（VoiceStopで停止）</summary>

    ''' <summary>
    ''' Maps each word to its reading; entries are written through the indexer, which replaces
    ''' rather than appends, so each key holds one reading. Keys compare without regard to letter
    ''' case, the NameValueCollection default.
    ''' </summary>
    Private _WordsHash As NameValueCollection ''' <summary>単語を格納ハッシュ</summary>
    ''' <summary>
    ''' Rows of {word, reading} that New copies into _WordsHash before reading VoiceWord.txt; an
    ''' existing file replaces them.
    ''' </summary>
    Private _WordsDB(,) As String = {{"閾値", "しきいち"}} ''' <summary>デフォルト単語データベース</summary>

    Public Property InnerVoiceRate() As Integer    ''' <summary>内蔵エンジン時速度プロパティ</summary>
        Set(value As Integer)
            _InnerVoiceRate = value
        End Set
        Get
            Return _InnerVoiceRate
        End Get
    End Property

    Public Property InnerVoiceVolume() As Integer    ''' <summary>内蔵エンジン時音量プロパティ</summary>
        Set(value As Integer)
            _InnerVoiceVolume = value
        End Set
        Get
            Return _InnerVoiceVolume
        End Get
    End Property

    Public Property ISInnerVoice() As Boolean    ''' <summary>内蔵音読しか行わない（デフォルトTrue）</summary>
        Set(value As Boolean)
            _IsInnerVoice = value
        End Set
        Get
            Return _IsInnerVoice
        End Get
    End Property

    Public Property IsLoop() As Boolean    ''' <summary>複数繰り返しの場合はTrueとする（デフォルトFalse）</summary>
        Set(value As Boolean)
            _IsLoop = value
        End Set
        Get
            Return _IsLoop
        End Get
    End Property

    ''' <summary>
    ''' 音声出力処理関数（内蔵音読機能推奨)
    ''' IsInnerVoiceにて内外の切り替え
    ''' </summary>
    ''' <param name="msg"></param>
    ''' <remarks></remarks>
    Public Sub Voice(ByVal msg As String)

        ' Declared outside the Try so that Finally can dispose the synthesizer on every exit,
        ' including the early Exit Sub returns.
        Dim sc As Synthesis.SpeechSynthesizer = Nothing
        Try

            '' 指定された文字列を事前置換を行い、ハッシュを元の文字列に変換する
            msg = RegWord(msg)
            ' The order matters: RegWord strips the markers and leaves the word, so this step can
            ' turn it into its reading. For example, "((閾値,しきいち))を超過" becomes "閾値を超過" and then
            ' "しきいちを超過".
            msg = ExchVoiceSpell(msg)

            Dim Synth As New Process()
            Dim argv() As String = Nothing

            ' True selects the built-in engine; False runs the external program at Path, where
            ' IsLoop, InnerVoiceRate and InnerVoiceVolume have no effect.
            If _IsInnerVoice Then
                '' 内蔵エンジンによる発声を行う

                sc = New Synthesis.SpeechSynthesizer()
                Dim ci As CultureInfo = CultureInfo.InstalledUICulture
                ' Only the first installed voice is examined: it is selected, and unless its
                ' culture is ja-JP the method returns without speaking. With no voices installed
                ' the loop body never runs, and the default voice is kept.
                For Each ivo As Synthesis.InstalledVoice In sc.GetInstalledVoices(ci)
                    sc.SelectVoice(ivo.VoiceInfo.Name)

                    If ivo.VoiceInfo.Culture.Name = "ja-JP" Then
                        Exit For
                    Else
                        Exit Sub
                    End If
                Next

                '' 音声出力デバイス設定

                Dim ppb As New Synthesis.PromptBuilder()
                ' Each call creates a new player in _spl; the previous one is stopped and released first.
                VoiceStop()
                _spl = New System.Media.SoundPlayer
                _spl.Stream = New System.IO.MemoryStream

                '' PromptBuilderは微調整用
                '' SoundPlayerにはWaveを貯め、内蔵WaveOut再生する
                '' テキストをPromptBuilderに入れる
                ppb.AppendText(msg)

                ' Both bounds are inclusive. A rate of 12, for example, records the error and
                ' returns with nothing spoken, after the previous player has already been stopped.
                Select Case _InnerVoiceRate
                    Case -10 To 10
                        sc.Rate = _InnerVoiceRate
                    Case Else
                        _Exception = New Exception("Rate out of Range (-10 to 10)")
                        Exit Sub
                End Select

                ' Checked after the rate, so a bad rate is the error reported even when the volume
                ' is also out of range.
                Select Case _InnerVoiceVolume
                    Case 0 To 100
                        sc.Volume = _InnerVoiceVolume
                    Case Else
                        _Exception = New Exception("Volume out of Range (0 to 100)")
                        Exit Sub
                End Select

                '' 音量、スピードが決定したもの
                sc.SetOutputToWaveStream(_spl.Stream)
                '' 出力先はストリームとなる

                sc.Speak(ppb)
                '' ストリームはpositionを0にしないとエラーをはく
                _spl.Stream.Position = 0

                ' Both calls return at once while the sound plays, and Exit Sub then disposes only
                ' the synthesizer, since the whole WAV is already in the stream.
                If _IsLoop Then
                    _spl.PlayLooping()
                Else
                    _spl.Play()
                End If

                '' 再生中はそのまま解放せず次の再生まで待機
                Exit Sub
            Else
                '' 外部ソフトによる再生はエラーを排除
                Dim voiceArgs As String
                ' A missing program ends the call without starting any process.
                If File.Exists(_Path) Then
                    ' For example, an OptionParam of "-s" and the message "テスト" give "-s /W:テスト".
                    voiceArgs = (_Option & " /W:" & msg).Trim
                Else
                    Exit Sub
                End If

                Synth.StartInfo.Arguments = voiceArgs
                Synth.StartInfo.FileName = _Path
                Synth.Start()
                ' Waits at most 5000 ms; a program that runs longer keeps running after Voice
                ' returns.
                If _IsWait Then
                    '' 再生終了を待つ事を望みの場合の設定
                    Synth.WaitForExit(5000)
                End If
            End If

        Catch ex As Exception
        Finally
            If sc IsNot Nothing Then sc.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' 音声出力直接関数（音声ファイル作成は行わない）
    ''' </summary>
    ''' <param name="msg"></param>
    ''' <param name="rate"></param>
    ''' <param name="vol"></param>
    ''' <param name="isWait"></param>
    ''' <param name="isLoop"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DirectVoice(ByVal msg As String, Optional ByVal rate As Integer = 0, Optional ByVal vol As Integer = 100, Optional ByVal isWait As Boolean = False, Optional ByVal isLoop As Boolean = False) As Boolean
        ' Builds its own synthesizer and player on each call and uses neither the instance
        ' settings nor the word dictionary, so markers and readings are not applied. Returns False
        ' for a non-ja-JP first voice, an out-of-range rate or volume, or any exception.
        Dim sc As Synthesis.SpeechSynthesizer = Nothing
        Try

            sc = New Synthesis.SpeechSynthesizer()
            Dim ci As CultureInfo = CultureInfo.InstalledUICulture
            For Each ivo As Synthesis.InstalledVoice In sc.GetInstalledVoices(ci)
                sc.SelectVoice(ivo.VoiceInfo.Name)
                If ivo.VoiceInfo.Culture.Name = "ja-JP" Then
                    Exit For
                Else
                    Return False
                End If
            Next

            Select Case rate
                Case -10 To 10
                    sc.Rate = rate
                Case Else
                    Return False
            End Select

            Select Case vol
                Case 0 To 100
                    sc.Volume = vol
                Case Else
                    Return False
            End Select

            Dim ppb As New Synthesis.PromptBuilder()
            Dim spl As System.Media.SoundPlayer
            spl = New System.Media.SoundPlayer
            spl.Stream = New System.IO.MemoryStream
            '' PromptBuilderは微調整用
            '' SoundPlayerにはWaveを貯め、内蔵WaveOut再生する
            '' テキストをPromptBuilderに入れる

            ppb.AppendText(msg)
            sc.SetOutputToWaveStream(spl.Stream)         '' 出力先はストリームとなる
            sc.Speak(ppb)
            spl.Stream.Position = 0

            ' isWait takes precedence: PlaySync blocks until the sound ends, and isLoop is then
            ' ignored.
            If isWait Then
                spl.PlaySync()
            ElseIf isLoop Then
                spl.PlayLooping()
                ' The looping player is kept, not disposed, so that VoiceStop can stop it (an earlier
                ' one is stopped).
                If _DirectSpl IsNot Nothing Then _DirectSpl.Stop()
                _DirectSpl = spl
                Return True
            Else
                spl.Play()
            End If

            spl.Dispose()
            spl = Nothing

            Return True

        Catch ex As Exception
            Return False
        Finally
            If sc IsNot Nothing Then sc.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' 音声停止処理を行う
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function VoiceStop() As Boolean
        Try
            ' A looping DirectVoice is stopped too.
            If _DirectSpl IsNot Nothing Then
                _DirectSpl.Stop()
                _DirectSpl.Dispose()
                _DirectSpl = Nothing
                ' Stopping the DirectVoice player counts as success even when no Voice player
                ' exists.
                If _spl Is Nothing Then Return True
            End If
            ' Reached with nothing left to stop; False therefore means neither player was present.
            If _spl Is Nothing Then
                Return False
            Else
                _spl.Stop()
                _spl.Dispose()
                _spl = Nothing
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 単語（漢字、よみ）を追加し、辞書更新を行う
    ''' </summary>
    ''' <param name="key"></param>
    ''' <param name="Yomi"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function RegWord(ByVal key As String, ByVal Yomi As String) As Boolean
        ' Unlike the inline markers, which overwrite, this keeps an existing reading and returns
        ' False. A new entry is added, and the whole dictionary is rewritten to VoiceWord.txt.
        Try
            '' 既存に設定ある場合は、上書きしない
            If _WordsHash.GetValues(key) Is Nothing Then
                _WordsHash(key) = Yomi
            Else
                Return False
            End If
            '' ファイルが存在する場合は再出力
            ExportWordDB()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' マイクから聞き取りを実施する場合
    ''' </summary>
    ''' <param name="txt"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Hearing(ByRef txt As String) As Boolean
        Try
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub InpotWordDB()
        Try
            ' The dictionary file sits beside the executable and is read and written as Shift_JIS,
            ' one "word,reading" per line.
            Dim fname As String = IO.Path.Combine(My.Application.Info.DirectoryPath, "VoiceWord.txt")
            Dim en As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift_jis")
            '' WORDSを改行で区切って取得する
            If File.Exists(fname) Then
                Dim WordsList() As String = File.ReadAllLines(fname, en)
                ' Clearing first means the file replaces the _WordsDB defaults loaded by New
                ' rather than adding to them.
                _WordsHash.Clear()
                For Each Str As String In WordsList
                    Dim wLine() As String = Str.Split(","c)
                    ' Lines without exactly one comma are skipped; for example, "a,b,c" splits
                    ' into three fields and is ignored, so a reading cannot contain a comma.
                    If wLine.Length = 2 Then
                        _WordsHash(wLine(0)) = wLine(1)
                    End If
                Next
            Else
                ' With no file yet, the current entries (the defaults) are written out, which
                ' creates it.
                ExportWordDB()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites the whole file from _WordsHash on every call; failures are swallowed, and the
    ''' in-memory entries stay as they are.
    ''' </summary>
    Private Sub ExportWordDB()
        Try
            Dim fname As String = IO.Path.Combine(My.Application.Info.DirectoryPath, "VoiceWord.txt")
            Dim en As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift_jis")
            Dim Items As String = ""
            For i As Integer = 0 To (_WordsHash.Count - 1)
                ' Indexing by position returns that entry's single reading, so lines come out in
                ' insertion order.
                Items &= _WordsHash.Keys(i) & "," & _WordsHash(i) & vbCrLf
            Next
            File.WriteAllText(fname, Items, en)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' 単語発声時 単語を確認し、登録された読みに成型し直し
    ''' 返す
    ''' </summary>
    ''' <param name="inMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ExchVoiceSpell(ByVal inMsg As String) As String
        Try
            Dim outMsg = inMsg
            '' WORDオブジェクトにより単語を検査し変換
            For i As Integer = 0 To (_WordsHash.Count - 1)
                ' Entries are applied one after another in insertion order, so a reading produced
                ' by an earlier entry can itself be replaced by a later key.
                outMsg = outMsg.Replace(_WordsHash.Keys(i), _WordsHash(i))
            Next
            Return outMsg
        Catch ex As Exception
            ' Any exception, such as one from an empty key, drops every replacement and returns
            ' the text unchanged.
            Return inMsg
        End Try
    End Function

    ''' <summary>
    ''' 発声時に単語登録を行う（現在辞書変換行う））
    ''' </summary>
    ''' <param name="inMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function RegWord(ByVal inMsg As String) As String
        Try
            ''良しなに指定された形式（（単語,よみ））であれば
            ''登録[ワード]None登録
            Dim Modifyword As Boolean = False
            Dim sIndex As Integer = -1
            Dim eIndex As Integer = -1
            Dim outMsg = inMsg
            Dim line As String
            Dim spItem() As String
            outMsg = outMsg.Replace("(())", "")
            Do
                sIndex = outMsg.IndexOf("((")
                If sIndex < 0 Then Exit Do
                sIndex += 2
                ' The closing "))" is searched for after the opening one; a "((" with no later
                ' "))" ends the loop and stays in the text.
                eIndex = outMsg.IndexOf("))", sIndex)
                If eIndex < 0 Then Exit Do
                line = outMsg.Substring(sIndex, eIndex - sIndex)
                spItem = line.Split(","c)
                ' Marker content without exactly one comma loses only its brackets, so "((abc))"
                ' becomes "abc". Replace removes every identical marker, and each pass shortens
                ' the text, so the loop ends.
                If spItem.Length <> 2 Then
                    outMsg = outMsg.Replace("((" & line & "))", line)
                Else
                    ' Overwrites any existing reading. The word itself, not the reading, stays in
                    ' the text so that ExchVoiceSpell converts it along with its other
                    ' occurrences.
                    _WordsHash(spItem(0)) = spItem(1)
                    Modifyword = True
                    outMsg = outMsg.Replace("((" & line & "))", spItem(0))
                End If
            Loop
            ' The file is written once, after all markers are processed.
            If Modifyword Then
                ExportWordDB()
            End If
            Return outMsg
        Catch ex As Exception
            Return inMsg
        End Try
    End Function

    ''' <summary>
    ''' Rate 0 and volume 100 are within the ranges Voice accepts. The dictionary is then seeded and
    ''' VoiceWord.txt is read, or created if it is missing.
    ''' </summary>
    Public Sub New()
        _WordsHash = New NameValueCollection
        _InnerVoiceRate = 0
        _InnerVoiceVolume = 100

        ' Length counts every cell of the two-column array, so half of it is the row count: one
        ' row gives 2 / 2 - 1 = 0, a single pass.
        For i As Integer = 0 To (_WordsDB.Length / 2) - 1
            _WordsHash(_WordsDB(i, 0)) = _WordsDB(i, 1)
        Next
        '' 登録されたWord文字の処理
        InpotWordDB()
    End Sub

    ''' <summary>
    ''' Returns a token for the default device of the AudioInput category under the Speech Server
    ''' registry key given below.
    ''' </summary>
    Private Function CreateMicrofon() As SpeechLib.SpObjectToken
        '' マイクロフォンの生成
        Dim obc As New SpeechLib.SpObjectTokenCategoryClass
        obc.SetId("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Speech Server\v11.0\AudioInput", False)

        Dim ob As New SpeechLib.SpObjectTokenClass
        ob.SetId(obc.Default, "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Speech Server\v11.0\AudioInput", False)
        Return ob
    End Function

End Class
