''' <summary>
''' A readme and help dialog: it shows one text box, `txtReadme`, with one of two layouts chosen in
''' Load from `OpenReason`, so the caller must set that property before showing the form. In the
''' help layout, each section button passes a heading string to `setLine`, which scrolls the text
''' box to that heading and selects it. The font buttons step the text size up or down within 8 to
''' 18 points. Every close path runs FormClosing, which saves the "show next time" checkbox to
''' `My.Settings`. Each event handler swallows its own exceptions, so a failure leaves the dialog as
''' it was.
''' </summary>
Public Class DL_Readme
    ''' <summary>
    ''' Text box placements for the two layouts: the LOAD layout puts the text at x 2 with height
    ''' 290, and the HELP layout puts it at x 136 with height 326.
    ''' </summary>
    Private Const TEXT_X As Integer = 2
    Private Const TEXT_Y As Integer = 14
    Private Const TEXT_H As Integer = 290
    Private Const TEXT_X_HELP As Integer = 136
    Private Const TEXT_Y_HELP As Integer = 14
    Private Const TEXT_H_HELP As Integer = 326
    ''' <summary>
    ''' Fixed window size that `btnDisplayD` restores.
    ''' </summary>
    Private Const WINDOW_H As Integer = 427
    Private Const WINDOW_W As Integer = 629
    ''' <summary>
    ''' Selects which panels are visible and where the text box sits; only Load reads it, so
    ''' changing it after the form is shown has no effect.
    ''' </summary>
    Public Enum OPEN_REASON
        LOAD
        HELP
    End Enum
    ''' <summary>
    ''' Left unset, this is LOAD, the first enum member, so the form opens in the load layout.
    ''' </summary>
    Private _pOpenReason As OPEN_REASON
#Region "プロパティ"
    Public Property OpenReason() As OPEN_REASON
        Get
            Return _pOpenReason
        End Get
        Set(ByVal value As OPEN_REASON)
            _pOpenReason = value
        End Set
    End Property

#End Region

    '=========================================================================================================================
    '
    '   ボタン押下時の動作
    '
    '=========================================================================================================================
#Region "ボタン押下時の動作"
    ''' <summary>
    ''' おkボタン押下時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        'フォームを閉じる
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub
    ''' <summary>
    ''' キャンセルボタン押下時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Ticks the box before closing because FormClosing saves its state; cancelling therefore
        ' always keeps the readme showing on the next start.
        cbxIsNextRead.Checked = True
        'フォームを閉じる
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub
    ''' <summary>
    ''' フォームCLOSING
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DL_Readme_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        '次回起動時にも表示するかどうかを設定に保存
        My.Settings.IsShowReadme = cbxIsNextRead.Checked
        ' Runs for OK, Cancel, `btnHelpClose` and the window's own close button alike, so the
        ' checkbox state is saved on every exit.
        My.Settings.Save()

    End Sub

    ''' <summary>
    ''' フォームLOAD
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DL_Readme_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '前回保存した「次回起動時にも表示する」を表示する
        cbxIsNextRead.Checked = My.Settings.IsShowReadme
        ' Mono closes a dialog as soon as a button's DialogResult is set, before its Click handler
        ' runs; the Cancel handler sets the result itself after ticking the box.
        Cancel_Button.DialogResult = Windows.Forms.DialogResult.None
        ' LOAD layout: `pnlHelp` is hidden, and the text box grows by that panel's width plus 4 to
        ' take up the freed space. The width is added to rather than assigned, so this relies on
        ' Load running once per form instance.
        If _pOpenReason = OPEN_REASON.LOAD Then
            pnlLoadInfo.Visible = True
            pnlHelpInfo.Visible = False
            pnlHelp.Visible = False
            txtReadme.Height = TEXT_H
            txtReadme.Width += pnlHelp.Width + 4
            txtReadme.Location = New Point(TEXT_X, TEXT_Y)

        Else
            ' HELP layout: the help button panel is visible and the text box keeps its designer
            ' width, moved to x 136 with the taller help height.
            pnlLoadInfo.Visible = False
            pnlHelpInfo.Visible = True
            pnlHelp.Visible = True
            txtReadme.Height = TEXT_H_HELP
            txtReadme.Location = New Point(TEXT_X_HELP, TEXT_Y)

        End If

    End Sub

    ''' <summary>
    ''' ヘルプ画面を閉じるボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnHelpClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelpClose.Click
        ' Closes without setting a result or touching the checkbox, so FormClosing saves whatever
        ' the user left ticked.
        Me.Close()

    End Sub

    ''' <summary>
    ''' フォームSHOWN
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DL_Readme_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' Clears any selection the text box has when the form first appears, so no text is
            ' left highlighted at first.
            txtReadme.SelectionLength = 0

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' アラーム設定へ
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnAlarm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlarm.Click
        Try
            ' Each section button passes a literal heading that must match the readme text
            ' exactly, numbered marker included; if it is not found, `setLine` does nothing.
            setLine("⑥アラーム設定画面")
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' TimerManager設定へ
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMain.Click
        Try
            setLine("①TimerManager")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' MultiTimer設定へ
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnTimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTimer.Click
        Try
            setLine("③個別タイマ画面")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' DB管理設定へ
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDB.Click
        Try
            setLine("⑤データベース管理画面")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' 追加/複写設定へ
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnAddCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddCopy.Click
        Try
            setLine("②タイマ情報設定画面")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' 時間変換器設定へ
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnConvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConvert.Click
        Try
            setLine("④時間変換機画面")

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' タイマの使い方へ
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnUse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUse.Click
        Try
            setLine("⑦タイマ設定の流れ")

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' 履歴へ
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHistory.Click
        Try
            setLine("・履歴")

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Finds the first occurrence of `word` in the readme, scrolls it into view and selects it. If
    ''' the word is absent, the text box is left unchanged.
    ''' </summary>
    Private Sub setLine(ByVal word As String)
        Try
            Dim i As Integer = -1
            i = txtReadme.Text.IndexOf(word)

            If i >= 0 Then
                txtReadme.Focus()

                ' Moving the caret to the end first, then back to the heading, makes
                ' `ScrollToCaret` bring the heading in from below. It therefore tends to land near
                ' the top of the view rather than at the bottom edge.
                txtReadme.SelectionStart = txtReadme.Text.Length - 1
                txtReadme.ScrollToCaret()
                txtReadme.SelectionStart = i
                txtReadme.ScrollToCaret()
                ' Highlights the whole heading; the focus call above makes the selection visible.
                txtReadme.Select(i, word.Length)

            End If

        Catch ex As Exception

        End Try
    End Sub


#End Region

    '=========================================================================================================================
    '
    '   文字サイズ変更
    '
    '=========================================================================================================================
#Region "文字サイズ変更"
    ''' <summary>
    ''' デフォルト文字サイズに
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnFontD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFontD.Click
        Try
            ' Resets to the 9-point default; the grow and shrink handlers count from this size.
            txtReadme.Font = New Font("ＭＳ 明朝", 9)
            txtReadme.Refresh()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' 文字サイズを大きく
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnFontL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFontL.Click
        Try
            ' Even sizes step up by 2 and odd sizes jump to 10, capped once 18 is reached. Example
            ' from the default: 9 goes to 10, then 12, 14, 16 and 18, and further clicks do
            ' nothing because 18 is not below 18.
            If txtReadme.Font.Size < 18 Then
                If txtReadme.Font.Size Mod 2 = 0 Then
                    txtReadme.Font = New Font("ＭＳ 明朝", txtReadme.Font.Size + 2)
                Else
                    txtReadme.Font = New Font("ＭＳ 明朝", 10)
                End If
                txtReadme.Refresh()

            End If


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' 文字サイズを小さく
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnFontS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFontS.Click
        Try
            ' Even sizes above 8 step down by 2, and odd sizes drop straight to 8. Example: the
            ' default 9 goes to 8, 12 goes to 10 then 8, and at 8 further clicks do nothing.
            If txtReadme.Font.Size > 8 Then

                If txtReadme.Font.Size Mod 2 = 0 Then
                    txtReadme.Font = New Font("ＭＳ 明朝", txtReadme.Font.Size - 2)
                Else
                    txtReadme.Font = New Font("ＭＳ 明朝", 8)
                End If
                txtReadme.Refresh()

            End If


        Catch ex As Exception

        End Try
    End Sub

#End Region


    '=========================================================================================================================
    '
    '   ウィンドウサイズ設定
    '
    '=========================================================================================================================
#Region "ウィンドウサイズ設定"
    Private Sub btnDisplayD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisplayD.Click
        Try
            ' Restores the fixed 427 by 629 window size regardless of how the user resized it.
            Me.Height = WINDOW_H
            Me.Width = WINDOW_W

        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class
