''' <summary>
''' A modal form that collects settings for adding or copying timers: a name, how many to make, a
''' countdown or keep-time mode, a duration with its unit, a naming rule and, when copying, optional
''' alarm info. The caller fills the public properties before showing it, and DL_CopyTimer_Load
''' copies them into the controls. The unit radio buttons, validation and focus handlers then cap
''' the duration and, in keep-time modes, convert it to seconds. On OK the name is checked against
''' the Main table and the same properties are overwritten with the entered values, so the caller
''' reads its results from the object it configured.
''' </summary>
Public Class DL_CopyTimer

#Region "定数(Enumeration) "

    '追加・複写モード
    Enum MODEVALUE
        ''' <summary>
        ''' Sets only the label text and whether cbxWithAlarm is visible in Load; the name checks in
        ''' OK_Button_Click treat ADD like a single-name request.
        ''' </summary>
        COPY
        ADD
    End Enum

    '計算単位
    Enum CONVERTTYPEVALUE
        ''' <summary>
        ''' OK_Button_Click keeps HOUR or MIN only for countdown timers; both keep-time modes always
        ''' come back as SEC.
        ''' </summary>
        HOUR
        MIN
        SEC
    End Enum

    '命名ルールモード
    Enum NAMERULEVALUE
        NAMENUM
        NAMERANDOM
        RANDOM
        ''' <summary>
        ''' OK_Button_Click never produces NORULE; Load shows it, like RANDOM, by checking rdoAsNew.
        ''' </summary>
        NORULE
    End Enum

    'タイマ機能モード
    Enum TIMER_MODE
        ''' <summary>
        ''' Load checks the pause radio for any value other than NORMAL_DOWN and KEEPTIME.
        ''' </summary>
        NORMAL_DOWN
        KEEPTIME
        KEEPTIMEWITHPAUSE
    End Enum

#End Region


#Region "パラメータ "

    Private pMode As MODEVALUE
    ''' <summary>
    ''' Used both ways: on entry it is the number of timers already present, which caps nudMakeNum,
    ''' and after OK it is the number of timers to create.
    ''' </summary>
    Private pTimerNum As Integer                    'タイマ数
    ''' <summary>
    ''' Read in the unit held in pConvertType, so the same number means hours, minutes or seconds
    ''' depending on that field.
    ''' </summary>
    Private pTimerValue As Long                     'タイマ値
    Private pConvertType As CONVERTTYPEVALUE        '単位
    Private pName As String                         '名前
    Private pNameRule As NAMERULEVALUE              '命名ルールモード

    Private _TimerMode As TIMER_MODE

    'アラーム情報
    Private _AlarmInfo As DL_Media

#End Region

#Region "プロパティ "

    Public Property Mode() As DL_CopyTimer.MODEVALUE
        Get
            Return pMode
        End Get
        Set(ByVal value As DL_CopyTimer.MODEVALUE)
            pMode = value
        End Set
    End Property
    Public Property TimerNum() As Integer
        Get
            Return pTimerNum
        End Get
        Set(ByVal value As Integer)
            pTimerNum = value
        End Set
    End Property
    Public Property TimerValue() As Long
        Get
            Return pTimerValue
        End Get
        Set(ByVal value As Long)
            pTimerValue = value
        End Set
    End Property
    Public Property ConvertType() As DL_CopyTimer.CONVERTTYPEVALUE
        Get
            Return pConvertType
        End Get
        Set(ByVal value As DL_CopyTimer.CONVERTTYPEVALUE)
            pConvertType = value
        End Set
    End Property
    Public Property TimerName() As String
        Get
            Return pName
        End Get
        Set(ByVal value As String)
            pName = value
        End Set
    End Property
    Public Property NameRule() As DL_CopyTimer.NAMERULEVALUE
        Get
            Return pNameRule
        End Get
        Set(ByVal value As DL_CopyTimer.NAMERULEVALUE)
            pNameRule = value
        End Set
    End Property

    Public Property TimerMode() As DL_CopyTimer.TIMER_MODE
        Get
            Return Me._TimerMode
        End Get
        Set(ByVal value As DL_CopyTimer.TIMER_MODE)
            Me._TimerMode = value
        End Set
    End Property

    Public Property AlarmInfo() As DL_Media
        Get
            Return Me._AlarmInfo
        End Get
        Set(ByVal value As DL_Media)
            Me._AlarmInfo = value
        End Set
    End Property

#End Region

#Region "コントロールボタン禁止 "

    ''' <summary>
    ''' The close button is ignored, so the dialog ends only through OK or Cancel.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)

        Const WM_SYSCOMMAND As Integer = &H112
        Const SC_CLOSE As Integer = &HF060

        'タイトルバーの閉じるボタンをクリックしたとき
        If m.Msg = WM_SYSCOMMAND AndAlso (m.WParam.ToInt32() And &HFFF0) = SC_CLOSE Then
            Return
        End If

        'クライアント領域のドラッグでウィンドウを移動できるようにする
        If m.Msg = &H84 Then
            MyBase.WndProc(m)
            ' A WM_NCHITTEST result of HTCLIENT (1) is rewritten as HTCAPTION (2), so dragging
            ' anywhere in the client area moves the window like its title bar.
            If m.Result.ToInt32 = 1 Then m.Result = New System.IntPtr(2)
            Return
        End If

        MyBase.WndProc(m)

    End Sub

#End Region

    ''' <summary>
    ''' Prepares text for a DataTable.Select LIKE pattern. Wildcard and bracket characters are
    ''' wrapped in brackets so they match literally, and a quote is doubled so it cannot end the
    ''' string literal; for example a*b'c becomes a[*]b''c.
    ''' </summary>
    Friend Function EscapeFilterValue(ByVal value As String) As String
        Dim sb As New System.Text.StringBuilder
        For Each ch As Char In value
            Select Case ch
                Case "*"c, "%"c, "["c, "]"c
                    sb.Append("[").Append(ch).Append("]")
                Case "'"c
                    sb.Append("''")
                Case Else
                    sb.Append(ch)
            End Select
        Next
        Return sb.ToString
    End Function

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Try
            '重複チェック
            Dim dssMain As DSS_Timer.MainDataTable = New DSS_Timer.MainDataTable
            Dim tamMain As DSS_TimerTableAdapters.MainTableAdapter = New DSS_TimerTableAdapters.MainTableAdapter
            ' Loads the whole Main table into memory, and both name checks below run against that
            ' copy.
            tamMain.Fill(dssMain)

            Dim rowMain As DataRow() = Nothing

            ' Only when exactly one timer is made, in add mode or with cbxOnly1 ticked, is the
            ' name used as it stands, so only that case needs an exact-match check.
            If Me.nudMakeNum.Value = 1 AndAlso (Me.pMode = DL_CopyTimer.MODEVALUE.ADD Or Me.cbxOnly1.Checked = True) Then
                '追加で１件、もしくは追加・複写で１件フラグ１件の時は、命名規約しないで登録できる。重複チェック
                rowMain = dssMain.Select("Name LIKE '" & EscapeFilterValue(Me.txtFirstName.Text.Trim) & "'")
                If rowMain IsNot Nothing AndAlso rowMain.Count > 0 Then
                    MessageBox.Show(Me.txtFirstName.Text.Trim & " は、登録済みです" & ControlChars.CrLf & "別名に変更してください", _
                                    "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Me.txtFirstName.Focus()
                    Me.ActiveControl = Me.txtFirstName
                    Me.txtFirstName.SelectAll()
                    rowMain = Nothing : tamMain.Dispose() : dssMain.Dispose()
                    Exit Sub
                End If
            Else
                '追加・複写共通、指定タイマ名が使用されていないか、チェック
                Dim strSql As String = "Name LIKE '" & EscapeFilterValue(Me.txtFirstName.Text.Trim) & "_%'"
                rowMain = dssMain.Select(strSql)
                If rowMain IsNot Nothing AndAlso rowMain.Count > 0 Then
                    MessageBox.Show(Me.txtFirstName.Text.Trim & " は、重複する可能性があります" & ControlChars.CrLf & "別名に変更してください", _
                                    "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Me.txtFirstName.Focus()
                    Me.ActiveControl = Me.txtFirstName
                    Me.txtFirstName.SelectAll()
                    rowMain = Nothing : tamMain.Dispose() : dssMain.Dispose()
                    Exit Sub
                End If
            End If
            rowMain = Nothing
            tamMain.Dispose() : dssMain.Dispose()
        Catch ex As Exception
            MessageBox.Show("システムエラーです" & ControlChars.CrLf & ex.Message, "システムエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        ' Setting DialogResult closes the modal dialog once this handler returns; the property
        ' assignments below still run first, so the caller sees them.
        Me.DialogResult = Windows.Forms.DialogResult.OK

        '結果返却値に入力値をセット
        Me.TimerNum = CInt(Me.nudMakeNum.Value)

        ' Countdown keeps the chosen unit. Both keep-time modes always return seconds, e.g. 2
        ' hours becomes 7200 with SEC; hours are capped at 235929599 seconds as on leaving the box.
        If Me.rdoCountDown.Checked = True Then
            Me.TimerMode = DL_CopyTimer.TIMER_MODE.NORMAL_DOWN

            Me.TimerValue = CLng(Me.nudTimer.Value)
            If Me.rdoH.Checked Then
                Me.ConvertType = DL_CopyTimer.CONVERTTYPEVALUE.HOUR
            ElseIf Me.rdoM.Checked Then
                Me.ConvertType = DL_CopyTimer.CONVERTTYPEVALUE.MIN
            Else
                Me.ConvertType = DL_CopyTimer.CONVERTTYPEVALUE.SEC
            End If

        ElseIf Me.rdoKeepTime.Checked = True Then
            Me.TimerMode = DL_CopyTimer.TIMER_MODE.KEEPTIME
            Me.ConvertType = DL_CopyTimer.CONVERTTYPEVALUE.SEC
            If Me.rdoH.Checked Then
                Me.TimerValue = CLng(Math.Min(Me.nudTimer.Value * 3600, SEC_MAX))
            ElseIf Me.rdoM.Checked Then
                ' Example: 90 minutes in a keep-time mode is returned as 5400 with SEC.
                Me.TimerValue = CLng(Me.nudTimer.Value * 60)
            Else
                Me.TimerValue = CLng(Me.nudTimer.Value)
            End If

        Else
            Me.TimerMode = DL_CopyTimer.TIMER_MODE.KEEPTIMEWITHPAUSE
            Me.ConvertType = DL_CopyTimer.CONVERTTYPEVALUE.SEC
            If Me.rdoH.Checked Then
                Me.TimerValue = CLng(Math.Min(Me.nudTimer.Value * 3600, SEC_MAX))
            ElseIf Me.rdoM.Checked Then
                Me.TimerValue = CLng(Me.nudTimer.Value * 60)
            Else
                Me.TimerValue = CLng(Me.nudTimer.Value)
            End If

        End If

        Me.TimerName = Me.txtFirstName.Text.Trim

        '命名規約モード
        If Me.rdoNameNumber.Checked Then
            Me.NameRule = DL_CopyTimer.NAMERULEVALUE.NAMENUM
        ElseIf Me.rdoNameRandom.Checked Then
            Me.NameRule = DL_CopyTimer.NAMERULEVALUE.NAMERANDOM
        Else
            ' Both rdoAsNew and any other unchecked case end here, so the result is RANDOM.
            Me.NameRule = DL_CopyTimer.NAMERULEVALUE.RANDOM
        End If

        ' DialogResult has closed the dialog. Close would make Mono validate every box again
        ' (nudTimer_Validating), resetting the keep-time modes' seconds unit from the radio buttons.

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Cancel leaves every property as the caller set it, apart from any changes the handlers
        ' made while the dialog was open.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel    '戻り値
        Me.Close()    'フォームを閉じる
    End Sub

    ''' <summary>
    ''' The mode radio is set before the duration and its unit. That way, when the unit radios raise
    ''' rdoTime_CheckedChanged, the keep-time check in nudTimer_LostFocus already sees the right
    ''' mode and converts an hour or minute value to seconds.
    ''' </summary>
    Private Sub DL_CopyTimer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '再呼び出し時のデフォルト値を設定
        Select Case Me.Mode
            Case DL_CopyTimer.MODEVALUE.COPY
                'A.コピー
                Me.lblMode.Text = "複写"
                ' In copy mode the alarm button stays disabled until cbxWithAlarm is ticked.
                Me.cbxWithAlarm.Visible = True
                'アラーム情報追加ボタン
                Me.btnAlarmSet.Enabled = False

            Case DL_CopyTimer.MODEVALUE.ADD
                'B.　追加
                Me.lblMode.Text = "追加"
                Me.cbxWithAlarm.Visible = False

        End Select

        '個数
        Me.nudMakeNum.Value = 1

        'モード
        If Me._TimerMode = DL_CopyTimer.TIMER_MODE.NORMAL_DOWN Then
            'カウントダウン
            Me.rdoCountDown.Checked = True
        ElseIf Me._TimerMode = DL_CopyTimer.TIMER_MODE.KEEPTIME Then
            '持ち時間
            Me.rdoKeepTime.Checked = True
        Else
            '持ち時間(ポーズ状態で起動)
            Me.rdoKreepTimeWithPouse.Checked = True
        End If

        ' TimerValue must fall within nudTimer's Minimum and Maximum, because NumericUpDown throws
        ' when Value is set outside that range.
        Me.nudTimer.Value = Me.TimerValue
        Select Case Me.ConvertType
            Case DL_CopyTimer.CONVERTTYPEVALUE.HOUR
                '時間
                Me.rdoH.Checked = True
            Case DL_CopyTimer.CONVERTTYPEVALUE.MIN
                '分
                Me.rdoM.Checked = True
            Case DL_CopyTimer.CONVERTTYPEVALUE.SEC
                '秒
                Me.rdoS.Checked = True
        End Select

        Me.txtFirstName.Text = Me.TimerName

        'タイマー命名規約パターン
        Select Case Me.NameRule
            Case DL_CopyTimer.NAMERULEVALUE.NAMENUM
                Me.rdoNameNumber.Checked = True
            Case DL_CopyTimer.NAMERULEVALUE.NAMERANDOM
                Me.rdoNameRandom.Checked = True
            Case Else
                Me.rdoAsNew.Checked = True
        End Select

    End Sub

    Private Sub btnConvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConvert.Click
        ' Passes the current value and unit to DL_Convert and, unless that dialog is cancelled,
        ' takes back both the converted total and its unit.
        Dim Frm As DL_Convert = New DL_Convert()

        If Me.rdoH.Checked Then
            Frm.TimeSpanValue = DL_Convert.TIMESPAN.HOUR
        ElseIf Me.rdoM.Checked Then
            Frm.TimeSpanValue = DL_Convert.TIMESPAN.MIN
        Else
            Frm.TimeSpanValue = DL_Convert.TIMESPAN.SEC
        End If
        Frm.TotalTime = CLng(Me.nudTimer.Value)

        Frm.StartPosition = FormStartPosition.CenterParent
        If Frm.ShowDialog(Me) <> Windows.Forms.DialogResult.Cancel Then
            'タイマー秒値
            Me.nudTimer.Value = Frm.TotalTime

            Select Case Frm.TimeSpanValue
                Case DL_Convert.TIMESPAN.HOUR
                    ' Checking a unit radio here raises rdoTime_CheckedChanged, so the returned
                    ' value is capped, and in keep-time modes converted to seconds.
                    Me.rdoH.Checked = True
                Case DL_Convert.TIMESPAN.MIN
                    Me.rdoM.Checked = True
                Case Else
                    Me.rdoS.Checked = True
            End Select
        End If
        ' Disposed explicitly because a form shown with ShowDialog is hidden, not disposed, when
        ' it closes.
        Frm.Dispose()

    End Sub


    ''' <summary>
    ''' Any unit change first caps the value for the newly chosen unit, then applies the keep-time
    ''' conversion to seconds; errors from either step are swallowed.
    ''' </summary>
    Private Sub rdoTime_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoH.CheckedChanged, rdoM.CheckedChanged, rdoS.CheckedChanged
        Try
            AdjustTimerValue()
            nudTimer_LostFocus(sender, e)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Keeps the existing count plus the new count at no more than 999; for example 995 existing
    ''' and 10 requested becomes 4.
    ''' </summary>
    Private Sub nudMakeNum_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles nudMakeNum.Validating
        '追加可能数を超える場合は、上限値を入れる
        If Me.pTimerNum + Me.nudMakeNum.Value > 999 Then
            Me.nudMakeNum.Value = 999 - Me.pTimerNum
        End If
    End Sub

    Private Sub nudTimer_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudTimer.LostFocus

        Try
            ' Only keep-time modes convert; a countdown keeps whatever unit is chosen.
            If Me.rdoKeepTime.Checked Or Me.rdoKreepTimeWithPouse.Checked Then
                '秒単位で返却する
                Me.pConvertType = DL_CopyTimer.CONVERTTYPEVALUE.SEC

                If Me.rdoH.Checked Then
                    ' Checking rdoS raises rdoTime_CheckedChanged, which re-enters this method
                    ' before the multiplication below. The value is then converted from the number
                    ' read here, for example 3 hours becomes 10800, or SEC_MAX if the product
                    ' reaches it.
                    Me.rdoS.Checked = True
                    If Me.nudTimer.Value * 3600 >= SEC_MAX Then
                        Me.nudTimer.Value = SEC_MAX
                    Else
                        Me.nudTimer.Value = Me.nudTimer.Value * 3600
                    End If

                ElseIf Me.rdoM.Checked Then
                    Me.rdoS.Checked = True
                    If Me.nudTimer.Value * 60 >= SEC_MAX Then
                        Me.nudTimer.Value = SEC_MAX
                    Else
                        Me.nudTimer.Value = Me.nudTimer.Value * 60
                    End If

                End If

            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub nudTimer_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles nudTimer.Validating
        Try

            ' Exceptions are swallowed and e.Cancel is never set, so validation never keeps focus
            ' in nudTimer.
            AdjustTimerValue()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Records the unit of the checked radio in pConvertType and lowers the value to that unit's
    ''' maximum. Values under the maximum are left unchanged, and rdoS is the fallback when neither
    ''' hours nor minutes is checked.
    ''' </summary>
    Private Sub AdjustTimerValue()

        '入力値の上限を越えていないかのチェック
        If Me.rdoH.Checked Then
            Me.pConvertType = DL_CopyTimer.CONVERTTYPEVALUE.HOUR
            If Me.nudTimer.Value > HOUR_MAX Then Me.nudTimer.Value = HOUR_MAX

        ElseIf Me.rdoM.Checked Then
            Me.pConvertType = DL_CopyTimer.CONVERTTYPEVALUE.MIN
            If Me.nudTimer.Value > MIN_MAX Then Me.nudTimer.Value = MIN_MAX

        Else
            Me.pConvertType = DL_CopyTimer.CONVERTTYPEVALUE.SEC
            If Me.nudTimer.Value > SEC_MAX Then Me.nudTimer.Value = SEC_MAX

        End If

    End Sub

    Private Sub btnAlarmSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlarmSet.Click
        Try
            ' The alarm form is created once and reused on later clicks, so settings entered
            ' earlier stay on it.
            If Me._AlarmInfo Is Nothing Then
                Me._AlarmInfo = New DL_Media("")

            End If
            Me._AlarmInfo.TopLevel = True
            Me._AlarmInfo.StartPosition = FormStartPosition.CenterParent
            ' The alarm form is given the current timer name text, untrimmed.
            Me._AlarmInfo.PName = Me.txtFirstName.Text

            Dim retunValue As System.Windows.Forms.DialogResult = _
                Me._AlarmInfo.ShowDialog(Me)

            'キャンセル、かつID情報なしの場合(新規設定はされていない)>破棄
            If retunValue = Windows.Forms.DialogResult.Cancel AndAlso Me._AlarmInfo.Id = "" Then
                Me._AlarmInfo.Dispose()
                Me._AlarmInfo = Nothing
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' cbxWithAlarm is visible only in copy mode, so the ticked box controls the alarm button
    ''' there, while in add mode the button is enabled whenever this event fires.
    ''' </summary>
    Private Sub cbxWithAlarm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxWithAlarm.CheckedChanged
        '追加の場合は起動する
        If Me.cbxWithAlarm.Visible And Me.cbxWithAlarm.Checked Then
            '複写モード、かつ、チェックオンの時
            Me.btnAlarmSet.Enabled = True
        ElseIf Me.cbxWithAlarm.Visible Then
            '複写モード あり、かつ、チェックオフの時
            Me.btnAlarmSet.Enabled = False
        Else
            '追加モード なし 
            Me.btnAlarmSet.Enabled = True
        End If
    End Sub

End Class
