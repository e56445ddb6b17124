''' <summary>
''' アラームサブフォーム管理用クラス
''' </summary>
''' <remarks></remarks>
Public Class C_ProcessInfo
    Public Name As String
    Public id As Integer
    ''' <summary>
    ''' Holds a STATUSCODE value, stored as a plain Integer.
    ''' </summary>
    Public Status As Integer

    Public Enum STATUSCODE
        WAITMESSAGE = 0
        IDLE
    End Enum

End Class
