Imports System.Security.Cryptography

''' <summary>
''' 乱数生成共通クラス
''' </summary>
''' <remarks></remarks>
Public Class C_RandomGenerater

    ''' <summary>
    ''' 乱数を返す関数
    ''' </summary>
    ''' <param name="NumSides"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetNum(ByVal NumSides As Integer) As Integer

        ' Generate a random number.
        Dim bytes(0) As Byte
        Using gen As New RNGCryptoServiceProvider
            gen.GetBytes(bytes)
        End Using

        ' A single byte gives 0 to 255, so the result is 1 to NumSides for NumSides from 1 to
        ' 256. A NumSides of 0 throws.
        Return Convert.ToInt32(bytes(0)) Mod NumSides + 1

    End Function

End Class
