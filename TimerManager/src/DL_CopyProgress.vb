' Progress dialog that creates a batch of copied timer records on a BackgroundWorker. Each copy is
' saved as a row of the Main table, may get its alarm media copied, and may be started as a
' separate timer process. The connector, the settings form, the source ID and the start position
' must be set before Load, which fills a fresh table and starts the worker. DoWork reports the
' count made so far, ProgressChanged turns it into a percentage, and RunWorkerCompleted maps the
' RESULT code left in e.Result onto DialogResult. The window can be dragged by its body but cannot
' be maximized.
Imports GarvaNex
Imports GarvaNex.Common
Imports System.Data.SqlServerCe
Imports System.Text
Imports System.ComponentModel

Public Class DL_CopyProgress

    ''' <summary>
    ''' Stops maximizing and lets the window be moved by dragging anywhere in its client area.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)

        Const WM_SYSCOMMAND As Integer = &H112
        Const SC_MAXIMIZE As Integer = &HF030
        Const HTCLIENT As Integer = 1
        Const HTCAPTION As Integer = 2
        Const WM_NCHITTEST As Integer = &H84

        Dim SYS As Integer

        Select Case m.Msg

            Case WM_SYSCOMMAND

                ' The system uses the low four bits of the WM_SYSCOMMAND wParam, so they are
                ' masked off before comparing; a caption double-click, for example, arrives as
                ' SC_MAXIMIZE with HTCAPTION in those bits.
                SYS = m.WParam.ToInt32 And &HFFF0

                Select Case SYS

                    ' Left empty so the message never reaches the base handler and the size stays
                    ' as it is; because the body reports as caption below, this also keeps a
                    ' double-click on it from maximizing.
                    Case SC_MAXIMIZE

                    Case Else
                        MyBase.WndProc(m)

                End Select

            Case WM_NCHITTEST
                ' The base handler runs first so its hit-test result is known; only plain client
                ' hits are rewritten, so borders keep their normal behaviour.
                MyBase.WndProc(m)
                If m.Result.ToInt32 = HTCLIENT Then
                    'フォーム自体が動く
                    m.Result = New IntPtr(HTCAPTION)
                End If

            Case Else
                MyBase.WndProc(m)
        End Select

    End Sub

