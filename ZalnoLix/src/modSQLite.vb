Imports System.Data.SQLite
Public Module modSQLite

    ''' <summary>
    ''' A bare file name is taken from strDBPath (the Data folder); a rooted path is used as given.
    ''' </summary>
    Private Function GetSQLiteConnectionString(ByVal strDBName As String, Optional ByVal strPassword As String = Nothing) As String
        Dim strFile As String = IIf(IO.Path.IsPathRooted(strDBName), strDBName, strDBPath & strDBName)
        If strPassword Is Nothing Then strPassword = strDBPassword
        Return "Data Source=" & strFile & ";Version=3;FailIfMissing=True;" & IIf(strPassword = String.Empty, "", "Password=" & strPassword & ";")
    End Function

    ''' <summary>
    ''' Returns the first result table, or Nothing on failure with the exception in OutEx.
    ''' </summary>
    Public Function GetSQLiteDataTable(ByVal strQuery As String, ByVal strDBName As String, Optional ByVal blnMsgBoxAlert As Boolean = True, Optional ByRef OutEx As Exception = Nothing, Optional ByVal objParameters As SQLiteParameter() = Nothing) As DataTable
        Dim MyDataSet As DataSet = GetSQLLiteDataSet(strQuery, strDBName, blnMsgBoxAlert, OutEx, objParameters)
        If MyDataSet Is Nothing OrElse MyDataSet.Tables.Count = 0 Then Return Nothing
        Return MyDataSet.Tables(0)
    End Function

    ''' <summary>
    ''' One table per statement when several are separated by ";".
    ''' </summary>
    Public Function GetSQLLiteDataSet(ByVal strQuery As String, ByVal strDBName As String, Optional ByVal blnMsgBoxAlert As Boolean = True, Optional ByRef OutEx As Exception = Nothing, Optional ByVal objParameters As SQLiteParameter() = Nothing) As DataSet
        Dim MyDataSet As New DataSet
        Try
            Using SQLiteconn As New SQLiteConnection(GetSQLiteConnectionString(strDBName))
                SQLiteconn.Open()
                Using MySQLiteDataAdapter As New SQLiteDataAdapter(strQuery, SQLiteconn)
                    If objParameters IsNot Nothing Then MySQLiteDataAdapter.SelectCommand.Parameters.AddRange(objParameters)
                    MySQLiteDataAdapter.Fill(MyDataSet)
                End Using
            End Using
            Return MyDataSet
        Catch ex As Exception
            If blnMsgBoxAlert Then
                MsgBox(ex.Message, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "SQLite ERROR")
            Else
                UpdateScheduleLog("SQLite ERROR : - " & ReplaceStr1(ex.Message), "Schedule")
            End If
            WriteErrorLogFile("SQLite Error:-" & ex.Message & vbNewLine & "Query:-" & strQuery)
            OutEx = ex
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The first cell of the result, or an empty string.
    ''' </summary>
    Public Function GetSQLiteDataString(ByVal strQuery As String, ByVal strDBName As String, Optional ByVal blnMsgBoxAlert As Boolean = True) As String
        Dim MyDataTable As DataTable = GetSQLiteDataTable(strQuery, strDBName, blnMsgBoxAlert)
        If MyDataTable Is Nothing OrElse MyDataTable.Rows.Count = 0 Then Return String.Empty
        Return MyDataTable.Rows(0)(0).ToString
    End Function

    ''' <summary>
    ''' Runs the statement and returns its row count, or -1 when it throws (the message is in strSQlError).
    ''' </summary>
    Private Function ExecuteSQLiteQuery(ByVal strQuery As String, ByVal strDBName As String, ByVal blnMsgBoxAlert As Boolean, ByRef lngRowId As Long) As Integer
        strSQlError = String.Empty
        Try
            Using SQLiteconn As New SQLiteConnection(GetSQLiteConnectionString(strDBName))
                SQLiteconn.Open()
                Using Mycmd As New SQLiteCommand(strQuery, SQLiteconn)
                    ExecuteSQLiteQuery = Mycmd.ExecuteNonQuery()
                    lngRowId = SQLiteconn.LastInsertRowId
                End Using
            End Using
        Catch ex As Exception
            If blnMsgBoxAlert Then
                MsgBox(ex.Message, MsgBoxStyle.Information, Nothing)
            Else
                WriteErrorLogFile(ex.Message)
                UpdateScheduleLog(strQuery & vbNewLine & ex.Message, "Schedule")
            End If
            strSQlError = ex.Message
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Returns the row id of the inserted record, or 0 when the insert fails.
    ''' </summary>
    Public Function InsertSQLLiteRecordQuery(ByVal strQuery As String, ByVal strDBName As String, Optional ByVal blnMsgBoxAlert As Boolean = True) As Long
        Dim lngRowId As Long = 0
        If ExecuteSQLiteQuery(strQuery, strDBName, blnMsgBoxAlert, lngRowId) < 0 Then Return 0
        Return lngRowId
    End Function

    ''' <summary>
    ''' Returns 1 when the statement ran and 0 when it threw.
    ''' </summary>
    Public Function UpdateSQLLiteTabelQuery(ByVal strQuery As String, ByVal strDBName As String, Optional ByVal blnMsgBoxAlert As Boolean = True) As Integer
        Return IIf(ExecuteSQLiteQuery(strQuery, strDBName, blnMsgBoxAlert, 0) < 0, 0, 1)
    End Function

    ''' <summary>
    ''' An empty string when the configuration database opens, else the error text.
    ''' </summary>
    Public Function ConnectSQLiteDatbase() As String
        Dim Ex As Exception = Nothing
        If CheckSQLiteDatbaseConnectivity(strDBPath & strConfigDBName, strDBPassword, Ex) Then Return String.Empty
        Return Ex.Message
    End Function

    Public Function CheckSQLiteDatbaseConnectivity(ByVal strDBFile As String, ByVal strPassword As String, ByRef Ex As Exception) As Boolean
        Try
            Using SQLiteconn As New SQLiteConnection(GetSQLiteConnectionString(strDBFile, strPassword))
                SQLiteconn.Open()
                Using Mycmd As New SQLiteCommand("SELECT COUNT(*) FROM sqlite_master", SQLiteconn)
                    Mycmd.ExecuteScalar()
                End Using
            End Using
            Return True
        Catch myex As Exception
            Ex = myex
            Return False
        End Try
    End Function
End Module
