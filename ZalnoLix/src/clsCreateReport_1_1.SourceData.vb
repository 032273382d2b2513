Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports Newtonsoft.Json.Linq
Imports NPOI.OpenXmlFormats
Imports Opc.Ua
Imports AldeBex_Functions.modGeneralFunctions
Imports ZMM_Form
Imports AldeBex_Functions.modError_Logs

Partial Public Class clsCreateReport_1_1
    ''' <summary>
    ''' Builds the data table for the source described by row 0 of MyTempDataTable, choosing a
    ''' branch by its SourceType column. It also reads the report window from row 0 of
    ''' ReportFormDataTable and Reports_DT, and it uses the shared intLogInterval, OutEx, strQuery
    ''' and objBackGroundWorker fields. For PCS table types it writes back into ReportFormDataTable
    ''' and MySourceDataSet. Both tables need at least one row. strSourceError is passed ByRef to
    ''' the OPC HDA reads, so their error text reaches the caller.
    ''' </summary>
    Public Function GetSourceDataTable(ByVal strSourceType As String, Optional ByRef strSourceError As String = "") As DataTable
        ' Assigning the function name sets the return value, so every Exit Function below, and any
        ' source type that matches no branch, returns Nothing.
        GetSourceDataTable = Nothing
        If MyTempDataTable.Rows(0)("SourceType").ToString = "OPC HDA" Then
            clsHDA = New clsOPCHDA
            ' ConnectOPCServer returns the server object kept in the shared ObjOPCHDAServer field,
            ' and the later disconnect steps work on that same field.
            ObjOPCHDAServer = clsHDA.ConnectOPCServer(MyTempDataTable.Rows(0)("SourceServer"), False)

            ' Without a server object no read can run, so the method stops with its result still
            ' Nothing.
            If ObjOPCHDAServer Is Nothing Then
                Exit Function
            End If
            ' The read window comes from the first matching case: batch start and end for a "BH"
            ' report, shift start and end when ShiftId is filled, otherwise the From and To times.
            ' The same order is repeated in the last-record check to pick the end time, so the two
            ' must stay in step.
            If Reports_DT.Rows(0)("ReportType") = "BH" Then
                GetSourceDataTable = clsHDA.ReadTagValue(MyTempDataTable, TranslateDateTime(ReportFormDataTable.Rows(0)("BatchStartTime")),
                            TranslateDateTime(ReportFormDataTable.Rows(0)("BatchEndTime")), intLogInterval,
                          ObjOPCHDAServer, objBackGroundWorker, , False, strSourceError, OutEx)

                ' ReadTagValue reports failure through the shared OutEx field. A log entry with
                ' the encrypted server name, the encrypted strQuery and the window is written
                ' either way; only the message part differs.
                If OutEx IsNot Nothing Then
                    WriteErrorLogFileXml("Source Data", "OPC HDA", "Get Source DataTable", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), clsCryptography.Encrypt(strQuery), TranslateDateTime(ReportFormDataTable.Rows(0)("BatchStartTime")) & "," & TranslateDateTime(ReportFormDataTable.Rows(0)("BatchEndTime")), OutEx.Message)
                    ' OutEx is a shared field reused by every later call and check, so it is
                    ' cleared once logged. If it stayed set, the next If OutEx IsNot Nothing test
                    ' would log this error again under another step.
                    OutEx = Nothing
                Else
                    WriteErrorLogFileXml("Source Data", "OPC HDA", "Get Source DataTable", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), clsCryptography.Encrypt(strQuery), TranslateDateTime(ReportFormDataTable.Rows(0)("BatchStartTime")) & "," & TranslateDateTime(ReportFormDataTable.Rows(0)("BatchEndTime")), "")
                End If
            ElseIf ReportFormDataTable.Rows(0)("ShiftId") & "" <> String.Empty Then
                GetSourceDataTable = clsHDA.ReadTagValue(MyTempDataTable, TranslateDateTime(ReportFormDataTable.Rows(0)("ShiftStartTime")),
                          TranslateDateTime(ReportFormDataTable.Rows(0)("ShiftEndTime")), intLogInterval,
                        ObjOPCHDAServer, objBackGroundWorker, , False, strSourceError, OutEx)

                If OutEx IsNot Nothing Then
                    WriteErrorLogFileXml("Source Data", "OPC HDA", "Get Source DataTable", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), clsCryptography.Encrypt(strQuery), TranslateDateTime(ReportFormDataTable.Rows(0)("ShiftStartTime")) & "," & TranslateDateTime(ReportFormDataTable.Rows(0)("ShiftEndTime")), OutEx.Message)
                    OutEx = Nothing
                Else
                    WriteErrorLogFileXml("Source Data", "OPC HDA", "Get Source DataTable", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), clsCryptography.Encrypt(strQuery), TranslateDateTime(ReportFormDataTable.Rows(0)("ShiftStartTime")) & "," & TranslateDateTime(ReportFormDataTable.Rows(0)("ShiftEndTime")), "")
                End If
            Else
                ' A positive SplitDataLimit hands the From/To window to GetSplitingData instead of
                ' making one ReadTagValue call, and this path writes no log entry here.
                If MyTempDataTable.Rows(0)("SplitDataLimit") > 0 Then
                    GetSourceDataTable = GetSplitingData(TranslateDateTime(ReportFormDataTable.Rows(0)("FromDateTime")),
                        TranslateDateTime(ReportFormDataTable.Rows(0)("ToDateTime")))
                Else
                    GetSourceDataTable = clsHDA.ReadTagValue(MyTempDataTable, TranslateDateTime(ReportFormDataTable.Rows(0)("FromDateTime")),
                            TranslateDateTime(ReportFormDataTable.Rows(0)("ToDateTime")), intLogInterval,
                          ObjOPCHDAServer, objBackGroundWorker, , False, strSourceError, OutEx)

                    If OutEx IsNot Nothing Then
                        WriteErrorLogFileXml("Source Data", "OPC HDA", "Get Source DataTable", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), clsCryptography.Encrypt(strQuery), TranslateDateTime(ReportFormDataTable.Rows(0)("FromDateTime")) & "," & TranslateDateTime(ReportFormDataTable.Rows(0)("ToDateTime")), OutEx.Message)
                        OutEx = Nothing
                    Else
                        WriteErrorLogFileXml("Source Data", "OPC HDA", "Get Source DataTable", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), clsCryptography.Encrypt(strQuery), TranslateDateTime(ReportFormDataTable.Rows(0)("FromDateTime")) & "," & TranslateDateTime(ReportFormDataTable.Rows(0)("ToDateTime")), "")
                    End If
                End If
            End If
            ' An empty result ends the server session at once, while a filled one goes on to the
            ' last-record check.
            If GetSourceDataTable Is Nothing Then
                If ObjOPCHDAServer IsNot Nothing Then
                    If ObjOPCHDAServer.IsConnected Then
                        ObjOPCHDAServer.Disconnect()
                    End If
                End If
            Else
                ' Errors in the last-record check are logged and swallowed, so the table already
                ' read is still returned.
                Try
                    'CHECK OF LAST RECORD FROM OPCHDA SERVER
                    If Reports_DT.Rows(0)("ReportType") = "BH" Then
                        strToDateTime = TranslateDateTime(ReportFormDataTable.Rows(0)("BatchEndTime"))
                    ElseIf ReportFormDataTable.Rows(0)("ShiftId") & "" <> String.Empty Then
                        strToDateTime = TranslateDateTime(ReportFormDataTable.Rows(0)("ShiftEndTime"))
                    Else
                        strToDateTime = TranslateDateTime(ReportFormDataTable.Rows(0)("ToDateTime"))
                    End If
                    ' DateDiff gives the seconds from the window end to the last row's
                    ' LogDateTime, and a negative value means the data stops before the end.
                    ' Example: an end of 10:00:00 and a last row at 09:59:00 give -60, so a
                    ' one-second read from 10:00:00 to 10:00:01 is made to fetch the value at the
                    ' end time.
                    If DateDiff(DateInterval.Second, CDate(strToDateTime), CDate(GetSourceDataTable.Rows(GetSourceDataTable.Rows.Count - 1)("LogDateTime"))) < 0 Then
                        ' The new window starts at the old end time and lasts one second, built by
                        ' DateAdd on the translated start.
                        strFromDateTime = TranslateDateTime(strToDateTime)
                        strToDateTime = TranslateDateTime(DateAdd(DateInterval.Second, 1, CDate(strFromDateTime)))

                        ' The extra read uses the same tag configuration, interval and server
                        ' object as the main read, and its outcome is logged under a separate step
                        ' name.
                        MyTemp3DataTable = clsHDA.ReadTagValue(MyTempDataTable, strFromDateTime, strToDateTime, intLogInterval,
                                ObjOPCHDAServer, objBackGroundWorker, , False, strSourceError, OutEx)

                        If OutEx IsNot Nothing Then
                            WriteErrorLogFileXml("Source Data", "OPC HDA", "Get Source DataTable_last Record", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), clsCryptography.Encrypt(strQuery), TranslateDateTime(strFromDateTime) & "," & TranslateDateTime(strToDateTime), OutEx.Message)
                            OutEx = Nothing
                        Else
                            WriteErrorLogFileXml("Source Data", "OPC HDA", "Get Source DataTable_last Record", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), clsCryptography.Encrypt(strQuery), TranslateDateTime(strFromDateTime) & "," & TranslateDateTime(strToDateTime), "")
                        End If
                        ' ImportRow copies each row of the extra read onto the end of the main
                        ' table, and AcceptChanges then marks the added rows as unchanged.
                        If MyTemp3DataTable IsNot Nothing Then
                            For indexLoop1 = 0 To MyTemp3DataTable.Rows.Count - 1
                                GetSourceDataTable.ImportRow(MyTemp3DataTable.Rows(indexLoop1))
                            Next
                            GetSourceDataTable.AcceptChanges()
                        End If
                    End If


                Catch ex As Exception
                    WriteErrorLogFile("Checking of last Record" & vbNewLine & ex.Message)
                Finally
                    ' The temporary table is a shared field, so Finally disposes and clears it
                    ' whether or not the extra read failed.
                    If MyTemp3DataTable IsNot Nothing Then
                        MyTemp3DataTable.Dispose()
                        MyTemp3DataTable = Nothing
                    End If
                End Try
            End If
            ' For "MKT" tables, GetMKTDataTable reshapes the raw rows before quality handling and
            ' pivoting.
            If MyTempDataTable.Rows(0)("TableType").ToString = "MKT" Then
                GetSourceDataTable = GetMKTDataTable(GetSourceDataTable)
            End If
            ' A BadQuality setting above zero passes the quality text and the replacement value to
            ' ManageBadQualityData. It runs on the long format, one row per tag and time, before
            ' the pivot.
            If CInt(MyTempDataTable.Rows(0)("BadQuality")) > 0 Then
                GetSourceDataTable = ManageBadQualityData(MyTempDataTable.Rows(0)("BadQuality"), MyTempDataTable.Rows(0)("BadQualityText").ToString, MyTempDataTable.Rows(0)("BadQualityValue").ToString, GetSourceDataTable)
            End If

            ' The pivot turns the long rows into one row per LogDateTime, with a column per
            ' TagConfigId holding TagValue. strProgress shows the pivot step while it runs and is
            ' set back afterwards.
            clsPivot = New Pivot(GetSourceDataTable, objBackGroundWorker)
            strProgress = strProgressSection & " Pivoting Data " & MyTempDataTable.Rows(0)("SourceType")
            GetSourceDataTable = clsPivot.PivotData("LogDateTime", "TagValue", "TagConfigId")
            strProgress = strProgressSection & " " & MyTempDataTable.Rows(0)("SourceType")
            ' The session is closed only after pivoting, on the same shared server field that was
            ' used for the reads.
            If ObjOPCHDAServer IsNot Nothing Then
                If ObjOPCHDAServer.IsConnected Then
                    ObjOPCHDAServer.Disconnect()
                End If
            End If
            Delay(1)
        ElseIf MyTempDataTable.Rows(0)("SourceType").ToString = "SQL" Or MyTempDataTable.Rows(0)("SourceType").ToString = "SQL_CSV" Then

            'Start SQL Server Connection Details
            strSQLConnectionString = GetSqlconnectionString(MyTempDataTable.Rows(0)("SourceId"), OutEx:=OutEx)

            ' GetSqlconnectionString fills OutEx on failure. The outcome is logged with the
            ' encrypted connection string and SourceId, and the branch continues either way.
            If OutEx IsNot Nothing Then
                WriteErrorLogFileXml("Source Data", MyTempDataTable.Rows(0)("SourceAlias").ToString, "Get Source DataTable", clsCryptography.Encrypt(strSQLConnectionString), "", MyTempDataTable.Rows(0)("SourceId"), OutEx.Message)
                OutEx = Nothing
            Else
                WriteErrorLogFileXml("Source Data", MyTempDataTable.Rows(0)("SourceAlias").ToString, "Get Source DataTable", clsCryptography.Encrypt(strSQLConnectionString), "", MyTempDataTable.Rows(0)("SourceId"), "")
            End If
            'End SQL Server Connection Details

            strQuery = String.Empty
            ' A stored custom query is expanded by modReportFunctions.CustomQuery and has the
            ' SQLWhereCaluse text appended. Otherwise the TableType code selects a query builder,
            ' and when no code matches, strQuery stays empty.
            If MyTempDataTable.Rows(0)("CustomQuery") & "" <> String.Empty Then
                strQuery = modReportFunctions.CustomQuery(MyTempDataTable.Rows(0)("CustomQuery"))
                ' The where text is joined on directly, so the expanded custom query must end at a
                ' point where a WHERE clause can follow.
                strQuery = strQuery & SQLWhereCaluse()
                WriteErrorLogFile(clsCryptography.Encrypt(strSQLConnectionString))
            Else
                If MyTempDataTable.Rows(0)("TableType") = "C" Then
                    strQuery = ColumnTableSQlQuery()
                ElseIf MyTempDataTable.Rows(0)("TableType") = "R" Then
                    strQuery = PivotTableSQlQuery()
                ElseIf MyTempDataTable.Rows(0)("TableType") = "B" Or (MyTempDataTable.Rows(0)("TableType") = "BR" And MyTempDataTable.Rows(0)("ReportSection") = "DS") Then
                    strQuery = BatchDataTableSQlQuery()
                ElseIf MyTempDataTable.Rows(0)("TableType") = "WCC" Then
                    strQuery = WinCCTableSQlQuery()
                ElseIf MyTempDataTable.Rows(0)("TableType") = "PCS" Then
                    strQuery = PCS7TableSQlQuery()
                ElseIf MyTempDataTable.Rows(0)("TableType") = "PCSA" Or MyTempDataTable.Rows(0)("TableType") = "PCSE" Then
                    strQuery = PCS7_AlarmEvent_TableSQlQuery()
                ElseIf MyTempDataTable.Rows(0)("TableType") = "B" Or (MyTempDataTable.Rows(0)("TableType") = "BR" And MyTempDataTable.Rows(0)("ReportSection") <> "DS") Then
                    strQuery = BatchTableSQlQuery()
                End If
            End If

            'Apply Date Range
            If intLogInterval > 60 And MyTempDataTable.Rows(0)("CustomQuery") & "" = String.Empty And MyTempDataTable.Rows(0)("TableType") <> "WCC" And MyTempDataTable.Rows(0)("TableType") <> "PCS" And MyTempDataTable.Rows(0)("TableType") <> "PCSA" And MyTempDataTable.Rows(0)("TableType") <> "PCSE" Then
                ' The date filter block runs only for builder queries, never for custom queries or
                ' for "WCC" and the PCS types, which are filtered later in memory. Intervals above
                ' 60 seconds take this path; intervals of 60 or less are filtered only when
                ' LogIntervalType is "S".
                If strQuery.Contains("PIVOT") Then
                    ' For a PIVOT query the bucket anchor is the batch start, else the shift
                    ' start, else FromDateTime.
                    If ReportFormDataTable.Rows(0)("BatchStartTime") <> String.Empty Then
                        strFromDateTime = ReportFormDataTable.Rows(0)("BatchStartTime")
                    ElseIf ReportFormDataTable.Rows(0)("ShiftId") <> String.Empty Then
                        strFromDateTime = ReportFormDataTable.Rows(0)("ShiftStartTime")
                    Else
                        strFromDateTime = ReportFormDataTable.Rows(0)("FromDateTime")
                    End If
                    ' Keeps rows whose time, cut to the minute, equals the anchor plus a whole
                    ' number of intervals. With an anchor of 08:00:00 and intLogInterval 300, a
                    ' row at 08:07:00 gives 420/300 = 1 in integer division, so 08:05:00, and is
                    ' dropped. A row at 08:10:00 gives 600/300 = 2, so 08:10:00, and is kept.
                    strQuery = strQuery & " WHERE CAST(CONVERT(CHAR(16), CONVERT(VARCHAR(23),LOGDATETIME,121),20) AS datetime) = DATEADD(SECOND,(DATEDIFF(SECOND, '" & strFromDateTime & "', LOGDATETIME) /" & intLogInterval & ") *" & intLogInterval & ",'" & strFromDateTime & "')"
                Else
                    ' LogInterval "M" buckets by minutes in an inner select and then by seconds
                    ' from FromDateTime in an outer select, and a row must pass both filters to
                    ' stay.
                    If MyTempDataTable.Rows(0)("LogInterval") = "M" Then
                        ' AddRefDate adds a text RefDate holding the minute bucket, counted from a
                        ' fixed anchor in steps of intLogInterval/60 minutes. A row stays when its
                        ' LogDateTime cut to the minute matches. With intLogInterval 300 the step
                        ' is 5 minutes, so a row at 08:07 maps to 08:05 and is dropped.
                        strQuery = "SELECT * FROM ( " & vbNewLine & AddRefDate(strQuery, "SELECT FORMAT ( LogDateTime, 'yyyy-MM-dd HH:mm' ) LogDateTime,", "FORMAT ( DATEADD(" & "MINUTE" & ",(DATEDIFF(" & "MINUTE" & ", '1990-01-01T00:00:00', CONVERT(CHAR(16), LogDateTime,20)) /" & (intLogInterval / 60).ToString & "  ) * " & intLogInterval / 60 & ",'1990-01-01T00:00:00'), 'yyyy-MM-dd HH:mm' ) As RefDate ") & " ) LT " & "  " & "WHERE CONVERT(CHAR(16), LogDateTime,20) = RefDate "
                        ' The outer select repeats the seconds-bucket test of the PIVOT path,
                        ' anchored at FromDateTime, on the rows already thinned by the inner
                        ' select.
                        strQuery = "SELECT * FROM ( " & vbNewLine & strQuery & " ) LT " & "  " & "WHERE CAST(CONVERT(CHAR(16), CONVERT(VARCHAR(23),LOGDATETIME,121),20) AS datetime) = DATEADD(SECOND,(DATEDIFF(SECOND, '" & ReportFormDataTable.Rows(0)("FromDateTime") & "', LOGDATETIME) /" & intLogInterval & ")" & " *" & intLogInterval & ",'" & ReportFormDataTable.Rows(0)("FromDateTime") & "' ) "

                    Else
                        ' Same two-layer shape for timestamps kept to the second. The inner
                        ' RefDate is built from FromDateTime and compared with the time cut to
                        ' whole seconds, and the outer select keeps rows that fall on an interval
                        ' boundary counted from FromDateTime.
                        strQuery = "SELECT * FROM ( " & vbNewLine & AddRefDate(strQuery, "SELECT FORMAT ( LogDateTime, 'yyyy-MM-dd HH:mm:ss' ) LogDateTime,", "FORMAT ( DATEADD(SECOND,(DATEDIFF(SECOND, '" & ReportFormDataTable.Rows(0)("FromDateTime") & "', CONVERT(CHAR(19), LogDateTime,20)) /" & (intLogInterval / 60).ToString & "  ) * " & intLogInterval / 60 & ",'" & ReportFormDataTable.Rows(0)("FromDateTime") & "'), 'yyyy-MM-dd HH:mm:ss' ) As RefDate ") & " ) LT " & "WHERE CONVERT(CHAR(19), LogDateTime,20) = RefDate"
                        strQuery = "SELECT * FROM ( " & vbNewLine & strQuery & " ) LT " & " " & "WHERE CAST(CONVERT(CHAR(19), CONVERT(VARCHAR(23),LOGDATETIME,121),20) AS datetime) = DATEADD(SECOND,(DATEDIFF(SECOND, '" & ReportFormDataTable.Rows(0)("FromDateTime") & "', LOGDATETIME) /" & intLogInterval & ") *" & intLogInterval & ",'" & ReportFormDataTable.Rows(0)("FromDateTime") & "')"

                    End If
                End If
            ElseIf (ReportFormDataTable.Rows(0)("LogIntervalType").ToString = "S") And intLogInterval <= 60 And MyTempDataTable.Rows(0)("CustomQuery") & "" = String.Empty And MyTempDataTable.Rows(0)("TableType") <> "WCC" And MyTempDataTable.Rows(0)("TableType") <> "PCS" And MyTempDataTable.Rows(0)("TableType") <> "PCSA" And MyTempDataTable.Rows(0)("TableType") <> "PCSE" Then
                ' For intervals of 60 seconds or less, RefDate floors the seconds since a fixed
                ' anchor to a multiple of intLogInterval. With intLogInterval 10, a row at
                ' 08:00:27 floors to 08:00:20 and is dropped, while one at 08:00:30 is kept. The
                ' outer select then checks the same interval counted from FromDateTime.
                strQuery = "SELECT * FROM ( " & vbNewLine & AddRefDate(strQuery, "SELECT FORMAT ( LogDateTime, 'yyyy-MM-dd HH:mm:ss' ) LogDateTime,", "FORMAT ( DATEADD(SECOND,(DATEDIFF(SECOND, '1990-01-01T00:00:00', CONVERT(CHAR(19), LogDateTime,20)) /" & intLogInterval & "  ) * " & intLogInterval & ",'1990-01-01T00:00:00'), 'yyyy-MM-dd HH:mm:ss' ) As RefDate ") & " ) LT" & " " & "WHERE CONVERT(CHAR(19), LogDateTime,20) = RefDate"
                strQuery = "SELECT * FROM ( " & vbNewLine & strQuery & " ) LT " & " " & "WHERE CAST(CONVERT(CHAR(19), CONVERT(VARCHAR(23),LOGDATETIME,121),20) AS datetime) = DATEADD(SECOND,(DATEDIFF(SECOND, '" & ReportFormDataTable.Rows(0)("FromDateTime") & "', LOGDATETIME) /" & intLogInterval & ") * " & intLogInterval & ",'" & ReportFormDataTable.Rows(0)("FromDateTime") & "')"
            End If
            ' strTempString collects the extra UNION ALL parts for other databases and stays empty
            ' when none are found.
            strTempString = String.Empty
            ' A PollSimilarDB value of 0 asks the server for the other online databases that hold
            ' the same dbo table, so the query can run across all of them.
            If MyTempDataTable.Rows(0)("PollSimilarDB") = 0 Then
                ' OBJECT_ID with type 'U' is tested only for ONLINE databases. The CASE yields
                ' NULL for any other state, and the IS NOT NULL filter removes those rows.
                strTempString = "SELECT name FROM   sys.databases WHERE  CASE WHEN state_desc = 'ONLINE' " & vbNewLine & "                        THEN OBJECT_ID(QUOTENAME(name) + '.[dbo].[" & MyTempDataTable.Rows(0)("DataTable") & "]', 'U') END IS NOT NULL"
                MyTemp1DataTable = GetSQLDataTable(strTempString, strSQLConnectionString)
                strTempString = String.Empty
                If MyTemp1DataTable IsNot Nothing Then
                    If MyTemp1DataTable.Rows.Count > 0 Then
                        For indexLoop1 = 0 To MyTemp1DataTable.Rows.Count - 1

                            ' The report's own SourceDataBase is skipped because the base strQuery
                            ' already reads it.
                            If MyTemp1DataTable.Rows(indexLoop1)("name") = MyTempDataTable.Rows(0)("SourceDataBase") Then
                                Continue For
                            Else
                                ' Database names are wrapped in brackets so that names with spaces
                                ' or symbols are valid in the three-part name.
                                strTempString1 = "[" & MyTemp1DataTable.Rows(indexLoop1)("name") & "]" & ".dbo.[" & MyTempDataTable.Rows(0)("DataTable") & "]"
                            End If

                            If strTempString = String.Empty Then
                            Else
                                strTempString = strTempString & " UNION ALL " & vbNewLine
                            End If
                            ' Each copy replaces every occurrence of the DataTable text in
                            ' strQuery with the three-part name, not only the FROM target, so
                            ' column or alias text that contains the table name is rewritten too.
                            strTempString = strTempString & strQuery.Replace(MyTempDataTable.Rows(0)("DataTable"), strTempString1)
                            ' When the query already wrapped the table name in brackets, the
                            ' replacement produces doubled brackets, and these two Replace calls
                            ' fold them back to single ones.
                            strTempString = strTempString.Replace("[[", "[")
                            strTempString = strTempString.Replace("]]", "]")

                        Next
                    End If
                End If
            End If
            ' The base query comes first and the other databases follow, all joined by UNION ALL,
            ' so every part must return the same columns in the same order.
            If strTempString <> String.Empty Then
                strQuery = strQuery & vbNewLine & " UNION ALL " & strTempString
            End If
            ' For a builder query with DateTimeCol set, the ordering is added at the very end so
            ' it sorts the whole union. Every TableType containing "PCS" is left unordered here.
            If (MyTempDataTable.Rows(0)("DateTimeCol") & "" <> String.Empty) And (MyTempDataTable.Rows(0)("CustomQuery") & "" = String.Empty) Then
                If MyTempDataTable.Rows(0)("TableType").ToString.Contains("PCS") = False Then
                    strQuery = strQuery & " Order By LogDateTime"
                End If
            ElseIf (MyTempDataTable.Rows(0)("DateTimeCol") & "" <> String.Empty And MyTempDataTable.Rows(0)("CustomQuery") & "" <> String.Empty) Then
                ' A custom query without ORDER BY is wrapped as a derived table so that the ORDER
                ' BY on DateTimeCol sorts the outer result. A custom query that already contains
                ' ORDER BY is kept as it is.
                If Not strQuery.ToUpper.Contains("ORDER BY") Then
                    strQuery = "SELECT * FROM (" & vbNewLine & strQuery & vbNewLine & " ) MT"
                    strQuery = strQuery & " ORDER BY " & MyTempDataTable.Rows(0)("DateTimeCol") & ""
                End If
            End If

            ' A "PCS" query can return several result sets, so it is read into a DataSet and
            ' merged by MergeDataTables_PCS. Every other type reads a single table.
            If MyTempDataTable.Rows(0)("TableType") = "PCS" Then
                MyTempDataSet = GetSQLDataSet(strQuery, strSQLConnectionString, OutEx)
                If MyTempDataSet IsNot Nothing Then
                    If MyTempDataSet.Tables.Count > 0 Then
                        WriteErrorLogFileXml("Report Processing", "", "Merging Data Tables Of PCS Source Started", "", "", TranslateDateTime(Now), "")
                        GetSourceDataTable = MergeDataTables_PCS(MyTempDataSet)
                        ' The merged table has a TimeStamp column, which is renamed to LogDateTime
                        ' so the later offset, thinning and sort steps can find it by that name.
                        GetSourceDataTable.Columns("TimeStamp").ColumnName = "LogDateTime"
                        GetSourceDataTable.AcceptChanges()
                        If MyTempDataSet IsNot Nothing Then
                            MyTempDataSet.Dispose()
                            MyTempDataSet = Nothing
                        End If
                        WriteErrorLogFileXml("Report Processing", "", "Merging Data Tables Of PCS Source Completed", "", "", TranslateDateTime(Now), "")
                    End If
                End If
            Else
                GetSourceDataTable = GetSQLDataTable(strQuery, strSQLConnectionString, , OutEx)
            End If
            ' OutEx from either read is logged with the encrypted connection string and the final
            ' query, then cleared.
            If OutEx IsNot Nothing Then
                WriteErrorLogFileXml("Source Data", MyTempDataTable.Rows(0)("SourceAlias").ToString, "Get Source DataTable", clsCryptography.Encrypt(strSQLConnectionString), clsCryptography.Encrypt(strQuery), "", OutEx.Message)
                OutEx = Nothing
            Else
                WriteErrorLogFileXml("Source Data", MyTempDataTable.Rows(0)("SourceAlias").ToString, "Get Source DataTable", clsCryptography.Encrypt(strSQLConnectionString), clsCryptography.Encrypt(strQuery), "", "")
            End If

            ' When CheckApplicationVersion returns text, batch-history "WCC" reports with an
            ' interval above one second get one more record from AppendBatchLastRecord, which
            ' receives the final query.
            If CheckApplicationVersion("1.1.0.0") <> String.Empty Then
                'Backend code for if the Report type is Batch History 
                'and add last entry by query in datatable.

                If ReportFormDataTable.Rows(0)("ReportType") = "BH" And MyTempDataTable.Rows(0)("TableType") = "WCC" And intLogInterval > 1 Then
                    GetSourceDataTable = AppendBatchLastRecord(GetSourceDataTable, strQuery)
                End If
            End If

            ' The PCS types are filtered and shifted in memory at this point, because the SQL date
            ' block skipped them.
            If MyTempDataTable.Rows(0)("TableType") = "PCS" Or MyTempDataTable.Rows(0)("TableType") = "PCSA" Or MyTempDataTable.Rows(0)("TableType") = "PCSE" Then
                Try
                    If (Not IsNothing(MyTempDataTable)) AndAlso MyTempDataTable.Rows.Count > 0 Then
                        Try
                            ' For the alarm and event types whose SourceFilter contains the
                            ' start-batch pattern, the ": Start batch" suffix is removed from
                            ' Text5 of the first row only. A failure here is logged, and the
                            ' filtering below still runs.
                            If MyTempDataTable.Rows(0)("TableType") <> "PCS" AndAlso MyTempDataTable.Rows(0)("SourceFilter").ToString.Trim <> String.Empty AndAlso MyTempDataTable.Rows(0)("SourceFilter").ToString.ToUpper().Contains("%START BATCH%") Then
                                If Not GetSourceDataTable Is Nothing AndAlso GetSourceDataTable.Rows.Count > 0 Then
                                    GetSourceDataTable.Rows(0)("Text5") = GetSourceDataTable.Rows(0)("Text5").ToString.Replace(": Start batch", String.Empty)
                                    GetSourceDataTable.AcceptChanges()
                                End If
                            End If
                        Catch ex As Exception
                            WriteErrorLogFileXml("Report Processing", "", "REPLACE SEQUENCE OPERATOR", "", "", TranslateDateTime(Now), ex.Message.ToString)
                        End Try
                        strQuery = String.Empty
                        ' The where text from SQLWhereCaluse is reused as a DataTable.Select
                        ' filter. When that text is empty, the table is kept whole and no duration
                        ' is set.
                        strQuery = SQLWhereCaluse()

                        If strQuery <> String.Empty Then
                            ' Columns are renamed with mode "T" so they match the names in the
                            ' filter, and the brackets are stripped so the Select expression uses
                            ' bare names. Mode "A" restores the names after filtering.
                            GetSourceDataTable = Rename_DataTable_ColumnName(GetSourceDataTable, "T")
                            strQuery = strQuery.Replace("[", "").Replace("]", "")
                            Dim drFiltered() As DataRow = GetSourceDataTable.Select(strQuery)
                            ' CopyToDataTable throws on an empty sequence, so when no rows pass
                            ' the filter an empty Clone with the same columns is used instead.
                            GetSourceDataTable = If(drFiltered.Length > 0, drFiltered.CopyToDataTable, GetSourceDataTable.Clone)
                            GetSourceDataTable = Rename_DataTable_ColumnName(GetSourceDataTable, "A")
                            GetSourceDataTable.AcceptChanges()

                            ' APPLY DURATION

                            Try
                                ' A CustomFunction containing SEQUENCE fills the event fields, and
                                ' one containing PHASE fills the phase fields; SEQUENCE wins when
                                ' both appear. The first and last rows are taken as start and end,
                                ' so the table must already be in time order.
                                If MyTempDataTable.Rows(0)("CustomFunction").ToString.Trim.ToUpper.Contains("SEQUENCE") Then
                                    ' The duration is the last LogDateTime minus the first. Start
                                    ' and end are moved by TimeOffSet minutes ("n" in DateAdd),
                                    ' but the duration is not, because the shift cancels out.
                                    ' Example: rows at 08:00 and 08:45 with an offset of 60 give
                                    ' 09:00 to 09:45 and a duration of 45 minutes.
                                    DateDuration = CDate(TranslateDateTime(GetSourceDataTable.Rows(GetSourceDataTable.Rows.Count - 1)("LogDateTime").ToString)).Subtract(CDate(TranslateDateTime(GetSourceDataTable.Rows(0)("LogDateTime").ToString)))
                                    ReportFormDataTable.Rows(0)("EventStartTime") = DateAdd("n", CInt(MyTempDataTable.Rows(0)("TimeOffSet").ToString), TranslateDateTime(GetSourceDataTable.Rows(0)("LogDateTime").ToString))
                                    ReportFormDataTable.Rows(0)("EventEndTime") = DateAdd("n", CInt(MyTempDataTable.Rows(0)("TimeOffSet").ToString), TranslateDateTime(GetSourceDataTable.Rows(GetSourceDataTable.Rows.Count - 1)("LogDateTime").ToString))
                                    ReportFormDataTable.Rows(0)("TotalEventDuration") = DateDuration
                                    ReportFormDataTable.AcceptChanges()
                                ElseIf MyTempDataTable.Rows(0)("CustomFunction").ToString.Trim.ToUpper.Contains("PHASE") Then
                                    ' Same calculation as the SEQUENCE case, stored in the phase
                                    ' fields.
                                    DateDuration = CDate(TranslateDateTime(GetSourceDataTable.Rows(GetSourceDataTable.Rows.Count - 1)("LogDateTime").ToString)).Subtract(CDate(TranslateDateTime(GetSourceDataTable.Rows(0)("LogDateTime").ToString)))
                                    ReportFormDataTable.Rows(0)("PhaseStartTime") = DateAdd("n", CInt(MyTempDataTable.Rows(0)("TimeOffSet").ToString), TranslateDateTime(GetSourceDataTable.Rows(0)("LogDateTime").ToString))
                                    ReportFormDataTable.Rows(0)("PhaseEndTime") = DateAdd("n", CInt(MyTempDataTable.Rows(0)("TimeOffSet").ToString), TranslateDateTime(GetSourceDataTable.Rows(GetSourceDataTable.Rows.Count - 1)("LogDateTime").ToString))
                                    ReportFormDataTable.Rows(0)("PhaseDuration") = DateDuration
                                    ReportFormDataTable.AcceptChanges()
                                End If
                            Catch ex As Exception
                                WriteErrorLogFileXml("Report Processing", "", "SET DATE DURATION", "", "", TranslateDateTime(Now), ex.Message.ToString)
                            End Try
                        End If

                    End If
                Catch ex As Exception
                    WriteErrorLogFileXml("Source Data", MyTempDataTable.Rows(0)("SourceAlias").ToString, "ADD TABLE WHERE CLAUSE FOR PCS " & strQuery.ToString, "", "", "", ex.Message.ToString)

                End Try

                'Apply time offset
                Try
                    ' TimeOffSet minutes are added to every row after filtering and the duration
                    ' step, so those steps see unshifted times. Example: an offset of -120 moves
                    ' 10:30 to 08:30.
                    If Not GetSourceDataTable Is Nothing AndAlso GetSourceDataTable.Rows.Count > 0 Then
                        If MyTempDataTable.Rows(0)("TableType") = "PCS" Then
                            ' "PCS" rows carry LogDateTime after the rename above, while the alarm
                            ' and event types keep their Timestamp column, so the column written
                            ' differs by type. ToList builds a fixed list before the rows are
                            ' written.
                            Call GetSourceDataTable.AsEnumerable().ToList().ForEach(Sub(row) row("LogDateTime") = DateAdd("n", CInt(MyTempDataTable.Rows(0)("TimeOffSet").ToString), TranslateDateTime(row("LogDateTime"))))
                        Else
                            Call GetSourceDataTable.AsEnumerable().ToList().ForEach(Sub(row) row("Timestamp") = DateAdd("n", CInt(MyTempDataTable.Rows(0)("TimeOffSet").ToString), TranslateDateTime(row("Timestamp"))))

                        End If


                        GetSourceDataTable.AcceptChanges()
                    End If
                Catch ex As Exception
                    WriteErrorLogFileXml("Source Data", MyTempDataTable.Rows(0)("SourceAlias").ToString, "ADD TIME OFFSET FOR PCS", "", "", "", ex.Message.ToString)

                End Try

            End If
            ' For "PCS" with an interval above one second, a copy of the unthinned rows is first
            ' stored in MySourceDataSet under SourceId plus "_RAW". The table is then thinned to
            ' one row per interval.
            If MyTempDataTable.Rows(0)("TableType") = "PCS" Then
                If intLogInterval > 1 Then
                    ' 06/02/2019
                    If Not IsNothing(GetSourceDataTable) Then
                        MyTemp2DataTable = GetSourceDataTable.Copy
                    End If
                    If Not IsNothing(MyTemp2DataTable) Then
                        MyTemp2DataTable.TableName = MyTempDataTable.Rows(0)("SourceId").ToString & "_RAW"
                        MySourceDataSet.Tables.Add(MyTemp2DataTable)
                        MyTemp2DataTable = Nothing
                    End If
                    MySourceDataSet.AcceptChanges()
                    ' End 06/02/2019
                    Try
                        ' Sorting first is needed because the walk below looks only forward from
                        ' each kept row's time.
                        GetSourceDataTable.DefaultView.Sort = "LogDateTime ASC"
                        GetSourceDataTable = GetSourceDataTable.DefaultView.ToTable
                        MyTemp2DataTable = GetSourceDataTable.Clone
                        For intCount As Long = 0 To GetSourceDataTable.Rows.Count - 1

                            drTemp = Nothing
                            ' The earliest row is always kept as the start of the chain.
                            If intCount = 0 Then
                                MyTemp2DataTable.ImportRow(GetSourceDataTable.Rows(intCount))
                            Else
                                ' Each step looks for a row exactly intLogInterval seconds after
                                ' the row just before the counter. On a hit, the row is imported
                                ' and the counter jumps to that row's index, so the next step
                                ' starts from it. Example with interval 5: rows at 00, 05, 07 and
                                ' 10 keep 00, 05 and 10 and skip 07. Where no exact match exists,
                                ' the counter moves one row, and the next lookup starts from the
                                ' row it passed.
                                drTemp = GetSourceDataTable.Select("LogDateTime='" & DateAdd(DateInterval.Second, intLogInterval, GetSourceDataTable.Rows(intCount - 1)("LogDateTime")) & "'").FirstOrDefault()
                                If drTemp IsNot Nothing Then
                                    MyTemp2DataTable.ImportRow(drTemp)
                                    intCount = GetSourceDataTable.Rows.IndexOf(drTemp)
                                End If
                            End If
                        Next
                        ' The thinned copy replaces the table only when it holds rows; otherwise
                        ' the sorted but unthinned table is returned.
                        If MyTemp2DataTable IsNot Nothing Then
                            If MyTemp2DataTable.Rows.Count > 0 Then
                                GetSourceDataTable = MyTemp2DataTable.Copy
                                MyTemp2DataTable = Nothing
                            End If
                        End If

                    Catch ex As Exception
                        WriteErrorLogFileXml("Source Data", MyTempDataTable.Rows(0)("SourceAlias").ToString, "APPLY LOG INTERVAL FOR PCS", "", "", "", ex.Message.ToString)

                    End Try

                End If
            End If


            ' "WCC" results are renamed to the names the pivot call uses and then pivoted with
            ' TagId as the column key.
            If MyTempDataTable.Rows(0)("TableType") = "WCC" Then
                If Not GetSourceDataTable Is Nothing Then

                    Try
                        GetSourceDataTable.Columns("TimeStamp").ColumnName = "LogDateTime"
                        ' VariantValue is used when present, and RealValue only otherwise. A
                        ' missing TimeStamp or ValueID column throws inside the Try and skips the
                        ' renames after it; the error is logged and the pivot still runs.
                        If GetSourceDataTable.Columns.Contains("VariantValue") = True Then
                            GetSourceDataTable.Columns("VariantValue").ColumnName = "TagValue"
                        ElseIf GetSourceDataTable.Columns.Contains("RealValue") = True Then
                            GetSourceDataTable.Columns("RealValue").ColumnName = "TagValue"
                        End If

                        GetSourceDataTable.Columns("ValueID").ColumnName = "TagId"
                    Catch ex As Exception
                        WriteErrorLogFile("Rename Col: - " & ex.Message)
                    End Try
                    GetSourceDataTable.AcceptChanges()
                    ' The negated TimeOffset is handed to Pivot as its third argument. Val turns
                    ' empty or non-numeric text into 0.
                    intTimeOffSet = -Val(MyTempDataTable.Rows(0)("TimeOffset"))
                    clsPivot = New Pivot(GetSourceDataTable, objBackGroundWorker, intTimeOffSet)
                    strProgress = strProgressSection & " Pivoting Data " & MyTempDataTable.Rows(0)("SourceType")
                    GetSourceDataTable = clsPivot.PivotData("LogDateTime", "TagValue", "TagId")

                End If
            End If
            ' The final sort looks for the column named by DateTimeCol and uses it only if the
            ' first row's value in that column reads as a date. On an error, the problem is logged
            ' and the table is returned unsorted.
            Try
                If (Not GetSourceDataTable Is Nothing) AndAlso GetSourceDataTable.Rows.Count > 0 Then
                    For indexLoop1 = 0 To GetSourceDataTable.Columns.Count - 1
                        If IsDate(GetSourceDataTable.Rows(0).Item(indexLoop1)) = True And MyTempDataTable.Rows(0)("DateTimeCol").ToString = GetSourceDataTable.Columns(indexLoop1).ColumnName.ToString Then
                            MyDataView = New DataView(GetSourceDataTable)
                            MyDataView.Sort = GetSourceDataTable.Columns(indexLoop1).ToString
                            GetSourceDataTable = MyDataView.ToTable()
                            Exit For
                        End If
                    Next
                End If
            Catch ex As Exception
                WriteErrorLogFile("TableDataTable(Sorting):- " & MyTempDataTable.Rows(0)("SourceType") & vbNewLine & ex.Message)
            End Try


        ElseIf MyTempDataTable.Rows(0)("SourceType").ToString = "OPC DA" Then

        ElseIf MyTempDataTable.Rows(0)("SourceType").ToString = "PROFICY HISTORIAN" Then
            ' The connect call returns a numeric handle in ihuHandel. A value of 0 or less means
            ' no connection, and the method ends with Nothing after logging.
            clsPROFICY_HISTORIAN = New clsPROFICY_HISTORIAN_API
            ihuHandel = clsPROFICY_HISTORIAN.ConnectPROFICY_HISTORIANServer(MyTempDataTable.Rows(0)("SourceServer").ToString, MyTempDataTable.Rows(0)("SourceUserName").ToString, MyTempDataTable.Rows(0)("SourcePassword").ToString, FuncEx:=OutEx)
            If OutEx IsNot Nothing Then
                WriteErrorLogFileXml("Source Data", "OPC_PROFICY_HISTORIAN", "Connecting To Server", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), "", "", OutEx.Message)
                OutEx = Nothing
            Else
                WriteErrorLogFileXml("Source Data", "OPC_PROFICY_HISTORIAN", "Connecting To Server", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), "", "", "")
            End If
            If ihuHandel <= 0 Then
                Exit Function
            End If
            ' An empty or "R" SourceAuthentication selects mode "R", and any other value selects
            ' "S". The code is passed on to ReadTagValue.
            If MyTempDataTable.Rows(0)("SourceAuthentication") & "" = String.Empty Or MyTempDataTable.Rows(0)("SourceAuthentication").ToString = "R" Then
                strTempString = "R"
            Else
                strTempString = "S"
            End If
            ' This source reads either the batch window for "BH" reports or the From/To window; it
            ' has no shift case.
            If Reports_DT.Rows(0)("ReportType") = "BH" Then
                GetSourceDataTable = clsPROFICY_HISTORIAN.ReadTagValue(MyTempDataTable, TranslateDateTime(ReportFormDataTable.Rows(0)("BatchStartTime")),
                TranslateDateTime(ReportFormDataTable.Rows(0)("BatchEndTime")), intLogInterval, ihuHandel, strTempString, objBackGroundWorker, FuncEx:=OutEx)


                If OutEx IsNot Nothing Then
                    ' The log entry stores the encrypted XML form of the source configuration,
                    ' plus the window and interval separated by "|".
                    WriteErrorLogFileXml("Source Data", "OPC_PROFICY_HISTORIAN", "Get Source DataTable", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), clsCryptography.Encrypt(GetXMLString(MyTempDataTable)), TranslateDateTime(ReportFormDataTable.Rows(0)("BatchStartTime")) & "|" & TranslateDateTime(ReportFormDataTable.Rows(0)("BatchEndTime")) & "|" & intLogInterval, OutEx.Message)
                    OutEx = Nothing
                Else
                    WriteErrorLogFileXml("Source Data", "OPC_PROFICY_HISTORIAN", "Get Source DataTable", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), clsCryptography.Encrypt(GetXMLString(MyTempDataTable)), TranslateDateTime(ReportFormDataTable.Rows(0)("BatchStartTime")) & "|" & TranslateDateTime(ReportFormDataTable.Rows(0)("BatchEndTime")) & "|" & intLogInterval, "")
                End If
            Else

                GetSourceDataTable = clsPROFICY_HISTORIAN.ReadTagValue(MyTempDataTable, TranslateDateTime(ReportFormDataTable.Rows(0)("FromDateTime")),
                TranslateDateTime(ReportFormDataTable.Rows(0)("ToDateTime")), intLogInterval, ihuHandel, strTempString, objBackGroundWorker, FuncEx:=OutEx)


                If OutEx IsNot Nothing Then
                    WriteErrorLogFileXml("Source Data", "OPC_PROFICY_HISTORIAN", "Get Source DataTable", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), clsCryptography.Encrypt(GetXMLString(MyTempDataTable)), TranslateDateTime(ReportFormDataTable.Rows(0)("FromDateTime")) & "|" & TranslateDateTime(ReportFormDataTable.Rows(0)("ToDateTime")) & "|" & intLogInterval, OutEx.Message)
                    OutEx = Nothing
                Else
                    WriteErrorLogFileXml("Source Data", "OPC_PROFICY_HISTORIAN", "Get Source DataTable", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), clsCryptography.Encrypt(GetXMLString(MyTempDataTable)), TranslateDateTime(ReportFormDataTable.Rows(0)("FromDateTime")) & "|" & TranslateDateTime(ReportFormDataTable.Rows(0)("ToDateTime")) & "|" & intLogInterval, "")
                End If
            End If

            If GetSourceDataTable IsNot Nothing Then
                ' Bad-quality handling and pivoting are applied only when RawData is "N".
                ' Otherwise the rows are returned in the long format from the read.
                If MyTempDataTable.Rows(0)("RawData") & "" = "N" Then

                    If strTempString <> "MT" Then
                        'ADD BAD QUALITY CHECK
                        If CInt(MyTempDataTable.Rows(0)("BadQuality")) > 0 Then
                            WriteErrorLogFileXml("Report Processing", "", "Bad Quality Data Started", "", "", TranslateDateTime(Now), "")
                            GetSourceDataTable = ManageBadQualityData(MyTempDataTable.Rows(0)("BadQuality"), MyTempDataTable.Rows(0)("BadQualityText").ToString, MyTempDataTable.Rows(0)("BadQualityValue").ToString, GetSourceDataTable)
                            WriteErrorLogFileXml("Report Processing", "", "Bad Quality Data Completed", "", "", TranslateDateTime(Now), "")
                        End If
                    End If

                    'Pivoting Data if the User Choose yes from MS ACCESS DATABASE
                    WriteErrorLogFileXml("Report Processing", "", "Pivot Data Started", "", "", TranslateDateTime(Now), "")
                    ' The row count before pivoting is kept so that the log can show both rows in
                    ' and rows out.
                    lngOPCRows = GetSourceDataTable.Rows.Count
                    clsPivot = New Pivot(GetSourceDataTable, objBackGroundWorker, , OutEx)
                    strProgress = strProgressSection & " Pivoting Data " & MyTempDataTable.Rows(0)("SourceType")
                    ' Here the value column is named Value, unlike the TagValue used by the OPC
                    ' HDA branch.
                    GetSourceDataTable = clsPivot.PivotData("LogDateTime", "Value", "TagConfigId")
                    If OutEx IsNot Nothing Then
                        WriteErrorLogFileXml("Source Data", "OPC_PROFICY_HISTORIAN", "Pivoting Data", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), "", lngOPCRows & " Rows Processed", OutEx.Message)
                        OutEx = Nothing
                    Else
                        WriteErrorLogFileXml("Source Data", "OPC_PROFICY_HISTORIAN", "Pivoting Data", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), "", lngOPCRows & " Rows Processed", "")
                    End If

                    WriteErrorLogFileXml("Source Data", "OPC_PROFICY_HISTORIAN", "Pivoted Data", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), "", GetSourceDataTable.Rows.Count & " Rows After Pivot.", "")
                End If
            End If
            WriteErrorLogFileXml("Report Processing", "", "Pivot Data Completed", "", "", TranslateDateTime(Now), "")
            strProgress = strProgressSection & " " & MyTempDataTable.Rows(0)("SourceType")

            ' The disconnect call takes the server name rather than the handle, and its outcome is
            ' logged and OutEx cleared.
            If ihuHandel > 0 Then
                clsPROFICY_HISTORIAN.DisConnectPROFICY_HISTORIANServer(MyTempDataTable.Rows(0)("SourceServer"), FuncEx:=OutEx)
                If OutEx IsNot Nothing Then
                    WriteErrorLogFileXml("Source Data", "OPC_PROFICY_HISTORIAN", "DisConnecting To Server", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), "", "", OutEx.Message)
                    OutEx = Nothing
                Else
                    WriteErrorLogFileXml("Source Data", "OPC_PROFICY_HISTORIAN", "DisConnecting To Server", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), "", "", "")
                End If
            End If
            Delay(1)
        ElseIf MyTempDataTable.Rows(0)("SourceType").ToString = "MS ACCESS" Then
            ' This branch builds its connection string from SourceId. It then reads either the
            ' expanded custom query or every row of DataTable, with no date filter or ordering
            ' applied here.
            strSQLConnectionString = GetAccessConnectionString(MyTempDataTable.Rows(0)("SourceId"), OutEx)
            If OutEx IsNot Nothing Then
                WriteErrorLogFileXml("Source Data", MyTempDataTable.Rows(0)("SourceAlias").ToString, "Get Source DataTable", clsCryptography.Encrypt(strSQLConnectionString), "", MyTempDataTable.Rows(0)("SourceId"), OutEx.Message)
                OutEx = Nothing
            Else
                WriteErrorLogFileXml("Source Data", MyTempDataTable.Rows(0)("SourceAlias").ToString, "Get Source DataTable", clsCryptography.Encrypt(strSQLConnectionString), "", MyTempDataTable.Rows(0)("SourceId"), "")
            End If
            strQuery = String.Empty
            If MyTempDataTable.Rows(0)("CustomQuery") & "" <> String.Empty Then
                strQuery = modReportFunctions.CustomQuery(MyTempDataTable.Rows(0)("CustomQuery"))
                WriteErrorLogFile(clsCryptography.Encrypt(strSQLConnectionString))
            Else
                strQuery = "Select * from " & MyTempDataTable.Rows(0)("DataTable") & ""
            End If
            ' Any read error is logged together with the encrypted query and then cleared.
            GetSourceDataTable = GetAccessDataTable(strQuery, strSQLConnectionString, FuncEx:=OutEx)
            If OutEx IsNot Nothing Then
                WriteErrorLogFileXml("Source Data", MyTempDataTable.Rows(0)("SourceAlias").ToString, "Get Source DataTable", clsCryptography.Encrypt(strSQLConnectionString), clsCryptography.Encrypt(strQuery), "", OutEx.Message)
                OutEx = Nothing
            Else
                WriteErrorLogFileXml("Source Data", MyTempDataTable.Rows(0)("SourceAlias").ToString, "Get Source DataTable", clsCryptography.Encrypt(strSQLConnectionString), clsCryptography.Encrypt(strQuery), "", "")
            End If
        ElseIf MyTempDataTable.Rows(0)("SourceType").ToString = "SQL LITE" Then
            ' The SQLite branch passes SourceServer as the database location to
            ' GetSQLiteDataTable. Like the branch above, it reads either the custom query or the
            ' whole table.
            strQuery = String.Empty
            If MyTempDataTable.Rows(0)("CustomQuery") & "" <> String.Empty Then
                strQuery = modReportFunctions.CustomQuery(MyTempDataTable.Rows(0)("CustomQuery"))
                WriteErrorLogFile(clsCryptography.Encrypt(strSQLConnectionString))
            Else
                strQuery = "Select * from " & MyTempDataTable.Rows(0)("DataTable") & ""
            End If
            GetSourceDataTable = GetSQLiteDataTable(strQuery, MyTempDataTable.Rows(0)("SourceServer") & "", OutEx:=OutEx)
            If OutEx IsNot Nothing Then
                WriteErrorLogFileXml("Source Data", MyTempDataTable.Rows(0)("SourceAlias").ToString, "Get Source DataTable", "", clsCryptography.Encrypt(strQuery), "", OutEx.Message)
                OutEx = Nothing
            Else

                WriteErrorLogFileXml("Source Data", MyTempDataTable.Rows(0)("SourceAlias").ToString, "Get Source DataTable", "", clsCryptography.Encrypt(strQuery), "", "")
            End If
        End If
    End Function

    ' The batch query builders start with a DateAdd select and hold no "SELECT LogDateTime" for
    ' the Replace, so they get RefDate from a select around them and keep LogDateTime as it is.
    Private Function AddRefDate(ByVal strSql As String, ByVal strLogDateTime As String, ByVal strRefDate As String) As String
        ' String.Replace changes every "SELECT LogDateTime" in the text, including ones inside
        ' subqueries. It also turns LogDateTime into formatted text, so the value can be compared
        ' with the CONVERT strings in the caller's outer WHERE.
        If strSql.Contains("SELECT LogDateTime") Then Return strSql.Replace("SELECT LogDateTime", strLogDateTime & strRefDate)
        ' The wrapper keeps every inner column and adds RefDate, so the caller's outer WHERE can
        ' read both LogDateTime and RefDate through the LT alias around this RT select.
        Return "SELECT *," & strRefDate & " FROM ( " & strSql & " ) RT"
    End Function
End Class
