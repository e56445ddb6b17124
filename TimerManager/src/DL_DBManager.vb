' Backs up, restores and inspects the timer database file Data\DB_Timer.sdf from a settings
' dialog, and saves the backup folder and auto-backup flag to My.Settings. The form loads its
' state from My.Settings and the database file's access rules, and the buttons then act on txtPath
' (the backup folder) and cmbUserGroup (the chosen identity). Restore either overwrites the
' working file when both System tables hold the same first value, or row-imports timers through
' ImportData when the backup's System table is empty. Changing permissions runs an elevated helper
' and restarts the program so the new rights apply.
Imports System.IO
Imports System.Security.AccessControl
Imports System.Security.Principal
Imports GarvaNex.Common

Public Class DL_DBManager
    ''' <summary>
    ''' Overrides standard Windows messages: WM_SYSCOMMAND (&amp;H112) with SC_MAXIMIZE (&amp;HF030)
    ''' is dropped, so the window cannot be maximized. A WM_NCHITTEST (&amp;H84) result of HTCLIENT
    ''' (1) is turned into HTCAPTION (2), so dragging anywhere in the client area moves the form.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)

        Select Case m.Msg
            Case &H112
                ' The low four bits of WParam are used by the system, so they are masked off
                ' before comparing against the command value.
                Dim nCommand As Integer = m.WParam.ToInt32() And &HFFF0
                Select Case nCommand
                    Case &HF030
                        Return
                    Case Else
                        MyBase.WndProc(m)
                End Select
            Case &H84
                MyBase.WndProc(m)
                ' The base handler runs first so the real hit-test result exists before it is
                ' rewritten; other results such as borders pass through unchanged.
                If m.Result.ToInt32() = 1 Then
                    m.Result = New System.IntPtr(2)
                End If
            Case Else
                MyBase.WndProc(m)
        End Select
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim strMessage As String = ""
        Dim strAutoBack As String = "しない"
        If Me.cbxIsAutoBackUp.Checked Then
            strAutoBack = "する"
        End If
        strMessage = "以下の内容で設定情報を保存します。" + vbCrLf & "保存先：" + Me.txtPath.Text + vbCrLf _
                     + "自動バックアップ：" + strAutoBack + vbCrLf + "よろしいですか？"

        ' Settings are written only on Yes; on No the dialog stays open with the edited values
        ' unsaved.
        If MessageBox.Show(strMessage, "処理確認", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
            My.Settings.BackupPathString = Me.txtPath.Text
            My.Settings.IsAutoBackUp = Me.cbxIsAutoBackUp.Checked
            My.Settings.Save()
            Dim fm As New F_AutoCloseMessage
            fm.StartPosition = FormStartPosition.CenterParent
            fm.lblMessage.Text = "保存しました"
            fm.ShowDialog(Me)

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' On a cancelled dialog, txtPath keeps what it holds.
    ''' </summary>
    Private Sub btnOpenDlg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenDlg.Click
        fldDlg.Description = "保存先のフォルダ選択"
        ' The start folder comes from the saved setting, not from txtPath, so an unsaved edit in
        ' the text box does not change where the folder dialog opens.
        If Directory.Exists(C_StringConverter.Null2Space(My.Settings.BackupPathString)) Then
            fldDlg.SelectedPath = My.Settings.BackupPathString
        Else
            MessageBox.Show("設定情報にあるフォルダがありません。" + vbCrLf + "新たに設定してください。", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Falls back to the root of the current directory's drive, for example "C:\" when
            ' running from C:\Apps\Timer.
            fldDlg.SelectedPath = Path.GetPathRoot(Directory.GetCurrentDirectory)
        End If
        fldDlg.ShowNewFolderButton = True
        If fldDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtPath.Text = fldDlg.SelectedPath
        End If
    End Sub

    Private Sub btnBackUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackUp.Click
        Dim fm As F_AutoCloseMessage
        Try
            ' An empty or nonexistent path fails this check and shows the warning instead of
            ' copying.
            If Directory.Exists(Me.txtPath.Text) Then
                If MessageBox.Show("バックアップします。よろしいですか？" + vbCrLf + "(以前のバックアップがあれば、上書きになります)", _
                                    "処理確認", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    ' The source is a relative path resolved against the current directory, the
                    ' same folder that Load shows in lblDBPath. The True argument overwrites any
                    ' earlier backup of the same name.
                    File.Copy("Data\DB_Timer.sdf", Path.Combine(Me.txtPath.Text, "DB_Timer.sdf"), True)

                    fm = New F_AutoCloseMessage
                    fm.StartPosition = FormStartPosition.CenterParent
                    fm.lblMessage.Text = "バックアップ完了"
                    fm.ShowDialog(Me)
                End If
            Else
                MessageBox.Show("バックアップ先を指定してください。", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            End If

        Catch ex As Exception
            ' Copy failures, such as a locked file or a denied folder, land here and leave the
            ' dialog open.
            MessageBox.Show("システムエラー" + vbCrLf + ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestore.Click

        '旧DBから新DB（現用）に必要なデータをコピーする
        Try
            ' Restore needs a DB_Timer.sdf directly inside the chosen folder; the later reads use
            ' Path.Combine on the same folder and name.
            If File.Exists(Me.txtPath.Text + "\DB_Timer.sdf") Then
                Dim dsOldV As DataSet = Nothing
                Dim dsNewV As DataSet = Nothing
                ' The connection string quotes the file path, so folders containing spaces or
                ' semicolons still parse as one Data Source value.
                Dim OldfileConStr As String = "Data Source=" + """" + Path.Combine(Me.txtPath.Text, "DB_Timer.sdf") + """" + _
                                              ";Password=YOUR_DB_PASSWORD;Persist Security Info=True"
                Dim OlddbClass As New GarvaNex.Common.TcDbClassLite(OldfileConStr, "", GarvaNex.Common.TcDbClassLite.FILETYPE.DBCESDF)
                Dim newdbClass As New GarvaNex.Common.TcDbClassLite(My.Settings.DB_TimerConnectionString1, "", GarvaNex.Common.TcDbClassLite.FILETYPE.DBCESDF)
                Dim strOldVersion As String = ""
                dsOldV = OlddbClass.SelectData("SELECT * FROM System", GarvaNex.Common.TcDbClassLite.FILETYPE.DBCESDF _
                                           , GarvaNex.Common.TcDbClassLite.TRN_TYPE.Sel_Only)
                ' A backup whose System table is missing or empty is handled as an older database
                ' and takes the import branch below instead of a whole-file copy.
                If Not dsOldV Is Nothing AndAlso dsOldV.Tables(0).Rows.Count > 0 Then
                    dsNewV = newdbClass.SelectData("SELECT * FROM System", GarvaNex.Common.TcDbClassLite.FILETYPE.DBCESDF _
                                               , GarvaNex.Common.TcDbClassLite.TRN_TYPE.Sel_Only)
                    If Not dsNewV Is Nothing AndAlso dsNewV.Tables(0).Rows.Count > 0 Then
                        ' Only the first column of the first System row is compared. When the two
                        ' values are equal, the whole backup file replaces the working file.
                        If CType(dsOldV.Tables(0).Rows(0).Item(0), String) = CType(dsNewV.Tables(0).Rows(0).Item(0), String) Then
                            If MessageBox.Show("リストアします。よろしいですか？" + vbCrLf + _
                                                "(上書きになります)", "処理確認", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                                ' This overwrites the working database in place, and any exception
                                ' here, such as the file being open, is reported by the outer
                                ' Catch.
                                File.Copy(Path.Combine(Me.txtPath.Text, "DB_Timer.sdf"), "Data\DB_Timer.sdf", True)

                                Dim fm As New F_AutoCloseMessage
                                fm.StartPosition = FormStartPosition.CenterParent
                                fm.lblMessage.Text = "リストア完了"
                                fm.ShowDialog(Me)
                            Else
                                Exit Sub
                            End If
                        Else
                            strOldVersion = CType(dsNewV.Tables(0).Rows(0).Item(0), String)
                            Select Case strOldVersion
                                Case "1.1"

                            End Select


                        End If
                    End If
                Else
                    ' Import merges rows into the current database rather than replacing it, so
                    ' existing timers are kept.
                    If MessageBox.Show("バックアップ元(旧DB)からデータをインポートします。" + vbCrLf + _
                                       "タイマ名が重複するものはインポートしません。" + vbCrLf + _
                                       "インポートしますか？", "処理確認", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                        ' ImportData returns False only after an exception, so a failed import
                        ' exits here and leaves the dialog open.
                        If Not ImportData(OlddbClass, newdbClass) Then Exit Sub
                    Else
                        Exit Sub
                    End If
                End If

                ' The dialog closes after a copy or an import. Answering No, or a failed import,
                ' exits early, so the dialog stays open.
                Me.Cancel_Button_Click(sender, e)
            Else
                MessageBox.Show("バックアップ元にDBファイルがありません。", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show("システムエラー" + vbCrLf + ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

    Private Sub DL_DBManager_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Controls are filled from the saved settings, so reopening the dialog shows the last
            ' saved path and flag.
            Me.txtPath.Text = My.Settings.BackupPathString
            Me.cbxIsAutoBackUp.Checked = My.Settings.IsAutoBackUp
            ' Setting MaximumSize to the starting size stops the form growing past its designed
            ' size; WndProc separately blocks the maximize command.
            Me.MaximumSize = Me.Size

            Me.lblDBPath.Text = Path.Combine(Directory.GetCurrentDirectory, "Data")
            Dim strDBPath As String = Path.Combine(Directory.GetCurrentDirectory, "Data\DB_Timer.sdf")
            ' With no database file, the identity list stays empty, and btnUACChange then has no
            ' SelectedValue to pass.
            If File.Exists(strDBPath) Then
                'ファイルのセキュリティ情報の取得
                Dim f As New FileInfo(strDBPath)
                Dim fsc As FileSecurity = f.GetAccessControl()

                Dim acl As AuthorizationRuleCollection = _
                    fsc.GetAccessRules(True, True, GetType(NTAccount))
                Dim alUser As New ArrayList

                ' Keeps rules whose identity contains the current user name or the text "User", so
                ' both the user's own entry and names such as a Users group appear. A single
                ' identity can appear more than once when it has several rules.
                For Each FSAR As FileSystemAccessRule In acl
                    'DBの権限を一覧に追加
                    If FSAR.IdentityReference.Value.IndexOf(Environment.UserName) >= 0 _
                        Or FSAR.IdentityReference.Value.IndexOf("User") >= 0 Then
                        Dim itm As New C_ComboBoxUtility.ListData
                        ' The bare identity is the value later passed to the permission helper,
                        ' while the display text also shows its rights.
                        itm.ItemValue = FSAR.IdentityReference.Value
                        itm.ItemDisplay = FSAR.IdentityReference.Value + " | " + FSAR.FileSystemRights.ToString
                        alUser.Add(itm)
                    End If
                Next
                cmbUserGroup.DataSource = alUser
                cmbUserGroup.ValueMember = C_ComboBoxUtility.ListData.ItemValueName
                cmbUserGroup.DisplayMember = C_ComboBoxUtility.ListData.ItemDisplayName
            Else
                cmbUserGroup.DataSource = Nothing
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Function ImportData(ByVal dbcOld As TcDbClassLite, ByVal dbcNew As TcDbClassLite) As Boolean
        Try
            Dim dsOld, dsMain As DataSet
            ' Reads every timer row from the backup; the columns are read by position, 1 through
            ' 8, and column 0, the old ID, is discarded.
            dsOld = dbcOld.SelectData("SELECT * FROM Main", GarvaNex.Common.TcDbClassLite.FILETYPE.DBCESDF _
                                      , GarvaNex.Common.TcDbClassLite.TRN_TYPE.Sel_Only)
            If Not dsOld Is Nothing AndAlso dsOld.Tables(0).Rows.Count > 0 Then
                Dim strCheckName As String = ""
                For Each dr As DataRow In dsOld.Tables(0).Rows
                    strCheckName = CType(dr.Item(2), String)
                    ' Doubling single quotes lets a name such as Tom's be embedded in the SQL
                    ' literal as 'Tom''s'. The same escaped text is used for both the duplicate
                    ' check and the insert.
                    Dim strSqlName As String = Replace(strCheckName, "'", "''")
                    dsMain = dbcNew.SelectData("SELECT Name FROM Main WHERE Name='" + strSqlName + "'", GarvaNex.Common.TcDbClassLite.FILETYPE.DBCESDF _
                                               , GarvaNex.Common.TcDbClassLite.TRN_TYPE.Sel_Only)
                    ' The name match makes the import skip any timer whose name already exists,
                    ' and because each insert happens before the next lookup, repeated names
                    ' within the backup are imported only once.
                    If dsMain Is Nothing OrElse dsMain.Tables(0).Rows.Count <= 0 Then
                        '同一タイマーがなければ登録
                        Dim newID As String = ""
                        Dim dsMaxID As DataSet = dbcNew.SelectData("SELECT MAX(ID) FROM Main", GarvaNex.Common.TcDbClassLite.FILETYPE.DBCESDF _
                                                                   , GarvaNex.Common.TcDbClassLite.TRN_TYPE.Sel_Only)
                        If Not dsMaxID Is Nothing AndAlso dsMaxID.Tables(0).Rows.Count > 0 Then
                            ' The next ID is MAX(ID) plus one, padded to three digits: a MAX of 7
                            ' gives "008". Values of 1000 or more produce four digits.
                            newID = (C_ValueConverter.Null2Int0(dsMaxID.Tables(0).Rows(0).Item(0)) + 1).ToString("000")
                        Else
                            newID = "000"
                        End If

                        Dim sql As New System.Text.StringBuilder
                        sql.Length = 0
                        sql.AppendLine("INSERT INTO Main (")
                        sql.AppendLine("ID, IsUse, Name, Unit, TimerValue, StartTime, processid, xlocation, ylocation")
                        sql.AppendLine(") VALUES(")
                        sql.AppendLine("'" + newID + "', ")
                        If CType(dr.Item(1), Boolean) Then
                            sql.AppendLine("'True', ")
                        Else
                            sql.AppendLine("'False', ")
                        End If
                        sql.AppendLine("'" + strSqlName + "', ")
                        ' Each cast throws on a null or mismatched column; the Catch then returns
                        ' False, and rows inserted before the failure stay in the new database.
                        sql.AppendLine(CType(dr.Item(3), Integer).ToString + ", ")
                        sql.AppendLine(CType(dr.Item(4), Decimal).ToString + ", ")
                        ' The date literal uses the current culture's DateTime format, so the
                        ' database must accept that format when parsing it.
                        sql.AppendLine("'" + CType(dr.Item(5), DateTime).ToString + "', ")
                        sql.AppendLine(CType(dr.Item(6), Integer).ToString + ", ")
                        sql.AppendLine(CType(dr.Item(7), Integer).ToString + ", ")
                        sql.AppendLine(CType(dr.Item(8), Integer).ToString)
                        sql.AppendLine(")")

                        ' Each row is inserted as soon as it is built, with no surrounding
                        ' transaction across the loop.
                        dbcNew.UpdateData(sql.ToString, GarvaNex.Common.TcDbClassLite.FILETYPE.DBCESDF)
                    End If
                Next

                Dim fm As New F_AutoCloseMessage
                fm.StartPosition = FormStartPosition.CenterParent
                fm.lblMessage.Text = "リストア完了"
                fm.ShowDialog(Me)
            Else
                MessageBox.Show("バックアップデータが空か、破損しています。" + vbCrLf + _
                                "リストアを中止します。", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            ' True is also returned when the backup table is empty, after the warning, so the
            ' caller closes the dialog in that case too.
            Return True
        Catch ex As Exception
            MessageBox.Show("システムエラー" + vbCrLf + ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    Private Sub btnUACChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUACChange.Click
        Try
            Dim strDBPath As String = Path.Combine(Directory.GetCurrentDirectory, "Data\DB_Timer.sdf")
            Dim strMessage As String = ""
            If File.Exists(strDBPath) Then
                'ファイルのセキュリティ情報の取得
                Dim f As New FileInfo(strDBPath)
                Dim fsc As FileSecurity = f.GetAccessControl()

                Dim acl As AuthorizationRuleCollection = _
                    fsc.GetAccessRules(True, True, GetType(NTAccount))
                ' The rights before the change are captured so the final message can show them
                ' next to the rights after it.
                strMessage = "変更前>>==================================" + vbCrLf
                For Each FSAR As FileSystemAccessRule In acl
                    'DBの権限を表示
                    If FSAR.IdentityReference.Value.IndexOf(Environment.UserName) >= 0 _
                        Or FSAR.IdentityReference.Value.IndexOf("User") >= 0 Then
                        strMessage = strMessage + vbCrLf _
                                     + FSAR.IdentityReference.Value + vbCrLf _
                                     + FSAR.FileSystemRights.ToString + vbCrLf _
                                     + "----------------------------------------<<"
                    End If
                Next

                Dim pPath As String = Path.Combine(Directory.GetCurrentDirectory, "UACChanger.exe")
                Dim info As New ProcessStartInfo(pPath)

                Dim p As Process
                '引数の設定
                info.Arguments = """" + cmbUserGroup.SelectedValue.ToString + """"
                '「シェルを使用する」を設定
                info.UseShellExecute = True
                '動詞の設定("open","runas",""など)
                info.Verb = "runas"
                'エラー時にダイアログを表示する
                info.ErrorDialog = True
                'エラーダイアログの親ウィンドウのハンドルを指定
                info.ErrorDialogParentHandle = Me.Handle
                '新しいウィンドウを開かない
                info.WindowStyle = ProcessWindowStyle.Hidden

                'アプリケーションを起動する
                p = New System.Diagnostics.Process()
                'STARTUPINFOオブジェクトを指定
                p.StartInfo = info
                p.Start()

                ' Polls every 100 ms while pumping messages, so the form keeps repainting while
                ' the elevated helper runs.
                While Not p.HasExited
                    System.Threading.Thread.Sleep(100)
                    Application.DoEvents()
                End While
                ' A negative exit code is treated as failure; zero or any positive code counts as
                ' success.
                If p.ExitCode < 0 Then
                    MessageBox.Show("システムエラーです。" + vbCrLf + "権限の変更に失敗しました。", _
                                    "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Else
                    '設定後の権限確認
                    'ファイルのセキュリティ情報の取得
                    Dim f1 As New FileInfo(strDBPath)
                    ' The security information is read again from a new FileInfo, so the message
                    ' shows the rights as the helper left them.
                    Dim fsc1 As FileSecurity = f1.GetAccessControl()

                    Dim acl1 As AuthorizationRuleCollection = _
                        fsc1.GetAccessRules(True, True, GetType(NTAccount))
                    strMessage = strMessage + vbCrLf + vbCrLf + "変更後>>==================================" + vbCrLf
                    For Each FSAR As FileSystemAccessRule In acl1
                        'DBの権限を表示
                        If FSAR.IdentityReference.Value.IndexOf(Environment.UserName) >= 0 _
                            Or FSAR.IdentityReference.Value.IndexOf("User") >= 0 Then
                            strMessage = strMessage + vbCrLf _
                                         + FSAR.IdentityReference.Value + vbCrLf _
                                         + FSAR.FileSystemRights.ToString + vbCrLf _
                                         + "----------------------------------------<<"
                        End If
                    Next
                    MessageBox.Show("権限を変更しました。" + vbCrLf + vbCrLf + strMessage + vbCrLf + vbCrLf _
                                    + "プログラムを再起動します。", _
                                         "処理確認", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
                    ' Restarting makes the program reopen the database under the changed
                    ' permissions.
                    Application.Restart()
                End If
            Else
                MessageBox.Show("DBファイルがないか壊れています。" + vbCrLf + "再インストールしてください。", _
                                     "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End If
        Catch ex As Exception
            MessageBox.Show("システムエラーです。" + vbCrLf + ex.Message, _
                                 "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnStartExplorer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartExplorer.Click
        Try
            Dim oPInfo As New ProcessStartInfo("explorer.exe")
            ' The working directory lets Explorer resolve the bare file name given in /select, so
            ' the window opens on the Data folder with the database file highlighted.
            oPInfo.WorkingDirectory = Me.lblDBPath.Text
            oPInfo.Arguments = "/select,DB_Timer.sdf"

            Dim oPro As New System.Diagnostics.Process
            oPro.StartInfo = oPInfo
            oPro.Start()
        Catch ex As Exception

        End Try
    End Sub

    Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        '管理者権限アイコンの追加
        Me.btnUACChange.Image = New Icon(SystemIcons.Shield, New Size(16, 16)).ToBitmap()
        ' Puts the 16x16 shield icon before the button text, marking this action as one that asks
        ' for administrator rights.
        Me.btnUACChange.TextImageRelation = TextImageRelation.ImageBeforeText
    End Sub

    Private Sub btnCopyToClip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyToClip.Click
        ' クリップボードを空にする
        Clipboard.Clear()
        ' データをクリップボードへコピーする
        Clipboard.SetText(Me.lblDBPath.Text, TextDataFormat.Text)
        ' The message reads the clipboard back, so it shows the text that was actually stored.
        MessageBox.Show("コピーしました。" + vbCrLf + Clipboard.GetText(), _
                                         "処理確認", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
    End Sub

End Class
