' Window messages between the suite's programs: FindWindow, SendMessage (WM_COPYDATA) and SetWindowPos of user32.dll.
Imports System.Runtime.InteropServices

''' <summary>
''' プロセス間メッセージ(WM_COPYDATA)送信用
''' </summary>
Public Class C_ProcMessage

    ''' <summary>
    ''' WM_COPYDATAで渡すデータ構造体(lpDataはANSI文字列、cbDataはバイト数+1)
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure COPYDATASTRUCT
        ''' <summary>
        ''' The sender in F_Main sets this to 0, and its WndProc never reads it; only lpData carries
        ''' the command.
        ''' </summary>
        Public dwData As Int32
        ''' <summary>
        ''' The sender fills this with the byte count of the message in the system default encoding,
        ''' plus one for the terminating null. The receiver reads the text through lpData and does
        ''' not use this count.
        ''' </summary>
        Public cbData As Int32
        ''' <summary>
        ''' This is marshalled as an ANSI null-terminated string. The receiver splits it on "_" into
        ''' a command and its arguments, so "LOCATION_100_200" moves the window to 100, 200.
        ''' </summary>
        <MarshalAs(UnmanagedType.LPStr)> Public lpData As String
    End Structure

    ''' <summary>
    ''' ウィンドウタイトルからウィンドウハンドルを取得(見つからない場合は0)
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="FindWindowA", CharSet:=CharSet.Ansi)> _
    Public Shared Function FindWindow(ByVal lpClassName As String, ByVal lpWindowName As String) As Integer
    End Function

    ''' <summary>
    ''' ウィンドウへメッセージを送信
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="SendMessageA", CharSet:=CharSet.Ansi)> _
    Public Shared Function SendMessage(ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As COPYDATASTRUCT) As Integer
    End Function

    ''' <summary>
    ''' ウィンドウの重なり順を変更(hWndInsertAfter=1:HWND_BOTTOMで最背面へ)
    ''' </summary>
    <DllImport("user32.dll")> _
    Public Shared Function SetWindowPos(ByVal hWnd As IntPtr, ByVal hWndInsertAfter As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal uFlags As Integer) As Boolean
    End Function

End Class
