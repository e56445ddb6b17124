' Tests of the timer window's jobs (MultiTimerII) through F_Main and its dialogs, and of the rules
' they rest on, on a temporary copy of the database; the manager's window is stood in by a form of its title.
Imports System.Data.SqlTypes
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports GarvaNex.Common
Imports Tmr = MultiTimer_II

Public Class TimerJobsTests
    Inherits TempDbTest

    ' F_Main loads the row whose ID is the process's first argument: in the test host, the test assembly's path.
    Private ReadOnly _id As String = Environment.GetCommandLineArgs()(1)
    Private Const T As TcDbClassLite.FILETYPE = TcDbClassLite.FILETYPE.SDF
    Private Const Manager As String = "マルチタイマ-II管理"

    Public Sub New()
        MyBase.New("Data Source=|DataDirectory|\Data\DB_Timer.sdf", T)
        AlsaSink.Start()
        Directory.CreateDirectory(Path.Combine(_dir, "Media"))
        ' DL_Media lists the system sounds of Media beside the program (no Windows folder here): two 1-second tones.
        For Each name As String In {"chimes", "ding"}
            MediaTests.Run("sox", "-n -r 22050 -c 1 -b 16 """ & Path.Combine(_dir, "Media", name & ".wav") & """ synth 1 sine 440")
        Next
        Environment.CurrentDirectory = _dir
    End Sub

#Region "helpers"
    ' Runs body on a UI thread of its own (closing a timer ends its thread's message loop), while a window of the
    ' manager's title is open unless withManager is False.
    Private Shared Sub OnUi(ByVal body As Action, Optional ByVal withManager As Boolean = True)
        Dim failure As Exception = Nothing
        Dim ui As New Thread(Sub()
                                 Dim mgr As Form = Nothing
                                 Try
                                     If withManager Then
                                         mgr = New Form With {.Text = Manager}
                                         mgr.Show()
                                     End If
                                     body()
                                 Catch ex As Exception
                                     failure = ex
                                 Finally
                                     ' A timer left open (a failed check) is closed, which also stops its alarm.
                                     For Each f In Application.OpenForms.OfType(Of Tmr.F_Main)().ToArray()
                                         f.Close()
                                     Next
                                     If mgr IsNot Nothing Then mgr.Dispose()
                                 End Try
                             End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        ui.Join()
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Private Shared Sub Pump(ByVal ms As Integer)
        PumpUntil(Function() False, ms)
    End Sub

    Private Shared Function PumpUntil(ByVal done As Func(Of Boolean), Optional ByVal ms As Integer = 5000) As Boolean
        Dim sw = Stopwatch.StartNew()
        Do Until done()
            If sw.ElapsedMilliseconds > ms Then Return False
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        Return True
    End Function

    Private Shared Function Ctl(Of TC As Control)(ByVal f As Control, ByVal name As String) As TC
        Return CType(f.Controls.Find(name, True)(0), TC)
    End Function

    Private Shared Function Btn(ByVal f As Control, ByVal name As String) As Button
        Return Ctl(Of Button)(f, name)
    End Function

    ' The timer's row: keep-time rows carry their initial seconds in StartTime (start > 0: added to the 1753
    ' sentinel; start < 0: taken from the 9999 one, paused), others a real start time.
    Private Sub AddRow(ByVal id As String, ByVal name As String, ByVal unit As Integer, ByVal value As Long, ByVal start As Date, Optional ByVal isUse As Boolean = False)
        _dbc.UpdateData(String.Format("INSERT INTO Main (ID, IsUse, Name, Unit, TimerValue, StartTime, processid, xlocation, ylocation) VALUES('{0}', '{1}', '{2}', {3}, {4}, '{5}', 0, 120, 90)",
                                      id, isUse, name, unit, value, start), T)
    End Sub

    Private Sub AddAlarm(ByVal file As String, ByVal repeat As Boolean)
        _dbc.UpdateData(String.Format("INSERT INTO Media (ID, mediapath, isautorepeat, volume, issystemsound, isuse) VALUES('{0}', '{1}', '{2}', 100, 'False', 'True')", _id, file, repeat), T)
    End Sub

    ' Column values of the timer's Main row.
    Private Function Row(ByVal ParamArray cols() As String) As String
        Dim r As DataRow = _dbc.SelectData("SELECT * FROM Main WHERE ID='" & _id & "'", T, TcDbClassLite.TRN_TYPE.NONE).Tables(0).Rows(0)
        Return String.Join("|", From c In cols Select If(TypeOf r(c) Is Date, CDate(r(c)).Year.ToString, r(c).ToString))
    End Function

    Private Shared Function Open() As Tmr.F_Main
        Dim f As New Tmr.F_Main
        f.Show()
        Pump(300)
        Return f
    End Function

    Private Shared Function Shown(ByVal f As Tmr.F_Main) As String
        Return Btn(f, "btnStartStop").Text
    End Function

    ' Runs what; meanwhile, once a dialog of type TD is up, answer is called with it (on the same thread; a failure
    ' there closes the dialog and is thrown after).
    Private Shared Sub WithDialog(Of TD As Form)(ByVal what As Action, ByVal answer As Action(Of TD))
        Dim failure As Exception = Nothing
        Using tick As New Windows.Forms.Timer With {.Interval = 100}
            AddHandler tick.Tick, Sub()
                                      Dim dl = Application.OpenForms.OfType(Of TD)().FirstOrDefault()
                                      If dl Is Nothing OrElse Not dl.Visible Then Exit Sub
                                      tick.Stop()
                                      Try
                                          answer(dl)
                                      Catch ex As Exception
                                          failure = ex
                                          dl.Close()
                                      End Try
                                  End Sub
            tick.Start()
            what()
        End Using
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub
#End Region


    Private ReadOnly Property Sound(ByVal name As String) As String
        Get
            Return Path.Combine(_dir, "Media", name & ".wav")
        End Get
    End Property

    ' Seconds shown on the counting button ("HH:MM:SS", or two lines above 999 hours).
    <Runtime.InteropServices.DllImport("libX11.so.6")>
    Private Shared Function XOpenDisplay(ByVal name As IntPtr) As IntPtr
    End Function
    <Runtime.InteropServices.DllImport("libX11.so.6")>
    Private Shared Function XQueryTree(ByVal d As IntPtr, ByVal w As IntPtr, ByRef root As IntPtr, ByRef parent As IntPtr, ByRef kids As IntPtr, ByRef n As Integer) As Integer
    End Function
    <Runtime.InteropServices.DllImport("libX11.so.6")>
    Private Shared Function XCloseDisplay(ByVal d As IntPtr) As Integer
    End Function

    ' The place of the form's top-level X window among the screen's windows, counted from the bottom.
    Private Shared Function StackPlace(ByVal f As Form) As Integer
        Dim d As IntPtr = XOpenDisplay(IntPtr.Zero)
        Dim w As IntPtr = f.Handle, root, parent, kids As IntPtr, n As Integer
        Do While XQueryTree(d, w, root, parent, kids, n) <> 0 AndAlso parent <> root
            w = parent
        Loop
        XQueryTree(d, root, root, parent, kids, n)
        Dim place As Integer = Enumerable.Range(0, n).First(Function(i) Runtime.InteropServices.Marshal.ReadIntPtr(kids, i * IntPtr.Size) = w)
        XCloseDisplay(d)
        Return place
    End Function

    Private Shared Function Seconds(ByVal f As Tmr.F_Main) As Long
        Dim p() As String = Shown(f).Replace(vbCrLf, "").Split(":"c)
        Return CLng(p(0)) * 3600 + CLng(p(1)) * 60 + CLng(p(2))
    End Function

    ' True when the sound device gets nothing more for a second.
    Private Shared Function StaysSilent() As Boolean
        Pump(300)
        Dim b As Long = AlsaSink.Bytes
        Pump(1000)
        Return AlsaSink.Bytes = b
    End Function

    ' Puts the focus into box, lets change alter it, then moves the focus to other (leaving the field); gives the
    ' message boxes shown meanwhile.
    Private Shared Function Leave(ByVal box As Control, ByVal change As Action, ByVal other As Control) As String
        box.Focus()
        Pump(100)
        change()
        Return String.Join(" / ", TimerWindowTests.MessageBoxesOf(Sub()
                                                                      other.Focus()
                                                                      Pump(300)
                                                                  End Sub))
    End Function

    ' 開始 counts down on the button and the bar each second; at zero 時間です with the .wav alarm played once
    ' and the stop-sound button shown; pressing 時間です silences it and goes back to 開始.
    <Fact>
    Public Sub NormalCountdown_TimesOutWithAlarm()
        AddRow(_id, "紅茶", 2, 2, Now)
        AddAlarm(Sound("chimes"), False)
        OnUi(Sub()
                 Dim f = Open()
                 Dim bar = Ctl(Of ProgressBar)(f, "pgbTimer")
                 AlsaSink.Clear()
                 Btn(f, "btnStartStop").PerformClick()
                 Assert.True(PumpUntil(Function() Shown(f) = "00:00:02", 1000))
                 Assert.Equal({2, 2}, {bar.Maximum, bar.Value})
                 Assert.True(bar.Visible)
                 Assert.Equal("True|2|2", Row("IsUse", "Unit", "TimerValue"))
                 Assert.True(PumpUntil(Function() Shown(f) = "00:00:01", 1500))
                 Assert.Equal(1, bar.Value)
                 Assert.True(PumpUntil(Function() Shown(f) = "時間です", 1500))
                 Assert.Equal(Color.Red, Btn(f, "btnStartStop").BackColor)
                 Assert.Equal("False", Row("IsUse"))
                 Assert.True(Btn(f, "btnStopSound").Visible)
                 Assert.True(PumpUntil(Function() AlsaSink.Bytes > 20000, 3000), "the alarm was not played")
                 Assert.True(StaysSilent())
                 Assert.InRange(AlsaSink.Bytes, 20000, 44100)
                 Btn(f, "btnStartStop").PerformClick()
                 Assert.Equal("開始", Shown(f))
                 Assert.False(Btn(f, "btnStopSound").Visible)
                 f.Close()
             End Sub)
    End Sub

    ' a timer found overdue at load shows 時間超過 without its alarm; a counting timer pressed stops (再起動).
    <Fact>
    Public Sub NormalCountdown_OverdueIsSilentAndPressStops()
        AddRow(_id, "紅茶", 1, 1, Now.AddMinutes(-5), isUse:=True)
        AddAlarm(Sound("chimes"), False)
        OnUi(Sub()
                 AlsaSink.Clear()
                 Dim f = Open()
                 Assert.True(PumpUntil(Function() Shown(f) = "時間超過", 2000))
                 Assert.True(StaysSilent())
                 Assert.Equal(0L, AlsaSink.Bytes)
                 Assert.Equal("False", Row("IsUse"))
                 Btn(f, "btnStartStop").PerformClick()
                 Assert.Equal("開始", Shown(f))
                 Btn(f, "btnStartStop").PerformClick()
                 Assert.True(PumpUntil(Function() Shown(f) = "00:01:00", 1000))
                 Btn(f, "btnStartStop").PerformClick()
                 Assert.True(PumpUntil(Function() Shown(f) = "再起動", 1500))
                 Assert.Equal("False", Row("IsUse"))
                 f.Close()
             End Sub)
    End Sub

    ' a keep-time timer counts from its budget; the pause button holds it (grey) and saves the remainder
    ' under the paused sentinel (9999), resuming goes on (1753); closing saves the remainder, from which the next
    ' start resumes.
    <Fact>
    Public Sub KeepTime_PausesResumesAndKeepsRemainderAcrossClose()
        AddRow(_id, "将棋", 2, 30, SqlDateTime.MinValue.Value.AddSeconds(30))
        Dim left As Long
        OnUi(Sub()
                 Dim f = Open()
                 Dim pause = Ctl(Of CheckBox)(f, "cbxPause")
                 Assert.Equal("開始", Shown(f))
                 Btn(f, "btnStartStop").PerformClick()
                 Assert.True(pause.Visible)
                 Assert.True(PumpUntil(Function() Shown(f) = "00:00:29", 2500))
                 pause.Checked = True
                 Assert.True(PumpUntil(Function() Btn(f, "btnStartStop").BackColor = Color.Gainsboro, 1500))
                 Dim held As String = Shown(f)
                 Assert.Equal("False|2|9999", Row("IsUse", "Unit", "StartTime"))
                 Assert.Equal(Seconds(f), CLng(Row("TimerValue")))
                 Pump(1500)
                 Assert.Equal(held, Shown(f))
                 pause.Checked = False
                 Assert.True(PumpUntil(Function() Btn(f, "btnStartStop").BackColor = Color.LightBlue AndAlso Shown(f) <> held, 2500))
                 Assert.Equal("True|1753", Row("IsUse", "StartTime"))
                 Btn(f, "btnClose").PerformClick()
                 left = CLng(Row("TimerValue"))
                 Assert.InRange(left, 24L, 28L)
                 Assert.Equal("True|2|1753", Row("IsUse", "Unit", "StartTime"))
             End Sub)
        OnUi(Sub()
                 Dim f = Open()
                 Assert.True(PumpUntil(Function() Shown(f).Contains(":"), 1000))
                 Assert.InRange(Seconds(f), left - 1, left)
                 Assert.Equal(30D, Ctl(Of NumericUpDown)(f, "nudTimer").Value)
                 f.Close()
             End Sub)
    End Sub

    ' an empty name or another timer's name is refused on leaving the field; a good one is saved and becomes
    ' the title. The value and unit are saved on leaving, the unit ceilings (65536 h, 3932159 min) applied, and
    ' keep-time mode turns the value into seconds.
    <Fact>
    Public Sub Edits_NamesRefusedOrSaved_ValueAndUnitWithCeilings()
        AddRow(_id, "紅茶", 2, 60, Now)
        AddRow("901", "緑茶", 2, 60, Now)
        OnUi(Sub()
                 Dim f = Open()
                 Dim name = Ctl(Of TextBox)(f, "txtName"), nud = Ctl(Of NumericUpDown)(f, "nudTimer")
                 Assert.Contains("タイマ名を入力してください", Leave(name, Sub() name.Text = " ", nud))
                 Assert.True(name.Focused)
                 Assert.Contains("緑茶 は、重複する可能性があります", Leave(name, Sub() name.Text = "緑茶", nud))
                 Assert.True(name.Focused)
                 Assert.Equal("", Leave(name, Sub() name.Text = "ほうじ茶", nud))
                 Assert.Equal({"ほうじ茶", "ほうじ茶"}, {f.Text, Row("Name")})

                 Assert.Equal("", Leave(nud, Sub() nud.Value = 4000000, name))
                 Assert.Equal("2|4000000", Row("Unit", "TimerValue"))
                 Ctl(Of RadioButton)(f, "rdoM").Checked = True
                 Assert.Equal("1|3932159", Row("Unit", "TimerValue"))
                 Ctl(Of RadioButton)(f, "rdoH").Checked = True
                 Assert.Equal("0|65536", Row("Unit", "TimerValue"))
                 Leave(nud, Sub() nud.Value = 70000, name)
                 Assert.Equal(65536D, nud.Value)
                 Leave(nud, Sub() nud.Value = 2, name)
                 Assert.Equal("0|2", Row("Unit", "TimerValue"))
                 Ctl(Of CheckBox)(f, "cbxCountMode").Checked = True
                 Assert.True(Ctl(Of RadioButton)(f, "rdoS").Checked)
                 Assert.Equal("2|7200|1753", Row("Unit", "TimerValue", "StartTime"))
                 f.Close()
             End Sub)
    End Sub

    ' the converter takes the timer's value and unit, turns days/hours/minutes/seconds into the timer value (↓)
    ' and back (↑), or a timeout day and clock time into seconds from now; 適用 hands value and unit to the timer.
    <Fact>
    Public Sub Converter_ConvertsBothWaysAndHandsBack()
        AddRow(_id, "紅茶", 1, 1565, Now)
        OnUi(Sub()
                 Dim f = Open()
                 Dim seen As New List(Of String)
                 WithDialog(Of Tmr.DL_Convert)(Sub() Btn(f, "btnConvert").PerformClick(),
                     Sub(dl)
                         Dim n = Function(box As String) Ctl(Of NumericUpDown)(dl, box)
                         Dim values = Function() String.Join(",", From b In {"nudDay", "nudH", "nudM", "nudS", "nudTimerValue"} Select CStr(n(b).Value))
                         seen.Add(values())
                         ' クリア empties every box and leaves the dialog open.
                         n("nudDay").Value = 1 : n("nudH").Value = 2
                         Btn(dl, "btnClear").PerformClick()
                         seen.Add(values() & "," & dl.Visible)
                         n("nudDay").Value = 1 : n("nudH").Value = 2 : n("nudM").Value = 3 : n("nudS").Value = 4
                         Ctl(Of RadioButton)(dl, "rdoS").Checked = True
                         Btn(dl, "btnBlanch2Full").PerformClick()
                         seen.Add(values())
                         Btn(dl, "btnFull2Blanch").PerformClick()
                         seen.Add(values())
                         Btn(dl, "btnBlanch2Full").PerformClick()
                         seen.Add(values())
                         ' 前 (hour box limited to the clock hour): ↑ still breaks down, and a later day folds into hours.
                         Ctl(Of RadioButton)(dl, "rdoBefore").Checked = True
                         Btn(dl, "btnFull2Blanch").PerformClick()
                         seen.Add(values())
                         Ctl(Of DateTimePicker)(dl, "dtpTimeoutDay").Value = Today.AddDays(3)
                         Dim days As Decimal = n("nudDay").Value
                         seen.Add(String.Join(" / ", TimerWindowTests.MessageBoxesOf(Sub() Btn(dl, "btnBlanch2Full").PerformClick())) & "|" & (days > 0 AndAlso n("nudTimerValue").Value = days * 86400))
                         Ctl(Of RadioButton)(dl, "rdoEqualAfter").Checked = True
                         ' Timeout tomorrow at 12:00:00, in seconds from now; hour 30 is refused with a message.
                         Ctl(Of RadioButton)(dl, "rdoClockValue").Checked = True
                         Ctl(Of DateTimePicker)(dl, "dtpTimeoutDay").Value = Today.AddDays(1)
                         n("nudH").Value = 30
                         seen.Add(String.Join(" / ", TimerWindowTests.MessageBoxesOf(Sub() Btn(dl, "btnBlanch2Full").PerformClick())))
                         n("nudH").Value = 12
                         Btn(dl, "btnBlanch2Full").PerformClick()
                         seen.Add(Math.Abs(n("nudTimerValue").Value - CDec((Today.AddDays(1).AddHours(12) - Now).TotalSeconds)).ToString("0"))
                         Btn(dl, "btnFull2Blanch").PerformClick()
                         Btn(dl, "OK_Button").PerformClick()
                         End Sub)
                     Assert.Equal({"1,2,5,0,1565", "0,0,0,0,0,True", "0,26,3,4,93784", "1,2,3,4,93784", "0,26,3,4,93784", "1,2,3,4,93784", "|True"}, seen.Take(7))
                     Assert.Contains("変換できない値です", seen(7))
                     Assert.InRange(CInt(seen(8)), 0, 2)
                     Dim value As Decimal = Ctl(Of NumericUpDown)(f, "nudTimer").Value
                     Assert.InRange(value, 1D, 2 * 86400D)
                     Assert.True(Ctl(Of RadioButton)(f, "rdoS").Checked)
                     Assert.Equal("2|" & value, Row("Unit", "TimerValue"))
                     f.Close()
             End Sub)
    End Sub

    ' the alarm dialog lists the .wav files of Media (GetWindowsDirectory gives nothing here); a chosen sound is
    ' test-played and stopped; a user file past 255 bytes of Shift_JIS is refused and a .txt taken; OK saves the
    ' Media row, inserted the first time and updated after.
    <Fact>
    Public Sub AlarmDialog_ListsPlaysChoosesAndSaves()
        AddRow(_id, "紅茶", 2, 60, Now)
        Dim deep As String = Path.Combine(_dir, New String("a"c, 110), New String("b"c, 110))
        Directory.CreateDirectory(deep)
        File.WriteAllText(Path.Combine(deep, "アラーム.txt"), "x")
        Dim text As String = Path.Combine(_dir, "alarm.txt")
        File.WriteAllText(text, "お茶が入りました")
        Dim seen As New List(Of String)
        ' Mono's open dialog starts on the Desktop folder, which this home lacks, and keeps its last folder and files
        ' in its settings (~/.mono/mwf_config), put back after.
        Dim desktop As String = Environment.GetEnvironmentVariable("XDG_DESKTOP_DIR")
        Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", _dir)
        Dim config As Type = GetType(Form).Assembly.GetType("System.Windows.Forms.MWFConfig")
        Dim kept = (From name In {"LastFolder", "FileNames"} Select name, value = config.GetMethod("GetValue").Invoke(Nothing, {"FileDialog", name})).ToArray()
        Try
            OnUi(Sub()
                     Dim f = Open()
                     WithDialog(Of Tmr.DL_Media)(Sub() Btn(f, "btnSound").PerformClick(),
                         Sub(dl)
                             Dim lst = Ctl(Of ListBox)(dl, "lstSys"), path = Ctl(Of TextBox)(dl, "txtPath")
                             seen.Add(String.Join(",", From i In lst.Items.Cast(Of Object)() Select lst.GetItemText(i)))
                             AlsaSink.Clear()
                             lst.SelectedIndex = 1
                             seen.Add(path.Text)
                             Btn(dl, "btnTest").PerformClick()
                             seen.Add(PumpUntil(Function() AlsaSink.Bytes > 20000, 3000).ToString)
                             Btn(dl, "btnStop").PerformClick()
                             Ctl(Of RadioButton)(dl, "rdoUsr").Checked = True
                             seen.Add(ChooseFile(dl, IO.Path.Combine(deep, "アラーム.txt")).Contains("ファイルへのパスが長すぎます").ToString)
                             seen.Add(path.Text)
                             seen.Add(ChooseFile(dl, text))
                             seen.Add(path.Text)
                             Ctl(Of CheckBox)(dl, "cbxAutoRepeat").Checked = True
                             Ctl(Of CheckBox)(dl, "cbxIsUse").Checked = True
                             Btn(dl, "OK_Button").PerformClick()
                         End Sub)
                     ' Opened again: the row is read back; a system sound now, test-played repeating and stopped.
                     WithDialog(Of Tmr.DL_Media)(Sub() Btn(f, "btnSound").PerformClick(),
                         Sub(dl)
                             seen.Add(Ctl(Of TextBox)(dl, "txtPath").Text)
                             Ctl(Of RadioButton)(dl, "rdoSys").Checked = True
                             AlsaSink.Clear()
                             Ctl(Of ListBox)(dl, "lstSys").SelectedIndex = 1
                             seen.Add(PumpUntil(Function() AlsaSink.Bytes > 3 * 44100, 3000).ToString)
                             Btn(dl, "btnStop").PerformClick()
                             seen.Add(StaysSilent().ToString)
                             Btn(dl, "OK_Button").PerformClick()
                         End Sub)
                     f.Close()
                 End Sub)
        Finally
            Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", desktop)
            For Each k In kept
                If k.value Is Nothing Then
                    config.GetMethod("RemoveClassValue").Invoke(Nothing, {"FileDialog", k.name})
                Else
                    config.GetMethod("SetValue").Invoke(Nothing, {"FileDialog", k.name, k.value})
                End If
            Next
            config.GetMethod("Flush").Invoke(Nothing, Nothing)
        End Try
        Dim media = Path.Combine("Media", "ding.wav")
        Assert.Equal({"chimes.wav,ding.wav", media, "True", "True", media, "", text, text, "True", "True"}, seen)
        Dim r As DataRow = _dbc.SelectData("SELECT * FROM Media", T, TcDbClassLite.TRN_TYPE.NONE).Tables(0).Rows(0)
        Assert.Equal({_id, media, "True", "True", "True"},
                     {r("ID").ToString, r("mediapath").ToString, r("isautorepeat").ToString, r("issystemsound").ToString, r("isuse").ToString})
    End Sub

    ' Under a window manager (jwm, as the README starts the suite): the alarm dialog, laid out larger by the font
    ' scaling, shows every control inside it.
    <Fact>
    Public Sub AlarmDialog_FitsUnderAWindowManager()
        AddRow(_id, "紅茶", 2, 60, Now)
        Dim outside As String = Nothing
        Using wm As Process = Process.Start(New ProcessStartInfo("jwm") With {.UseShellExecute = False})
            Try
                Thread.Sleep(1000)
                OnUi(Sub()
                         Dim f = Open()
                         WithDialog(Of Tmr.DL_Media)(Sub() Btn(f, "btnSound").PerformClick(),
                             Sub(dl)
                                 Pump(1000)
                                 outside = String.Join(",", From c In dl.Controls.Cast(Of Control)() Where Not dl.ClientRectangle.Contains(c.Bounds) Select c.Name)
                                 dl.Close()
                             End Sub)
                         f.Close()
                     End Sub)
            Finally
                wm.Kill()
            End Try
        End Using
        Assert.Equal("", outside)
    End Sub

    ' The user in the alarm dialog: ファイル選択, types file into Mono's open dialog and presses Open (again after
    ' Mono's own warning, here that the home has no Desktop; Cancel after 5 s); gives the program's messages after.
    Private Shared Function ChooseFile(ByVal dl As Tmr.DL_Media, ByVal file As String) As String
        Dim nonPublic = BindingFlags.NonPublic Or BindingFlags.Instance
        Dim ofd = CType(GetType(Tmr.DL_Media).GetProperty("ofdMedia", nonPublic).GetValue(dl), OpenFileDialog)
        Dim field = Function(name As String) GetType(FileDialog).GetField(name, nonPublic).GetValue(ofd)
        Dim tries As Integer = 0
        Using answer As New Windows.Forms.Timer With {.Interval = 250}
            AddHandler answer.Tick, Sub()
                                        Dim box = CType(field("fileNameComboBox"), ComboBox)
                                        If Not box.Visible OrElse Not box.Enabled Then Exit Sub
                                        tries += 1
                                        If tries > 20 Then
                                            CType(field("cancelButton"), Button).PerformClick()
                                            Exit Sub
                                        End If
                                        box.Text = file
                                        CType(field("openSaveButton"), Button).PerformClick()
                                    End Sub
            answer.Start()
            Return String.Join(" / ", TimerWindowTests.MessageBoxesOf(Sub() Btn(dl, "btnFile").PerformClick()).Where(Function(m) m.StartsWith("処理確認")))
        End Using
    End Function

    ' at timeout a .txt alarm is read aloud; a repeated .wav goes on until the stop-sound button.
    <Fact>
    Public Sub Alarm_TextSpokenAndRepeatStoppedByButton()
        Dim text As String = Path.Combine(_dir, "alarm.txt")
        File.WriteAllText(text, "お茶が入りました")
        AddRow(_id, "紅茶", 2, 1, Now)
        AddAlarm(text, False)
        OnUi(Sub()
                 Dim f = Open()
                 AlsaSink.Clear()
                 Btn(f, "btnStartStop").PerformClick()
                 Assert.True(PumpUntil(Function() Shown(f) = "時間です", 2500), "no timeout")
                 Assert.True(PumpUntil(Function() AlsaSink.Bytes > 40000, 8000), "the text was not spoken")
                 f.Close()
                 _dbc.UpdateData("UPDATE Media SET mediapath='" & Sound("chimes") & "', isautorepeat='True'", T)
                 f = Open()
                 AlsaSink.Clear()
                 Btn(f, "btnStartStop").PerformClick()
                 Assert.True(PumpUntil(Function() Shown(f) = "時間です", 2500), "no timeout")
                 Assert.True(PumpUntil(Function() AlsaSink.Bytes > 3 * 44100, 6000), "the alarm did not repeat")
                 Btn(f, "btnStopSound").PerformClick()
                 Assert.False(Btn(f, "btnStopSound").Visible)
                 Assert.True(StaysSilent(), "the alarm went on")
                 f.Close()
             End Sub)
    End Sub

    ' the manager's commands arrive as WM_COPYDATA (C_ProcMessage) at the window found by its title.
    <Fact>
    Public Sub ManagerCommands_ActOnTheWindow()
        AddRow(_id, "紅茶", 1, 1, Now)
        OnUi(Sub()
                 Dim f = Open()
                 Dim send = Sub(command As String, done As Func(Of Boolean))
                            Dim hWnd As Integer = 0
                            Assert.True(PumpUntil(Function()
                                                      hWnd = C_ProcMessage.FindWindow(vbNullString, "紅茶")
                                                      Return hWnd <> 0
                                                  End Function))
                            Dim cds As New C_ProcMessage.COPYDATASTRUCT With {.lpData = command, .cbData = Text.Encoding.Default.GetBytes(command).Length + 1}
                            Assert.NotEqual(0, C_ProcMessage.SendMessage(hWnd, &H4A, 0, cds))
                            Assert.True(PumpUntil(done, 2000), command)
                        End Sub
                 send("LOCATION_30_40", Function() f.Location = New Point(30, 40))
                 send("STSP_NC", Function() Shown(f) = "00:01:00")
                 send("STSP_NC", Function() Shown(f) = "00:00:59")     ' counting: left counting
                 send("STSP_AL", Function() Shown(f) = "再起動")
                 send("STSP_AL", Function() Shown(f) = "00:01:00")
                 ' Minimising needs a window manager, which xvfb-run has not: these only arrive.
                 send("SMALL", Function() True)
                 send("OPEN", Function() True)
                 Dim other As New Form With {.StartPosition = FormStartPosition.Manual, .Location = f.Location}
                 other.Show()
                 send("T_VIEW", Function() StackPlace(f) > StackPlace(other))
                 send("U_VIEW", Function() StackPlace(f) < StackPlace(other))
                 other.Close()
                 Assert.True(f.Visible)
                 send("CLOSE", Function() Not f.Visible)
                 Assert.Equal("True|30|40", Row("IsUse", "xlocation", "ylocation"))
             End Sub)
    End Sub

    ' without the manager's window the timer closes itself (about 6 s) and saves.
    <Fact>
    Public Sub WithoutManager_ClosesItselfAndSaves()
        AddRow(_id, "紅茶", 2, 60, Now)
        OnUi(Sub()
                 Dim f = Open()
                 f.Location = New Point(50, 60)
                 Assert.True(PumpUntil(Function() Not f.Visible, 9000))
                 Assert.Equal("50|60", Row("xlocation", "ylocation"))
             End Sub, withManager:=False)
    End Sub

    ' the new-timer button starts the timer program (MultiTimer-II.exe of the current folder); given no timer
    ' ID, it closes again.
    <Fact>
    Public Sub NewTimerButton_StartsTheTimerProgram()
        AddRow(_id, "紅茶", 2, 60, Now)
        Dim timers = Function() New HashSet(Of String)(From d In Directory.GetDirectories("/proc")
                                                       Where Char.IsDigit(Path.GetFileName(d)(0)) AndAlso Read(Path.Combine(d, "cmdline")).Contains("MultiTimer-II.exe")
                                                       Select Path.GetFileName(d))
        OnUi(Sub()
                 Dim f = Open()
                 Dim before = timers()
                 Environment.CurrentDirectory = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../run"))
                 GetType(Tmr.F_Main).GetMethod("btnNew_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {Btn(f, "btnNew"), EventArgs.Empty})
                 Dim started As String = Nothing
                 Assert.True(PumpUntil(Function()
                                           started = timers().Except(before).FirstOrDefault()
                                           Return started IsNot Nothing
                                       End Function))
                 Assert.True(PumpUntil(Function() Not Directory.Exists("/proc/" & started), 15000), "the started timer did not close")
                 f.Close()
             End Sub)
    End Sub

    Private Shared Function Read(ByVal file As String) As String
        Try
            Return IO.File.ReadAllText(file)
        Catch ex As IOException
            Return ""
        End Try
    End Function

    ' SaveTimer reads the two-line display above 999 hours ("1000:00:" CrLf "10") back into seconds.
    <Fact>
    Public Sub SaveTimer_ReadsTwoLineDisplayAbove999Hours()
        AddRow(_id, "長期", 2, 3600010, SqlDateTime.MinValue.Value.AddSeconds(3700000), isUse:=True)
        OnUi(Sub()
                 Dim f = Open()
                 Assert.True(PumpUntil(Function() Shown(f).StartsWith("1000:00:" & vbCrLf), 1500))
                 f.Close()
             End Sub)
        Assert.InRange(CLng(Row("TimerValue")), 3600007L, 3600010L)
        Assert.Equal("True|2|1753", Row("IsUse", "Unit", "StartTime"))
    End Sub

    ' Load: a keep-time row (1753 + budget) whose remainder is the budget waits; a paused one (9999 - budget) shows
    ' its remainder grey and holds it; a running normal timer goes on less the seconds since its start; one past
    ' twice its time is marked not running and shows 時間超過.
    <Theory>
    <InlineData(600, 1, 600, False, "開始")>
    <InlineData(600, -1, 450, False, "00:07:30")>
    <InlineData(60, 20, 60, True, "00:00:40")>
    <InlineData(60, 200, 60, True, "時間超過")>
    Public Sub Load_SentinelsAndElapsedTime(ByVal budget As Integer, ByVal start As Integer, ByVal value As Integer, ByVal isUse As Boolean, ByVal shows As String)
        Dim startTime As Date = If(isUse, Now.AddSeconds(-start), If(start > 0, SqlDateTime.MinValue.Value.AddSeconds(budget), SqlDateTime.MaxValue.Value.AddSeconds(-budget)))
        AddRow(_id, "紅茶", 2, value, startTime, isUse)
        OnUi(Sub()
                 Dim f = Open()
                 Pump(1200)
                 If shows.Contains(":") Then
                     ' The load and the 1.2 s pump may take up to 3 s off a running timer.
                     Assert.InRange(Seconds(f), CLng(TimeSpan.Parse(shows).TotalSeconds) - 3, CLng(TimeSpan.Parse(shows).TotalSeconds))
                 Else
                     Assert.Equal(shows, Shown(f))
                 End If
                 If start < 0 Then Assert.Equal(Color.Gainsboro, Btn(f, "btnStartStop").BackColor)
                 If isUse Then Assert.Equal(If(start = 20, "True", "False"), Row("IsUse"))
                 f.Close()
             End Sub)
    End Sub

End Class
