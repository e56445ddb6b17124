' Tests of the timer database: TcDbClassLite over the SQL Server Compact stand-in, on a
' temporary copy of the database the build made, with the programs' own SQL shapes.
Imports System.Data.SqlTypes
Imports System.IO
Imports GarvaNex.Common

''' <summary>
''' Every test runs on _dbc and _dir, which come from TempDbTest. The base constructor gets the
''' connection string and file type given below, and each row a test adds is read back by its later
''' SELECTs through the same _dbc.
''' </summary>
Public Class DbTests
    Inherits TempDbTest

    Private Const T As TcDbClassLite.FILETYPE = TcDbClassLite.FILETYPE.SQLCE

    ' The programs' connection string, with |DataDirectory| pointed at the temporary folder.
    Public Sub New()
        MyBase.New("Data Source=|DataDirectory|\Data\DB_Timer.sdf;Password=YOUR_DB_PASSWORD;Persist Security Info=True", T)
    End Sub

    ' A Main row as DL_DBManager.ImportData inserts it.
    Private Sub AddTimer(ByVal id As String, ByVal isUse As Boolean, ByVal name As String, ByVal start As Date)
        ' Values are spliced into the SQL text. Booleans go in as 'True' or 'False', Unit is fixed
        ' at 2, and TimerValue 90 and StartTime come from Decimal.ToString and Date.ToString in
        ' the current culture. The round trips below therefore rest on the database reading back
        ' the text that culture writes.
        _dbc.UpdateData("INSERT INTO Main (" & vbCrLf & "ID, IsUse, Name, Unit, TimerValue, StartTime, processid, xlocation, ylocation" & vbCrLf &
                        ") VALUES(" & vbCrLf & "'" & id & "', " & vbCrLf & If(isUse, "'True', ", "'False', ") & vbCrLf &
                        "'" & name & "', " & vbCrLf & "2, " & vbCrLf & 90D.ToString & ", " & vbCrLf & "'" & start.ToString & "', " & vbCrLf &
                        "0, " & vbCrLf & "10, " & vbCrLf & "20" & vbCrLf & ")", T)
    End Sub

    ''' <summary>
    ''' Gives the rows of the first table of a SelectData result. A failed query makes SelectData
    ''' give Nothing, so a bad statement here ends in a NullReferenceException rather than an empty
    ''' collection.
    ''' </summary>
    Private Function Rows(ByVal sql As String) As DataRowCollection
        Return _dbc.SelectData(sql, T, TcDbClassLite.TRN_TYPE.NONE).Tables(0).Rows
    End Function

    <Fact>
    Public Sub SelectAndUpdate()
        ' The IDs are added out of order so that ORDER BY ID and MAX(ID) below show text ordering:
        ' "002" sorts before "010".
        AddTimer("010", False, "Tea", Now)
        AddTimer("002", False, "Egg", Now)
        ' UpdateData gives the number of rows touched, here the one row with ID 002.
        Assert.Equal(1, _dbc.UpdateData("UPDATE Main SET processid=4321 WHERE ID='002'", T))
        _dbc.UpdateData("UPDATE Main SET" & vbCrLf & " Unit=2" & vbCrLf & " , TimerValue='600'" & vbCrLf & " WHERE ID='010'", T)
        Assert.Equal({"002", "010"}, (From r As DataRow In Rows("SELECT ID FROM Main ORDER BY ID") Select CStr(r(0))).ToArray())
        ' MAX over the text IDs gives "010", which Null2Int0 turns into 10.
        Assert.Equal(10, C_ValueConverter.Null2Int0(Rows("SELECT MAX(ID) FROM Main")(0)(0)))
        ' LIKE 'tea' finds the row named "Tea", so the comparison ignores case; NOT (ID='002')
        ' leaves just that row.
        Dim row As DataRow = Rows("SELECT * FROM Main WHERE Name LIKE 'tea' AND NOT (ID='002')")(0)
        Assert.Equal(600D, row("TimerValue"))
        Assert.Equal(4321, Rows("SELECT * FROM Main WHERE ID='002'")(0)("processid"))
        ' DL_DBManager opens a backup with a quoted Data Source and compares System's first column.
        Dim backup As New TcDbClassLite("Data Source=""" & Path.Combine(_dir, "Data\DB_Timer.sdf") & """;Password=YOUR_DB_PASSWORD;Persist Security Info=True", "", TcDbClassLite.FILETYPE.DBCESDF)
        ' The same file is opened a second time beside _dbc, with a quoted path and the DBCESDF
        ' type and Sel_Only. The first column of System's first row reads back as the text "1.0".
        Assert.Equal("1.0", CType(backup.SelectData("SELECT * FROM System", TcDbClassLite.FILETYPE.DBCESDF, TcDbClassLite.TRN_TYPE.Sel_Only).Tables(0).Rows(0).Item(0), String))
    End Sub

    <Fact>
    Public Sub Transaction_RolledBackThenCommitted()
        AddTimer("001", False, "A", Now)
        _dbc.UpdateData("INSERT INTO Media (ID, mediapath, isautorepeat, volume, issystemsound, isuse) VALUES('001', 'a.wav', 'True', 100, 'False', 'True')", T)
        _dbc.DoBeginTransactionAuto("Main", T)
        Assert.Equal(1, _dbc.UpdateDataAuto("DELETE FROM Main WHERE ID='001'", T))
        ' A failing statement inside the transaction gives a negative count instead of throwing,
        ' and it does not commit the delete before it.
        Assert.True(_dbc.UpdateDataAuto("DELETE FROM NoSuchTable", T) < 0)
        ' False rolls back, so the delete of 001 is undone, as the count of 1 below shows.
        _dbc.DoEndTransactionAuto(False, T)
        Assert.Equal(1, Rows("SELECT * FROM Main").Count)
        _dbc.DoBeginTransactionAuto("Main", T)
        _dbc.UpdateDataAuto("DELETE FROM Main WHERE ID='001'", T)
        ' ID '003' has no row; the IN list still deletes '001'.
        _dbc.UpdateDataAuto("DELETE FROM Media WHERE ID IN('001', '003')", T)
        ' True commits the deletes from both tables, though the transaction was begun naming only
        ' Main; the sum of both counts is then 0.
        _dbc.DoEndTransactionAuto(True, T)
        Assert.Equal(0, Rows("SELECT * FROM Main").Count + Rows("SELECT * FROM Media").Count)
    End Sub

    <Fact>
    Public Sub FailedQuery_GivesNothing()
        ' A missing table makes SelectData give Nothing rather than throw.
        Assert.Null(_dbc.SelectData("SELECT * FROM NoSuchTable", T, TcDbClassLite.TRN_TYPE.NONE))
        ' A Data Source naming a file that does not exist also ends in Nothing, at the query and
        ' not at construction.
        Dim missing As New TcDbClassLite("Data Source=" & Path.Combine(_dir, "none.sdf"), "", T)
        Assert.Null(missing.SelectData("SELECT * FROM Main", T, TcDbClassLite.TRN_TYPE.NONE))
    End Sub

    <Fact>
    Public Sub Booleans_RoundTrip()
        AddTimer("000", True, "On", Now)
        AddTimer("001", True, "Off", Now)
        _dbc.UpdateData("UPDATE Main SET" & vbCrLf & " IsUse='False'" & vbCrLf & " WHERE ID='001'", T)
        _dbc.UpdateData("INSERT INTO Media (ID, mediapath, isautorepeat, volume, issystemsound, isuse)" & vbCrLf & " VALUES(" & vbCrLf &
                        "'000', 'a.wav'" & vbCrLf & ", 'True'" & vbCrLf & ", 100" & vbCrLf & ", 'False'" & vbCrLf & ", 'True'" & vbCrLf & ")", T)
        _dbc.UpdateData("INSERT INTO Media SELECT '007', mediapath, isautorepeat, volume, issystemsound, isuse FROM Media WHERE ID='000'", T)
        ' Column 1 is IsUse, and it reads back as a Boolean, not as the text it was written from.
        Assert.Equal(True, Rows("SELECT * FROM Main WHERE ID='000'")(0)(1))
        Assert.Equal(False, Rows("SELECT * FROM Main WHERE ID='001'")(0)(1))
        Assert.Equal("001", Rows("SELECT ID FROM Main WHERE IsUse<>'True'")(0)(0))
        Dim media As DataRow = Rows("SELECT * FROM Media WHERE ID='007'")(0)
        ' Columns 2, 4 and 5 are isautorepeat, issystemsound and isuse. The row copied by INSERT
        ' ... SELECT keeps True, False, True.
        Assert.Equal(New Object() {True, False, True}, New Object() {media(2), media(4), media(5)})
        Assert.Equal(1, _dbc.UpdateDataAuto("DELETE FROM Main WHERE IsUse<>'True'", T))
    End Sub

    <Fact>
    Public Sub Dates_RoundTrip()
        ' Now, passed through its text, loses the fraction of a second, so it can equal the value
        ' read back.
        Dim normal As Date = Date.Parse(Now.ToString)
        Dim keep As Date = SqlDateTime.MinValue.Value.AddSeconds(600)
        ' This is the largest SqlDateTime less 90 seconds. That largest value carries
        ' milliseconds, so the comparison below passes it through ToString and Date.Parse to drop
        ' them; keep has no fraction and is compared as it is.
        Dim paused As Date = SqlDateTime.MaxValue.Value.Subtract(TimeSpan.FromSeconds(90))
        AddTimer("000", True, "A", normal)
        AddTimer("001", True, "B", Now)
        AddTimer("002", True, "C", Now)
        _dbc.UpdateData("UPDATE Main SET" & vbCrLf & " Unit=2" & vbCrLf & " , StartTime='" & keep.ToString & "'" & vbCrLf & " WHERE ID='001'", T)
        _dbc.UpdateData("UPDATE Main SET IsUse='True'" & vbCrLf & ", StartTime='" & paused.ToString & "'" & vbCrLf & " WHERE ID='002'", T)
        Dim r As DataRowCollection = Rows("SELECT * FROM Main ORDER BY ID")
        Assert.Equal({normal, keep, Date.Parse(paused.ToString)}, {CType(r(0).Item(5), Date), CType(r(1).Item(5), Date), CType(r(2).Item(5), Date)})
        Assert.IsType(Of Date)(r(1).Item(5))
        Assert.Equal(1753, CDate(r(1).Item(5)).Year)
        Assert.Equal(9999, CDate(r(2).Item(5)).Year)
    End Sub

End Class
