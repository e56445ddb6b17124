' Tests of the manager (TimerManager): its start (the readme: Cancel ends it, OK goes on, "show next
' time" remembered; OK lists Main with its counts)
' and the MainTableAdapter round trip, in a temporary run folder with a copy of the database the build made.
Imports System.Data.SqlTypes
Imports System.IO
Imports Mgr = TimerManager

Public Class ManagerTests
    Inherits TempDbTest

    Private ReadOnly _ta As Mgr.DSS_TimerTableAdapters.MainTableAdapter

    Public Sub New()
        ' The manager reads readme.txt and Data\DB_Timer.sdf from the current directory, the adapters
        ' |DataDirectory|\Data\DB_Timer.sdf.
        MyBase.New("Data Source=|DataDirectory|\Data\DB_Timer.sdf", GarvaNex.Common.TcDbClassLite.FILETYPE.SDF)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../run/readme.txt"), Path.Combine(_dir, "readme.txt"))
        Environment.CurrentDirectory = _dir
        _ta = New Mgr.DSS_TimerTableAdapters.MainTableAdapter
    End Sub

    Private Shared Function Ctl(ByVal f As Form, ByVal name As String) As Control
        Return f.Controls.Find(name, True)(0)
    End Function

    ' Runs M_Main.Main on a UI thread of its own; a 200 ms timer there hands the open forms to tick,
    ' which answers the dialogs. Message boxes are closed and returned, as is what Main threw.
    Private Shared Function RunMain(ByVal tick As Action(Of Form)) As List(Of String)
        Dim main As Reflection.MethodInfo = GetType(Mgr.F_Main).Assembly.GetType("TimerManager.M_Main").GetMethod("Main")
        Dim errors As New List(Of String)
        Dim th As New Threading.Thread(
            Sub()
                Try
                    Using t As New Timer With {.Interval = 200}
                        Dim limit As Date = Now.AddSeconds(40)
                        AddHandler t.Tick, Sub()
                                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                                   If f.GetType().Name.Contains("MessageBox") OrElse Now > limit Then
                                                       errors.Add(f.Text & ": " & String.Join(" ", From c As Control In f.Controls Select c.Text))
                                                       f.Close()
                                                   ElseIf f.Visible Then
                                                       tick(f)
                                                   End If
                                               Next
                                           End Sub
                        t.Start()
                        main.Invoke(Nothing, {New String() {}})
                    End Using
                Catch ex As Exception
                    errors.Add(ex.ToString())
                End Try
            End Sub)
        th.SetApartmentState(Threading.ApartmentState.STA)
        th.IsBackground = True
        th.Start()
        Assert.True(th.Join(60000), "M_Main.Main did not return")
        Return errors
    End Function

    <Fact>
    Public Sub Start_ReadmeCancelEnds_OkListsTimersWithCounts()
        _ta.Insert("000", False, "お茶", 1, 3D, SqlDateTime.MinValue.Value, 0, 10, 20)
        _ta.Insert("001", False, "ゆで卵", 2, 90D, Now, 0, 30, 40)
        Dim settings As Configuration.ApplicationSettingsBase = CType(GetType(Mgr.F_Main).Assembly.GetType("TimerManager.My.MySettings").GetProperty("Default").GetValue(Nothing), Configuration.ApplicationSettingsBase)
        settings("IsShowReadme") = True

        ' Cancel on the readme (its "show next time" box shown ticked, then unticked): Main returns, no
        ' manager window was made, and the readme is still to be shown next time.
        Dim readme As String = Nothing
        Dim managerShown As Boolean = False
        Dim ticked As Boolean = False
        Assert.Empty(RunMain(Sub(f)
                                 If TypeOf f Is Mgr.DL_Readme AndAlso readme Is Nothing Then
                                     readme = Ctl(f, "txtReadme").Text
                                     ticked = CType(Ctl(f, "cbxIsNextRead"), CheckBox).Checked
                                     CType(Ctl(f, "cbxIsNextRead"), CheckBox).Checked = False
                                     CType(Ctl(f, "Cancel_Button"), Button).PerformClick()
                                 ElseIf TypeOf f Is Mgr.F_Main Then
                                     managerShown = True
                                 End If
                             End Sub))
        Assert.Equal(File.ReadAllText("readme.txt"), readme)
        Assert.Contains("①TimerManager", readme)
        Assert.False(managerShown)
        Assert.True(ticked)
        Assert.True(CBool(settings("IsShowReadme")))

        ' OK: the manager lists Main's rows and counts none running; a row set running is counted at the
        ' next 3-second refresh.
        Dim names As String = "", timerCnt As String = "", actNum As String = ""
        Assert.Empty(RunMain(Sub(f)
                                 If TypeOf f Is Mgr.DL_Readme Then
                                     CType(Ctl(f, "OK_Button"), Button).PerformClick()
                                 ElseIf TypeOf f Is Mgr.F_Main Then
                                     Dim grid As DataGridView = CType(Ctl(f, "dgList"), DataGridView)
                                     If names = "" AndAlso grid.Rows.Count = 2 AndAlso Ctl(f, "lblActNum").Text = "0" Then
                                         names = String.Join(",", From r As DataGridViewRow In grid.Rows Select r.Cells(2).Value)
                                         timerCnt = Ctl(f, "lblTimerCnt").Text
                                         actNum = Ctl(f, "lblActNum").Text
                                         _ta.Update("001", True, "ゆで卵", 2, 90D, Now, 0, 30, 40, "001")
                                     ElseIf names <> "" AndAlso Ctl(f, "lblActNum").Text = "1" Then
                                         actNum &= ">1"
                                         f.Close()
                                     End If
                                 End If
                             End Sub))
        Assert.Equal("お茶,ゆで卵", names)
        Assert.Equal("2", timerCnt)
        Assert.Equal("0>1", actNum)
        Assert.True(CBool(settings("IsShowReadme")))

        ' OK with the box unticked: remembered, so the next start goes straight to the manager.
        _ta.Delete("001")                               '稼働中のタイマは起動時に再起動される
        Dim readmes As Integer = 0
        For Each untick As Boolean In {True, False}
            Assert.Empty(RunMain(Sub(f)
                                     If TypeOf f Is Mgr.DL_Readme Then
                                         readmes += 1
                                         CType(Ctl(f, "cbxIsNextRead"), CheckBox).Checked = Not untick
                                         CType(Ctl(f, "OK_Button"), Button).PerformClick()
                                     ElseIf TypeOf f Is Mgr.F_Main Then
                                         f.Close()
                                     End If
                                 End Sub))
            Assert.False(CBool(settings("IsShowReadme")))
        Next
        Assert.Equal(1, readmes)
    End Sub

    ' Started from another folder (e.g. a shortcut with another working folder): the readme is found.
    <Fact>
    Public Sub Start_FromAnotherFolder_ReadmeShown()
        CType(GetType(Mgr.F_Main).Assembly.GetType("TimerManager.My.MySettings").GetProperty("Default").GetValue(Nothing), Configuration.ApplicationSettingsBase)("IsShowReadme") = True
        Environment.CurrentDirectory = Path.GetTempPath()
        Dim readme As String = Nothing
        Assert.Empty(RunMain(Sub(f)
                                 If TypeOf f Is Mgr.DL_Readme Then
                                     readme = Ctl(f, "txtReadme").Text
                                     CType(Ctl(f, "Cancel_Button"), Button).PerformClick()
                                 End If
                             End Sub))
        Assert.Contains("①TimerManager", readme)
    End Sub

    <Fact>
    Public Sub MainTableAdapter_RoundTrip()
        Dim keep As Date = SqlDateTime.MinValue.Value       '持ち時間の未起動（1753年）
        Dim start As New Date(2026, 12, 15, 18, 57, 49)
        Dim t As New Mgr.DSS_Timer.MainDataTable
        t.AddMainRow("000", True, "持ち時間", 2, 330D, keep, 0, 10, 20)
        t.AddMainRow("001", False, "通常", 1, 2.5D, start, 0, 30, 40)
        Assert.Equal(2, _ta.Update(t))

        Dim back As Mgr.DSS_Timer.MainDataTable = _ta.GetData()
        Assert.True(back.FindByID("000").IsUse)
        Assert.False(back.FindByID("001").IsUse)
        Assert.Equal(keep, back.FindByID("000").StartTime)
        Assert.Equal(start, back.FindByID("001").StartTime)
        Assert.Equal(330D, back.FindByID("000").TimerValue)
        Assert.Equal(2.5D, back.FindByID("001").TimerValue)

        back.FindByID("000").IsUse = False
        back.FindByID("001").TimerValue = 45D
        Assert.Equal(2, _ta.Update(back))
        Dim again As Mgr.DSS_Timer.MainDataTable = _ta.GetData()
        Assert.False(again.FindByID("000").IsUse)
        Assert.Equal(45D, again.FindByID("001").TimerValue)
        Assert.Equal(keep, again.FindByID("000").StartTime)
    End Sub

End Class
