' Runs one countdown timer per window, with its settings and state kept in one row of the Main
' table of a SQL Server Compact database; the row ID is the first command-line argument.
' F_Main_Load reads the row and rebuilds the controls. SetTimer then works out how many seconds
' have already passed and starts the CountDown worker thread. StartTimer or StartTimerKeepTime
' writes the row and sets TimerStatus to RUN. The worker ticks once a second and hands each
' display change to the UI thread through Me.Invoke and the CounterUpdate overloads. The UI thread
' and the worker coordinate through the locked shared flags. Other processes steer the window with
' WM_COPYDATA commands, and SaveTimer writes the remaining time back when the window closes.
Imports System.Text
Imports GarvaNex.Common
Imports System.Threading
Imports System.Data.SqlServerCe
Imports System.Data.SqlTypes
Imports System.ComponentModel
Imports Microsoft.Win32

Public Class F_Main

    'ボタンサイズ等定数設定
    Private Const WINDOW_DEF_H As Integer = 142 'フォーム非最小状態の高さ
    ''' <summary>
    ''' The form switches between these two heights: the taller one shows pnlTimerInfo with the
    ''' settings, and the shorter one shows pnlProgress while a count runs.
    ''' </summary>
    Private Const WINDOW_SML_H As Integer = 92 'フォーム最小状態の高さ
    Private Const PRGLOCATION_X As Integer = 1       'ProgressBar左上隅X座標
    ''' <summary>
    ''' Used by cbxCountMode_CheckedChanged: keep-time mode moves the bar to X 83 with width 80, and
    ''' normal mode restores X 1 with width 161.
    ''' </summary>
    Private Const PRGLOCATION_X_S As Integer = 83    'ProgressBar左上隅X座標（小）
    Private Const PRGLOCATION_Y As Integer = 3       'ProgressBar左上隅Y座標
    Private Const PRG_HIGHT As Integer = 23          'プログレスバーの高さ
    Private Const PRG_WIDTH As Integer = 161         'プログレスバーの幅
    Private Const PRG_WIDTH_S As Integer = 80        'プログレスバーの幅（小）

    ''' <summary>
    ''' Full tooltip, shown by btnStartStop_MouseHover when the button text does not begin with a
    ''' number, that is, when no count is on display.
    ''' </summary>
    Private Const ttpStartStop As String = "開始・停止の制御ボタンです" & ControlChars.CrLf & _
                                           "【開始】【再起動】で押すとカウントを開始します" & ControlChars.CrLf & _
                                           "カウント中に押すと停止し、表示が【再起動】になります" & ControlChars.CrLf & _
                                           "タイムアウト中(【時間です】)に押すと消音し、表示が【開始】になります" & ControlChars.CrLf & _
                                           "カウント中は、リアルタイムカウント表示になります" & ControlChars.CrLf & _
                                           "持ち時間モード時、一時停止すると表示がグレーになります"
    ''' <summary>
    ''' Prefix for the hover tooltip while a count is shown; btnStartStop_MouseHover appends the
    ''' computed end time to it.
    ''' </summary>
    Private Const ttpStarStopShort As String = "開始・停止の制御ボタンです" & ControlChars.CrLf & _
                                               "カウント中に押すと停止し、表示が【再起動】になります" & ControlChars.CrLf

    Public Sub New()
        InitializeComponent()
        ' MouseDown is wired here and MouseMove through Handles; together they let the user drag
        ' the form by grpUnit.
        AddHandler grpUnit.MouseDown, AddressOf ctrl_MouseDown
    End Sub

#Region "クラス内状態保持(有排他での保持)"
    'キー：ステータス
    Private Shared _StatusSynLock As New Object
    Private Shared _Status As STATUS
    ''' <summary>
    ''' Read and written by both the UI thread and the CountDown thread; each flag below has its own
    ''' lock object, so reads and writes of one flag never interleave. These members are Shared, so
    ''' they belong to the class rather than to one form instance.
    ''' </summary>
    Private Shared Property TimerStatus() As STATUS
        Get
            SyncLock _StatusSynLock
                Return _Status
            End SyncLock
        End Get
        Set(ByVal value As STATUS)
            SyncLock _StatusSynLock
                _Status = value
            End SyncLock
        End Set
    End Property

    'キー：コマンド経由で停止されたことを保持
    Private Shared _IsCommandStopSynLock As New Object
    Private Shared _IsCommandStop As Boolean
    ''' <summary>
    ''' Set True by btnStartStop_Click when a running or paused count is stopped. CountDown checks
    ''' it after every tick and during pause, shows 再起動, and ends the thread.
    ''' </summary>
    Private Shared Property IsCommandStop() As Boolean
        Get
            SyncLock _IsCommandStopSynLock
                Return _IsCommandStop
            End SyncLock
        End Get
        Set(ByVal value As Boolean)
            SyncLock _IsCommandStopSynLock
                _IsCommandStop = value
            End SyncLock
        End Set
    End Property

    'キー：常駐解除時に強制的に終了することを示す
    Private Shared _IsThreadCloseSynLock As New Object
    Private Shared _IsThreadClose As Boolean
    ''' <summary>
    ''' Set True by CloseTimer; CountDown checks it in its outer loop, after each tick and while
    ''' paused, and returns as soon as it sees True.
    ''' </summary>
    Private Shared Property IsThreadClose() As Boolean
        Get
            SyncLock _IsThreadCloseSynLock
                Return _IsThreadClose
            End SyncLock
        End Get
        Set(ByVal value As Boolean)
            SyncLock _IsThreadCloseSynLock
                _IsThreadClose = value
            End SyncLock
        End Set
    End Property

    'キー:システム終了
    Private Shared _IsSystemKillSynLock As New Object
    Private Shared _IsSystemKill As Boolean
    ''' <summary>
    ''' F_Main_FormClosing calls CloseTimer only while this is True. btnClose_Click and the CLOSE
    ''' command clear it first because that path calls CloseTimer itself.
    ''' </summary>
    Private Shared Property IsSystemKill() As Boolean
        Get
            SyncLock _IsSystemKillSynLock
                Return _IsSystemKill
            End SyncLock
        End Get
        Set(ByVal value As Boolean)
            SyncLock _IsSystemKillSynLock
                _IsSystemKill = value
            End SyncLock
        End Set
    End Property

    'キー：下層タスクに判別をさせる(SUSPEND又はRESUME)
    Private Shared _IsResumeSynLock As New Object
    Private Shared _IsResume As Boolean
    ''' <summary>
    ''' Set by WndProc when the machine wakes from sleep. AuditCheck then resynchronises the count
    ''' through ResetTimer and returns False, and CountDown clears the flag after reacting.
    ''' </summary>
    Private Shared Property IsResume() As Boolean
        Get
            SyncLock _IsResumeSynLock
                Return _IsResume
            End SyncLock
        End Get
        Set(ByVal value As Boolean)
            SyncLock _IsResumeSynLock
                _IsResume = value
            End SyncLock
        End Set
    End Property

#End Region

#Region "定数"
    Public Enum STATUS
        IDLE
        PAUSE
        RUN
    End Enum
    ''' <summary>
    ''' The integer value of each member (HOUR 0, MIN 1, SEC 2) is what the Unit column stores, and
    ''' F_Main_Load maps it back with Select Case.
    ''' </summary>
    Public Enum INTERVTYPE
        HOUR
        MIN
        SEC
    End Enum
#End Region

#Region "委譲導出"
    Public Delegate Sub StartDelegate()
    ''' <summary>
    ''' The three CounterUpdate overloads match SetTimerDelegate, SetButtonDelegate and
    ''' SetPauseDelegate, so CountDown can pass them to Me.Invoke and touch controls only on the UI
    ''' thread.
    ''' </summary>
    Public Delegate Sub SetTimerDelegate(ByVal tval As Long, ByVal clr As System.Drawing.Color)
    Public Delegate Sub ResetTimerDelegate()
    Public Delegate Sub SetButtonDelegate(ByVal text As String, ByVal clr As System.Drawing.Color)
    Public Delegate Sub SetPauseDelegate(ByVal clr As System.Drawing.Color)
    Public Delegate Sub PopUpWindowDelegate()
    Public Delegate Sub CloseWindowDelegate()
#End Region

