' Turns Gregorian dates, or 8- and 14-digit date strings, into Japanese era names and era years
' using JapaneseCalendar. Era names are kept in a list where index i holds the name for era number
' i+1. The default constructor fills five names, and the other constructor copies a caller's list.
' Every era-name lookup first checks that the list length equals the runtime's era count and
' returns a dash placeholder otherwise, so the list needs exactly one name per era, oldest first.
' String inputs are parsed by ConvertString2Date, which gives Nothing for any other length.
Imports System.Globalization

''' <summary>
''' 日付共通クラス
''' </summary>
''' <remarks></remarks>
Public Class C_Date

    ''' <summary>
    ''' The names must be in era order, because GetEra(day) - 1 is used directly as the index.
    ''' </summary>
    Private _GengoList As List(Of String)

    ''' <summary>
    ''' 初期化コンストラクタ
    ''' </summary>
    ''' <param name="listGengo">元号リスト</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal listGengo As List(Of String))

        ' The caller's list is copied, so later changes to that list do not reach this instance. A
        ' Nothing list makes the loop throw.
        Me._GengoList = New List(Of String)

        For Each line As String In listGengo

            Me._GengoList.Add(line)

        Next

    End Sub

    ''' <summary>
    ''' 初期化コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' Every lookup compares this five-name list against the runtime's era count before
        ' using it.
        Me._GengoList = New List(Of String)

        ' JapaneseCalendar numbers this first name as era 1, and each later name as the next
        ' number.
        Me._GengoList.Add("明治")
        Me._GengoList.Add("大正")
        Me._GengoList.Add("昭和")
        Me._GengoList.Add("平成")
        Me._GengoList.Add("令和")

    End Sub

    ''' <summary>
    ''' 日付から和暦年号取得(1979 年の場合 "昭和54" を返す)
    ''' </summary>
    ''' <param name="day">日付</param>
    ''' <param name="isZeroFix">0埋め設定('00' を返したい場合に設定する:Default=true)</param>
    ''' <returns>日付からの和暦年号型取得</returns>
    ''' <remarks></remarks>
    Public Function GetGengoAndYear(ByVal day As Date, _
                                    Optional ByVal isZeroFix As Boolean = True) As String

        ' The era count of this calendar decides whether _GengoList can be indexed safely.
        Dim j As JapaneseCalendar = New JapaneseCalendar()

        If Not j.Eras.Length = _GengoList.Count Then

            Return "----"

        Else

            If isZeroFix Then

                ' For example, 1979-06-01 is era 3, which is index 2 (昭和), in year 54, giving
                ' 昭和54. Year 1 becomes "01" with zero fill. A date before the calendar's supported
                ' range throws here, because this method has no Try.
                Return _GengoList(j.GetEra(day) - 1) & j.GetYear(day).ToString("00")

            Else

                Return _GengoList(j.GetEra(day) - 1) & j.GetYear(day).ToString()

            End If

        End If

    End Function

    ''' <summary>
    ''' 日付から和暦年号取得(1979 年の場合 "昭和54" を返す)
    ''' </summary>
    ''' <param name="day">日付文字列(YYYYMMDDHHmmssで渡す)</param>
    ''' <param name="isZeroFix">0埋め設定('00' を返したい場合に設定する:Default=true)</param>
    ''' <returns>日付からの和暦年号型取得</returns>
    ''' <remarks></remarks>
    Public Function GetGengoAndYear(ByVal day As String, _
                                    Optional ByVal isZeroFix As Boolean = True) As String

        Dim j As JapaneseCalendar = New JapaneseCalendar()

        If Not j.Eras.Length = _GengoList.Count Then

            Return "----"

        Else

            ' A string of the right length that holds non-digits throws from CInt inside
            ' ConvertString2Date, and nothing here catches it.
            Dim date1 As Date = ConvertString2Date(day)

            ' Nothing is the same as DateTime.MinValue, which is what ConvertString2Date returns
            ' for a length other than 8 or 14.
            If Not date1 = Nothing Then

                If isZeroFix Then

                    Return _GengoList(j.GetEra(date1) - 1) & j.GetYear(date1).ToString("00")

                Else

                    Return _GengoList(j.GetEra(date1) - 1) & j.GetYear(date1).ToString()

                End If

            Else

                Return "----"

            End If

        End If

    End Function

    ''' <summary>
    ''' 西暦和暦変換(2010/01/01 の場合 "平成" を返す)
    ''' </summary>
    ''' <param name="day">日付</param>
    ''' <returns>日付からの和暦変換</returns>
    ''' <remarks></remarks>
    Public Function GetGengo(ByVal day As Date) As String

        Dim j As JapaneseCalendar = New JapaneseCalendar()

        If Not j.Eras.Length = _GengoList.Count Then

            Return "--"

        Else

            ' A default Date (MinValue) returns the placeholder instead of reaching GetEra.
            If Not day = Nothing Then

                Return _GengoList(j.GetEra(day) - 1)

            Else

                Return "--"

            End If

        End If

    End Function

    ''' <summary>
    ''' 西暦和暦変換(2010/01/01 の場合 "平成" を返す)
    ''' </summary>
    ''' <param name="day">日付文字列(YYYYMMDDHHmmssで渡す)</param>
    ''' <returns>日付からの和暦変換</returns>
    ''' <remarks></remarks>
    Public Function GetGengo(ByVal day As String) As String

        Dim j As JapaneseCalendar = New JapaneseCalendar()

        If Not j.Eras.Length = _GengoList.Count Then

            Return "--"

        Else

            Dim date1 As Date = ConvertString2Date(day)

            If Not date1 = Nothing Then

                Return _GengoList(j.GetEra(date1) - 1)

            Else

                Return "--"

            End If

        End If

    End Function

    ''' <summary>
    ''' 日付から和暦年号取得(日付の年を返す)
    ''' </summary>
    ''' <param name="inDate">日付情報</param>
    ''' <returns>日付から和暦年号取得(日付の年)</returns>
    ''' <remarks></remarks>
    Public Function GetGengoYear(ByVal inDate As DateTime) As Integer

        Dim jp As New System.Globalization.JapaneseCalendar

        ' Unlike the lookups above, there is no era-count check here. The result is the year
        ' within the era the date falls in, so 2010-01-01 gives 22.
        Return jp.GetYear(inDate)

    End Function

    ''' <summary>
    ''' 日付から和暦年号取得(ゼロがマイナス年として戻される場合等)
    ''' </summary>
    ''' <param name="strDate">日付取得文字列(YYYYMMDDHHmmssでください)</param>
    ''' <returns>日付から和暦年号取得(日付の年)</returns>
    ''' <remarks></remarks>
    Public Function GetGengoYear(ByVal strDate As String) As Integer

        Dim jp As New System.Globalization.JapaneseCalendar

        If Not jp.Eras.Length = _GengoList.Count Then

            Return 0

        Else

            ' For a string of bad length, the parse gives MinValue, which lies before the
            ' calendar's range.
            Return jp.GetYear(ConvertString2Date(strDate))

        End If

    End Function

    ''' <summary>
    ''' 日付文字列をdatetimeにコンバートする
    ''' </summary>
    ''' <param name="strDate">YYYYMMDDHHmmss</param>
    ''' <returns>退避datetime</returns>
    ''' <remarks></remarks>
    Public Shared Function ConvertString2Date(ByVal strDate As String) As DateTime

        Dim cal As New System.Globalization.GregorianCalendar

        ' The length alone picks the layout: 8 means YYYYMMDD and 14 means YYYYMMDDHHmmss.
        Select Case strDate.Length

            Case 8

                ' Input with only a date gets the time 00:00:01, not midnight. For example,
                ' "20100101" becomes 2010-01-01 00:00:01.
                Return cal.ToDateTime(CInt(strDate.Substring(0, 4)), _
                                      CInt(strDate.Substring(4, 2)), _
                                      CInt(strDate.Substring(6, 2)), _
                                      0, 0, 1, 0)

            Case 14

                Return cal.ToDateTime(CInt(strDate.Substring(0, 4)), _
                                      CInt(strDate.Substring(4, 2)), _
                                      CInt(strDate.Substring(6, 2)), _
                                      CInt(strDate.Substring(8, 2)), _
                                      CInt(strDate.Substring(10, 2)), _
                                      CInt(strDate.Substring(12, 2)), _
                                      0)

            Case Else

                ' Callers detect this case by comparing with Nothing, which equals
                ' DateTime.MinValue.
                Return Nothing

        End Select

    End Function

    ''' <summary>
    ''' 時間形式をセコンドに変換
    ''' </summary>
    ''' <param name="strTimeFormat">ＨＨ：ｍｍ：ｓｓ</param>
    ''' <returns>秒</returns>
    ''' <remarks></remarks>
    Public Shared Function ConvertTimeFormat2Second(ByVal strTimeFormat As String) As Long

        Try

            Dim dateEles() As String = strTimeFormat.Split(":"c)

            If dateEles.Length = 3 Then

                ' Each part is read with CDbl, so fractions are allowed. For example, "01:30:15"
                ' gives 3600 + 1800 + 15 = 5415. CLng rounds the total to the nearest whole
                ' number, with halves going to the even number.
                Return CLng(CDbl(dateEles(0)) * 3600 + (CDbl(dateEles(1)) * 60) + CDbl(dateEles(2)))

            Else

                ' Any number of fields other than three gives -1. Text that cannot be parsed also
                ' gives -1, through the Catch below.
                Return -1

            End If

        Catch ex As Exception

            Return -1

        End Try

    End Function

End Class