#Region "メンバー変数"
    ''' <summary>
    ''' ID of the timer being copied, used to find its Media rows; the value "1000" skips that
    ''' lookup.
    ''' </summary>
    Private pFromID As String
    ''' <summary>
    ''' Settings form that supplies the count, mode, value, unit, naming rule, check boxes and
    ''' AlarmInfo read by DoWork.
    ''' </summary>
    Private pDLCopyTimer As DL_CopyTimer
    ''' <summary>
    ''' Replaced by a new table in Load, so a table assigned through P_DataTable beforehand is not
    ''' used.
    ''' </summary>
    Private _dataTable As DSS_Timer.MainDataTable
    ''' <summary>
    ''' Also replaced in Load; it writes each new row to the database as soon as it is added.
    ''' </summary>
    Private _dataAdapter As DSS_TimerTableAdapters.MainTableAdapter
    ''' <summary>
    ''' Must be set before Load, because GetNewId and the Media copy both query through it.
    ''' </summary>
    Private _dbc As TcDbClassLite
    ''' <summary>
    ''' Position for the next timer; DoWork advances it after each row, so after a run it holds
    ''' where a further timer would go.
    ''' </summary>
    Private _LastTimerLocationX As Integer
    Private _LastTimerLocationY As Integer
    Private pNowStart As Boolean
    Dim _ds As DataSet

    Public Property FromID As String
        Get
            Return pFromID
        End Get
        Set(value As String)
            pFromID = value
        End Set
    End Property

    Public Property P_DLCopyTimer As DL_CopyTimer
        Get
            Return pDLCopyTimer
        End Get
        Set(value As DL_CopyTimer)
            pDLCopyTimer = value
        End Set
    End Property

    ''' <summary>
    ''' 複写元のデータテーブル
    ''' </summary>
    ''' <remarks></remarks>
    Public Property P_DataTable As DSS_Timer.MainDataTable
        Get
            Return _dataTable
        End Get
        Set(value As DSS_Timer.MainDataTable)
            _dataTable = value
        End Set
    End Property

    ''' <summary>
    ''' 複写元のデータアダプタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Property P_DataAdapter As DSS_TimerTableAdapters.MainTableAdapter
        Get
            Return _dataAdapter
        End Get
        Set(value As DSS_TimerTableAdapters.MainTableAdapter)
            _dataAdapter = value
        End Set
    End Property

    ''' <summary>
    ''' DBConnection
    ''' </summary>
    ''' <remarks></remarks>
    Public Property P_DBConnector As TcDbClassLite
        Get
            Return _dbc
        End Get
        Set(value As TcDbClassLite)
            _dbc = value
        End Set
    End Property

    ''' <summary>
    ''' タイマを作成する時の表示位置X
    ''' </summary>
    ''' <remarks></remarks>
    Public Property P_LastTimerLocationX As Integer
        Get
            Return _LastTimerLocationX
        End Get
        Set(value As Integer)
            _LastTimerLocationX = value
        End Set
    End Property

    ''' <summary>
    ''' タイマを作成する時の表示位置Y
    ''' </summary>
    ''' <remarks></remarks>
    Public Property P_LastTimerLocationY As Integer
        Get
            Return _LastTimerLocationY
        End Get
        Set(value As Integer)
            _LastTimerLocationY = value
        End Set
    End Property

    Public Property P_NowStart As Boolean
        Get
            Return pNowStart
        End Get
        Set(value As Boolean)
            pNowStart = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Codes DoWork leaves in e.Result; RunWorkerCompleted turns them into DialogResult values and
    ''' messages.
    ''' </summary>
    Private Enum RESULT
        OK
        CANCEL
        OVERREG
        ALMCOPYERR
        ACTVTIMERMOVER
        OTHER
    End Enum

    Public ReadOnly Property IsActive As Boolean
        Get
            If bgwTimerMaker Is Nothing = False AndAlso bgwTimerMaker.IsBusy Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Private Sub OK_Button_Click(sender As System.Object, _
       e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) _
                                   Handles Cancel_Button.Click

        ' The dialog closes at once; the worker stops at its next cancellation check, which comes
        ' within about a second while waiting on a launch.
        Me.DialogResult = DialogResult.Cancel
        If bgwTimerMaker.IsBusy Then
            bgwTimerMaker.CancelAsync()
        End If

        Me.Close()

    End Sub

    Private Sub DL_CopyProgress_Load(sender As System.Object, _
        e As System.EventArgs) Handles MyBase.Load
        Try
            ' A fresh table and adapter, so the copy works against the current database contents.
            _dataTable = New DSS_Timer.MainDataTable
            _dataAdapter = New DSS_TimerTableAdapters.MainTableAdapter

            bgwTimerMaker.WorkerReportsProgress = True
            bgwTimerMaker.WorkerSupportsCancellation = True

            ' The fill must finish before the worker starts, because DoWork counts these rows and
            ' adds new ones to this table.
            SetTableFill()

            bgwTimerMaker.RunWorkerAsync()

        Catch ex As Exception
            ' A fill failure lands here and the worker is never started, so the dialog is left
            ' with Abort.
            MessageBox.Show("システムエラーです。" + vbCrLf + ex.Message, "エラー", _
                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Me.DialogResult = DialogResult.Abort
        End Try
    End Sub

    Private Sub bgwTimerMaker_DoWork(sender As System.Object, _
                e As System.ComponentModel.DoWorkEventArgs) _
            Handles bgwTimerMaker.DoWork

        Try

            'コピー開始位置
            Dim startX As Integer = _LastTimerLocationX
            ' The first position is kept so that rows and columns can wrap back to it.
            Dim startY As Integer = _LastTimerLocationY

            Dim tmpCmdStr As String

            ' Count of timer processes already running, compared with the 250 limit before each
            ' launch.
            Dim runTimerNum As Integer = M_Common.GetActiveTimerProcessNum(_dataTable, True)


            Dim num As Integer = 0

            ' Loads the source timer's Media rows once, before the loop; they are copied for each
            ' new timer only when no AlarmInfo is supplied.
            If pDLCopyTimer.cbxWithAlarm.Checked = True And pFromID <> "1000" Then
                Try
                    _ds = _dbc.SelectData("SELECT * FROM Media WHERE ID='" + Replace(pFromID, "'", "''") + "'", _
                            TcDbClassLite.FILETYPE.MAIN, TcDbClassLite.TRN_TYPE.NONE)
                Catch ex As Exception
                    e.Result = RESULT.ALMCOPYERR
                    Exit Sub
                End Try
            End If


            For num = 1 To Convert.ToInt32(pDLCopyTimer.nudMakeNum.Value)
                Dim mn As DSS_Timer.MainRow = _dataTable.NewMainRow

                ' GetNewId reads the database, so it sees rows saved by earlier passes; the Update
                ' below must run before the next pass, or two timers would get the same ID.
                mn.ID = GetNewId()
                Dim UseCount As Integer = _dataTable.Rows.Count + 1

                ' With 999 rows already loaded, UseCount is 1000 and the run stops; rows made
                ' before this pass stay saved.
                If mn.ID = "" Or (UseCount > 999) Then
                    e.Result = RESULT.OVERREG
                    Exit Sub
                End If

                mn.IsUse = False
                ' NORMAL_DOWN uses the current time; KEEPTIME stores TimerValue as seconds past
                ' the SqlDateTime minimum, and every other mode as seconds before its maximum.
                If pDLCopyTimer.TimerMode = DL_CopyTimer.TIMER_MODE.NORMAL_DOWN Then
                    mn.StartTime = Now()
                ElseIf pDLCopyTimer.TimerMode = DL_CopyTimer.TIMER_MODE.KEEPTIME Then
                    mn.StartTime = SqlTypes.SqlDateTime.MinValue.Value.AddSeconds(pDLCopyTimer.TimerValue)
                Else
                    mn.StartTime = SqlTypes.SqlDateTime.MaxValue.Value.Subtract(TimeSpan.FromSeconds(pDLCopyTimer.TimerValue))
                End If

                ' A ConvertType outside these three leaves Unit at its row default.
                Select Case pDLCopyTimer.ConvertType
                    Case DL_CopyTimer.CONVERTTYPEVALUE.HOUR
                        mn.Unit = F_Main.INTERVTYPE.HOUR
                    Case DL_CopyTimer.CONVERTTYPEVALUE.MIN
                        mn.Unit = F_Main.INTERVTYPE.MIN
                    Case DL_CopyTimer.CONVERTTYPEVALUE.SEC
                        mn.Unit = F_Main.INTERVTYPE.SEC
                End Select
                mn.TimerValue = pDLCopyTimer.TimerValue

                ' The plain name is used only for a single copy with cbxOnly1 checked; otherwise,
                ' with NAMENUM and base name "Tea", the seventh copy is named "Tea_007".
                If Convert.ToInt32(pDLCopyTimer.nudMakeNum.Value) = 1 AndAlso _
                    pDLCopyTimer.cbxOnly1.Checked Then

                    mn.Name = pDLCopyTimer.TimerName

                Else
                    ' If NameRule matches none of these cases, the name is left unset.
                    Select Case pDLCopyTimer.NameRule
                        Case DL_CopyTimer.NAMERULEVALUE.NAMENUM
                            mn.Name = pDLCopyTimer.TimerName + "_" + num.ToString("000")
                        Case DL_CopyTimer.NAMERULEVALUE.NAMERANDOM
                            mn.Name = pDLCopyTimer.TimerName + "_" + C_RandomString.Create(8, C_RandomString.CHARSET.ALPHANUMERIC)
                        Case DL_CopyTimer.NAMERULEVALUE.RANDOM
                            mn.Name = "新規タイマ" + C_RandomString.Create(8, C_RandomString.CHARSET.ALPHANUMERIC)
                    End Select
                End If


                Dim w As Rectangle = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea


                ' The row takes the current position, which is then advanced for the next timer.
                mn.xlocation = _LastTimerLocationX
                mn.ylocation = _LastTimerLocationY

                'Xは少なくとも3つはウィンドウを表示できる幅があるかを確認する
                If _LastTimerLocationX + 173 > w.Width - 173 Then
                    ' Steps are 173 across and 142 down. On a 1920-wide area, X=1600 gives 1773 >
                    ' 1747, so X returns to startX and Y moves down 142, unless Y+284 exceeds the
                    ' height minus 142, in which case Y also wraps to startY.
                    _LastTimerLocationX = startX            'せろてんXに初期値、改行をする
                    'Yはウィンドウひとつ分バッファを)
                    If _LastTimerLocationY + 284 > w.Height - 142 Then
                        _LastTimerLocationY = startY        'せろてんYに初期観を表示
                    Else
                        _LastTimerLocationY += 142
                    End If
                Else
                    _LastTimerLocationX += 173
                End If

                ' processid stays 0 unless a launch below succeeds.
                mn.processid = 0

                _dataTable.Rows.Add(mn)

                ' Saves the row now, because the next pass's GetNewId and the Media insert depend
                ' on it being in the database.
                _dataAdapter.Update(_dataTable)

                Try
                    ' With cbxWithAlarm, each copy gets its own saved alarm; without it, an
                    ' AlarmInfo whose Id is empty is saved only for the first copy, after which
                    ' its Id is no longer empty.
                    If pDLCopyTimer.AlarmInfo IsNot Nothing Then
                        If pDLCopyTimer.cbxWithAlarm.Checked Then
                            pDLCopyTimer.AlarmInfo.Id = mn.ID
                            pDLCopyTimer.AlarmInfo.SaveAlarmData()
                        Else
                            If pDLCopyTimer.AlarmInfo.Id = "" Then
                                pDLCopyTimer.AlarmInfo.Id = mn.ID
                                pDLCopyTimer.AlarmInfo.SaveAlarmData()
                            End If
                        End If
                    Else
                        ' Without AlarmInfo, the source's Media row is duplicated in SQL under the
                        ' new ID, keeping its path, repeat, volume, sound and use settings.
                        If _ds IsNot Nothing AndAlso _ds.Tables(0).Rows.Count > 0 Then
                            Dim sql As String = ""

                            sql += "INSERT INTO Media SELECT '" + mn.ID + "', " + _
                                   "mediapath, isautorepeat, volume, issystemsound, isuse " + _
                                    "FROM Media WHERE ID='" + Replace(pFromID, "'", "''") + "'"

                            _dbc.UpdateData(sql, TcDbClassLite.FILETYPE.MAIN)
                        End If
                    End If
                Catch ex As Exception
                    ' The timer row is already saved, so it remains without its alarm.
                    e.Result = RESULT.ALMCOPYERR
                    Exit Sub
                End Try

                ' A timer is launched when every copy should start or only one is made, and only
                ' while fewer than 250 are running; otherwise it is saved but not started.
                If (pDLCopyTimer.cbxAllStart.Checked Or pDLCopyTimer.nudMakeNum.Value = 1) And runTimerNum < 250 Then

                    ' The name and the start time are quoted because their text may hold a space;
                    ' a quote in the name is escaped.
                    tmpCmdStr = mn.ID + " " + Chr(34) + mn.Name.Replace(Chr(34), "\" + Chr(34)) + Chr(34) + " " + CStr(mn.Unit) + " " + CStr(mn.TimerValue) + " " + "" + _
                            Chr(34) + CStr(mn.StartTime) + Chr(34) + " " + mn.xlocation.ToString() + " " + mn.ylocation.ToString()

                    Dim p As System.Diagnostics.Process = Nothing

                    Dim retryCnt As Integer

                    ' The process is started once, then polled up to 10 times, one second apart,
                    ' until it responds; only then is its ID stored. If it never responds,
                    ' processid stays 0 and the loop moves on.
                    For retryCnt = 1 To 10
                        If p Is Nothing Then
                            p = System.Diagnostics.Process.Start("MultiTimer-II.exe", tmpCmdStr)
                        End If

                        If p Is Nothing = False Then

                            If p.Responding = True Then
                                ' The running count goes up so later passes keep to the 250 limit,
                                ' and the row is saved again with the process ID.
                                mn.processid = p.Id
                                runTimerNum += 1
                                _dataAdapter.Update(_dataTable)
                                Exit For
                            End If

                        End If

                        '1)まだ応答がないからと、いったん休憩
                        Threading.Thread.Sleep(1000)

                        '2)キャンセルされたか？
                        If bgwTimerMaker.CancellationPending Then
                            e.Cancel = True
                            e.Result = RESULT.CANCEL
                            Return
                        End If

                    Next
                    ' Only the Process object is released; the timer program keeps running.
                    If p IsNot Nothing Then p.Dispose()

                End If

                ' Reports the number made so far, not a percentage; ProgressChanged does the
                ' scaling.
                bgwTimerMaker.ReportProgress(num)
                If bgwTimerMaker.CancellationPending Then
                    e.Cancel = True
                    e.Result = RESULT.CANCEL
                    Return
                End If


            Next

            e.Result = RESULT.OK

        Catch ex As Exception
            ' Any other failure, including one from an adapter Update, ends the run with OTHER,
            ' and RunWorkerCompleted then shows a generic error.
            e.Result = RESULT.OTHER

        End Try

    End Sub

    Private Sub bgwTimerMaker_ProgressChanged(sender As System.Object, _
                e As System.ComponentModel.ProgressChangedEventArgs) _
            Handles bgwTimerMaker.ProgressChanged
        Try

            ' With 12 to make and 3 done, the bar gets 3*100/12 = 25 and the label reads "3 / 12";
            ' errors are swallowed so a display problem cannot stop the run.
            pgbStatus.Value = Convert.ToInt32((e.ProgressPercentage * 100) / pDLCopyTimer.nudMakeNum.Value)
            lblMessage.Text = e.ProgressPercentage.ToString() + " / " + pDLCopyTimer.nudMakeNum.Value.ToString()

        Catch ex As Exception

        End Try

    End Sub

    Private Sub bgwTimerMaker_RunWorkerCompleted(sender As System.Object, _
            e As RunWorkerCompletedEventArgs) Handles bgwTimerMaker.RunWorkerCompleted

        ' Starts as Abort so every path ends with a definite outcome.
        Me.DialogResult = DialogResult.Abort
        ' Cancelled is checked first because reading e.Result after a cancellation throws.
        If e.Cancelled Then
            Me.DialogResult = DialogResult.Cancel
        Else
            If e.Result IsNot Nothing Then
                ' Every code other than OK leaves Ignore after its message, which lets the caller
                ' tell a failed run from a cancelled or successful one.
                Me.DialogResult = DialogResult.Ignore
                Select Case CInt(e.Result)
                    Case RESULT.OK
                        Me.DialogResult = DialogResult.OK
                    Case RESULT.OVERREG
                        MessageBox.Show("これ以上は、登録できません。", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Case RESULT.ALMCOPYERR
                        MessageBox.Show("アラーム情報の複写失敗。", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Case RESULT.ACTVTIMERMOVER
                        MessageBox.Show("タイマの最大起動数は" + CStr(250) + "個までです" + vbCrLf + _
                                        "起動済みタイマのタイマアウトかつ閉じた後に、別途起動操作してください", "処理確認", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

                    Case Else
                        MessageBox.Show("システムエラーです。" + vbCrLf + If(e.Error Is Nothing, "", e.Error.Message), "エラー", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                End Select
            Else
                ' With no result code, success depends only on whether an error escaped DoWork.
                If e.Error Is Nothing Then
                    Me.DialogResult = DialogResult.OK
                Else
                    Me.DialogResult = DialogResult.Abort
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the lowest free three-digit ID: for 000, 001, 003 it gives "002", and for 000, 001,
    ''' 002 it gives "003". An empty table gives "000", while no data set, a count past 999 or any
    ''' error gives "", which DoWork treats as full.
    ''' </summary>
    Private Function GetNewId() As String
        Try
            Dim ds As DataSet = Nothing

            Dim sql As New StringBuilder
            Dim num As Integer

            sql.Length = 0
            num = 0

            ' For the zero-padded IDs made here, text order matches numeric order, and the gap
            ' search relies on that.
            sql.AppendLine("SELECT ID FROM Main ORDER BY ID")

            ds = _dbc.SelectData(sql.ToString, TcDbClassLite.FILETYPE.MAIN, TcDbClassLite.TRN_TYPE.NONE)

            If ds IsNot Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
                For Each item As DataRow In ds.Tables(0).Rows
                    ' num is the next candidate; the first stored ID above it shows that num is
                    ' unused.
                    If num >= CInt(item.Item(0)) Then
                        num += 1
                        Continue For
                    Else
                        Return num.ToString("000")
                    End If
                Next
                If num > 999 Then
                    Return ""
                Else
                    Return num.ToString("000")
                End If
            ElseIf ds Is Nothing = False Then
                Return "000"
            Else
                Return ""
            End If
        Catch ex As Exception
            MessageBox.Show("システムエラーです。" + vbCrLf + ex.Message, "処理確認", _
                        MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Errors are thrown on to Load, which reports them and does not start the worker.
    ''' </summary>
    Private Sub SetTableFill()
        Try

            _dataAdapter.Fill(_dataTable)
            ' The appoint column is added only if the schema lacks it, and it defaults to False.
            If _dataTable.Columns.Contains("appoint") = False Then
                Dim DC As New DataColumn("appoint", Type.GetType("System.Boolean"))
                DC.DefaultValue = False
                DC.ReadOnly = False
                _dataTable.Columns.Add(DC)
                ' Leaves every loaded row Unchanged, so later Update calls write only the rows
                ' that DoWork adds.
                _dataTable.AcceptChanges()
            End If
        Catch ex As Exception
            Throw
        End Try

    End Sub
End Class
