''' <summary>
''' 文字列コンバータークラス
''' </summary>
''' <remarks></remarks>
Public Class C_StringConverter

    ''' <summary>
    ''' Null を空白にコンバートする（数値以外もそのまま文字列で返す）
    ''' </summary>
    ''' <param name="inObj">対象オブジェクト</param>
    ''' <returns>コンバート後文字列</returns>
    ''' <remarks></remarks>
    Public Shared Function Null2Space(ByVal inObj As Object) As String
        If inObj Is Nothing OrElse DBNull.Value.Equals(inObj) Then
            Return ""
        End If
        Return inObj.ToString()
    End Function

End Class

''' <summary>
''' ユーティリティ共通（別名）
''' </summary>
''' <remarks></remarks>
Public Class TcUtilClass

    ''' <summary>
    ''' 値コンバーター
    ''' </summary>
    ''' <remarks></remarks>
    Public Class ValueConvert : Inherits C_ValueConverter

    End Class

End Class
