<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DL_CopyTimer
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
        Me.components = New System.ComponentModel.Container
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnAlarmSet = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.rdoKreepTimeWithPouse = New System.Windows.Forms.RadioButton
        Me.rdoKeepTime = New System.Windows.Forms.RadioButton
        Me.rdoCountDown = New System.Windows.Forms.RadioButton
        Me.cbxAllStart = New System.Windows.Forms.CheckBox
        Me.cbxWithAlarm = New System.Windows.Forms.CheckBox
        Me.cbxOnly1 = New System.Windows.Forms.CheckBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtFirstName = New System.Windows.Forms.TextBox
        Me.btnConvert = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.nudTimer = New System.Windows.Forms.NumericUpDown
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.rdoS = New System.Windows.Forms.RadioButton
        Me.rdoM = New System.Windows.Forms.RadioButton
        Me.rdoH = New System.Windows.Forms.RadioButton
        Me.lblMode = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rdoAsNew = New System.Windows.Forms.RadioButton
        Me.rdoNameRandom = New System.Windows.Forms.RadioButton
        Me.rdoNameNumber = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.nudMakeNum = New System.Windows.Forms.NumericUpDown
        Me.tltCopyTimer = New System.Windows.Forms.ToolTip(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.nudTimer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.nudMakeNum, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(284, 471)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 27)
        Me.TableLayoutPanel1.TabIndex = 99
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 21)
        Me.OK_Button.TabIndex = 90
        Me.OK_Button.Text = "実行"
        Me.tltCopyTimer.SetToolTip(Me.OK_Button, "上記設定で、追加・複写を実行し、画面を閉じます")
        Me.OK_Button.UseVisualStyleBackColor = False
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 21)
        Me.Cancel_Button.TabIndex = 91
        Me.Cancel_Button.Text = "キャンセル"
        Me.tltCopyTimer.SetToolTip(Me.Cancel_Button, "追加・複写をせずに画面を閉じます")
        Me.Cancel_Button.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(7, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(210, 24)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "タイマ情報の設定"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.btnAlarmSet)
        Me.Panel1.Controls.Add(Me.GroupBox3)
        Me.Panel1.Controls.Add(Me.cbxAllStart)
        Me.Panel1.Controls.Add(Me.cbxWithAlarm)
        Me.Panel1.Controls.Add(Me.cbxOnly1)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.txtFirstName)
        Me.Panel1.Controls.Add(Me.btnConvert)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.nudTimer)
        Me.Panel1.Controls.Add(Me.GroupBox2)
        Me.Panel1.Controls.Add(Me.lblMode)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.nudMakeNum)
        Me.Panel1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Panel1.Location = New System.Drawing.Point(6, 46)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(423, 419)
        Me.Panel1.TabIndex = 2
        '
        'btnAlarmSet
        '
        Me.btnAlarmSet.Location = New System.Drawing.Point(12, 358)
        Me.btnAlarmSet.Name = "btnAlarmSet"
        Me.btnAlarmSet.Size = New System.Drawing.Size(110, 23)
        Me.btnAlarmSet.TabIndex = 80
        Me.btnAlarmSet.Text = "アラーム情報追加"
        Me.tltCopyTimer.SetToolTip(Me.btnAlarmSet, "アラーム情報設定画面を開きます" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "※複写時、元になる方のアラーム情報とは異なる設定に" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　　したい場合も、こちらで設定します")
        Me.btnAlarmSet.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.rdoKreepTimeWithPouse)
        Me.GroupBox3.Controls.Add(Me.rdoKeepTime)
        Me.GroupBox3.Controls.Add(Me.rdoCountDown)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 54)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(403, 44)
        Me.GroupBox3.TabIndex = 10
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "タイマモード"
        '
        'rdoKreepTimeWithPouse
        '
        Me.rdoKreepTimeWithPouse.AutoSize = True
        Me.rdoKreepTimeWithPouse.Location = New System.Drawing.Point(208, 17)
        Me.rdoKreepTimeWithPouse.Name = "rdoKreepTimeWithPouse"
        Me.rdoKreepTimeWithPouse.Size = New System.Drawing.Size(167, 16)
        Me.rdoKreepTimeWithPouse.TabIndex = 101
        Me.rdoKreepTimeWithPouse.Text = "持ち時間(初回ポーズ起動)"
        Me.tltCopyTimer.SetToolTip(Me.rdoKreepTimeWithPouse, "持ち時間によるカウントダウンタイマとします" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "起動時に自動カウントダウンしないようにポーズ状態で起動します")
        Me.rdoKreepTimeWithPouse.UseVisualStyleBackColor = True
        '
        'rdoKeepTime
        '
        Me.rdoKeepTime.AutoSize = True
        Me.rdoKeepTime.Location = New System.Drawing.Point(131, 17)
        Me.rdoKeepTime.Name = "rdoKeepTime"
        Me.rdoKeepTime.Size = New System.Drawing.Size(71, 16)
        Me.rdoKeepTime.TabIndex = 100
        Me.rdoKeepTime.Text = "持ち時間"
        Me.tltCopyTimer.SetToolTip(Me.rdoKeepTime, "持ち時間によるカウントダウンタイマにします" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "初回起動時に、自動カウントダウンします")
        Me.rdoKeepTime.UseVisualStyleBackColor = True
        '
        'rdoCountDown
        '
        Me.rdoCountDown.AutoSize = True
        Me.rdoCountDown.Location = New System.Drawing.Point(18, 17)
        Me.rdoCountDown.Name = "rdoCountDown"
        Me.rdoCountDown.Size = New System.Drawing.Size(107, 16)
        Me.rdoCountDown.TabIndex = 0
        Me.rdoCountDown.Text = "カウントダウン"
        Me.tltCopyTimer.SetToolTip(Me.rdoCountDown, "通常のカウントダウンタイマにします" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "起動時に自動カウントダウンします")
        Me.rdoCountDown.UseVisualStyleBackColor = True
        '
        'cbxAllStart
        '
        Me.cbxAllStart.AutoSize = True
        Me.cbxAllStart.Location = New System.Drawing.Point(12, 387)
        Me.cbxAllStart.Name = "cbxAllStart"
        Me.cbxAllStart.Size = New System.Drawing.Size(192, 16)
        Me.cbxAllStart.TabIndex = 90
        Me.cbxAllStart.Text = "【実行】後、タイマを起動する"
        Me.tltCopyTimer.SetToolTip(Me.cbxAllStart, "1件時は、チェックにかかわらず起動します")
        Me.cbxAllStart.UseVisualStyleBackColor = True
        '
        'cbxWithAlarm
        '
        Me.cbxWithAlarm.AutoSize = True
        Me.cbxWithAlarm.Location = New System.Drawing.Point(12, 324)
        Me.cbxWithAlarm.Name = "cbxWithAlarm"
        Me.cbxWithAlarm.Size = New System.Drawing.Size(348, 28)
        Me.cbxWithAlarm.TabIndex = 70
        Me.cbxWithAlarm.Text = "アラーム情報も複写する　" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　※元の方と異なるアラーム情報を設定する場合もチェック"
        Me.tltCopyTimer.SetToolTip(Me.cbxWithAlarm, "複写時、複写元にアラーム情報があれば、同じアラームを設定します" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "※【アラーム情報追加】で、元の方のアラームと別に設定する場合もチェック" & _
                "します")
        Me.cbxWithAlarm.UseVisualStyleBackColor = True
        '
        'cbxOnly1
        '
        Me.cbxOnly1.AutoSize = True
        Me.cbxOnly1.Checked = True
        Me.cbxOnly1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxOnly1.Location = New System.Drawing.Point(30, 210)
        Me.cbxOnly1.Name = "cbxOnly1"
        Me.cbxOnly1.Size = New System.Drawing.Size(246, 16)
        Me.cbxOnly1.TabIndex = 50
        Me.cbxOnly1.Text = "個数が1件時、命名パターンを使用しない"
        Me.tltCopyTimer.SetToolTip(Me.cbxOnly1, "追加・複写数が1件の時は、命名パターンを使用しないで" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "共通のタイマ名　をそのまま使います")
        Me.cbxOnly1.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 188)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(89, 12)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "共通のタイマ名"
        '
        'txtFirstName
        '
        Me.txtFirstName.Location = New System.Drawing.Point(106, 185)
        Me.txtFirstName.Name = "txtFirstName"
        Me.txtFirstName.Size = New System.Drawing.Size(100, 19)
        Me.txtFirstName.TabIndex = 40
        Me.tltCopyTimer.SetToolTip(Me.txtFirstName, "登録するタイマ名を入力します" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "これに下記選択による個別識別子を加え、複数タイマの識別をします" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "「ユニー" & _
                "ク」を選択した場合は、このタイマ名は無視します")
        '
        'btnConvert
        '
        Me.btnConvert.Location = New System.Drawing.Point(194, 102)
        Me.btnConvert.Name = "btnConvert"
        Me.btnConvert.Size = New System.Drawing.Size(70, 23)
        Me.btnConvert.TabIndex = 21
        Me.btnConvert.Text = "時変換"
        Me.tltCopyTimer.SetToolTip(Me.btnConvert, "時間変換機画面を開きます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "時間＜＞分＜＞秒<>時間　=>タイマ値の相互変換")
        Me.btnConvert.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 107)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 12)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "タイマ値"
        '
        'nudTimer
        '
        Me.nudTimer.Location = New System.Drawing.Point(106, 105)
        Me.nudTimer.Maximum = New Decimal(New Integer() {235929599, 0, 0, 0})
        Me.nudTimer.Name = "nudTimer"
        Me.nudTimer.Size = New System.Drawing.Size(82, 19)
        Me.nudTimer.TabIndex = 20
        Me.tltCopyTimer.SetToolTip(Me.nudTimer, "タイマ値を入力します")
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rdoS)
        Me.GroupBox2.Controls.Add(Me.rdoM)
        Me.GroupBox2.Controls.Add(Me.rdoH)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 131)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(145, 45)
        Me.GroupBox2.TabIndex = 30
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "計測単位"
        Me.tltCopyTimer.SetToolTip(Me.GroupBox2, "タイマ値の、時間単位を設定します" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "5分30秒などの場合は、「秒」に設定にし、タイマ値を３３０とします" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "この時間計算補助に、時変換機能があり" & _
                "ます")
        '
        'rdoS
        '
        Me.rdoS.AutoSize = True
        Me.rdoS.Location = New System.Drawing.Point(100, 18)
        Me.rdoS.Name = "rdoS"
        Me.rdoS.Size = New System.Drawing.Size(35, 16)
        Me.rdoS.TabIndex = 5
        Me.rdoS.TabStop = True
        Me.rdoS.Text = "秒"
        Me.rdoS.UseVisualStyleBackColor = True
        '
        'rdoM
        '
        Me.rdoM.AutoSize = True
        Me.rdoM.Location = New System.Drawing.Point(59, 18)
        Me.rdoM.Name = "rdoM"
        Me.rdoM.Size = New System.Drawing.Size(35, 16)
        Me.rdoM.TabIndex = 4
        Me.rdoM.TabStop = True
        Me.rdoM.Text = "分"
        Me.rdoM.UseVisualStyleBackColor = True
        '
        'rdoH
        '
        Me.rdoH.AutoSize = True
        Me.rdoH.Location = New System.Drawing.Point(6, 18)
        Me.rdoH.Name = "rdoH"
        Me.rdoH.Size = New System.Drawing.Size(47, 16)
        Me.rdoH.TabIndex = 3
        Me.rdoH.TabStop = True
        Me.rdoH.Text = "時間"
        Me.rdoH.UseVisualStyleBackColor = True
        '
        'lblMode
        '
        Me.lblMode.AutoSize = True
        Me.lblMode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMode.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMode.ForeColor = System.Drawing.Color.Blue
        Me.lblMode.Location = New System.Drawing.Point(6, 8)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(87, 18)
        Me.lblMode.TabIndex = 4
        Me.lblMode.Text = "追加/複写"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rdoAsNew)
        Me.GroupBox1.Controls.Add(Me.rdoNameRandom)
        Me.GroupBox1.Controls.Add(Me.rdoNameNumber)
        Me.GroupBox1.Location = New System.Drawing.Point(30, 232)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(369, 86)
        Me.GroupBox1.TabIndex = 60
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "タイマ名の命名パターン"
        '
        'rdoAsNew
        '
        Me.rdoAsNew.AutoSize = True
        Me.rdoAsNew.Location = New System.Drawing.Point(6, 62)
        Me.rdoAsNew.Name = "rdoAsNew"
        Me.rdoAsNew.Size = New System.Drawing.Size(359, 16)
        Me.rdoAsNew.TabIndex = 2
        Me.rdoAsNew.TabStop = True
        Me.rdoAsNew.Text = "ユニーク　　　　　　　　　　　　(例：新規タイマxssdjkgi)"
        Me.tltCopyTimer.SetToolTip(Me.rdoAsNew, "「共通のタイマ名」を無視し、""新規タイマ""＋ランダム文字とします" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "単純に複数のタイマを一度に登録したい場合に使います" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.rdoAsNew.UseVisualStyleBackColor = True
        '
        'rdoNameRandom
        '
        Me.rdoNameRandom.AutoSize = True
        Me.rdoNameRandom.Location = New System.Drawing.Point(6, 40)
        Me.rdoNameRandom.Name = "rdoNameRandom"
        Me.rdoNameRandom.Size = New System.Drawing.Size(353, 16)
        Me.rdoNameRandom.TabIndex = 1
        Me.rdoNameRandom.TabStop = True
        Me.rdoNameRandom.Text = "共通のタイマ名＋ランダム文字　　(例：タイマ名_xaskhiej)"
        Me.tltCopyTimer.SetToolTip(Me.rdoNameRandom, "「共通のタイマ名」に、ランダム文字を付加します")
        Me.rdoNameRandom.UseVisualStyleBackColor = True
        '
        'rdoNameNumber
        '
        Me.rdoNameNumber.AutoSize = True
        Me.rdoNameNumber.Location = New System.Drawing.Point(6, 18)
        Me.rdoNameNumber.Name = "rdoNameNumber"
        Me.rdoNameNumber.Size = New System.Drawing.Size(323, 16)
        Me.rdoNameNumber.TabIndex = 0
        Me.rdoNameNumber.TabStop = True
        Me.rdoNameNumber.Text = "共通のタイマ名＋連番　　　　　　(例：タイマ名_001)"
        Me.tltCopyTimer.SetToolTip(Me.rdoNameNumber, "「共通のタイマ名」に、連番を付加します")
        Me.rdoNameNumber.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 12)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "個数"
        '
        'nudMakeNum
        '
        Me.nudMakeNum.Location = New System.Drawing.Point(106, 28)
        Me.nudMakeNum.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.nudMakeNum.Name = "nudMakeNum"
        Me.nudMakeNum.Size = New System.Drawing.Size(49, 19)
        Me.nudMakeNum.TabIndex = 0
        Me.tltCopyTimer.SetToolTip(Me.nudMakeNum, "追加・複写するタイマ数を入力します" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "登録可能数を越えた入力は、現在登録可能な数に強制します" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.nudMakeNum.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'DL_CopyTimer
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(433, 502)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DL_CopyTimer"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DL_CopyTimer"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.nudTimer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.nudMakeNum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents nudMakeNum As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoAsNew As System.Windows.Forms.RadioButton
    Friend WithEvents rdoNameRandom As System.Windows.Forms.RadioButton
    Friend WithEvents rdoNameNumber As System.Windows.Forms.RadioButton
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoS As System.Windows.Forms.RadioButton
    Friend WithEvents rdoM As System.Windows.Forms.RadioButton
    Friend WithEvents rdoH As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtFirstName As System.Windows.Forms.TextBox
    Friend WithEvents tltCopyTimer As System.Windows.Forms.ToolTip
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents nudTimer As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnConvert As System.Windows.Forms.Button
    Friend WithEvents cbxOnly1 As System.Windows.Forms.CheckBox
    Friend WithEvents cbxWithAlarm As System.Windows.Forms.CheckBox
    Friend WithEvents cbxAllStart As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoCountDown As System.Windows.Forms.RadioButton
    Friend WithEvents rdoKeepTime As System.Windows.Forms.RadioButton
    Friend WithEvents rdoKreepTimeWithPouse As System.Windows.Forms.RadioButton
    Friend WithEvents btnAlarmSet As System.Windows.Forms.Button

End Class
