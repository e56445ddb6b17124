''' <summary>
''' 値コンバータークラス
''' </summary>
''' <remarks></remarks>
Public Class C_ValueConverter

    ''' <summary>
    ''' Null を空白にコンバートする
    ''' </summary>
    ''' <param name="inObj">対象オブジェクト</param>
    ''' <returns>コンバート後文字列</returns>
    ''' <remarks></remarks>
    Public Shared Function Null2Space(ByVal inObj As Object) As String

        Try

            ' Only numbers and numeric strings come back as text. Nothing, DBNull and every other
            ' value, including plain words, give "".
            If inObj Is Nothing Then

                Return ""

            ElseIf DBNull.Value.Equals(inObj) Then

                Return ""

            ElseIf IsNumeric(inObj) Then

                ' IsNumeric accepts both numeric types and numeric strings, and CStr turns either
                ' one into text.
                Return CStr(inObj)

            Else

                Return ""

            End If

        Catch ex As Exception

            Return ""

        End Try

    End Function

    ''' <summary>
    ''' Null で無い場合は、有効な数字をコンバート(int16)
    ''' </summary>
    ''' <param name="inObj">対象オブジェクト</param>
    ''' <returns>コンバート後数字、不適の場合は0</returns>
    ''' <remarks></remarks>
    Public Shared Function Null2Short0(ByVal inObj As Object) As Int16

        Try

            If inObj Is Nothing Then

                Return 0

            ElseIf DBNull.Value.Equals(inObj) Then

                Return 0

            ElseIf CStr(inObj) = "" Then

                Return 0

            ElseIf IsNumeric(inObj) Then

                ' CShort rounds halves to the even number, so 2.5 gives 2. A value out of range,
                ' such as 40000, overflows and the Catch returns 0.
                Return CShort(inObj)

            Else

                Return 0

            End If

        Catch ex As Exception

            Return 0

        End Try

    End Function

    ''' <summary>
    ''' Null で無い場合は、有効な数字をコンバート(integer)
    ''' </summary>
    ''' <param name="inObj">対象オブジェクト</param>
    ''' <returns>コンバート後数字、不適の場合は0</returns>
    ''' <remarks></remarks>
    Public Shared Function Null2Int0(ByVal inObj As Object) As Integer

        Try

            If inObj Is Nothing Then

                Return 0

            ElseIf DBNull.Value.Equals(inObj) Then

                Return 0

            ElseIf CStr(inObj) = "" Then

                Return 0

            ElseIf IsNumeric(inObj) Then

                ' CInt rounds in the same way as CShort, and an overflow also returns 0 through
                ' the Catch.
                Return CInt(inObj)

            Else

                Return 0

            End If

        Catch ex As Exception

            Return 0

        End Try

    End Function

    ''' <summary>
    ''' Null で無い場合は、有効な数字をコンバート(マイナス１)
    ''' </summary>
    ''' <param name="inObj">対象オブジェクト</param>
    ''' <returns>コンバート後数字、不適の場合は0</returns>
    ''' <remarks></remarks>
    Public Shared Function Null2IntMinus(ByVal inObj As Object) As Integer

        Try

            If inObj Is Nothing Then

                ' -1 stands for input that is missing or unusable, so it can be told apart from a
                ' real 0. A genuine input of -1 looks the same as a failure.
                Return -1

            ElseIf DBNull.Value.Equals(inObj) Then

                Return -1

            ElseIf CStr(inObj) = "" Then

                Return -1

            ElseIf IsNumeric(inObj) Then

                ' Values that convert and fit are returned as integers. An overflow falls to the
                ' Catch and gives -1.
                Return CInt(inObj)

            Else

                Return -1

            End If

        Catch ex As Exception

            Return -1

        End Try

    End Function

    ''' <summary>
    ''' Null で無い場合は、有効な数字をコンバート(decimal)
    ''' </summary>
    ''' <param name="inObj">対象オブジェクト</param>
    ''' <returns>コンバート後数字、不適の場合は0</returns>
    ''' <remarks></remarks>
    Public Shared Function Null2Dec0(ByVal inObj As Object) As Decimal

        Try

            If inObj Is Nothing Then

                Return 0D

            ElseIf DBNull.Value.Equals(inObj) Then

                Return 0D

            ElseIf CStr(inObj) = "" Then

                Return 0D

            ElseIf IsNumeric(inObj) Then

                ' Decimal keeps the fraction, so "12.75" comes back as 12.75 with no rounding,
                ' unlike the integer variants.
                Return CDec(inObj)

            Else

                Return 0D

            End If

        Catch ex As Exception

            Return 0D

        End Try

    End Function

    ''' <summary>
    ''' Null で無い場合は、有効な数字をコンバート(long)
    ''' </summary>
    ''' <param name="inObj">対象オブジェクト</param>
    ''' <returns>コンバート後数字、不適の場合は0</returns>
    ''' <remarks></remarks>
    Public Shared Function Null2Lng0(ByVal inObj As Object) As Long

        Try

            If inObj Is Nothing Then

                Return 0

            ElseIf DBNull.Value.Equals(inObj) Then

                Return 0

            ElseIf CStr(inObj) = "" Then

                Return 0

            ElseIf IsNumeric(inObj) Then

                ' CLng rounds halves to the even number. A value beyond the Long range overflows
                ' and gives 0 through the Catch.
                Return CLng(inObj)

            Else

                Return 0

            End If

        Catch ex As Exception

            Return 0

        End Try

    End Function

    ''' <summary>
    ''' Null をFalseに変換する
    ''' </summary>
    ''' <param name="obj">対象オブジェクト</param>
    ''' <returns>コンバート後Bool型</returns>
    ''' <remarks></remarks>
    Public Shared Function Null2Bool(ByVal obj As Object) As Boolean

        Try

            If obj Is Nothing Then

                Return False

            ElseIf DBNull.Value.Equals(obj) Then

                Return False

            ElseIf CStr(obj).Trim() = "" Then

                Return False

            Else

                ' CBool accepts "True" and "False" and numeric text, where any nonzero number
                ' means True. Any other text throws, and the Catch returns False.
                Return CBool(obj)

            End If

        Catch ex As Exception

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Bool2Value変換
    ''' </summary>
    ''' <param name="obj">対象オブジェクト</param>
    ''' <returns>コンバート後Value</returns>
    ''' <remarks></remarks>
    Public Shared Function Bool2Value(ByVal obj As Object) As Integer

        Try

            If obj Is Nothing Then

                Return 0

            ElseIf DBNull.Value.Equals(obj) Then

                Return 0

            ElseIf If(IsNumeric(obj), CInt(obj) = 0, Not CBool(obj)) Then

                Return 0

            Else

                Return 1

            End If

        Catch ex As Exception

            Return 0

        End Try

    End Function

    ''' <summary>
    ''' Bool2Value変換
    ''' </summary>
    ''' <param name="obj">対象オブジェクト</param>
    ''' <returns>コンバート後String</returns>
    ''' <remarks></remarks>
    Public Shared Function Bool2String(ByVal obj As Object) As String

        Try

            If obj Is Nothing Then

                Return "False"

            ElseIf DBNull.Value.Equals(obj) Then

                Return "False"

            ElseIf CStr(obj).Trim() = "" Then

                Return "False"

            Else

                ' Boolean.Parse accepts only "True" or "False", in any case and with surrounding
                ' spaces. A Boolean True therefore gives "True", while 1 or "yes" throws and gives
                ' "False". Whatever the input's case, the result is always spelled "True" or
                ' "False".
                Return System.Boolean.Parse(CStr(obj)).ToString()

            End If

        Catch ex As Exception

            Return "False"

        End Try

    End Function

End Class
