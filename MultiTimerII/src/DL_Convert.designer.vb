<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DL_Convert
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.nudH = New System.Windows.Forms.NumericUpDown()
        Me.lblInputH = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.nudM = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.nudS = New System.Windows.Forms.NumericUpDown()
        Me.grpTimeSpan = New System.Windows.Forms.GroupBox()
        Me.rdoS = New System.Windows.Forms.RadioButton()
        Me.rdoM = New System.Windows.Forms.RadioButton()
        Me.rdoH = New System.Windows.Forms.RadioButton()
        Me.nudTimerValue = New System.Windows.Forms.NumericUpDown()
        Me.btnBlanch2Full = New System.Windows.Forms.Button()
        Me.btnFull2Blanch = New System.Windows.Forms.Button()
        Me.ttpConvert = New System.Windows.Forms.ToolTip(Me.components)
        Me.nudDay = New System.Windows.Forms.NumericUpDown()
        Me.btnD2h = New System.Windows.Forms.Button()
        Me.dtpTimeoutDay = New System.Windows.Forms.DateTimePicker()
        Me.gbxDayInputSuport = New System.Windows.Forms.GroupBox()
        Me.lbl2 = New System.Windows.Forms.Label()
        Me.lbl1 = New System.Windows.Forms.Label()
        Me.lblNow = New System.Windows.Forms.Label()
        Me.rdoEqualAfter = New System.Windows.Forms.RadioButton()
        Me.rdoBefore = New System.Windows.Forms.RadioButton()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.rdoClockValue = New System.Windows.Forms.RadioButton()
        Me.rdoTimeValue = New System.Windows.Forms.RadioButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblUnit = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblDayNum = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.nudH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTimeSpan.SuspendLayout()
        CType(Me.nudTimerValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudDay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxDayInputSuport.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(225, 423)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 27)
        Me.TableLayoutPanel1.TabIndex = 50
        Me.TableLayoutPanel1.TabStop = True
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.OK_Button.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OK_Button.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 21)
        Me.OK_Button.TabIndex = 90
        Me.OK_Button.TabStop = False
        Me.OK_Button.Text = "適用"
        Me.ttpConvert.SetToolTip(Me.OK_Button, "表示タイマ値、変換単位を適用・保存し、画面を閉じます")
        Me.OK_Button.UseVisualStyleBackColor = False
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Cancel_Button.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 21)
        Me.Cancel_Button.TabIndex = 91
        Me.Cancel_Button.TabStop = False
        Me.Cancel_Button.Text = "キャンセル"
        Me.ttpConvert.SetToolTip(Me.Cancel_Button, "入力内容を無視して、画面を閉じます")
        Me.Cancel_Button.UseVisualStyleBackColor = False
        '
        'nudH
        '
        Me.nudH.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.nudH.Location = New System.Drawing.Point(3, 47)
        Me.nudH.Name = "nudH"
        Me.nudH.Size = New System.Drawing.Size(73, 23)
        Me.nudH.TabIndex = 31
        Me.ttpConvert.SetToolTip(Me.nudH, "0～65535まで")
        '
        'lblInputH
        '
        Me.lblInputH.AutoSize = True
        Me.lblInputH.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblInputH.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInputH.Location = New System.Drawing.Point(75, 52)
        Me.lblInputH.Name = "lblInputH"
        Me.lblInputH.Size = New System.Drawing.Size(42, 16)
        Me.lblInputH.TabIndex = 2
        Me.lblInputH.Text = "時間"
        Me.ttpConvert.SetToolTip(Me.lblInputH, "変換元入力方法が" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "カウント時間の場合は「時間」" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "タイムアウト時刻の場合は「時」" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) _
                & "となります")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(6, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(135, 24)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "時間変換機"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(208, 51)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(25, 16)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "分"
        '
        'nudM
        '
        Me.nudM.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.nudM.Location = New System.Drawing.Point(118, 47)
        Me.nudM.Name = "nudM"
        Me.nudM.Size = New System.Drawing.Size(90, 23)
        Me.nudM.TabIndex = 32
        Me.ttpConvert.SetToolTip(Me.nudM, "0～59まで")
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(323, 51)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(25, 16)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "秒"
        '
        'nudS
        '
        Me.nudS.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.nudS.Location = New System.Drawing.Point(234, 47)
        Me.nudS.Name = "nudS"
        Me.nudS.Size = New System.Drawing.Size(90, 23)
        Me.nudS.TabIndex = 33
        Me.ttpConvert.SetToolTip(Me.nudS, "0～59まで")
        '
        'grpTimeSpan
        '
        Me.grpTimeSpan.Controls.Add(Me.rdoS)
        Me.grpTimeSpan.Controls.Add(Me.rdoM)
        Me.grpTimeSpan.Controls.Add(Me.rdoH)
        Me.grpTimeSpan.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpTimeSpan.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpTimeSpan.Location = New System.Drawing.Point(98, 325)
        Me.grpTimeSpan.Name = "grpTimeSpan"
        Me.grpTimeSpan.Size = New System.Drawing.Size(168, 44)
        Me.grpTimeSpan.TabIndex = 71
        Me.grpTimeSpan.TabStop = False
        Me.grpTimeSpan.Text = "変換単位"
        Me.ttpConvert.SetToolTip(Me.grpTimeSpan, "変換する単位を選択します" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "変換後の値が、その単位の最大値を超える場合は" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "その最大値に自動補正します")
        '
        'rdoS
        '
        Me.rdoS.AutoSize = True
        Me.rdoS.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rdoS.Location = New System.Drawing.Point(120, 18)
        Me.rdoS.Name = "rdoS"
        Me.rdoS.Size = New System.Drawing.Size(43, 20)
        Me.rdoS.TabIndex = 2
        Me.rdoS.Text = "秒"
        Me.rdoS.UseVisualStyleBackColor = True
        '
        'rdoM
        '
        Me.rdoM.AutoSize = True
        Me.rdoM.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rdoM.Location = New System.Drawing.Point(71, 18)
        Me.rdoM.Name = "rdoM"
        Me.rdoM.Size = New System.Drawing.Size(43, 20)
        Me.rdoM.TabIndex = 1
        Me.rdoM.Text = "分"
        Me.rdoM.UseVisualStyleBackColor = True
        '
        'rdoH
        '
        Me.rdoH.AutoSize = True
        Me.rdoH.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoH.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rdoH.Location = New System.Drawing.Point(6, 18)
        Me.rdoH.Name = "rdoH"
        Me.rdoH.Size = New System.Drawing.Size(60, 20)
        Me.rdoH.TabIndex = 0
        Me.rdoH.Text = "時間"
        Me.rdoH.UseVisualStyleBackColor = True
        '
        'nudTimerValue
        '
        Me.nudTimerValue.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.nudTimerValue.Location = New System.Drawing.Point(86, 296)
        Me.nudTimerValue.Name = "nudTimerValue"
        Me.nudTimerValue.Size = New System.Drawing.Size(192, 23)
        Me.nudTimerValue.TabIndex = 61
        Me.ttpConvert.SetToolTip(Me.nudTimerValue, "選択した時間単位のタイマ値です" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "タイムアウト時刻指定の場合は、変換単位に補正されます" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "変換値を手入力で変更できます")
        '
        'btnBlanch2Full
        '
        Me.btnBlanch2Full.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnBlanch2Full.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnBlanch2Full.Location = New System.Drawing.Point(188, 244)
        Me.btnBlanch2Full.Name = "btnBlanch2Full"
        Me.btnBlanch2Full.Size = New System.Drawing.Size(90, 46)
        Me.btnBlanch2Full.TabIndex = 55
        Me.btnBlanch2Full.Text = "↓"
        Me.ttpConvert.SetToolTip(Me.btnBlanch2Full, "日・時間・分・秒をタイマ値へ変換します" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "（日は時間と合計して表示し、０クリアします）")
        Me.btnBlanch2Full.UseVisualStyleBackColor = False
        '
        'btnFull2Blanch
        '
        Me.btnFull2Blanch.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnFull2Blanch.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnFull2Blanch.Location = New System.Drawing.Point(86, 244)
        Me.btnFull2Blanch.Name = "btnFull2Blanch"
        Me.btnFull2Blanch.Size = New System.Drawing.Size(90, 46)
        Me.btnFull2Blanch.TabIndex = 54
        Me.btnFull2Blanch.Text = "↑"
        Me.ttpConvert.SetToolTip(Me.btnFull2Blanch, "タイマ値を時間・分・秒へ変換します" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "日は２４時間単位で変換します（時間は変換時間のままです）")
        Me.btnFull2Blanch.UseVisualStyleBackColor = False
        '
        'nudDay
        '
        Me.nudDay.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.nudDay.Location = New System.Drawing.Point(3, 18)
        Me.nudDay.Maximum = New Decimal(New Integer() {2730, 0, 0, 0})
        Me.nudDay.Name = "nudDay"
        Me.nudDay.Size = New System.Drawing.Size(73, 23)
        Me.nudDay.TabIndex = 21
        Me.ttpConvert.SetToolTip(Me.nudDay, "0～2730まで" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "タイマ値からの変換の場合は、24時間単位の日数になります。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "（例：２４～２５時間の場合は１日、２４時間未満の場" & _
                "合は０日）")
        '
        'btnD2h
        '
        Me.btnD2h.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnD2h.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnD2h.Location = New System.Drawing.Point(103, 18)
        Me.btnD2h.Name = "btnD2h"
        Me.btnD2h.Size = New System.Drawing.Size(20, 24)
        Me.btnD2h.TabIndex = 1
        Me.btnD2h.Text = "↓"
        Me.ttpConvert.SetToolTip(Me.btnD2h, "日数を時間に変換します")
        Me.btnD2h.UseVisualStyleBackColor = False
        Me.btnD2h.Visible = False
        '
        'dtpTimeoutDay
        '
        Me.dtpTimeoutDay.CalendarFont = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.dtpTimeoutDay.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.dtpTimeoutDay.Location = New System.Drawing.Point(4, 16)
        Me.dtpTimeoutDay.Name = "dtpTimeoutDay"
        Me.dtpTimeoutDay.Size = New System.Drawing.Size(104, 19)
        Me.dtpTimeoutDay.TabIndex = 11
        Me.ttpConvert.SetToolTip(Me.dtpTimeoutDay, "・タイムアウト予定日をカレンダーから選択します" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　日付を選択すると、変換元欄に今からの日数を表示します" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "・変換元に入力する必要な日数が分かっている(日付ではなく期間が)場合は" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　このカレンダーを使用せず直接入力すること" & _
                "もできます")
        '
        'gbxDayInputSuport
        '
        Me.gbxDayInputSuport.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.gbxDayInputSuport.Controls.Add(Me.lbl2)
        Me.gbxDayInputSuport.Controls.Add(Me.lbl1)
        Me.gbxDayInputSuport.Controls.Add(Me.lblNow)
        Me.gbxDayInputSuport.Controls.Add(Me.rdoEqualAfter)
        Me.gbxDayInputSuport.Controls.Add(Me.rdoBefore)
        Me.gbxDayInputSuport.Controls.Add(Me.dtpTimeoutDay)
        Me.gbxDayInputSuport.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.gbxDayInputSuport.Location = New System.Drawing.Point(2, 32)
        Me.gbxDayInputSuport.Name = "gbxDayInputSuport"
        Me.gbxDayInputSuport.Size = New System.Drawing.Size(354, 56)
        Me.gbxDayInputSuport.TabIndex = 21
        Me.gbxDayInputSuport.TabStop = False
        Me.gbxDayInputSuport.Text = "タイムアウト予定日-必要日数入力アシスト(オプション)"
        Me.ttpConvert.SetToolTip(Me.gbxDayInputSuport, "表示中の時間よりタイムアウトの時間を" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "前にする場合は、「前」を選択し、0時からの所要時間を、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "以降にする場合は、「以降」を選択し、表示してる時間からの所要時間を" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "下段の、時間・分・秒に入力します")
        '
        'lbl2
        '
        Me.lbl2.AutoSize = True
        Me.lbl2.Location = New System.Drawing.Point(219, 20)
        Me.lbl2.Name = "lbl2"
        Me.lbl2.Size = New System.Drawing.Size(29, 12)
        Me.lbl2.TabIndex = 52
        Me.lbl2.Text = "より"
        '
        'lbl1
        '
        Me.lbl1.AutoSize = True
        Me.lbl1.Location = New System.Drawing.Point(116, 20)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(17, 12)
        Me.lbl1.TabIndex = 51
        Me.lbl1.Text = "の"
        '
        'lblNow
        '
        Me.lblNow.AutoSize = True
        Me.lblNow.BackColor = System.Drawing.Color.White
        Me.lblNow.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNow.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNow.Location = New System.Drawing.Point(134, 18)
        Me.lblNow.Name = "lblNow"
        Me.lblNow.Size = New System.Drawing.Size(80, 16)
        Me.lblNow.TabIndex = 50
        Me.lblNow.Text = "00:00:00"
        Me.ttpConvert.SetToolTip(Me.lblNow, "タイマ値の計算時間の基本時刻です" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "この時刻を元に、限度日数・時間を計算しています")
        '
        'rdoEqualAfter
        '
        Me.rdoEqualAfter.AutoSize = True
        Me.rdoEqualAfter.Location = New System.Drawing.Point(253, 35)
        Me.rdoEqualAfter.Name = "rdoEqualAfter"
        Me.rdoEqualAfter.Size = New System.Drawing.Size(47, 16)
        Me.rdoEqualAfter.TabIndex = 13
        Me.rdoEqualAfter.Text = "以降"
        Me.rdoEqualAfter.UseVisualStyleBackColor = True
        '
        'rdoBefore
        '
        Me.rdoBefore.AutoSize = True
        Me.rdoBefore.Location = New System.Drawing.Point(253, 17)
        Me.rdoBefore.Name = "rdoBefore"
        Me.rdoBefore.Size = New System.Drawing.Size(35, 16)
        Me.rdoBefore.TabIndex = 12
        Me.rdoBefore.Text = "前"
        Me.ttpConvert.SetToolTip(Me.rdoBefore, "左記時間より前にタイムアウトさせる場合に選択します")
        Me.rdoBefore.UseVisualStyleBackColor = True
        '
        'btnClear
        '
        Me.btnClear.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnClear.Location = New System.Drawing.Point(2, 3)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(75, 23)
        Me.btnClear.TabIndex = 11
        Me.btnClear.Text = "クリア"
        Me.ttpConvert.SetToolTip(Me.btnClear, "入力値をクリアします")
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'rdoClockValue
        '
        Me.rdoClockValue.AutoSize = True
        Me.rdoClockValue.Location = New System.Drawing.Point(7, 40)
        Me.rdoClockValue.Name = "rdoClockValue"
        Me.rdoClockValue.Size = New System.Drawing.Size(311, 16)
        Me.rdoClockValue.TabIndex = 1
        Me.rdoClockValue.TabStop = True
        Me.rdoClockValue.Text = "タイムアウト時刻（日付は上項のカレンダーで指定）"
        Me.ttpConvert.SetToolTip(Me.rdoClockValue, "タイマアウトさせたい時刻で入力します" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "※適用し、画面を閉じてからタイマスタートまでには操作上のずれがでます")
        Me.rdoClockValue.UseVisualStyleBackColor = True
        '
        'rdoTimeValue
        '
        Me.rdoTimeValue.AutoSize = True
        Me.rdoTimeValue.Checked = True
        Me.rdoTimeValue.Location = New System.Drawing.Point(7, 18)
        Me.rdoTimeValue.Name = "rdoTimeValue"
        Me.rdoTimeValue.Size = New System.Drawing.Size(167, 16)
        Me.rdoTimeValue.TabIndex = 0
        Me.rdoTimeValue.TabStop = True
        Me.rdoTimeValue.Text = "カウント時間(デフォルト)"
        Me.ttpConvert.SetToolTip(Me.rdoTimeValue, "タイムアウトまでの時間で入力します")
        Me.rdoTimeValue.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(7, 301)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(76, 16)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "タイマ値"
        '
        'lblUnit
        '
        Me.lblUnit.AutoSize = True
        Me.lblUnit.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUnit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUnit.Location = New System.Drawing.Point(281, 301)
        Me.lblUnit.Name = "lblUnit"
        Me.lblUnit.Size = New System.Drawing.Size(76, 16)
        Me.lblUnit.TabIndex = 9
        Me.lblUnit.Text = "時間分秒"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.GroupBox2)
        Me.Panel1.Controls.Add(Me.btnClear)
        Me.Panel1.Controls.Add(Me.gbxDayInputSuport)
        Me.Panel1.Controls.Add(Me.btnFull2Blanch)
        Me.Panel1.Controls.Add(Me.lblUnit)
        Me.Panel1.Controls.Add(Me.grpTimeSpan)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.btnBlanch2Full)
        Me.Panel1.Controls.Add(Me.nudTimerValue)
        Me.Panel1.Location = New System.Drawing.Point(5, 36)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(366, 382)
        Me.Panel1.TabIndex = 10
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.nudDay)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.nudS)
        Me.GroupBox1.Controls.Add(Me.lblInputH)
        Me.GroupBox1.Controls.Add(Me.lblDayNum)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.nudM)
        Me.GroupBox1.Controls.Add(Me.nudH)
        Me.GroupBox1.Controls.Add(Me.btnD2h)
        Me.GroupBox1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(2, 162)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(354, 76)
        Me.GroupBox1.TabIndex = 41
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "変換元"
        '
        'lblDayNum
        '
        Me.lblDayNum.AutoSize = True
        Me.lblDayNum.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDayNum.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDayNum.Location = New System.Drawing.Point(82, 22)
        Me.lblDayNum.Name = "lblDayNum"
        Me.lblDayNum.Size = New System.Drawing.Size(25, 16)
        Me.lblDayNum.TabIndex = 12
        Me.lblDayNum.Text = "日"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox2.Controls.Add(Me.rdoClockValue)
        Me.GroupBox2.Controls.Add(Me.rdoTimeValue)
        Me.GroupBox2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(3, 94)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(354, 62)
        Me.GroupBox2.TabIndex = 31
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "変換元入力方法"
        '
        'DL_Convert
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(375, 453)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DL_Convert"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "時間変換機"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.nudH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTimeSpan.ResumeLayout(False)
        Me.grpTimeSpan.PerformLayout()
        CType(Me.nudTimerValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudDay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxDayInputSuport.ResumeLayout(False)
        Me.gbxDayInputSuport.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents nudH As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblInputH As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents nudM As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents nudS As System.Windows.Forms.NumericUpDown
    Friend WithEvents grpTimeSpan As System.Windows.Forms.GroupBox
    Friend WithEvents nudTimerValue As System.Windows.Forms.NumericUpDown
    Friend WithEvents rdoS As System.Windows.Forms.RadioButton
    Friend WithEvents rdoM As System.Windows.Forms.RadioButton
    Friend WithEvents rdoH As System.Windows.Forms.RadioButton
    Friend WithEvents btnBlanch2Full As System.Windows.Forms.Button
    Friend WithEvents btnFull2Blanch As System.Windows.Forms.Button
    Friend WithEvents ttpConvert As System.Windows.Forms.ToolTip
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblUnit As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblDayNum As System.Windows.Forms.Label
    Friend WithEvents nudDay As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnD2h As System.Windows.Forms.Button
    Friend WithEvents dtpTimeoutDay As System.Windows.Forms.DateTimePicker
    Friend WithEvents gbxDayInputSuport As System.Windows.Forms.GroupBox
    Friend WithEvents rdoEqualAfter As System.Windows.Forms.RadioButton
    Friend WithEvents rdoBefore As System.Windows.Forms.RadioButton
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents lblNow As System.Windows.Forms.Label
    Friend WithEvents lbl2 As System.Windows.Forms.Label
    Friend WithEvents lbl1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoClockValue As System.Windows.Forms.RadioButton
    Friend WithEvents rdoTimeValue As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox

End Class
