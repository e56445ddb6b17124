' Tests of window messages (C_ProcMessage over the user32 stand-in): FindWindow by title and WM_COPYDATA.
Imports GarvaNex.Common

Public Class ProcMessageTests

    ''' <summary>
    ''' Keeps the string carried by the last WM_COPYDATA message (&amp;H4A), read from lParam as a
    ''' COPYDATASTRUCT, then passes every message on to the base form.
    ''' </summary>
    Private Class ReceiverForm
        Inherits Form
        Public Received As String
        Protected Overrides Sub WndProc(ByRef m As Message)
            If m.Msg = &H4A Then
                Received = CType(m.GetLParam(GetType(C_ProcMessage.COPYDATASTRUCT)), C_ProcMessage.COPYDATASTRUCT).lpData
            End If
            MyBase.WndProc(m)
        End Sub
    End Class

    ''' <summary>
    ''' Processes pending window messages every 20 ms until done is true or 10 seconds pass; on a
    ''' timeout it returns quietly, so the assertions that follow report the failure.
    ''' </summary>
    Private Shared Sub PumpUntil(ByVal done As Func(Of Boolean))
        Dim limit As Date = Now.AddSeconds(10)
        Do Until done() OrElse Now > limit
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    <Fact>
    Public Sub CopyData_ReachesFormFoundByJapaneseTitle()
        Using f As New ReceiverForm With {.Text = "受信テスト・タイマ①"}
            f.Show()
            Dim hWnd As Integer = 0
            ' The title may not be findable right after Show, so the lookup is retried while
            ' messages are pumped.
            PumpUntil(Function()
                          hWnd = C_ProcMessage.FindWindow(vbNullString, f.Text)
                          Return hWnd <> 0
                      End Function)
            Assert.Equal(f.Handle.ToInt32(), hWnd)

            Dim cds As New C_ProcMessage.COPYDATASTRUCT()
            cds.lpData = "LOCATION_10_20"
            ' Byte count in the default encoding plus one for a terminating null: "LOCATION_10_20"
            ' gives 14 + 1 = 15.
            cds.cbData = System.Text.Encoding.Default.GetBytes(cds.lpData).Length + 1
            Assert.NotEqual(0, C_ProcMessage.SendMessage(hWnd, &H4A, 0, cds))
            PumpUntil(Function() f.Received IsNot Nothing)
            Assert.Equal("LOCATION_10_20", f.Received)
        End Using
    End Sub

    <Fact>
    Public Sub FindWindow_UnknownTitle_GivesZero()
        ' The appended GUID keeps the title from matching any open window.
        Assert.Equal(0, C_ProcMessage.FindWindow(vbNullString, "存在しないウィンドウ " & Guid.NewGuid().ToString()))
    End Sub

End Class
