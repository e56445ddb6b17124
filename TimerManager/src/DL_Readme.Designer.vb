<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DL_Readme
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
        Me.txtReadme = New System.Windows.Forms.TextBox
        Me.cbxIsNextRead = New System.Windows.Forms.CheckBox
        Me.lblConfirm = New System.Windows.Forms.Label
        Me.pnlLoadInfo = New System.Windows.Forms.Panel
        Me.btnHelpClose = New System.Windows.Forms.Button
        Me.pnlHelpInfo = New System.Windows.Forms.Panel
        Me.btnDisplayD = New System.Windows.Forms.Button
        Me.btnFontD = New System.Windows.Forms.Button
        Me.btnFontS = New System.Windows.Forms.Button
        Me.btnFontL = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.pnlHelp = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnUse = New System.Windows.Forms.Button
        Me.btnConvert = New System.Windows.Forms.Button
        Me.btnAddCopy = New System.Windows.Forms.Button
        Me.btnAlarm = New System.Windows.Forms.Button
        Me.btnDB = New System.Windows.Forms.Button
        Me.btnTimer = New System.Windows.Forms.Button
        Me.btnMain = New System.Windows.Forms.Button
        Me.ttpReadme = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnHistory = New System.Windows.Forms.Button
        Me.TableLayoutPanel1.SuspendLayout()
        Me.pnlLoadInfo.SuspendLayout()
        Me.pnlHelpInfo.SuspendLayout()
        Me.pnlHelp.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(209, 33)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 27)
        Me.TableLayoutPanel1.TabIndex = 10
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 21)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "はい"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 21)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "いいえ"
        '
        'txtReadme
        '
        Me.txtReadme.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtReadme.BackColor = System.Drawing.Color.White
        Me.txtReadme.Font = New System.Drawing.Font("ＭＳ 明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtReadme.Location = New System.Drawing.Point(134, 14)
        Me.txtReadme.MaxLength = 65535
        Me.txtReadme.Multiline = True
        Me.txtReadme.Name = "txtReadme"
        Me.txtReadme.ReadOnly = True
        Me.txtReadme.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtReadme.Size = New System.Drawing.Size(475, 326)
        Me.txtReadme.TabIndex = 1
        Me.txtReadme.TabStop = False
        Me.txtReadme.WordWrap = False
        '
        'cbxIsNextRead
        '
        Me.cbxIsNextRead.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cbxIsNextRead.Location = New System.Drawing.Point(206, 11)
        Me.cbxIsNextRead.Name = "cbxIsNextRead"
        Me.cbxIsNextRead.Size = New System.Drawing.Size(156, 16)
        Me.cbxIsNextRead.TabIndex = 0
        Me.cbxIsNextRead.Text = "次回起動時にも表示する"
        Me.cbxIsNextRead.UseVisualStyleBackColor = True
        '
        'lblConfirm
        '
        Me.lblConfirm.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblConfirm.AutoSize = True
        Me.lblConfirm.Location = New System.Drawing.Point(23, 45)
        Me.lblConfirm.Name = "lblConfirm"
        Me.lblConfirm.Size = New System.Drawing.Size(173, 12)
        Me.lblConfirm.TabIndex = 3
        Me.lblConfirm.Text = "免責事項に同意して使用します"
        '
        'pnlLoadInfo
        '
        Me.pnlLoadInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlLoadInfo.AutoSize = True
        Me.pnlLoadInfo.Controls.Add(Me.lblConfirm)
        Me.pnlLoadInfo.Controls.Add(Me.cbxIsNextRead)
        Me.pnlLoadInfo.Controls.Add(Me.TableLayoutPanel1)
        Me.pnlLoadInfo.Location = New System.Drawing.Point(243, 320)
        Me.pnlLoadInfo.Name = "pnlLoadInfo"
        Me.pnlLoadInfo.Size = New System.Drawing.Size(366, 65)
        Me.pnlLoadInfo.TabIndex = 10
        '
        'btnHelpClose
        '
        Me.btnHelpClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHelpClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnHelpClose.Location = New System.Drawing.Point(93, 6)
        Me.btnHelpClose.Name = "btnHelpClose"
        Me.btnHelpClose.Size = New System.Drawing.Size(75, 29)
        Me.btnHelpClose.TabIndex = 90
        Me.btnHelpClose.Text = "閉じる"
        Me.ttpReadme.SetToolTip(Me.btnHelpClose, "この画面を閉じます")
        Me.btnHelpClose.UseVisualStyleBackColor = False
        '
        'pnlHelpInfo
        '
        Me.pnlHelpInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlHelpInfo.Controls.Add(Me.btnDisplayD)
        Me.pnlHelpInfo.Controls.Add(Me.btnHelpClose)
        Me.pnlHelpInfo.Location = New System.Drawing.Point(437, 344)
        Me.pnlHelpInfo.Name = "pnlHelpInfo"
        Me.pnlHelpInfo.Size = New System.Drawing.Size(173, 41)
        Me.pnlHelpInfo.TabIndex = 20
        '
        'btnDisplayD
        '
        Me.btnDisplayD.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDisplayD.Location = New System.Drawing.Point(10, 6)
        Me.btnDisplayD.Name = "btnDisplayD"
        Me.btnDisplayD.Size = New System.Drawing.Size(77, 29)
        Me.btnDisplayD.TabIndex = 80
        Me.btnDisplayD.Text = "画面を元に"
        Me.ttpReadme.SetToolTip(Me.btnDisplayD, "画面を初期サイズにします")
        Me.btnDisplayD.UseVisualStyleBackColor = True
        '
        'btnFontD
        '
        Me.btnFontD.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnFontD.Location = New System.Drawing.Point(110, 358)
        Me.btnFontD.Name = "btnFontD"
        Me.btnFontD.Size = New System.Drawing.Size(30, 21)
        Me.btnFontD.TabIndex = 8
        Me.btnFontD.Text = "元"
        Me.ttpReadme.SetToolTip(Me.btnFontD, "文字を初期サイズにします")
        Me.btnFontD.UseVisualStyleBackColor = True
        '
        'btnFontS
        '
        Me.btnFontS.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnFontS.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnFontS.Location = New System.Drawing.Point(74, 358)
        Me.btnFontS.Name = "btnFontS"
        Me.btnFontS.Size = New System.Drawing.Size(30, 21)
        Me.btnFontS.TabIndex = 7
        Me.btnFontS.Text = "小"
        Me.ttpReadme.SetToolTip(Me.btnFontS, "クリックごとに文字を小さくします")
        Me.btnFontS.UseVisualStyleBackColor = True
        '
        'btnFontL
        '
        Me.btnFontL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnFontL.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnFontL.Location = New System.Drawing.Point(146, 358)
        Me.btnFontL.Name = "btnFontL"
        Me.btnFontL.Size = New System.Drawing.Size(30, 21)
        Me.btnFontL.TabIndex = 9
        Me.btnFontL.Text = "大"
        Me.ttpReadme.SetToolTip(Me.btnFontL, "クリックごとに文字を大きくします")
        Me.btnFontL.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Location = New System.Drawing.Point(2, 353)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(183, 31)
        Me.Label2.TabIndex = 91
        Me.Label2.Text = "文字サイズ"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlHelp
        '
        Me.pnlHelp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pnlHelp.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlHelp.Controls.Add(Me.btnHistory)
        Me.pnlHelp.Controls.Add(Me.Label1)
        Me.pnlHelp.Controls.Add(Me.btnUse)
        Me.pnlHelp.Controls.Add(Me.btnConvert)
        Me.pnlHelp.Controls.Add(Me.btnAddCopy)
        Me.pnlHelp.Controls.Add(Me.btnAlarm)
        Me.pnlHelp.Controls.Add(Me.btnDB)
        Me.pnlHelp.Controls.Add(Me.btnTimer)
        Me.pnlHelp.Controls.Add(Me.btnMain)
        Me.pnlHelp.Location = New System.Drawing.Point(2, 14)
        Me.pnlHelp.Name = "pnlHelp"
        Me.pnlHelp.Size = New System.Drawing.Size(128, 326)
        Me.pnlHelp.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(5, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(113, 36)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "操作説明へ　" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ジャンプ"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ttpReadme.SetToolTip(Me.Label1, "下記ボタンをクリックすると、Readme中の該当項目へ移動します" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'btnUse
        '
        Me.btnUse.Location = New System.Drawing.Point(3, 266)
        Me.btnUse.Name = "btnUse"
        Me.btnUse.Size = New System.Drawing.Size(122, 23)
        Me.btnUse.TabIndex = 6
        Me.btnUse.Text = "タイマの使い方"
        Me.ttpReadme.SetToolTip(Me.btnUse, "基本的な使い方の説明へジャンプします")
        Me.btnUse.UseVisualStyleBackColor = True
        '
        'btnConvert
        '
        Me.btnConvert.Location = New System.Drawing.Point(3, 143)
        Me.btnConvert.Name = "btnConvert"
        Me.btnConvert.Size = New System.Drawing.Size(122, 23)
        Me.btnConvert.TabIndex = 3
        Me.btnConvert.Text = "時間変換機"
        Me.ttpReadme.SetToolTip(Me.btnConvert, "時変換機の操作説明へジャンプします")
        Me.btnConvert.UseVisualStyleBackColor = True
        '
        'btnAddCopy
        '
        Me.btnAddCopy.Location = New System.Drawing.Point(3, 73)
        Me.btnAddCopy.Name = "btnAddCopy"
        Me.btnAddCopy.Size = New System.Drawing.Size(122, 23)
        Me.btnAddCopy.TabIndex = 1
        Me.btnAddCopy.Text = "タイマ追加/複写"
        Me.ttpReadme.SetToolTip(Me.btnAddCopy, "タイマ追加/複写画面の操作説明へジャンプします")
        Me.btnAddCopy.UseVisualStyleBackColor = True
        '
        'btnAlarm
        '
        Me.btnAlarm.Location = New System.Drawing.Point(3, 172)
        Me.btnAlarm.Name = "btnAlarm"
        Me.btnAlarm.Size = New System.Drawing.Size(122, 23)
        Me.btnAlarm.TabIndex = 4
        Me.btnAlarm.Text = "アラーム設定"
        Me.ttpReadme.SetToolTip(Me.btnAlarm, "アラーム設定画面の操作説明へジャンプします")
        Me.btnAlarm.UseVisualStyleBackColor = True
        '
        'btnDB
        '
        Me.btnDB.Location = New System.Drawing.Point(3, 228)
        Me.btnDB.Name = "btnDB"
        Me.btnDB.Size = New System.Drawing.Size(122, 23)
        Me.btnDB.TabIndex = 5
        Me.btnDB.Text = "ＤＢ管理"
        Me.ttpReadme.SetToolTip(Me.btnDB, "ＤＢ管理画面の操作説明へジャンプします")
        Me.btnDB.UseVisualStyleBackColor = True
        '
        'btnTimer
        '
        Me.btnTimer.Location = New System.Drawing.Point(3, 114)
        Me.btnTimer.Name = "btnTimer"
        Me.btnTimer.Size = New System.Drawing.Size(122, 23)
        Me.btnTimer.TabIndex = 2
        Me.btnTimer.Text = "タイマ画面"
        Me.ttpReadme.SetToolTip(Me.btnTimer, "タイマ画面(MultiTimer-II)の操作説明へジャンプします")
        Me.btnTimer.UseVisualStyleBackColor = True
        '
        'btnMain
        '
        Me.btnMain.Location = New System.Drawing.Point(3, 44)
        Me.btnMain.Name = "btnMain"
        Me.btnMain.Size = New System.Drawing.Size(122, 23)
        Me.btnMain.TabIndex = 0
        Me.btnMain.Text = "管理画面"
        Me.ttpReadme.SetToolTip(Me.btnMain, "管理画面(TimerManager)の操作説明へジャンプします")
        Me.btnMain.UseVisualStyleBackColor = True
        '
        'btnHistory
        '
        Me.btnHistory.Location = New System.Drawing.Point(3, 295)
        Me.btnHistory.Name = "btnHistory"
        Me.btnHistory.Size = New System.Drawing.Size(122, 23)
        Me.btnHistory.TabIndex = 9
        Me.btnHistory.Text = "履歴"
        Me.ttpReadme.SetToolTip(Me.btnHistory, "修正履歴へジャンプします")
        Me.btnHistory.UseVisualStyleBackColor = True
        '
        'DL_Readme
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(613, 388)
        Me.Controls.Add(Me.btnFontD)
        Me.Controls.Add(Me.pnlHelp)
        Me.Controls.Add(Me.btnFontS)
        Me.Controls.Add(Me.pnlLoadInfo)
        Me.Controls.Add(Me.btnFontL)
        Me.Controls.Add(Me.txtReadme)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.pnlHelpInfo)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(629, 427)
        Me.Name = "DL_Readme"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Readme"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.pnlLoadInfo.ResumeLayout(False)
        Me.pnlLoadInfo.PerformLayout()
        Me.pnlHelpInfo.ResumeLayout(False)
        Me.pnlHelp.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents txtReadme As System.Windows.Forms.TextBox
    Friend WithEvents cbxIsNextRead As System.Windows.Forms.CheckBox
    Friend WithEvents lblConfirm As System.Windows.Forms.Label
    Friend WithEvents pnlLoadInfo As System.Windows.Forms.Panel
    Friend WithEvents btnHelpClose As System.Windows.Forms.Button
    Friend WithEvents pnlHelpInfo As System.Windows.Forms.Panel
    Friend WithEvents pnlHelp As System.Windows.Forms.Panel
    Friend WithEvents btnDB As System.Windows.Forms.Button
    Friend WithEvents btnTimer As System.Windows.Forms.Button
    Friend WithEvents btnMain As System.Windows.Forms.Button
    Friend WithEvents btnAddCopy As System.Windows.Forms.Button
    Friend WithEvents btnAlarm As System.Windows.Forms.Button
    Friend WithEvents btnConvert As System.Windows.Forms.Button
    Friend WithEvents btnUse As System.Windows.Forms.Button
    Friend WithEvents ttpReadme As System.Windows.Forms.ToolTip
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnFontS As System.Windows.Forms.Button
    Friend WithEvents btnFontL As System.Windows.Forms.Button
    Friend WithEvents btnFontD As System.Windows.Forms.Button
    Friend WithEvents btnDisplayD As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnHistory As System.Windows.Forms.Button

End Class
