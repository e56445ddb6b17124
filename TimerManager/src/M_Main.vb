Option Strict On
Option Explicit On

Module M_Main

    <STAThread()> _
    Sub Main(ByVal args As String())

        Try
            'OKクリック時にシステム音falseにすることで回避  　　　2007/11/19
            Application.EnableVisualStyles()

            '互換を取るためfalseにすべき　　　　　　　　　　　　　2007/11/19
            Application.SetCompatibleTextRenderingDefault(False)

            ' readme.txt, Data\DB_Timer.sdf and MultiTimer-II.exe are found from the current
            ' directory: it is set to the folder of the database's |DataDirectory| (the program's
            ' folder), whatever folder the program was started from.
            IO.Directory.SetCurrentDirectory(If(TryCast(AppDomain.CurrentDomain.GetData("DataDirectory"), String), AppDomain.CurrentDomain.BaseDirectory))

            ' Cancel on the readme, or any error while reading it, exits before the main window is
            ' built.
            If Not OpenSplash() Then
                Application.ExitThread()
                Exit Sub
            End If

            Dim frm As New F_Main

            ' Caps the window at its design size, so it can shrink but never grow.
            frm.MaximumSize = frm.Size
            ' Any argument, whatever its value, starts the window minimized.
            If args.Length = 0 Then
                Application.Run(frm)
            Else
                'サイズを最小化にして開始
                frm.WindowState = FormWindowState.Minimized
                frm.ShowInTaskbar = True
                Application.Run(frm)
            End If

        Catch ex As Exception
            MessageBox.Show("システムエラー" & vbNewLine & ex.Message, _
                            "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Function OpenSplash() As Boolean
        Try
            ' readme.txt is resolved against the current directory (the program's folder); if it is
            ' missing, the Catch shows an error and startup stops.
            If My.Settings.IsShowReadme Then
                Dim frm As New DL_Readme
                'ファイルオープン
                Dim sr As IO.StreamReader = IO.File.OpenText("readme.txt")
                frm.StartPosition = FormStartPosition.CenterScreen
                frm.txtReadme.Text = sr.ReadToEnd()
                'スプラッシュ
                frm.OpenReason = DL_Readme.OPEN_REASON.LOAD
                frm.Focus()
                If frm.ShowDialog() = DialogResult.Cancel Then
                    sr.Dispose()
                    Return False
                End If
                sr.Dispose()
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show("起動に失敗しました。", _
                            "システムエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

End Module
