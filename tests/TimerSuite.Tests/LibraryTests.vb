' Tests of the GarvaNex.Common library's jobs (byte lengths, eras and dates, rounding, random values, sorting,
' free keys, value conversion, combo items) and the rules they rest on.
Imports GarvaNex.Common

''' <summary>
''' Calls GarvaNex.Common helpers directly, with no database or copied folder, so each test stands
''' alone.
''' </summary>
Public Class LibraryTests

    <Fact>
    Public Sub ByteLength_CountsPerEncoding()
        ' The default count gives 2 bytes per kana, 6 for three. UTF-8 gives 3 each, so 9.
        Assert.Equal(6, C_ByteLength.GetByteLength("あいう"))
        Assert.Equal(9, C_ByteLength.GetByteLength("あいう", C_ByteLength.CHAR_CODE.UTF8))
        ' The limit is inclusive: 6 bytes pass a limit of 6 and fail a limit of 5.
        Assert.True(C_ByteLength.CheckByteLength("あいう", 6))
        Assert.False(C_ByteLength.CheckByteLength("あいう", 5))
        ' JIS has no encoding mapped
        Assert.Equal(-1, C_ByteLength.GetByteLength("あ", C_ByteLength.CHAR_CODE.JIS))
        ' With a length of -1 the check fails, however large the limit.
        Assert.False(C_ByteLength.CheckByteLength("あ", 100, C_ByteLength.CHAR_CODE.JIS))
    End Sub

    <Fact>
    Public Sub Date_GivesEraAndTimeText()
        Dim d As New C_Date()
        ' 1979 is Shōwa 54 (1979 − 1925). The string form takes yyyyMMdd, and 1990 is Heisei 2.
        Assert.Equal("昭和54", d.GetGengoAndYear(New Date(1979, 5, 1)))
        Assert.Equal("平成2", d.GetGengoAndYear("19900101", False))
        Assert.Equal("令和", d.GetGengo(New Date(2020, 1, 1)))
        ' Hours, minutes, seconds: 1 × 3600 + 30 × 60 + 15 = 5415. The same text with full-width
        ' colons gives -1.
        Assert.Equal(5415, C_Date.ConvertTimeFormat2Second("01:30:15"))
        Assert.Equal(-1, C_Date.ConvertTimeFormat2Second("01：30：15"))
        Assert.Equal(New Date(2010, 2, 3, 4, 5, 6), C_Date.ConvertString2Date("20100203040506"))
    End Sub

    <Fact>
    Public Sub Date_EraListOfWrongLengthGivesDashes()
        ' An era list of the wrong length makes both calls give dashes instead of throwing: four
        ' for era and year, two for the era alone. A four-character date string gives the same
        ' four dashes.
        Dim d As New C_Date(New List(Of String) From {"平成"})
        Assert.Equal("----", d.GetGengoAndYear(New Date(1979, 5, 1)))
        Assert.Equal("--", d.GetGengo(New Date(1979, 5, 1)))
        Assert.Equal("----", New C_Date().GetGengoAndYear("2010"))
    End Sub

    <Fact>
    Public Sub Round_HalfAdjustDownUp()
        ' HalfAdjust rounds half away from zero on either sign, so ±2.345 becomes ±2.35.
        Assert.Equal(2.35D, C_ExRound.HalfAdjust(2.345D, 2))
        Assert.Equal(-2.35D, C_ExRound.HalfAdjust(-2.345D, 2))
        ' RoundDown cuts toward zero (-1.239 to -1.23), and RoundUp moves away from zero (±1.231
        ' to ±1.24).
        Assert.Equal(-1.23D, C_ExRound.RoundDown(-1.239D, 2))
        Assert.Equal(1.24D, C_ExRound.RoundUp(1.231D, 2))
        Assert.Equal(-1.24D, C_ExRound.RoundUp(-1.231D, 2))
    End Sub

    <Fact>
    Public Sub Random_NumbersAndStrings()
        For i As Integer = 1 To 200
            ' All 200 draws fall in 1 to 6, both ends included.
            Dim n As Integer = C_RandomGenerater.GetNum(6)
            Assert.InRange(n, 1, 6)
        Next
        Dim s1 As String = C_RandomString.Create(8, C_RandomString.CHARSET.ALPHANUMERIC)
        Assert.Matches("^[A-Za-z0-9]{8}$", s1)
        ' Two draws of 8 alphanumerics match by chance once in 62^8, so a repeat would mean both
        ' calls produced the same sequence.
        Assert.NotEqual(s1, C_RandomString.Create(8, C_RandomString.CHARSET.ALPHANUMERIC))
    End Sub

    <Fact>
    Public Sub Sort_ByKeyAndShuffleInRange()
        Dim items() As C_SortObject = {New C_SortObject With {.Key = 3, .Obj = "c"},
                                       New C_SortObject With {.Key = 1, .Obj = "a"},
                                       New C_SortObject With {.Key = 2, .Obj = "b"}}
        Array.Sort(items)
        Assert.Equal("abc", String.Concat(items.Select(Function(x) CStr(x.Obj))))
        ' CompareTo refuses an object that is not a C_SortObject with an ArgumentException.
        Assert.Throws(Of ArgumentException)(Function() items(0).CompareTo("x"))

        ' Keys drawn by C_SortObjectAuto(1, 6) fall in 1 to 5, so the upper bound is excluded. The
        ' array then sorts into non-decreasing keys.
        Dim autos = Enumerable.Range(0, 50).Select(Function(i) New C_SortObjectAuto(1, 6) With {.Obj = i}).ToArray()
        Assert.All(autos, Sub(a) Assert.InRange(a.Key, 1, 5))
        Array.Sort(autos)
        Assert.True(autos.Zip(autos.Skip(1), Function(a, b) a.Key <= b.Key).All(Function(x) x))
        ' Instances made one after another draw keys of their own.
        Assert.True(Enumerable.Range(0, 50).Select(Function(i) New C_SortObjectAuto With {.Obj = i}.Key).Distinct().Count() > 10, "the instances drew the same keys")
    End Sub

    Private Shared Function KeyTable(ParamArray keys() As Integer) As DataTable
        Dim t As New DataTable
        t.Columns.Add("ID", GetType(Integer))
        For Each k In keys
            t.Rows.Add(k)
        Next
        Return t
    End Function

    <Fact>
    Public Sub TableControl_GetNewId()
        ' As asserted: 5, 6, 9 give 4, one below the smallest; 2, 0, 1 give 3, one past the
        ' largest; no rows give 0; 0, 1, 3, Integer.MaxValue give the gap 2; a missing column
        ' gives -1.
        Assert.Equal(4, C_TableControl.GetNewId(KeyTable(5, 6, 9), "ID"))
        Assert.Equal(3, C_TableControl.GetNewId(KeyTable(2, 0, 1), "ID"))
        Assert.Equal(0, C_TableControl.GetNewId(KeyTable(), "ID"))
        Assert.Equal(2, C_DataSetUtility.TableControl.GetNewId(KeyTable(0, 1, 3, Integer.MaxValue), "ID"))
        Assert.Equal(-1, C_TableControl.GetNewId(KeyTable(1), "NOCOLUMN"))
    End Sub

    <Fact>
    Public Sub ValueConverters()
        ' C_ValueConverter.Null2Space gives "" for the non-numeric "abc" but "12" for 12, while
        ' C_StringConverter.Null2Space keeps "abc". The two are not interchangeable.
        Assert.Equal("", C_ValueConverter.Null2Space("abc"))
        Assert.Equal("12", C_ValueConverter.Null2Space(12))
        Assert.Equal("abc", C_StringConverter.Null2Space("abc"))
        Assert.Equal("", C_StringConverter.Null2Space(DBNull.Value))
        Assert.Equal("", C_StringConverter.Null2Space(Nothing))
        Assert.Equal(0, TcUtilClass.ValueConvert.Null2Int0("x"))
        Assert.Equal(42, TcUtilClass.ValueConvert.Null2Int0("42"))
        Assert.True(TcUtilClass.ValueConvert.Null2Bool("True"))
        Assert.False(TcUtilClass.ValueConvert.Null2Bool(DBNull.Value))
        ' Only the text "True" counts as true; "yes" does not. 40000, past Short's range, gives 0.
        Assert.False(C_ValueConverter.Null2Bool("yes"))
        Assert.Equal(0, C_ValueConverter.Null2Short0(40000))
        Assert.Equal(-1, C_ValueConverter.Null2IntMinus(""))
        Assert.Equal(1.5D, C_ValueConverter.Null2Dec0("1.5"))
        ' Bool2String("1") gives "False". Bool2Value maps "True" to 1, and "False" and "" to 0.
        Assert.Equal("False", C_ValueConverter.Bool2String("1"))
        Assert.Equal(1, C_ValueConverter.Bool2Value("True"))
        Assert.Equal(0, C_ValueConverter.Bool2Value("False"))
        Assert.Equal(0, C_ValueConverter.Bool2Value(""))
    End Sub

    <Fact>
    Public Sub ComboBox_ListDataBinds()
        ' The combo box sits on a form so that it has a binding context, which DataSource binding
        ' needs to fill its list.
        Using cbo As New ComboBox, frm As New Form
            frm.Controls.Add(cbo)
            Dim list As New List(Of C_ComboBoxUtility.ListData) From {
                New C_ComboBoxUtility.ListData With {.ItemDisplay = "分", .ItemValue = 1},
                New C_ComboBoxUtility.ListData With {.ItemDisplay = "時", .ItemValue = 2}}
            cbo.DisplayMember = C_ComboBoxUtility.ListData.ItemDisplayName()
            cbo.ValueMember = C_ComboBoxUtility.ListData.ItemValueName()
            cbo.DataSource = list
            cbo.SelectedIndex = 1
            ' Index 1 selects the second item, so the value is 2 and the text is 時.
            Assert.Equal(2, cbo.SelectedValue)
            Assert.Equal("時", cbo.Text)
        End Using
    End Sub

End Class
