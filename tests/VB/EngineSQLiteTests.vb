Imports System.IO
Imports ZalnoLix

''' <summary>
''' modSQLite's return values on a copy of the shipped Config_DB, as its callers test them.
''' </summary>
Public Class EngineSQLiteTests
    Inherits EngineConfigCopy

    <Fact>
    Public Sub QueriesReturnTheirResultsOnSuccess()
        ' An empty string from ConnectSQLiteDatbase means the connection to the copied database
        ' opened; the failing test expects error text in its place.
        Assert.Equal(String.Empty, modSQLite.ConnectSQLiteDatbase())
        ' InsertSQLLiteRecordQuery returns the id of the row it added, so the next insert must get
        ' lngFirst + 1.
        Dim lngFirst As Long = modSQLite.InsertSQLLiteRecordQuery("INSERT INTO Units (UnitName) VALUES ('Dryer')", "Config_DB.db", False)
        Assert.Equal(lngFirst + 1, modSQLite.InsertSQLLiteRecordQuery("INSERT INTO Units (UnitName) VALUES ('Mixer')", "Config_DB.db", False))
        ' UpdateSQLLiteTabelQuery returns the number of rows changed, 1 for the row just inserted.
        Assert.Equal(1, modSQLite.UpdateSQLLiteTabelQuery("UPDATE Units SET UnitCode='D1' WHERE UnitId=" & lngFirst, "Config_DB.db", False))
        Assert.Equal("D1", modSQLite.GetSQLiteDataString("SELECT UnitCode FROM Units WHERE UnitId=" & lngFirst, "Config_DB.db", False))
        ' Two statements in one call come back as two tables, in the order the statements ran.
        Dim dsUnits As DataSet = modSQLite.GetSQLLiteDataSet("SELECT * FROM Units; SELECT COUNT(*) AS N FROM Units", "Config_DB.db", False)
        Assert.Equal(2, dsUnits.Tables.Count)
        ' SQLite's COUNT(*) arrives as a Long, hence 2L; a count of 2 also shows that the copied
        ' Units table held no rows before these inserts.
        Assert.Equal(2L, dsUnits.Tables(1).Rows(0)("N"))
    End Sub

    <Fact>
    Public Sub QueriesReturnTheirFailureValuesOnAFailingQuery()
        Dim objEx As Exception = Nothing
        ' On failure GetSQLiteDataTable returns Nothing and hands the exception back through its
        ' ByRef argument.
        Assert.Null(modSQLite.GetSQLiteDataTable("SELECT * FROM NoSuchTable", "Config_DB.db", False, objEx))
        Assert.Contains("NoSuchTable", objEx.Message)
        ' The failure values are 0L from the insert and 0 from the update, with the message left
        ' in modDeclaration.strSQlError.
        Assert.Equal(0L, modSQLite.InsertSQLLiteRecordQuery("INSERT INTO NoSuchTable VALUES (1)", "Config_DB.db", False))
        Assert.Equal(0, modSQLite.UpdateSQLLiteTabelQuery("UPDATE NoSuchTable SET A=1", "Config_DB.db", False))
        Assert.Contains("NoSuchTable", modDeclaration.strSQlError)
        ' Dispose undoes this change to the shared path, and xUnit disposes each test's instance
        ' after the test; the folder does not exist, so connecting yields error text.
        modDeclaration.strDBPath = Path.Combine(Path.GetTempPath(), "NoSuchFolder") & Path.DirectorySeparatorChar
        Assert.NotEqual(String.Empty, modSQLite.ConnectSQLiteDatbase())
    End Sub

End Class

''' <summary>
''' Points modDeclaration.strDBPath at a fresh copy of the shipped Config_DB for one test and back afterwards.
''' </summary>
Public MustInherit Class EngineConfigCopy
    Implements IDisposable
    ''' <summary>
    ''' Field initialisers run before the constructor body, so this holds the path from before the
    ''' override.
    ''' </summary>
    Private ReadOnly strOldDBPath As String = modDeclaration.strDBPath
    ''' <summary>
    ''' A GUID in "N" form gives a new folder for each test instance, so the File.Copy below, which
    ''' does not overwrite, never meets an existing file.
    ''' </summary>
    Protected ReadOnly strDir As String = Path.Combine(Path.GetTempPath(), "EngineTests_" & Guid.NewGuid().ToString("N"))

    Protected Sub New()
        Directory.CreateDirectory(strDir)
        File.Copy(Path.Combine(TestHome.RepoBin, "Data", "Config_DB.db"), Path.Combine(strDir, "Config_DB.db"))
        ' The path is stored with a trailing separator, the same form the failing-path test uses.
        modDeclaration.strDBPath = strDir & Path.DirectorySeparatorChar
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        modDeclaration.strDBPath = strOldDBPath
    End Sub
End Class
