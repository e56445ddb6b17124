' The base of the test classes that work on the database: a temporary copy of the database the build
' made, emptied of timers and alarms, with |DataDirectory| pointed at it; the folder, |DataDirectory|
' and the current directory are given back when the test ends.
Imports System.IO
Imports GarvaNex.Common

Public MustInherit Class TempDbTest
    Implements IDisposable

    Protected ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "dbtests_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly _oldDataDirectory As Object = AppDomain.CurrentDomain.GetData("DataDirectory")
    Private ReadOnly _oldCwd As String = Environment.CurrentDirectory
    Protected ReadOnly _dbc As TcDbClassLite

    Protected Sub New(ByVal connection As String, ByVal type As TcDbClassLite.FILETYPE)
        Directory.CreateDirectory(Path.Combine(_dir, "Data"))
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../run/Data/DB_Timer.sdf"), Path.Combine(_dir, "Data/DB_Timer.sdf"))
        AppDomain.CurrentDomain.SetData("DataDirectory", _dir)
        _dbc = New TcDbClassLite(connection, "", type)
        _dbc.UpdateData("DELETE FROM Main", type)
        _dbc.UpdateData("DELETE FROM Media", type)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.CurrentDirectory = _oldCwd
        AppDomain.CurrentDomain.SetData("DataDirectory", _oldDataDirectory)
        Directory.Delete(_dir, True)
    End Sub
End Class
