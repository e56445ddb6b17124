''' <summary>
''' 数学計算共通
''' </summary>
''' <remarks></remarks>
Public Class C_MathLogic

End Class
