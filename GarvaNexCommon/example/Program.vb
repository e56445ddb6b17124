' A short example of the GarvaNex.Common library: each line prints a value the library computes.
Imports GarvaNex.Common

Module Program
    Sub Main()
        Console.WriteLine("Shift_JIS bytes of ""タイマ名"": " & C_ByteLength.GetByteLength("タイマ名"))
        ' GetGengoAndYear is called on a new C_Date instance, while ConvertTimeFormat2Second on
        ' the next line is Shared and needs none.
        Console.WriteLine("1979-05-01 in the Japanese era: " & New C_Date().GetGengoAndYear(New Date(1979, 5, 1)))
        Console.WriteLine("""01:30:15"" in seconds: " & C_Date.ConvertTimeFormat2Second("01:30:15"))
        ' The D suffix makes 2.345 a Decimal literal, so HalfAdjust gets the exact value rather
        ' than a binary Double approximation.
        Console.WriteLine("2.345 rounded half up to 2 places: " & C_ExRound.HalfAdjust(2.345D, 2))
        Console.WriteLine("A die throw: " & C_RandomGenerater.GetNum(6))
        ' Create ignores the CHARSET value: it picks each of the 8 characters from its 62 letters
        ' and digits, using C_RandomGenerater.GetNum(62) minus one as the index.
        Console.WriteLine("A random timer name: 新規タイマ" & C_RandomString.Create(8, C_RandomString.CHARSET.ALPHANUMERIC))

        Dim tbl As New DataTable
        tbl.Columns.Add("ID", GetType(Integer))
        ' The keys leave a gap between 2 and 5, which is the case the GetNewId call below is
        ' printed against.
        For Each id In {0, 1, 2, 5}
            tbl.Rows.Add(id)
        Next
        Console.WriteLine("Free key after 0, 1, 2, 5: " & C_TableControl.GetNewId(tbl, "ID"))
        Console.WriteLine("Null2Int0(""42""): " & C_ValueConverter.Null2Int0("42") & ", Null2Bool(DBNull): " & C_ValueConverter.Null2Bool(DBNull.Value))
    End Sub
End Module
