''' <summary>
''' Converts a timer value between a single unit of hours, minutes or seconds and a breakdown into
''' days, hours, minutes and seconds, or works the value out from a target date and time of day. The
''' caller sets TimeSpanValue and TotalTime before showing the dialog. Load spreads TotalTime over
''' the breakdown boxes, and the two conversion buttons move values between nudTimerValue and those
''' boxes, writing pTotalTime as they go, so TotalTime holds the last converted value afterwards.
''' _BaseTime is the reference "now" for date limits and time-of-day differences, and SetDaydiff,
''' the mode radios and a day rollover renew it. _IsLoading stops the events raised while Load fills
''' the form from calling SetDaydiff, and the window's own close command is blocked, so the dialog
''' ends through OK or Cancel.
''' </summary>
Public Class DL_Convert
    Public Enum TIMESPAN As Integer
        HOUR = 0
        MIN
        SEC
    End Enum

    ''' <summary>
    ''' Unit of TotalTime and nudTimerValue, which picks the breakdown that Load and the conversion
    ''' buttons use; rdo_CheckedChanged keeps it in step with the unit radios.
    ''' </summary>
    Private pTimeSpan As TIMESPAN = DL_Convert.TIMESPAN.SEC
    ''' <summary>
    ''' Timer value in the pTimeSpan unit; both conversion buttons overwrite it.
    ''' </summary>
    Private pTotalTime As Long = 0
    Private secValue As Long

    Private _BaseTime As DateTime       '日付計算の基本時刻
    ''' <summary>
    ''' True through Load, because setting MinDate and the default day-pattern radio there raises
    ''' handlers that would otherwise run SetDaydiff.
    ''' </summary>
    Private _IsLoading As Boolean       'フォームロード中フラグ

    Private Const DIP_WIDTH_MAX As Integer = 354
    Private Const DIP_WIDTH_MIN As Integer = 115

    ''' <summary>
    ''' タイマ値単位。(デフォルトは秒)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property TimeSpanValue() As TIMESPAN
        Get
            Return pTimeSpan
        End Get
        Set(ByVal value As TIMESPAN)
            pTimeSpan = value
        End Set
    End Property

    ''' <summary>
    ''' 時間変換対象のタイマ値を保持・提供するプロパティ。
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property TotalTime() As Long
        Get
            Return pTotalTime
        End Get
        Set(ByVal value As Long)
            pTotalTime = value
        End Set
    End Property

    ''' <summary>
    ''' コントロールボックスの終了を無効にする
    ''' </summary>
    ''' <param name="m"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Const WM_SYSCOMMAND As Integer = &H112
        Const SC_CLOSE As Integer = &HF060
        Const WM_NCHITTEST As Integer = &H84
        Const HTCLIENT As Integer = 1
        Const HTCAPTION As Integer = 2

        Select Case m.Msg
            Case WM_SYSCOMMAND
                ' The low four bits of wParam are used internally by the system, so they are
                ' masked off before the comparison with SC_CLOSE.
                Dim Command As Integer = m.WParam.ToInt32() And &HFFF0
                If Command = SC_CLOSE Then
                    ' Returning without calling the base handler drops the close command; OK and
                    ' Cancel still close through Me.Close().
                    Exit Sub
                End If
                MyBase.WndProc(m)
            Case WM_NCHITTEST
                ' The base handler runs first so its hit-test result can be read; a hit on bare
                ' client area is reported as a caption hit, which lets the user drag the window
                ' from there.
                MyBase.WndProc(m)
                If m.Result.ToInt32() = HTCLIENT Then
                    m.Result = New IntPtr(HTCAPTION)
                End If
            Case Else
                MyBase.WndProc(m)
        End Select
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As System.EventArgs) Handles OK_Button.Click
        ' Setting DialogResult before Close makes ShowDialog return OK, with TotalTime holding the
        ' last conversion.
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As System.EventArgs) Handles Cancel_Button.Click
        ' A conversion run before Cancel has already changed pTotalTime, and nothing here restores
        ' it.
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub DL_Convert_Load(sender As Object, e As EventArgs) Handles Me.Load
        _IsLoading = True
        nudTimerValue.Maximum = SEC_MAX         '秒単位の最大(65535時間59分59秒)
        nudDay.Maximum = DAY_MAX                '日の最大(現在2730日)
        nudH.Maximum = HOUR_MAX                 '最大時間のデフォルト(補正動作有)
        nudM.Maximum = 59
        nudS.Maximum = 59
        ' This raises rdoDayPattern_CheckedChanged, which skips SetDaydiff because _IsLoading is
        ' set.
        rdoEqualAfter.Checked = True

        dtpTimeoutDay.MinDate = Now                         '今日から
        _BaseTime = Now
        dtpTimeoutDay.MaxDate = DateAdd(DateInterval.Day, DAY_MAX, _BaseTime)   '2730日先まで

        Me.MaximumSize = Me.Size        'MAXサイズをロードサイズに固定
        ' Checking a unit radio here can raise rdo_CheckedChanged, which sets nudH.Maximum for
        ' that unit before the hours are written.
        Select Case pTimeSpan
            Case TIMESPAN.HOUR
                rdoH.Checked = True         '時間
                lblUnit.Text = "時間"
                ' In the hour unit the whole value goes into nudH, so it must lie within
                ' nudH.Maximum, or NumericUpDown raises an exception.
                nudH.Value = pTotalTime     'H変換値
                secValue = pTotalTime * 3600      'タイムアウト秒に変換
            Case TIMESPAN.MIN
                rdoM.Checked = True         '分
                lblUnit.Text = "分"
                If pTotalTime > 0 Then
                    ' Example: 125 minutes gives nudH 2 and nudM 125 - 120 = 5.
                    nudH.Value = pTotalTime \ 60
                    nudM.Value = CDec(pTotalTime) - (nudH.Value * 60)
                End If
                secValue = pTotalTime * 60      'タイムアウト秒に変換
            Case Else
                rdoS.Checked = True         '秒
                lblUnit.Text = "秒"
                If pTotalTime > 0 Then
                    ' Example: 3725 seconds gives nudH 1, nudM (3725 - 3600) \ 60 = 2 and nudS
                    ' 3725 - 3600 - 120 = 5.
                    nudH.Value = pTotalTime \ 3600
                    nudM.Value = (pTotalTime - (CLng(nudH.Value) * 3600)) \ 60
                    nudS.Value = CDec(pTotalTime) - (nudH.Value * 3600) - (nudM.Value * 60)
                End If
                secValue = pTotalTime  'タイムアウト秒に変換
        End Select
        If nudH.Value >= 24 Then
            ' Days are split off the hours, e.g. 50 h gives nudDay 2 and nudH 2, so that ↓ adds them
            ' back once.
            nudDay.Value = nudH.Value \ 24       '2～2730日単位は４桁に収まるのでそのまま日に設定
            nudH.Value = nudH.Value Mod 24
        End If
        ' nudTimerValue gets the original value whatever way the hours were split into days.
        nudTimerValue.Value = pTotalTime
        lblNow.Text = _BaseTime.ToString("HH:mm:ss")
        _IsLoading = False
    End Sub

    ''' <summary>
    ''' 日計算結果を時間に変換実行 2730日まで
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnD2h_Click(sender As Object, e As EventArgs) Handles btnD2h.Click
        ' With zero days nudH is left untouched. This also runs first in btnBlanch2Full_Click, so
        ' that duration path sees the whole duration in nudH with nudDay at 0.
        If nudDay.Value > 0 Then
            ' Folds days into hours, capped at the unit's hour maximum (65536, or 65535 in the minute
            ' and second units); 2730 days is 65520 hours. The folded hours are a count, so the
            ' limits SetDaydiff put on the hour input (the clock hour in 前) no longer apply.
            nudH.Maximum = If(rdoH.Checked, HOUR_MAX, 65535)
            If (nudDay.Value * 24) + nudH.Value >= HOUR_MAX Then
                '時間が最大値を超える場合は、最大値にする。
                nudDay.Value = DAY_MAX
                nudH.Value = nudH.Maximum
            Else
                ' Example: 3 days and 5 hours give nudH 77.
                nudH.Value = (nudDay.Value * 24) + nudH.Value
            End If
            ' Cleared in both branches so the days are not counted a second time.
            nudDay.Value = 0                    '０クリア
        End If
    End Sub

    ''' <summary>
    ''' 全項目単位の計算。秒・分・時間の計算結果を時間・分・秒にブレイクダウンする。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnFull2Blanch_Click(sender As Object, e As EventArgs) Handles btnFull2Blanch.Click
        nudDay.Value = 0            '一応クリア 結果 時間単位にした上で２４時間を超える場合は日数と時間を表現する。
        nudH.Value = 0
        nudM.Value = 0
        nudS.Value = 0
        ' The result is a count, to which the limits SetDaydiff put on the inputs (the clock time in
        ' 前, fewer hours for later days in 以降) do not apply.
        nudH.Maximum = If(rdoH.Checked, HOUR_MAX, 65535)
        nudM.Maximum = 59
        nudS.Maximum = 59
        ' The value typed into nudTimerValue becomes the new pTotalTime before it is broken down.
        pTotalTime = nudTimerValue.Value

        Select Case pTimeSpan
            Case TIMESPAN.HOUR
                If pTotalTime > HOUR_MAX Then
                    pTotalTime = HOUR_MAX   '65536時間を超える場合は65536時間がMAX
                End If
                nudH.Value = pTotalTime
                secValue = pTotalTime * 3600
            Case TIMESPAN.MIN
                If pTotalTime > 0 Then
                    ' Above 65535 whole hours the breakdown is pinned at 65535:59, so it never
                    ' goes past nudH.Maximum.
                    If (pTotalTime \ 60) > 65535 Then
                        nudH.Value = 65535          '65536時間を超える場合は65536時間がMAX
                        nudM.Value = 59
                    Else
                        nudH.Value = pTotalTime \ 60
                        nudM.Value = CDec(pTotalTime) - (nudH.Value * 60)
                    End If
                End If
                secValue = pTotalTime * 60      'タイムアウト秒に変換
            Case Else
                If pTotalTime > 0 Then
                    If (pTotalTime \ 3600) > 65535 Then
                        nudH.Value = 65535          '65536時間を超える場合は65536時間がMAX
                        nudM.Value = 59
                        nudS.Value = 59
                    Else
                        ' Example: 90061 seconds give 25 h 1 min 1 s, and the day split below
                        ' turns that into 1 day and 1 hour.
                        nudH.Value = pTotalTime \ 3600
                        nudM.Value = (pTotalTime - (CLng(nudH.Value) * 3600)) \ 60
                        nudS.Value = CDec(pTotalTime) - (nudH.Value * 3600) - (nudM.Value * 60)
                    End If
                End If
                secValue = pTotalTime  'タイムアウト秒に変換
        End Select
        If nudH.Value >= 24 Then
            '２４時間を超える場合は２４時間で割って日数と残りの時間を表示
            nudDay.Value = nudH.Value \ 24
            nudH.Value = nudH.Value Mod 24
        Else
            '２４時間未満の場合
            nudDay.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' 各値からタイムアウト値を計算する処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnBlanch2Full_Click(sender As Object, e As EventArgs) Handles btnBlanch2Full.Click
        ' A failure, such as a result above nudTimerValue.Maximum or an impossible date, goes to
        ' the catch, which leaves pTotalTime unchanged.
        Try
            Dim timeoutBaseTime As DateTime
            ' Zeroed first because each unit below builds its result by adding to it.
            nudTimerValue.Value = 0
            If rdoTimeValue.Checked Then
                '日からの時間計算値変換（その後は下統合処理と一緒）
                btnD2h_Click(sender, e)
                Select Case pTimeSpan
                    Case TIMESPAN.HOUR
                        If nudH.Value < HOUR_MAX Then
                            '初期状態（時は最大値に達してないため日→時変換の計算結果を使用）
                            If nudH.Value > 0 Then
                                nudTimerValue.Value = nudH.Value
                            End If
                            If nudM.Value > 59 Then
                                nudTimerValue.Value += nudM.Value \ 60  '分が一時間を超えている場合は、加算
                            ElseIf nudM.Value > 0 Then
                                nudTimerValue.Value += 1
                            End If
                            If nudS.Value > 59 Then
                                nudTimerValue.Value += nudS.Value \ 3600
                            ElseIf nudS.Value > 0 Then
                                If nudM.Value = 0 Then nudTimerValue.Value += 1
                            End If
                        Else
                            '時が既に最大の場合にEvent処理で設定された時刻にしたがうため、クリア
                            nudTimerValue.Value = nudH.Value
                            nudM.Value = 0
                            nudS.Value = 0
                        End If
                        secValue = (nudTimerValue.Value * 3600)
                    Case TIMESPAN.MIN
                        If nudH.Value > 0 Then
                            nudTimerValue.Value = nudH.Value * 60
                        End If
                        nudTimerValue.Value += nudM.Value
                        ' Leftover seconds round up by one minute, e.g. 1 h 5 min 10 s gives 66.
                        If nudS.Value > 0 Then nudTimerValue.Value += 1
                        secValue = (nudTimerValue.Value * 60)
                    Case Else
                        If nudH.Value > 0 Then
                            nudTimerValue.Value = nudH.Value * 3600
                        End If
                        If nudM.Value > 0 Then
                            nudTimerValue.Value += (nudM.Value * 60)
                        End If
                        ' Example: 1 h 2 min 5 s gives 3600 + 120 + 5 = 3725.
                        nudTimerValue.Value += nudS.Value
                        secValue = nudTimerValue.Value
                End Select
            Else
                'タイムアウト時刻からの変換
                timeoutBaseTime = New DateTime(dtpTimeoutDay.Value.Year, dtpTimeoutDay.Value.Month, dtpTimeoutDay.Value.Day, CInt(nudH.Value), CInt(nudM.Value), CInt(nudS.Value))
                ' A target at or before _BaseTime is refused before any value is written, so
                ' nudTimerValue stays 0 and pTotalTime keeps its old value.
                If _BaseTime >= timeoutBaseTime Then
                    MessageBox.Show(lblNow.Text + " 以降を入力してください。", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return
                End If

                Select Case pTimeSpan
                    Case TIMESPAN.HOUR
                        ' The difference is taken from _BaseTime, the moment shown in lblNow, not
                        ' from the current time.
                        nudTimerValue.Value = DateDiff(DateInterval.Hour, _BaseTime, timeoutBaseTime)
                    Case TIMESPAN.MIN
                        nudTimerValue.Value = DateDiff(DateInterval.Minute, _BaseTime, timeoutBaseTime)
                    Case TIMESPAN.SEC
                        nudTimerValue.Value = DateDiff(DateInterval.Second, _BaseTime, timeoutBaseTime)
                End Select
            End If
            ' Reached only on success, because both the warning's Return and the catch skip it.
            pTotalTime = CLng(nudTimerValue.Value)
        Catch ex As Exception
            MessageBox.Show("変換できない値です。" + vbCrLf + ex.Message, "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Runs for the radio being unchecked as well as the one being checked, but reads only which
    ''' radio is now checked, so both calls give the same result.
    ''' </summary>
    Private Sub rdo_CheckedChanged(sender As Object, e As EventArgs) Handles rdoH.CheckedChanged, rdoM.CheckedChanged, rdoS.CheckedChanged
        If rdoH.Checked Then
            ' When nudH.Maximum is lowered, NumericUpDown pulls a larger Value down to the new
            ' maximum.
            nudH.Maximum = HOUR_MAX
            pTimeSpan = TIMESPAN.HOUR
            lblUnit.Text = "時間"
            ' Clamped to the new unit's maximum so that a count valid in seconds cannot stay as an
            ' over-range count of hours.
            If nudTimerValue.Value > HOUR_MAX Then
                nudTimerValue.Value = HOUR_MAX
            End If
        ElseIf rdoM.Checked Then
            ' The minute and second units allow 65535 hours, the same cap btnFull2Blanch_Click
            ' uses.
            nudH.Maximum = 65535
            pTimeSpan = TIMESPAN.MIN
            lblUnit.Text = "分"
            If nudTimerValue.Value > MIN_MAX Then
                nudTimerValue.Value = MIN_MAX
            End If
        Else
            nudH.Maximum = 65535
            pTimeSpan = TIMESPAN.SEC
            lblUnit.Text = "秒"
            If nudTimerValue.Value > SEC_MAX Then
                nudTimerValue.Value = SEC_MAX
            End If
        End If
    End Sub

    ''' <summary>
    ''' カレンダーを日付の直接入力後に元に戻す場合に処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>入力時にValueChangedイベントが発生するため</remarks>
    Private Sub dtpTimeoutDay_MouseHover(sender As Object, e As EventArgs) Handles dtpTimeoutDay.MouseHover
        Try
            ' After the calendar day changes, the day count taken from the old _BaseTime is a day
            ' out, so the base time is renewed and the inputs are reset.
            If DateDiff(DateInterval.Day, _BaseTime, Now) <> 0 Then
                _BaseTime = Now                 '日付が異なった場合

                ' PerformClick runs btnClear_Click, whose date change can go on to run SetDaydiff.
                btnClear.PerformClick()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub dtpTimeoutDay_ValueChanged(sender As Object, e As EventArgs) Handles dtpTimeoutDay.ValueChanged
        Try
            ' Load sets MinDate, which moves the date and raises this event.
            If _IsLoading = False Then SetDaydiff()
        Catch ex As Exception
            ' SetDaydiff throws when the picked day is past the allowed day count; the message
            ' gives the allowed range counted from _BaseTime.
            MessageBox.Show("日付の指定が異常です。" + vbCrLf + "本日～" + DateAdd(DateInterval.Day, DAY_MAX, _BaseTime).ToString("yyyy年MM月dd日") + "までの日付を指定してください。", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    Private Sub rdoDayPattern_CheckedChanged(sender As Object, e As EventArgs) Handles rdoBefore.CheckedChanged, rdoEqualAfter.CheckedChanged
        Try
            ' Switching between rdoBefore and rdoEqualAfter changes how SetDaydiff counts days and
            ' limits the hours, so it runs again.
            If _IsLoading = False Then SetDaydiff()
        Catch ex As Exception
            MessageBox.Show("本日～" + DateAdd(DateInterval.Day, DAY_MAX, _BaseTime).ToString("yyyy年MM月dd日") + "までの日付を指定してください。", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            ' Focus goes back to the date picker so that a nearer date can be picked.
            dtpTimeoutDay.Focus()
        End Try
    End Sub

    ''' <summary>
    ''' カレンダーの日付選択による変換入力を変更時の日数計算処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetDaydiff()
        Try
            ' Renewed on each call, so the day count and the later-than check in
            ' btnBlanch2Full_Click use the moment of the last date or pattern change.
            _BaseTime = Now
            lblNow.Text = _BaseTime.ToString("HH:mm:ss")
            Dim baseDateTime As DateTime = _BaseTime
            ' With rdoBefore the day count is the plain difference, and hours, minutes and seconds
            ' are capped at the current clock time.
            If rdoBefore.Checked Then
                Dim diffval As Long = DateDiff(DateInterval.Day, baseDateTime, dtpTimeoutDay.Value)
                If diffval > DAY_MAX Then
                    Throw New Exception("指定可能日の最大日数を超えた")
                End If
                nudDay.Value = DateDiff(DateInterval.Day, baseDateTime, dtpTimeoutDay.Value)
                ' Example: at 14:30:15 the caps are 14, 30 and 15.
                nudH.Maximum = baseDateTime.Hour
                nudM.Maximum = baseDateTime.Minute
                nudS.Maximum = baseDateTime.Second
            Else
                ' With rdoEqualAfter the picked day itself is counted, so a date two days ahead
                ' gives nudDay 3.
                Dim diffval As Long = DateDiff(DateInterval.Day, baseDateTime, dtpTimeoutDay.Value)
                If diffval + 1 > DAY_MAX Then
                    Throw New Exception("指定可能日の最大日数を超えた")
                End If
                nudDay.Value = DateDiff(DateInterval.Day, baseDateTime, dtpTimeoutDay.Value) + 1
                If rdoH.Checked Then
                    ' In the hour unit this cap keeps days plus hours within HOUR_MAX, so nudDay 3
                    ' leaves HOUR_MAX - 72 hours.
                    nudH.Maximum = HOUR_MAX - (24 * nudDay.Value)
                Else
                    nudH.Maximum = 65535
                End If
                nudM.Maximum = 59
                nudS.Maximum = 59
            End If
            ' The limits are set before the boxes are zeroed; a lowered Maximum has already pulled
            ' any larger value down.
            nudH.Value = 0
            nudM.Value = 0
            nudS.Value = 0
            nudDay.Focus()
        Catch ex As Exception
            ' The callers catch this and show the date-range warning.
            Throw ex
        End Try
    End Sub

    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        ' Moving the picker back to _BaseTime raises ValueChanged when the date differs, which can
        ' run SetDaydiff before the boxes are zeroed.
        dtpTimeoutDay.Value = _BaseTime
        lblNow.Text = _BaseTime.ToString("HH:mm:ss")
        nudDay.Value = 0
        nudH.Value = 0
        nudM.Value = 0
        nudS.Value = 0
        nudTimerValue.Value = 0
    End Sub

    Private Sub rdoClockValue_CheckedChanged(sender As Object, e As EventArgs) Handles rdoClockValue.CheckedChanged
        ' Runs when rdoClockValue is checked and also when it is unchecked. It switches the inputs
        ' to a time of day, hides the day controls and renews _BaseTime as the reference for the
        ' later-than check.
        _BaseTime = Now
        lblNow.Text = _BaseTime.ToString("HH:mm:ss")
        lblInputH.Text = "時"

        nudH.Value = 0
        nudM.Value = 0
        nudS.Value = 0

        lbl2.Visible = False
        rdoBefore.Visible = False
        rdoEqualAfter.Visible = False
        lblDayNum.Visible = False
        nudDay.Visible = False
    End Sub

    Private Sub rdoTimeValue_CheckedChanged(sender As Object, e As EventArgs) Handles rdoTimeValue.CheckedChanged
        ' Shows the day controls again because the duration path folds nudDay into the hours.
        _BaseTime = Now
        lblNow.Text = _BaseTime.ToString("HH:mm:ss")
        lblInputH.Text = "時間"

        nudH.Value = 0
        nudM.Value = 0
        nudS.Value = 0

        lbl2.Visible = True
        rdoBefore.Visible = True
        rdoEqualAfter.Visible = True
        lblDayNum.Visible = True
        nudDay.Visible = True
    End Sub

End Class
