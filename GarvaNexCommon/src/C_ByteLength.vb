' Measures how many bytes a string takes in a chosen Japanese-capable encoding, either as a count
' or as a check against a limit. Both methods map CHAR_CODE to an Encoding the same way and
' default to Shift_JIS.
Imports System.Text

Public Class C_ByteLength

    ''' <summary>
    ''' Returns True when the encoded size is at most byteCount. For example, "あA" is 3 bytes in
    ''' Shift_JIS, so a limit of 3 passes, but it is 4 bytes in UTF-8, so the same limit fails.
    ''' </summary>
    Public Shared Function CheckByteLength(ByVal inStr As String, ByVal byteCount As Integer, Optional ByVal code As CHAR_CODE = CHAR_CODE.SJIS) As Boolean
        Dim ec As Encoding = Nothing
        Select Case code
            ' JIS has an empty branch, so ec stays Nothing and the check returns False, as it does
            ' for any value outside the enum.
            Case CHAR_CODE.JIS
            Case CHAR_CODE.ISO2022
                ec = System.Text.Encoding.GetEncoding("iso-2022-jp")
            Case CHAR_CODE.SJIS
                ec = System.Text.Encoding.GetEncoding("Shift_JIS")
            Case CHAR_CODE.EUCJP
                ec = System.Text.Encoding.GetEncoding("EUC-JP")
            Case CHAR_CODE.UTF8
                ec = System.Text.Encoding.GetEncoding("UTF-8")
        End Select

        If ec IsNot Nothing Then
            If ec.GetByteCount(inStr) <= byteCount Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' 文字列に対して、指定文字コードにてバイト数を取得する
    ''' </summary>
    ''' <param name="inStr">対象文字列</param>
    ''' <param name="code">文字コード</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetByteLength(ByVal inStr As String, Optional ByVal code As CHAR_CODE = CHAR_CODE.SJIS) As Integer

        Dim ec As Encoding = Nothing
        Select Case code
            ' JIS selects no encoding here either, so the result is -1, which callers must tell
            ' apart from a real count.
            Case CHAR_CODE.JIS
            Case CHAR_CODE.ISO2022
                ec = System.Text.Encoding.GetEncoding("iso-2022-jp")
            Case CHAR_CODE.SJIS
                ec = System.Text.Encoding.GetEncoding("Shift_JIS")
            Case CHAR_CODE.EUCJP
                ec = System.Text.Encoding.GetEncoding("EUC-JP")
            Case CHAR_CODE.UTF8
                ec = System.Text.Encoding.GetEncoding(System.Text.Encoding.UTF8.WebName)
        End Select

        If ec IsNot Nothing Then
            Return ec.GetByteCount(inStr)
        Else
            Return -1
        End If
    End Function

    Public Enum CHAR_CODE
        JIS = 0
        SJIS = 1
        UTF8 = 2
        ISO2022 = 3
        EUCJP = 4
    End Enum
End Class
