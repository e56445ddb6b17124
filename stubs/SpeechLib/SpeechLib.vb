' Stand-in for SAPI 5's SpeechLib (only what C_VoiceRecgnizer and C_VoiceMessage call): an in-process
' recognizer whose microphone is a text file of utterances, one a line (UTF-8), named by the
' environment variable SAPI_MICROPHONE_FILE (read when the microphone is set as the audio input).
' Lines are heard in order while a rule is active (a line said while nothing listens waits); each is
' matched against the active top-level rules of the SAPI XML grammar loaded by CmdLoadFromFile
' (GRAMMAR, DEFINE/ID, RULE ID/NAME/TOPLEVEL, P/PHRASE, L/LIST, O/OPT, RULEREF NAME/REFID, PROPNAME,
' VAL, VALSTR). Spaces in the utterance do not matter; case, width and hiragana/katakana are ignored.
' A match raises Hypothesis then Recognition, anything else FalseRecognition. The automation
' interfaces (ISpeech...) are given as classes.
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Threading
Imports System.Xml.Linq

Namespace SpeechLib

    Public Enum SpeechRuleState
        SGDSInactive = 0
        SGDSActive = 1
        SGDSActiveWithAutoPause = 3
        SGDSActiveUserDelimited = 4
    End Enum

    Public Enum SpeechRecognitionType
        SRTStandard = 0
        SRTAutopause = 1
        SRTEmulated = 2
    End Enum

    Public Enum SpeechLoadOption
        SLOStatic = 0
        SLODynamic = 1
    End Enum

    ''' <summary>A token names a device; every audio-input token here is the microphone file.</summary>
    Public Class SpObjectToken
        Public ReadOnly Property Id As String = ""
        Public ReadOnly Property Category As String = ""

        ''' <summary>
        ''' CreateIfNotExist is ignored and any Id is accepted, whether or not such a device exists;
        ''' SAPI's SetId fails for a token that does not exist unless CreateIfNotExist is True.
        ''' </summary>
        Public Sub SetId(Id As String, Optional CategoryID As String = "", Optional CreateIfNotExist As Boolean = False)
            _Id = Id : _Category = CategoryID
        End Sub
    End Class

    Public Class SpObjectTokenClass
        Inherits SpObjectToken
    End Class

    Public Class SpObjectTokenCategoryClass
        Public ReadOnly Property Id As String = ""

        Public Sub SetId(Id As String, Optional CreateIfNotExist As Boolean = False)
            _Id = Id
        End Sub

        ''' <summary>The category's default token: the microphone.</summary>
        Public ReadOnly Property [Default] As String
            Get
                ' The default here is a fixed path built from the category Id, whatever devices
                ' are present; SAPI returns the Id of the token actually set as the category's
                ' default.
                Return Id & "\Tokens\Microphone"
            End Get
        End Property
    End Class

    Public Class PhraseList(Of T)
        Friend ReadOnly List As New List(Of T)

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Public Function Item(Index As Integer) As T
            Return List(Index)
        End Function
    End Class

    Public Class ISpeechPhraseRules
        Inherits PhraseList(Of ISpeechPhraseRule)
    End Class

    Public Class ISpeechPhraseProperties
        Inherits PhraseList(Of ISpeechPhraseProperty)
    End Class

    Public Class ISpeechPhraseRule
        Public Property Name As String
        Public Property Id As Integer
        Public Property FirstElement As Integer
        Public Property NumberOfElements As Integer
        Public ReadOnly Property Children As New ISpeechPhraseRules
    End Class

    Public Class ISpeechPhraseProperty
        Public Property Name As String
        Public Property Value As Object
        Public Property FirstElement As Integer
        Public Property NumberOfElements As Integer
        Public ReadOnly Property Children As New ISpeechPhraseProperties
    End Class

    Public Class ISpeechPhraseInfo
        Public Property Rule As ISpeechPhraseRule
        Public ReadOnly Property Properties As New ISpeechPhraseProperties
        Friend ReadOnly Elements As New List(Of String)

        ''' <summary>The words of the elements from StartElement (all the rest when Elements is -1).</summary>
        Public Function GetText(Optional StartElement As Integer = 0, Optional Elements As Integer = -1, Optional UseReplacements As Boolean = True) As String
            ' UseReplacements is ignored, so the words come back exactly as heard; SAPI applies
            ' the grammar's display replacements when it is True.
            Dim n = If(Elements < 0, Me.Elements.Count - StartElement, Math.Min(Elements, Me.Elements.Count - StartElement))
            If StartElement < 0 OrElse n < 0 Then Throw New ArgumentOutOfRangeException(NameOf(StartElement))
            Return String.Join(" ", Me.Elements.GetRange(StartElement, n))
        End Function
    End Class

    Public Class ISpeechRecoResult
        Public ReadOnly Property PhraseInfo As New ISpeechPhraseInfo
    End Class

    ''' <summary>A grammar of SAPI XML rules; matches an utterance against its active top-level rules.</summary>
    Public Class ISpeechRecoGrammar
        Private Class GNode
            Public Kind As Char ' S sequence, L list, O optional, W word, R rule reference
            Public Items As New List(Of GNode)
            Public Text, PropName As String
            Public Val As Object
        End Class

        Private Class GRule
            Public Name As String, Id As Integer, TopLevel, DefaultActive, Active As Boolean, Body As GNode
        End Class

        Private Class Mark ' W word, R rule start, P property start, V value, E end
            Public Kind As Char, Name As String, Id As Integer, Val As Object
        End Class

        Private ReadOnly _rules As New List(Of GRule)
        Private ReadOnly _defines As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
        Private _utt As String
        Private ReadOnly _log As New List(Of Mark)

        ''' <summary>
        ''' LoadOption is ignored here, while SAPI uses it to decide whether the loaded rules may be
        ''' changed afterwards.
        ''' </summary>
        Public Sub CmdLoadFromFile(FileName As String, Optional LoadOption As SpeechLoadOption = SpeechLoadOption.SLOStatic)
            Dim root = XDocument.Load(FileName).Root
            _rules.Clear()
            _defines.Clear()
            For Each d In root.Descendants().Where(Function(x) Up(x) = "ID" AndAlso Up(x.Parent) = "DEFINE")
                _defines(Attr(d, "NAME")) = CInt(Attr(d, "VAL"))
            Next
            For Each r In root.Elements().Where(Function(x) Up(x) = "RULE")
                Dim top = If(Attr(r, "TOPLEVEL"), "").ToUpperInvariant()
                Dim id = Num(Attr(r, "ID"))
                _rules.Add(New GRule With {.Name = Attr(r, "NAME"), .Id = If(TypeOf id Is Integer, CInt(id), 0),
                    .TopLevel = top <> "", .DefaultActive = top = "ACTIVE", .Body = Seq(r)})
            Next
        End Sub

        ''' <summary>Rule ID 0 switches every top-level rule marked ACTIVE, as in SAPI.</summary>
        Public Sub CmdSetRuleIdState(RuleId As Integer, State As SpeechRuleState)
            Dim hit = _rules.Where(Function(r) r.TopLevel AndAlso If(RuleId = 0, r.DefaultActive, r.Id = RuleId)).ToList()
            If RuleId <> 0 AndAlso hit.Count = 0 Then Throw New ArgumentException("No top-level rule with ID " & RuleId)
            ' Any state other than SGDSInactive just turns the rule on, so there is no auto-pause
            ' or user-delimited handling as SAPI gives for SGDSActiveWithAutoPause and
            ' SGDSActiveUserDelimited.
            hit.ForEach(Sub(r) r.Active = State <> SpeechRuleState.SGDSInactive)
        End Sub

        Friend ReadOnly Property IsActive As Boolean
            Get
                Return _rules.Any(Function(r) r.Active)
            End Get
        End Property

        Private Shared Function Up(x As XElement) As String
            Return If(x Is Nothing, "", x.Name.LocalName.ToUpperInvariant())
        End Function

        Private Shared Function Attr(x As XElement, name As String) As String
            Dim a = x.Attributes().FirstOrDefault(Function(y) y.Name.LocalName.ToUpperInvariant() = name)
            Return If(a Is Nothing, Nothing, a.Value)
        End Function

        ' A number, a name from DEFINE, or else the text itself.
        Private Function Num(s As String) As Object
            Dim n As Integer
            If s Is Nothing Then Return Nothing
            If Integer.TryParse(s, n) Then Return n
            If _defines.TryGetValue(s, n) Then Return n
            Return s
        End Function

        ' The children of an element in order: text gives one word node a word, elements their node.
        Private Function Seq(x As XElement) As GNode
            Dim n As New GNode With {.Kind = "S"c}
            For Each c In x.Nodes()
                If TypeOf c Is XText Then
                    For Each w In CType(c, XText).Value.Split(CType(Nothing, Char()), StringSplitOptions.RemoveEmptyEntries)
                        w = w.TrimStart("+"c, "-"c)
                        If w <> "" Then n.Items.Add(New GNode With {.Kind = "W"c, .Text = w})
                    Next
                ElseIf TypeOf c Is XElement Then
                    n.Items.Add(Conv(CType(c, XElement)))
                End If
            Next
            Return n
        End Function

        Private Function Conv(x As XElement) As GNode
            Dim n As GNode
            Select Case Up(x)
                Case "L", "LIST"
                    n = New GNode With {.Kind = "L"c}
                    n.Items.AddRange(x.Elements().Select(Function(c) Conv(c)))
                Case "O", "OPT"
                    n = New GNode With {.Kind = "O"c}
                    n.Items.Add(Seq(x))
                Case "RULEREF"
                    ' The reference sits in a sequence that carries PROPNAME and VAL.
                    Dim ref As New GNode With {.Kind = "R"c, .Text = Attr(x, "NAME"), .Val = Num(Attr(x, "REFID"))}
                    n = New GNode With {.Kind = "S"c}
                    n.Items.Add(ref)
                Case Else ' P, PHRASE; other elements are taken as their content
                    n = Seq(x)
            End Select
            n.PropName = Attr(x, "PROPNAME")
            n.Val = If(Num(Attr(x, "VAL")), Attr(x, "VALSTR"))
            Return n
        End Function

        Private Function FindRule(n As GNode) As GRule
            Return _rules.First(Function(r) If(n.Text IsNot Nothing, r.Name = n.Text, r.Id = CInt(n.Val)))
        End Function

        Private Sub Trunc(mark As Integer)
            _log.RemoveRange(mark, _log.Count - mark)
        End Sub

        ' Matches node n at pos, then the rest (k); on failure the log is left as found.
        Private Function M(n As GNode, pos As Integer, k As Func(Of Integer, Boolean)) As Boolean
            Dim mark = _log.Count
            Dim r As GRule = If(n.Kind = "R"c, FindRule(n), Nothing)
            If n.PropName IsNot Nothing Then _log.Add(New Mark With {.Kind = "P"c, .Name = n.PropName, .Val = n.Val})
            If r IsNot Nothing Then _log.Add(New Mark With {.Kind = "R"c, .Name = r.Name, .Id = r.Id})
            Dim done As Func(Of Integer, Boolean) =
                Function(p)
                    Dim m2 = _log.Count
                    If r IsNot Nothing Then _log.Add(New Mark With {.Kind = "E"c})
                    If n.PropName IsNot Nothing Then
                        _log.Add(New Mark With {.Kind = "E"c})
                    ElseIf n.Val IsNot Nothing AndAlso r Is Nothing Then ' VAL alone gives the enclosing property its value
                        _log.Add(New Mark With {.Kind = "V"c, .Val = n.Val})
                    End If
                    If k(p) Then Return True
                    Trunc(m2)
                    Return False
                End Function
            Dim ok As Boolean
            Select Case n.Kind
                Case "W"c
                    Dim len = n.Text.Length
                    If pos + len <= _utt.Length AndAlso CultureInfo.InvariantCulture.CompareInfo.Compare(_utt, pos, len, n.Text, 0, len,
                            CompareOptions.IgnoreCase Or CompareOptions.IgnoreWidth Or CompareOptions.IgnoreKanaType) = 0 Then
                        _log.Add(New Mark With {.Kind = "W"c, .Name = n.Text})
                        ok = done(pos + len)
                    End If
                Case "S"c : ok = MSeq(n.Items, 0, pos, done)
                Case "L"c : ok = n.Items.Any(Function(c) M(c, pos, done))
                Case "O"c : ok = MSeq(n.Items, 0, pos, done) OrElse done(pos)
                Case "R"c : ok = M(r.Body, pos, done)
            End Select
            If Not ok Then Trunc(mark)
            Return ok
        End Function

        Private Function MSeq(items As List(Of GNode), i As Integer, pos As Integer, k As Func(Of Integer, Boolean)) As Boolean
            If i = items.Count Then Return k(pos)
            Return M(items(i), pos, Function(p) MSeq(items, i + 1, p, k))
        End Function

        ''' <summary>The result of the first active top-level rule that matches the whole utterance, or Nothing.</summary>
        Friend Function Recognize(utterance As String) As ISpeechRecoResult
            _utt = String.Concat(utterance.Where(Function(c) Not Char.IsWhiteSpace(c)))
            For Each top In _rules.Where(Function(x) x.Active)
                _log.Clear()
                _log.Add(New Mark With {.Kind = "R"c, .Name = top.Name, .Id = top.Id})
                If Not M(top.Body, 0, Function(p) p = _utt.Length) Then Continue For
                _log.Add(New Mark With {.Kind = "E"c})
                Dim res As New ISpeechRecoResult, info = res.PhraseInfo
                Dim open As New Stack(Of Object), rules As New Stack(Of ISpeechPhraseRule), props As New Stack(Of ISpeechPhraseProperty)
                For Each e In _log
                    Select Case e.Kind
                        Case "W"c : info.Elements.Add(e.Name)
                        Case "R"c
                            Dim pr As New ISpeechPhraseRule With {.Name = e.Name, .Id = e.Id, .FirstElement = info.Elements.Count}
                            If rules.Count = 0 Then info.Rule = pr Else rules.Peek().Children.List.Add(pr)
                            rules.Push(pr) : open.Push(pr)
                        Case "P"c
                            Dim pp As New ISpeechPhraseProperty With {.Name = e.Name, .Value = e.Val, .FirstElement = info.Elements.Count}
                            If props.Count = 0 Then info.Properties.List.Add(pp) Else props.Peek().Children.List.Add(pp)
                            props.Push(pp) : open.Push(pp)
                        Case "V"c
                            If props.Count > 0 AndAlso props.Peek().Value Is Nothing Then props.Peek().Value = e.Val
                        Case "E"c
                            Dim o = open.Pop()
                            If TypeOf o Is ISpeechPhraseRule Then
                                rules.Pop().NumberOfElements = info.Elements.Count - CType(o, ISpeechPhraseRule).FirstElement
                            Else
                                props.Pop().NumberOfElements = info.Elements.Count - CType(o, ISpeechPhraseProperty).FirstElement
                            End If
                    End Select
                Next
                Return res
            Next
            Return Nothing
        End Function
    End Class

    ''' <summary>The in-process recognizer: hears its audio input (the microphone file) on a background thread.</summary>
    Public Class SpInprocRecognizer
        Public Const MicrophoneVariable As String = "SAPI_MICROPHONE_FILE"
        Private _input As SpObjectToken
        Private _thread As Thread
        Friend Context As SpInProcRecoContext

        Public Property AudioInput As SpObjectToken
            Get
                Return _input
            End Get
            Set(value As SpObjectToken)
                _input = value
                ' Only the first token that is not Nothing starts listening; setting another token
                ' later keeps the same thread and file, whereas SAPI switches to the new input.
                If value Is Nothing OrElse _thread IsNot Nothing Then Exit Property
                Dim file = Environment.GetEnvironmentVariable(MicrophoneVariable)
                _thread = New Thread(Sub() Listen(file)) With {.IsBackground = True, .Name = "SpeechLib microphone"}
                _thread.Start()
            End Set
        End Property

        ' Follows the file like a microphone: each complete new line is one utterance.
        Private Sub Listen(file As String)
            Dim pos As Long = 0
            Do
                Thread.Sleep(100)
                If String.IsNullOrEmpty(file) OrElse Not IO.File.Exists(file) OrElse Not Context.Listening Then Continue Do
                Dim data() As Byte
                Using fs As New FileStream(file, FileMode.Open, FileAccess.Read, FileShare.ReadWrite Or FileShare.Delete)
                    If fs.Length < pos Then pos = 0
                    fs.Position = pos
                    ReDim data(CInt(fs.Length - pos) - 1)
                    fs.Read(data, 0, data.Length)
                End Using
                Dim start = 0
                Do
                    Dim nl = Array.IndexOf(data, CByte(10), start)
                    If nl < 0 OrElse Not Context.Listening Then Exit Do
                    Dim line = Encoding.UTF8.GetString(data, start, nl - start).Trim().Trim(ChrW(&HFEFF))
                    pos += nl + 1 - start
                    start = nl + 1
                    If line <> "" Then Context.Hear(line, pos)
                Loop
            Loop
        End Sub
    End Class

    Public Class SpInProcRecoContext
        Public ReadOnly Property Recognizer As New SpInprocRecognizer
        Private ReadOnly _grammars As New List(Of ISpeechRecoGrammar)
        Private ReadOnly _sync As SynchronizationContext = SynchronizationContext.Current

        Public Event Recognition(StreamNumber As Integer, StreamPosition As Object, RecognitionType As SpeechRecognitionType, Result As ISpeechRecoResult)
        Public Event Hypothesis(StreamNumber As Integer, StreamPosition As Object, Result As ISpeechRecoResult)
        Public Event FalseRecognition(StreamNumber As Integer, StreamPosition As Object, Result As ISpeechRecoResult)

        Public Sub New()
            Recognizer.Context = Me
        End Sub

        ''' <summary>
        ''' GrammarId is ignored here; SAPI keeps it as the grammar's identifier.
        ''' </summary>
        Public Function CreateGrammar(Optional GrammarId As Object = 0) As ISpeechRecoGrammar
            Dim g As New ISpeechRecoGrammar
            SyncLock _grammars
                _grammars.Add(g)
            End SyncLock
            Return g
        End Function

        Friend ReadOnly Property Listening As Boolean
            Get
                SyncLock _grammars
                    Return _grammars.Any(Function(g) g.IsActive)
                End SyncLock
            End Get
        End Property

        ' Raises the events on the creating thread's context when there is one, as COM does; a handler's
        ' exception goes back to the recognizer, which ignores it.
        Friend Sub Hear(utterance As String, position As Long)
            Dim res As ISpeechRecoResult
            SyncLock _grammars
                res = _grammars.Select(Function(g) g.Recognize(utterance)).FirstOrDefault(Function(x) x IsNot Nothing)
            End SyncLock
            Dim pos As Object = CDec(position)
            Dim safe = Sub(a As Action)
                           Try
                               a()
                           Catch ex As Exception
                               Trace.WriteLine("SpeechLib: event handler failed: " & ex.Message)
                           End Try
                       End Sub
            Dim raise As SendOrPostCallback =
                Sub(s)
                    If res Is Nothing Then
                        Dim f As New ISpeechRecoResult
                        f.PhraseInfo.Elements.Add(utterance)
                        safe(Sub() RaiseEvent FalseRecognition(1, pos, f))
                    Else
                        safe(Sub() RaiseEvent Hypothesis(1, pos, res))
                        ' StreamNumber is always 1 and RecognitionType always SRTStandard here,
                        ' whatever the rule state; SAPI reports the type that matches how the rule
                        ' was activated.
                        safe(Sub() RaiseEvent Recognition(1, pos, SpeechRecognitionType.SRTStandard, res))
                    End If
                End Sub
            If _sync Is Nothing Then raise(Nothing) Else _sync.Post(raise, Nothing)
        End Sub
    End Class
End Namespace
