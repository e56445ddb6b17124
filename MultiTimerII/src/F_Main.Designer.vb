<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_Main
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_Main))
        Me.btnStartStop = New System.Windows.Forms.Button
        Me.nudTimer = New System.Windows.Forms.NumericUpDown
        Me.grpUnit = New System.Windows.Forms.GroupBox
        Me.rdoS = New System.Windows.Forms.RadioButton
        Me.rdoM = New System.Windows.Forms.RadioButton
        Me.rdoH = New System.Windows.Forms.RadioButton
        Me.btnNew = New System.Windows.Forms.Button
        Me.txtName = New System.Windows.Forms.TextBox
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnSmall = New System.Windows.Forms.Button
        Me.ttpTimer = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnConvert = New System.Windows.Forms.Button
        Me.btnSound = New System.Windows.Forms.Button
        Me.btnStopSound = New System.Windows.Forms.Button
        Me.cbxCountMode = New System.Windows.Forms.CheckBox
        Me.cbxPause = New System.Windows.Forms.CheckBox
        Me.pnlTimerInfo = New System.Windows.Forms.Panel
        Me.pgbTimer = New System.Windows.Forms.ProgressBar
        Me.pnlProgress = New System.Windows.Forms.Panel
        CType(Me.nudTimer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpUnit.SuspendLayout()
        Me.pnlTimerInfo.SuspendLayout()
        Me.pnlProgress.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnStartStop
        '
        Me.btnStartStop.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnStartStop.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnStartStop.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStartStop.Location = New System.Drawing.Point(4, 5)
        Me.btnStartStop.Name = "btnStartStop"
        Me.btnStartStop.Size = New System.Drawing.Size(82, 38)
        Me.btnStartStop.TabIndex = 10
        Me.btnStartStop.Text = "開始"
        Me.ttpTimer.SetToolTip(Me.btnStartStop, ttpStartStop)
        Me.btnStartStop.UseVisualStyleBackColor = False
        '
        'nudTimer
        '
        Me.nudTimer.Location = New System.Drawing.Point(3, 3)
        Me.nudTimer.Maximum = New Decimal(New Integer() {235929599, 0, 0, 0})
        Me.nudTimer.Name = "nudTimer"
        Me.nudTimer.Size = New System.Drawing.Size(82, 19)
        Me.nudTimer.TabIndex = 20
        Me.ttpTimer.SetToolTip(Me.nudTimer, "計測単位に応じた数値を入力します" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "最大許容値は、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "時間：65" & _
                "536時間まで" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "分　：65535時間59分まで(3935640分)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "秒　：65535時間59分59秒まで(2359295" & _
                "99秒)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "各数値を超える値を入力した場合、最大許容値に補正します" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "０は即時" & _
                "タイムアウトします")
        '
        'grpUnit
        '
        Me.grpUnit.BackColor = System.Drawing.Color.Transparent
        Me.grpUnit.Controls.Add(Me.rdoS)
        Me.grpUnit.Controls.Add(Me.rdoM)
        Me.grpUnit.Controls.Add(Me.rdoH)
        Me.grpUnit.Location = New System.Drawing.Point(3, 26)
        Me.grpUnit.Name = "grpUnit"
        Me.grpUnit.Size = New System.Drawing.Size(154, 38)
        Me.grpUnit.TabIndex = 30
        Me.grpUnit.TabStop = False
        Me.grpUnit.Text = "計測単位"
        '
        'rdoS
        '
        Me.rdoS.AutoSize = True
        Me.rdoS.Location = New System.Drawing.Point(100, 16)
        Me.rdoS.Name = "rdoS"
        Me.rdoS.Size = New System.Drawing.Size(35, 16)
        Me.rdoS.TabIndex = 2
        Me.rdoS.TabStop = True
        Me.rdoS.Text = "秒"
        Me.rdoS.UseVisualStyleBackColor = True
        '
        'rdoM
        '
        Me.rdoM.AutoSize = True
        Me.rdoM.Location = New System.Drawing.Point(59, 16)
        Me.rdoM.Name = "rdoM"
        Me.rdoM.Size = New System.Drawing.Size(35, 16)
        Me.rdoM.TabIndex = 1
        Me.rdoM.TabStop = True
        Me.rdoM.Text = "分"
        Me.rdoM.UseVisualStyleBackColor = True
        '
        'rdoH
        '
        Me.rdoH.AutoSize = True
        Me.rdoH.Location = New System.Drawing.Point(6, 16)
        Me.rdoH.Name = "rdoH"
        Me.rdoH.Size = New System.Drawing.Size(47, 16)
        Me.rdoH.TabIndex = 0
        Me.rdoH.TabStop = True
        Me.rdoH.Text = "時間"
        Me.rdoH.UseVisualStyleBackColor = True
        '
        'btnNew
        '
        Me.btnNew.Location = New System.Drawing.Point(93, 82)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(75, PRG_HIGHT)
        Me.btnNew.TabIndex = 4
        Me.btnNew.Text = "タイマ追加"
        Me.btnNew.UseVisualStyleBackColor = True
        Me.btnNew.Visible = False
        '
        'txtName
        '
        Me.txtName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.HistoryList
        Me.txtName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtName.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtName.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtName.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtName.Location = New System.Drawing.Point(0, 123)
        Me.txtName.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.txtName.MaxLength = 500
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(173, 19)
        Me.txtName.TabIndex = 40
        Me.txtName.Text = "タイマ名"
        Me.ttpTimer.SetToolTip(Me.txtName, "タイマ名を入力します" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "同じタイマ値を複数使用したい場合は" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "一意になる名前（へのへの１、へのへの２　など）を入力してください" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "あるいは、管理画面より複写機能をご利用ください")
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnClose.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnClose.Location = New System.Drawing.Point(WINDOW_DEF_H, 5)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(26, 21)
        Me.btnClose.TabIndex = 13
        Me.btnClose.Text = "X"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ttpTimer.SetToolTip(Me.btnClose, "タイマを閉じます" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "カウントダウンは、継続します" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "持ち時間モードのカウントダウンは、残時間を保持します")
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'btnSmall
        '
        Me.btnSmall.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnSmall.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSmall.Location = New System.Drawing.Point(122, 5)
        Me.btnSmall.Name = "btnSmall"
        Me.btnSmall.Size = New System.Drawing.Size(20, 21)
        Me.btnSmall.TabIndex = 12
        Me.btnSmall.Text = "＿"
        Me.ttpTimer.SetToolTip(Me.btnSmall, "このタイマを最小化します")
        Me.btnSmall.UseVisualStyleBackColor = False
        '
        'btnConvert
        '
        Me.btnConvert.Location = New System.Drawing.Point(87, 0)
        Me.btnConvert.Name = "btnConvert"
        Me.btnConvert.Size = New System.Drawing.Size(70, PRG_HIGHT)
        Me.btnConvert.TabIndex = 21
        Me.btnConvert.Text = "時変換"
        Me.ttpTimer.SetToolTip(Me.btnConvert, "タイマ値変換画面を開きます" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "時間:分:秒<=>タイマ値を相互変換")
        Me.btnConvert.UseVisualStyleBackColor = True
        '
        'btnSound
        '
        Me.btnSound.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnSound.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSound.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSound.Location = New System.Drawing.Point(88, 5)
        Me.btnSound.Name = "btnSound"
        Me.btnSound.Size = New System.Drawing.Size(34, 21)
        Me.btnSound.TabIndex = 11
        Me.btnSound.Text = "e♪"
        Me.ttpTimer.SetToolTip(Me.btnSound, "タイムアウト時に鳴らすアラームの設定画面を開きます")
        Me.btnSound.UseVisualStyleBackColor = False
        '
        'btnStopSound
        '
        Me.btnStopSound.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnStopSound.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Strikeout), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnStopSound.Location = New System.Drawing.Point(88, 5)
        Me.btnStopSound.Name = "btnStopSound"
        Me.btnStopSound.Size = New System.Drawing.Size(34, 20)
        Me.btnStopSound.TabIndex = 10
        Me.btnStopSound.Text = "♪"
        Me.ttpTimer.SetToolTip(Me.btnStopSound, "アラームを止めます")
        Me.btnStopSound.UseVisualStyleBackColor = False
        Me.btnStopSound.Visible = False
        '
        'cbxCountMode
        '
        Me.cbxCountMode.Appearance = System.Windows.Forms.Appearance.Button
        Me.cbxCountMode.BackColor = System.Drawing.Color.Gainsboro
        Me.cbxCountMode.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbxCountMode.Location = New System.Drawing.Point(88, PRG_HIGHT)
        Me.cbxCountMode.Name = "cbxCountMode"
        Me.cbxCountMode.Size = New System.Drawing.Size(79, 20)
        Me.cbxCountMode.TabIndex = 11
        Me.cbxCountMode.Text = "通常ﾓｰﾄﾞ"
        Me.cbxCountMode.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ttpTimer.SetToolTip(Me.cbxCountMode, "通常モードと持ち時間モードを切り替えます" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "通常モード・持ち時間モードとも、左欄の開始/停止ボタ" & _
                "ン(カウント表示)の機能は同じです" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "通常モードでカウント開始時、下欄にプログレスバーを表示します" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "持" & _
                "ち時間モードでカウント開始時、下欄に一時停止・再開ボタンとプログレスバーを表示し" & _
                "ます")
        Me.cbxCountMode.UseVisualStyleBackColor = False
        '
        'cbxPause
        '
        Me.cbxPause.Appearance = System.Windows.Forms.Appearance.Button
        Me.cbxPause.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cbxPause.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbxPause.Image = CType(resources.GetObject("cbxPause.Image"), System.Drawing.Image)
        Me.cbxPause.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cbxPause.Location = New System.Drawing.Point(1, 3)
        Me.cbxPause.Name = "cbxPause"
        Me.cbxPause.Size = New System.Drawing.Size(81, PRG_HIGHT)
        Me.cbxPause.TabIndex = 41
        Me.ttpTimer.SetToolTip(Me.cbxPause, "持ち時間モード用、一時停止・再開ボタンです" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "カウントダウン中にクリックすると、一時停止" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "一時停止中にクリックすると、カウント再開")
        Me.cbxPause.UseVisualStyleBackColor = False
        '
        'pnlTimerInfo
        '
        Me.pnlTimerInfo.Controls.Add(Me.grpUnit)
        Me.pnlTimerInfo.Controls.Add(Me.nudTimer)
        Me.pnlTimerInfo.Controls.Add(Me.btnConvert)
        Me.pnlTimerInfo.Location = New System.Drawing.Point(6, 46)
        Me.pnlTimerInfo.Name = "pnlTimerInfo"
        Me.pnlTimerInfo.Size = New System.Drawing.Size(162, 72)
        Me.pnlTimerInfo.TabIndex = 3
        '
        'pgbTimer
        '
        Me.pgbTimer.Location = New System.Drawing.Point(1, 3)
        Me.pgbTimer.Name = "pgbTimer"
        Me.pgbTimer.Size = New System.Drawing.Size(PRG_WIDTH, PRG_HIGHT)
        Me.pgbTimer.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.pgbTimer.TabIndex = 11
        '
        'pnlProgress
        '
        Me.pnlProgress.Controls.Add(Me.cbxPause)
        Me.pnlProgress.Controls.Add(Me.pgbTimer)
        Me.pnlProgress.Location = New System.Drawing.Point(4, 41)
        Me.pnlProgress.Name = "pnlProgress"
        Me.pnlProgress.Size = New System.Drawing.Size(164, 30)
        Me.pnlProgress.TabIndex = 3
        Me.pnlProgress.Visible = False
        '
        'F_Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(173, WINDOW_DEF_H)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.pnlProgress)
        Me.Controls.Add(Me.btnSound)
        Me.Controls.Add(Me.pnlTimerInfo)
        Me.Controls.Add(Me.btnStopSound)
        Me.Controls.Add(Me.btnSmall)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnNew)
        Me.Controls.Add(Me.btnStartStop)
        Me.Controls.Add(Me.cbxCountMode)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(173, WINDOW_DEF_H)
        Me.Name = "F_Main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "マルタ"
        Me.ttpTimer.SetToolTip(Me, "この色の部分をクリックして" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ドラッグすると移動できます。")
        CType(Me.nudTimer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpUnit.ResumeLayout(False)
        Me.grpUnit.PerformLayout()
        Me.pnlTimerInfo.ResumeLayout(False)
        Me.pnlProgress.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnStartStop As System.Windows.Forms.Button
    Friend WithEvents nudTimer As System.Windows.Forms.NumericUpDown
    Friend WithEvents grpUnit As System.Windows.Forms.GroupBox
    Friend WithEvents rdoS As System.Windows.Forms.RadioButton
    Friend WithEvents rdoM As System.Windows.Forms.RadioButton
    Friend WithEvents rdoH As System.Windows.Forms.RadioButton
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnSmall As System.Windows.Forms.Button
    Friend WithEvents ttpTimer As System.Windows.Forms.ToolTip
    Friend WithEvents btnConvert As System.Windows.Forms.Button
    Friend WithEvents btnSound As System.Windows.Forms.Button
    Friend WithEvents btnStopSound As System.Windows.Forms.Button
    Friend WithEvents pnlTimerInfo As System.Windows.Forms.Panel
    Friend WithEvents pnlProgress As System.Windows.Forms.Panel
    Friend WithEvents pgbTimer As System.Windows.Forms.ProgressBar
    Friend WithEvents cbxCountMode As System.Windows.Forms.CheckBox
    Friend WithEvents cbxPause As System.Windows.Forms.CheckBox

End Class
