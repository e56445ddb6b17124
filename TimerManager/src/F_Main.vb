' Manages a set of countdown timers, each running as its own timer process, from one window. The
' timer rows live in a SQL CE table that a typed table adapter loads into _dataTable, and dgList
' is bound to that table. The per-row grid buttons and the bulk buttons either start a timer
' process with a command line built from its row, or find a running timer's window by its title
' and send it a WM_COPYDATA text command such as OPEN, CLOSE, SMALL or LOCATION_x_y; WndProc
' receives the timers' replies and reloads the table. A BackgroundWorker reloads the table on the
' UI thread every three seconds unless _IsSuspendRefresh is set. Rows picked in the appoint column
' (index 12) are kept in _dgAppointIdList so they can be re-marked after each reload or sort. Load
' must run first, because it builds the database objects, cell styles and pick list that the other
' handlers use.
Imports GarvaNex.Common

Public Class F_Main

    ''' <summary>
    ''' Win32 message that carries a COPYDATASTRUCT to another window. The SendMessage calls here
    ''' use it to send text commands to the timer windows, and WndProc uses it to recognise the
    ''' timers' replies.
    ''' </summary>
    Private Const WM_COPYDATA As Integer = &H4A

    Private Shared _IsThreadClose As Boolean                                        'スレッド停止ステータス :Configurationを別ファイルで管理する
    Private Shared _IsThreadCloseSynLock As New Object()        'ロックオブジェクト
    ''' <summary>
    ''' Shared stop flag for the AuditProc loop. It is read on bgwAudit's worker thread and written
    ''' on the UI thread by Load and btnExit_Click, so both the getter and the setter take
    ''' _IsThreadCloseSynLock; the worker therefore never reads a half-written value. Because the
    ''' flag is Shared, one value covers every instance of the form.
    ''' </summary>
    Private Shared Property IsThreadClose() As Boolean
        Set(In_Value As Boolean)
            SyncLock _IsThreadCloseSynLock
                _IsThreadClose = In_Value
            End SyncLock
        End Set
        Get
            Dim temp As Boolean
            SyncLock _IsThreadCloseSynLock
                temp = _IsThreadClose
            End SyncLock
            Return temp
        End Get
    End Property

    ''' <summary>
    ''' Set True only in Load's database-permission error path. FormClosing checks it to skip the
    ''' automatic backup, because the database could not be opened in that case.
    ''' </summary>
    Private _IsUACChange As Boolean

    Public Property ISUACChange As Boolean
        Set(value As Boolean)
            _IsUACChange = value
        End Set
        Get
            Return _IsUACChange
        End Get
    End Property

    ''' <summary>
    ''' All the cell styles below are built once in InitCellFormat, which Load calls before binding
    ''' the grid. CellFormatting and CellValueChanged hand these same instances to many cells, so
    ''' changing a property on one changes every cell that uses it.
    ''' </summary>
    Private _Cell0Style_Run As DataGridViewCellStyle     'カウント中のセル色
    Private _Cell0Style_Idle As DataGridViewCellStyle     'カウントしてない時のセル色

    Private _Cell12Style_ON As DataGridViewCellStyle     '指定してるセル色
    Private _Cell12Style_OFF As DataGridViewCellStyle     '指定してないセル色

    Private _Cell2Style_APO As DataGridViewCellStyle     '行指定の行の時のタイマー名称セル色
    Private _Cell2Style_DEF As DataGridViewCellStyle     '行指定の行でない時の偶数行
    Private _Cell2Style_ALT As DataGridViewCellStyle     '行指定の行でない時の奇数行

    Private _AppointRowStyle As DataGridViewCellStyle     '行指定された時の行色
    Private _DefaultRowStyle As DataGridViewCellStyle     '行指定解除された時の行色
    Private _DefaultStartCellStyle As DataGridViewCellStyle     '行指定解除された時のセル色（起動）
    Private _DefaultDelCellStyle As DataGridViewCellStyle       '行指定解除された時のセル色（削除）
    Private _DefaultCopyCellStyle As DataGridViewCellStyle      '行指定解除された時のセル色（複写）

    ''' <summary>
    ''' Chosen by the four direction buttons and read by btnLocationSet_Click. The value sets both
    ''' the corner where tiling starts and the direction in which the next timer window is placed.
    ''' </summary>
    Enum PDLM       'ProcDispLocationMode : タイマ起動のロケーション移動の配置方法を決める
        LEFT = 0
        TOP = 1
        RIGHT = 2
        BOTOM = 3
    End Enum

    ''' <summary>
    ''' The values match the integer stored in the Unit column. The copy path converts with them
    ''' (HOUR×3600, MIN×60), and CellFormatting turns them into unit text for column 4.
    ''' </summary>
    Enum INTERVTYPE     'Timer Intervalの単位
        HOUR = 0    '時間
        MIN = 1     '分
        SEC = 2     '秒
    End Enum

    ''' <summary>
    ''' AllActiveClose sets ALIVE on each entry it builds. WndProc sets CLOSE when a CLOSE reply
    ''' arrives whose third field matches the entry's name.
    ''' </summary>
    Enum Procstatus     'C_ProcessInfo.Status : ALIVE 起動中、CLOSE 閉じた
        ALIVE
        CLOSE
    End Enum

    ''' <summary>
    ''' RefreshTableDelegate is the delegate that AuditProc passes to Me.Invoke, so RefreshTable
    ''' runs on the UI thread and not on the worker thread.
    ''' </summary>
    Public Delegate Sub SetTableUpdateDelegate(ByVal id As String, ByVal em As Boolean)
    Public Delegate Sub RefreshTableDelegate()

    ''' <summary>
    ''' _dataTable is both the grid's DataSource and the target of the adapter's Fill and Update.
    ''' btnDBManager_Click disposes and replaces both the table and the adapter, so any reference
    ''' held elsewhere goes stale after that.
    ''' </summary>
    Private _dataTable As DSS_Timer.MainDataTable
    Private _dataAdapter As DSS_TimerTableAdapters.MainTableAdapter
    ''' <summary>
    ''' Runs raw SQL for deletes inside explicit transactions, apart from the adapter. The handlers
    ''' that use it call SetTableFill afterwards so the grid picks up the changes.
    ''' </summary>
    Private _dbc As GarvaNex.Common.TcDbClassLite

    ''' <summary>
    ''' AllActiveClose adds one for each timer window it finds, and WndProc subtracts one for each
    ''' CLOSE reply it receives.
    ''' </summary>
    Private _ProcCount As Integer                           'DB全てに対するプロセス生成の回数
    ''' <summary>
    ''' AllActiveClose replaces this with a new list on each call. WndProc scans it by name when a
    ''' CLOSE reply comes in.
    ''' </summary>
    Private _listProcess As ArrayList = New System.Collections.ArrayList()              'プロセス生成、クローズで使うリスト
    Private _ProcDispLocationMode As F_Main.PDLM            'プロセスの表示位置

    ''' <summary>
    ''' The form's left edge and bottom edge. They are set in Load and kept current by
    ''' LocationChanged, and the add dialog receives them as the place to put new timers.
    ''' </summary>
    Private _LastTimerLocationX As Integer
    Private _LastTimerLocationY As Integer
    Private _mousePoint As System.Drawing.Point        'マウスポインタの位置

    ''' <summary>
    ''' Written by dgList_Scroll and read back by RefreshTable, so a periodic reload does not jump
    ''' the grid back to its top.
    ''' </summary>
    Private _ScrollOldValue As Integer                              'Scroll前の位置を記録するため
    Private _IsWheelScroll As Integer                              'マウスでのScroll判定をする
    ''' <summary>
    ''' Checked by AuditProc before each reload. btnAllStart_Click and btnDBManager_Click set it
    ''' True while they work through the rows and clear it at the end.
    ''' </summary>
    Private _IsSuspendRefresh As Boolean                        'リフレッシュ抑止フラグ

    ''' <summary>
    ''' A new add/copy dialog and a new progress dialog are made for each add or copy. The progress
    ''' dialog is disposed and set to Nothing once it closes.
    ''' </summary>
    Public _dlgCopyTimer As DL_CopyTimer
    Public _dlgProgress As DL_CopyProgress

    ''' <summary>
    ''' _dgAppointCnt goes up and down with clicks in column 12 and is reset to zero by
    ''' btnAllStart_Click and btnAppointClear_Click. A nonzero count limits btnAllStart to the
    ''' picked rows. _dgAppointIdList keeps the picked IDs as text from cell 1, so a pick survives a
    ''' table reload.
    ''' </summary>
    Private _dgAppointCnt As Integer                            '一覧での行指定されたレコードカウント
    Private _dgAppointIdList As System.Collections.ArrayList    '一覧での行指定されたレコードID

    ''' <summary>
    ''' The group boxes and the title picture get MouseDown wired here, while their MouseMove
    ''' handler is wired by Handles. Together the two handlers let dragging any of these controls
    ''' move the form.
    ''' </summary>
    Public Sub New()

        InitializeComponent()

        AddHandler grp1.MouseDown, AddressOf ctrl_MouseDown
        AddHandler grp2.MouseDown, AddressOf ctrl_MouseDown
        AddHandler pctTitle.MouseDown, AddressOf ctrl_MouseDown

    End Sub

#Region "WndProc"

    'モードレスフォームからのメッセージに対応
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' Timer processes reply with underscore-separated text in WM_COPYDATA. NAME and START only
        ' reload the table. CLOSE also lowers _ProcCount and marks the matching _listProcess
        ' entries as closed. The maximize command is dropped, and client-area hit tests are turned
        ' into caption hits. Every other message goes to the base class unchanged.
        Const WM_SYSCOMMAND As Int32 = &H112
        Const SC_MAXIMIZE As Int32 = &HF030

        Select Case m.Msg
            Case &H400                                  '1024
                MyBase.WndProc(m)
            Case WM_COPYDATA                            '74
                MyBase.WndProc(m)
                Dim cds As New C_ProcMessage.COPYDATASTRUCT
                ' GetLParam copies the structure that lParam points to into a managed
                ' COPYDATASTRUCT, so lpData arrives here as a .NET string.
                cds = CType(m.GetLParam(cds.GetType), C_ProcMessage.COPYDATASTRUCT)
                Dim strMsg As String = cds.lpData
                ' For example, "CLOSE_5_Tea" splits into {"CLOSE","5","Tea"}, and "Tea" is matched
                ' against the entry names. A CLOSE reply must have at least three fields, or
                ' indexing zParams(2) throws.
                Dim zParams As String() = strMsg.Split("_"c)
                Select Case zParams(0)
                    Case "NAME", "START"
                        Call SetTableFill()
                    Case "CLOSE"
                        Call SetTableFill()
                        ' The count drops once for each CLOSE reply, whether or not any
                        ' _listProcess entry matches the name.
                        _ProcCount -= 1

                        For i As Integer = 0 To _listProcess.Count - 1
                            If CType(_listProcess(i), C_ProcessInfo).Name = zParams(2) Then
                                CType(_listProcess(i), C_ProcessInfo).Status = Procstatus.CLOSE
                            End If
                        Next
                End Select
            Case WM_SYSCOMMAND
                '最大化は受け付けない
                If (m.WParam.ToInt32() And &HFFF0) <> SC_MAXIMIZE Then
                    MyBase.WndProc(m)
                End If
            Case &H84           'WM_NCHITTEST
                'クライアント領域のヒットテストをタイトルバー扱いにして、ドラッグで移動できるようにする
                Call MyBase.WndProc(m)
                ' The base class returns HTCLIENT (1) for the client area. Replacing it with
                ' HTCAPTION (2) makes a press anywhere on the form body act like a press on a
                ' title bar, so the window can be dragged. Results for borders and other areas are
                ' left as they are.
                If m.Result.ToInt32 = 1 Then
                    m.Result = New System.IntPtr(2)
                End If
            Case Else
                Call MyBase.WndProc(m)

        End Select

    End Sub

