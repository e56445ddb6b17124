''' <summary>
''' ソートオブジェクト
''' </summary>
''' <remarks></remarks>
Public Class C_SortObjectAuto : Implements IComparable

    ' 比較するオブジェクト
    Private _obj As Object
    ''' <summary>
    ''' Each assignment draws a new random key. Sorting a set of these objects after their Obj
    ''' values have been set therefore puts them in a random order.
    ''' </summary>
    Public Property Obj() As Object
        Get
            Return _obj
        End Get
        Set(ByVal Value As Object)
            _obj = Value
            ' The constructor used decides the range. New(min, max) with a nonzero min draws from
            ' min up to max - 1. New(range), or New(0, max), draws from 0 up to range - 1. A range
            ' of 0 or less draws any non-negative Int32. For example, New(5, 10) gives a key from
            ' 5 to 9.
            If _rndRange > 0 Then
                If _rndMin <> 0 Then
                    _compareKey = _rnd.Next(_rndMin, _rndMax)
                Else
                    _compareKey = _rnd.Next(_rndRange)
                End If
            Else
                _compareKey = _rnd.Next()
            End If
        End Set
    End Property

    ' 比較するキー
    Private _compareKey As Integer
    ''' <summary>
    ''' Only the Obj setter changes this value, so an instance whose Obj was never set keeps the key
    ''' 0.
    ''' </summary>
    Public ReadOnly Property Key() As Integer
        Get
            Return _compareKey
        End Get
    End Property

    Private _rnd As Random
    Private _rndRange As Integer
    Private _rndMin As Integer
    Private _rndMax As Integer

    ' 乱数ありの場合
    Public Sub New()

        ' Each instance gets a seed of its own, so instances created at the same moment draw
        ' different keys.
        _rnd = New Random(Guid.NewGuid().GetHashCode())
        _rndRange = 0
        _rndMin = 0
        _rndMax = 0

    End Sub

    ' 乱数ありの場合
    Public Sub New(ByVal range As Integer)

        _rnd = New Random(Guid.NewGuid().GetHashCode())
        _rndMin = 0
        _rndMax = 0
        _rndRange = range

    End Sub

    ' 乱数ありの場合
    Public Sub New(ByVal min As Integer, ByVal max As Integer)

        _rnd = New Random(Guid.NewGuid().GetHashCode())
        _rndMin = min
        _rndMax = max
        ' If max equals min, the range is 0, so the setter falls back to an unbounded draw.
        _rndRange = max - min

    End Sub

    ' 比較関数
    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo

        ' C_SortObjectAutoの解釈をチェックします。
        If TypeOf obj Is C_SortObjectAuto Then
            ' objをC_SortObjectAutoにキャストします。
            Dim compObj As C_SortObjectAuto = CType(obj, C_SortObjectAuto)
            ' Sorts by random key in ascending order. Equal keys compare as 0, which leaves their
            ' order to the sort algorithm.
            Return _compareKey.CompareTo(compObj._compareKey)
        Else
            Throw New ArgumentException("object is not a C_SortObjectAuto")
        End If
    End Function

End Class
