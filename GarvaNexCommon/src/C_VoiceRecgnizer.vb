Imports SpeechLib

''' <summary>
''' 音声認識用クラス
''' </summary>
''' <remarks></remarks>
Public Class C_VoiceRecgnizer
    ''' <summary>
    ''' SPEECHライブラリの音声認識関連オブジェクト
    '''     SpInProcRecoContext　インターフェースへのコールバック用ほか
    ''' </summary>
    ''' <remarks></remarks>
    Private objRecoContext As SpInProcRecoContext
    ''' <summary>音声認識用　ルール定義操作用ISpeechRecoGrammar</summary>
    ''' <remarks></remarks>
    Private grammar As ISpeechRecoGrammar

    ''' <summary>音声認識有効無効セットフラグ</summary>
    ''' <remarks>PrivateのRecoEnabledに格納</remarks>
    Private RecoEnabled As Boolean

    ''' <summary>
    ''' 外部検知用　音声認識イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Event Recognition(ByVal sender As Object, ByVal e As C_SpeechEventArgs)

    ''' <summary>
    ''' Creates the recognition context, whose audio input is the default microphone, and the
    ''' grammar loaded from GrammerFileName; the context's events go to the handlers below. The
    ''' rules stay inactive until Enabled is set.
    ''' </summary>
    Public Sub New(ByVal GrammerFileName As String)
        Const AudioInCategory As String = "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Speech\AudioInput"
        objRecoContext = New SpInProcRecoContext()
        Dim obc As New SpObjectTokenCategoryClass
        obc.SetId(AudioInCategory, False)
        Dim mic As New SpObjectTokenClass
        mic.SetId(obc.Default, AudioInCategory, False)
        objRecoContext.Recognizer.AudioInput = mic
        AddHandler objRecoContext.Hypothesis, AddressOf RecoContext_Hypothesis
        AddHandler objRecoContext.FalseRecognition, AddressOf RecoContext_FalseReco
        AddHandler objRecoContext.Recognition, AddressOf RecoContext_Recognition
        grammar = objRecoContext.CreateGrammar(0)
        grammar.CmdLoadFromFile(GrammerFileName, SpeechLoadOption.SLODynamic)
    End Sub

    ''' <summary>
    ''' 音声認識有効無効プロパティアクセスイベント
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>RecoEnabledアクセス用プロパティ
    ''' 　触ると、Grammar設定が行われる</remarks>
    Public Property Enabled() As Boolean
        Get

            Return RecoEnabled

        End Get
        Set(ByVal value As Boolean)

            RecoEnabled = value

            If RecoEnabled Then
                ' Only rule ID 0 is switched; grammar must be assigned before this setter runs.
                grammar.CmdSetRuleIdState(0, SpeechRuleState.SGDSActive)

            Else
                grammar.CmdSetRuleIdState(0, SpeechRuleState.SGDSInactive)

            End If


        End Set
    End Property

    Public Sub RecoContext_Hypothesis(ByVal streamNumber As Integer, ByVal streamPosition As Object, ByVal Result As SpeechLib.ISpeechRecoResult)
    End Sub

    Public Sub RecoContext_FalseReco(ByVal StreamNumber As Integer, ByVal StreamPosition As Object, ByVal Result As SpeechLib.ISpeechRecoResult)
    End Sub

    Public Sub RecoContext_Recognition(ByVal StreamNumber As Integer, ByVal StreamPosition As Object, ByVal RecognitionType As SpeechRecognitionType, ByVal Result As SpeechLib.ISpeechRecoResult)
        Dim i As Integer
        ' One event slot per semantic property of the phrase; with zero properties the loop is
        ' skipped but RuleName is still read.
        Dim Count As Integer = Result.PhraseInfo.Properties.Count
        Dim args = New C_SpeechEventArgs(Count)

        ' Reads the first child of the matched rule, so the rule needs at least one child.
        args.RuleName = Result.PhraseInfo.Rule.Children.Item(0).Name
        For i = 0 To Count - 1
            '形態要素のvalue.item(1)を取り出す -> PropertyのValue Propertyのvalue(列挙体)
            args.values(i) = CInt(Result.PhraseInfo.Properties.Item(i).Value)
            args.ItemName(i) = Result.PhraseInfo.Properties.Item(i).Name
            '開始から1語まで取り出す        'スペースの入れ方でも処理が変わる
            args.Words(i) = Result.PhraseInfo.GetText(i, 1, True)
        Next i

        RaiseEvent Recognition(Me, args)
    End Sub
End Class