#End Region

#Region "Common Event Proc"

    ''' <summary>
    ''' Registered in Load. On logoff or shutdown it clicks btnExit, so running timers get CLOSE and
    ''' the worker is stopped before the session ends. Any other end reason is ignored.
    ''' </summary>
    Private Sub SystemEvents_SessionEnding(ByVal sender As Object, _
        ByVal e As Microsoft.Win32.SessionEndingEventArgs)

        Select Case e.Reason
            Case Microsoft.Win32.SessionEndReasons.Logoff, Microsoft.Win32.SessionEndReasons.SystemShutdown

                'ログオフ、シャットダウン
                btnExit.PerformClick()

                Exit Select
        End Select
    End Sub

#End Region

#Region "Form1 Event Proc"

    ''' <summary>
    ''' The automatic backup copies the database file over any earlier backup (the overwrite
    ''' argument is True). It runs only when the setting is on, _IsUACChange is False and the backup
    ''' folder exists. The source path is relative, so it resolves against the current directory. A
    ''' failure only shows a message; the close itself is not cancelled.
    ''' </summary>
    Private Sub F_Main_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            If _IsUACChange = False AndAlso C_ValueConverter.Null2Bool(My.Settings.IsAutoBackUp) Then

                Dim strBackupPath As String = C_StringConverter.Null2Space(My.Settings.BackupPathString)

                If System.IO.Directory.Exists(strBackupPath) = True Then

                    System.IO.File.Copy("Data\DB_Timer.sdf", strBackupPath & "\DB_Timer.sdf", True)

                End If

            End If

            If bgwAudit.IsBusy = True Then
                bgwAudit.CancelAsync()
            End If

        Catch ex As Exception
            MessageBox.Show("自動バックアップに失敗しました。" & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub F_Main_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim strAppName As String
        Dim DbCnt As Integer

        Try
            ' Load runs these steps in order: reset the state fields, build the styles, hook
            ' SessionEnding, create the database objects, fill and bind the grid, restart each
            ' in-use timer, save, restore the checkboxes, and start the worker. The worker comes
            ' last so its first reload sees a fully built table.
            IsThreadClose = False
            _ProcCount = 0
            ' New timers are placed from the form's bottom-left corner: X is the form's left edge
            ' and Y is its top plus its height.
            _LastTimerLocationX = Me.Location.X
            _LastTimerLocationY = Me.Location.Y + Me.Height
            _IsWheelScroll = 0
            _dlgProgress = Nothing
            _IsSuspendRefresh = False
            _dgAppointCnt = 0
            _dgAppointIdList = New System.Collections.ArrayList()
            _IsUACChange = False

            Call InitCellFormat()

            AddHandler Microsoft.Win32.SystemEvents.SessionEnding, AddressOf SystemEvents_SessionEnding

            ' The connection string comes from the application settings, and the file type passed
            ' selects SQL CE handling in the helper.
            _dbc = New GarvaNex.Common.TcDbClassLite(My.Settings.DB_TimerConnectionString1, "", TcDbClassLite.FILETYPE.SQLCE)
            _dataTable = New DSS_Timer.MainDataTable()
            _dataAdapter = New DSS_TimerTableAdapters.MainTableAdapter

            ' The table is filled before it becomes the DataSource. SetTableFill also adds the
            ' appoint column and binds grid column 12 to it.
            Call SetTableFill()
            Me.dgList.DataSource = _dataTable
            Dim dataGridViewCellStyle1 As New DataGridViewCellStyle
            dataGridViewCellStyle1.Alignment = DataGridViewContentAlignment.MiddleCenter
            dataGridViewCellStyle1.BackColor = System.Drawing.Color.Ivory
            Me.dgList.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle1
            dgList.RowHeadersVisible = False
            Me.lblTimerCnt.Text = _dataTable.Rows.Count.ToString

            Me.lblVersion.Text = "Ver. " & My.Application.Info.Version.Major.ToString() & "." _
                & My.Application.Info.Version.Minor.ToString() & "." _
                & My.Application.Info.Version.Build.ToString() & "." _
                & My.Application.Info.Version.Revision.ToString()

            '起動時は全て対象とする
            rdoAllStart.Checked = True
            rdoNotCount.Checked = True
            rdoAllDelete.Checked = True

            ' DbCnt counts only the processes confirmed as responding. When it reaches 250 a
            ' message is shown and the loop stops, so the remaining in-use rows are not started.
            DbCnt = 0
            Me.Cursor = Cursors.WaitCursor

            For Each row As DSS_Timer.MainRow In _dataTable.Rows

                Try
                    If DbCnt >= 250 Then
                        MessageBox.Show("タイマの最大起動数は" & 250 & "個までです" & Chr(13) & Chr(10) _
                                        & "起動済みタイマがタイマアウトかつ閉じた後に、個別に起動してください", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        Exit For
                    Else
                        If row.IsUse Then  '--> 稼働中フラグ
                            ' GetProcessesByName matches process names, which are executable names
                            ' without the extension. Any process whose name equals this timer's
                            ' name is killed first, so no earlier instance is left running.
                            Dim plist() As System.Diagnostics.Process = _
                                System.Diagnostics.Process.GetProcessesByName(row.Name)

                            For Each p As System.Diagnostics.Process In plist
                                p.Kill()
                            Next


                            ' Only the ID is passed on this command line. CellContentClick and
                            ' btnAllStart_Click pass the full argument list instead.
                            strAppName = row.ID        '暫定的に、id扱い
                            Dim prcs As System.Diagnostics.Process = Nothing
                            ' Up to 10 tries, one second apart. Process.Start runs only while no
                            ' Process object has been obtained, and the loop ends as soon as the
                            ' process is responding. DoEvents keeps the window painting during the
                            ' waits. If the process never responds, DbCnt does not go up and the
                            ' next row is tried after about ten seconds.
                            For i As Integer = 1 To 10
                                If prcs Is Nothing Then
                                    prcs = System.Diagnostics.Process.Start("MultiTimer-II.exe", strAppName)
                                End If
                                If Not prcs Is Nothing Then
                                    If prcs.Responding Then
                                        DbCnt += 1
                                        Exit For
                                    End If
                                End If
                                System.Threading.Thread.Sleep(1000)
                                Application.DoEvents()
                            Next
                        End If
                    End If
                Catch ex As Exception
                    ' A failure on one row asks whether to stop. Answering Yes leaves the loop;
                    ' answering No goes on to the next row.
                    If MessageBox.Show("プロセス生成に失敗しました。" & Chr(13) & Chr(10) _
                                               & "中止しますか？" & Chr(13) & Chr(10) _
                                               & Chr(13) & Chr(10) & ex.Message, "処理確認", _
                                               MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, _
                                               MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                        Exit For
                    End If
                End Try
            Next
            Me.Cursor = Cursors.Default

            ' Writes back any row changes made while loading, before the worker starts its
            ' periodic refills.
            _dataAdapter.Update(_dataTable)
            '管理画面の最小化に連動、スタートアップの起動
            cbxSyncWindow.Checked = My.Settings.IsSyncWindow
            cbxIsUseStartup.Checked = My.Settings.IsUseStartUp

            ' CancelAsync in btnExit_Click and FormClosing works only because
            ' WorkerSupportsCancellation is set here, before RunWorkerAsync.
            bgwAudit.WorkerSupportsCancellation = True      '監視スレッドキャンセル可とする
            bgwAudit.WorkerReportsProgress = True            '進捗通知を可とする
            bgwAudit.RunWorkerAsync()                           '監視スレッドを実行する

        Catch ex As Exception
            Me.Cursor = Cursors.Default

            ' A permission failure is recognised only from two words in the exception text. In
            ' that case _IsUACChange is set so FormClosing skips the backup, and the database
            ' manager dialog can be opened on its permission tab. The application then exits.
            If ex.Message.IndexOf("データベース") >= 0 And ex.Message.IndexOf("許可") >= 0 Then

                '   DBアクセスエラーの対処
                Dim msg As String = "データベースアクセスエラーです。" & vbCrLf _
                    & "DBファイルのアクセス権限を変更します。" & vbCrLf _
                    & "DB管理画面を開きますか？"

                _IsUACChange = True

                If MessageBox.Show(msg, "処理確認", _
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, _
                                   MessageBoxDefaultButton.Button1) = DialogResult.Yes Then

                    Dim DBMForm As New DL_DBManager()


                    DBMForm.ActiveControl = DBMForm.tabDBM
                    DBMForm.tabDBM.SelectTab("tpUACChange")

                    DBMForm.StartPosition = FormStartPosition.CenterParent
                    DBMForm.Owner = Me
                    ' The first tab page is removed and the OK button hidden, so the dialog shown
                    ' here offers only the permission change.
                    DBMForm.tabDBM.TabPages.RemoveAt(0)
                    DBMForm.OK_Button.Visible = False
                    DBMForm.ShowDialog(Me)

                End If

                msg = "起動せずに、終了します。" & vbCrLf _
                    & "エクスプローラなどから、DBファイルのアクセス権限を" & vbCrLf _
                    & "フルコントロールに設定してください。" & vbCrLf _
                    & "よくわからない場合は、本プログラムを再起動し" & vbCrLf _
                    & "先ほどのダイアログに従って操作してください。"

                MessageBox.Show(msg, "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)

                ' ExitThread ends the message loop. Exit Sub keeps execution from falling through
                ' to the general error message below.
                Application.ExitThread()
                Exit Sub

            End If

            ' Any other startup failure shows the exception text and ends the application.
            MessageBox.Show("システムエラーです。" & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

            Application.ExitThread()

        End Try

    End Sub

#Region "btnRunTimer"

    Private Sub btnRunTimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRunTimer.Click
        Try
            ' At most 999 rows are allowed: with 998 rows, 998+1=999 is not above 999, so the add
            ' goes ahead; with 999 rows it is refused.
            If _dataTable.Rows.Count + 1 > 999 Then
                MessageBox.Show("これ以上は登録できません。", "処理確認", _
                         MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                         MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            ' Defaults for a new timer: add mode, normal countdown, a value of 0, minutes as the
            ' unit, and a random name. When cbxNowStart is checked these defaults are used without
            ' showing the dialog.
            _dlgCopyTimer = New DL_CopyTimer()
            _dlgCopyTimer.Mode = DL_CopyTimer.MODEVALUE.ADD
            _dlgCopyTimer.TimerNum = _dataTable.Rows.Count
            _dlgCopyTimer.TimerMode = DL_CopyTimer.TIMER_MODE.NORMAL_DOWN
            _dlgCopyTimer.TimerValue = 0
            _dlgCopyTimer.ConvertType = DL_CopyTimer.CONVERTTYPEVALUE.MIN
            ' Eight random alphanumeric characters are appended so the new name is unlikely to
            ' repeat an existing one. Timer windows are found by their title, so duplicate names
            ' would be confused with each other.
            _dlgCopyTimer.TimerName = "新規タイマ" & C_RandomString.Create(8, C_RandomString.CHARSET.ALPHANUMERIC)
            _dlgCopyTimer.NameRule = DL_CopyTimer.NAMERULEVALUE.NAMENUM
            _dlgCopyTimer.AlarmInfo = Nothing

            'DL_CopyTimerフォームの中でプログレスバー表示、プロセス生成まで終わらせる
            If cbxNowStart.Checked = False Then
                If _dlgCopyTimer.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If
            End If

            ' The progress dialog receives the same connection, adapter and table instances that
            ' this form uses, so rows it adds show up in the grid without a separate reload.
            _dlgProgress = New DL_CopyProgress()
            _dlgProgress.P_DLCopyTimer = _dlgCopyTimer
            _dlgProgress.P_DBConnector = _dbc
            _dlgProgress.P_DataAdapter = _dataAdapter
            _dlgProgress.P_DataTable = _dataTable
            _dlgProgress.P_LastTimerLocationX = _LastTimerLocationX
            _dlgProgress.P_LastTimerLocationY = _LastTimerLocationY
            _dlgProgress.P_NowStart = cbxNowStart.Checked
            ' The add path passes "1000" as FromID, while the copy path passes the key of the row
            ' being copied.
            _dlgProgress.FromID = "1000"

            ' Abort and Cancel each get their own message, OK shows nothing, and any other result
            ' is reported as an error.
            Select Case _dlgProgress.ShowDialog(Me)
                Case Windows.Forms.DialogResult.Abort
                    MessageBox.Show("追加/複写に失敗しました", "処理確認", _
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                        MessageBoxDefaultButton.Button1)

                Case Windows.Forms.DialogResult.Cancel
                    MessageBox.Show("追加/複写を中止しました", "処理確認", _
                        MessageBoxButtons.OK, MessageBoxIcon.Information, _
                        MessageBoxDefaultButton.Button1)

                Case Windows.Forms.DialogResult.OK
                Case Else
                    MessageBox.Show("追加/複写に失敗しました(その他の障害)", "処理確認", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Error, _
                                        MessageBoxDefaultButton.Button1)
            End Select

            ' The progress dialog is disposed after each use; the next click creates a new one.
            _dlgProgress.Dispose()
            _dlgProgress = Nothing

        Catch ex As Exception       '途中でエラーになっても原則動作中のタイマーはうごきます。
            Exit Sub
        End Try

    End Sub  'タイマーの設定

#End Region

#Region "backgroundworker method"

    Private Sub bgwAudit_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwAudit.DoWork

        ' Runs on the worker thread. The work is delegated so that AuditProc alone decides when to
        ' marshal to the UI thread.
        AuditProc(e)

    End Sub

    'BackgroundWorker から明示的に通知を受けた場合に実行
    Private Sub bgwAudit_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwAudit.ProgressChanged



    End Sub

    'BackgroundWorker 処理の完了を通知 :最後に実行される
    Private Sub bgwAudit_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwAudit.RunWorkerCompleted

    End Sub

#End Region

#Region "スレッドの制御"

    '監視SUB
    Private Sub AuditProc(ByVal e As System.ComponentModel.DoWorkEventArgs)
        ' Loops until IsThreadClose is set or cancellation is requested. Each pass runs
        ' RefreshTable on the UI thread through Invoke, which waits until the refresh finishes,
        ' and then sleeps for three seconds. Cancellation is checked only after the sleep, so a
        ' stop can take up to three seconds plus one refresh. Any exception, for example from an
        ' Invoke after the form is gone, ends the loop silently.
        Try

            'BACKGROUNDWOKER処理
            '時間がかかる処理はここに記述する

            Dim refreshProc As New RefreshTableDelegate(AddressOf RefreshTable)

            While IsThreadClose = False

                If _IsSuspendRefresh = False Then
                    'DataTableの約束上、他のスレッドからアクセスされるとき、UIスレッドの階層を通る必要がある（Windowコントロールでなくても）
                    Me.Invoke(refreshProc)
                End If

                ' BackgroundWorker.CancelAsync が呼ばれた場合はループを中断する
                System.Threading.Thread.Sleep(3000)
                If bgwAudit.CancellationPending = True Then
                    Return
                End If
            End While

        Catch ex As Exception

        End Try
    End Sub

#End Region

#End Region

#Region "Form1 Binding Proc"

    Private Sub dgList_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
        Handles dgList.CellContentClick

        Dim strAppName As String
        Dim bNull As Boolean

        Try
            If e.RowIndex >= 0 Then

                ' The row used is dgv.CurrentRow and not e.RowIndex. The ID in cell 1 is formatted
                ' as three digits (for example 7 becomes "007") and used as the key for both
                ' Select and Rows.Find.
                Dim dgv As DataGridView = CType(sender, DataGridView)
                Dim drCrt As DataGridViewRow = dgv.CurrentRow

                Dim key As String = (CInt(drCrt.Cells(1).Value)).ToString("000")    'ただの内部ID
                Dim rows() As DSS_Timer.MainRow = CType(_dataTable.Select("ID='" & key & "'"), DSS_Timer.MainRow())   '特定のID
                ' The running-timer count is computed once, before the column switch, and only the
                ' DoTimer branch uses it.
                Dim usingTimerNum As Integer = M_Common.GetActiveTimerProcessNum(_dataTable, rdoActive.Checked)        '現在有効な（時間が残っている）タイマーの数

                Select Case dgv.Columns(e.ColumnIndex).Name

                    'Do
                    Case "DoTimer"

                        Try
                            ' If the row records a process and a window with the timer's name as
                            ' its title exists, OPEN is sent to bring that timer up and the method
                            ' returns. If no window is found, the code falls through and starts a
                            ' new process.
                            If rows(0).processid > 0 Then      'プロセスがある場合

                                Dim ret As Integer
                                Try
                                    ret = C_ProcMessage.FindWindow(vbNullString, rows(0).Name)
                                    If ret = 0 Then
                                        bNull = True
                                    Else
                                        bNull = False
                                    End If
                                Catch ex As Exception
                                    Exit Sub
                                End Try

                                If bNull = False Then

                                    'プロセスIDがある場合、タイマに上げる指示を出すだけ。
                                    Dim buffer As Byte() = System.Text.Encoding.Default.GetBytes("OPEN")
                                    Dim buflen As Integer = buffer.Length
                                    Dim cds As New C_ProcMessage.COPYDATASTRUCT()
                                    cds.dwData = 0
                                    cds.lpData = "OPEN"                   ' for str
                                    ' cbData is the byte length plus one, so the count includes
                                    ' the terminating null; "OPEN" is 4 bytes in the default
                                    ' encoding, giving 5.
                                    cds.cbData = buflen + 1
                                    Dim lRet As Integer = 0
                                    lRet = C_ProcMessage.SendMessage(ret, WM_COPYDATA, 0, cds)
                                    Exit Sub

                                End If

                            End If

                            ' No new timer starts while 250 or more are already running.
                            If usingTimerNum >= 250 Then     '250個以上動作中はユーザーが止めるまで起動できません。
                                MessageBox.Show("タイマの最大起動数は" & 250.ToString() & "個までです" & Chr(13) & Chr(10) _
                                            & "他のタイマを閉じてから再度起動してください", "処理確認", _
                                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                                            MessageBoxDefaultButton.Button1)
                                Exit Sub
                            End If

                            '最終起動時間の表示
                            If Not rows(0).IsUse Then
                                If M_Common.IsMinYear(rows(0).StartTime.Year) Or M_Common.IsMaxYear(rows(0).StartTime.Year) Then
                                    'なにもしない
                                Else
                                    rows(0).StartTime = Now
                                End If
                            End If

                            ' The row is marked in use only when TimerValue is nonzero; Null2Int0
                            ' turns a null value into 0, which leaves the row not in use.
                            If GarvaNex.Common.TcUtilClass.ValueConvert.Null2Int0( _
                                                 rows(0).TimerValue) <> 0 Then
                                rows(0).IsUse = True
                            Else
                                rows(0).IsUse = False
                            End If

                            ' IsUse and StartTime are saved before the process starts, so the
                            ' database already holds the new state when the timer reports back.
                            _dataAdapter.Update(_dataTable)

                            '念のため（残っていたとしても、念のためKillする）
                            Dim plist() As System.Diagnostics.Process = _
                                System.Diagnostics.Process.GetProcessesByName(rows(0).Name)

                            For Each p As System.Diagnostics.Process In plist
                                p.Kill()
                            Next

                            ' The timer process takes its arguments in this order: ID, quoted name,
                            ' unit, value, quoted start time, x, y. The name and start time are
                            ' quoted because their text may contain a space (a quote in the name is
                            ' escaped). btnAllStart builds the same layout from the grid cells.
                            strAppName = key _
                                & " """ & rows(0).Name.Replace("""", "\""") & """" _
                                & " " & rows(0).Unit _
                                & " " & rows(0).TimerValue _
                                & " """ & rows(0).StartTime & """ " _
                                & GarvaNex.Common.TcUtilClass.ValueConvert.Null2Int0( _
                                        rows(0).xlocation).ToString & " " _
                                & GarvaNex.Common.TcUtilClass.ValueConvert.Null2Int0( _
                                        rows(0).ylocation).ToString

                            ' For key 007, name Tea, unit 1, value 3, x 100 and y 200, the command
                            ' line is 007 "Tea" 1 3 "<start time>" 100 200. The start time is
                            ' StartTime converted to its default string form.
                            System.Diagnostics.Process.Start("MultiTimer-II.exe", strAppName)

                        Catch ex As Exception
                            ' If anything above threw, the cap was not reached and the row is not
                            ' in use, the row is marked in use with the current time, saved, and
                            ' started again with the same argument layout.
                            If usingTimerNum < 250 Then
                                If Not (rows(0).IsUse) Then
                                    _dataTable.Rows.Find(key)("IsUse") = True
                                    _dataTable.Rows.Find(key)("StartTime") = Now
                                    _dataAdapter.Update(_dataTable)

                                    strAppName = key _
                                        & " """ & rows(0).Name.Replace("""", "\""") & """" _
                                        & " " & rows(0).Unit _
                                        & " " & rows(0).TimerValue _
                                        & " """ & rows(0).StartTime & """ " _
                                         & GarvaNex.Common.TcUtilClass.ValueConvert.Null2Int0( _
                                                rows(0).xlocation).ToString & " " _
                                         & GarvaNex.Common.TcUtilClass.ValueConvert.Null2Int0( _
                                                rows(0).ylocation).ToString

                                    System.Diagnostics.Process.Start("MultiTimer-II.exe", strAppName)

                                End If
                            End If

                        End Try

                        'Del
                    Case "DelTimer"
                        Try
                            '削除処理
                            '   削除するタイマを閉じる
                            Dim buffer As Byte() = System.Text.Encoding.Default.GetBytes("CLOSE")
                            Dim buflen As Integer = buffer.Length
                            Dim cds As New C_ProcMessage.COPYDATASTRUCT()
                            cds.dwData = 0
                            cds.lpData = "CLOSE"                   ' for str
                            cds.cbData = buflen + 1

                            ' Passing handle 0 makes SendCloseMessage look up the window by the
                            ' timer's name. If no such window exists, nothing is sent.
                            SendCloseMessage(rows(0).Name, cds, 0)

                            'appointも、DBファイル更新より先に削除しとく
                            Call DelAppointList(key)

                        Catch ex As Exception

                        Finally
                            '   タイマをDBから削除する
                            _dbc.DoBeginTransactionAuto("Main", TcDbClassLite.FILETYPE.SQLCE)
                            ' Because of the ElseIf, the Media delete runs only after the Main
                            ' delete has succeeded.
                            If _dbc.UpdateDataAuto("DELETE FROM Main WHERE ID='" & key & "'", TcDbClassLite.FILETYPE.SQLCE) < 0 Then
                                _dbc.DoEndTransactionAuto(False, TcDbClassLite.FILETYPE.SQLCE)
                            ElseIf _dbc.UpdateDataAuto("DELETE FROM Media WHERE ID='" & key & "'", TcDbClassLite.FILETYPE.SQLCE) < 0 Then
                                _dbc.DoEndTransactionAuto(False, TcDbClassLite.FILETYPE.SQLCE)
                            Else
                                _dbc.DoEndTransactionAuto(True, TcDbClassLite.FILETYPE.SQLCE)

                                Call SetTableFill()
                            End If

                        End Try

                        'Copy
                    Case "CopyTimer"


                        If _dataTable.Rows.Count + 1 > 999 Then
                            'ファイルとしてはIDの上限が4桁だけど、Debugパラメータとしては3桁
                            MessageBox.Show("これ以上は、登録できません。", "処理確認", _
                                     MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                                     MessageBoxDefaultButton.Button1)
                            Exit Sub
                        End If

                        _dlgCopyTimer = New DL_CopyTimer()
                        _dlgCopyTimer.Mode = DL_CopyTimer.MODEVALUE.COPY
                        _dlgCopyTimer.TimerNum = _dataTable.Rows.Count

                        ' How the copied value is set depends on the start year. For the minimum
                        ' special year the mode is KEEPTIME with the value in seconds; for the
                        ' maximum special year it is KEEPTIMEWITHPAUSE in seconds; otherwise it is
                        ' a normal countdown in the original unit. For example, Unit HOUR with
                        ' value 2 becomes 7200, and MIN with value 5 becomes 300. A unit outside
                        ' 0–2 leaves the dialog's value unset.
                        If M_Common.IsMinYear(rows(0).StartTime.Year) Then      '（一度も起動していない場合）

                            _dlgCopyTimer.TimerMode = DL_CopyTimer.TIMER_MODE.KEEPTIME
                            _dlgCopyTimer.ConvertType = DL_CopyTimer.CONVERTTYPEVALUE.SEC

                            Select Case rows(0).Unit
                                Case INTERVTYPE.HOUR
                                    _dlgCopyTimer.TimerValue = CLng(rows(0).TimerValue * 3600)
                                Case INTERVTYPE.MIN
                                    _dlgCopyTimer.TimerValue = CLng(rows(0).TimerValue * 60)
                                Case INTERVTYPE.SEC
                                    _dlgCopyTimer.TimerValue = CLng(rows(0).TimerValue)
                            End Select

                        ElseIf M_Common.IsMaxYear(rows(0).StartTime.Year) Then  '（一時停止中の場合）

                            _dlgCopyTimer.TimerMode = DL_CopyTimer.TIMER_MODE.KEEPTIMEWITHPAUSE
                            _dlgCopyTimer.ConvertType = DL_CopyTimer.CONVERTTYPEVALUE.SEC

                            Select Case rows(0).Unit
                                Case INTERVTYPE.HOUR
                                    _dlgCopyTimer.TimerValue = CLng(rows(0).TimerValue * 3600)
                                Case INTERVTYPE.MIN
                                    _dlgCopyTimer.TimerValue = CLng(rows(0).TimerValue * 60)
                                Case INTERVTYPE.SEC
                                    _dlgCopyTimer.TimerValue = CLng(rows(0).TimerValue)
                            End Select

                        Else

                            _dlgCopyTimer.TimerMode = DL_CopyTimer.TIMER_MODE.NORMAL_DOWN
                            _dlgCopyTimer.TimerValue = CLng(rows(0).TimerValue)

                            Select Case rows(0).Unit
                                Case INTERVTYPE.HOUR
                                    _dlgCopyTimer.ConvertType = DL_CopyTimer.CONVERTTYPEVALUE.HOUR
                                Case INTERVTYPE.MIN
                                    _dlgCopyTimer.ConvertType = DL_CopyTimer.CONVERTTYPEVALUE.MIN
                                Case INTERVTYPE.SEC
                                    _dlgCopyTimer.ConvertType = DL_CopyTimer.CONVERTTYPEVALUE.SEC
                            End Select

                        End If

                        _dlgCopyTimer.TimerName = rows(0).Name
                        _dlgCopyTimer.NameRule = DL_CopyTimer.NAMERULEVALUE.NAMENUM
                        ' The copy's alarm settings are loaded from the source row's key.
                        _dlgCopyTimer.AlarmInfo = New DL_Media(key)
                        _dlgCopyTimer.StartPosition = FormStartPosition.CenterParent

                        'DL_CopyTimerフォームの中でプログレスバー表示、プロセス生成まで終わらせる
                        If cbxNowStart.Checked = False Then
                            If _dlgCopyTimer.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                                Exit Sub
                            End If
                        Else
                            '以下、同名タイマーの容認チェック

                            Dim strFilter As String = "Name LIKE '" & _dlgCopyTimer.EscapeFilterValue(_dlgCopyTimer.TimerName) & "_%'"
                            Dim sameNameRows As DataRow() = Nothing
                            Dim msg As String = ""


                            sameNameRows = _dataTable.Select(strFilter)

                            If Not (sameNameRows Is Nothing) Then
                                If sameNameRows.Count > 0 Then

                                    msg = _dlgCopyTimer.TimerName & " は、重複する可能性があります" & Chr(13) & Chr(10) & "別名に変更してください" & Chr(13) & Chr(10) _
                                        & "タイマ設定画面を開きますか？"
                                    If MessageBox.Show(msg, "処理確認", _
                                                       MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, _
                                                       MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then

                                        If _dlgCopyTimer.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then

                                            Exit Sub    '同名修正のため再入問い合わせ：ノー返答の場合は、追加キャンセル

                                        End If
                                    End If
                                End If
                            End If
                        End If

                        _dlgProgress = New DL_CopyProgress()
                        _dlgProgress.P_DLCopyTimer = _dlgCopyTimer
                        _dlgProgress.P_DBConnector = _dbc
                        _dlgProgress.P_DataAdapter = _dataAdapter
                        _dlgProgress.P_DataTable = _dataTable
                        _dlgProgress.P_LastTimerLocationX = _LastTimerLocationX
                        ' This is the form's current bottom edge, the same value that
                        ' LocationChanged keeps in _LastTimerLocationY.
                        _dlgProgress.P_LastTimerLocationY = Me.Location.Y + Me.Height
                        _dlgProgress.P_NowStart = cbxNowStart.Checked
                        _dlgProgress.FromID = key
                        _dlgProgress.StartPosition = FormStartPosition.CenterParent

                        'DL_CopyTimerフォームの中でプログレスバー表示、プロセス生成まで終わらせる

                        Select Case _dlgProgress.ShowDialog(Me)
                            Case Windows.Forms.DialogResult.Abort
                                MessageBox.Show("追加/複写に失敗しました", "処理確認", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                                    MessageBoxDefaultButton.Button1)

                            Case Windows.Forms.DialogResult.Cancel
                                MessageBox.Show("追加/複写を中止しました", "処理確認", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Information, _
                                    MessageBoxDefaultButton.Button1)

                            Case Windows.Forms.DialogResult.OK
                            Case Else
                                MessageBox.Show("追加/複写に失敗しました(その他の障害)", "処理確認", _
                                                    MessageBoxButtons.OK, MessageBoxIcon.Error, _
                                                    MessageBoxDefaultButton.Button1)
                        End Select

                        _dlgProgress.Dispose()
                        _dlgProgress = Nothing

                    Case "appoint"
                        ' At this point cell 12 already holds the new state. A True value appends
                        ' the raw cell-1 ID; a False value removes the first list entry equal to
                        ' cell 1's text. The loop leaves right after RemoveAt, because changing an
                        ' ArrayList makes its enumerator throw on the next step.
                        If C_ValueConverter.Null2Bool(dgList.Rows(e.RowIndex).Cells(12).Value) Then     'この後で、格納する段階にある時
                            _dgAppointIdList.Add(drCrt.Cells(1).Value)

                        Else
                            Dim jcnt As Integer = 0
                            For Each mon As String In _dgAppointIdList

                                If mon = C_StringConverter.Null2Space(dgList.Rows(e.RowIndex).Cells(1).Value) Then
                                    '該当アイテムあったら消すよ、おわり。じゃなかったら、次の処理（削除済）
                                    _dgAppointIdList.RemoveAt(jcnt)
                                    Exit For
                                End If
                                jcnt += 1
                            Next
                        End If

                    Case Else

                End Select

            End If

        Catch ex As Exception
            ' Exceptions from any branch are rethrown to the caller.
            Throw ex
        End Try
    End Sub   '個別操作（起動、停止、削除、複写、選択）

    Private Sub btnSmall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSmall.Click
        ' When window syncing is on, minimizing the form also sends SMALL to the running timers
        ' first.
        If cbxSyncWindow.Checked Then
            btnAllSmall_Click(sender, e)
        End If

        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
    End Sub  '小さくする

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click

        'スレッドを破棄する
        IsThreadClose = True

        If bgwAudit.IsBusy = True Then
            bgwAudit.CancelAsync()
        End If
        ' Passing True closes every timer window found, including in-use rows that rdoNonActive
        ' would otherwise keep running.
        Call AllActiveClose(True)

        Me.Close()
        Application.ExitThread()
    End Sub  '終了

    Private Sub btnAllStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllStart.Click
        Dim strAppName As String
        Dim usingTimerNum As Integer
        Dim prcs As System.Diagnostics.Process
        Dim hWnd As Integer

        Try
            ' The running-timer count is taken once here and then raised after each successful
            ' start, so the 250 cap also counts the timers started during this loop.
            usingTimerNum = M_Common.GetActiveTimerProcessNum(_dataTable, rdoActive.Checked)
            ' The waits below let the 3-second reload run (DoEvents), which would rebuild the rows
            ' being gone through; it is held off until the loop ends.
            _IsSuspendRefresh = True

            For Each dgrow As DataGridViewRow In dgList.Rows       '対象が一つでも起動する
                ' While any row is picked, only rows whose cell 12 is checked are started; the
                ' rest are skipped.
                If _dgAppointCnt <> 0 Then              'appointに一つでもチェックがある場合
                    If Not (C_ValueConverter.Null2Bool(dgrow.Cells(12).Value)) Then
                        Continue For                    '指定がない場合は起動しない（つまり、起動処理を飛ばす）
                    End If
                End If

                If usingTimerNum >= 250 Then     '250個以上動作中はユーザーが止めるまで起動できません。
                    MessageBox.Show("タイマの最大起動数は" & 250 & "個までです" & Chr(13) & Chr(10) _
                                    & "他のタイマを閉じるか、起動不要なタイマを削除してください", "処理確認", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                                    MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If

                ' A row with no recorded process (cell 8 is 0) is skipped under rdoActive if cell
                ' 0 is False. A row with a recorded process is skipped when its window title
                ' exists, because it is already running; if the window is gone, the row is started
                ' again.
                If GarvaNex.Common.TcUtilClass.ValueConvert.Null2Int0(dgrow.Cells(8).Value) = 0 Then    'プロセスがない場合
                    If rdoActive.Checked And Not GarvaNex.Common.TcUtilClass.ValueConvert.Null2Bool(dgrow.Cells(0).Value) Then
                        Continue For        '全部起動、起動して無い物のみの条件で、起動済みの物は起動キャンセル
                    End If
                Else
                    hWnd = C_ProcMessage.FindWindow(vbNullString, C_StringConverter.Null2Space(dgrow.Cells(2).Value))
                    If hWnd <> 0 Then       '起動済みの物の再度の起動キャンセル
                        Continue For
                    End If
                End If

                ' The cells map to ID (1), name (2), unit (4), value (3), start time (5), x (9)
                ' and y (10). This gives the same argument layout that CellContentClick builds
                ' from the data row.
                strAppName = C_StringConverter.Null2Space(dgrow.Cells(1).Value) _
                            & " """ & C_StringConverter.Null2Space(dgrow.Cells(2).Value).Replace("""", "\""") & """" _
                            & " " & C_ValueConverter.Null2Int0(dgrow.Cells(4).Value) _
                            & " " & C_ValueConverter.Null2Lng0(dgrow.Cells(3).Value) _
                            & " """ & C_StringConverter.Null2Space(dgrow.Cells(5).Value) & """ " _
                            & C_ValueConverter.Null2Int0(dgrow.Cells(9).Value) _
                            & " " & C_ValueConverter.Null2Int0(dgrow.Cells(10).Value)

                prcs = Nothing

                ' Same retry as in Load: up to 10 one-second tries, with Process.Start called only
                ' while no Process object has been obtained.
                For i As Integer = 1 To 10
                    If prcs Is Nothing Then
                        prcs = System.Diagnostics.Process.Start("MultiTimer-II.exe", strAppName)
                    End If
                    If Not prcs Is Nothing Then
                        If prcs.Responding Then
                            usingTimerNum += 1
                            Exit For
                        End If
                    End If
                    System.Threading.Thread.Sleep(1000)
                    Application.DoEvents()
                Next

            Next

            ' Exit Sub inside the Try still runs the Finally block.
            Exit Sub

        Catch ex As Exception
            Throw ex
        Finally         'Do以降をクリアする
            ' The picks are cleared on every way out of this method, including the cap message and
            ' exceptions. Writing False to cell 12 raises CellValueChanged, which puts back the
            ' default row style.
            For Each dgrow As DataGridViewRow In dgList.Rows
                dgrow.Cells(12).Value = False
            Next
            _dgAppointCnt = 0
            _dgAppointIdList.Clear()
            _IsSuspendRefresh = False

        End Try

    End Sub   '起動（停止から復帰も兼ねる）

    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        Try

            ' The message text depends on the radio buttons: STSP_AL when rdoAllStSp is checked,
            ' STSP_NC otherwise. Each timer process decides what the command does.
            Dim usingTimerNum As Integer = M_Common.GetActiveTimerProcessNum(_dataTable, rdoActive.Checked)
            Dim buffer As Byte()
            Dim buflen As Integer
            Dim cds As New C_ProcMessage.COPYDATASTRUCT()
            Dim rCtx As Integer
            Dim lRet As Integer

            cds.dwData = 0

            If rdoAllStSp.Checked Then
                buffer = System.Text.Encoding.Default.GetBytes("STSP_AL")
                cds.lpData = "STSP_AL"
            Else                'isNotCount
                buffer = System.Text.Encoding.Default.GetBytes("STSP_NC")
                cds.lpData = "STSP_NC"
            End If

            buflen = buffer.Length
            cds.cbData = buflen + 1

            Dim list As ArrayList = New ArrayList
            ' GetActiveTimerList sets list to Nothing only when it throws. In that case the
            ' fallback below walks the grid and finds windows by the name in cell 2, only for rows
            ' whose cell 8 is nonzero.
            GetActiveTimerList(list)

            If Not (list Is Nothing) Then
                '取り出したやつ=処理対象で実行
                For Each proc As C_ProcessInfo In list
                    lRet = 0
                    lRet = C_ProcMessage.SendMessage(proc.id, WM_COPYDATA, 0, cds)
                Next
            Else
                For Each dgrow As DataGridViewRow In dgList.Rows

                    If GarvaNex.Common.TcUtilClass.ValueConvert.Null2Int0(dgrow.Cells(8).Value) <> 0 Then
                        Dim ret As Integer
                        Try
                            ret = C_ProcMessage.FindWindow(vbNullString, C_StringConverter.Null2Space(dgrow.Cells(2).Value))
                            If ret <> 0 Then
                                rCtx = 0
                                rCtx = C_ProcMessage.SendMessage(ret, WM_COPYDATA, 0, cds)
                            End If
                        Catch ex As Exception
                            Continue For
                        End Try
                    End If

                Next
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Private Sub btnAllSmall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllSmall.Click
        Try
            Dim buffer As Byte() = System.Text.Encoding.Default.GetBytes("SMALL")
            Dim buflen As Integer = buffer.Length
            Dim cds As New C_ProcMessage.COPYDATASTRUCT()
            cds.dwData = 0
            cds.lpData = "SMALL"                   ' for str
            cds.cbData = buflen + 1

            ' SMALL goes only to rows with a recorded process whose window can still be found. A
            ' failure on one row is skipped so the other timers still get the message.
            For Each row As DSS_Timer.MainRow In _dataTable.Rows
                If row.processid <> 0 Then
                    Dim ret As Integer
                    Try
                        ret = C_ProcMessage.FindWindow(vbNullString, row.Name)
                        If ret = 0 Then
                            Continue For
                        Else
                            Dim lRet As Integer = 0
                            lRet = C_ProcMessage.SendMessage(ret, WM_COPYDATA, 0, cds)

                        End If
                    Catch ex As Exception
                        Continue For
                    End Try

                End If
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Sub   '全てを小さくする

    Private Sub btnAllDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllDel.Click
        Try
            Dim dss As DataSet
            Dim cnt As Integer
            Dim sb As System.Text.StringBuilder

            ' Timers are closed first, following the same rdoNonActive rule as the delete below.
            ' The one-second sleep gives the windows time to handle CLOSE before their rows are
            ' deleted.
            Call AllActiveClose()
            System.Threading.Thread.Sleep(1000)

            ' Non-active mode selects rows where IsUse <> 'True', removes their picks, and deletes
            ' their Media rows and then their Main rows in two separate transactions. A Media
            ' rollback does not stop the Main delete.
            If rdoNonActive.Checked Then
                dss = Nothing
                dss = _dbc.SelectData("SELECT ID FROM Main WHERE IsUse<>'True'", TcDbClassLite.FILETYPE.SQLCE, TcDbClassLite.TRN_TYPE.NONE)
                If Not (dss Is Nothing) AndAlso dss.Tables(0).Rows.Count > 0 Then
                    sb = New System.Text.StringBuilder
                    sb.Append("")
                    ' cnt counts the commas still to write. For IDs 003 and 007, cnt starts at 1,
                    ' so the result is '003', '007'. Single quotes inside an ID are doubled.
                    cnt = dss.Tables(0).Rows.Count - 1

                    Me.Cursor = Cursors.WaitCursor
                    For Each dri As DataRow In dss.Tables(0).Rows
                        sb.Append("'" & CStr(dri(0)).Replace("'", "''") & "'")
                        If cnt > 0 Then
                            sb.Append(", ")
                            cnt -= 1
                        End If

                        Call DelAppointList(dri(0))

                    Next

                    '   メディアを削除する
                    _dbc.DoBeginTransactionAuto("Media", TcDbClassLite.FILETYPE.SQLCE)
                    If _dbc.UpdateDataAuto("DELETE FROM Media WHERE ID IN(" & sb.ToString _
                                            & ")", TcDbClassLite.FILETYPE.SQLCE) < 0 Then

                        _dbc.DoEndTransactionAuto(False, TcDbClassLite.FILETYPE.SQLCE)
                    Else
                        _dbc.DoEndTransactionAuto(True, TcDbClassLite.FILETYPE.SQLCE)
                    End If

                End If

                '   タイマをDBから削除する
                _dbc.DoBeginTransactionAuto("Main", TcDbClassLite.FILETYPE.SQLCE)
                If _dbc.UpdateDataAuto("DELETE FROM Main WHERE IsUse<>'True'", TcDbClassLite.FILETYPE.SQLCE) < 0 Then
                    _dbc.DoEndTransactionAuto(False, TcDbClassLite.FILETYPE.SQLCE)

                Else
                    _dbc.DoEndTransactionAuto(True, TcDbClassLite.FILETYPE.SQLCE)

                End If
                Me.Cursor = Cursors.Default

            Else
                Me.Cursor = Cursors.WaitCursor

                '   タイマを全てDBから削除する
                _dbc.DoBeginTransactionAuto("Main", TcDbClassLite.FILETYPE.SQLCE)
                ' OrElse runs the Media delete only if the Main delete succeeded. Both deletes
                ' share one transaction, so a failure in either one rolls back both.
                If _dbc.UpdateDataAuto("DELETE FROM Main", TcDbClassLite.FILETYPE.SQLCE) < 0 OrElse _
                    _dbc.UpdateDataAuto("DELETE FROM Media", TcDbClassLite.FILETYPE.SQLCE) < 0 Then
                    _dbc.DoEndTransactionAuto(False, TcDbClassLite.FILETYPE.SQLCE)

                Else
                    _dbc.DoEndTransactionAuto(True, TcDbClassLite.FILETYPE.SQLCE)

                End If

                ' Delete-all clears the whole pick list. In non-active mode only the deleted IDs
                ' were removed from it.
                Call _dgAppointIdList.Clear()

            End If
            Me.Cursor = Cursors.Default

            ' The grid reloads after either mode, including after a rollback.
            Call SetTableFill()

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Throw ex
        End Try
    End Sub   '全てを削除する

    Private Sub btnAllClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllClose.Click
        Try
            Call AllActiveClose()

        Catch ex As Exception
            Throw ex
        End Try

    End Sub   '全てタスクバーに小さくする

    Private Sub AllActiveClose(Optional ByVal isAPClose As Boolean = False)
        Try
            Dim buffer As Byte()
            Dim buflen As Integer
            Dim cds As New C_ProcMessage.COPYDATASTRUCT()

            Me.Cursor = Cursors.WaitCursor

            ' A new list replaces any entries from earlier calls, so WndProc only matches the
            ' timers closed by this call.
            _listProcess = New ArrayList

            For Each row As DSS_Timer.MainRow In _dataTable.Rows
                Dim ret As Integer
                ret = C_ProcMessage.FindWindow(vbNullString, row.Name)
                If ret <> 0 Then
                    ' With rdoNonActive checked and the application not exiting, in-use timers are
                    ' left running. Otherwise each window found is recorded with its handle.
                    If rdoNonActive.Checked And row.IsUse And Not isAPClose Then
                        '条件評価：_listProcess に追加する対象とならない
                        Continue For
                    Else
                        Dim proc As New C_ProcessInfo           '決定的に違うのが、.processidは起動時のid。.idは生成中のid
                        proc.id = ret
                        proc.Name = row.Name
                        proc.Status = Procstatus.ALIVE
                        _listProcess.Add(proc)
                        _ProcCount = _ProcCount + 1
                    End If
                End If
            Next

            buffer = System.Text.Encoding.Default.GetBytes("CLOSE")
            buflen = buffer.Length

            cds.dwData = 0
            cds.lpData = "CLOSE"                 ' for str
            cds.cbData = buflen + 1


            ' CLOSE goes to the handle found above, so SendCloseMessage skips a second title
            ' lookup. A failure on one window does not stop the rest.
            For Each proc As C_ProcessInfo In _listProcess
                Try
                    SendCloseMessage(proc.Name, cds, proc.id)
                Catch ex As Exception
                    Continue For
                End Try
            Next

        Catch ex As Exception
            Throw ex
        Finally
            ' The cursor is restored even when an exception is rethrown.
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub btnAllOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllOpen.Click
        Try
            Dim buffer As Byte() = System.Text.Encoding.Default.GetBytes("OPEN")
            Dim buflen As Integer = buffer.Length
            Dim cds As New C_ProcMessage.COPYDATASTRUCT()
            cds.dwData = 0
            cds.lpData = "OPEN"                   ' for str
            cds.cbData = buflen + 1

            ' OPEN goes to each row whose window title can be found, whether or not the row is
            ' marked in use.
            For Each row As DSS_Timer.MainRow In _dataTable.Rows
                Try
                    Dim ret As Integer
                    ret = C_ProcMessage.FindWindow(vbNullString, row.Name)
                    If ret = 0 Then
                        Continue For            '起動していないタイマ
                    Else
                        Dim lRet As Integer = 0
                        lRet = C_ProcMessage.SendMessage(ret, WM_COPYDATA, 0, cds)
                    End If

                Catch ex As Exception
                    Continue For
                End Try

            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Sub   '起動中の全てを可視化退避する

    Private Sub btnLocationSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLocationSet.Click
        Try

            Dim buffer As Byte()
            Dim buflen As Integer
            Dim cds As New C_ProcMessage.COPYDATASTRUCT()
            ' Timer windows are tiled over the primary screen's working area, with 173×142 used as
            ' the step for each window. Each running timer is sent LOCATION_x_y, its xlocation and
            ' ylocation are updated to match, and the position moves on by the chosen mode.
            Dim rect As System.Drawing.Rectangle = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea
            Dim xLoc As Integer = 0
            Dim yLoc As Integer = 0

            ' On a 1920×1040 working area, LEFT and TOP start at (0,0), RIGHT starts at x 1747
            ' (1920−173), and BOTOM starts at y 898 (1040−142).
            Select Case _ProcDispLocationMode
                Case PDLM.LEFT, PDLM.TOP
                    xLoc = 0
                    yLoc = 0

                Case PDLM.RIGHT                  '+ rect.Left
                    xLoc = rect.Width - 173 - 0
                    yLoc = 0

                Case PDLM.BOTOM                 '+ rect.Top
                    xLoc = 0
                    yLoc = rect.Height - 142 - 0

                Case Else
                    xLoc = 0
                    yLoc = 0
            End Select

            cds.dwData = 0

            '配置の設定（起動/停止を制御するわけではない）
            For Each row As DataGridViewRow In dgList.Rows
                ' Only rows with a recorded process and a findable window get a position. Skipped
                ' rows do not move the layout forward.
                If GarvaNex.Common.TcUtilClass.ValueConvert.Null2Int0(row.Cells(8).Value) <> 0 Then
                    ' プロセスが起動中でなければならない
                    Dim ret As Integer
                    Try
                        ret = C_ProcMessage.FindWindow(vbNullString, C_StringConverter.Null2Space(row.Cells(2).Value))
                        If ret = 0 Then
                            Continue For
                        End If
                    Catch ex As Exception
                        Continue For
                    End Try

                    ' The position travels in the message text, for example "LOCATION_173_0".
                    buffer = System.Text.Encoding.Default.GetBytes("LOCATION_" & xLoc.ToString & "_" & yLoc.ToString)
                    buflen = buffer.Length
                    cds.lpData = "LOCATION_" & xLoc.ToString & "_" & yLoc.ToString
                    cds.cbData = buflen + 1
                    Dim lRet As Integer = 0
                    lRet = C_ProcMessage.SendMessage(ret, WM_COPYDATA, 0, cds)

                    ' The row is found by cell 1 formatted as three digits, the same key format
                    ' used elsewhere.
                    _dataTable.Rows.Find(GarvaNex.Common.TcUtilClass.ValueConvert.Null2Int0(row.Cells(1).Value).ToString("000")).Item("xlocation") = xLoc
                    _dataTable.Rows.Find(GarvaNex.Common.TcUtilClass.ValueConvert.Null2Int0(row.Cells(1).Value).ToString("000")).Item("ylocation") = yLoc

                    '   位置を更新する
                    Select Case _ProcDispLocationMode
                        Case PDLM.LEFT
                            ' LEFT fills downward and then moves one column to the right. On a
                            ' 1040-high area the limit is 1040−140=900, and after y=852 the next
                            ' step gives 994, which exceeds it; so seven windows fit per column (y
                            ' 0 to 852). Once X would pass the right edge, it is clamped there.
                            yLoc += 142
                            If yLoc > rect.Height - (142 - 2) Then
                                xLoc += 173
                                yLoc = 0
                                If xLoc > rect.Width - 173 Then
                                    xLoc = rect.Width - 173
                                End If
                            End If

                        Case PDLM.TOP
                            ' TOP fills rightward and then moves one row down. On a 1920-wide area
                            ' the limit is 1920−170=1750, so eleven windows fit per row (x 0 to
                            ' 1730), because 1903 exceeds 1750. The row is clamped at the bottom
                            ' limit.
                            xLoc += 173
                            If xLoc > rect.Width - (173 - 3) Then
                                xLoc = 0
                                yLoc += 142
                                If yLoc > rect.Height - (142 - 2) Then
                                    yLoc = rect.Height - (142 - 2)
                                End If
                            End If

                        Case PDLM.RIGHT
                            ' RIGHT fills downward and then moves one column to the left. It
                            ' clamps at x=0, so any further windows stack in the leftmost column.
                            yLoc += 142
                            If yLoc > rect.Height - (142 - 2) Then      '下までいったら
                                xLoc -= 173
                                yLoc = 0
                                If xLoc < 0 Then
                                    xLoc = 0
                                End If
                            End If

                        Case PDLM.BOTOM
                            ' BOTOM fills rightward and then moves one row up. It clamps at y=0,
                            ' so any further windows stack on the top row.
                            xLoc += 173
                            If xLoc > rect.Width - (173 - 3) Then       '右までいって
                                xLoc = 0
                                yLoc -= 142
                                If yLoc < 0 Then
                                    yLoc = 0
                                End If
                            End If

                    End Select
                End If

            Next

            ' All positions are saved in a single Update after the loop; the running timers were
            ' told their positions during the loop.
            _dataAdapter.Update(_dataTable)         'Location情報を更新する

        Catch ex As Exception
            Throw ex
        End Try

    End Sub   '次に起動するタイマーの表示位置自動設定ボタン動作

    Private Sub ctrl_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        If (e.Button And Windows.Forms.MouseButtons.Left) = Windows.Forms.MouseButtons.Left Then
            ' The position is relative to the control that was pressed, and ctrl_MouseMove
            ' measures from it.
            _mousePoint = New System.Drawing.Point(e.X, e.Y)
        End If

    End Sub    'マスターフォームの移動開始位置

    Private Sub ctrl_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _
        grp2.MouseMove, grp1.MouseMove, pctTitle.MouseMove

        'フォーム上のコントロールを移動するときはこのルーチンを抜けているので、それ用

        If (e.Button And Windows.Forms.MouseButtons.Left) = Windows.Forms.MouseButtons.Left Then
            ' The form moves by the mouse's offset from the press point. The pressed control moves
            ' with the form, so the offset stays relative to the same point.
            Me.Left = Me.Left + (e.X - _mousePoint.X)
            Me.Top = Me.Top + (e.Y - _mousePoint.Y)
        End If

    End Sub    'マスターフォームの移動

    Private Sub F_Main_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged

        ' Keeps the bottom-left corner current for the add dialog.
        _LastTimerLocationX = Me.Location.X
        _LastTimerLocationY = Me.Location.Y + Me.Height

    End Sub

    Private Sub btnDBManager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDBManager.Click

        Dim isStart As Boolean
        Dim isDel As Boolean

        Try
            ' The radio states are saved here and restored once the database manager closes.
            isDel = rdoAllDelete.Checked
            isStart = rdoActive.Checked

            '   すべてのタイマを閉じる
            If MessageBox.Show("データベースを操作するため" & Chr(13) & Chr(10) _
                                & "起動中のタイマを終了します。" & Chr(13) & Chr(10) _
                                & "よろしいですか？", "操作確認", MessageBoxButtons.YesNo, MessageBoxIcon.None, _
                                MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then

                Me.Opacity = 0.5
                ' Refresh is suspended because the table is disposed and rebuilt below while the
                ' worker keeps running.
                _IsSuspendRefresh = True

                ' AllActiveClose keeps in-use timers only while rdoNonActive is checked, so
                ' rdoAllDelete is checked before closing.
                rdoAllDelete.Checked = True
                btnAllClose.PerformClick()
                ' The adapter is disposed before the dialog opens, and a new one is created
                ' afterwards.
                _dataAdapter.Dispose()

                Dim DBMForm As New DL_DBManager
                DBMForm.StartPosition = FormStartPosition.CenterParent
                DBMForm.ShowDialog(Me)

                'マニュアル上げ下げすると安定するようです
                Me.dgList.DataSource = Nothing      '破壊される前に、アンバインドする流れ
                _dataTable.Dispose()                '一度破棄してしまうと、もう使えないので、捨てあとから作らないとだめ。
                ' The new table has no appoint column, so SetTableFill adds it again before the
                ' grid is rebound.
                _dataTable = New DSS_Timer.MainDataTable()
                _dataAdapter = New DSS_TimerTableAdapters.MainTableAdapter
                Call SetTableFill()
                Me.dgList.DataSource = _dataTable     '再バインド


                ' Restarts timers with rdoActive checked, which skips rows that have no recorded
                ' process and whose cell 0 is False. The saved radio states are then put back.
                rdoActive.Checked = True
                btnAllStart.PerformClick()

                rdoAllStart.Checked = Not isStart
                rdoActive.Checked = isStart
                rdoNonActive.Checked = Not isDel
                rdoAllDelete.Checked = isDel
                _IsSuspendRefresh = False

            End If

        Catch ex As Exception
            MessageBox.Show("システムエラーです。" & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            ' The opacity is restored even after an error or a No answer.
            Me.Opacity = 1.0
        End Try

    End Sub

    Private Sub btnAppointClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAppointClear.Click
        Try
            For Each dgrow As DataGridViewRow In dgList.Rows
                ' Each write to cell 12 raises CellValueChanged, which puts back the default row
                ' style.
                dgrow.Cells(12).Value = False
            Next
            _dgAppointCnt = 0
            _dgAppointIdList.Clear()

            dgList.Refresh()

        Catch ex As Exception

        End Try
    End Sub

#Region "dgList"

    Private Sub dgList_CellFormatting(sender As Object, _
                                      e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) _
                Handles dgList.CellFormatting
        Try
            If e.RowIndex >= 0 Then
                Select Case e.ColumnIndex
                    Case 0      '起動中、停止中の色を変える
                        ' ForeColor equals BackColor in both styles, so the cell's text is hidden
                        ' and only the green or pink colour shows.
                        If C_ValueConverter.Null2Bool(dgList.Rows(e.RowIndex).Cells(0).Value) Then
                            e.CellStyle.ApplyStyle(_Cell0Style_Run)
                        Else
                            e.CellStyle.ApplyStyle(_Cell0Style_Idle)
                        End If
                        e.FormattingApplied = True

                    Case 4  '変な表示だったので、細かく直す
                        ' A unit outside 0–2 leaves FormattingApplied unset, so the raw number is
                        ' shown.
                        Select Case CInt(dgList.Rows(e.RowIndex).Cells(4).Value)
                            Case INTERVTYPE.HOUR      '0つまり、時間
                                e.Value = "時間"
                                e.FormattingApplied = True
                            Case INTERVTYPE.MIN
                                e.Value = "分"
                                e.FormattingApplied = True
                            Case INTERVTYPE.SEC
                                e.Value = "秒"
                                e.FormattingApplied = True
                        End Select


                    Case 5      '起動確認（一度も起動てないならこういう表示にする）
                        ' Start times in the two special years show fixed labels instead of a
                        ' date; other dates show as they are. A value that CDate cannot convert is
                        ' left to the empty Catch.
                        If M_Common.IsMinYear(CDate(dgList.Rows(e.RowIndex).Cells(5).Value).Year) Then
                            e.Value = "残り持ち時間"
                            e.FormattingApplied = True
                        ElseIf M_Common.IsMaxYear(CDate(dgList.Rows(e.RowIndex).Cells(5).Value).Year) Then
                            e.Value = "残り持ち時間(P)"
                            e.FormattingApplied = True
                        End If

                    Case 12     '指定してる時の色
                        If C_ValueConverter.Null2Bool(dgList.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then
                            ' The cell's style is replaced with the shared instance rather than
                            ' merged into it.
                            e.CellStyle = _Cell12Style_ON
                        Else
                            e.CellStyle = _Cell12Style_OFF
                        End If
                        e.FormattingApplied = True

                    Case Else


                End Select
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub dgList_CellMouseClick(ByVal sender As Object, _
                                      ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) _
                                        Handles dgList.CellMouseClick
        Try
            Select Case e.ColumnIndex
                Case 12             '指定
                    ' Any mouse click in column 12 flips the value and moves _dgAppointCnt up or
                    ' down to match. btnAllStart_Click relies on this count being nonzero while
                    ' any row is picked.
                    dgList.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = _
                        (Not C_ValueConverter.Null2Bool(dgList.Rows(e.RowIndex).Cells(e.ColumnIndex).Value))
                    If C_ValueConverter.Null2Bool(dgList.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then
                        _dgAppointCnt += 1
                    Else
                        _dgAppointCnt -= 1
                    End If

                Case Else
                    'なにもしない

            End Select

        Catch ex As Exception

        End Try

    End Sub

    Private Sub dgList_CellValueChanged(ByVal sender As System.Object, _
                                        ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
                                        Handles dgList.CellValueChanged
        Try
            If e.RowIndex >= 0 Then
                Select Case e.ColumnIndex
                    Case 12
                        ' The row is painted as picked or plain. The start, delete and copy cells
                        ' then get their own colours back, so the row style does not cover them.
                        If C_ValueConverter.Null2Bool(dgList.Rows(e.RowIndex).Cells(12).Value) Then
                            dgList.Rows(e.RowIndex).DefaultCellStyle = _AppointRowStyle
                        Else
                            dgList.Rows(e.RowIndex).DefaultCellStyle = _DefaultRowStyle
                        End If
                        dgList.Rows(e.RowIndex).Cells(6).Style = _DefaultStartCellStyle
                        dgList.Rows(e.RowIndex).Cells(7).Style = _DefaultDelCellStyle
                        dgList.Rows(e.RowIndex).Cells(11).Style = _DefaultCopyCellStyle

                End Select
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub dgList_RowsAdded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles dgList.RowsAdded
        ' Repaints so new rows get their CellFormatting colours straight away.
        dgList.Refresh()
    End Sub

#Region "hukusuu"

    Private Sub dgList_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles dgList.Scroll
        Select Case e.Type
            Case ScrollEventType.SmallDecrement, ScrollEventType.SmallIncrement, _
                 ScrollEventType.LargeDecrement, ScrollEventType.LargeIncrement, _
                 ScrollEventType.First, ScrollEventType.Last
                ' Only arrow, page and home/end scrolls are recorded; thumb drags and
                ' end-of-scroll events are not. The stored value is used later as a row index.
                _ScrollOldValue = e.NewValue
            Case Else
        End Select


    End Sub

#End Region

#End Region

#End Region

#Region "Function"

    ''' <summary>
    ''' Returns the lowest free three-digit ID. The sorted IDs are walked while keySave matches or
    ''' exceeds them, and the first gap is returned. For example, IDs 000, 001 and 003 give keySave
    ''' 0→1→2, and 2&lt;3 returns "002". An empty table gives "000". If every ID up to 999 is used,
    ''' or the query returns Nothing, the result is "".
    ''' </summary>
    Private Function GetNewId() As String
        Try
            Dim dss As DataSet = Nothing
            Dim sb As System.Text.StringBuilder = New System.Text.StringBuilder
            Dim keySave As Integer
            Dim retValue As String

            sb.Length = 0
            keySave = 0                     'DB的には0から始める

            sb.AppendLine("SELECT ID FROM Main ORDER BY ID")

            dss = _dbc.SelectData(sb.ToString, TcDbClassLite.FILETYPE.SQLCE, TcDbClassLite.TRN_TYPE.NONE)

            If Not (dss Is Nothing) Then
                If dss.Tables(0).Rows.Count > 0 Then
                    For Each DrData As DataRow In dss.Tables(0).Rows
                        ' The IDs are zero-padded text, so sorting them as text gives the same
                        ' order as sorting numbers, and CInt("003") is 3.
                        If keySave >= CInt(DrData(0)) Then      'テーブルID昇順で現在保存をチェックする
                            keySave += 1
                        Else
                            retValue = keySave.ToString("000")
                            Return retValue
                        End If
                    Next

                    ' With all IDs 000 to 999 present, keySave ends at 1000, which exceeds 999.
                    If keySave > 999 Then
                        MessageBox.Show("IDが全て使用されています。新規の追加はできません。", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                        MessageBoxDefaultButton.Button1)
                        retValue = ""
                        Return retValue
                    Else
                        retValue = keySave.ToString("000")
                        Return retValue
                    End If
                Else
                    retValue = "000"
                    Return retValue
                End If

            Else
                retValue = ""
                Return retValue
            End If

        Catch ex As Exception
            MessageBox.Show("システムエラーです。" & vbCrLf & ex.Message, "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                                    MessageBoxDefaultButton.Button1)
            Return ""
        End Try

    End Function

    Private Sub TableUpdate(ByVal id As String, ByVal isUse As String)
        Try
            ' isUse and id are placed into the SQL text exactly as given, so callers must pass
            ' literal SQL text. Errors are ignored.
            _dbc.UpdateData("UPDATE Main SET IsUse=" & isUse & " WHERE processid=" & id, TcDbClassLite.FILETYPE.SQLCE)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub RefreshTable()

        Try
            ' Runs on the UI thread, through AuditProc's Invoke or directly. It refills the table,
            ' removes the current cell, restores the scroll position, updates the two count labels
            ' and re-marks the picks.
            Call SetTableFill()

            dgList.CurrentCell = Nothing
            ' The scroll is restored only when it lies before the last row index. With 10 rows, a
            ' stored value of 9 is not restored, because 9 > 9 is false.
            If dgList.Rows.Count - 1 > _ScrollOldValue Then
                dgList.FirstDisplayedScrollingRowIndex = _ScrollOldValue
            End If


            Me.lblTimerCnt.Text = _dataTable.Rows.Count.ToString

            ' Counts the rows whose IsUse column matches 'True' in a DataTable filter.
            Dim res() As DataRow = _dataTable.Select("IsUse='True'")

            Me.lblActNum.Text = res.Count.ToString

            Call ReSetAppointRow()

        Catch ex As Exception

        End Try


    End Sub             'Tableの再読み込み用(これをしないとデータが膨らんでいく)

    Private Sub SendCloseMessage(ByVal pname As String, ByVal cds As C_ProcMessage.COPYDATASTRUCT, Optional ByVal handle As Integer = 0)
        Try
            ' A handle of 0 means the window is looked up by its title; if no window is found,
            ' nothing is sent. Whatever cds holds is sent, so the structure decides the command.
            Dim SClose As Integer = handle

            If SClose = 0 Then
                SClose = C_ProcMessage.FindWindow(vbNullString, pname)
                If SClose = 0 Then
                    Exit Sub
                End If
            End If

            Dim lRet As Integer = 0
            lRet = C_ProcMessage.SendMessage(SClose, WM_COPYDATA, 0, cds)

        Catch ex As Exception
            Throw ex
        End Try

    End Sub  'タスクをCLOSEする時に使うsendmessage

    Private Sub ReSetAppointRow()
        Try
            ' The loop walks a copy of the list so RemoveAt can change the live list, and cnt is
            ' its index in the live list. For example, with [A,B,C] and B no longer in the grid: A
            ' is kept (cnt becomes 1), B is removed at index 1, and C, now at index 1, is kept.
            ' IDs that are still present get cell 12 set to True again.
            Dim cnt As Integer = 0
            For Each str As String In _dgAppointIdList.ToArray()      '検索対象リスト
                Dim nret As Boolean = True
                For Each dgrow As DataGridViewRow In dgList.Rows      'ソートが完了したDG一覧（1回目実行時、スクロール前ID未設定：でもスクロールはすぐ反映）
                    If str = C_StringConverter.Null2Space(dgrow.Cells(1).Value) Then
                        dgrow.Cells(12).Value = True
                        nret = False
                        Exit For
                    End If
                Next

                If nret Then
                    _dgAppointIdList.RemoveAt(cnt)
                Else
                    cnt += 1
                End If
            Next

            dgList.Refresh()

        Catch ex As Exception
            '特に何もしない
        End Try
    End Sub

    Private Function OpenSplash() As Boolean    '起動時の項目（リードミー）
        Try
            ' Returns False when the readme dialog is cancelled or anything fails. The readme file
            ' is opened by a relative path.
            If My.Settings.IsShowReadme Then
                Dim SpDlg As New DL_Readme
                Dim sr As System.IO.StreamReader = System.IO.File.OpenText("readme.txt")

                SpDlg.txtReadme.Text = sr.ReadToEnd

                SpDlg.Focus()
                If SpDlg.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then
                    sr.Dispose()
                    Return False    'インターバル指定しなおし
                End If
                sr.Dispose()
            End If

            Return True

        Catch ex As Exception

            MessageBox.Show("起動に失敗しました。", "システムエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False

        End Try
    End Function

#End Region


    '以下、他ｆのまとめなおし↓

#Region "Menu_VertLine_Click"

    Private Sub btnTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTop.Click

        ' Each direction button sets the mode first and then runs the tiling layout with it.
        _ProcDispLocationMode = F_Main.PDLM.TOP
        btnLocationSet_Click(sender, e)

    End Sub      '上

    Private Sub btnBotom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBotom.Click

        _ProcDispLocationMode = F_Main.PDLM.BOTOM
        btnLocationSet_Click(sender, e)

    End Sub    '下

    Private Sub btnRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRight.Click

        _ProcDispLocationMode = F_Main.PDLM.RIGHT
        btnLocationSet_Click(sender, e)

    End Sub   '右

    Private Sub btnLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLeft.Click

        _ProcDispLocationMode = F_Main.PDLM.LEFT
        btnLocationSet_Click(sender, e)

    End Sub    '左

#End Region

    Private Sub F_Main_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        '   カーソルは置かない
        dgList.CurrentCell = Nothing
    End Sub

    Private Sub cbxSyncWindow_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxSyncWindow.CheckedChanged
        Try
            ' Saved straight away so the choice is kept for the next start.
            My.Settings.IsSyncWindow = cbxSyncWindow.Checked
            My.Settings.Save()

        Catch ex As Exception

        End Try
    End Sub   '最小化でタイマも全て最小化

    Private Sub btnVView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVView.Click
        Try
            Dim buffer As Byte()
            Dim buflen As Integer
            Dim strMessage As String
            Dim cds As New C_ProcMessage.COPYDATASTRUCT()
            Dim hWnd As Integer
            Dim lRet As Integer

            ' The button caption works as the toggle: each click sends T_VIEW or U_VIEW, depending
            ' on the caption, to each timer window found, and then swaps the caption.
            If btnVView.Text = "前" Then
                strMessage = "T_VIEW"
                btnVView.Text = "後"
            Else
                strMessage = "U_VIEW"
                btnVView.Text = "前"
            End If

            For Each row As DSS_Timer.MainRow In _dataTable.Rows
                Try
                    hWnd = C_ProcMessage.FindWindow(vbNullString, row.Name)
                    If hWnd = 0 Then
                        Continue For
                    End If
                Catch ex As Exception
                    Continue For
                End Try

                buffer = System.Text.Encoding.Default.GetBytes(strMessage)
                buflen = buffer.Length
                cds.dwData = 0
                cds.lpData = strMessage                   ' for str
                cds.cbData = buflen + 1
                lRet = 0
                lRet = C_ProcMessage.SendMessage(hWnd, WM_COPYDATA, 0, cds)
            Next

        Catch ex As Exception
            Throw ex

        End Try

    End Sub   '全て前面に表示

    Private Sub btnAddCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Not wired through Handles here; it only cancels the worker.
        If bgwAudit.IsBusy Then
            bgwAudit.CancelAsync()
        End If
    End Sub    '追加キャンセル

    Private Sub cbxIsUseStartup_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxIsUseStartup.CheckedChanged
        Try
            Dim startupFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.Startup)
            Dim lnkFilePath As String = System.IO.Path.Combine(startupFolder, "マルチタイマII管理画面の起動.lnk")
            Dim appPath As String = Application.ExecutablePath

            ' The shortcut in the user's Startup folder passes /STUP. WindowStyle 7 starts it
            ' minimized. The COM shortcut object is released once saved (a stand-in that is no COM
            ' object has nothing to release).
            If cbxIsUseStartup.Checked Then

                ' The shortcut is created in the Startup folder when the box is checked and
                ' deleted when it is unchecked. The setting is saved only after that step, so a
                ' failure leaves the old setting and the error is swallowed.
                Dim wshobj As New IWshRuntimeLibrary.WshShell
                Dim wsh As IWshRuntimeLibrary.IWshShortcut = CType(wshobj.CreateShortcut(lnkFilePath), IWshRuntimeLibrary.IWshShortcut)

                wsh.TargetPath = appPath
                wsh.Arguments = "/STUP"
                wsh.WorkingDirectory = Application.StartupPath
                wsh.Hotkey = ""
                wsh.WindowStyle = 7
                wsh.Description = "マルチタイマIIの管理画面を起動します"
                wsh.IconLocation = Application.ExecutablePath & ",0"

                wsh.Save()

                If System.Runtime.InteropServices.Marshal.IsComObject(wsh) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(wsh)
            Else

                If System.IO.File.Exists(lnkFilePath) Then
                    System.IO.File.Delete(lnkFilePath)
                End If
            End If
            My.Settings.IsUseStartUp = cbxIsUseStartup.Checked
            My.Settings.Save()

        Catch ex As Exception

        End Try

    End Sub  'スタートアップ設定

    Private Sub btnReadMe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReadMe.Click
        Try
            Dim HelpDlg As New DL_Readme
            ' The readme opens as a modeless window; its file is read in full before the reader is
            ' disposed.
            Dim sr As System.IO.StreamReader = System.IO.File.OpenText("readme.txt")

            HelpDlg.StartPosition = FormStartPosition.CenterScreen
            HelpDlg.txtReadme.Text = sr.ReadToEnd
            HelpDlg.OpenReason = DL_Readme.OPEN_REASON.HELP       '明示的起動（Help閲覧）
            HelpDlg.Focus()
            HelpDlg.Show()
            sr.Dispose()

        Catch ex As Exception

        End Try
    End Sub   'リードミー（ヘルプ）

    Private Sub btnResetSort_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnResetSort.Click
        ' Sorting rebuilds the row order, so the picks are marked again by ID afterwards.
        Me.dgList.Sort(dgList.Columns(1), System.ComponentModel.ListSortDirection.Ascending)

        '↓見切り発車状態での対策
        Call ReSetAppointRow()

    End Sub

#Region "稼働中プロセス一覧の管理とExitの管理・動作"

    ''' <summary>
    ''' list is ByRef so that an exception can set the caller's variable to Nothing, which is what
    ''' sends btnStop_Click into its grid fallback. Each row whose name matches a window title gets
    ''' its window handle recorded in id.
    ''' </summary>
    Private Sub GetActiveTimerList(ByRef list As ArrayList)
        Try
            Dim hWnd As Integer
            Dim proc As C_ProcessInfo

            For Each row As DSS_Timer.MainRow In _dataTable.Rows
                hWnd = C_ProcMessage.FindWindow(vbNullString, C_StringConverter.Null2Space(row.Name))
                If hWnd <> 0 Then
                    proc = New C_ProcessInfo
                    proc.id = hWnd
                    proc.Name = row.Name
                    list.Add(proc)
                End If
            Next

        Catch ex As Exception
            list = Nothing
        End Try

    End Sub

#End Region

#Region "指定一覧の管理とExit時の管理・動作"

    Private Sub dgList_Sorted(sender As Object, e As System.EventArgs) Handles dgList.Sorted

        '見切り発車状態での対策
        Call ReSetAppointRow()

    End Sub

    Private Sub DelAppointList(ByVal id As String)

        ' Removes the first entry equal to id. The method returns right after RemoveAt, because
        ' changing an ArrayList makes its enumerator throw on the next step.
        Dim jcnt As Integer = 0
        For Each mon As String In _dgAppointIdList

            If mon = id Then
                '該当アイテムあったら消すよ、おわり。じゃなかったら、次の処理（削除済）
                _dgAppointIdList.RemoveAt(jcnt)
                Exit Sub
            End If
            jcnt += 1
        Next

    End Sub

#End Region

#Region "初期処理"

    Private Sub SetTableFill()
        Try
            ' Fills the current table instance. The appoint column is added once per table
            ' instance, so the table replaced in btnDBManager_Click gets it again. Errors are
            ' rethrown to the caller.
            _dataAdapter.Fill(_dataTable)

            If _dataTable.Columns.Contains("appoint") = False Then
                Dim data As DataColumn = New DataColumn("appoint", Type.GetType("System.Boolean"))

                data.DefaultValue = False
                data.ReadOnly = False

                _dataTable.Columns.Add(data)
                ' The new column adds no row changes, so the next adapter Update has nothing to
                ' write from this step.
                _dataTable.AcceptChanges()   '更新の必要なし（変更が存在しない）を設定する

                ' Binds grid column 12 to the new column so that the picks live in the table's
                ' rows.
                dgList.Columns(12).DataPropertyName = "appoint"
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub   '初期表示関連

    Private Sub InitCellFormat()

        ' Uses dgList.DefaultCellStyle.Font, so this must run after the grid exists; Load calls it
        ' before the first fill.
        _Cell0Style_Run = New DataGridViewCellStyle()
        _Cell0Style_Run.ForeColor = Color.LightGreen
        _Cell0Style_Run.SelectionForeColor = Color.LightGreen
        _Cell0Style_Run.BackColor = Color.LightGreen
        _Cell0Style_Run.SelectionBackColor = Color.LightGreen
        _Cell0Style_Run.Alignment = DataGridViewContentAlignment.MiddleCenter

        _Cell0Style_Idle = New DataGridViewCellStyle()
        _Cell0Style_Idle.ForeColor = Color.LightPink
        _Cell0Style_Idle.SelectionForeColor = Color.LightPink
        _Cell0Style_Idle.BackColor = Color.LightPink
        _Cell0Style_Idle.SelectionBackColor = Color.LightPink
        _Cell0Style_Idle.Alignment = DataGridViewContentAlignment.MiddleCenter

        _Cell2Style_APO = New DataGridViewCellStyle()
        _Cell2Style_APO.ForeColor = Color.Black
        _Cell2Style_APO.BackColor = Color.SkyBlue
        _Cell2Style_APO.SelectionBackColor = Color.SkyBlue
        _Cell2Style_APO.Font = dgList.DefaultCellStyle.Font
        _Cell2Style_APO.WrapMode = DataGridViewTriState.False       '改行禁止
        _Cell2Style_APO.Alignment = DataGridViewContentAlignment.MiddleLeft

        _Cell2Style_DEF = New DataGridViewCellStyle()
        _Cell2Style_DEF.ForeColor = Color.Black
        _Cell2Style_DEF.BackColor = Color.White
        _Cell2Style_DEF.SelectionBackColor = Color.White
        _Cell2Style_DEF.Font = dgList.DefaultCellStyle.Font
        _Cell2Style_DEF.WrapMode = DataGridViewTriState.False       '改行禁止
        _Cell2Style_DEF.Alignment = DataGridViewContentAlignment.MiddleLeft

        _Cell2Style_ALT = New DataGridViewCellStyle()
        _Cell2Style_ALT.ForeColor = Color.Black
        _Cell2Style_ALT.BackColor = Color.White
        _Cell2Style_ALT.SelectionBackColor = Color.FromArgb(224, 224, 224)
        _Cell2Style_ALT.Font = dgList.DefaultCellStyle.Font
        _Cell2Style_ALT.WrapMode = DataGridViewTriState.False       '改行禁止
        _Cell2Style_ALT.Alignment = DataGridViewContentAlignment.MiddleLeft

        _Cell12Style_ON = New DataGridViewCellStyle()
        _Cell12Style_ON.ForeColor = Color.Black
        _Cell12Style_ON.BackColor = Color.SkyBlue
        _Cell12Style_ON.SelectionBackColor = Color.SkyBlue
        _Cell12Style_ON.Font = dgList.DefaultCellStyle.Font
        _Cell12Style_ON.Alignment = DataGridViewContentAlignment.MiddleCenter

        _Cell12Style_OFF = New DataGridViewCellStyle()
        _Cell12Style_OFF.ForeColor = Color.Black
        _Cell12Style_OFF.BackColor = Color.White
        _Cell12Style_OFF.SelectionBackColor = Color.White
        _Cell12Style_OFF.Alignment = DataGridViewContentAlignment.MiddleCenter

        _AppointRowStyle = New DataGridViewCellStyle()
        _AppointRowStyle.BackColor = Color.SkyBlue
        _DefaultRowStyle = New DataGridViewCellStyle()
        _DefaultRowStyle.BackColor = Color.White

        ' The start, delete and copy button cells each keep their own colour, which
        ' CellValueChanged puts back after a row's style changes.
        _DefaultStartCellStyle = New DataGridViewCellStyle()
        _DefaultStartCellStyle.BackColor = Color.FromArgb(192, 255, 192)
        _DefaultDelCellStyle = New DataGridViewCellStyle()
        _DefaultDelCellStyle.BackColor = Color.FromArgb(255, 192, 192)
        _DefaultCopyCellStyle = New DataGridViewCellStyle()
        _DefaultCopyCellStyle.BackColor = Color.FromArgb(192, 192, 255)


    End Sub

#End Region

    Private Sub dgList_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgList.DataError
        ' Cancelling keeps the grid from showing its default error dialog when a cell value cannot
        ' be formatted or parsed.
        e.Cancel = True
    End Sub
End Class
