' A dialog that edits the alarm sound settings of one timer, kept in the row of the Media table
' whose ID is Id. Load lists the .wav files of the Windows Media folder and reads that row into
' the controls. The user picks a system sound or a user file, and can play it through C_SoundCtrl
' as a test. SaveAlarmData writes the controls back as an UPDATE, or as an INSERT when the row is
' missing. Load creates the database accessor, so it must run before SaveAlarmData: either from
' New(id) or by showing the form, after Id is set.
Imports System.Runtime.InteropServices
Imports GarvaNex.Common

Public Class DL_Media

    ''' <summary>
    ''' ID
    ''' </summary>
    Private _id As String
    ''' <summary>
    ''' Must be set before the form is shown, because Load and SaveAlarmData use it in the WHERE
    ''' clause and as the inserted ID.
    ''' </summary>
    Public Property Id() As String
        Set(ByVal value As String)
            _id = value
        End Set
        Get
            Return _id
        End Get
    End Property

    ''' <summary>
    ''' True for a dialog made by New(id): it holds the alarm for the caller's SaveAlarmData, and
    ''' OK keeps the settings in the dialog instead of saving them.
    ''' </summary>
    Private _isHolder As Boolean

    Public Sub New()
        InitializeComponent()
        Me.MaximumSize = Me.Size        'MAXサイズを(フォントで拡大縮小した)サイズに固定
    End Sub

    ''' <summary>
    ''' Loads the alarm of timer id at once (none for ""), so it is there whether or not the
    ''' dialog is shown; the manager's add and copy dialogs save it later with SaveAlarmData.
    ''' </summary>
    Public Sub New(ByVal id As String)
        ' Chaining to New() runs InitializeComponent, so the controls exist before Load fills
        ' them.
        Me.New()
        _id = id
        _isHolder = True
        ' Load is called directly here. When the form is later shown, the Load event fires again
        ' but returns at its _soundCtrl guard, so the settings read now are kept.
        DL_Media_Load(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' DBアクセッサ
    ''' </summary>
    Private _dbc As TcDbClassLite
    ''' <summary>
    ''' The first successful run of Load replaces any accessor assigned here with one built from the
    ''' connection string in the settings.
    ''' </summary>
    Public Property dbc() As TcDbClassLite
        Set(ByVal value As TcDbClassLite)
            _dbc = value
        End Set
        Get
            Return _dbc
        End Get
    End Property

    ''' <summary>
    ''' フォーム名
    ''' </summary>
    Private _pName As String
    ''' <summary>
    ''' Passed to PlayAudio when a test sound is played.
    ''' </summary>
    Public Property PName() As String
        Set(ByVal value As String)
            _pName = value
        End Set
        Get
            Return _pName
        End Get
    End Property

    ''' <summary>
    ''' システムフォルダ音源リスト保持用
    ''' </summary>
    Private _sysList As Collections.ArrayList

    ''' <summary>
    ''' 音源一覧リストボックス要素クラス
    ''' </summary>
    Private Class ListSound
        Private _name As String
        Private _path As String

        ''' <summary>
        ''' The ListBox binds these properties by name through the strings "name" and "path" given
        ''' in Load, so a rename must change those strings too.
        ''' </summary>
        Public Property name() As String
            Set(ByVal value As String)
                _name = value
            End Set
            Get
                Return _name
            End Get
        End Property

        Public Property path() As String
            Set(ByVal value As String)
                _path = value
            End Set
            Get
                Return _path
            End Get
        End Property
    End Class

    ''' <summary>
    ''' 最大化無効化・クライアント領域でのドラッグ移動
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Const SC_MAXIMIZE As Integer = &HF030
        Const WM_SYSCOMMAND As Integer = &H112
        Const WM_NCHITTEST As Integer = &H84

        Select Case m.Msg
            Case WM_SYSCOMMAND
                ' The low four bits of wParam are used by the system, so they are masked off
                ' before the command is compared.
                Select Case m.WParam.ToInt32() And &HFFF0
                    Case SC_MAXIMIZE
                        ' Returning without calling the base procedure drops the maximize command,
                        ' so the window never maximizes.
                        Return
                    Case Else
                        MyBase.WndProc(m)
                End Select
            Case WM_NCHITTEST
                MyBase.WndProc(m)
                ' After the default hit test, a result of HTCLIENT (1) is changed to HTCAPTION
                ' (2), so dragging anywhere in the client area moves the window as if by its title
                ' bar.
                If m.Result.ToInt32() = 1 Then
                    m.Result = New IntPtr(2)
                End If
            Case Else
                MyBase.WndProc(m)
        End Select
    End Sub

    ''' <summary>
    ''' システムフォルダ取得用
    ''' </summary>
    <DllImport("kernel32", CharSet:=CharSet.Auto)> _
  Private Shared Function GetWindowsDirectory(ByVal buffer As String, ByVal length As Integer) As Integer
    End Function

    ''' <summary>
    ''' Windowsフォルダパス取得
    ''' </summary>
    Public Shared Function GetWindowsDirectoryPath() As String
        Dim buff As String
        Dim length As Integer
        buff = New String(" "c, 260)

        ' The API writes into the space-padded buffer and returns the number of characters copied.
        ' Substring keeps just the path, for example "C:\Windows" with a length of 10.
        length = GetWindowsDirectory(buff, 260)
        Return buff.Substring(0, length)
    End Function

    ''' <summary>
    ''' SQL文字列リテラル用エスケープ
    ''' </summary>
    Private Shared Function SqlEscape(ByVal value As String) As String
        If value Is Nothing Then
            ' Nothing becomes an empty literal rather than an exception, so the query then matches
            ' or writes ID=''.
            Return ""
        End If
        ' Doubling quotes keeps the value inside its SQL literal; for example, it's becomes it''s.
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' サウンド再生用インスタンス
    ''' </summary>
    Dim _player As System.Media.SoundPlayer = Nothing

    ''' <summary>
    ''' OKボタン押下
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        'サウンド再生停止
        _soundCtrl.StopAudio()

        Me.DialogResult = Windows.Forms.DialogResult.OK
        ' A holder dialog only records OK and closes. Its caller saves later by calling
        ' SaveAlarmData, which reads the same controls.
        If Not _isHolder Then SaveAlarmData()
        Me.Close()
    End Sub

    ''' <summary>
    ''' アラーム設定保存: the dialog's settings into the Media row of Id.
    ''' </summary>
    Public Sub SaveAlarmData()
        Try
            Dim sql As New System.Text.StringBuilder
            'Idの行が無い場合はINSERT
            Dim ds As DataSet = _dbc.SelectData("SELECT ID FROM Media WHERE ID='" & SqlEscape(_id) & "'", _
                                                TcDbClassLite.FILETYPE.DB, TcDbClassLite.TRN_TYPE.No_Trn)
            ' A Nothing result or an empty table means no row exists for Id, so the INSERT branch
            ' is taken.
            If Not ds Is Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
                sql.AppendLine("UPDATE Media SET mediapath='" & SqlEscape(txtPath.Text) & "'")
                ' The flags are stored as the text 'True' or 'False'. The volume is the trackbar's
                ' integer and is written unquoted.
                If cbxAutoRepeat.Checked = True Then
                    sql.AppendLine(", isautorepeat='True'")
                Else
                    sql.AppendLine(", isautorepeat='False'")
                End If
                sql.AppendLine(", volume=" & trbSound.Value.ToString)
                ' issystemsound follows rdoSys alone; choosing rdoUsr is stored as 'False'.
                If rdoSys.Checked Then
                    sql.AppendLine(", issystemsound='True'")
                Else
                    sql.AppendLine(", issystemsound='False'")
                End If
                If cbxIsUse.Checked = True Then
                    sql.AppendLine(", isuse='True'")
                Else
                    sql.AppendLine(", isuse='False'")
                End If
                sql.AppendLine(" WHERE ID='" & SqlEscape(_id) & "'")
            Else
                ' The VALUES below are appended in the same order as this column list, which also
                ' matches the UPDATE branch.
                sql.AppendLine("INSERT INTO Media (ID, mediapath, isautorepeat, volume, issystemsound, isuse)")
                sql.AppendLine(" VALUES(")
                sql.AppendLine("'" & SqlEscape(_id) & "', '" & SqlEscape(txtPath.Text) & "'")
                If cbxAutoRepeat.Checked = True Then
                    sql.AppendLine(", 'True'")
                Else
                    sql.AppendLine(", 'False'")
                End If
                sql.AppendLine(", " & trbSound.Value.ToString)
                If rdoSys.Checked Then
                    sql.AppendLine(", 'True'")
                Else
                    sql.AppendLine(", 'False'")
                End If
                If cbxIsUse.Checked = True Then
                    sql.AppendLine(", 'True'")
                Else
                    sql.AppendLine(", 'False'")
                End If
                sql.AppendLine(")")
            End If

            ' The whole UPDATE or INSERT is sent as one statement.
            _dbc.UpdateData(sql.ToString, TcDbClassLite.FILETYPE.DB)

        Catch ex As Exception
            ' A failed select or write is reported here and then swallowed, so the method returns
            ' normally and its caller cannot tell that the save failed.
            MessageBox.Show("システムエラー" & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Exit Try
        End Try
    End Sub

    ''' <summary>
    ''' キャンセルボタン押下
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        'サウンド再生停止
        If _soundCtrl IsNot Nothing Then
            ' Load's error path cancels before _soundCtrl is created, so it can still be Nothing
            ' here.
            _soundCtrl.StopAudio()
        End If

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' データセット取得
    ''' </summary>
    Dim _ds As DataSet

    ''' <summary>
    ''' サウンド制御クラスインスタンス
    ''' </summary>
    Dim _soundCtrl As C_SoundCtrl

    ''' <summary>
    ''' ロード処理
    ''' </summary>
    Private Sub DL_Media_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Loaded once: a dialog made by New(id), or shown again, keeps its settings.
        If _soundCtrl IsNot Nothing Then Exit Sub
        Try
            ' The form is made top-level before the list and controls are filled.
            MyBase.SetTopLevel(True)

            '**************************************
            ' 音源一覧関連
            '**************************************
            Dim lso As ListSound
            'システムMedia以下のwavファイル一覧をリストボックスにセット
            _sysList = New Collections.ArrayList
            ' If the Media folder is missing, GetFiles throws and the outer handler reports the
            ' error and cancels the dialog.
            Dim sysFiles() As String = System.IO.Directory.GetFiles _
                (System.IO.Path.Combine(GetWindowsDirectoryPath(), "Media"), _
                "*.wav", System.IO.SearchOption.TopDirectoryOnly)
            Dim f As String
            For Each f In sysFiles
                Dim s() As String
                lso = New ListSound()
                s = f.Split(System.IO.Path.DirectorySeparatorChar)
                ' The last segment after the separator is the file name; for example,
                ' C:\Windows\Media\chimes.wav becomes chimes.wav.
                lso.name = s(s.Length - 1)
                lso.path = f
                _sysList.Add(lso)
            Next

            lstSys.DataSource = _sysList
            lstSys.DisplayMember = "name"
            lstSys.ValueMember = "path"

            '**************************************
            ' 音源設定関連
            '**************************************
            '設定ファイルから接続文字列取得してDbClass作成
            _dbc = New TcDbClassLite(My.Settings.DB_TimerConnectionString, "", _
                                     TcDbClassLite.FILETYPE.DB)

            'DBに最新でアクセスしてデータセットに取得
            _ds = _dbc.SelectData("SELECT * FROM Media WHERE ID='" & SqlEscape(_id) & "'", _
                                  TcDbClassLite.FILETYPE.DB, TcDbClassLite.TRN_TYPE.No_Trn)


            '挿入データの再設定
            If Not _ds Is Nothing AndAlso _ds.Tables(0).Rows.Count > 0 Then
                'ファイルパネル操作許可
                pnlUser.Enabled = True

                'オーディオフォルダ選択
                rdoSys.Checked = C_ValueConverter.Null2Bool(_ds.Tables(0).Rows(0).Item(4))
                ' Changing these radio buttons raises rdoSysUser_CheckedChanged, which resets
                ' lstSys and pnlUser for the chosen mode.
                rdoUsr.Checked = Not rdoSys.Checked

                'システム音源の場合
                If rdoSys.Checked Then
                    Try
                        'リストの選択
                        lstSys.SelectedValue = C_StringConverter.Null2Space(_ds.Tables(0).Rows(0).Item(1))
                    Catch ex As Exception
                        MessageBox.Show("システムエラー" + vbCrLf + _
                                        "ファイル：" + C_StringConverter.Null2Space(_ds.Tables(0).Rows(0).Item(1)) + vbCrLf + _
                                        ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ' If the stored path cannot be selected, the first system sound is used
                        ' after the message.
                        lstSys.SelectedIndex = 0
                        Exit Try
                    End Try

                    'ファイルパス
                    txtPath.Text = lstSys.SelectedValue.ToString

                Else
                    ' Selecting the first entry raises SelectedIndexChanged, which writes that
                    ' entry into txtPath. The stored user path is therefore assigned after it, so
                    ' the stored path is what stays.
                    lstSys.SelectedIndex = 0
                    'ファイルパス
                    txtPath.Text = C_StringConverter.Null2Space(_ds.Tables(0).Rows(0).Item(1))

                End If

                'オートリピート
                cbxAutoRepeat.Checked = C_ValueConverter.Null2Bool(_ds.Tables(0).Rows(0).Item(2))
                'タイムアウト時アラーム有効
                cbxIsUse.Checked = C_ValueConverter.Null2Bool(_ds.Tables(0).Rows(0).Item(5))

            Else
                'ファイルパネル操作不能
                pnlUser.Enabled = False

                'オーディオフォルダ選択
                rdoSys.Checked = True
                ' With no row, the first system sound is the default. If the folder has no .wav
                ' files, SelectedIndex = 0 throws and the outer handler cancels the dialog.
                lstSys.SelectedIndex = 0
                'ファイルパス
                txtPath.Text = lstSys.SelectedValue.ToString
                'オートリピート
                cbxAutoRepeat.Checked = False
                'タイムアウト時アラーム有効
                cbxIsUse.Checked = False
            End If

            ' _soundCtrl is assigned only after every step has succeeded. A failed load leaves it
            ' Nothing, so the guard at the top lets Load run again.
            _soundCtrl = New C_SoundCtrl
            btnTest.Enabled = True
            btnStop.Enabled = True

        Catch ex As Exception
            MessageBox.Show("システムエラー" + vbCrLf + ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            CancelButton.PerformClick()
            Exit Try
        End Try
    End Sub

    ''' <summary>
    ''' サウンドファイル選択モードチェンジ
    ''' </summary>
    ''' <param name="sender">[input]センダー</param>
    ''' <param name="e">[input]イベント</param>
    Private Sub rdoSysUser_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoSys.CheckedChanged, rdoUsr.CheckedChanged
        ' One handler serves both radio buttons; it reads only rdoSys, so it gives the same result
        ' whichever button raised the event.
        If rdoSys.Checked = True Then
            lstSys.Enabled = True
            pnlUser.Enabled = False
        Else
            lstSys.Enabled = False
            pnlUser.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' リスト選択変更
    ''' </summary>
    Private Sub lstSys_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSys.SelectedIndexChanged
        'txtPathに値設定
        txtPath.Text = lstSys.SelectedValue.ToString
        'テスト再生中なら、再生中止してテスト再生再スタート
        If btnStop.Enabled = True Then
            ' Clicking btnTest again plays the newly selected path through btnTest_Click.
            btnTest.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' テスト再生ボタン押下
    ''' </summary>
    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click
        btnStop.Enabled = True

        Try
            ' The play style is read from the checkbox at click time, so a change to auto-repeat
            ' takes effect on the next test play.
            If cbxAutoRepeat.Checked = True Then
                _soundCtrl.PlayStyle = C_AudioTool.PLAY_STYLE.BGMLOOP
            Else
                _soundCtrl.PlayStyle = C_AudioTool.PLAY_STYLE.BGMatONCE
            End If
            _soundCtrl.AudioPath = txtPath.Text
            _soundCtrl.PlayAudio(_pName)
        Catch ex As Exception
            ' A failed play is only reported; the button states set above stay as they are.
            MessageBox.Show("システムエラー" & vbCrLf & ex.Message, "処理確認", _
                       MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    ''' <summary>
    ''' 再生停止ボタン押下
    ''' </summary>
    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        btnTest.Enabled = True
        ' This only stops playback; btnStop stays enabled.
        _soundCtrl.StopAudio()
    End Sub

    ''' <summary>
    ''' 「ファイル選択」ボタンクリック
    ''' </summary>
    ''' <param name="sender">[input]センダー</param>
    ''' <param name="e">[input]イベント</param>
    Private Sub btnFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFile.Click
        Try
            '特定「以外」のビデオ名マスク
            Dim stAsf, stAsx, stPls, stWmd, stVdo, stAdo, stMid, stAif, stSnd As String
            Dim stM4a As String
            Dim stWav As String
            Dim stTxt As String

            ' Each group is a set of patterns separated by semicolons. The filter below alternates
            ' description|pattern pairs and ends with a combined group and *.*.
            stAsf = "*.asf;*.wma;*.wm"
            stAsx = "*.asx;*.wax;*.wvx;*.wmx"
            stPls = "*.wpl"
            stWmd = "*.wmd"
            stVdo = "*.avi"
            stAdo = "*.mp2;*.mp3;*.mpa;*.m3u"
            stMid = "*.mid;*.midi;*.rmi"
            stAif = "*.aif;*.aifc;*.aiff"
            stSnd = "*.au;*.snd"
            stM4a = "*.m4a"
            stWav = "*.wav;*.aac;*.adt;*.adts"
            stTxt = "*.txt"

            Dim strFilter As String = "Windows Media|" & stAsf & _
                "|Windows Media メタファイル1|" & stAsx & _
                "|Windows Media メタファイル2|" & stPls & _
                "|Windows Media ダウンロード|" & stWmd & _
                "|AVI|" & stVdo & _
                "|MPEGオーディオ|" & stAdo & _
                "|MIDI|" & stMid & _
                "|AIF|" & stAif & _
                "|SUN Micro.|" & stSnd & _
                "|MP4オーディオ|" & stM4a & _
                "|Windowsオーディオ|" & stWav & _
                "|読上用テキスト|" & stTxt & _
                "|上記すべて|" & _
                stAsf & ";" & stAsx & ";" & stPls & ";" & stWmd & ";" & stVdo & ";" & stAdo & ";" & stMid & ";" & stAif & ";" & stSnd & ";" & stM4a & ";" & stWav & ";" & stTxt & _
                "|すべて|*.*"

            ' FilterIndex starts at 1, so 11 selects the eleventh pair, Windowsオーディオ
            ' (*.wav;*.aac;*.adt;*.adts).
            ofdMedia.FilterIndex = 11
            ofdMedia.Filter = strFilter
            If ofdMedia.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ' The chosen path is kept only if CheckByteLength accepts it at 255 in SJIS.
                ' Otherwise txtPath keeps its previous value and a warning is shown.
                If C_ByteLength.CheckByteLength(ofdMedia.FileName, 255, C_ByteLength.CHAR_CODE.SJIS) = True Then
                    txtPath.Text = ofdMedia.FileName
                Else
                    MessageBox.Show("ファイルへのパスが長すぎます" & vbCrLf & _
                                    "半角255字以下になる場所を指定してください", "処理確認", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                                    MessageBoxDefaultButton.Button1)
                End If
            End If
        Catch ex As Exception
            '未処理
        End Try

    End Sub

End Class
