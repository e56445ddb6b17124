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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6, DataGridViewCellStyle7, DataGridViewCellStyle8, DataGridViewCellStyle9, DataGridViewCellStyle10, DataGridViewCellStyle11, DataGridViewCellStyle12, DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_Main))
        DataGridViewCellStyle6 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle7 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle8 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle9 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle10 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle11 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle12 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle2 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle13 = New System.Windows.Forms.DataGridViewCellStyle
        Me.dgList = New System.Windows.Forms.DataGridView
        Me.MainBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DSS_Timer = New TimerManager.DSS_Timer
        Me.btnRunTimer = New System.Windows.Forms.Button
        Me.btnExit = New System.Windows.Forms.Button
        Me.btnSmall = New System.Windows.Forms.Button
        Me.ttpManager = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnAllStart = New System.Windows.Forms.Button
        Me.btnAllSmall = New System.Windows.Forms.Button
        Me.btnAllDel = New System.Windows.Forms.Button
        Me.btnAllClose = New System.Windows.Forms.Button
        Me.btnAllOpen = New System.Windows.Forms.Button
        Me.btnLocationSet = New System.Windows.Forms.Button
        Me.btnDBManager = New System.Windows.Forms.Button
        Me.grp2 = New System.Windows.Forms.GroupBox
        Me.btnRight = New System.Windows.Forms.Button
        Me.btnLeft = New System.Windows.Forms.Button
        Me.btnBotom = New System.Windows.Forms.Button
        Me.btnTop = New System.Windows.Forms.Button
        Me.btnVView = New System.Windows.Forms.Button
        Me.cbxSyncWindow = New System.Windows.Forms.CheckBox
        Me.cbxNowStart = New System.Windows.Forms.CheckBox
        Me.rdoNonActive = New System.Windows.Forms.RadioButton
        Me.rdoActive = New System.Windows.Forms.RadioButton
        Me.cbxIsUseStartup = New System.Windows.Forms.CheckBox
        Me.btnReadMe = New System.Windows.Forms.Button
        Me.lblTimerCnt = New System.Windows.Forms.Label
        Me.btnResetSort = New System.Windows.Forms.Button
        Me.lblActNum = New System.Windows.Forms.Label
        Me.btnStop = New System.Windows.Forms.Button
        Me.btnAppointClear = New System.Windows.Forms.Button
        Me.rdoAllStSp = New System.Windows.Forms.RadioButton
        Me.rdoNotCount = New System.Windows.Forms.RadioButton
        Me.grp1 = New System.Windows.Forms.GroupBox
        Me.grpDelete = New System.Windows.Forms.GroupBox
        Me.rdoAllDelete = New System.Windows.Forms.RadioButton
        Me.grpStart = New System.Windows.Forms.GroupBox
        Me.rdoAllStart = New System.Windows.Forms.RadioButton
        Me.pctTitle = New System.Windows.Forms.PictureBox
        Me.lblVersion = New System.Windows.Forms.Label
        Me.bgwAudit = New System.ComponentModel.BackgroundWorker
        Me.MainTableAdapter = New TimerManager.DSS_TimerTableAdapters.MainTableAdapter
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.IsUp = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.IDDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NameDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TimerValueDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.UnitDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.StartTimeDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DoTimer = New System.Windows.Forms.DataGridViewButtonColumn
        Me.DelTimer = New System.Windows.Forms.DataGridViewButtonColumn
        Me.processid = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.xlocation = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ylocation = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CopyTimer = New System.Windows.Forms.DataGridViewButtonColumn
        Me.appoint = New System.Windows.Forms.DataGridViewCheckBoxColumn
        CType(Me.dgList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MainBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DSS_Timer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp2.SuspendLayout()
        Me.grp1.SuspendLayout()
        Me.grpDelete.SuspendLayout()
        Me.grpStart.SuspendLayout()
        CType(Me.pctTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgList
        '
        Me.dgList.AllowUserToAddRows = False
        Me.dgList.AllowUserToDeleteRows = False
        Me.dgList.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Transparent
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgList.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgList.AutoGenerateColumns = False
        Me.dgList.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer))
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dgList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.IsUp, Me.IDDataGridViewTextBoxColumn, Me.NameDataGridViewTextBoxColumn, Me.TimerValueDataGridViewTextBoxColumn, Me.UnitDataGridViewTextBoxColumn, Me.StartTimeDataGridViewTextBoxColumn, Me.DoTimer, Me.DelTimer, Me.processid, Me.xlocation, Me.ylocation, Me.CopyTimer, Me.appoint})
        Me.dgList.DataSource = Me.MainBindingSource
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgList.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgList.Location = New System.Drawing.Point(177, 72)
        Me.dgList.MultiSelect = False
        Me.dgList.Name = "dgList"
        Me.dgList.ReadOnly = True
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgList.RowHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgList.RowHeadersVisible = False
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.Transparent
        Me.dgList.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgList.RowTemplate.DefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgList.RowTemplate.Height = 21
        Me.dgList.RowTemplate.ReadOnly = True
        Me.dgList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgList.Size = New System.Drawing.Size(556, 310)
        Me.dgList.TabIndex = 0
        Me.dgList.TabStop = False
        Me.ttpManager.SetToolTip(Me.dgList, resources.GetString("dgList.ToolTip"))
        '
        'MainBindingSource
        '
        Me.MainBindingSource.DataMember = "Main"
        Me.MainBindingSource.DataSource = Me.DSS_Timer
        '
        'DSS_Timer
        '
        Me.DSS_Timer.DataSetName = "dss_timer"
        Me.DSS_Timer.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'btnRunTimer
        '
        Me.btnRunTimer.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnRunTimer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRunTimer.Location = New System.Drawing.Point(14, 18)
        Me.btnRunTimer.Name = "btnRunTimer"
        Me.btnRunTimer.Size = New System.Drawing.Size(55, 33)
        Me.btnRunTimer.TabIndex = 1
        Me.btnRunTimer.Text = "追加"
        Me.ttpManager.SetToolTip(Me.btnRunTimer, "新しいタイマを追加します" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "設定用の画面を開きます" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "「すぐ起動」にチェックがある場合は、新規のタイマ画面が開きます")
        Me.btnRunTimer.UseVisualStyleBackColor = False
        '
        'btnExit
        '
        Me.btnExit.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnExit.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnExit.Location = New System.Drawing.Point(688, 5)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(45, 33)
        Me.btnExit.TabIndex = 2
        Me.btnExit.Text = "X"
        Me.ttpManager.SetToolTip(Me.btnExit, "アプリケーションを終了します" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "起動しているタイマ画面も終了します" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "（カウントダウン中のタイマは、次回起動時に経過" & _
                "分を再計算し継続）")
        Me.btnExit.UseVisualStyleBackColor = False
        '
        'btnSmall
        '
        Me.btnSmall.BackColor = System.Drawing.SystemColors.Control
        Me.btnSmall.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSmall.Location = New System.Drawing.Point(658, 16)
        Me.btnSmall.Name = "btnSmall"
        Me.btnSmall.Size = New System.Drawing.Size(24, 20)
        Me.btnSmall.TabIndex = 5
        Me.btnSmall.Text = "＿"
        Me.ttpManager.SetToolTip(Me.btnSmall, "管理画面を最小化します" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "左欄の「タイマの表示・整列」の【管理画面の最小化に連動】がONの場合は" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "起動中の各タイ" & _
                "マ画面も一緒に最小化します")
        Me.btnSmall.UseVisualStyleBackColor = False
        '
        'btnAllStart
        '
        Me.btnAllStart.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnAllStart.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAllStart.Location = New System.Drawing.Point(4, 13)
        Me.btnAllStart.Name = "btnAllStart"
        Me.btnAllStart.Size = New System.Drawing.Size(55, 33)
        Me.btnAllStart.TabIndex = 4
        Me.btnAllStart.Text = "起動"
        Me.ttpManager.SetToolTip(Me.btnAllStart, "リスト中のタイマを起動します" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "「全て」の場合、赤のタイマは起動のみです(カウント開始をしません)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "「全て」の場合でも、一覧の指定" & _
                "欄にチェックがある場合は、チェックしているものだけを対象にします")
        Me.btnAllStart.UseVisualStyleBackColor = False
        '
        'btnAllSmall
        '
        Me.btnAllSmall.BackColor = System.Drawing.SystemColors.Control
        Me.btnAllSmall.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAllSmall.Location = New System.Drawing.Point(4, 18)
        Me.btnAllSmall.Name = "btnAllSmall"
        Me.btnAllSmall.Size = New System.Drawing.Size(24, 25)
        Me.btnAllSmall.TabIndex = 5
        Me.btnAllSmall.Text = "＿"
        Me.ttpManager.SetToolTip(Me.btnAllSmall, "起動中のタイマを全て最小化します。")
        Me.btnAllSmall.UseVisualStyleBackColor = False
        '
        'btnAllDel
        '
        Me.btnAllDel.BackColor = System.Drawing.Color.Red
        Me.btnAllDel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAllDel.Location = New System.Drawing.Point(6, 53)
        Me.btnAllDel.Name = "btnAllDel"
        Me.btnAllDel.Size = New System.Drawing.Size(55, 33)
        Me.btnAllDel.TabIndex = 6
        Me.btnAllDel.Text = "削除"
        Me.ttpManager.SetToolTip(Me.btnAllDel, "リスト中のタイマを削除します")
        Me.btnAllDel.UseVisualStyleBackColor = False
        '
        'btnAllClose
        '
        Me.btnAllClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnAllClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAllClose.Location = New System.Drawing.Point(6, 14)
        Me.btnAllClose.Name = "btnAllClose"
        Me.btnAllClose.Size = New System.Drawing.Size(55, 33)
        Me.btnAllClose.TabIndex = 5
        Me.btnAllClose.Text = "閉じる"
        Me.ttpManager.SetToolTip(Me.btnAllClose, "起動中のタイマを閉じます" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "カウントダウン継続します" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "")
        Me.btnAllClose.UseVisualStyleBackColor = False
        '
        'btnAllOpen
        '
        Me.btnAllOpen.BackColor = System.Drawing.SystemColors.Control
        Me.btnAllOpen.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAllOpen.Location = New System.Drawing.Point(10, 45)
        Me.btnAllOpen.Name = "btnAllOpen"
        Me.btnAllOpen.Size = New System.Drawing.Size(33, 27)
        Me.btnAllOpen.TabIndex = 9
        Me.btnAllOpen.Text = "□＿"
        Me.ttpManager.SetToolTip(Me.btnAllOpen, "起動中の全てのタイマを、可視/不可視(最少)化します")
        Me.btnAllOpen.UseVisualStyleBackColor = False
        '
        'btnLocationSet
        '
        Me.btnLocationSet.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnLocationSet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnLocationSet.Location = New System.Drawing.Point(86, 33)
        Me.btnLocationSet.Name = "btnLocationSet"
        Me.btnLocationSet.Size = New System.Drawing.Size(45, 28)
        Me.btnLocationSet.TabIndex = 2
        Me.btnLocationSet.Text = "田"
        Me.ttpManager.SetToolTip(Me.btnLocationSet, "ボタンを押すごとに、整列位置が変わります" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "左端から縦" & Global.Microsoft.VisualBasic.ChrW(12288) & "->" & Global.Microsoft.VisualBasic.ChrW(12288) & "上端から横" & Global.Microsoft.VisualBasic.ChrW(12288) & "->" & Global.Microsoft.VisualBasic.ChrW(12288) & "右端から縦" & Global.Microsoft.VisualBasic.ChrW(12288) & "->" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "下端から横" & Global.Microsoft.VisualBasic.ChrW(12288) & "->" & Global.Microsoft.VisualBasic.ChrW(12288) & "はじめに戻る")
        Me.btnLocationSet.UseVisualStyleBackColor = True
        Me.btnLocationSet.Visible = False
        '
        'btnDBManager
        '
        Me.btnDBManager.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnDBManager.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnDBManager.Location = New System.Drawing.Point(547, 15)
        Me.btnDBManager.Name = "btnDBManager"
        Me.btnDBManager.Size = New System.Drawing.Size(75, 23)
        Me.btnDBManager.TabIndex = 14
        Me.btnDBManager.TabStop = False
        Me.btnDBManager.Text = "ＤＢ管理"
        Me.ttpManager.SetToolTip(Me.btnDBManager, "データベースの管理画面の開きます" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "バックアップ  リストア  アクセス権限変更を" & _
                "します")
        Me.btnDBManager.UseVisualStyleBackColor = False
        '
        'grp2
        '
        Me.grp2.Controls.Add(Me.btnRight)
        Me.grp2.Controls.Add(Me.btnLeft)
        Me.grp2.Controls.Add(Me.btnBotom)
        Me.grp2.Controls.Add(Me.btnTop)
        Me.grp2.Controls.Add(Me.btnAllOpen)
        Me.grp2.Controls.Add(Me.btnLocationSet)
        Me.grp2.Controls.Add(Me.btnAllSmall)
        Me.grp2.Controls.Add(Me.btnVView)
        Me.grp2.Controls.Add(Me.cbxSyncWindow)
        Me.grp2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grp2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.grp2.Location = New System.Drawing.Point(2, 304)
        Me.grp2.Name = "grp2"
        Me.grp2.Size = New System.Drawing.Size(169, 102)
        Me.grp2.TabIndex = 11
        Me.grp2.TabStop = False
        Me.grp2.Text = "タイマの表示・整列"
        Me.ttpManager.SetToolTip(Me.grp2, "ヒント：ウィンドウ化と最小化が混在してる場合は" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "整列すると、全表示になります")
        '
        'btnRight
        '
        Me.btnRight.BackColor = System.Drawing.SystemColors.Control
        Me.btnRight.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnRight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRight.Location = New System.Drawing.Point(136, 18)
        Me.btnRight.Name = "btnRight"
        Me.btnRight.Size = New System.Drawing.Size(27, 54)
        Me.btnRight.TabIndex = 13
        Me.btnRight.Text = "→"
        Me.ttpManager.SetToolTip(Me.btnRight, "右端へ整列します")
        Me.btnRight.UseVisualStyleBackColor = False
        '
        'btnLeft
        '
        Me.btnLeft.BackColor = System.Drawing.SystemColors.Control
        Me.btnLeft.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnLeft.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnLeft.Location = New System.Drawing.Point(52, 18)
        Me.btnLeft.Name = "btnLeft"
        Me.btnLeft.Size = New System.Drawing.Size(27, 54)
        Me.btnLeft.TabIndex = 12
        Me.btnLeft.Text = "←"
        Me.ttpManager.SetToolTip(Me.btnLeft, "左端へ整列します")
        Me.btnLeft.UseVisualStyleBackColor = False
        '
        'btnBotom
        '
        Me.btnBotom.BackColor = System.Drawing.SystemColors.Control
        Me.btnBotom.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnBotom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBotom.Location = New System.Drawing.Point(85, 47)
        Me.btnBotom.Name = "btnBotom"
        Me.btnBotom.Size = New System.Drawing.Size(46, 25)
        Me.btnBotom.TabIndex = 11
        Me.btnBotom.Text = "↓"
        Me.ttpManager.SetToolTip(Me.btnBotom, "下端へ整列します")
        Me.btnBotom.UseVisualStyleBackColor = False
        '
        'btnTop
        '
        Me.btnTop.BackColor = System.Drawing.SystemColors.Control
        Me.btnTop.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnTop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnTop.Location = New System.Drawing.Point(85, 18)
        Me.btnTop.Name = "btnTop"
        Me.btnTop.Size = New System.Drawing.Size(46, 25)
        Me.btnTop.TabIndex = 10
        Me.btnTop.Text = "↑"
        Me.ttpManager.SetToolTip(Me.btnTop, "上端へ整列します")
        Me.btnTop.UseVisualStyleBackColor = False
        '
        'btnVView
        '
        Me.btnVView.BackColor = System.Drawing.SystemColors.Control
        Me.btnVView.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnVView.Location = New System.Drawing.Point(29, 18)
        Me.btnVView.Name = "btnVView"
        Me.btnVView.Size = New System.Drawing.Size(22, 25)
        Me.btnVView.TabIndex = 14
        Me.btnVView.Text = "前"
        Me.ttpManager.SetToolTip(Me.btnVView, "起動中の全てのタイマを、前面/背面化します。")
        Me.btnVView.UseVisualStyleBackColor = False
        '
        'cbxSyncWindow
        '
        Me.cbxSyncWindow.ForeColor = System.Drawing.SystemColors.Window
        Me.cbxSyncWindow.Location = New System.Drawing.Point(5, 79)
        Me.cbxSyncWindow.Name = "cbxSyncWindow"
        Me.cbxSyncWindow.Size = New System.Drawing.Size(159, 19)
        Me.cbxSyncWindow.TabIndex = 4
        Me.cbxSyncWindow.Text = "管理画面の最小化に連動"
        Me.cbxSyncWindow.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttpManager.SetToolTip(Me.cbxSyncWindow, "管理画面(このウィンドウ)の最小化時に、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "チェックON：管理画面と各タイマ画面を最小化します" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "チェックOFF：管理画面のみ最小化します")
        Me.cbxSyncWindow.UseVisualStyleBackColor = True
        '
        'cbxNowStart
        '
        Me.cbxNowStart.AutoSize = True
        Me.cbxNowStart.Location = New System.Drawing.Point(77, 27)
        Me.cbxNowStart.Name = "cbxNowStart"
        Me.cbxNowStart.Size = New System.Drawing.Size(72, 16)
        Me.cbxNowStart.TabIndex = 11
        Me.cbxNowStart.Text = "すぐ起動"
        Me.ttpManager.SetToolTip(Me.cbxNowStart, "設定画面を使わずに、すぐ起動する場合にチェックします" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(以前のバージョンと同じ動作)")
        Me.cbxNowStart.UseVisualStyleBackColor = True
        '
        'rdoNonActive
        '
        Me.rdoNonActive.AutoSize = True
        Me.rdoNonActive.Location = New System.Drawing.Point(67, 50)
        Me.rdoNonActive.Name = "rdoNonActive"
        Me.rdoNonActive.Size = New System.Drawing.Size(83, 16)
        Me.rdoNonActive.TabIndex = 8
        Me.rdoNonActive.TabStop = True
        Me.rdoNonActive.Text = "稼働中以外"
        Me.ttpManager.SetToolTip(Me.rdoNonActive, "状態が赤のものを対象とします")
        Me.rdoNonActive.UseVisualStyleBackColor = True
        '
        'rdoActive
        '
        Me.rdoActive.AutoSize = True
        Me.rdoActive.Location = New System.Drawing.Point(67, 30)
        Me.rdoActive.Name = "rdoActive"
        Me.rdoActive.Size = New System.Drawing.Size(83, 16)
        Me.rdoActive.TabIndex = 6
        Me.rdoActive.TabStop = True
        Me.rdoActive.Text = "継続中のみ"
        Me.ttpManager.SetToolTip(Me.rdoActive, "状態が緑のものを対象とします")
        Me.rdoActive.UseVisualStyleBackColor = True
        '
        'cbxIsUseStartup
        '
        Me.cbxIsUseStartup.ForeColor = System.Drawing.SystemColors.Window
        Me.cbxIsUseStartup.Location = New System.Drawing.Point(612, 387)
        Me.cbxIsUseStartup.Name = "cbxIsUseStartup"
        Me.cbxIsUseStartup.Size = New System.Drawing.Size(124, 20)
        Me.cbxIsUseStartup.TabIndex = 15
        Me.cbxIsUseStartup.Text = "スタートアップに登録"
        Me.cbxIsUseStartup.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttpManager.SetToolTip(Me.cbxIsUseStartup, "チェックON：スタートアップに登録します（ログオン時に、最小化して自動起動します）" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "チェックOFF：スタートアップへの登録を削除します")
        Me.cbxIsUseStartup.UseVisualStyleBackColor = True
        '
        'btnReadMe
        '
        Me.btnReadMe.BackColor = System.Drawing.SystemColors.Control
        Me.btnReadMe.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnReadMe.Location = New System.Drawing.Point(628, 16)
        Me.btnReadMe.Name = "btnReadMe"
        Me.btnReadMe.Size = New System.Drawing.Size(24, 20)
        Me.btnReadMe.TabIndex = 16
        Me.btnReadMe.Text = "!"
        Me.ttpManager.SetToolTip(Me.btnReadMe, "操作ヘルプ（ReadMeテキスト）を表示します" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "機能説明を参照しやす" & _
                "くしています")
        Me.btnReadMe.UseVisualStyleBackColor = False
        '
        'lblTimerCnt
        '
        Me.lblTimerCnt.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTimerCnt.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblTimerCnt.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTimerCnt.Location = New System.Drawing.Point(317, 48)
        Me.lblTimerCnt.Name = "lblTimerCnt"
        Me.lblTimerCnt.Size = New System.Drawing.Size(42, 17)
        Me.lblTimerCnt.TabIndex = 18
        Me.lblTimerCnt.Text = "000"
        Me.lblTimerCnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ttpManager.SetToolTip(Me.lblTimerCnt, "タイマの登録数です")
        '
        'btnResetSort
        '
        Me.btnResetSort.BackColor = System.Drawing.SystemColors.Control
        Me.btnResetSort.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnResetSort.Location = New System.Drawing.Point(177, 45)
        Me.btnResetSort.Name = "btnResetSort"
        Me.btnResetSort.Size = New System.Drawing.Size(97, 23)
        Me.btnResetSort.TabIndex = 19
        Me.btnResetSort.TabStop = False
        Me.btnResetSort.Text = "ソートリセット"
        Me.ttpManager.SetToolTip(Me.btnResetSort, "一覧のソート順をデフォルトにリセットします")
        Me.btnResetSort.UseVisualStyleBackColor = False
        '
        'lblActNum
        '
        Me.lblActNum.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblActNum.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblActNum.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblActNum.Location = New System.Drawing.Point(403, 48)
        Me.lblActNum.Name = "lblActNum"
        Me.lblActNum.Size = New System.Drawing.Size(42, 17)
        Me.lblActNum.TabIndex = 21
        Me.lblActNum.Text = "000"
        Me.lblActNum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ttpManager.SetToolTip(Me.lblActNum, "タイマの登録数です")
        '
        'btnStop
        '
        Me.btnStop.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnStop.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnStop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnStop.Location = New System.Drawing.Point(6, 114)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(68, 38)
        Me.btnStop.TabIndex = 7
        Me.btnStop.Text = "一" & Global.Microsoft.VisualBasic.ChrW(12288) & "斉" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "開始/停止"
        Me.ttpManager.SetToolTip(Me.btnStop, "起動中のタイマ全てを、同時にカウント/【停止】にします" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "※トグルスイッチなので、起動中のタイマの状態を予めそろえておかないと" & Global.Microsoft.VisualBasic.ChrW(13) & _
                Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(12288) & Global.Microsoft.VisualBasic.ChrW(12288) & "意図したのと異なる動作をする場合があります" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "※【時間です】【時間超過】のタイマは、【開始】にします" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "※【起動】欄の選択スイッチは関係ありません")
        Me.btnStop.UseVisualStyleBackColor = False
        '
        'btnAppointClear
        '
        Me.btnAppointClear.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnAppointClear.Location = New System.Drawing.Point(658, 45)
        Me.btnAppointClear.Name = "btnAppointClear"
        Me.btnAppointClear.Size = New System.Drawing.Size(54, 23)
        Me.btnAppointClear.TabIndex = 22
        Me.btnAppointClear.Text = "✔解除"
        Me.ttpManager.SetToolTip(Me.btnAppointClear, "一覧の指定を全解除します")
        Me.btnAppointClear.UseVisualStyleBackColor = True
        '
        'rdoAllStSp
        '
        Me.rdoAllStSp.AutoSize = True
        Me.rdoAllStSp.Location = New System.Drawing.Point(77, 114)
        Me.rdoAllStSp.Name = "rdoAllStSp"
        Me.rdoAllStSp.Size = New System.Drawing.Size(47, 16)
        Me.rdoAllStSp.TabIndex = 12
        Me.rdoAllStSp.TabStop = True
        Me.rdoAllStSp.Text = "全て"
        Me.ttpManager.SetToolTip(Me.rdoAllStSp, "起動中のタイマ全てを対象にします" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "【開始】【再起動】は、カウント開始" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "【時間です】【時間超過】は、【開始】にセット" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "【XX:XX:XX】は、【再起動】にセット")
        Me.rdoAllStSp.UseVisualStyleBackColor = True
        '
        'rdoNotCount
        '
        Me.rdoNotCount.AutoSize = True
        Me.rdoNotCount.Location = New System.Drawing.Point(77, 136)
        Me.rdoNotCount.Name = "rdoNotCount"
        Me.rdoNotCount.Size = New System.Drawing.Size(83, 16)
        Me.rdoNotCount.TabIndex = 13
        Me.rdoNotCount.TabStop = True
        Me.rdoNotCount.Text = "稼働中以外"
        Me.ttpManager.SetToolTip(Me.rdoNotCount, "起動中のカウントをしてないタイマを対象にします" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "【開始】【再起動】はカウント開始" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "【時間です】【時間超過】は【開始】にセ" & _
                "ット")
        Me.rdoNotCount.UseVisualStyleBackColor = True
        '
        'grp1
        '
        Me.grp1.Controls.Add(Me.rdoNotCount)
        Me.grp1.Controls.Add(Me.rdoAllStSp)
        Me.grp1.Controls.Add(Me.btnStop)
        Me.grp1.Controls.Add(Me.cbxNowStart)
        Me.grp1.Controls.Add(Me.grpDelete)
        Me.grp1.Controls.Add(Me.grpStart)
        Me.grp1.Controls.Add(Me.btnRunTimer)
        Me.grp1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grp1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.grp1.Location = New System.Drawing.Point(2, 45)
        Me.grp1.Name = "grp1"
        Me.grp1.Size = New System.Drawing.Size(169, 254)
        Me.grp1.TabIndex = 10
        Me.grp1.TabStop = False
        Me.grp1.Text = "タイマの管理"
        '
        'grpDelete
        '
        Me.grpDelete.Controls.Add(Me.rdoNonActive)
        Me.grpDelete.Controls.Add(Me.rdoAllDelete)
        Me.grpDelete.Controls.Add(Me.btnAllDel)
        Me.grpDelete.Controls.Add(Me.btnAllClose)
        Me.grpDelete.Location = New System.Drawing.Point(10, 153)
        Me.grpDelete.Name = "grpDelete"
        Me.grpDelete.Size = New System.Drawing.Size(152, 95)
        Me.grpDelete.TabIndex = 10
        Me.grpDelete.TabStop = False
        '
        'rdoAllDelete
        '
        Me.rdoAllDelete.AutoSize = True
        Me.rdoAllDelete.Location = New System.Drawing.Point(67, 31)
        Me.rdoAllDelete.Name = "rdoAllDelete"
        Me.rdoAllDelete.Size = New System.Drawing.Size(47, 16)
        Me.rdoAllDelete.TabIndex = 7
        Me.rdoAllDelete.TabStop = True
        Me.rdoAllDelete.Text = "全て"
        Me.rdoAllDelete.UseVisualStyleBackColor = True
        '
        'grpStart
        '
        Me.grpStart.Controls.Add(Me.rdoActive)
        Me.grpStart.Controls.Add(Me.rdoAllStart)
        Me.grpStart.Controls.Add(Me.btnAllStart)
        Me.grpStart.Location = New System.Drawing.Point(10, 57)
        Me.grpStart.Name = "grpStart"
        Me.grpStart.Size = New System.Drawing.Size(152, 51)
        Me.grpStart.TabIndex = 9
        Me.grpStart.TabStop = False
        '
        'rdoAllStart
        '
        Me.rdoAllStart.AutoSize = True
        Me.rdoAllStart.Location = New System.Drawing.Point(67, 11)
        Me.rdoAllStart.Name = "rdoAllStart"
        Me.rdoAllStart.Size = New System.Drawing.Size(47, 16)
        Me.rdoAllStart.TabIndex = 5
        Me.rdoAllStart.TabStop = True
        Me.rdoAllStart.Text = "全て"
        Me.rdoAllStart.UseVisualStyleBackColor = True
        '
        'pctTitle
        '
        Me.pctTitle.Image = Global.TimerManager.My.Resources.Resources.MultiTimer_IIManager_title
        Me.pctTitle.Location = New System.Drawing.Point(2, 5)
        Me.pctTitle.Name = "pctTitle"
        Me.pctTitle.Size = New System.Drawing.Size(266, 30)
        Me.pctTitle.TabIndex = 12
        Me.pctTitle.TabStop = False
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblVersion.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblVersion.Location = New System.Drawing.Point(280, 21)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(89, 12)
        Me.lblVersion.TabIndex = 13
        Me.lblVersion.Text = "Ver10.10.10.10"
        '
        'MainTableAdapter
        '
        Me.MainTableAdapter.ClearBeforeFill = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(280, 50)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(49, 13)
        Me.Label11.TabIndex = 17
        Me.Label11.Text = "登録数"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(366, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 13)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "稼働数"
        '
        'IsUp
        '
        Me.IsUp.DataPropertyName = "IsUse"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.Padding = New System.Windows.Forms.Padding(40, 0, 0, 0)
        Me.IsUp.DefaultCellStyle = DataGridViewCellStyle8
        Me.IsUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.IsUp.HeaderText = "状態"
        Me.IsUp.Name = "IsUp"
        Me.IsUp.ReadOnly = True
        Me.IsUp.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.IsUp.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.IsUp.Width = 40
        '
        'IDDataGridViewTextBoxColumn
        '
        Me.IDDataGridViewTextBoxColumn.DataPropertyName = "ID"
        Me.IDDataGridViewTextBoxColumn.HeaderText = "ID"
        Me.IDDataGridViewTextBoxColumn.MaxInputLength = 3
        Me.IDDataGridViewTextBoxColumn.Name = "IDDataGridViewTextBoxColumn"
        Me.IDDataGridViewTextBoxColumn.ReadOnly = True
        Me.IDDataGridViewTextBoxColumn.Visible = False
        Me.IDDataGridViewTextBoxColumn.Width = 30
        '
        'NameDataGridViewTextBoxColumn
        '
        Me.NameDataGridViewTextBoxColumn.DataPropertyName = "Name"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.NameDataGridViewTextBoxColumn.DefaultCellStyle = DataGridViewCellStyle9
        Me.NameDataGridViewTextBoxColumn.HeaderText = "タイマ名"
        Me.NameDataGridViewTextBoxColumn.Name = "NameDataGridViewTextBoxColumn"
        Me.NameDataGridViewTextBoxColumn.ReadOnly = True
        '
        'TimerValueDataGridViewTextBoxColumn
        '
        Me.TimerValueDataGridViewTextBoxColumn.DataPropertyName = "TimerValue"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "###,##0"
        DataGridViewCellStyle10.NullValue = "0"
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TimerValueDataGridViewTextBoxColumn.DefaultCellStyle = DataGridViewCellStyle10
        Me.TimerValueDataGridViewTextBoxColumn.HeaderText = "タイマ値"
        Me.TimerValueDataGridViewTextBoxColumn.Name = "TimerValueDataGridViewTextBoxColumn"
        Me.TimerValueDataGridViewTextBoxColumn.ReadOnly = True
        Me.TimerValueDataGridViewTextBoxColumn.Width = 70
        '
        'UnitDataGridViewTextBoxColumn
        '
        Me.UnitDataGridViewTextBoxColumn.DataPropertyName = "Unit"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.UnitDataGridViewTextBoxColumn.DefaultCellStyle = DataGridViewCellStyle11
        Me.UnitDataGridViewTextBoxColumn.HeaderText = "単位"
        Me.UnitDataGridViewTextBoxColumn.MaxInputLength = 1
        Me.UnitDataGridViewTextBoxColumn.Name = "UnitDataGridViewTextBoxColumn"
        Me.UnitDataGridViewTextBoxColumn.ReadOnly = True
        Me.UnitDataGridViewTextBoxColumn.Width = 40
        '
        'StartTimeDataGridViewTextBoxColumn
        '
        Me.StartTimeDataGridViewTextBoxColumn.DataPropertyName = "StartTime"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle12.Format = "G"
        DataGridViewCellStyle12.NullValue = Nothing
        Me.StartTimeDataGridViewTextBoxColumn.DefaultCellStyle = DataGridViewCellStyle12
        Me.StartTimeDataGridViewTextBoxColumn.HeaderText = "最終起動時間"
        Me.StartTimeDataGridViewTextBoxColumn.Name = "StartTimeDataGridViewTextBoxColumn"
        Me.StartTimeDataGridViewTextBoxColumn.ReadOnly = True
        Me.StartTimeDataGridViewTextBoxColumn.Width = 120
        '
        'DoTimer
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.DoTimer.DefaultCellStyle = DataGridViewCellStyle3
        Me.DoTimer.HeaderText = "起動"
        Me.DoTimer.Name = "DoTimer"
        Me.DoTimer.ReadOnly = True
        Me.DoTimer.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DoTimer.Text = ""
        Me.DoTimer.Width = 40
        '
        'DelTimer
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.Red
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.Red
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.Red
        Me.DelTimer.DefaultCellStyle = DataGridViewCellStyle4
        Me.DelTimer.HeaderText = "削除"
        Me.DelTimer.Name = "DelTimer"
        Me.DelTimer.ReadOnly = True
        Me.DelTimer.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DelTimer.Text = ""
        Me.DelTimer.Width = 40
        '
        'processid
        '
        Me.processid.DataPropertyName = "processid"
        Me.processid.HeaderText = "processid"
        Me.processid.Name = "processid"
        Me.processid.ReadOnly = True
        Me.processid.Visible = False
        Me.processid.Width = 5
        '
        'xlocation
        '
        Me.xlocation.DataPropertyName = "xlocation"
        Me.xlocation.HeaderText = "xlocation"
        Me.xlocation.Name = "xlocation"
        Me.xlocation.ReadOnly = True
        Me.xlocation.Visible = False
        Me.xlocation.Width = 5
        '
        'ylocation
        '
        Me.ylocation.DataPropertyName = "ylocation"
        Me.ylocation.HeaderText = "ylocation"
        Me.ylocation.Name = "ylocation"
        Me.ylocation.ReadOnly = True
        Me.ylocation.Visible = False
        Me.ylocation.Width = 5
        '
        'CopyTimer
        '
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle13.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle13.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CopyTimer.DefaultCellStyle = DataGridViewCellStyle13
        Me.CopyTimer.HeaderText = "複写"
        Me.CopyTimer.Name = "CopyTimer"
        Me.CopyTimer.ReadOnly = True
        Me.CopyTimer.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.CopyTimer.Text = ""
        Me.CopyTimer.Width = 40
        '
        'appoint
        '
        Me.appoint.FalseValue = ""
        Me.appoint.HeaderText = "指定"
        Me.appoint.IndeterminateValue = "False"
        Me.appoint.Name = "appoint"
        Me.appoint.ReadOnly = True
        Me.appoint.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.appoint.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.appoint.TrueValue = "True"
        Me.appoint.Width = 40
        '
        'F_Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(739, 411)
        Me.Controls.Add(Me.btnAppointClear)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.lblActNum)
        Me.Controls.Add(Me.btnResetSort)
        Me.Controls.Add(Me.lblTimerCnt)
        Me.Controls.Add(Me.btnReadMe)
        Me.Controls.Add(Me.btnDBManager)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.pctTitle)
        Me.Controls.Add(Me.grp2)
        Me.Controls.Add(Me.grp1)
        Me.Controls.Add(Me.btnSmall)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.dgList)
        Me.Controls.Add(Me.cbxIsUseStartup)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "F_Main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "マルチタイマ-II管理"
        Me.ttpManager.SetToolTip(Me, "この色の部分をクリックして" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ドラッグすると移動できます。")
        CType(Me.dgList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MainBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DSS_Timer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp2.ResumeLayout(False)
        Me.grp1.ResumeLayout(False)
        Me.grp1.PerformLayout()
        Me.grpDelete.ResumeLayout(False)
        Me.grpDelete.PerformLayout()
        Me.grpStart.ResumeLayout(False)
        Me.grpStart.PerformLayout()
        CType(Me.pctTitle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgList As System.Windows.Forms.DataGridView
    Friend WithEvents DSS_Timer As TimerManager.DSS_Timer
    Friend WithEvents MainBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents MainTableAdapter As TimerManager.DSS_TimerTableAdapters.MainTableAdapter
    Friend WithEvents btnRunTimer As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnSmall As System.Windows.Forms.Button
    Friend WithEvents ttpManager As System.Windows.Forms.ToolTip
    Friend WithEvents btnAllStart As System.Windows.Forms.Button
    Friend WithEvents btnAllSmall As System.Windows.Forms.Button
    Friend WithEvents btnAllDel As System.Windows.Forms.Button
    Friend WithEvents btnAllClose As System.Windows.Forms.Button
    Friend WithEvents btnAllOpen As System.Windows.Forms.Button
    Friend WithEvents btnLocationSet As System.Windows.Forms.Button
    Friend WithEvents grp1 As System.Windows.Forms.GroupBox
    Friend WithEvents grp2 As System.Windows.Forms.GroupBox
    Friend WithEvents pctTitle As System.Windows.Forms.PictureBox
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents grpStart As System.Windows.Forms.GroupBox
    Friend WithEvents rdoAllStart As System.Windows.Forms.RadioButton
    Friend WithEvents rdoActive As System.Windows.Forms.RadioButton
    Friend WithEvents grpDelete As System.Windows.Forms.GroupBox
    Friend WithEvents rdoNonActive As System.Windows.Forms.RadioButton
    Friend WithEvents rdoAllDelete As System.Windows.Forms.RadioButton
    Friend WithEvents btnDBManager As System.Windows.Forms.Button
    Friend WithEvents btnBotom As System.Windows.Forms.Button
    Friend WithEvents btnTop As System.Windows.Forms.Button
    Friend WithEvents btnRight As System.Windows.Forms.Button
    Friend WithEvents btnLeft As System.Windows.Forms.Button
    Friend WithEvents cbxSyncWindow As System.Windows.Forms.CheckBox
    Friend WithEvents btnVView As System.Windows.Forms.Button
    Friend WithEvents bgwAudit As System.ComponentModel.BackgroundWorker
    Friend WithEvents cbxNowStart As System.Windows.Forms.CheckBox
    Friend WithEvents cbxIsUseStartup As System.Windows.Forms.CheckBox
    Friend WithEvents btnReadMe As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lblTimerCnt As System.Windows.Forms.Label
    Friend WithEvents btnResetSort As System.Windows.Forms.Button
    Friend WithEvents lblActNum As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnStop As System.Windows.Forms.Button
    Friend WithEvents btnAppointClear As System.Windows.Forms.Button
    Friend WithEvents rdoNotCount As System.Windows.Forms.RadioButton
    Friend WithEvents rdoAllStSp As System.Windows.Forms.RadioButton
    Friend WithEvents IsUp As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents IDDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NameDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TimerValueDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UnitDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents StartTimeDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DoTimer As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents DelTimer As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents processid As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents xlocation As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ylocation As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CopyTimer As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents appoint As System.Windows.Forms.DataGridViewCheckBoxColumn

End Class
