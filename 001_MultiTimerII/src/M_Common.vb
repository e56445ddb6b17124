Imports System.Data.SqlTypes
Imports GarvaNex.Common.SQLServerUtil

Module M_Common

    Public Const DAY_MAX As Long = 2730
    Public Const HOUR_MAX As Long = 65536
    ''' <summary>
    ''' MIN_MAX is HOUR_MAX*60-1 and SEC_MAX is (MIN_MAX+1)*60-1, e.g. 3932160*60-1 = 235929599.
    ''' </summary>
    Public Const MIN_MAX As Long = 3932159
    Public Const SEC_MAX As Long = 235929599

    ''' <summary>
    ''' 最小年数確認
    ''' </summary>
    ''' <param name="year"></param>
    ''' <returns>False：設定可能な年数である True:最小年月を迎えている</returns>
    Function IsMinYear(ByVal year As Integer) As Boolean
        Dim tmp As SqlDateTime = SqlDateTime.MinValue
        ' SqlDateTime.MinValue is year 1753, so 1763 and earlier return True.
        If tmp.Value.Year + 10 >= year Then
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
        Dim tmp As SqlDateTime = SqlDateTime.MaxValue
        ' MaxValue is year 9999, so 9989 and later return True.
        If tmp.Value.Year - 10 <= year Then
            Return True
        End If

        Return False
    End Function


End Module
