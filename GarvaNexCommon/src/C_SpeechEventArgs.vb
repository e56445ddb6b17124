''' <summary>
''' 音声認識イベントにて返されるイベントデータクラス
''' </summary>
''' <remarks></remarks>
Public Class C_SpeechEventArgs
    Inherits EventArgs
    Public RecoCount As Integer = 0, RuleName As String = ""
    Public values() As Integer, Words() As String, ItemName() As String

    Public Sub New(ByVal Count As Integer)
        ' ReDim takes an upper bound, so each array gets Count + 1 slots, indexed 0 to Count.
        ReDim values(Count)
        ReDim Words(Count)
        ReDim ItemName(Count)
        RecoCount = Count
    End Sub
End Class
