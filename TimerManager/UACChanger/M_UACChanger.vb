' UACChanger.exe: started (elevated, "runas") by the manager's database dialog (DL_DBManager, UAC変更)
' with one argument, a user or group; grants it full control of Data\DB_Timer.sdf beside this
' program. Exit code 0 on success, negative on failure (-1 no argument, -2 the change failed).
Imports System.IO
Imports System.Security.AccessControl

Module M_UACChanger

    Function Main(ByVal args As String()) As Integer
        If args.Length < 1 OrElse args(0).Trim = "" Then Return -1
        Try
            Dim f As New FileInfo(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", "DB_Timer.sdf"))
            Dim fsc As FileSecurity = f.GetAccessControl()
            'フルコントロールを許可する
            fsc.AddAccessRule(New FileSystemAccessRule(args(0), FileSystemRights.FullControl, AccessControlType.Allow))
            f.SetAccessControl(fsc)
            Return 0
        Catch ex As Exception
            Return -2
        End Try
    End Function

End Module
