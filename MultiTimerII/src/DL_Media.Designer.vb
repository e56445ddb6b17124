<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DL_Media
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.rdoSys = New System.Windows.Forms.RadioButton
        Me.rdoUsr = New System.Windows.Forms.RadioButton
        Me.lstSys = New System.Windows.Forms.ListBox
        Me.pnlUser = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtPath = New System.Windows.Forms.TextBox
        Me.btnFile = New System.Windows.Forms.Button
        Me.ofdMedia = New System.Windows.Forms.OpenFileDialog
        Me.trbSound = New System.Windows.Forms.TrackBar
        Me.btnTest = New System.Windows.Forms.Button
        Me.cbxAutoRepeat = New System.Windows.Forms.CheckBox
        Me.btnStop = New System.Windows.Forms.Button
        Me.cbxIsUse = New System.Windows.Forms.CheckBox
        Me.ttpDlg = New System.Windows.Forms.ToolTip(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.pnlUser.SuspendLayout()
        CType(Me.trbSound, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(240, 243)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 27)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.OK_Button.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 21)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "保存"
        Me.ttpDlg.SetToolTip(Me.OK_Button, "設定を保存して画面を閉じます")
        Me.OK_Button.UseVisualStyleBackColor = False
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 21)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "キャンセル"
        Me.ttpDlg.SetToolTip(Me.Cancel_Button, "設定を保存せずに画面を閉じます")
        Me.Cancel_Button.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(5, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(137, 21)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "アラーム設定"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.lstSys)
        Me.GroupBox1.Controls.Add(Me.pnlUser)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 33)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(391, 163)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "音源"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rdoSys)
        Me.GroupBox2.Controls.Add(Me.rdoUsr)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(379, 40)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'rdoSys
        '
        Me.rdoSys.AutoSize = True
        Me.rdoSys.Location = New System.Drawing.Point(6, 18)
        Me.rdoSys.Name = "rdoSys"
        Me.rdoSys.Size = New System.Drawing.Size(89, 16)
        Me.rdoSys.TabIndex = 0
        Me.rdoSys.TabStop = True
        Me.rdoSys.Text = "システムWAV"
        Me.rdoSys.UseVisualStyleBackColor = True
        '
        'rdoUsr
        '
        Me.rdoUsr.AutoSize = True
        Me.rdoUsr.Location = New System.Drawing.Point(136, 18)
        Me.rdoUsr.Name = "rdoUsr"
        Me.rdoUsr.Size = New System.Drawing.Size(203, 16)
        Me.rdoUsr.TabIndex = 1
        Me.rdoUsr.TabStop = True
        Me.rdoUsr.Text = "ユーザ任意(WAV,MP3,MIDI,M4A等)"
        Me.rdoUsr.UseVisualStyleBackColor = True
        '
        'lstSys
        '
        Me.lstSys.FormattingEnabled = True
        Me.lstSys.ItemHeight = 12
        Me.lstSys.Location = New System.Drawing.Point(6, 58)
        Me.lstSys.Name = "lstSys"
        Me.lstSys.Size = New System.Drawing.Size(120, 100)
        Me.lstSys.TabIndex = 2
        Me.ttpDlg.SetToolTip(Me.lstSys, "システムにインストール済みのWAVファイルの一覧です")
        '
        'pnlUser
        '
        Me.pnlUser.Controls.Add(Me.Label2)
        Me.pnlUser.Controls.Add(Me.txtPath)
        Me.pnlUser.Controls.Add(Me.btnFile)
        Me.pnlUser.Location = New System.Drawing.Point(139, 58)
        Me.pnlUser.Name = "pnlUser"
        Me.pnlUser.Size = New System.Drawing.Size(246, 100)
        Me.pnlUser.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(203, 36)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "※ Windows Media Playerが対応する" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　 コーデックを再生可能ですが" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　 ビデオは音声のみとなります"
        '
        'txtPath
        '
        Me.txtPath.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtPath.Location = New System.Drawing.Point(3, 3)
        Me.txtPath.MaxLength = 255
        Me.txtPath.Name = "txtPath"
        Me.txtPath.Size = New System.Drawing.Size(240, 19)
        Me.txtPath.TabIndex = 0
        Me.ttpDlg.SetToolTip(Me.txtPath, "選択した、オーディオファイルを表示します" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "システムWAVの場合は、左記リストから選択したものです" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ユーザ任" & _
                "意の場合は、ダイアログで選択したものです" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "※WAVファイルは、WMPを使用しません")
        '
        'btnFile
        '
        Me.btnFile.Location = New System.Drawing.Point(3, 28)
        Me.btnFile.Name = "btnFile"
        Me.btnFile.Size = New System.Drawing.Size(88, 23)
        Me.btnFile.TabIndex = 1
        Me.btnFile.Text = "ファイル選択"
        Me.ttpDlg.SetToolTip(Me.btnFile, "オーディオファイルを選択する、ダイアログを開きます" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "表示は音声ファイルに限定しています")
        Me.btnFile.UseVisualStyleBackColor = True
        '
        'ofdMedia
        '
        Me.ofdMedia.FileName = "OpenFileDialog1"
        Me.ofdMedia.Title = "音源選択"
        '
        'trbSound
        '
        Me.trbSound.BackColor = System.Drawing.SystemColors.Control
        Me.trbSound.LargeChange = 10
        Me.trbSound.Location = New System.Drawing.Point(15, 199)
        Me.trbSound.Maximum = 1000
        Me.trbSound.Name = "trbSound"
        Me.trbSound.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.trbSound.Size = New System.Drawing.Size(45, 73)
        Me.trbSound.SmallChange = 10
        Me.trbSound.TabIndex = 5
        Me.trbSound.TabStop = False
        Me.trbSound.TickFrequency = 100
        Me.trbSound.TickStyle = System.Windows.Forms.TickStyle.Both
        Me.trbSound.Value = 100
        Me.trbSound.Visible = False
        '
        'btnTest
        '
        Me.btnTest.Location = New System.Drawing.Point(9, 202)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(75, 37)
        Me.btnTest.TabIndex = 4
        Me.btnTest.Text = "テスト再生"
        Me.ttpDlg.SetToolTip(Me.btnTest, "選択したサウンドを再生します")
        Me.btnTest.UseVisualStyleBackColor = True
        '
        'cbxAutoRepeat
        '
        Me.cbxAutoRepeat.AutoSize = True
        Me.cbxAutoRepeat.Location = New System.Drawing.Point(226, 202)
        Me.cbxAutoRepeat.Name = "cbxAutoRepeat"
        Me.cbxAutoRepeat.Size = New System.Drawing.Size(108, 16)
        Me.cbxAutoRepeat.TabIndex = 6
        Me.cbxAutoRepeat.Text = "オートリピート"
        Me.ttpDlg.SetToolTip(Me.cbxAutoRepeat, "自動で再生を繰り返します" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "タイムアウト時のアラーム動作にも適用されます")
        Me.cbxAutoRepeat.UseVisualStyleBackColor = True
        '
        'btnStop
        '
        Me.btnStop.Enabled = False
        Me.btnStop.Location = New System.Drawing.Point(90, 202)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(75, 37)
        Me.btnStop.TabIndex = 5
        Me.btnStop.Text = "再生停止"
        Me.ttpDlg.SetToolTip(Me.btnStop, "再生中のサウンドを停止します")
        Me.btnStop.UseVisualStyleBackColor = True
        '
        'cbxIsUse
        '
        Me.cbxIsUse.AutoSize = True
        Me.cbxIsUse.Location = New System.Drawing.Point(226, 222)
        Me.cbxIsUse.Name = "cbxIsUse"
        Me.cbxIsUse.Size = New System.Drawing.Size(168, 16)
        Me.cbxIsUse.TabIndex = 7
        Me.cbxIsUse.Text = "タイムアウトで音を鳴らす"
        Me.cbxIsUse.UseVisualStyleBackColor = True
        '
        'DL_Media
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(398, 281)
        Me.Controls.Add(Me.cbxIsUse)
        Me.Controls.Add(Me.btnStop)
        Me.Controls.Add(Me.cbxAutoRepeat)
        Me.Controls.Add(Me.btnTest)
        Me.Controls.Add(Me.trbSound)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(398, 281)
        Me.MinimizeBox = False
        Me.Name = "DL_Media"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DL_Media"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.pnlUser.ResumeLayout(False)
        Me.pnlUser.PerformLayout()
        CType(Me.trbSound, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoUsr As System.Windows.Forms.RadioButton
    Friend WithEvents rdoSys As System.Windows.Forms.RadioButton
    Friend WithEvents btnFile As System.Windows.Forms.Button
    Friend WithEvents txtPath As System.Windows.Forms.TextBox
    Friend WithEvents ofdMedia As System.Windows.Forms.OpenFileDialog
    Friend WithEvents trbSound As System.Windows.Forms.TrackBar
    Friend WithEvents btnTest As System.Windows.Forms.Button
    Friend WithEvents pnlUser As System.Windows.Forms.Panel
    Friend WithEvents lstSys As System.Windows.Forms.ListBox
    Friend WithEvents cbxAutoRepeat As System.Windows.Forms.CheckBox
    Friend WithEvents btnStop As System.Windows.Forms.Button
    Friend WithEvents cbxIsUse As System.Windows.Forms.CheckBox
    Friend WithEvents ttpDlg As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label

End Class
