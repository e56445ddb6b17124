' Tests of the timer window (MultiTimerII): F_Main loading its row and the MediaTableAdapter
' round trip, and the alarm dialog DL_Media held by ID and saved under new IDs (SaveAlarmData), on a
' temporary copy of the database the build made.
Imports System.Data.SqlTypes
Imports System.IO
Imports GarvaNex.Common
Imports Tmr = MultiTimer_II

Public Class TimerWindowTests
    Inherits TempDbTest

    Private Const T As TcDbClassLite.FILETYPE = TcDbClassLite.FILETYPE.SDF

    Public Sub New()
        MyBase.New("Data Source=|DataDirectory|\Data\DB_Timer.sdf", T)
    End Sub

    ' Runs what with a timer that closes every message box shown meanwhile (one would otherwise wait
    ' for a click for ever) and gives their texts.
    Friend Shared Function MessageBoxesOf(ByVal what As Action) As List(Of String)
        Dim shown As New List(Of String)
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().Name.Contains("MessageBox")).ToArray()
                                       ' Mono's message box draws its text, kept in a string field of the form.
                                       Dim texts = From fi In f.GetType().GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.DeclaredOnly)
                                                   Where fi.FieldType Is GetType(String) Select CStr(fi.GetValue(f))
                                       shown.Add(f.Text & ": " & String.Join(" ", texts.Concat(From c As Control In f.Controls Select c.Text)))
                                       f.Close()
                                   Next
                               End Sub
            t.Start()
            what()
        End Using
        Return shown
    End Function

    ' F_Main takes its timer ID from the process's first argument, which in the test host is the test
    ' assembly's path: the row is stored under that ID. Start is 0 for now, or seconds added to the
    ' 1753 sentinel (keep-time) or taken from the 9999 one (keep-time, paused).
    <Theory>
    <InlineData(1, 3, 0, False, False)>
    <InlineData(2, 600, 1, True, False)>
    <InlineData(2, 600, -1, True, True)>
    Public Sub Window_LoadsItsRow(ByVal unit As Integer, ByVal value As Integer, ByVal start As Integer, ByVal keepTime As Boolean, ByVal paused As Boolean)
        Dim startTime As Date = If(start = 0, Now, If(start > 0, SqlDateTime.MinValue.Value.AddSeconds(value), SqlDateTime.MaxValue.Value.AddSeconds(-value)))
        _dbc.UpdateData("INSERT INTO Main (ID, IsUse, Name, Unit, TimerValue, StartTime, processid, xlocation, ylocation) VALUES('" &
                        Environment.GetCommandLineArgs()(1) & "', 'False', '紅茶タイマ', " & unit & ", " & value & ", '" & startTime.ToString & "', 0, 120, 90)", T)
        Dim f As New Tmr.F_Main
        Assert.Empty(MessageBoxesOf(Sub()
                                        f.Show()
                                        For i As Integer = 1 To 10
                                            Application.DoEvents()
                                            Threading.Thread.Sleep(20)
                                        Next
                                    End Sub))
        Using f
            Dim ctl As Func(Of String, Control) = Function(name) f.Controls.Find(name, True)(0)
            Assert.Equal("紅茶タイマ", f.Text)
            Assert.Equal(New Point(120, 90), f.Location)
            Assert.Equal({unit = 0, unit = 1, unit = 2}, {CType(ctl("rdoH"), RadioButton).Checked, CType(ctl("rdoM"), RadioButton).Checked, CType(ctl("rdoS"), RadioButton).Checked})
            Assert.Equal(CDec(value), CType(ctl("nudTimer"), NumericUpDown).Value)
            Assert.Equal(keepTime, CType(ctl("cbxCountMode"), CheckBox).Checked)
            Assert.Equal(paused, CType(ctl("cbxPause"), CheckBox).Checked)
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub MediaTableAdapter_RoundTrip()
        Dim ta As New Tmr.DSS_TimerTableAdapters.MediaTableAdapter
        Assert.Equal(1, ta.Insert("005", "Media\blank_8bit.wav", True, 100, False, True))
        Dim r As Tmr.DSS_Timer.MediaRow = ta.GetData().FindByID("005")
        Assert.Equal({"Media\blank_8bit.wav", "True", "100", "False", "True"},
                     {r.mediapath, r.isautorepeat.ToString, r.volume.ToString, r.issystemsound.ToString, r.isuse.ToString})

        Assert.Equal(1, ta.Update("Media\alarm.txt", False, 50, True, False, "005"))
        r = ta.GetData().FindByID("005")
        Assert.Equal({"Media\alarm.txt", "False", "50", "True", "False"},
                     {r.mediapath, r.isautorepeat.ToString, r.volume.ToString, r.issystemsound.ToString, r.isuse.ToString})
        ' The programs read the same row with their literal filters.
        Assert.Equal(1, _dbc.SelectData("SELECT * FROM Media WHERE isuse<>'True' AND issystemsound='True'", T, TcDbClassLite.TRN_TYPE.NONE).Tables(0).Rows.Count)

        Assert.Equal(1, ta.Delete("005"))
        Assert.Equal(0, ta.GetData().Count)
    End Sub

    ' The manager's copy makes the dialog with the source's ID (New DL_Media(key)), then saves it under
    ' each new ID: an insert first, an update when the row is there.
    <Fact>
    Public Sub AlarmDialog_HeldByIdSavedUnderNewId()
        ' The system sounds are listed from Media in the current directory (this machine has no Windows folder).
        Directory.CreateDirectory(Path.Combine(_dir, "Media"))
        File.WriteAllBytes(Path.Combine(_dir, "Media/chimes.wav"), {})
        Environment.CurrentDirectory = _dir
        Dim ta As New Tmr.DSS_TimerTableAdapters.MediaTableAdapter
        ta.Insert("005", "/home/user/alarm.txt", True, 100, False, True)
        Dim dl As Tmr.DL_Media = Nothing
        Assert.Empty(MessageBoxesOf(Sub()
                                        dl = New Tmr.DL_Media("005")
                                        dl.Id = "006"
                                        dl.SaveAlarmData()
                                    End Sub))
        Using dl
            Dim r As Tmr.DSS_Timer.MediaRow = ta.GetData().FindByID("006")
            Assert.Equal({"/home/user/alarm.txt", "True", "False", "True"}, {r.mediapath, r.isautorepeat.ToString, r.issystemsound.ToString, r.isuse.ToString})
            CType(dl.Controls.Find("cbxIsUse", True)(0), CheckBox).Checked = False
            dl.SaveAlarmData()
        End Using
        Assert.False(ta.GetData().FindByID("006").isuse)
        Assert.True(ta.GetData().FindByID("005").isuse)
        Assert.Equal(2, ta.GetData().Count)
    End Sub

End Class
