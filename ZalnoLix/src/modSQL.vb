Imports System.Data.SqlClient
Public Module modSQL

    ''' <summary>
    ''' Returns the first result table, or Nothing on failure with the exception in OutEx.
    ''' </summary>
    Public Function GetSQLDataTable(ByVal strQuery As String, ByVal strConnectionString As String, Optional ByVal blnMsgBoxAlert As Boolean = True, Optional ByRef OutEx As Exception = Nothing) As DataTable
        Dim MyDataSet As DataSet = GetSQLDataSet(strQuery, strConnectionString, OutEx, blnMsgBoxAlert)
        If MyDataSet Is Nothing OrElse MyDataSet.Tables.Count = 0 Then Return Nothing
        Return MyDataSet.Tables(0)
    End Function

    ''' <summary>
    ''' One table per result set of the batch (one per EXEC when several are sent at once).
    ''' </summary>
    Public Function GetSQLDataSet(ByVal strQuery As String, ByVal strConnectionString As String, Optional ByRef OutEx As Exception = Nothing, Optional ByVal blnMsgBoxAlert As Boolean = False) As DataSet
        Dim MyDataSet As New DataSet
        Try
            Using Sqlconn As New SqlConnection(strConnectionString)
                Sqlconn.Open()
                Using MySqlDataAdapter As New SqlDataAdapter(strQuery, Sqlconn)
                    MySqlDataAdapter.SelectCommand.CommandTimeout = 0
                    MySqlDataAdapter.Fill(MyDataSet)
                End Using
            End Using
            Return MyDataSet
        Catch ex As Exception
            If blnMsgBoxAlert Then
                MsgBox(ex.Message, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "SQL ERROR")
            Else
                UpdateScheduleLog("SQL ERROR : - " & ReplaceStr1(ex.Message), "Schedule")
            End If
            WriteErrorLogFile("SQL Error:-" & ex.Message)
            OutEx = ex
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds the SQL Server connection string of a Source_Config row (SourceAuthentication "S" is a SQL
    ''' login, anything else Windows security; port 1433 or none is left out) and keeps it in
    ''' strSQlConnectionString. Returns an empty string when the source is not found.
    ''' </summary>
    Public Function GetSqlconnectionString(ByVal strSourceId As String, Optional ByVal blnMsgBoxAlert As Boolean = True, Optional ByRef OutEx As Exception = Nothing) As String
        Dim SourceDT As DataTable = GetSQLiteDataTable("Select * from Source_Config where SourceId=@SourceId", strConfigDBName, blnMsgBoxAlert, OutEx, {New System.Data.SQLite.SQLiteParameter("@SourceId", strSourceId)})
        If SourceDT Is Nothing OrElse SourceDT.Rows.Count = 0 Then Return String.Empty
        Dim strServer As String = SourceDT.Rows(0)("SourceServer").ToString
        If SourceDT.Columns.Contains("SourcePort") AndAlso SourceDT.Rows(0)("SourcePort").ToString <> String.Empty AndAlso SourceDT.Rows(0)("SourcePort").ToString <> "1433" Then
            strServer &= "," & SourceDT.Rows(0)("SourcePort").ToString
        End If
        If SourceDT.Rows(0)("SourceAuthentication").ToString = "S" Then
            strSQlConnectionString = "Data Source=" & strServer & ";Initial Catalog=" & SourceDT.Rows(0)("SourceDataBase").ToString & ";Persist Security Info=True;User ID=" & SourceDT.Rows(0)("SourceUserName").ToString & ";password=" & SourceDT.Rows(0)("SourcePassword").ToString & ";Connect Timeout=15;"
        Else
            strSQlConnectionString = "Data Source=" & strServer & ";Initial Catalog=" & SourceDT.Rows(0)("SourceDataBase").ToString & ";Integrated Security=SSPI;persist security info=False;Trusted_Connection=Yes;"
        End If
        Return strSQlConnectionString
    End Function

    ''' <summary>
    ''' Runs the statement; returns 1 when it ran and 0 when it threw (the message is in strSQlError).
    ''' </summary>
    Public Function UpdateSQLTabelQuery(ByVal strQuery As String, ByVal strConnectionString As String, Optional ByVal blnMsgBoxAlert As Boolean = True) As Integer
        strSQlError = String.Empty
        Try
            Using Myconn As New SqlConnection(strConnectionString)
                Myconn.Open()
                Using Mycmd As New SqlCommand(strQuery, Myconn)
                    Mycmd.CommandTimeout = 0
                    Mycmd.ExecuteNonQuery()
                End Using
            End Using
            Return 1
        Catch ex As Exception
            If blnMsgBoxAlert Then
                MsgBox(ex.Message, MsgBoxStyle.Information, Nothing)
            Else
                WriteErrorLogFile(ex.Message)
                UpdateScheduleLog(strQuery & vbNewLine & ex.Message, "Schedule")
            End If
            strSQlError = ex.Message
            Return 0
        End Try
    End Function

    Public Function InsertSQLRecordQuery(ByVal strQuery As String, ByVal strConnectionString As String, Optional ByVal blnMsgBoxAlert As Boolean = True) As Long
        Return UpdateSQLTabelQuery(strQuery, strConnectionString, blnMsgBoxAlert)
    End Function
End Module
