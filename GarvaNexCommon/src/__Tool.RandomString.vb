''' <summary>
''' ランダム文字列生成共通クラス
''' </summary>
''' <remarks>新規タイマ名を重複させないための接尾辞に使う</remarks>
Public Class C_RandomString

    ''' <summary>
    ''' 指定文字種のランダム文字列を返す
    ''' </summary>
    ''' <param name="length">文字数</param>
    ''' <param name="charSet">文字種</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Create(ByVal length As Integer, ByVal charSet As CHARSET) As String
        Dim chars As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789"
        Dim sb As New System.Text.StringBuilder(length)
        For i As Integer = 1 To length
            sb.Append(chars(C_RandomGenerater.GetNum(chars.Length) - 1))
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' 文字種
    ''' </summary>
    Public Enum CHARSET
        ALPHANUMERIC = 0
    End Enum

End Class
