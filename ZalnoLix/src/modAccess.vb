Imports System.Data.OleDb
''' <summary>
''' The two functions that fill a DataSet share MyAccessDatataset below; the connection and adapter
''' fields are hidden by locals of the same names inside the functions.
''' </summary>
Public Module modAccess
    Dim MyAccessDatataset As DataSet
    Dim MyAccessDataTable As DataTable
    Dim Accessconn As OleDbConnection = Nothing
    Dim MyOleDbDataAdapter As OleDbDataAdapter = Nothing
    Dim OleDbCommand As OleDbCommand = Nothing

    ''' <summary>
    ''' Opens a connection and hands it back open, so the caller must close it; if opening fails,
    ''' the exception is swallowed and the function ends without a Return, giving Nothing.
    ''' </summary>
    Function GetAccessConnection(ByVal strAccessConnString As String) As OleDbConnection
        Dim conn As OleDbConnection = Nothing
        Try
            conn = New OleDbConnection(strAccessConnString)
            conn.Open()
            Return conn
        Catch ex As Exception
            conn = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Builds an OLE DB connection string for a SourceId from its Source_Config row. It returns
    ''' Nothing when no row matches or the test open fails; in the failure case FuncEx also carries
    ''' the exception.
    ''' </summary>
    Function GetAccessConnectionString(ByVal strSourceId As String, Optional ByRef FuncEx As Exception = Nothing) As String
        Dim strAccessConnString As String = Nothing
        Dim Accessconn As OleDbConnection = Nothing
        Try
            Dim strQuery As String
            Dim dt As DataTable
            Dim strValue As String = String.Empty

            ' Single quotes are doubled so a value such as O'Brien becomes 'O''Brien' inside the
            ' SQL literal.
            strQuery = "Select * from Source_Config where SourceId='" + Replace(strSourceId, "'", "''") + "'"

            dt = GetSQLiteDataTable(strQuery, strConfigDBName, True, FuncEx)
            If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then

                ' The provider is picked by the file path: "C:\d\a.mdb" gets Jet 4.0, while
                ' "C:\d\a.accdb" gets ACE 12.0. Contains is case-sensitive, so "A.MDB" also falls
                ' to ACE.
                If dt.Rows(0)("SourceServer").ToString.Contains(".mdb") Then
                    strAccessConnString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & dt.Rows(0)("SourceServer").ToString
                Else
                    strAccessConnString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & dt.Rows(0)("SourceServer").ToString
                End If
                ' Opening and closing at once checks that the file is reachable before the string
                ' is returned; any failure jumps to the Catch.
                Accessconn = New OleDbConnection(strAccessConnString)
                Accessconn.Open()
                Accessconn.Close()

            End If

            Return strAccessConnString
        Catch ex As Exception
            FuncEx = ex
            strAccessConnString = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Runs a SELECT on its own connection and returns the filled DataSet, or Nothing on any error,
    ''' with no message or log.
    ''' </summary>
    Public Function GetAccessDataSet(ByVal strQuery As String, ByVal strAccessConnString As String) As DataSet
        Dim Accessconn As OleDbConnection = Nothing
        Dim MyOleDbDataAdapter As OleDbDataAdapter = Nothing
        Try
            Accessconn = New OleDbConnection(strAccessConnString)
            Accessconn.Open()
            MyOleDbDataAdapter = New OleDbDataAdapter(strQuery, Accessconn)
            ' A timeout of 0 makes the command wait without limit instead of the default 30
            ' seconds.
            MyOleDbDataAdapter.SelectCommand.CommandTimeout = 0
            MyOleDbDataAdapter.SelectCommand.CommandType = CommandType.Text
            MyAccessDatataset = New DataSet
            MyOleDbDataAdapter.Fill(MyAccessDatataset)
            Return MyAccessDatataset
        Catch ex As Exception
            Return Nothing
        Finally
            If Not IsNothing(MyOleDbDataAdapter) Then MyOleDbDataAdapter.Dispose()
            If Not IsNothing(MyAccessDatataset) Then MyAccessDatataset.Dispose()
            If Not IsNothing(Accessconn) Then
                If Accessconn.State = ConnectionState.Open Then
                    Accessconn.Close()
                End If
            End If
        End Try
    End Function

    ''' <summary>
    ''' Logs the connection string and query before running anything, then returns the first table
    ''' of the result. On error it returns Nothing, reports through a message box or the schedule
    ''' log depending on blnMsgBoxAlert, and passes the exception out through FuncEx.
    ''' </summary>
    Function GetAccessDataTable(ByVal strQuery As String, ByVal strConnectionString As String, Optional ByVal blnMsgBoxAlert As Boolean = True, Optional ByRef FuncEx As Exception = Nothing) As DataTable
        Dim Accessconn As OleDbConnection = Nothing
        Dim MyOleDbDataAdapter As OleDbDataAdapter = Nothing
        GetAccessDataTable = Nothing
        WriteErrorLogFile("ConnectionString:-" & strConnectionString)
        WriteErrorLogFile(vbNewLine + "Query:-" & strQuery)
        Try
            Accessconn = New OleDbConnection(strConnectionString)
            Accessconn.Open()
            MyOleDbDataAdapter = New OleDbDataAdapter(strQuery, Accessconn)
            MyOleDbDataAdapter.SelectCommand.CommandType = CommandType.Text
            MyOleDbDataAdapter.SelectCommand.CommandTimeout = 0
            MyAccessDatataset = New DataSet
            MyOleDbDataAdapter.Fill(MyAccessDatataset)
            ' Tables(0) takes the first result set only; any further tables from the query are
            ' ignored.
            GetAccessDataTable = MyAccessDatataset.Tables(0)
            MyOleDbDataAdapter.Dispose()
            MyOleDbDataAdapter.Dispose()
        Catch ex As Exception
            If blnMsgBoxAlert Then
                MsgBox(ex.Message, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Access ERROR")
            Else
                UpdateScheduleLog("Access ERROR : - " & ReplaceStr1(ex.Message), "Schedule")
            End If
            WriteErrorLogFile("Error:-" & ex.Message)
            FuncEx = ex
        Finally
            If Not IsNothing(MyOleDbDataAdapter) Then MyOleDbDataAdapter.Dispose()
            If Not IsNothing(MyAccessDatataset) Then MyAccessDatataset.Dispose()
            If Not IsNothing(Accessconn) Then
                If Accessconn.State = ConnectionState.Open Then
                    Accessconn.Close()
                End If
            End If
        End Try
    End Function
    ''' <summary>
    ''' Runs a non-query statement and returns 1 if it executed and 0 if it threw. ExecuteScalar's
    ''' result is discarded, so the value is not a row count. No CommandTimeout is set here, so the
    ''' default applies.
    ''' </summary>
    Function InsertAccessRecordQuery(ByVal strQuery As String, ByVal strConnectionString As String, Optional ByVal blnMsgBoxAlert As Boolean = True) As Long
        Dim Myconn As OleDbConnection = Nothing
        Dim Mycmd As OleDbCommand = Nothing
        Dim Mytrnx As OleDbTransaction = Nothing
        InsertAccessRecordQuery = 0
        Try
            Myconn = New OleDbConnection(strConnectionString)
            Myconn.Open()
            Mycmd = New OleDbCommand(strQuery, Myconn)
            Mycmd.CommandType = CommandType.Text
            Mycmd.ExecuteScalar()
            InsertAccessRecordQuery = 1
        Catch ex As Exception
            If blnMsgBoxAlert Then
                MsgBox(ex.Message, MsgBoxStyle.Information, Nothing)
            Else
                WriteErrorLogFile("InsertAccessRecordQuery: - " & ex.Message)
            End If

        Finally
            If Not IsNothing(Mycmd) Then
                Mycmd.Dispose()
            End If
            If Not IsNothing(Myconn) Then
                If Myconn.State = ConnectionState.Open Then
                    Myconn.Close()
                End If
            End If
            If Not Mytrnx Is Nothing Then
                Mytrnx.Dispose()
            End If
        End Try
    End Function
    Function UpdateAccessTabelQuery(ByVal strQuery As String, ByVal strConnectionString As String, Optional ByVal blnMsgBoxAlert As Boolean = True) As Integer
        ' The value reports only success or failure: 1 when the statement runs without an
        ' exception, otherwise 0, however many rows it touched.
        Dim Recordcount As Integer = 0 ' = 1 Then successfully record is inserted
        ' Clearing the shared error text first means that after the call it holds only this
        ' statement's failure, or stays empty on success.
        strSQlError = String.Empty
        Dim Myconn As OleDbConnection = Nothing
        Dim Mycmd As OleDbCommand = Nothing

        Try
            Myconn = New OleDbConnection(strConnectionString)
            Myconn.Open()
            Mycmd = New OleDbCommand(strQuery, Myconn)
            Mycmd.CommandTimeout = 0
            Mycmd.CommandType = CommandType.Text
            Mycmd.ExecuteScalar()
            Recordcount = 1
        Catch ex As Exception
            If blnMsgBoxAlert Then
                MsgBox(ex.Message, MsgBoxStyle.Information, Nothing)
            Else
                WriteErrorLogFile(ex.Message)
                ' In unattended mode the failing query text is logged together with the message so
                ' the schedule log shows which statement failed.
                UpdateScheduleLog(strQuery & vbNewLine & ex.Message, "Schedule")
            End If
            strSQlError = ex.Message
        Finally
            If Not IsNothing(Mycmd) Then
                Mycmd.Dispose()
            End If
            If Not IsNothing(Myconn) Then
                If Myconn.State = ConnectionState.Open Then
                    Myconn.Close()
                End If
            End If
        End Try
        Return Recordcount
    End Function
End Module
