' Shared limits and helpers for timer settings: count bounds, year checks that stay ten years
' inside the SQL Server datetime range, and a count of timers with an open window.
Imports System.Data.SqlTypes
Imports GarvaNex.Common.SQLServerUtil

Module M_Common

    ''' <summary>
    ''' MIN_MAX is HOUR_MAX*60-1, SEC_MAX is HOUR_MAX*3600-1, and DAY_MAX is HOUR_MAX/24 rounded
    ''' down.
    ''' </summary>
    Public Const DAY_MAX As Long = 2730
    Public Const HOUR_MAX As Long = 65536
    Public Const MIN_MAX As Long = 3932159
    Public Const SEC_MAX As Long = 235929599

    ''' <summary>
    ''' 最小年数確認
    ''' </summary>
    ''' <param name="year"></param>
    ''' <returns>False：設定可能な年数である True:最小年月を迎えている</returns>
    Function IsMinYear(ByVal year As Integer) As Boolean
        ' MinValue's year is 1753, so years up to 1763 return True.
        If SqlDateTime.MinValue.Value.Year + 10 >= year Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' 最大年数確認
    ''' </summary>
    ''' <param name="year"></param>
    ''' <returns>False：設定可能な年数である True:最大年月を迎えている</returns>
    Function IsMaxYear(ByVal year As Integer) As Boolean
        ' MaxValue's year is 9999, so years from 9989 return True.
        If SqlDateTime.MaxValue.Value.Year - 10 <= year Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' 起動中タイマ数取得
    ''' </summary>
    ''' <param name="table">Main の行(ID, IsUse, Name, ...)</param>
    ''' <param name="isActiveOnly">True：カウント中(IsUse)のタイマのみ数える</param>
    ''' <returns>ウィンドウ(タイトル＝タイマ名)が開いているタイマの数。250個の起動上限と比べる</returns>
    Function GetActiveTimerProcessNum(ByVal table As DataTable, ByVal isActiveOnly As Boolean) As Integer
        Dim cnt As Integer = 0
        For Each row As DataRow In table.Rows
            If row.RowState = DataRowState.Deleted OrElse (isActiveOnly AndAlso Not C_ValueConverter.Null2Bool(row("IsUse"))) Then Continue For
            ' A nonzero handle means a window titled exactly with the timer name exists.
            If C_ProcMessage.FindWindow(vbNullString, C_StringConverter.Null2Space(row("Name"))) <> 0 Then cnt += 1
        Next
        Return cnt
    End Function

End Module
