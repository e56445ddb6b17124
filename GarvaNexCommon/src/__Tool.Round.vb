''' <summary>
''' 丸め共通クラス
''' </summary>
''' <remarks></remarks>
Public Class C_ExRound

    ''' <summary>
    ''' 四捨五入
    ''' </summary>
    ''' <param name="inVal">入力 </param>
    ''' <param name="digit">小数点以下の桁数 </param>
    ''' <remarks></remarks>
    Public Shared Function HalfAdjust(ByVal inVal As Decimal, ByVal digit As Integer) As Decimal

        ' digit 2 gives a scale of 100. A negative digit rounds to tens and above, e.g. -1
        ' gives 0.1.
        Dim scale As Decimal = CDec(10 ^ digit)

        If inVal > 0 Then
            ' Halves round away from zero through Double: 2.345 with digit 2 becomes 234.5 +
            ' 0.5, floored to 235, giving 2.35. -2.345 gives -2.35.
            Return CDec(Math.Floor(CDbl(inVal * scale) + 0.5) / CDbl(scale))
        Else
            Return CDec(Math.Ceiling(CDbl(inVal * scale) - 0.5) / CDbl(scale))
        End If

    End Function

    ''' <summary>
    ''' 切り捨て
    ''' </summary>
    ''' <param name="inVal">入力 </param>
    ''' <param name="digit">小数点以下の桁数 </param>
    ''' <remarks></remarks>
    Public Shared Function RoundDown(ByVal inVal As Decimal, ByVal digit As Integer) As Decimal

        Dim scale As Decimal = CDec(10 ^ digit)

        If inVal > 0 Then
            ' Truncates toward zero: 1.239 gives 1.23 and -1.239 gives -1.23.
            Return Math.Floor(inVal * scale) / scale
        Else
            Return Math.Ceiling(inVal * scale) / scale
        End If

    End Function

    ''' <summary>
    ''' 切り上げ
    ''' </summary>
    ''' <param name="inVal">入力 </param>
    ''' <param name="digit">小数点以下の桁数 </param>
    ''' <remarks></remarks>
    Public Shared Function RoundUp(ByVal inVal As Decimal, ByVal digit As Integer) As Decimal

        Dim scale As Decimal = CDec(10 ^ digit)

        If inVal > 0 Then
            ' Rounds away from zero: 1.231 gives 1.24 and -1.231 gives -1.24.
            Return Math.Ceiling(inVal * scale) / scale
        Else
            Return Math.Floor(inVal * scale) / scale
        End If

    End Function

End Class
