<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DL_DBManager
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DL_DBManager))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.fldDlg = New System.Windows.Forms.FolderBrowserDialog
        Me.ttpDBManager = New System.Windows.Forms.ToolTip(Me.components)
        Me.tpUACChange = New System.Windows.Forms.TabPage
        Me.btnCopyToClip = New System.Windows.Forms.Button
        Me.cmbUserGroup = New System.Windows.Forms.ComboBox
        Me.btnStartExplorer = New System.Windows.Forms.Button
        Me.lblDBPath = New System.Windows.Forms.Label
        Me.btnUACChange = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.cbxIsAutoBackUp = New System.Windows.Forms.CheckBox
        Me.btnRestore = New System.Windows.Forms.Button
        Me.btnBackUp = New System.Windows.Forms.Button
        Me.btnOpenDlg = New System.Windows.Forms.Button
        Me.tabDBM = New System.Windows.Forms.TabControl
        Me.tpBackUp = New System.Windows.Forms.TabPage
        Me.txtPath = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TableLayoutPanel1.SuspendLayout()
        Me.tpUACChange.SuspendLayout()
        Me.tabDBM.SuspendLayout()
        Me.tpBackUp.SuspendLayout()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(277, 344)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 27)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.OK_Button.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 21)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "設定保存"
        Me.ttpDBManager.SetToolTip(Me.OK_Button, "設定を保存して画面を閉じます")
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
        Me.Cancel_Button.Text = "閉じる"
        Me.ttpDBManager.SetToolTip(Me.Cancel_Button, "設定を保存しないで画面を閉じます")
        Me.Cancel_Button.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(4, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(212, 26)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "データベース管理"
        '
        'tpUACChange
        '
        Me.tpUACChange.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tpUACChange.Controls.Add(Me.btnCopyToClip)
        Me.tpUACChange.Controls.Add(Me.cmbUserGroup)
        Me.tpUACChange.Controls.Add(Me.btnStartExplorer)
        Me.tpUACChange.Controls.Add(Me.lblDBPath)
        Me.tpUACChange.Controls.Add(Me.btnUACChange)
        Me.tpUACChange.Controls.Add(Me.Label3)
        Me.tpUACChange.Location = New System.Drawing.Point(4, 22)
        Me.tpUACChange.Margin = New System.Windows.Forms.Padding(1)
        Me.tpUACChange.Name = "tpUACChange"
        Me.tpUACChange.Padding = New System.Windows.Forms.Padding(1)
        Me.tpUACChange.Size = New System.Drawing.Size(419, 274)
        Me.tpUACChange.TabIndex = 1
        Me.tpUACChange.Text = "UAC変更"
        Me.ttpDBManager.SetToolTip(Me.tpUACChange, "DBファイルのアクセスコントロールを変更します" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "起動時にDBファイルへのアクセス障害がある場合の処置です")
        Me.tpUACChange.UseVisualStyleBackColor = True
        '
        'btnCopyToClip
        '
        Me.btnCopyToClip.BackColor = System.Drawing.SystemColors.Control
        Me.btnCopyToClip.Location = New System.Drawing.Point(225, 214)
        Me.btnCopyToClip.Name = "btnCopyToClip"
        Me.btnCopyToClip.Size = New System.Drawing.Size(187, 25)
        Me.btnCopyToClip.TabIndex = 31
        Me.btnCopyToClip.Text = "パスをクリップボードにコピー"
        Me.btnCopyToClip.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ttpDBManager.SetToolTip(Me.btnCopyToClip, "パスをクリップボードに設定します" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "他のアプリケーションで権限操作する場合に使用します")
        Me.btnCopyToClip.UseVisualStyleBackColor = False
        '
        'cmbUserGroup
        '
        Me.cmbUserGroup.DropDownHeight = 150
        Me.cmbUserGroup.DropDownWidth = 500
        Me.cmbUserGroup.FormattingEnabled = True
        Me.cmbUserGroup.IntegralHeight = False
        Me.cmbUserGroup.Location = New System.Drawing.Point(25, 83)
        Me.cmbUserGroup.Name = "cmbUserGroup"
        Me.cmbUserGroup.Size = New System.Drawing.Size(297, 20)
        Me.cmbUserGroup.TabIndex = 10
        Me.ttpDBManager.SetToolTip(Me.cmbUserGroup, "ユーザグループは、以下になります" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "BUILTIN\Users、Usersです")
        '
        'btnStartExplorer
        '
        Me.btnStartExplorer.BackColor = System.Drawing.SystemColors.Control
        Me.btnStartExplorer.Location = New System.Drawing.Point(25, 214)
        Me.btnStartExplorer.Name = "btnStartExplorer"
        Me.btnStartExplorer.Size = New System.Drawing.Size(183, 25)
        Me.btnStartExplorer.TabIndex = 30
        Me.btnStartExplorer.Text = "エクスプローラを起動"
        Me.btnStartExplorer.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ttpDBManager.SetToolTip(Me.btnStartExplorer, "DBファイルの場所を開きます")
        Me.btnStartExplorer.UseVisualStyleBackColor = False
        '
        'lblDBPath
        '
        Me.lblDBPath.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblDBPath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDBPath.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblDBPath.Location = New System.Drawing.Point(25, 182)
        Me.lblDBPath.Name = "lblDBPath"
        Me.lblDBPath.Size = New System.Drawing.Size(387, 20)
        Me.lblDBPath.TabIndex = 2
        Me.lblDBPath.Text = "Label4"
        Me.lblDBPath.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnUACChange
        '
        Me.btnUACChange.BackColor = System.Drawing.SystemColors.Control
        Me.btnUACChange.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnUACChange.Location = New System.Drawing.Point(328, 80)
        Me.btnUACChange.Name = "btnUACChange"
        Me.btnUACChange.Size = New System.Drawing.Size(84, 25)
        Me.btnUACChange.TabIndex = 11
        Me.btnUACChange.Text = "権限変更"
        Me.btnUACChange.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ttpDBManager.SetToolTip(Me.btnUACChange, "権限変更（UACダイアログが出るので許可する）し、結果ダイアログを表示します" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "OKをクリックすると、自動で" & _
                "再起動します")
        Me.btnUACChange.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(1, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(419, 273)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = resources.GetString("Label3.Text")
        '
        'cbxIsAutoBackUp
        '
        Me.cbxIsAutoBackUp.AutoSize = True
        Me.cbxIsAutoBackUp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cbxIsAutoBackUp.Location = New System.Drawing.Point(6, 71)
        Me.cbxIsAutoBackUp.Name = "cbxIsAutoBackUp"
        Me.cbxIsAutoBackUp.Size = New System.Drawing.Size(228, 16)
        Me.cbxIsAutoBackUp.TabIndex = 9
        Me.cbxIsAutoBackUp.Text = "アプリ終了時、自動バックアップする"
        Me.ttpDBManager.SetToolTip(Me.cbxIsAutoBackUp, "プログラム終了時に自動でバックアップするかを設定します" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "チェックあり：自動でバックアップ")
        Me.cbxIsAutoBackUp.UseVisualStyleBackColor = True
        '
        'btnRestore
        '
        Me.btnRestore.Location = New System.Drawing.Point(186, 107)
        Me.btnRestore.Name = "btnRestore"
        Me.btnRestore.Size = New System.Drawing.Size(120, 23)
        Me.btnRestore.TabIndex = 10
        Me.btnRestore.Text = "リストア実行"
        Me.ttpDBManager.SetToolTip(Me.btnRestore, "上記フォルダからDBをリストアします" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "旧バージョンからはデータコピー、同バージョンからはファイルコピーになります" & _
                Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "完了後に自動でこの画面を閉じます")
        Me.btnRestore.UseVisualStyleBackColor = True
        '
        'btnBackUp
        '
        Me.btnBackUp.Location = New System.Drawing.Point(60, 107)
        Me.btnBackUp.Name = "btnBackUp"
        Me.btnBackUp.Size = New System.Drawing.Size(120, 23)
        Me.btnBackUp.TabIndex = 8
        Me.btnBackUp.Text = "バックアップ実行"
        Me.ttpDBManager.SetToolTip(Me.btnBackUp, "上記フォルダへDBファイルをバックアップします")
        Me.btnBackUp.UseVisualStyleBackColor = True
        '
        'btnOpenDlg
        '
        Me.btnOpenDlg.Location = New System.Drawing.Point(312, 35)
        Me.btnOpenDlg.Name = "btnOpenDlg"
        Me.btnOpenDlg.Size = New System.Drawing.Size(88, 23)
        Me.btnOpenDlg.TabIndex = 6
        Me.btnOpenDlg.Text = "フォルダ選択"
        Me.ttpDBManager.SetToolTip(Me.btnOpenDlg, "バックアップ先、あるいはリストア元のフォルダを選択します")
        Me.btnOpenDlg.UseVisualStyleBackColor = True
        '
        'tabDBM
        '
        Me.tabDBM.Controls.Add(Me.tpBackUp)
        Me.tabDBM.Controls.Add(Me.tpUACChange)
        Me.tabDBM.Location = New System.Drawing.Point(4, 38)
        Me.tabDBM.Name = "tabDBM"
        Me.tabDBM.SelectedIndex = 0
        Me.tabDBM.Size = New System.Drawing.Size(427, 300)
        Me.tabDBM.TabIndex = 3
        '
        'tpBackUp
        '
        Me.tpBackUp.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tpBackUp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tpBackUp.Controls.Add(Me.cbxIsAutoBackUp)
        Me.tpBackUp.Controls.Add(Me.btnRestore)
        Me.tpBackUp.Controls.Add(Me.btnBackUp)
        Me.tpBackUp.Controls.Add(Me.btnOpenDlg)
        Me.tpBackUp.Controls.Add(Me.txtPath)
        Me.tpBackUp.Controls.Add(Me.Label2)
        Me.tpBackUp.Location = New System.Drawing.Point(4, 22)
        Me.tpBackUp.Margin = New System.Windows.Forms.Padding(1)
        Me.tpBackUp.Name = "tpBackUp"
        Me.tpBackUp.Padding = New System.Windows.Forms.Padding(1)
        Me.tpBackUp.Size = New System.Drawing.Size(419, 274)
        Me.tpBackUp.TabIndex = 0
        Me.tpBackUp.Text = "バックアップ"
        '
        'txtPath
        '
        Me.txtPath.Location = New System.Drawing.Point(8, 37)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.ReadOnly = True
        Me.txtPath.Size = New System.Drawing.Size(298, 19)
        Me.txtPath.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(4, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(215, 12)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "バックアップ先/リストア元　フォルダ"
        '
        'DL_DBManager
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(435, 382)
        Me.Controls.Add(Me.tabDBM)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DL_DBManager"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DL_DBManager"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.tpUACChange.ResumeLayout(False)
        Me.tabDBM.ResumeLayout(False)
        Me.tpBackUp.ResumeLayout(False)
        Me.tpBackUp.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents fldDlg As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ttpDBManager As System.Windows.Forms.ToolTip
    Friend WithEvents tabDBM As System.Windows.Forms.TabControl
    Friend WithEvents tpBackUp As System.Windows.Forms.TabPage
    Friend WithEvents tpUACChange As System.Windows.Forms.TabPage
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnUACChange As System.Windows.Forms.Button
    Friend WithEvents btnStartExplorer As System.Windows.Forms.Button
    Friend WithEvents lblDBPath As System.Windows.Forms.Label
    Friend WithEvents cbxIsAutoBackUp As System.Windows.Forms.CheckBox
    Friend WithEvents btnRestore As System.Windows.Forms.Button
    Friend WithEvents btnBackUp As System.Windows.Forms.Button
    Friend WithEvents btnOpenDlg As System.Windows.Forms.Button
    Friend WithEvents txtPath As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbUserGroup As System.Windows.Forms.ComboBox
    Friend WithEvents btnCopyToClip As System.Windows.Forms.Button
End Class