#Region "システムメンバー"
    ''' <summary>
    ''' Holds the single worker running CountDown; SetTimer creates a new one only when none exists
    ''' or the old one has ended.
    ''' </summary>
    Private _TimerThread As Thread
    Private _IntervalType As INTERVTYPE
    ''' <summary>
    ''' Seconds the count starts from. In normal mode this is the unit value converted to seconds.
    ''' In keep-time mode it is the remaining budget, which CountDown reduces by the elapsed seconds
    ''' at each pause.
    ''' </summary>
    Private _IntervalValue As Long
    ''' <summary>
    ''' Keep-time budget in seconds. It is encoded into StartTime as an offset from
    ''' SqlDateTime.MinValue (running) or back from SqlDateTime.MaxValue (paused).
    ''' </summary>
    Private _InitialKeepTimeValue As Long
    ''' <summary>
    ''' Seconds already elapsed before the count loop starts; CountDown begins at _IntervalValue
    ''' minus this, and ResetTimer recomputes it from the clock.
    ''' </summary>
    Private _AjustValue As Long
    ''' <summary>
    ''' Wall-clock start in normal mode. In keep-time mode it is a sentinel date near
    ''' SqlDateTime.MinValue or MaxValue, so its year also tells which mode is stored.
    ''' </summary>
    Private _StartTime As Date
    Private _dbc As TcDbClassLite
    Private _id As String
    Private _IsLoad As Boolean
    Private _mousePoint As Point
    Private _Row As DSS_Timer.MainRow
    Private _Table As DSS_Timer.MainDataTable
    Private _SoundFile As String = ""
    Private _IsAutoRepeat As Boolean = False
    Private _IsAlarmUse As Boolean = False
    Private _font8 As Font
    Private _font10 As Font
    Private _font12 As Font
    Private _myProc As Process
    Private _SoundCtrl As C_SoundCtrl

    ''' <summary>
    ''' Time the current run segment began; the pause step and ResetTimer measure keep-time progress
    ''' from it.
    ''' </summary>
    Private _ProcStartTime As Date
    Private _startH As Long
    Private _startM As Long
    Private _startS As Long

#End Region
    ''' <summary>
    ''' Handles window messages even while the form is hidden or minimized, so another process can
    ''' drive the timer. The power-resume check at the end runs after every message, whatever branch
    ''' handled it.
    ''' </summary>
    <System.Security.Permissions.PermissionSet(System.Security.Permissions.SecurityAction.Demand, Name:="FullTrust")> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        'メッセージ送信後の処理を行う(非表示時にメッセージを受ける//他アプリからの制御)
        Select Case m.Msg
            ' The WM_COPYDATA payload is "COMMAND" or "COMMAND_arg_arg", split on "_". LOCATION
            ' needs two numeric arguments, and STSP reads one. T_VIEW and U_VIEW arrive as T and U.
            ' A top-level form's SendToBack does nothing under Mono, so U also lowers the window
            ' through user32.
            Case &H4A 'WM_COPYDATA
                ' Default processing runs first; the payload is then read from the COPYDATASTRUCT
                ' that lParam points to.
                MyBase.WndProc(m)
                'メッセージの受信部
                Dim myDataStructure As New C_ProcMessage.COPYDATASTRUCT
                myDataStructure = CType(m.GetLParam(myDataStructure.GetType), C_ProcMessage.COPYDATASTRUCT)
                Dim myData As String = myDataStructure.lpData
                ' A payload with no "_" yields a one-element array, so commands without arguments
                ' are myActionData(0) alone.
                Dim myActionData() As String = myData.Split(CChar("_"))

                'メッセージ部:Command_Argument(Argument) ("_"がある場合は、ArgumentからCommandを区切り認識)
                Select Case myActionData(0)
                    'クローズ処理(引数で確認)
                    Case "CLOSE"
                        ' Clearing the flag before the click keeps FormClosing from running
                        ' CloseTimer a second time, since btnClose_Click already calls it.
                        _IsSystemKill = False
                        Me.btnClose.PerformClick()
                    Case "OPEN"
                        ' OPEN acts as a toggle: a visible window is minimized, and a minimized
                        ' one is restored and brought forward.
                        Select Case Me.WindowState
                            Case FormWindowState.Normal, FormWindowState.Maximized
                                Me.WindowState = FormWindowState.Minimized

                            Case Else
                                Me.WindowState = FormWindowState.Normal
                                'フォームを前面に
                                Me.Activate()
                                Me.BringToFront()
                        End Select
                    Case "SMALL"
                        Me.WindowState = FormWindowState.Minimized
                    Case "LOCATION"
                        ' Expects two numeric parts, so LOCATION_100_200 moves the form to (100,
                        ' 200); restoring the window state afterwards makes the move visible.
                        Me.Location = New Point(TcUtilClass.ValueConvert.Null2Int0(myActionData(1)), TcUtilClass.ValueConvert.Null2Int0(myActionData(2)))
                        Me.WindowState = FormWindowState.Normal
                    Case "T"    'T_VIEW
                        'フォームを前面に
                        Me.Activate()
                        Me.BringToFront()
                    Case "U"    'U_VIEW
                        'フォームを背面に
                        Me.Activate()
                        Me.SendToBack()
                        C_ProcMessage.SetWindowPos(Me.Handle, New IntPtr(1), 0, 0, 0, 0, &H13)   'HWND_BOTTOM, SWP_NOSIZE|SWP_NOMOVE|SWP_NOACTIVATE
                    Case "STSP"
                        Select Case C_StringConverter.Null2Space(myActionData(1))
                            ' NC clicks only when the button text's first ":"-separated part is
                            ' not numeric, i.e. no count is shown. While counting, the button
                            ' reads H:M:S, so STSP_NC can start a timer or silence an alarm but
                            ' never stops a running count.
                            Case "NC"
                                'カウント中でなければ開始/停止
                                If Not IsNumeric(Me.btnStartStop.Text.Split(CChar(":"))(0)) Then
                                    Me.btnStartStop.PerformClick()
                                End If
                            Case Else
                                Me.btnStartStop.PerformClick()
                        End Select
                End Select
            Case &H112 'WM_SYSCOMMAND
                '最大化を抑止する
                Select Case m.WParam.ToInt32 And &HFFF0
                    Case &HF030 'SC_MAXIMIZE
                    Case Else
                        MyBase.WndProc(m)
                End Select
            Case &H84 'WM_NCHITTEST
                MyBase.WndProc(m)
                ' Turning HTCLIENT (1) into HTCAPTION (2) makes a press anywhere on the client
                ' area drag the window like its title bar.
                If m.Result.ToInt32() = 1 Then
                    m.Result = New System.IntPtr(2)
                End If
            Case Else
                MyBase.WndProc(m)
        End Select

        'レジューム確認(WM_POWERBROADCAST / PBT_APMRESUMEAUTOMATIC)
        If m.Msg = &H218 And m.WParam.ToInt32 = 18 Then
            IsResume = True
        End If
    End Sub

    ''' <summary>
    ''' Logoff and shutdown both take the btnClose path, which stops the worker and saves the
    ''' remaining time before the session ends.
    ''' </summary>
    Private Sub SystemEvents_SessionEnding(ByVal sender As System.Object, ByVal e As Microsoft.Win32.SessionEndingEventArgs)
        Select Case e.Reason
            Case Microsoft.Win32.SessionEndReasons.Logoff
                Me.btnClose.PerformClick()
            Case Microsoft.Win32.SessionEndReasons.SystemShutdown
                Me.btnClose.PerformClick()
        End Select
    End Sub

    Private Sub btnSmall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSmall.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    ''' <summary>
    ''' IsSystemKill is True when the window is closed by other means than btnClose or the CLOSE
    ''' command, so only then is CloseTimer needed here to stop the worker and save the row.
    ''' </summary>
    Private Sub F_Main_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try
            If IsSystemKill Then
                Me.CloseTimer()
            Else
                '常駐時(デスクトップ上でのCloseWindow)は何もしない
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub F_Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            'イベントの登録
            AddHandler SystemEvents.SessionEnding, AddressOf SystemEvents_SessionEnding

            ' Ends any worker left from an earlier load before the flags below are reset for a
            ' fresh start.
            If Not _TimerThread Is Nothing Then
                _TimerThread.Abort()
                _TimerThread = Nothing
            End If
            IsCommandStop = False
            IsSystemKill = True
            ' _IsLoad stays True while controls are filled in, so the LostFocus handlers do not
            ' write half-set values to the database; the Finally block clears it.
            _IsLoad = True
            IsResume = False
            IsThreadClose = False
            ' Fixing MaximumSize to the designed size keeps the user from enlarging the form;
            ' heights only switch between the two constants.
            Me.MaximumSize = Me.Size
            Me.cbxPause.Visible = False
            '効果音
            _SoundCtrl = New C_SoundCtrl()

            _font8 = New Font(Me.btnStartStop.Font.FontFamily.Name, 8)
            _font10 = New Font(Me.btnStartStop.Font.FontFamily.Name, 10)
            _font12 = New Font(Me.btnStartStop.Font.FontFamily.Name, 12)
            _id = "000"
            _dbc = New TcDbClassLite(My.Settings.DB_TimerConnectionString, "", TcDbClassLite.FILETYPE.SDF)

            Dim args() As String = System.Environment.GetCommandLineArgs()
            ' args(0) is the program path, so a row ID is present only when there are two or more
            ' elements; quotes in it are doubled for the SQL literal.
            If args.Length > 1 Then
                Dim ds As DataSet = _dbc.SelectData("SELECT * FROM Main WHERE ID='" & args(1).Replace("'", "''") & "'", TcDbClassLite.FILETYPE.SDF, TcDbClassLite.TRN_TYPE.NONE)
                If Not ds Is Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
                    Try
                        Me.ImportData(ds)
                        '表示・デシリアライズ
                        ' Mono centres a CenterScreen form after Load, so the saved place needs Manual.
                        Me.StartPosition = FormStartPosition.Manual
                        Me.Location = New Point(_Row.xlocation, _Row.ylocation)
                        _id = _Row.ID
                        Me.Text = _Row.Name
                        txtName.Text = _Row.Name

                        ' The StartTime year selects the stored mode. A year that passes IsMinYear
                        ' means keep-time running, and the budget is the seconds after
                        ' SqlDateTime.MinValue. For example, 1753-01-01 00:10:00 gives 600.
                        If M_Common.IsMinYear(_Row.StartTime.Year) Then
                            _StartTime = _Row.StartTime
                            _InitialKeepTimeValue = Math.Floor(_StartTime.Subtract(SqlDateTime.MinValue.Value).TotalSeconds)
                            nudTimer.Value = _InitialKeepTimeValue
                            cbxCountMode.Checked = True
                            cbxPause.Checked = False

                            Select Case _Row.Unit
                                Case INTERVTYPE.HOUR
                                    rdoH.Checked = True
                                    _IntervalType = INTERVTYPE.HOUR
                                Case INTERVTYPE.MIN
                                    rdoM.Checked = True
                                    _IntervalType = INTERVTYPE.MIN
                                Case Else
                                    rdoS.Checked = True
                                    _IntervalType = INTERVTYPE.SEC
                            End Select
                            _IntervalValue = CType(_Row.TimerValue, Long)
                        ElseIf M_Common.IsMaxYear(_Row.StartTime.Year) Then
                            _StartTime = _Row.StartTime
                            _InitialKeepTimeValue = Math.Floor(SqlDateTime.MaxValue.Value.Subtract(_StartTime).TotalSeconds)
                            nudTimer.Value = _InitialKeepTimeValue
                            cbxCountMode.Checked = True
                            cbxPause.Checked = True

                            Select Case _Row.Unit
                                Case INTERVTYPE.HOUR
                                    rdoH.Checked = True
                                    _IntervalType = INTERVTYPE.HOUR
                                Case INTERVTYPE.MIN
                                    rdoM.Checked = True
                                    _IntervalType = INTERVTYPE.MIN
                                Case Else
                                    rdoS.Checked = True
                                    _IntervalType = INTERVTYPE.SEC
                            End Select
                            _IntervalValue = CType(_Row.TimerValue, Long)
                        Else
                            ' Any other year is normal mode. The stored start time is kept only if
                            ' the row was running; otherwise counting would be measured from now.
                            nudTimer.Value = _Row.TimerValue
                            If _Row.IsUse Then
                                _StartTime = _Row.StartTime
                            Else
                                _StartTime = Now()
                            End If

                            cbxCountMode.Checked = False
                            cbxPause.Checked = False

                            Select Case _Row.Unit
                                Case INTERVTYPE.HOUR
                                    'タイマ値の設定
                                    rdoH.Checked = True
                                    _IntervalType = INTERVTYPE.HOUR
                                    ' Hours are converted to seconds and capped at SEC_MAX, e.g. 2
                                    ' hours gives 7200.
                                    If nudTimer.Value * 3600 >= SEC_MAX Then
                                        _IntervalValue = SEC_MAX
                                    Else
                                        _IntervalValue = nudTimer.Value * 3600
                                    End If
                                Case INTERVTYPE.MIN
                                    '分
                                    rdoM.Checked = True
                                    _IntervalType = INTERVTYPE.MIN
                                    If nudTimer.Value * 60 >= SEC_MAX Then
                                        _IntervalValue = SEC_MAX
                                    Else
                                        _IntervalValue = nudTimer.Value * 60
                                    End If
                                Case Else
                                    '秒(デフォルト)
                                    rdoS.Checked = True
                                    _IntervalType = INTERVTYPE.SEC
                                    _IntervalValue = CType(nudTimer.Value, Long)
                            End Select

                        End If

                        _myProc = Process.GetCurrentProcess()
                        ' Records this process's ID in the row.
                        _dbc.UpdateData("UPDATE Main SET processid=" & _myProc.Id.ToString() & " WHERE ID='" & _id & "'", TcDbClassLite.FILETYPE.SDF)

                        ' SetTimer computes _AjustValue from the stored start time and starts the
                        ' worker before either Start method sets the status to RUN.
                        Call SetTimer()
                        '起動時の状態に応じタイマを再開
                        If _IntervalValue <> 0 Then
                            If cbxCountMode.Checked Then
                                ' A keep-time row restarts only when part of its budget is used up
                                ' (remaining differs from the budget); a normal row restarts only
                                ' if it was running when saved.
                                If _IntervalValue <> _InitialKeepTimeValue Then
                                    Call StartTimerKeepTime()
                                End If
                            Else
                                If _Row.IsUse Then
                                    Call StartTimer()
                                End If
                            End If
                        End If
                        Exit Sub
                    Catch ex As Exception
                        MessageBox.Show(Me.txtName.Text & ControlChars.CrLf & "システムエラーです(E0)", "エラー", _
                                      MessageBoxButtons.OK, _
                                      MessageBoxIcon.Error, _
                                      MessageBoxDefaultButton.Button1)
                        Exit Sub
                    End Try
                Else
                    MessageBox.Show(Me.txtName.Text & ControlChars.CrLf & "タイマデータの取得ができません", "エラー", _
                                  MessageBoxButtons.OK, _
                                  MessageBoxIcon.Error, _
                                  MessageBoxDefaultButton.Button1)
                    System.Windows.Forms.Application.ExitThread()
                    Exit Sub
                End If
            Else
                ' Without a row ID the form closes at once, with IsSystemKill cleared so nothing
                ' is saved.
                IsSystemKill = False
                Me.Close()
            End If
        Catch ex As Exception
            MessageBox.Show("起動失敗" & ControlChars.CrLf & ex.Message, "エラー", _
             MessageBoxButtons.OK, _
             MessageBoxIcon.Error, _
             MessageBoxDefaultButton.Button1)
        Finally
            _IsLoad = False
        End Try
    End Sub
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        Try
            'フレームワークから切り離す
            IsSystemKill = False
            Call CloseTimer()
            System.Windows.Forms.Application.ExitThread()
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Private Sub btnStartStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartStop.Click


        Try
            'アラームが鳴っていたら止める
            _SoundCtrl.StopAudio()
            Me.btnStopSound.Visible = False

            ' Acts on the shared status: IDLE starts a count, and RUN or PAUSE stops it.
            Select Case TimerStatus
                '停止中だったら開始
                Case STATUS.IDLE
                    '時間超過開始
                    If Me.btnStartStop.Text = "時間です" Or Me.btnStartStop.Text = "時間超過" Then
                        '時間超過～開始
                        Me.cbxCountMode.Visible = True
                        Me.btnStartStop.Text = "開始"
                        Me.btnStartStop.BackColor = Color.LightGreen
                        If Me.cbxCountMode.Checked Then
                            nudTimer.Value = _InitialKeepTimeValue
                        End If
                        Me.pnlTimerInfo.Visible = True
                        Me.pnlProgress.Visible = False
                        Me.Height = WINDOW_DEF_H
                        Exit Sub
                    End If

                    IsCommandStop = False
                    ' Keep-time start: the budget is restored and encoded into _StartTime; pause
                    ' state selects the MaxValue side. SetTimer sets IDLE and ensures the worker
                    ' exists, then StartTimerKeepTime writes the row and sets RUN or PAUSE.
                    If Me.cbxCountMode.Checked Then
                        '持ち時間モード
                        nudTimer.Value = _InitialKeepTimeValue
                        If cbxPause.Checked Then
                            _StartTime = SqlDateTime.MaxValue.Value.Subtract(System.TimeSpan.FromSeconds(_InitialKeepTimeValue))
                        Else
                            _StartTime = SqlDateTime.MinValue.Value.AddSeconds(_InitialKeepTimeValue)
                        End If
                        Me.cbxPause.Visible = True
                        Call SetTimer()
                        _IntervalType = INTERVTYPE.SEC
                        _IntervalValue = nudTimer.Value

                        Call StartTimerKeepTime()
                    Else
                        '通常モード
                        _StartTime = Now()
                        Me.cbxPause.Visible = False
                        Call SetTimer()

                        'スレッドの開始
                        Call StartTimer()
                    End If
                    Me.cbxCountMode.Visible = False
                    Me.pnlTimerInfo.Visible = False
                    Me.pnlProgress.Visible = True
                    Me.Height = WINDOW_SML_H
                Case Else
                    'スレッドの停止
                    IsCommandStop = True
                    Me.cbxCountMode.Visible = True
                    Me.cbxPause.Checked = False
                    Me.cbxPause.Visible = False
                    Dim sbSQL As New StringBuilder
                    sbSQL.Length = 0
                    sbSQL.AppendLine("UPDATE Main SET")
                    sbSQL.AppendLine(" IsUse='False'")
                    sbSQL.AppendLine(" WHERE ID='" & _id & "'")
                    _dbc.UpdateData(sbSQL.ToString, TcDbClassLite.FILETYPE.SDF)
                    If Me.cbxCountMode.Checked Then
                        Me.nudTimer.Value = _InitialKeepTimeValue
                    End If
                    Me.pnlTimerInfo.Visible = True
                    Me.pnlProgress.Visible = False
                    Me.Height = WINDOW_DEF_H
            End Select

        Catch ex As Exception
            MessageBox.Show("システムエラーです" & ControlChars.CrLf & ex.Message, "エラー", _
            MessageBoxButtons.OK, _
            MessageBoxIcon.Error, _
            MessageBoxDefaultButton.Button1)
            If Not _TimerThread Is Nothing Then
                _TimerThread.Abort()
            End If
            Exit Sub
        End Try


    End Sub

    ''' <summary>
    ''' Raised for both the radio that loses the check and the one that gains it; each time the
    ''' value is clamped for the new unit and the row is rewritten.
    ''' </summary>
    Private Sub rdoTime_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoS.CheckedChanged, rdoM.CheckedChanged, rdoH.CheckedChanged
        Try
            Call AdjustTimerValue()
            Call nudTimer_LostFocus(sender, e)
        Catch ex As Exception
            MessageBox.Show("システムエラーです" & ControlChars.CrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites Unit, TimerValue and StartTime for the current mode. Keep-time mode stores seconds
    ''' only, so an hour or minute value is converted before saving.
    ''' </summary>
    Private Sub nudTimer_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudTimer.LostFocus
        If Not _IsLoad Then
            Dim sbSQL As StringBuilder
            Try
                sbSQL = New StringBuilder
                sbSQL.Length = 0
                sbSQL.AppendLine("UPDATE Main SET")

                If cbxCountMode.Checked Then
                    '持続保持モードの場合
                    sbSQL.AppendLine(" Unit=" & CType(INTERVTYPE.SEC, Integer).ToString)
                    '秒に強制変換
                    If rdoH.Checked Then
                        ' Checking rdoS re-enters this method through rdoTime_CheckedChanged
                        ' before the multiplication below. The outer call's UPDATE runs last, so
                        ' the converted value is what stays in the row; 2 hours ends as 7200.
                        rdoS.Checked = True
                        '1時間＝3600秒→65535時間59分59秒まで
                        If nudTimer.Value * 3600 >= SEC_MAX Then
                            nudTimer.Value = SEC_MAX
                        Else
                            nudTimer.Value = nudTimer.Value * 3600
                        End If
                    ElseIf rdoM.Checked Then
                        rdoS.Checked = True
                        '1分＝60秒→65535時間59分
                        If nudTimer.Value * 60 >= SEC_MAX Then
                            nudTimer.Value = SEC_MAX
                        Else
                            nudTimer.Value = nudTimer.Value * 60
                        End If
                    End If
                    sbSQL.AppendLine(" , TimerValue='" & nudTimer.Value.ToString & "'")

                    '停止中であれば、セットし直す
                    If TimerStatus = STATUS.IDLE Then
                        ' The budget is taken from the box only while no count runs, so editing
                        ' during a count does not change the budget of that run.
                        _InitialKeepTimeValue = nudTimer.Value
                    End If

                    '通常時間を示す場合反転し更新(これで更新しないとCheckedChangedで計算結果が返される)
                    If cbxPause.Checked Then
                        '一時停止中
                        sbSQL.AppendLine(" , StartTime='" & SqlDateTime.MaxValue.Value.Subtract(System.TimeSpan.FromSeconds(_InitialKeepTimeValue)).ToString & "'")
                    Else
                        ' Same encoding that F_Main_Load decodes: running budgets go after
                        ' SqlDateTime.MinValue, paused ones back from MaxValue.
                        sbSQL.AppendLine(" , StartTime='" & SqlDateTime.MinValue.Value.AddSeconds(_InitialKeepTimeValue).ToString & "'")
                    End If
                    _IntervalType = INTERVTYPE.SEC
                Else
                    '通常モードの場合
                    If rdoH.Checked Then
                        sbSQL.AppendLine(" Unit=" & CType(INTERVTYPE.HOUR, Integer).ToString)
                    ElseIf rdoM.Checked Then
                        sbSQL.AppendLine(" Unit=" & CType(INTERVTYPE.MIN, Integer).ToString)
                    Else
                        sbSQL.AppendLine(" Unit=" & CType(INTERVTYPE.SEC, Integer).ToString)
                    End If
                    sbSQL.AppendLine(" , TimerValue='" & nudTimer.Value.ToString & "'")
                    ' Normal mode keeps the existing start time, so a running count's origin is
                    ' not moved by editing the value.
                    sbSQL.AppendLine(" , StartTime='" & _StartTime.ToString() & "'")
                End If

                sbSQL.AppendLine(" WHERE ID='" & _id & "'")
                _dbc.UpdateData(sbSQL.ToString, TcDbClassLite.FILETYPE.SDF)

            Catch ex As Exception
                Throw ex
            End Try
        Else
            'Loadの時には何もしない(初期値設定時にLostFocusが呼ばれることがあるため)
        End If
    End Sub

    ''' <summary>
    ''' Clamps the value to its unit's maximum before focus leaves; errors are discarded so
    ''' validation never blocks.
    ''' </summary>
    Private Sub nudTimer_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles nudTimer.Validating
        Try
            Call AdjustTimerValue()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtName_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.LostFocus

        If Not _IsLoad Then
            ' The window title follows the trimmed name, and SaveTimer later saves the title as
            ' the name.
            Me.Text = Me.txtName.Text.Trim

            Try
                Dim sbSQL As New StringBuilder
                sbSQL.Length = 0
                sbSQL.AppendLine("UPDATE Main SET")
                sbSQL.AppendLine(" Name='" & txtName.Text.Trim.Replace("'", "''") & "'")
                sbSQL.AppendLine(" WHERE ID='" & _id & "'")
                _dbc.UpdateData(sbSQL.ToString, TcDbClassLite.FILETYPE.SDF)

            Catch ex As Exception
                Throw ex
            End Try
        Else
            'Loadの時には何もしない(初期値設定時にLostFocusが呼ばれることがあるため)
        End If

    End Sub

    ''' <summary>
    ''' Same clamp-and-save as rdoTime_CheckedChanged, passing nudTimer as sender; errors are
    ''' discarded.
    ''' </summary>
    Private Sub rdoTimeKind_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoS.LostFocus, rdoM.LostFocus, rdoH.LostFocus
        If Not _IsLoad Then
            Try
                Call AdjustTimerValue()
                Call nudTimer_LostFocus(nudTimer, e)
            Catch ex As Exception

            End Try
        Else
            'Loadの時には何もしない(初期値設定時にLostFocusが呼ばれることがあるため)
        End If

    End Sub

    Private Sub ctrl_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If (e.Button And MouseButtons.Left) = MouseButtons.Left Then
            'マウスが押されたときの位置を記憶する
            _mousePoint = New Point(e.X, e.Y)
        End If
    End Sub

    Private Sub ctrl_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grpUnit.MouseMove
        If (e.Button And MouseButtons.Left) = MouseButtons.Left Then
            'マウスが移動したとき、マウスポインタの現在位置から、前の位置を引き、フォームを移動する
            Me.Left += e.X - _mousePoint.X
            Me.Top += e.Y - _mousePoint.Y
        End If
    End Sub

    ''' <summary>
    ''' Opens DL_Convert with the current total and unit. Unless cancelled, the returned value and
    ''' unit replace the current ones; setting the radio raises rdoTime_CheckedChanged, which clamps
    ''' and saves.
    ''' </summary>
    Private Sub btnConvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConvert.Click
        Dim dl As New DL_Convert()

        If rdoH.Checked Then
            dl.TimeSpanValue = DL_Convert.TIMESPAN.HOUR
        ElseIf rdoM.Checked Then
            dl.TimeSpanValue = DL_Convert.TIMESPAN.MIN
        Else
            dl.TimeSpanValue = DL_Convert.TIMESPAN.SEC
        End If
        dl.TotalTime = CType(nudTimer.Value, Long)
        dl.StartPosition = FormStartPosition.CenterParent
        If dl.ShowDialog(Me) <> Windows.Forms.DialogResult.Cancel Then
            nudTimer.Value = dl.TotalTime
            Select Case dl.TimeSpanValue
                Case DL_Convert.TIMESPAN.HOUR
                    _IntervalType = INTERVTYPE.HOUR
                    rdoH.Checked = True
                Case DL_Convert.TIMESPAN.MIN
                    _IntervalType = INTERVTYPE.MIN
                    rdoM.Checked = True
                Case Else
                    _IntervalType = INTERVTYPE.SEC
                    rdoS.Checked = True
            End Select
            ' The budget takes the returned figure as it stands, whatever unit was chosen.
            _InitialKeepTimeValue = nudTimer.Value
        End If
        dl.Dispose()

    End Sub

    Private Sub btnSound_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSound.Click

        Dim dl As New DL_Media

        dl.Id = _id
        dl.StartPosition = FormStartPosition.CenterParent
        dl.PName = txtName.Text
        dl.ShowDialog(Me)
        dl.Dispose()
        ' The dialog may have changed the Media row for this ID, so the alarm settings are read
        ' again.
        Call LoadAlarm()

    End Sub

    Private Sub btnStopSound_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStopSound.Click
        Try
            _SoundCtrl.StopAudio()
            Me.btnStopSound.Visible = False
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        '新規タイマの追加
        Process.Start("MultiTimer-II.exe")
    End Sub

    Private Sub txtName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtName.Validating

        '未入力

        If Me.txtName.Text.Trim = "" Then
            MessageBox.Show("タイマ名を入力してください", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.txtName.Focus()
            Me.ActiveControl = Me.txtName
            e.Cancel = True
            Exit Sub
        End If

        '重複チェック

        '既存（自分部分以外）にあり、かつイレギュラーである場合か否か
        Dim queryCondition As String = "Name = '" & txtName.Text.Trim.Replace("'", "''") & "' AND NOT " & _
                                            "(ID='" & _id & "')"

        Try
            Dim ds As DataSet = _dbc.SelectData("SELECT * FROM Main WHERE " & queryCondition, TcDbClassLite.FILETYPE.SDF, TcDbClassLite.TRN_TYPE.NONE)
            If Not ds Is Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
                MessageBox.Show(Me.txtName.Text.Trim & " は、重複する可能性があります" & ControlChars.CrLf & _
                                "別名に変更してください", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.txtName.Focus()
                Me.ActiveControl = Me.txtName
                Me.txtName.SelectAll()
                e.Cancel = True
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Toggles between RUN and PAUSE. When a count pauses, SaveTimer stores the pause in the row.
    ''' On resume the segment start is reset and StartTimerKeepTime rewrites the row and sets the
    ''' status. In IDLE, for example while F_Main_Load sets the box, nothing happens.
    ''' </summary>
    Private Sub cbxPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxPause.CheckedChanged


        Try

            Select Case TimerStatus
                Case STATUS.RUN
                    'カウントダウン中なら一時停止
                    TimerStatus = STATUS.PAUSE
                    Call SaveTimer()
                Case STATUS.PAUSE
                    'リジューム(再開)
                    TimerStatus = STATUS.RUN
                    _ProcStartTime = Now()
                    Call StartTimerKeepTime()
            End Select


        Catch ex As Exception
            MessageBox.Show("システムエラーです" & ControlChars.CrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub cbxCountMode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxCountMode.CheckedChanged
        Try
            '持ち時間モード・クリア
            If Me.cbxCountMode.Checked Then
                Me.cbxCountMode.BackColor = Color.FromArgb(255, 192, 255)
                Me.cbxCountMode.Text = "持時間ﾓｰﾄﾞ"
                pgbTimer.Location = New Point(PRGLOCATION_X_S, PRGLOCATION_Y)
                pgbTimer.Width = PRG_WIDTH_S
            Else
                Me.cbxCountMode.BackColor = Color.Gainsboro
                Me.cbxCountMode.Text = "通常ﾓｰﾄﾞ"
                pgbTimer.Location = New Point(PRGLOCATION_X, PRGLOCATION_Y)
                pgbTimer.Width = PRG_WIDTH
                _StartTime = Now()
            End If
            Call AdjustTimerValue()
            Call nudTimer_LostFocus(nudTimer, e)
        Catch ex As Exception
            MessageBox.Show("システムエラーです" & ControlChars.CrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnStartStop_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStartStop.MouseHover
        '終了
        Dim endS As Long
        Dim secToEnd As Long
        Dim timerArray() As String
        Dim newToolTip As String

        Try
            timerArray = btnStartStop.Text.Split(CChar(":"))

            secToEnd = 0
            ' Button text is H:M:S while counting. Above 999 hours the seconds follow a line
            ' break, e.g. "1000:05:" CrLf "07" splits into 1000, 05 and CrLf07.
            If IsNumeric(timerArray(0)) AndAlso CType(timerArray(0), Long) >= 24 Then
                '24時間を超える場合
                If timerArray(2).Contains(vbCrLf) Then
                    'リアルタイムカウント（スレッドがRun)
                    endS = CLng(CDbl(timerArray(2).Substring(vbCrLf.Length, 2)))

                    ' For that text, 1000×3600 + 5×60 + 7 = 3600307 seconds until the end, shown
                    ' as 41日 + 16:05:7 because 1000\24 is 41 and 1000 Mod 24 is 16.
                    secToEnd = CType(timerArray(0), Double) * 3600 + _
                               CType(timerArray(1), Double) * 60 + _
                               endS
                    newToolTip = ttpStarStopShort & Now.AddSeconds(secToEnd).ToLongDateString & "_" & Now.AddSeconds(secToEnd).ToLongTimeString & " (" & Int(CLng(timerArray(0)) / 24) & "日 + " & (CLng(timerArray(0)) Mod 24) & ":" & timerArray(1) & ":" & endS & ")"
                Else
                    '静的(スレッドがStop)

                    secToEnd = CType(timerArray(0), Double) * 3600 + _
                               CType(timerArray(1), Double) * 60 + _
                               CType(timerArray(2), Double)

                    newToolTip = ttpStarStopShort & Now.AddSeconds(secToEnd).ToLongDateString & "_" & Now.AddSeconds(secToEnd).ToLongTimeString & " (" & Int(CLng(timerArray(0)) / 24) & "日 + " & (CLng(timerArray(0)) Mod 24) & ":" & timerArray(1) & ":" & timerArray(2) & ")"
                End If
                ttpTimer.SetToolTip(Me.btnStartStop, newToolTip)
                Exit Sub
            ElseIf IsNumeric(timerArray(0)) Then
                ' Under 24 hours only the end time of day is appended, e.g. 00:10:00 adds the time
                ' ten minutes from now.
                secToEnd = CType(timerArray(0), Double) * 3600 + _
                           CType(timerArray(1), Double) * 60 + _
                           CType(timerArray(2), Double)
                ttpTimer.SetToolTip(Me.btnStartStop, ttpStarStopShort & Now.AddSeconds(secToEnd).ToLongTimeString)
            Else
                ttpTimer.SetToolTip(Me.btnStartStop, ttpStartStop)
            End If

        Catch ex As Exception

        End Try

    End Sub

#Region "タイマスレッド関連処理群"
    ''' <summary>
    ''' Worker loop: waits at 100 ms while IDLE; once RUN or PAUSE, counts from _IntervalValue minus
    ''' _AjustValue down to zero, one second per step. Controls change only through Me.Invoke. It
    ''' returns on IsThreadClose or IsCommandStop, and ends when AuditCheck reports that the manager
    ''' window is gone.
    ''' </summary>
    Private Sub CountDown()
        Dim SetTimer As SetTimerDelegate
        Dim SetButton As SetButtonDelegate
        Dim SetPause As SetPauseDelegate
        Dim auditcount As Integer

        Dim myTimer As Long
        Dim myAjustValue As Long

        Try

            SetButton = AddressOf CounterUpdate
            SetTimer = AddressOf CounterUpdate
            SetPause = AddressOf CounterUpdate
            auditcount = 0
            myAjustValue = 0
            Do While Not IsThreadClose
                If Not TimerStatus = STATUS.IDLE Then
                    '処理開始
                    _ProcStartTime = Now()
                    Call GetHMSFromSecValue(_InitialKeepTimeValue, _startH, _startM, _startS)
                    '前処理完了

                    myTimer = 0
                    ' For example, _IntervalValue 300 and _AjustValue 20 show 280 down to 1; at 0
                    ' the button shows 時間です, the status returns to IDLE and the alarm pops up.
                    For myTimer = _IntervalValue - _AjustValue To 0 Step -1
                        If myTimer > 0 Then
                            Me.Invoke(SetTimer, New Object() {myTimer, Color.LightBlue})
                            Thread.Sleep(1000)
                        Else
                            'アラームをポップアップ
                            Dim myDispVisible As PopUpWindowDelegate = AddressOf popUp

                            Me.Invoke(SetButton, New Object() {"時間です", Color.Red})
                            Me.Invoke(myDispVisible)
                            auditcount = 0
                            Exit For
                        End If


                        '終了確認
                        If IsThreadClose Then
                            Exit Sub
                        End If

                        'コマンドで停止処理の場合
                        If IsCommandStop Then
                            '物理的な終了処理ではなく、状態遷移を行う
                            Me.Invoke(SetButton, New Object() {"再起動", Color.Yellow})
                            auditcount = 0
                            Exit Sub
                        End If

                        '一時停止確認
                        If Me.cbxCountMode.Checked AndAlso TimerStatus = STATUS.PAUSE Then
                            ' Removes the seconds elapsed since the run segment began, rounded
                            ' half away from zero, so a later save or restart uses the remaining
                            ' budget.
                            _IntervalValue -= Math.Round((Now.Subtract(_ProcStartTime).TotalMilliseconds / 1000), 0, MidpointRounding.AwayFromZero)
                            Do
                                If TimerStatus = STATUS.PAUSE Then
                                    'カラー変更
                                    Me.Invoke(SetPause, New Object() {Color.Gainsboro})
                                    Thread.Sleep(100)
                                    ' Waits in 100 ms steps while paused, recolouring the button
                                    ' grey and still honouring close and stop requests.
                                    Application.DoEvents()
                                    '終了確認
                                    If IsThreadClose Then
                                        Exit Sub
                                    End If
                                    'コマンドで停止処理の場合
                                    If IsCommandStop Then
                                        '物理的な終了処理ではなく、状態遷移を行う
                                        Me.Invoke(SetButton, New Object() {"再起動", Color.Yellow})
                                        auditcount = 0
                                        Exit Sub
                                    End If
                                Else
                                    'リジューム(再開)
                                    _ProcStartTime = Now()
                                    Me.Invoke(SetPause, New Object() {Color.LightBlue})
                                    Thread.Sleep(1000)
                                    Exit Do
                                End If
                            Loop
                        Else
                            '外的調整値(スリープなど)
                            _AjustValue = 0
                            myAjustValue = _AjustValue
                            If Not AuditCheck(auditcount, True) Then
                                auditcount = 0

                                '強制再起動を発行
                                If IsResume Then
                                    IsResume = False
                                    ' After a wake from sleep, the position is recomputed from the
                                    ' clock; if the timer ran out while asleep, myTimer is
                                    ' negative and the loop ends into the overtime branch.
                                    myTimer = _IntervalValue - _AjustValue
                                Else
                                    Exit Do
                                End If

                            Else
                                'スリープ中
                                If myAjustValue <> _AjustValue Then
                                    'お休み中にタイムアウト済の場合FORを打ち切る
                                    myTimer = _IntervalValue - _AjustValue

                                    If myTimer <= 0 Then
                                        '終了フレームだった場合きれいにFORから抜ける
                                        'アラームをポップアップ
                                        Dim myDispVisible As PopUpWindowDelegate = AddressOf popUp
                                        Me.Invoke(SetButton, New Object() {"時間です", Color.Red})
                                        Me.Invoke(myDispVisible)
                                        auditcount = 0
                                        myTimer = 0
                                        Exit For
                                    End If
                                End If
                            End If
                        End If
                    Next

                    '時間超過
                    'IsCommandStopで終了したものは0にならないため、こちらのステートには入ってこない
                    If myTimer < 0 Then
                        Dim myDispVisible As PopUpWindowDelegate = AddressOf popUp

                        If IsResume Then
                            Me.Invoke(SetButton, New Object() {"開始", Color.LightGreen})
                        Else
                            Me.Invoke(SetButton, New Object() {"時間超過", Color.Red})
                        End If

                        Me.Invoke(myDispVisible)
                        auditcount = 0
                        '次ステージへ
                    End If
                End If

                ' The manager window is also audited while idle; a missing window has already
                ' triggered AuditClose, so the loop ends.
                If Not AuditCheck(auditcount) Then
                    auditcount = 0

                    '強制再起動を発行
                    If IsResume Then
                        IsResume = False
                    Else
                        Exit Do
                    End If
                End If
                Thread.Sleep(100)

                '終了確認
                If IsThreadClose Then
                    Exit Sub
                End If
            Loop

        Catch ex As ThreadInterruptedException
        Catch ex As ThreadAbortException
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Counts calls. On every 59th call, with zero skipped, it looks for the window titled
    ''' マルチタイマ-II管理. If it is missing, it clicks btnClose on the UI thread and returns False. If it
    ''' exists and a count is running, it resynchronises through ResetTimer. A pending resume also
    ''' triggers a resync and returns False.
    ''' </summary>
    Private Function AuditCheck(ByRef auditcount As Integer, Optional ByVal isCountDown As Boolean = False) As Boolean
        '59回毎に親ウィンドウの存在を監視
        Dim closeWindow As CloseWindowDelegate
        Dim resetTimer As ResetTimerDelegate
        Dim hWnd As Integer

        Try
            If Not auditcount = 0 AndAlso auditcount Mod 59 = 0 Then
                hWnd = C_ProcMessage.FindWindow(Nothing, "マルチタイマ-II管理")

                If hWnd = 0 Then
                    closeWindow = AddressOf AuditClose
                    Me.Invoke(closeWindow)
                    Return False
                Else
                    'タイマのリセットは親にアクセスする
                    If isCountDown Then
                        resetTimer = AddressOf Me.ResetTimer
                        Me.Invoke(resetTimer)
                    End If
                End If
            End If
            ' The counter wraps to 1 before Integer.MaxValue so that incrementing cannot overflow.
            If auditcount + 1 > Integer.MaxValue - 1 Then
                auditcount = 1
            Else
                auditcount += 1
            End If

            '外的調整
            If IsResume Then
                If isCountDown Then
                    resetTimer = AddressOf Me.ResetTimer
                    Me.Invoke(resetTimer)
                End If
                Return False
            End If

            Return True

        Catch ex As ThreadInterruptedException
            Throw ex
        Catch ex As ThreadAbortException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Pause colour: a Gainsboro background gets red text, and any other background gets black.
    ''' </summary>
    Private Sub CounterUpdate(ByVal clr As Color)
        If clr = Color.Gainsboro Then
            Me.btnStartStop.ForeColor = Color.Red
        Else
            Me.btnStartStop.ForeColor = Color.Black
        End If
        Me.btnStartStop.BackColor = clr
    End Sub


    ''' <summary>
    ''' Ends a run: the status becomes IDLE and the row is marked unused before the label changes.
    ''' The longer 時間超過 text gets the smaller font so it fits the button.
    ''' </summary>
    Private Sub CounterUpdate(ByVal text As String, ByVal clr As Color)
        'スレッドの中断
        _AjustValue = 0

        Try
            TimerStatus = STATUS.IDLE

            Dim sbSQL As New StringBuilder
            sbSQL.Length = 0
            sbSQL.AppendLine("UPDATE Main SET")

            'エラーステートの場合ステートをDBに保持する
            sbSQL.AppendLine(" IsUse='False'")

            sbSQL.AppendLine(" WHERE ID='" & _id & "'")
            _dbc.UpdateData(sbSQL.ToString, TcDbClassLite.FILETYPE.SDF)

            If text = "時間超過" Then
                Me.btnStartStop.Font = _font10
            Else
                Me.btnStartStop.Font = _font12
            End If

            Me.btnStartStop.ForeColor = Color.Black
            Me.btnStartStop.BackColor = clr
            Me.btnStartStop.Text = text
            Me.cbxPause.Visible = False
            Me.cbxCountMode.Visible = True
        Catch ex As Exception
            MessageBox.Show("システムエラーです" & ControlChars.CrLf & ex.Message, "エラー", _
                          MessageBoxButtons.OK, _
                          MessageBoxIcon.Error, _
                          MessageBoxDefaultButton.Button1)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Formats seconds as H:M:S, e.g. 3725 gives 01:02:05. Above 99 hours the font shrinks; above
    ''' 999 hours the seconds move to a second line, which btnStartStop_MouseHover and SaveTimer
    ''' parse.
    ''' </summary>
    Private Sub CounterUpdate(ByVal tval As Long, ByVal clr As Color)
        Dim H As Long
        Dim M As Long
        Dim S As Long
        Dim buff As Long

        H = tval \ 3600
        buff = tval - (H * 3600)

        M = buff \ 60
        S = buff - (M * 60)

        If H > 999 Then
            Me.btnStartStop.Font = _font8
            Me.btnStartStop.Text = H.ToString("00") & ":" & M.ToString("00") & ":" & ControlChars.CrLf & S.ToString("00")
        ElseIf H > 99 Then
            Me.btnStartStop.Font = _font10
            Me.btnStartStop.Text = H.ToString("00") & ":" & M.ToString("00") & ":" & S.ToString("00")
        Else
            Me.btnStartStop.Font = _font12
            Me.btnStartStop.Text = H.ToString("00") & ":" & M.ToString("00") & ":" & S.ToString("00")
        End If
        Me.btnStartStop.BackColor = clr

        ' The progress bar's Maximum is set by StartTimer or StartTimerKeepTime before the status
        ' becomes RUN, so the tick value fits within it.
        Me.pgbTimer.Value = tval

    End Sub
    Private Sub popUp()
        Try
            Dim sbSQL As New StringBuilder
            sbSQL.Length = 0
            sbSQL.AppendLine("UPDATE Main SET")

            'エラーステートの場合ステートをDBに保持する
            sbSQL.AppendLine(" IsUse='False'")

            sbSQL.AppendLine(" WHERE ID='" & _id & "'")
            _dbc.UpdateData(sbSQL.ToString, TcDbClassLite.FILETYPE.SDF)
            Dim passTime As Date = Now()
            ' Switching TopMost on and back off raises the restored window above others without
            ' keeping it always on top.
            Me.TopMost = True
            Me.WindowState = FormWindowState.Normal
            Me.TopMost = False

            Me.pnlTimerInfo.Visible = True
            Me.pnlProgress.Visible = False
            Me.Height = WINDOW_DEF_H
            ' Sound plays only at the on-time alarm (not for overtime) and only when the Media row
            ' enables it; auto-repeat selects looping playback.
            If Me.btnStartStop.Text <> "時間超過" AndAlso _IsAlarmUse Then
                If _IsAutoRepeat Then
                    _SoundCtrl.PlayStyle() = C_AudioTool.PLAY_STYLE.BGMLOOP
                Else
                    _SoundCtrl.PlayStyle() = C_AudioTool.PLAY_STYLE.BGMatONCE
                End If
                Try
                    '消音ボタンを表示
                    Me.btnStopSound.Visible = True
                    Me.btnStopSound.BringToFront()
                    _SoundCtrl.AudioPath() = _SoundFile
                    _SoundCtrl.PlayAudio(Me.txtName.Text)
                Catch ex As Exception
                    MessageBox.Show("システムエラー" & ControlChars.CrLf & "ファイル：" & C_StringConverter.Null2Space(_SoundFile) & ControlChars.CrLf & ex.Message, "エラー", _
                                  MessageBoxButtons.OK, _
                                  MessageBoxIcon.Error)
                End Try

            End If
        Catch ex As Exception
            MessageBox.Show("システムエラー" & ControlChars.CrLf & ex.Message, "エラー", _
                          MessageBoxButtons.OK, _
                          MessageBoxIcon.Error, _
                          MessageBoxDefaultButton.Button1)
            Exit Sub
        End Try

    End Sub
    Private Sub AuditClose()
        Me.btnClose.PerformClick()
    End Sub

    Private Sub SetTimer()
        'クラス共有変数が本プロシージャにより書き出されることから、共有領域は排他にする
        '起動時にこちらに落ちてくる
        Try
            ' Status is set to IDLE first, so a running worker stops counting and waits until one
            ' of the Start methods sets RUN.
            TimerStatus = STATUS.IDLE
            Me.cbxCountMode.Visible = True
            Me.pnlProgress.Visible = False
            Me.pnlTimerInfo.Visible = True
            Me.Height = WINDOW_DEF_H
            ' A sentinel year means keep-time mode, where no wall-clock adjustment applies.
            If M_Common.IsMinYear(_StartTime.Year) Or M_Common.IsMaxYear(_StartTime.Year) Then
                Me.cbxPause.Visible = True

            Else
                Me.cbxPause.Visible = False
                ' In normal mode a stored running count is expired when the time now is at least
                ' twice the interval after the start. With a 600-second interval started at 10:00,
                ' that is 10:20 or later. The row is marked unused while the elapsed seconds still
                ' go into _AjustValue.
                If _Row.IsUse AndAlso CType(DateDiff(DateInterval.Second, _StartTime.AddSeconds(_IntervalValue), Now()), Decimal) >= _IntervalValue Then
                    _AjustValue = DateDiff(DateInterval.Second, _StartTime, Now())
                    Dim sbSQL As New StringBuilder
                    sbSQL.Length = 0
                    sbSQL.AppendLine("UPDATE Main SET")

                    'エラーステートの場合ステートをDBに保持する
                    sbSQL.AppendLine(" IsUse='False'")

                    sbSQL.AppendLine(" WHERE ID='" & _id & "'")
                    _dbc.UpdateData(sbSQL.ToString, TcDbClassLite.FILETYPE.SDF)
                Else
                    If Not _IntervalValue = 0 Then
                        ' Otherwise the elapsed seconds become the starting offset; a start time
                        ' in the future gives a negative value, which is reset to 0. The method
                        ' relies on ImportData having filled _Row.
                        _AjustValue = DateDiff(DateInterval.Second, _StartTime, Now())
                        If _AjustValue < 0 Then
                            _AjustValue = 0
                            Exit Sub
                        End If
                        If Not _Row.IsUse Then Exit Sub
                    End If
                    '※即時終了の場合は表示上のデスクトップ再現
                End If
            End If

        Catch ex As Exception
            Throw ex
        Finally
            Try

                ' In a Finally block, so the worker is ensured even when an Exit Sub above returns
                ' early; a new thread is made only when none exists or the old one has ended.
                If _TimerThread Is Nothing Then
                    _TimerThread = New Thread(AddressOf CountDown)
                    _TimerThread.IsBackground = True
                    _TimerThread.Start()
                Else
                    If Not _TimerThread.IsAlive Then
                        _TimerThread = New Thread(AddressOf CountDown)
                        _TimerThread.IsBackground = True
                        _TimerThread.Start()
                    End If
                End If
            Catch ex As Exception
                Throw ex
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread through AuditCheck. It recomputes elapsed seconds from the clock,
    ''' rounded half away from zero (59.5 gives 60). Keep-time counts from the segment start, normal
    ''' mode from _StartTime. The progress layout is shown only if the row is in use.
    ''' </summary>
    Private Sub ResetTimer()
        '通常モードの場合、再計算処理
        'カウントダウン再処理
        Try
            If _IntervalValue <> 0 Then
                If Me.cbxCountMode.Checked Then
                    _AjustValue = Math.Round((Now.Subtract(_ProcStartTime).TotalMilliseconds / 1000), 0, MidpointRounding.AwayFromZero)
                Else
                    _AjustValue = Math.Round((Now.Subtract(_StartTime).TotalMilliseconds / 1000), 0, MidpointRounding.AwayFromZero)
                End If

                If _AjustValue < 0 Then
                    _AjustValue = 0
                    Exit Sub
                End If
                If Not _Row.IsUse Then Exit Sub

                Me.pnlTimerInfo.Visible = False
                Me.pnlProgress.Visible = True
                Me.Height = WINDOW_SML_H
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region "Activate後の処理"

    Private Sub SendMessage(ByVal hWnd As IntPtr, ByVal Message As String)

        Try
            ' cbData counts the message's bytes in the system default encoding plus one for the
            ' terminating null, which the receiver needs for the lpData string.
            Dim buff() As Byte = System.Text.Encoding.Default.GetBytes(Message)

            Dim myCopyInfo As C_ProcMessage.COPYDATASTRUCT
            myCopyInfo.dwData = 0
            myCopyInfo.lpData = Message
            myCopyInfo.cbData = buff.Length + 1

            C_ProcMessage.SendMessage(hWnd, &H4A, 0, myCopyInfo)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    'CLOSE前の処理
    Private Sub CloseTimer()
        ' Order matters: audio stops, the worker is told to quit and given up to a second, and
        ' only then is the remainder read from the button and saved.
        Try
            '終了処理(スレッド終了待ちタイムアウト1000ms)

            '残り時間を保持・保存

            _SoundCtrl.StopAudio()
            IsThreadClose = True
            ' No thread: the load failed (E0) before SetTimer, and the form holds no timer to save
            ' over the row.
            If _TimerThread Is Nothing Then Exit Sub
            _TimerThread.Join(1000)
            ' Mono leaves the focus in nudTimer when its panel hides for counting; its LostFocus when
            ' the window is destroyed would then write the box's value over the remainder saved here.
            Me.btnStartStop.Focus()
            Call SaveTimer()
            ' Dropping the reference lets a later SetTimer create a fresh worker.
            _TimerThread = Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Writes the current state and window position to the row. IsUse is True only while RUN;
    ''' F_Main_Load uses it to resume a normal count.
    ''' </summary>
    Private Sub SaveTimer()
        Dim sbSQL As StringBuilder
        Dim toSaveValue As Long
        Dim timerArray() As String

        Try
            sbSQL = New StringBuilder
            sbSQL.Length = 0
            sbSQL.AppendLine("UPDATE Main SET")
            If TimerStatus = STATUS.RUN Then
                sbSQL.AppendLine(" IsUse='True'")
            Else
                sbSQL.AppendLine(" IsUse='False'")
            End If
            sbSQL.AppendLine(", Name='" & Me.Text.Replace("'", "''") & "'")
            If cbxCountMode.Checked Then
                '持続保持モードの場合
                sbSQL.AppendLine(", Unit=" & CType(INTERVTYPE.SEC, Integer).ToString)
                '秒に強制変換
                If Me.btnStartStop.Text.IndexOf(":") >= 0 Then
                    If Me.btnStartStop.Text.Contains(vbCrLf) Then
                        'Runステータスの時(リアルタイムカウント)
                        timerArray = btnStartStop.Text.Split(CChar(":"))
                        toSaveValue = CType(timerArray(0), Long) * 3600 + CType(timerArray(1), Long) * 60 + CType(timerArray(2).Substring(vbCrLf.Length, 2), Long)

                    Else
                        toSaveValue = C_Date.ConvertTimeFormat2Second(btnStartStop.Text)
                    End If

                    ' A negative parse result falls back to the box's value.
                    If toSaveValue >= 0 Then
                        sbSQL.AppendLine(", TimerValue=" & toSaveValue.ToString)
                    Else
                        sbSQL.AppendLine(", TimerValue=" & nudTimer.Value.ToString)
                    End If
                Else
                    sbSQL.AppendLine(", TimerValue=" & _InitialKeepTimeValue.ToString)
                End If


                '通常時間を示す場合反転し更新(これで更新しないとCheckedChangedで計算結果が返される)
                If cbxPause.Checked Then
                    '一時停止中
                    sbSQL.AppendLine(", StartTime='" & SqlDateTime.MaxValue.Value.Subtract(System.TimeSpan.FromSeconds(_InitialKeepTimeValue)).ToString & "'")
                Else
                    sbSQL.AppendLine(", StartTime='" & SqlDateTime.MinValue.Value.AddSeconds(_InitialKeepTimeValue).ToString & "'")
                End If
            Else
                '通常モードの場合
                If rdoH.Checked Then
                    sbSQL.AppendLine(", Unit=" & CType(INTERVTYPE.HOUR, Integer).ToString)
                ElseIf rdoM.Checked Then
                    sbSQL.AppendLine(", Unit=" & CType(INTERVTYPE.MIN, Integer).ToString)
                Else
                    sbSQL.AppendLine(", Unit=" & CType(INTERVTYPE.SEC, Integer).ToString)
                End If
                sbSQL.AppendLine(", TimerValue=" & nudTimer.Value.ToString)

                '終了状態でシステムを終了する場合(プログレスバーを出していない状態)、開始時間を再セット
                If M_Common.IsMinYear(_StartTime.Year) Or M_Common.IsMaxYear(_StartTime.Year) Then
                    _StartTime = Now()
                End If
                sbSQL.AppendLine(", StartTime='" & _StartTime.ToString() & "'")
            End If
            '表示位置を保存
            sbSQL.AppendLine(", xlocation=" & Me.Location.X.ToString)
            sbSQL.AppendLine(", ylocation=" & Me.Location.Y.ToString)

            sbSQL.AppendLine(" WHERE ID='" & _id & "'")
            _dbc.UpdateData(sbSQL.ToString, TcDbClassLite.FILETYPE.SDF)

        Catch ex As Exception
            Throw ex
        End Try


    End Sub

    'OPEN後の処理
    Private Sub StartTimer()
        ' Converts the box value to seconds for the worker (2 hours gives 7200). The row stores
        ' the unit value unchanged, marked running. The progress bar is filled and the layout
        ' shrunk before RUN is set, so the worker's first tick finds the bar's Maximum in place.
        Dim sbSQL As StringBuilder
        Dim strUnit As String

        Try
            'スレッドパラメータの調整
            Select Case _IntervalType
                Case INTERVTYPE.HOUR
                    _IntervalValue = nudTimer.Value * 3600
                Case INTERVTYPE.MIN
                    _IntervalValue = nudTimer.Value * 60
                Case Else
                    _IntervalValue = CType(nudTimer.Value, Long)
            End Select

            'DB保存

            sbSQL = New StringBuilder
            sbSQL.Length = 0
            sbSQL.AppendLine("UPDATE Main SET")
            sbSQL.AppendLine(" IsUse='True'")
            sbSQL.AppendLine(", Name='" & txtName.Text.Trim.Replace("'", "''") & "'")

            strUnit = CType(INTERVTYPE.SEC, Integer).ToString
            If rdoH.Checked Then
                strUnit = CType(INTERVTYPE.HOUR, Integer).ToString
            ElseIf rdoM.Checked Then
                strUnit = CType(INTERVTYPE.MIN, Integer).ToString
            End If
            sbSQL.AppendLine(", Unit=" & strUnit)
            sbSQL.AppendLine(", TimerValue=" & nudTimer.Value.ToString)
            sbSQL.AppendLine(", StartTime='" & _StartTime.ToString() & "'")
            sbSQL.AppendLine(", xlocation=" & Me.Location.X.ToString)
            sbSQL.AppendLine(", ylocation=" & Me.Location.Y.ToString)


            sbSQL.AppendLine(" WHERE ID='" & _id & "'")

            _dbc.UpdateData(sbSQL.ToString, TcDbClassLite.FILETYPE.SDF)

            '経過時間表示のために表示を更新
            '表示修正
            Me.cbxCountMode.Visible = False
            Me.pnlTimerInfo.Visible = False
            Me.pgbTimer.Maximum = _IntervalValue
            Me.pgbTimer.Value = _IntervalValue
            Me.pnlProgress.Visible = True
            Me.Height = WINDOW_SML_H

            '状態設定

            TimerStatus = STATUS.RUN
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    'OPEN後の処理
    Private Sub StartTimerKeepTime()
        ' Writes the remaining seconds and the encoded budget to the row. The bar's Maximum is the
        ' full budget and its Value the remainder, so 450 of 600 shows three quarters full. The
        ' status follows cbxPause: PAUSE if checked, otherwise RUN.
        Try

            Dim sbSQL As New StringBuilder
            sbSQL.Length = 0
            sbSQL.AppendLine("UPDATE Main SET")
            sbSQL.AppendLine(" IsUse='True'")
            sbSQL.AppendLine(", Name='" & txtName.Text.Trim.Replace("'", "''") & "'")
            sbSQL.AppendLine(", Unit=" & CType(INTERVTYPE.SEC, Integer).ToString)
            sbSQL.AppendLine(", TimerValue=" & _IntervalValue.ToString)
            If cbxPause.Checked Then
                sbSQL.AppendLine(", StartTime='" & System.Data.SqlTypes.SqlDateTime.MaxValue.Value.Subtract(System.TimeSpan.FromSeconds(_InitialKeepTimeValue)).ToString & "'")
            Else
                sbSQL.AppendLine(", StartTime='" & System.Data.SqlTypes.SqlDateTime.MinValue.Value.AddSeconds(_InitialKeepTimeValue).ToString & "'")
            End If

            sbSQL.AppendLine(", xlocation=" & Me.Location.X.ToString)
            sbSQL.AppendLine(", ylocation=" & Me.Location.Y.ToString)

            sbSQL.AppendLine(" WHERE ID='" & _id & "'")

            _dbc.UpdateData(sbSQL.ToString, TcDbClassLite.FILETYPE.SDF)

            '経過時間表示の為ProgressBarのデータ設定し、表示を更新
            Me.pgbTimer.Maximum = _InitialKeepTimeValue
            Me.pgbTimer.Value = _IntervalValue
            Me.cbxCountMode.Visible = False
            Me.cbxPause.Visible = True
            Me.pnlTimerInfo.Visible = False
            Me.pnlProgress.Visible = True
            Me.Height = WINDOW_SML_H

            If cbxPause.Checked Then
                TimerStatus = STATUS.PAUSE
            Else
                TimerStatus = STATUS.RUN
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

#Region "Form関連処理群"
    'DBから読み込んだ項目群
    Private Sub ImportData(ByVal ds As DataSet)
        ' Copies the first result row into a typed row by column position: ID, IsUse, Name, Unit,
        ' TimerValue, StartTime, processid, xlocation and ylocation. StartTime is cast directly,
        ' so a null there throws and F_Main_Load reports E0.
        Try
            _Table = New DSS_Timer.MainDataTable
            _Row = _Table.NewMainRow()
            '初期値
            _Row.ID = C_StringConverter.Null2Space(ds.Tables(0).Rows(0).Item(0))
            _Row.IsUse = C_ValueConverter.Null2Bool(ds.Tables(0).Rows(0).Item(1))
            _Row.Name = C_StringConverter.Null2Space(ds.Tables(0).Rows(0).Item(2))
            _Row.Unit = C_ValueConverter.Null2Int0(ds.Tables(0).Rows(0).Item(3))
            _Row.TimerValue = C_ValueConverter.Null2Dec0(ds.Tables(0).Rows(0).Item(4))
            _Row.StartTime = CType(ds.Tables(0).Rows(0).Item(5), Date)
            _Row.processid = C_ValueConverter.Null2Int0(ds.Tables(0).Rows(0).Item(6))
            _Row.xlocation = C_ValueConverter.Null2Int0(ds.Tables(0).Rows(0).Item(7))
            _Row.ylocation = C_ValueConverter.Null2Int0(ds.Tables(0).Rows(0).Item(8))
            _id = _Row.ID
            Call LoadAlarm()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Reads this timer's Media row: column 1 is the sound file, column 2 auto-repeat and column 5
    ''' whether the alarm sounds. Without a row, all three are reset so no alarm plays.
    ''' </summary>
    Private Sub LoadAlarm()
        Try
            Dim ds As DataSet = _dbc.SelectData("SELECT * FROM Media WHERE ID='" & _id & "'", TcDbClassLite.FILETYPE.SDF, TcDbClassLite.TRN_TYPE.NONE)
            If Not ds Is Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
                _SoundFile = C_StringConverter.Null2Space(ds.Tables(0).Rows(0).Item(1))
                _IsAlarmUse = C_ValueConverter.Null2Bool(ds.Tables(0).Rows(0).Item(5))
                _IsAutoRepeat = C_ValueConverter.Null2Bool(ds.Tables(0).Rows(0).Item(2))
            Else
                _SoundFile = ""
                _IsAlarmUse = False
                _IsAutoRepeat = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Clamps the box to the maximum for the checked unit and records that unit in _IntervalType;
    ''' with no radio checked nothing changes.
    ''' </summary>
    Private Sub AdjustTimerValue()
        '単位ごとの最高値補正
        If rdoH.Checked Then
            _IntervalType = INTERVTYPE.HOUR
            If nudTimer.Value > HOUR_MAX Then
                'UpperBoundCheck
                nudTimer.Value = HOUR_MAX
            End If
        ElseIf rdoM.Checked Then
            _IntervalType = INTERVTYPE.MIN
            If nudTimer.Value > MIN_MAX Then
                'UpperBoundCheck
                nudTimer.Value = MIN_MAX
            End If
        ElseIf rdoS.Checked Then
            _IntervalType = INTERVTYPE.SEC
            If nudTimer.Value > SEC_MAX Then
                'UpperBoundCheck
                nudTimer.Value = SEC_MAX
            End If
        End If

    End Sub

    ''' <summary>
    ''' Splits seconds into hours, minutes and seconds by integer division, e.g. 3725 gives 1, 2 and
    ''' 5.
    ''' </summary>
    Private Sub GetHMSFromSecValue(ByVal val As Long, _
                                     ByRef H As Long, _
                                     ByRef M As Long, _
                                     ByRef S As Long)
        Dim buff As Long

        H = val \ 3600
        buff = val - (H * 3600)

        M = buff \ 60
        S = buff - (M * 60)
    End Sub

#End Region

#End Region



End Class
