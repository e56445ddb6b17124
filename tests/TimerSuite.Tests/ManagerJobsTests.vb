' Tests of the manager's jobs (TimerManager) through F_Main and its dialogs, then the rules
' they rest on (ID gap search, 250 and 999 caps, arrangement steps, appoint list, restore's version
' check), each in a copy of the run folder with an emptied database. Windows of this process stand in
' for timers, recording what the manager sends; a few tests start real timer processes, ended after.
Imports System.Data.SqlServerCe
Imports System.Data.SqlTypes
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports GarvaNex.Common
Imports Mgr = TimerManager

''' <summary>
''' xUnit makes a new instance for each test, so every test gets its own folder copy from the
''' constructor and its own cleanup in Dispose. _ui and _fakes stay Nothing in tests that do not set
''' them, and Dispose checks for that.
''' </summary>
Public Class ManagerJobsTests
    Implements IDisposable

    ''' <summary>
    ''' These reflection flags are used throughout to reach the manager's private and shared fields,
    ''' properties and methods.
    ''' </summary>
    Private Const AnyMember As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic
    ''' <summary>
    ''' The folder name is unique per instance, so tests never share a database copy.
    ''' </summary>
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "mgrjobs_" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' The AppDomain's DataDirectory and the working directory from before the test; Dispose puts
    ''' both back.
    ''' </summary>
    Private ReadOnly _oldDataDirectory As Object = AppDomain.CurrentDomain.GetData("DataDirectory")
    Private ReadOnly _oldCwd As String = Environment.CurrentDirectory
    Private ReadOnly _cs As String = "Data Source=|DataDirectory|\Data\DB_Timer.sdf"
    Private _ui As Session
    Private _fakes As FakeTimers

    Public Sub New()
        ' The run folder four levels above the test binaries. Only its top level and its Data and
        ' Media folders are copied, no deeper folders.
        Dim run As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../run")
        For Each sub_ As String In {"", "Data", "Media"}
            Directory.CreateDirectory(Path.Combine(_dir, sub_))
            For Each f As String In Directory.GetFiles(Path.Combine(run, sub_))
                File.Copy(f, Path.Combine(_dir, sub_, Path.GetFileName(f)))
            Next
        Next
        ' This is set before the first Exec, since _cs and the manager's own connection strings
        ' resolve |DataDirectory| from it.
        AppDomain.CurrentDomain.SetData("DataDirectory", _dir)
        ' Relative paths the manager uses, such as readme.txt and the startup shortcut, then land
        ' in the copy.
        Environment.CurrentDirectory = _dir
        ' Both tables are emptied so each test adds only the rows it needs; System is kept for the
        ' restore version check.
        Exec("DELETE FROM Main")
        Exec("DELETE FROM Media")
        ' These settings are set in memory on the manager's settings object before the manager
        ' starts: no readme dialog, windows synced, no startup shortcut, no backup on exit, and an
        ' empty backup path that the DB manager test checks.
        For Each s As KeyValuePair(Of String, Object) In New Dictionary(Of String, Object) From {
                {"IsShowReadme", False}, {"IsSyncWindow", True}, {"IsUseStartUp", False}, {"IsAutoBackUp", False}, {"BackupPathString", ""}}
            Settings(s.Key) = s.Value
        Next
    End Sub

    ''' <summary>
    ''' Order matters here. The manager is closed first, so its timers get CLOSE; then the fake
    ''' windows' thread ends; the working directory is put back before the folder can be deleted.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If _ui IsNot Nothing Then _ui.Close()
        If _fakes IsNot Nothing Then _fakes.Dispose()
        Environment.CurrentDirectory = _oldCwd
        ' The timer and explorer processes started from this folder.
        For Each p As String In Directory.GetDirectories("/proc").Select(AddressOf Path.GetFileName).Where(Function(d) d.All(AddressOf Char.IsDigit) AndAlso d <> OwnPid.ToString())
            Try
                Dim buf(4095) As Byte
                ' readlink gives the byte count without a terminating zero, or -1 on failure, so
                ' the path is read only when n > 0. A process that is gone or cannot be read is
                ' passed over by the empty Catch.
                Dim n As Integer = readlink("/proc/" & p & "/cwd", buf, New IntPtr(buf.Length)).ToInt32()
                If n > 0 AndAlso Text.Encoding.UTF8.GetString(buf, 0, n).StartsWith(_dir) Then Process.GetProcessById(CInt(p)).Kill()
            Catch ex As Exception
            End Try
        Next
        AppDomain.CurrentDomain.SetData("DataDirectory", _oldDataDirectory)
        ' A short pause lets the killed processes release their files before the recursive delete.
        Thread.Sleep(300)
        Directory.Delete(_dir, True)
    End Sub

    ''' <summary>
    ''' This is libc's readlink; its size argument and result are size_t and ssize_t, hence IntPtr.
    ''' </summary>
    <Runtime.InteropServices.DllImport("libc")>
    Private Shared Function readlink(ByVal path As String, ByVal buf As Byte(), ByVal size As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' The manager's My.MySettings.Default, found by name through reflection. Values written here
    ''' are the ones the manager reads in this same process.
    ''' </summary>
    Private Shared ReadOnly Property Settings As Configuration.ApplicationSettingsBase
        Get
            Return CType(GetType(Mgr.F_Main).Assembly.GetType("TimerManager.My.MySettings").GetProperty("Default").GetValue(Nothing), Configuration.ApplicationSettingsBase)
        End Get
    End Property

    Private Function Exec(ByVal sql As String, ByVal ParamArray args As Object()) As Integer
        Return ExecIn(_cs, sql, args)
    End Function

    ' sql with its values as @p0, @p1 ...
    Private Shared Function Command(ByVal cn As SqlCeConnection, ByVal sql As String, ByVal args As Object()) As SqlCeCommand
        ' Each value is bound by position, so the SQL must name @p0 for args(0), @p1 for args(1),
        ' and so on.
        Dim cmd As New SqlCeCommand(sql, cn)
        For i As Integer = 0 To args.Length - 1
            cmd.Parameters.Add(New SqlCeParameter With {.ParameterName = "@p" & i, .Value = args(i)})
        Next
        Return cmd
    End Function

    ''' <summary>
    ''' Opens its own connection for each call, so it also serves the backup file's connection
    ''' string in the DB manager test.
    ''' </summary>
    Private Shared Function ExecIn(ByVal cs As String, ByVal sql As String, ByVal ParamArray args As Object()) As Integer
        Using cn As New SqlCeConnection(cs), cmd As SqlCeCommand = Command(cn, sql, args)
            cn.Open()
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    Private Function Query(ByVal sql As String, ByVal ParamArray args As Object()) As DataTable
        Dim t As New DataTable
        ' The adapter's Fill opens and closes the connection itself, so no Open call is needed.
        Using cn As New SqlCeConnection(_cs), cmd As SqlCeCommand = Command(cn, sql, args), da As New SqlCeDataAdapter(cmd)
            da.Fill(t)
        End Using
        Return t
    End Function

    ' A Main row; pid nonzero marks a timer whose window was started.
    Private Sub AddTimer(ByVal id As Integer, ByVal name As String, Optional ByVal isUse As Boolean = False, Optional ByVal unit As Integer = 1,
                         Optional ByVal start As Date = Nothing, Optional ByVal pid As Integer = 0)
        ' A start left at Nothing (Date.MinValue) means Now. TimerValue is fixed at 5 and the
        ' place at 10, 20, and the ID is written with three digits, so 7 becomes "007".
        Exec("INSERT INTO Main (ID, IsUse, Name, Unit, TimerValue, StartTime, processid, xlocation, ylocation) VALUES (@p0, @p1, @p2, @p3, 5, @p4, @p5, 10, 20)",
             id.ToString("000"), isUse, name, unit, If(start = Nothing, Now, start), pid)
    End Sub

    ' Rows 000 to count-1 named prefix & ID, in one transaction.
    Private Sub AddMany(ByVal count As Integer, Optional ByVal prefix As String = "t")
        Using cn As New SqlCeConnection(_cs)
            cn.Open()
            ' All inserts share one transaction, committed once after the loop. An exception
            ' before Commit disposes the transaction uncommitted, so no row from the batch is
            ' kept.
            Using trn As SqlCeTransaction = cn.BeginTransaction()
                For i As Integer = 0 To count - 1
                    ' Each row gets IsUse 'False', Unit 1, TimerValue 5, processid 0 and place 0,
                    ' 0. Names run prefix000, prefix001 and so on, matching the IDs.
                    Using cmd As SqlCeCommand = Command(cn, "INSERT INTO Main (ID, IsUse, Name, Unit, TimerValue, StartTime, processid, xlocation, ylocation) VALUES (@p0, 'False', @p1, 1, 5, @p2, 0, 0, 0)",
                                                        {i.ToString("000"), prefix & i.ToString("000"), Now})
                        cmd.Transaction = trn
                        cmd.ExecuteNonQuery()
                    End Using
                Next
                trn.Commit()
            End Using
        End Using
    End Sub

    Private Sub AddMedia(ByVal id As Integer, ByVal path As String)
        ' A Media row for a timer ID, with repeat and use on and volume 100.
        Exec("INSERT INTO Media (ID, mediapath, isautorepeat, volume, issystemsound, isuse) VALUES (@p0, @p1, 'True', 100, 'False', 'True')", id.ToString("000"), path)
    End Sub

    Private Function Names() As String
        ' Gives the names in ID order joined by commas, or "" when Main is empty.
        Return String.Join(",", From r As DataRow In Query("SELECT Name FROM Main ORDER BY ID").Rows Select CStr(r(0)))
    End Function

    Private Shared Function Member(ByVal o As Object, ByVal name As String) As Object
        ' A property is tried first, then a field; a name that is neither ends in a
        ' NullReferenceException.
        Dim p As PropertyInfo = o.GetType().GetProperty(name, AnyMember)
        If p IsNot Nothing Then Return p.GetValue(o)
        Return o.GetType().GetField(name, AnyMember).GetValue(o)
    End Function

    Private Shared Function Run(ByVal o As Object, ByVal name As String, ByVal ParamArray args As Object()) As Object
        ' The method is looked up by name alone, so this works only for methods with a single
        ' overload.
        Return o.GetType().GetMethod(name, AnyMember).Invoke(o, args)
    End Function

    Private Shared Function Ctl(Of T As Control)(ByVal f As Control, ByVal name As String) As T
        ' Searches nested controls and takes the first match; a missing name throws
        ' IndexOutOfRangeException.
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    ' As a mouse click: the button takes the focus (the control left is validated), then clicks.
    Private Shared Sub Click(ByVal f As Control, ByVal name As String)
        Dim b As Button = Ctl(Of Button)(f, name)
        b.Focus()
        b.PerformClick()
    End Sub

    ''' <summary>
    ''' Polls every 100 ms and gives False at the time limit instead of throwing, so each caller
    ''' decides whether a timeout fails the test.
    ''' </summary>
    Private Shared Function WaitFor(ByVal cond As Func(Of Boolean), Optional ByVal seconds As Integer = 20) As Boolean
        Dim limit As Date = Now.AddSeconds(seconds)
        Do Until cond()
            If Now > limit Then Return False
            Thread.Sleep(100)
        Loop
        Return True
    End Function

    Private Shared Function Found(ByVal title As String) As Boolean
        ' FindWindow matches the exact title across processes, so it sees both the fake windows
        ' and real timer windows.
        Return C_ProcMessage.FindWindow(vbNullString, title) <> 0
    End Function

    ' The manager started as M_Main.Main starts it, on a UI thread of its own. A timer there answers
    ' each message box Answer (or OK) and hands every other new window once to OnDialog; the test thread
    ' acts on the form through Ui.
    Private NotInheritable Class Session
        ''' <summary>
        ''' Set by Tick once the form exists and its audit worker is busy, which is when the tests
        ''' may act on it.
        ''' </summary>
        Public Main As Mgr.F_Main
        Public Ended As Boolean
        ''' <summary>
        ''' Holds the texts of answered boxes. It is filled on the manager's thread and read on the
        ''' test thread, hence the locks.
        ''' </summary>
        Public ReadOnly Boxes As New List(Of String)
        ''' <summary>
        ''' The button text pressed in message boxes; OK is pressed when a box does not offer this
        ''' text.
        ''' </summary>
        Public Answer As String = "Yes"
        Public OnDialog As Action(Of Form) = Sub(f)
                                               End Sub
        ''' <summary>
        ''' Forms already handled. Only Tick touches this set, on the manager's thread.
        ''' </summary>
        Private ReadOnly _seen As New HashSet(Of Form)
        Private ReadOnly _thread As Thread

        Public Sub New()
            _thread = New Thread(Sub()
                                     ' AutoInstall is turned off so that creating controls does
                                     ' not replace the ThreadContext set below; it is restored
                                     ' when Main returns.
                                     Dim autoInstall As Boolean = WindowsFormsSynchronizationContext.AutoInstall
                                     WindowsFormsSynchronizationContext.AutoInstall = False
                                     ' A control whose handle belongs to this thread;
                                     ' ThreadContext posts through it.
                                     Dim poster As New Control
                                     poster.CreateControl()
                                     SynchronizationContext.SetSynchronizationContext(New ThreadContext(poster))
                                     ' The timer is created on this thread before Main runs, so
                                     ' its Tick fires inside the manager's message loops,
                                     ' including those of modal dialogs.
                                     Using t As New System.Windows.Forms.Timer With {.Interval = 150}
                                         AddHandler t.Tick, AddressOf Tick
                                         t.Start()
                                         ' M_Main.Main is found and run by reflection with an
                                         ' empty argument array, as a plain start.
                                         GetType(Mgr.F_Main).Assembly.GetType("TimerManager.M_Main").GetMethod("Main", AnyMember).Invoke(Nothing, {New String() {}})
                                     End Using
                                     WindowsFormsSynchronizationContext.AutoInstall = autoInstall
                                     Ended = True
                                 End Sub)
            _thread.SetApartmentState(ApartmentState.STA)
            ' A background thread, so a manager that never ends does not keep the test process
            ' alive.
            _thread.IsBackground = True
            _thread.Start()
            ' Returns once the form is ready or once Main has returned; in the latter case Main
            ' stays Nothing.
            Assert.True(WaitFor(Function() Main IsNot Nothing OrElse Ended, 90), "the manager did not start")
        End Sub

        Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
            ' Loops over a copy of the open forms, since answering and closing change the
            ' collection.
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                If TypeOf f Is Mgr.F_Main Then
                    ' The form counts as ready only when bgwAudit is busy; until then later ticks
                    ' check again.
                    If Main Is Nothing AndAlso CType(Member(f, "bgwAudit"), ComponentModel.BackgroundWorker).IsBusy Then Main = CType(f, Mgr.F_Main)
                ElseIf f.GetType().Name.Contains("MessageBox") Then
                    Dim b As Button = f.Controls.OfType(Of Button)().FirstOrDefault(Function(c) c.Text = Answer OrElse c.Text = "OK")
                    ' A box without the wanted button is left for a later tick, and a box already
                    ' answered is not pressed twice.
                    If b Is Nothing OrElse Not _seen.Add(f) Then Continue For
                    SyncLock Boxes
                        ' The box text is read from its private msgbox_text field and stored after
                        ' the box's title.
                        Boxes.Add(f.Text & ": " & CStr(f.GetType().GetField("msgbox_text", AnyMember).GetValue(f)))
                    End SyncLock
                    ' The click is posted so that it runs after Tick returns, inside the box's own
                    ' loop.
                    f.BeginInvoke(New MethodInvoker(AddressOf b.PerformClick))
                ElseIf Not _seen.Add(f) Then
                ElseIf TypeOf f Is Mgr.F_AutoCloseMessage Then
                    SyncLock Boxes
                        Boxes.Add("auto: " & Ctl(Of Label)(f, "lblMessage").Text)
                    End SyncLock
                    ' Auto-closing messages are recorded under "auto:" and closed at once rather
                    ' than waited for.
                    f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
                Else
                    Dim form As Form = f
                    ' The form is handed to OnDialog through a post, so a dialog the handler opens
                    ' runs its own loop while Tick keeps firing.
                    f.BeginInvoke(New MethodInvoker(Sub() OnDialog(form)))
                End If
            Next
        End Sub

        ' Runs what on the manager's thread (message boxes it shows are answered meanwhile).
        Public Sub Ui(ByVal what As Action(Of Mgr.F_Main))
            ' Wraps the action as a function so that both overloads share one path.
            Ui(Function(f)
                   what(f)
                   Return 0
               End Function)
        End Sub

        Public Function Ui(Of T)(ByVal what As Func(Of Mgr.F_Main, T)) As T
            ' BeginInvoke is used rather than Invoke so that the wait has a limit. While what
            ' runs, any modal dialog it opens is served by Tick and OnDialog.
            Dim r As IAsyncResult = Main.BeginInvoke(New Func(Of T)(Function() what(Main)))
            ' The 120-second limit turns a hung dialog into a failed test instead of a hang.
            Assert.True(r.AsyncWaitHandle.WaitOne(120000), "the manager's thread did not answer")
            Return CType(Main.EndInvoke(r), T)
        End Function

        Public Function BoxText() As String
            SyncLock Boxes
                Return String.Join(" | ", Boxes)
            End SyncLock
        End Function

        ' Presses the grid's cell (column name, row index) as a mouse click does.
        Public Sub ClickCell(ByVal column As String, ByVal row As Integer)
            Ui(Sub(f)
                   Dim g As DataGridView = Ctl(Of DataGridView)(f, "dgList")
                   ' CurrentCell is set first, as a click would make the cell current before the
                   ' grid's handlers run.
                   g.CurrentCell = g.Rows(row).Cells(column)
                   Dim r As Rectangle = g.GetCellDisplayRectangle(g.Columns(column).Index, row, False)
                   ' An empty rectangle means the row is scrolled out of view, so there is no
                   ' point to click.
                   Assert.False(r.IsEmpty, "cell not shown")
                   Dim e As New MouseEventArgs(MouseButtons.Left, 1, r.X + r.Width \ 2, r.Y + r.Height \ 2, 0)
                   ' The grid's protected mouse handlers are called by reflection at the cell's
                   ' centre, in the order a real click raises them.
                   Run(g, "OnMouseDown", e)
                   Run(g, "OnMouseUp", e)
                   Run(g, "OnMouseClick", e)
               End Sub)
        End Sub

        ' Clicks the cell (column name, row index) as a user does: the pointer through the X server (xdotool).
        Public Sub MouseClickCell(ByVal column As String, ByVal row As Integer)
            Dim p As Point = Ui(Function(f)
                                    Dim g As DataGridView = Ctl(Of DataGridView)(f, "dgList")
                                    Dim r As Rectangle = g.GetCellDisplayRectangle(g.Columns(column).Index, row, False)
                                    ' The cell's centre is turned into screen coordinates on the
                                    ' manager's thread.
                                    Return g.PointToScreen(New Point(r.X + r.Width \ 2, r.Y + r.Height \ 2))
                                End Function)
            ' xdotool moves the real pointer (--sync waits for the move) and clicks. The grid
            ' handles that click later on its own thread, so callers wait for its effect with
            ' WaitFor.
            Process.Start(New ProcessStartInfo("xdotool", "mousemove --sync " & p.X & " " & p.Y & " click 1") With {.UseShellExecute = False}).WaitForExit()
        End Sub

        ' The 3-second reload, run now.
        Public Sub Refresh()
            ' RefreshTable is called directly instead of waiting for the timer.
            Ui(Sub(f) Run(f, "RefreshTable"))
        End Sub

        Public Function GridNames() As String
            ' Column 2 holds the timer name.
            Return Ui(Function(f) String.Join(",", From r As DataGridViewRow In Ctl(Of DataGridView)(f, "dgList").Rows Select CStr(r.Cells(2).Value)))
        End Function

        ' The checked rows' names / the appoint ID list's size / the checked count.
        Public Function Checked() As String
            ' Column 12 is the check. The result reads "names/list size/count", for example
            ' "Ｃ/1/1" with one check and "/0/0" with none.
            Return Ui(Function(f) String.Join(",", From r As DataGridViewRow In Ctl(Of DataGridView)(f, "dgList").Rows
                                                   Where C_ValueConverter.Null2Bool(r.Cells(12).Value) Select CStr(r.Cells(2).Value)) _
                                  & "/" & CType(Member(f, "_dgAppointIdList"), ArrayList).Count & "/" & CInt(Member(f, "_dgAppointCnt")))
        End Function

        ' Presses 終了 (X) and waits for M_Main.Main to return.
        Public Sub [Exit]()
            ' The click is posted rather than run through Ui, since 終了 ends the message loop and
            ' the wait would not get its answer.
            Main.BeginInvoke(New MethodInvoker(AddressOf Ctl(Of Button)(Main, "btnExit").PerformClick))
            Assert.True(WaitFor(Function() Ended, 30), "the manager did not end")
        End Sub

        Public Sub Close()
            ' Skipped when the manager has already ended or never became ready. A failure to post,
            ' as when the form is gone, is ignored.
            If Not Ended AndAlso Main IsNot Nothing Then
                Try
                    Main.BeginInvoke(New MethodInvoker(Sub()
                                                           Main.Close()
                                                           ' ExitThread ends the message loop that M_Main.Main
                                                           ' runs, so the thread can finish.
                                                           Application.ExitThread()
                                                       End Sub))
                Catch ex As Exception
                End Try
            End If
            ' Runs even when nothing was posted, so a thread that is still stuck fails the test
            ' after 60 seconds.
            Assert.True(_thread.Join(60000), "the manager's thread did not end")
        End Sub
    End Class

    ' Mono's WindowsFormsSynchronizationContext posts to the thread of the first control it made, in
    ' this test process not the manager's; its BackgroundWorker events (DL_CopyProgress) are posted
    ' to the manager's own thread through this one.
    Private NotInheritable Class ThreadContext
        Inherits SynchronizationContext
        Private ReadOnly _poster As Control

        Public Sub New(ByVal poster As Control)
            _poster = poster
        End Sub

        Public Overrides Sub Post(ByVal d As SendOrPostCallback, ByVal state As Object)
            ' Post is asynchronous through BeginInvoke; Send blocks through Invoke until the
            ' callback has run on the manager's thread.
            _poster.BeginInvoke(d, state)
        End Sub

        Public Overrides Sub Send(ByVal d As SendOrPostCallback, ByVal state As Object)
            _poster.Invoke(d, state)
        End Sub

        Public Overrides Function CreateCopy() As SynchronizationContext
            ' The context holds only the control, so one instance serves as every copy.
            Return Me
        End Function
    End Class

    ' Windows titled like timers, on a UI thread of their own, that keep the commands (WM_COPYDATA)
    ' the manager sends them.
    Private NotInheritable Class FakeTimers
        Implements IDisposable
        ''' <summary>
        ''' One list per window title. It is made before the thread starts and shared with that
        ''' window's Receiver, so locking either one locks the same list.
        ''' </summary>
        Private ReadOnly _got As New Dictionary(Of String, List(Of String))
        Private ReadOnly _forms As New List(Of Form)
        Private _stop As Boolean
        Private ReadOnly _thread As Thread

        Private Class Receiver
            Inherits Form
            Public Got As List(Of String)
            Protected Overrides Sub WndProc(ByRef m As Message)
                ' &H4A is WM_COPYDATA. Its lParam is marshalled into COPYDATASTRUCT and the lpData
                ' string is kept; the message still goes on to the base handler.
                If m.Msg = &H4A Then
                    SyncLock Got
                        Got.Add(CType(m.GetLParam(GetType(C_ProcMessage.COPYDATASTRUCT)), C_ProcMessage.COPYDATASTRUCT).lpData)
                    End SyncLock
                End If
                MyBase.WndProc(m)
            End Sub
        End Class

        Public Sub New(ByVal ParamArray names As String())
            For Each n As String In names
                _got(n) = New List(Of String)
            Next
            _thread = New Thread(Sub()
                                     For Each n As String In names
                                         ' The windows are small, kept off the taskbar and placed
                                         ' near the lower right; they only need their titles to be
                                         ' found.
                                         Dim f As New Receiver With {.Text = n, .Got = _got(n), .ShowInTaskbar = False, .StartPosition = FormStartPosition.Manual,
                                                                    .Location = New Point(1100, 900), .Size = New Size(100, 40)}
                                         f.Show()
                                         SyncLock _forms
                                             _forms.Add(f)
                                         End SyncLock
                                     Next
                                     ' DoEvents every 20 ms pumps the windows' messages until
                                     ' Dispose sets _stop. The forms are then disposed on this
                                     ' same thread.
                                     Do Until _stop
                                         Application.DoEvents()
                                         Thread.Sleep(20)
                                     Loop
                                     _forms.ForEach(Sub(f) f.Dispose())
                                 End Sub)
            _thread.SetApartmentState(ApartmentState.STA)
            _thread.IsBackground = True
            _thread.Start()
            ' Waits until every title can be found, so the manager sees all the windows when it
            ' starts.
            Assert.True(WaitFor(Function() names.All(AddressOf Found)), "stand-in windows missing")
        End Sub

        ' The commands name received, waiting up to 5 s for count of them.
        Public Function Got(ByVal name As String, Optional ByVal count As Integer = 0) As String
            ' With the default count of 0 this returns at once, which is how tests check that
            ' nothing arrived. Otherwise it waits up to 5 seconds and returns whatever arrived, so
            ' a short list fails on the comparison.
            WaitFor(Function()
                        SyncLock _got(name)
                            Return _got(name).Count >= count
                        End SyncLock
                    End Function, 5)
            SyncLock _got(name)
                Return String.Join(",", _got(name))
            End SyncLock
        End Function

        Public Sub Clear()
            ' Empties every window's list between the steps of a test that reuses the windows.
            For Each l As List(Of String) In _got.Values
                SyncLock l
                    l.Clear()
                End SyncLock
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' The thread sees _stop on its next round, disposes the forms and ends; Join waits up
            ' to 60 seconds.
            _stop = True
            Assert.True(_thread.Join(60000), "the stand-in windows' thread did not end")
        End Sub
    End Class

    ''' <summary>
    ''' Stored as processid, this makes a row look like a timer whose process exists, since this
    ''' process is alive.
    ''' </summary>
    Private Shared ReadOnly OwnPid As Integer = Process.GetCurrentProcess().Id

    ' Rows for the names with a process ID, their windows stood in for, and the manager started.
    Private Sub StartWithFakes(ByVal ParamArray names As String())
        ' IDs follow the order of names, starting from 000.
        For i As Integer = 0 To names.Length - 1
            AddTimer(i, names(i), pid:=OwnPid)
        Next
        ' The windows are made before the manager, so they already exist when it starts.
        _fakes = New FakeTimers(names)
        _ui = New Session()
    End Sub

    ' Marks rows counting once the manager runs (at its start it would restart them) and reloads.
    Private Sub SetRunning(ByVal ParamArray names As String())
        For Each n As String In names
            Exec("UPDATE Main SET IsUse='True' WHERE Name=@p0", n)
        Next
        _ui.Refresh()
    End Sub

    <Fact>
    Public Sub List_StateColoursUnitAndKeepTimeTexts_Counts()
        ' Unit 0 shows 時間 and unit 1 shows 分. The two unit-2 rows hold a StartTime just above the
        ' smallest and just below the largest SqlDateTime; the grid shows them as a remaining keep
        ' time and a paused one.
        AddTimer(0, "時間単位", unit:=0)
        AddTimer(1, "分単位", unit:=1)
        AddTimer(2, "持ち時間", unit:=2, start:=SqlDateTime.MinValue.Value.AddSeconds(90))
        AddTimer(3, "ポーズ", unit:=2, start:=SqlDateTime.MaxValue.Value.AddSeconds(-90))
        _ui = New Session()
        ' Only 001 is marked running, and only after the start, so the manager does not start it
        ' itself. lblActNum turning to 1 shows that a reload saw the change within 10 seconds.
        Exec("UPDATE Main SET IsUse='True' WHERE ID='001'")
        Assert.True(WaitFor(Function() _ui.Ui(Function(f) Ctl(Of Label)(f, "lblActNum").Text) = "1", 10), "not reloaded")
        Assert.Equal("4", _ui.Ui(Function(f) Ctl(Of Label)(f, "lblTimerCnt").Text))
        ' The state colour as painted: the left edge of the state cell.
        Dim cells As String = _ui.Ui(Function(f)
                                         Dim g As DataGridView = Ctl(Of DataGridView)(f, "dgList")
                                         Using b As New Bitmap(g.Width, g.Height)
                                             ' The grid is drawn into a bitmap so the test reads
                                             ' the colour actually painted, not a property.
                                             g.DrawToBitmap(b, New Rectangle(0, 0, g.Width, g.Height))
                                             Return String.Join(",", From r As Integer In Enumerable.Range(0, 4)
                                                                     Let c = g.GetCellDisplayRectangle(0, r, False)
                                                                     Let p = b.GetPixel(c.X + 3, c.Y + c.Height \ 2).ToArgb()
                                                                     Select {Color.LightPink, Color.LightGreen}.FirstOrDefault(Function(k) k.ToArgb() = p).Name & " " & CStr(g.Rows(r).Cells(4).FormattedValue) & If(r >= 2, " " & CStr(g.Rows(r).Cells(5).FormattedValue), ""))
                                         End Using
                                     End Function)
        ' Only the running row, 001, is green.
        Assert.Equal("LightPink 時間,LightGreen 分,LightPink 秒 残り持ち時間,LightPink 秒 残り持ち時間(P)", cells)
    End Sub

    <Fact>
    Public Sub Add_CountConvertedValueKeepTimeNamingAlarm_DuplicateRefused()
        _ui = New Session()
        Dim seen As New List(Of String)
        Dim round As Integer = 0
        _ui.OnDialog = Sub(f)
                           If TypeOf f Is Mgr.DL_Convert Then            '1時間30分 → 90 (分)
                               Ctl(Of NumericUpDown)(f, "nudH").Value = 1
                               Ctl(Of NumericUpDown)(f, "nudM").Value = 30
                               Click(f, "btnBlanch2Full")
                               Click(f, "OK_Button")
                           ElseIf TypeOf f Is Mgr.DL_Media Then
                               Ctl(Of CheckBox)(f, "cbxIsUse").Checked = True
                               Ctl(Of RadioButton)(f, "rdoUsr").Checked = True
                               Ctl(Of TextBox)(f, "txtPath").Text = "alarm.wav"
                               Click(f, "OK_Button")
                           ElseIf TypeOf f Is Mgr.DL_CopyTimer AndAlso round = 0 Then
                               round = 1
                               ' lblMode reads 追加 when the dialog is opened by btnRunTimer.
                               seen.Add(Ctl(Of Label)(f, "lblMode").Text)
                               Ctl(Of NumericUpDown)(f, "nudMakeNum").Value = 3
                               ' btnConvert opens DL_Convert, served above as a dialog of its own.
                               ' Afterwards nudTimer holds 90 with minutes selected, as recorded
                               ' here.
                               Click(f, "btnConvert")
                               seen.Add(Ctl(Of NumericUpDown)(f, "nudTimer").Value & If(Ctl(Of RadioButton)(f, "rdoM").Checked, "分", "?"))
                               Ctl(Of RadioButton)(f, "rdoKeepTime").Checked = True
                               Ctl(Of TextBox)(f, "txtFirstName").Text = "お茶"
                               ' With cbxOnly1 cleared, the three timers are named お茶_001 to
                               ' お茶_003.
                               Ctl(Of CheckBox)(f, "cbxOnly1").Checked = False
                               ' btnAlarmSet opens DL_Media, served above, which sets alarm.wav.
                               Click(f, "btnAlarmSet")
                               Click(f, "OK_Button")
                           ElseIf TypeOf f Is Mgr.DL_CopyTimer Then       '同名は登録できない
                               Ctl(Of TextBox)(f, "txtFirstName").Text = "お茶"
                               Ctl(Of NumericUpDown)(f, "nudMakeNum").Value = 2
                               Click(f, "OK_Button")
                               ' Both OK presses are refused: two copies of お茶 might collide, and
                               ' お茶_002 already exists. The dialog is still visible after the
                               ' second press.
                               Ctl(Of TextBox)(f, "txtFirstName").Text = "お茶_002"
                               Ctl(Of NumericUpDown)(f, "nudMakeNum").Value = 1
                               Click(f, "OK_Button")
                               seen.Add(If(f.Visible, "open", "closed"))
                               Click(f, "Cancel_Button")
                           End If
                       End Sub
        ' The manager's left and bottom edges, where the new windows are placed.
        Dim mgrAt As Point = _ui.Ui(Function(f) New Point(f.Left, f.Bottom))
        _ui.Ui(Sub(f) Click(f, "btnRunTimer"))
        Assert.Equal("追加,90分", String.Join(",", seen))
        Assert.Equal("お茶_001,お茶_002,お茶_003", Names())
        Dim rows As DataTable = Query("SELECT * FROM Main ORDER BY ID")
        For i As Integer = 0 To 2
            ' Each row has Unit 2, TimerValue 90 × 60 = 5400 and a StartTime of the smallest
            ' SqlDateTime plus 5400 s. None has a process, and x steps by 173 from the manager's
            ' left: +0, +173, +346.
            Assert.Equal({i.ToString("000"), "False", "2", "5400", SqlDateTime.MinValue.Value.AddSeconds(5400).ToString(), "0", (mgrAt.X + 173 * i).ToString(), mgrAt.Y.ToString()},
                         (From c In {"ID", "IsUse", "Unit", "TimerValue", "StartTime", "processid", "xlocation", "ylocation"} Select CStr(rows.Rows(i)(c))).ToArray())
        Next
        ' Only row 000 has the alarm, and nothing was started.
        Assert.Equal("000 alarm.wav True", String.Join(",", From r As DataRow In Query("SELECT * FROM Media").Rows Select r("ID") & " " & r("mediapath") & " " & r("isuse")))
        Assert.False(Found("お茶_001"))

        _ui.Ui(Sub(f) Click(f, "btnRunTimer"))
        Assert.Equal("追加,90分,open", String.Join(",", seen))
        Assert.Contains("お茶 は、重複する可能性があります", _ui.BoxText())
        Assert.Contains("お茶_002 は、登録済みです", _ui.BoxText())
        ' The second round added nothing.
        Assert.Equal("お茶_001,お茶_002,お茶_003", Names())
    End Sub

    ' 持ち時間 chosen after 65536 時間 was entered (the box not left again): saved at the seconds ceiling.
    <Fact>
    Public Sub KeepTimeFromHourCap_SavedAtSecondsCeiling()
        _ui = New Session()
        _ui.OnDialog = Sub(f)
                           If TypeOf f Is Mgr.DL_CopyTimer Then
                               Ctl(Of NumericUpDown)(f, "nudMakeNum").Value = 2
                               Ctl(Of RadioButton)(f, "rdoH").Checked = True
                               Ctl(Of NumericUpDown)(f, "nudTimer").Value = 65536
                               Ctl(Of RadioButton)(f, "rdoKeepTime").Checked = True
                               Click(f, "OK_Button")
                           End If
                       End Sub
        _ui.Ui(Sub(f) Click(f, "btnRunTimer"))
        ' For both rows, 65536 hours became 235929599 s, which is 65535 × 3600 + 3599.
        Assert.Equal("235929599,235929599", String.Join(",", From r As DataRow In Query("SELECT TimerValue FROM Main").Rows Select CStr(r(0))))
    End Sub

    <Fact>
    Public Sub Caps999_AndIdGapSearch()
        AddTimer(0, "t000")
        AddTimer(1, "t001")
        AddTimer(3, "t003")
        _ui = New Session()
        ' Runs both ID searches, the form's and DL_CopyProgress's on its own connection, joined as
        ' "form/progress".
        Dim ids As Func(Of String) = Function() _ui.Ui(Function(f) CStr(Run(f, "GetNewId")) & "/" &
                                                            CStr(Run(New Mgr.DL_CopyProgress With {.P_DBConnector = New TcDbClassLite(_cs, "", TcDbClassLite.FILETYPE.MAIN)}, "GetNewId")))
        ' With 000, 001 and 003 taken, both searches find the gap 002.
        Assert.Equal("002/002", ids())
        Exec("DELETE FROM Main")
        Assert.Equal("000/000", ids())
        AddMany(999)
        ' With 000 to 998 taken, both searches give 999.
        Assert.Equal("999/999", ids())
        _ui.Refresh()
        Assert.Equal("999", _ui.Ui(Function(f) Ctl(Of Label)(f, "lblTimerCnt").Text))

        ' 999 timers: neither add nor copy opens its dialog.
        Dim dialogs As Integer = 0
        _ui.OnDialog = Sub(f) dialogs += 1
        ' At 999 rows neither the add button nor the copy cell opens a dialog. Each shows its own
        ' message, and the copy's has a comma.
        _ui.Ui(Sub(f) Click(f, "btnRunTimer"))
        _ui.ClickCell("CopyTimer", 0)
        Assert.Equal(0, dialogs)
        Assert.Equal("処理確認: これ以上は登録できません。 | 処理確認: これ以上は、登録できません。", _ui.BoxText())
        AddTimer(999, "t999")
        ' With 1000 rows both searches give an empty text, so the join is "/".
        Assert.Equal("/", ids())
        Assert.Contains("IDが全て使用されています。", _ui.BoxText())

        ' 990 timers: a count of 20 is lowered to 9 on leaving the box; 10 (past the box) saves 9, then stops.
        Exec("DELETE FROM Main WHERE ID>='990'")
        _ui.Refresh()
        Dim lowered As Decimal
        _ui.OnDialog = Sub(f)
                           If TypeOf f Is Mgr.DL_CopyTimer Then
                               Dim nud As NumericUpDown = Ctl(Of NumericUpDown)(f, "nudMakeNum")
                               nud.Value = 20
                               ' The Validating handler is run by hand, as leaving the box would
                               ' run it; 20 drops to 999 − 990 = 9.
                               Run(f, "nudMakeNum_Validating", nud, New ComponentModel.CancelEventArgs)
                               lowered = nud.Value
                               Ctl(Of CheckBox)(f, "cbxOnly1").Checked = False
                               ' Focus goes to OK first, so when Click focuses it again no
                               ' Validating runs and the 10 reaches the dialog.
                               Ctl(Of Button)(f, "OK_Button").Focus()
                               nud.Value = 10                       '枠の上限を越えた数でも、作成側が999で止める
                               Click(f, "OK_Button")
                           End If
                       End Sub
        _ui.Boxes.Clear()
        _ui.Ui(Sub(f) Click(f, "btnRunTimer"))
        Assert.Equal(9D, lowered)
        ' Nine rows are saved, then creation stops at 999 and reports the failure.
        Assert.Equal(999, Query("SELECT ID FROM Main").Rows.Count)
        Assert.Equal("処理確認: これ以上は、登録できません。 | 処理確認: 追加/複写に失敗しました(その他の障害)", _ui.BoxText())
    End Sub

    <Fact>
    Public Sub Cap250_RowStartStartAllAndNewTimersNotStarted()
        ' 250 timers named 稼働000 to 稼働249, each with a fake window, plus 待機 at ID 250.
        AddMany(250, "稼働")
        AddTimer(250, "待機")
        _fakes = New FakeTimers((From i In Enumerable.Range(0, 250) Select "稼働" & i.ToString("000")).ToArray())
        _ui = New Session()
        ' They are marked running only after the manager started, so it does not start them
        ' itself.
        Exec("UPDATE Main SET IsUse='True' WHERE Name LIKE @p0", "稼働%")
        _ui.Refresh()
        ' Row 250 is 待機; starting it is refused with 250 running.
        _ui.ClickCell("DoTimer", 250)
        _ui.Ui(Sub(f) Click(f, "btnAllStart"))
        _ui.Ui(Sub(f)
                   Ctl(Of CheckBox)(f, "cbxNowStart").Checked = True
                   Click(f, "btnRunTimer")
               End Sub)
        ' There are exactly two refusals, in this order; the two wordings differ after the line
        ' break.
        Dim boxes As String() = _ui.BoxText().Split({" | "}, StringSplitOptions.None)
        Assert.True(boxes.Length = 2, _ui.BoxText())
        Assert.StartsWith("処理確認: タイマの最大起動数は250個までです" & vbCrLf & "他のタイマを閉じてから", boxes(0))
        Assert.StartsWith("処理確認: タイマの最大起動数は250個までです" & vbCrLf & "他のタイマを閉じるか", boxes(1))
        ' The すぐ起動 add took 251, one past the largest ID, and is named 新規タイマ….
        Dim added As DataRow = Query("SELECT * FROM Main WHERE ID='251'").Rows(0)
        Assert.StartsWith("新規タイマ", CStr(added("Name")))
        ' Three seconds give time for a window to appear, if either timer had been started.
        Thread.Sleep(3000)
        Assert.False(Found("待機") OrElse Found(CStr(added("Name"))))
        ' ItemArray is joined into "False 0": 待機 is neither marked running nor given a process.
        Assert.Equal("False 0", Query("SELECT IsUse, processid FROM Main WHERE ID='250'").Rows(0).ItemArray.Aggregate("", Function(a, b) (a & " " & CStr(b)).Trim()))
    End Sub

    <Fact>
    Public Sub CopyFromRow_WithAndWithoutAlarm()
        ' The source timer is in hours (unit 0) with value 5, and it has an alarm row.
        AddTimer(0, "元", unit:=0)
        AddMedia(0, "元.wav")
        _ui = New Session()
        Dim round As Integer = 0
        Dim seen As String = ""
        _ui.OnDialog = Sub(f)
                           If TypeOf f Is Mgr.DL_CopyTimer Then
                               round += 1
                               ' Records, for each opening: mode, first name, value, whether hours
                               ' are selected, and whether the alarm option shows.
                               seen &= Ctl(Of Label)(f, "lblMode").Text & Ctl(Of TextBox)(f, "txtFirstName").Text & Ctl(Of NumericUpDown)(f, "nudTimer").Value &
                                       If(Ctl(Of RadioButton)(f, "rdoH").Checked, "時間", "?") & If(Ctl(Of CheckBox)(f, "cbxWithAlarm").Visible, "+", "-") & ","
                               Ctl(Of NumericUpDown)(f, "nudMakeNum").Value = 2
                               ' The first copy takes the alarm; the second does not and uses the
                               ' name 別.
                               Ctl(Of CheckBox)(f, "cbxWithAlarm").Checked = (round = 1)
                               If round = 2 Then Ctl(Of TextBox)(f, "txtFirstName").Text = "別"
                               Click(f, "OK_Button")
                           End If
                       End Sub
        _ui.ClickCell("CopyTimer", 0)
        ' Reloads between the two copies, as the periodic timer would.
        _ui.Refresh()
        _ui.ClickCell("CopyTimer", 0)
        Assert.Equal("複写元5時間+,複写元5時間+,", seen)
        ' Copies take the next free IDs, and the names add _001 and _002 after the first name.
        Assert.Equal("元,元_001,元_002,別_001,別_002", Names())
        Assert.Equal("0 5,0 5,0 5,0 5,0 5", String.Join(",", From r As DataRow In Query("SELECT Unit, TimerValue FROM Main").Rows Select r(0) & " " & CDec(r(1))))
        ' Media rows exist only for the copies made with the alarm.
        Assert.Equal("000 元.wav,001 元.wav,002 元.wav", String.Join(",", From r As DataRow In Query("SELECT ID, mediapath FROM Media ORDER BY ID").Rows Select r(0) & " " & r(1)))
    End Sub

    <Fact>
    Public Sub StartFromRow_RunningOneBroughtUp()
        ' 表示中 has a live processid and a window; 実起動 has neither.
        AddTimer(0, "表示中", pid:=OwnPid)
        AddTimer(1, "実起動", unit:=2)
        _fakes = New FakeTimers("表示中")
        _ui = New Session()
        _ui.ClickCell("DoTimer", 0)
        ' A running timer is only brought up with OPEN.
        Assert.Equal("OPEN", _fakes.Got("表示中", 1))
        ' One second back allows for a StartTime stored without its fraction.
        Dim before As Date = Now.AddSeconds(-1)
        _ui.ClickCell("DoTimer", 1)
        Assert.True(WaitFor(Function() Found("実起動"), 30), "no timer window")
        Dim row As DataRow = Query("SELECT IsUse, StartTime FROM Main WHERE ID='001'").Rows(0)
        Assert.True(CBool(row(0)))
        ' Starting sets IsUse and resets StartTime to the moment of starting.
        Assert.InRange(CDate(row(1)), before, Now)
        ' Once its process is recorded, 起動 only brings it up (OPEN): no second process.
        Assert.True(WaitFor(Function() CInt(Query("SELECT processid FROM Main WHERE ID='001'").Rows(0)(0)) <> 0, 30))
        _ui.Refresh()
        _ui.ClickCell("DoTimer", 1)
        Thread.Sleep(3000)
        ' Counts the processes whose command line holds the program, ID and name; there is still
        ' only one.
        Assert.Equal(1, Directory.GetDirectories("/proc").Count(Function(d) Cmdline(d).Contains("MultiTimer-II.exe 001 実起動")))
    End Sub

    Private Shared Function Cmdline(ByVal procDir As String, Optional ByVal sep As String = " ") As String
        ' /proc/<pid>/cmdline separates arguments with zero bytes, which are replaced by sep. A
        ' process that is gone or cannot be read gives "".
        Try
            Return File.ReadAllText(procDir & "/cmdline").Replace(ChrW(0), sep)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    <Fact>
    Public Sub DeleteFromRow_WindowClosedRowsGone()
        StartWithFakes("消す", "残す")
        ' Both timers have alarm rows, so the delete must remove only the deleted timer's row.
        AddMedia(0, "a.wav")
        AddMedia(1, "b.wav")
        ' Checking the row puts it in the appoint list, giving "消す/1/1".
        _ui.ClickCell("appoint", 0)
        Assert.Equal("消す/1/1", _ui.Checked())
        _ui.ClickCell("DelTimer", 0)
        Assert.Equal("CLOSE", _fakes.Got("消す", 1))
        ' Got with no count returns at once, and the other window got nothing.
        Assert.Equal("", _fakes.Got("残す"))
        Assert.Equal("残す", Names())
        Assert.Equal("001", String.Join(",", From r As DataRow In Query("SELECT ID FROM Media").Rows Select r(0)))
        Assert.Equal("残す", _ui.GridNames())
        ' The check went with the deleted row: the list size is 0.
        Assert.StartsWith("/0/", _ui.Checked())
    End Sub

    <Fact>
    Public Sub StartAll_CheckedRowsOnly_ChecksKeptClearedAndSortReset()
        StartWithFakes("Ａ稼働")
        ' Ｂ and Ｃ have no process; only Ａ稼働 has a window.
        AddTimer(1, "Ｂ")
        AddTimer(2, "Ｃ")
        _ui.Refresh()
        ' 継続中のみ: idle rows are not started, an open one not again.
        _ui.Ui(Sub(f)
                   Ctl(Of RadioButton)(f, "rdoActive").Checked = True
                   Click(f, "btnAllStart")
               End Sub)
        Assert.False(Found("Ｂ") OrElse Found("Ｃ"))
        ' A check outlives the 3-second reload and a sort; ソートリセット orders by ID again.
        _ui.MouseClickCell("appoint", 2)
        WaitFor(Function() _ui.Checked() = "Ｃ/1/1", 5)
        Assert.Equal("Ｃ/1/1", _ui.Checked())
        _ui.Refresh()
        ' Sorts descending by name, column 2.
        _ui.Ui(Sub(f) Ctl(Of DataGridView)(f, "dgList").Sort(Ctl(Of DataGridView)(f, "dgList").Columns(2), ComponentModel.ListSortDirection.Descending))
        Assert.Equal("Ｃ,Ｂ,Ａ稼働", _ui.GridNames())
        Assert.Equal("Ｃ/1/1", _ui.Checked())
        _ui.Ui(Sub(f) Click(f, "btnResetSort"))
        Assert.Equal("Ａ稼働,Ｂ,Ｃ", _ui.GridNames())
        Assert.Equal("Ｃ/1/1", _ui.Checked())
        ' 全て with a check: only the checked row starts; the checks are cleared after.
        _ui.Ui(Sub(f)
                   Ctl(Of RadioButton)(f, "rdoAllStart").Checked = True
                   ' With a check set, 全て starts only the checked rows.
                   Click(f, "btnAllStart")
               End Sub)
        Assert.True(WaitFor(Function() Found("Ｃ"), 20), "the checked timer did not start")
        Assert.False(Found("Ｂ"))
        Assert.Equal("/0/0", _ui.Checked())
        ' ✔解除
        _ui.MouseClickCell("appoint", 1)
        WaitFor(Function() _ui.Checked() = "Ｂ/1/1", 5)
        Assert.Equal("Ｂ/1/1", _ui.Checked())
        _ui.Ui(Sub(f) Click(f, "btnAppointClear"))
        Assert.Equal("/0/0", _ui.Checked())
    End Sub

    <Fact>
    Public Sub StartStopAll_AllOrNotCounting()
        StartWithFakes("甲", "乙")
        _ui.Ui(Sub(f)
                   ' Each choice sends its own command to every window: STSP_AL for all, STSP_NC
                   ' for those not counting.
                   Ctl(Of RadioButton)(f, "rdoAllStSp").Checked = True
                   Click(f, "btnStop")
                   Ctl(Of RadioButton)(f, "rdoNotCount").Checked = True
                   Click(f, "btnStop")
               End Sub)
        Assert.Equal("STSP_AL,STSP_NC", _fakes.Got("甲", 2))
        Assert.Equal("STSP_AL,STSP_NC", _fakes.Got("乙", 2))
    End Sub

    <Fact>
    Public Sub MinimiseAll_AndWithTheManagerWhenSynced()
        AddTimer(0, "甲", pid:=OwnPid)
        AddTimer(1, "乙")                                      'ウィンドウはあるがプロセスID未記録
        _fakes = New FakeTimers("甲", "乙")
        _ui = New Session()
        _ui.Ui(Sub(f) Click(f, "btnAllSmall"))
        ' Only 甲, which has a live processid, gets SMALL.
        Assert.Equal("SMALL", _fakes.Got("甲", 1))
        ' 連動 off, then on (remembered): the manager's ＿ minimises the timers only when on. (Xvfb has no
        ' window manager, so the manager's own minimising does not show here.)
        Dim sync As String = _ui.Ui(Function(f)
                                        Ctl(Of CheckBox)(f, "cbxSyncWindow").Checked = False
                                        ' The setting follows the checkbox at once; it is read
                                        ' here after each change.
                                        Dim s As String = Settings("IsSyncWindow").ToString()
                                        Click(f, "btnSmall")
                                        ' Set back to Normal so that the second ＿ starts from the
                                        ' same state.
                                        f.WindowState = FormWindowState.Normal
                                        Ctl(Of CheckBox)(f, "cbxSyncWindow").Checked = True
                                        s &= Settings("IsSyncWindow").ToString()
                                        Click(f, "btnSmall")
                                        Return s
                                    End Function)
        Assert.Equal("FalseTrue", sync)
        Assert.Equal("SMALL,SMALL", _fakes.Got("甲", 2))
        Assert.Equal("", _fakes.Got("乙"))
    End Sub

    <Fact>
    Public Sub CloseAll_OrOnlyNotRunning()
        StartWithFakes("稼働", "停止")
        SetRunning("稼働")
        _ui.Ui(Sub(f)
                   ' Only the windows of timers that are not running are closed.
                   Ctl(Of RadioButton)(f, "rdoNonActive").Checked = True
                   Click(f, "btnAllClose")
               End Sub)
        Assert.Equal("CLOSE", _fakes.Got("停止", 1))
        Assert.Equal("", _fakes.Got("稼働"))
        _ui.Ui(Sub(f)
                   Ctl(Of RadioButton)(f, "rdoAllDelete").Checked = True
                   Click(f, "btnAllClose")
               End Sub)
        Assert.Equal("CLOSE", _fakes.Got("稼働", 1))
        ' Closing leaves both rows in Main.
        Assert.Equal(2, Query("SELECT ID FROM Main").Rows.Count)
    End Sub

    <Fact>
    Public Sub ShowAll()
        StartWithFakes("甲", "乙")
        _ui.Ui(Sub(f) Click(f, "btnAllOpen"))
        Assert.Equal("OPEN", _fakes.Got("甲", 1))
        Assert.Equal("OPEN", _fakes.Got("乙", 1))
    End Sub

    <Fact>
    Public Sub AllToFrontThenBack()
        StartWithFakes("甲", "乙")
        Dim caption As String = _ui.Ui(Function(f)
                                           ' The first press sends T_VIEW and turns the caption to
                                           ' 後; the second sends U_VIEW and turns it back to 前.
                                           Click(f, "btnVView")
                                           Dim s As String = Ctl(Of Button)(f, "btnVView").Text
                                           Click(f, "btnVView")
                                           Return s & Ctl(Of Button)(f, "btnVView").Text
                                       End Function)
        Assert.Equal("後前", caption)
        Assert.Equal("T_VIEW,U_VIEW", _fakes.Got("甲", 2))
        Assert.Equal("T_VIEW,U_VIEW", _fakes.Got("乙", 2))
    End Sub

    <Fact>
    Public Sub Arrange_StepsPerSide_PlacesSaved()
        Dim names As String() = (From i In Enumerable.Range(1, 8) Select "整列" & i).ToArray()
        StartWithFakes(names)
        Dim a As Rectangle = Screen.PrimaryScreen.WorkingArea
        ' Counts how many 142-px steps fit down and 173-px steps fit across the working area. For
        ' example, a working height of 768 gives (768 − 140) \ 142 + 1 = 5 per column.
        Dim perCol As Integer = (a.Height - 140) \ 142 + 1, perRow As Integer = (a.Width - 170) \ 173 + 1
        ' At most 7 per side, so 8 windows always spill into a second column or row; at least 2,
        ' so the first column or row holds more than one.
        Assert.InRange(perCol, 2, 7)
        Assert.InRange(perRow, 2, 7)
        ' Each side fills its first column (row) in 142 (173) steps, then moves one window's size on.
        Dim sides As New Dictionary(Of String, Func(Of Integer, Point)) From {
            {"btnLeft", Function(i) New Point(173 * (i \ perCol), 142 * (i Mod perCol))},
            {"btnTop", Function(i) New Point(173 * (i Mod perRow), 142 * (i \ perRow))},
            {"btnRight", Function(i) New Point(a.Width - 173 - 173 * (i \ perCol), 142 * (i Mod perCol))},
            {"btnBotom", Function(i) New Point(173 * (i Mod perRow), a.Height - 142 - 142 * (i \ perRow))}}
        For Each side As KeyValuePair(Of String, Func(Of Integer, Point)) In sides
            ' The lists are emptied so that Got(n, 1) reads only this side's LOCATION command.
            _fakes.Clear()
            _ui.Ui(Sub(f) Click(f, side.Key))
            Dim want As Point() = (From i In Enumerable.Range(0, 8) Select side.Value(i)).ToArray()
            Assert.Equal(String.Join(" ", From p In want Select "LOCATION_" & p.X & "_" & p.Y),
                         String.Join(" ", From n In names Select _fakes.Got(n, 1)))
            ' The same places are saved in Main in ID order.
            Assert.Equal(String.Join(" ", From p In want Select p.X & "," & p.Y),
                         String.Join(" ", From r As DataRow In Query("SELECT xlocation, ylocation FROM Main ORDER BY ID").Rows Select r(0) & "," & r(1)))
        Next
    End Sub

    <Fact>
    Public Sub DeleteAll_OrOnlyNotRunning()
        StartWithFakes("稼働", "停止")
        ' A row with no window and no process.
        AddTimer(2, "未起動")
        For i As Integer = 0 To 2
            AddMedia(i, i & ".wav")
        Next
        SetRunning("稼働")
        _ui.Ui(Sub(f)
                   Ctl(Of RadioButton)(f, "rdoNonActive").Checked = True
                   Click(f, "btnAllDel")
               End Sub)
        ' Only the non-running window gets CLOSE, yet both non-running rows go, along with their
        ' alarm rows 001 and 002.
        Assert.Equal("CLOSE", _fakes.Got("停止", 1))
        Assert.Equal("", _fakes.Got("稼働"))
        Assert.Equal("稼働", Names())
        Assert.Equal("000", String.Join(",", From r As DataRow In Query("SELECT ID FROM Media").Rows Select r(0)))
        Assert.Equal("稼働", _ui.GridNames())
        _ui.Ui(Sub(f)
                   Ctl(Of RadioButton)(f, "rdoAllDelete").Checked = True
                   Click(f, "btnAllDel")
               End Sub)
        ' 全て closes the last window and empties Main and Media.
        Assert.Equal("CLOSE", _fakes.Got("稼働", 1))
        Assert.Equal("", Names())
        Assert.Equal(0, Query("SELECT ID FROM Media").Rows.Count)
    End Sub

    <Fact>
    Public Sub DBManager_BackupRestoreImportSettingsPathExplorerPermission()
        ' Present before the backup, so it is in the backup file.
        AddTimer(0, "保存済み")
        Dim backup As String = Path.Combine(_dir, "backup")
        Directory.CreateDirectory(backup)
        _ui = New Session()
        Dim act As Action(Of Form) = Nothing
        _ui.OnDialog = Sub(f)
                           If TypeOf f Is Mgr.DL_DBManager Then act(f)
                       End Sub
        ' Backup, a change, then restore: same System version, so the backup file is copied back.
        act = Sub(f)
                  Ctl(Of TextBox)(f, "txtPath").Text = backup
                  Click(f, "btnBackUp")
                  AddTimer(1, "後で追加")
                  Click(f, "btnRestore")
              End Sub
        _ui.Ui(Sub(f) Click(f, "btnDBManager"))
        ' The backup lands in the chosen folder under the database's own file name.
        Assert.True(File.Exists(Path.Combine(backup, "DB_Timer.sdf")))
        Assert.Equal("保存済み", Names())
        Assert.Equal("保存済み", _ui.GridNames())
        Assert.Contains("auto: バックアップ完了", _ui.BoxText())
        Assert.Contains("auto: リストア完了", _ui.BoxText())

        ' A backup with no System version (an older database): its timers imported under new IDs,
        ' names already there skipped.
        Dim old As String = "Data Source=" & Path.Combine(backup, "DB_Timer.sdf")
        ' Emptying System makes the backup look like a database without a version, which sends
        ' restore into import.
        ExecIn(old, "DELETE FROM System")
        ExecIn(old, "INSERT INTO Main (ID, IsUse, Name, Unit, TimerValue, StartTime, processid, xlocation, ylocation) VALUES ('005', 'False', @p0, 2, 30, @p1, 0, 1, 2)", "旧タイマ", Now)
        ' A NULL xlocation, which makes this row's import fail.
        ExecIn(old, "INSERT INTO Main (ID, IsUse, Name, Unit, TimerValue, StartTime, processid, xlocation, ylocation) VALUES ('006', 'False', @p0, 2, 30, @p1, 0, NULL, 2)", "位置なし", Now)
        act = Sub(f)
                  Ctl(Of TextBox)(f, "txtPath").Text = backup
                  Click(f, "btnRestore")
                  ' If the dialog is still up after the import, it is cancelled so that the Ui
                  ' call can return.
                  If f.Visible Then Click(f, "Cancel_Button")
              End Sub
        _ui.Boxes.Clear()
        _ui.Ui(Sub(f) Click(f, "btnDBManager"))
        Assert.Contains("バックアップ元(旧DB)からデータをインポートします。", _ui.BoxText())
        Assert.Contains("エラー: システムエラー", _ui.BoxText())            'the row that fails is reported
        ' 旧タイマ is imported under the next free ID, 001. 保存済み, already present, is skipped, and
        ' 位置なし is absent.
        Assert.Equal("000 保存済み,001 旧タイマ", String.Join(",", From r As DataRow In Query("SELECT ID, Name FROM Main ORDER BY ID").Rows Select r(0) & " " & r(1)))

        ' 設定保存 answered No: the dialog stays open, nothing saved.
        Dim keptOpen As Boolean = False
        act = Sub(f)
                  ' No is pressed for the confirmation that OK raises. Answer is set back at once
                  ' for later boxes.
                  _ui.Answer = "No"
                  Click(f, "OK_Button")
                  _ui.Answer = "Yes"
                  ' Posted so that Visible is read after the click's handling has finished.
                  f.BeginInvoke(New MethodInvoker(Sub()
                                                      keptOpen = f.Visible
                                                      If keptOpen Then Click(f, "Cancel_Button")
                                                  End Sub))
              End Sub
        _ui.Ui(Sub(f) Click(f, "btnDBManager"))
        Assert.True(keptOpen)
        ' The backup path is still empty, so nothing was saved.
        Assert.Equal("", CStr(Settings("BackupPathString")))

        ' Folder and auto-backup saved; path copied; folder shown by Explorer; the permission change
        ' reports its failure (no file access control under Mono).
        act = Sub(f)
                  Ctl(Of TextBox)(f, "txtPath").Text = backup
                  Ctl(Of CheckBox)(f, "cbxIsAutoBackUp").Checked = True
                  Ctl(Of TabControl)(f, "tabDBM").SelectedTab = Ctl(Of TabPage)(f, "tpUACChange")
                  Click(f, "btnCopyToClip")
                  Click(f, "btnStartExplorer")
                  Click(f, "btnUACChange")
                  Ctl(Of TabControl)(f, "tabDBM").SelectedIndex = 0
                  Click(f, "OK_Button")
              End Sub
        _ui.Boxes.Clear()
        _ui.Ui(Sub(f) Click(f, "btnDBManager"))
        Dim data As String = Path.Combine(_dir, "Data")
        Assert.Equal(backup, CStr(Settings("BackupPathString")))
        Assert.True(CBool(Settings("IsAutoBackUp")))
        ' The copied path is the Data folder of the copy.
        Assert.Contains("処理確認: コピーしました。" & vbCrLf & data, _ui.BoxText())
        Assert.Contains("処理確認: システムエラーです。", _ui.BoxText())
        Assert.Contains("auto: 保存しました", _ui.BoxText())
        ' The explorer window is titled with the folder it shows.
        Assert.True(WaitFor(Function() Found(data), 20), "Explorer did not show the folder")
        ' UACChanger.exe: -1 without an identity, -2 when the change fails (exit codes: one byte).
        For Each args As String In {"", """" & Environment.UserName & """"}
            Using p As Process = Process.Start(New ProcessStartInfo(Path.Combine(_dir, "UACChanger.exe"), args) With {.UseShellExecute = False})
                p.WaitForExit()
                ' Exit code 255 is -1 and 254 is -2, each kept as one byte.
                Assert.Equal(If(args = "", 255, 254), p.ExitCode)
            End Using
        Next
    End Sub

    <Fact>
    Public Sub AutoBackupOnExit()
        Dim folder As String = Path.Combine(_dir, "auto")
        Directory.CreateDirectory(folder)
        Settings("IsAutoBackUp") = True
        Settings("BackupPathString") = folder
        AddTimer(0, "自動")
        _ui = New Session()
        ' 終了 alone must copy the database byte for byte into the chosen folder, with no box shown.
        _ui.Exit()
        Assert.Equal(File.ReadAllBytes(Path.Combine(_dir, "Data", "DB_Timer.sdf")), File.ReadAllBytes(Path.Combine(folder, "DB_Timer.sdf")))
        Assert.Equal("", _ui.BoxText())
    End Sub

    <Fact>
    Public Sub StartupShortcut_WrittenAndRemoved()
        _ui = New Session()
        ' Mono's Startup folder is "", so the shortcut lands in the current directory.
        Dim lnk As String = Path.Combine(_dir, "マルチタイマII管理画面の起動.lnk")
        _ui.Ui(Sub(f) Ctl(Of CheckBox)(f, "cbxIsUseStartup").Checked = True)
        Assert.True(CBool(Settings("IsUseStartUp")))
        ' The shortcut is written as text, so its fields can be read directly.
        Dim text As String = File.ReadAllText(lnk)
        Assert.Contains("Arguments=/STUP", text)
        Assert.Contains("WindowStyle=7", text)
        ' Unchecking deletes the file and clears the setting.
        _ui.Ui(Sub(f) Ctl(Of CheckBox)(f, "cbxIsUseStartup").Checked = False)
        Assert.False(File.Exists(lnk))
        Assert.False(CBool(Settings("IsUseStartUp")))
    End Sub

    <Fact>
    Public Sub Help_SectionButtonsFontSizesWindowSize()
        _ui = New Session()
        ' Set after the start so the readme does not open by itself; closing help must leave it
        ' on.
        Settings("IsShowReadme") = True
        Dim dlg As Form = Nothing
        _ui.OnDialog = Sub(f) If TypeOf f Is Mgr.DL_Readme Then dlg = f
        _ui.Ui(Sub(f) Click(f, "btnReadMe"))
        Assert.True(WaitFor(Function() dlg IsNot Nothing, 10))
        Dim readme As String = File.ReadAllText("readme.txt")
        Dim heads As String() = {"btnMain ①TimerManager", "btnAddCopy ②タイマ情報設定画面", "btnTimer ③個別タイマ画面", "btnConvert ④時間変換機画面",
                                 "btnDB ⑤データベース管理画面", "btnAlarm ⑥アラーム設定画面", "btnUse ⑦タイマ設定の流れ", "btnHistory ・履歴"}
        Dim got As String = _ui.Ui(Function(f)
                                       Dim t As TextBox = Ctl(Of TextBox)(dlg, "txtReadme")
                                       ' Checks that the help panel is shown, the load panel is
                                       ' hidden, and the whole readme.txt of the copied folder is
                                       ' loaded.
                                       Dim s As String = Ctl(Of Panel)(dlg, "pnlHelp").Visible & " " & Ctl(Of Panel)(dlg, "pnlLoadInfo").Visible & " " & (t.Text = readme)
                                       For Each h As String In heads
                                           Click(dlg, h.Split(" "c)(0))
                                           ' Each heading button selects the first occurrence of
                                           ' its heading in the text.
                                           s &= " " & (t.SelectionStart = t.Text.IndexOf(h.Split(" "c)(1))) & t.SelectedText
                                       Next
                                       For Each b As String In {"btnFontL", "btnFontL", "btnFontS", "btnFontD"}
                                           Click(dlg, b)
                                           ' Font sizes after L, L, S, D read 10, 12, 10, 9.
                                           s &= " " & t.Font.Size
                                       Next
                                       dlg.Size = New Size(900, 700)
                                       Click(dlg, "btnDisplayD")
                                       ' btnDisplayD returns the window to its minimum size.
                                       s &= " " & (dlg.Size = dlg.MinimumSize)
                                       Click(dlg, "btnHelpClose")
                                       Return s
                                   End Function)
        Assert.Equal("True False True " & String.Join(" ", From h In heads Select "True" & h.Split(" "c)(1)) & " 10 12 10 9 True", got)
        Assert.False(dlg.Visible)
        Assert.True(CBool(Settings("IsShowReadme")))
    End Sub

    <Fact>
    Public Sub Exit_ClosesEveryTimerWindow()
        StartWithFakes("甲", "乙")
        ' Exit sends CLOSE to every timer window.
        _ui.Exit()
        Assert.Equal("CLOSE", _fakes.Got("甲", 1))
        Assert.Equal("CLOSE", _fakes.Got("乙", 1))
    End Sub

    ' Real timer processes: three added and started open their windows, start/stop all sets them
    ' counting, exit closes them.
    <Fact>
    Public Sub Real_AddThreeStarted_StartStopAllCount_ExitClosesThem()
        _ui = New Session()
        _ui.OnDialog = Sub(f)
                           If TypeOf f Is Mgr.DL_CopyTimer Then
                               Ctl(Of NumericUpDown)(f, "nudMakeNum").Value = 3
                               Ctl(Of NumericUpDown)(f, "nudTimer").Value = 5
                               Ctl(Of TextBox)(f, "txtFirstName").Text = "Tom's タイマ"
                               Ctl(Of CheckBox)(f, "cbxOnly1").Checked = False
                               ' cbxAllStart starts the three timers right after they are added.
                               Ctl(Of CheckBox)(f, "cbxAllStart").Checked = True
                               Click(f, "OK_Button")
                           End If
                       End Sub
        _ui.Ui(Sub(f) Click(f, "btnRunTimer"))
        Dim names As String() = {"Tom's タイマ_001", "Tom's タイマ_002", "Tom's タイマ_003"}
        Assert.True(WaitFor(Function() names.All(AddressOf Found), 30), "timer windows missing")
        ' The name is one argument, after the ID.
        Assert.True(Directory.GetDirectories("/proc").Any(Function(d) Cmdline(d, "|").Contains("MultiTimer-II.exe|000|Tom's タイマ_001|1|5|")))
        _ui.Ui(Sub(f)
                   Ctl(Of RadioButton)(f, "rdoAllStSp").Checked = True
                   Click(f, "btnStop")
               End Sub)
        ' After start/stop all, three timers are counting.
        Assert.True(WaitFor(Function() _ui.Ui(Function(f) Ctl(Of Label)(f, "lblActNum").Text) = "3", 20), "the timers are not counting")
        _ui.Exit()
        Assert.True(WaitFor(Function() Not names.Any(AddressOf Found), 30), "timer windows left open")
    End Sub

    ' Real timer processes: one counting at the last exit is started again with the manager; すぐ起動
    ' adds one without the dialog and starts it, and copies one (a % in its name is no wildcard) likewise.
    <Fact>
    Public Sub Real_RunningTimerRestartedAtStart_StartNowSkipsDialog()
        ' Marked running before the manager starts, so the manager starts it. The % checks that
        ' names are not read as a LIKE pattern.
        AddTimer(0, "再開50%", isUse:=True)
        _ui = New Session()
        Assert.True(WaitFor(Function() Found("再開50%"), 30), "not restarted")
        Dim dialogs As Integer = 0
        _ui.OnDialog = Sub(f)
                           If TypeOf f Is Mgr.DL_CopyTimer Then dialogs += 1
                       End Sub
        _ui.Ui(Sub(f)
                   Ctl(Of CheckBox)(f, "cbxNowStart").Checked = True
                   Click(f, "btnRunTimer")
               End Sub)
        ' The added timer is second in ID order.
        Dim added As String = Names().Split(","c)(1)
        Assert.StartsWith("新規タイマ", added)
        Assert.True(WaitFor(Function() Found(added), 30), "the new timer did not start")
        ' Copying row 0 with すぐ起動 still set adds a third timer without a dialog.
        _ui.ClickCell("CopyTimer", 0)
        Assert.Equal(3, Names().Split(","c).Length)
        Assert.Equal(0, dialogs)
        ' No message box appeared at all.
        Assert.Equal("", _ui.BoxText())
    End Sub

End Class
