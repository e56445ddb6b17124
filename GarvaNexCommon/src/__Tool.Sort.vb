''' <summary>
''' ソートオブジェクト
''' </summary>
''' <remarks></remarks>
Public Class C_SortObject : Implements IComparable

    ' 比較するオブジェクト
    Private _obj As Object
    ''' <summary>
    ''' This is the payload that travels with the key. CompareTo never reads it.
    ''' </summary>
    Public Property Obj() As Object
        Get
            Return _obj
        End Get
        Set(ByVal Value As Object)
            _obj = Value
        End Set
    End Property

    ' 比較するキー
    Private _compareKey As Integer
    Public Property Key() As Integer
        Get
            Return _compareKey
        End Get
        Set(ByVal Value As Integer)
            _compareKey = Value
        End Set
    End Property

    ' 比較関数
    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo

        ' C_SortObjectの解釈をチェックします。
        If TypeOf obj Is C_SortObject Then
            ' objをC_SortObjectにキャストします。
            Dim compObj As C_SortObject = CType(obj, C_SortObject)
            ' Orders by Key ascending, so sorting an array of these reorders the payloads by their
            ' integer keys.
            Return _compareKey.CompareTo(compObj._compareKey)
        Else
            ' Any other argument, including Nothing, throws here, because TypeOf Nothing Is
            ' C_SortObject is False.
            Throw New ArgumentException("object is not a C_SortObject")
        End If

    End Function

End Class
