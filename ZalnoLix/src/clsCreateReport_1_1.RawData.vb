' Reads the raw data for one report source into a DataTable and picks the reader by source type:
' OPC HDA, SQL or SQL_CSV, Proficy Historian, MS Access or SQLite. The source settings come from
' row 0 of the shared MyTempDataTable, the time window and shift or batch fields from row 0 of
' ReportFormDataTable, and the report type from row 0 of Reports_DT, so all three must be filled
' before the call. The historian readers return one row per tag and time, which is then reshaped
' (MKT, bad-quality handling) and pivoted. For SQL, a query is built from the table type and then
' wrapped with time-grid filters, cross-database unions and ordering; PCS and WCC results are
' renamed to LogDateTime, TagValue and TagId before pivoting. Most connect and read steps log
' through WriteErrorLogFileXml with server names, connection strings and queries passed through
' clsCryptography.Encrypt, and OutEx is set back to Nothing after each logged failure so the next
' step starts clean.
Option Explicit On

Imports System.Web
Imports System.Web.Script.Serialization
Imports IHUAPI_Class
Imports NPOI.SS.UserModel
Imports NPOI.XSSF.UserModel
Imports Opc
Imports Opc.Da
Imports Proficy.Historian.ClientAccess.API
Imports AldeBex_Functions
Imports AldeBex_Functions.Helper
Imports OpcNetApi
Imports OpcNetApi.Com
Imports ClosedXML.Excel
Imports ClosedXML
Imports ZalleBex
Imports Newtonsoft.Json
Imports System.Web.UI

Partial Public Class clsCreateReport_1_1
    ''' <summary>
    ''' Returns Nothing when the source type matches no branch, when the OPC HDA server or Proficy
    ''' connection fails, or when a reader returns nothing. strFromDT and strToDT are used only by
    ''' the PCS query. strSourceError is passed by reference into the OPC HDA reads only.
    ''' </summary>
    Private Function GetSourceRawDataTable(strSourceType As String, strFromDT As String, strToDT As String, Optional ByRef strSourceError As String = "") As DataTable
        Dim tblRawDatatable As DataTable = Nothing

        ' The OPC HDA client is created anew on each call, and its server connection is kept in
        ' the shared ObjOPCHDAServer so that later steps can disconnect it.
        If strSourceType = "OPC HDA" Then
            clsHDA = New clsOPCHDA
            ObjOPCHDAServer = clsHDA.ConnectOPCServer(MyTempDataTable.Rows(0)("SourceServer"), False)
            ' A failed connection leaves tblRawDatatable as Nothing, which is then returned.
            If ObjOPCHDAServer Is Nothing Then
            Else
                ' The window is chosen in a fixed order: report type BH uses the batch start and
                ' end, a non-empty ShiftId uses the shift times, and anything else uses
                ' FromDateTime and ToDateTime. Appending "" turns a DBNull ShiftId into an empty
                ' string so the comparison cannot throw.
                If (Reports_DT.Rows(0)("ReportType") = "BH") Then
                    tblRawDatatable = clsHDA.ReadTagValue(MyTempDataTable, TranslateDateTime(ReportFormDataTable.Rows(0)("BatchStartTime")), TranslateDateTime(ReportFormDataTable.Rows(0)("BatchEndTime")), 1, ObjOPCHDAServer, objBackGroundWorker, String.Empty, False, strSourceError, OutEx)
                    ' The log entry is written with the exception message on failure or with an
                    ' empty message on success, so every read leaves a trace of the encrypted
                    ' server, query and window.
                    If Not OutEx Is Nothing Then
                        WriteErrorLogFileXml("Source Data", "OPC HDA", "Get Source Raw DataTable", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), clsCryptography.Encrypt(strQuery), TranslateDateTime(ReportFormDataTable.Rows(0)("BatchStartTime")) & "," & TranslateDateTime(ReportFormDataTable.Rows(0)("BatchEndTime")), OutEx.Message)
                        OutEx = Nothing
                    Else
                        WriteErrorLogFileXml("Source Data", "OPC HDA", "Get Source Raw DataTable", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), clsCryptography.Encrypt(strQuery), TranslateDateTime(ReportFormDataTable.Rows(0)("BatchStartTime")) & "," & TranslateDateTime(ReportFormDataTable.Rows(0)("BatchEndTime")), String.Empty)
                    End If
                ElseIf (ReportFormDataTable.Rows(0)("ShiftId") & "" <> String.Empty) Then
                    tblRawDatatable = clsHDA.ReadTagValue(MyTempDataTable, TranslateDateTime(ReportFormDataTable.Rows(0)("ShiftStartTime")), TranslateDateTime(ReportFormDataTable.Rows(0)("ShiftEndTime")), 1, ObjOPCHDAServer, objBackGroundWorker, String.Empty, False, strSourceError, OutEx)
                    If Not OutEx Is Nothing Then
                        WriteErrorLogFileXml("Source Data", "OPC HDA", "Get Source Raw DataTable", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), clsCryptography.Encrypt(strQuery), TranslateDateTime(ReportFormDataTable.Rows(0)("ShiftStartTime")) & "," & TranslateDateTime(ReportFormDataTable.Rows(0)("ShiftEndTime")), OutEx.Message)
                        OutEx = Nothing
                    Else
                        WriteErrorLogFileXml("Source Data", "OPC HDA", "Get Source Raw DataTable", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), clsCryptography.Encrypt(strQuery), TranslateDateTime(ReportFormDataTable.Rows(0)("ShiftStartTime")) & "," & TranslateDateTime(ReportFormDataTable.Rows(0)("ShiftEndTime")), String.Empty)
                    End If
                Else
                    ' A SplitDataLimit above zero sends the whole From/To window through
                    ' GetSplitingData instead of a single ReadTagValue, and no log entry is
                    ' written on that path.
                    If (MyTempDataTable.Rows(0)("SplitDataLimit") > 0) Then
                        tblRawDatatable = GetSplitingData(TranslateDateTime(ReportFormDataTable.Rows(0)("FromDateTime")), TranslateDateTime(ReportFormDataTable.Rows(0)("ToDateTime")))
                    Else
                        tblRawDatatable = clsHDA.ReadTagValue(MyTempDataTable, TranslateDateTime(ReportFormDataTable.Rows(0)("FromDateTime")), TranslateDateTime(ReportFormDataTable.Rows(0)("ToDateTime")), 1, ObjOPCHDAServer, objBackGroundWorker, String.Empty, False, strSourceError, OutEx)
                        If Not OutEx Is Nothing Then
                            WriteErrorLogFileXml("Source Data", "OPC HDA", "Get Source Raw DataTable", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), clsCryptography.Encrypt(strQuery), TranslateDateTime(ReportFormDataTable.Rows(0)("FromDateTime")) & "," & TranslateDateTime(ReportFormDataTable.Rows(0)("ToDateTime")), OutEx.Message)
                            OutEx = Nothing
                        Else
                            WriteErrorLogFileXml("Source Data", "OPC HDA", "Get Source Raw DataTable", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), clsCryptography.Encrypt(strQuery), TranslateDateTime(ReportFormDataTable.Rows(0)("FromDateTime")) & "," & TranslateDateTime(ReportFormDataTable.Rows(0)("ToDateTime")), String.Empty)
                        End If
                    End If
                End If
                ' An empty result releases the server connection at once; the disconnect further
                ' down checks IsConnected again, so a second call is harmless.
                If tblRawDatatable Is Nothing Then

                    If ObjOPCHDAServer IsNot Nothing Then
                        If ObjOPCHDAServer.IsConnected = True Then
                            ObjOPCHDAServer.Disconnect()
                        End If
                    End If
                Else
                    Try
                        ' The end of the window is chosen by the same BH, shift, then From/To
                        ' order as the read above, so the last-record check compares against the
                        ' same boundary.
                        If (Reports_DT.Rows(0)("ReportType") = "BH") Then
                            strToDateTime = TranslateDateTime(ReportFormDataTable.Rows(0)("BatchEndTime"))
                        ElseIf (ReportFormDataTable.Rows(0)("ShiftId") & "" <> String.Empty) Then
                            strToDateTime = TranslateDateTime(ReportFormDataTable.Rows(0)("ShiftEndTime"))
                        Else
                            ' Other non-batch reports check against ToDateTime here.
                            strToDateTime = TranslateDateTime(ReportFormDataTable.Rows(0)("ToDateTime"))
                        End If

                        ' If the newest row is earlier than the window end, one extra second
                        ' starting at the end is read and appended. Example: end 10:00:00 and last
                        ' LogDateTime 09:59:59 give a DateDiff of -1, so 10:00:00 to 10:00:01 is
                        ' read and its rows are imported.
                        If DateDiff(DateInterval.Second, CDate(strToDateTime), CDate(tblRawDatatable.Rows(tblRawDatatable.Rows.Count - 1)("LogDateTime"))) < 0 Then
                            strFromDateTime = TranslateDateTime(strToDateTime)
                            strToDateTime = TranslateDateTime(DateAdd(DateInterval.Second, 1, CDate(strFromDateTime)))
                            ' This top-up uses the same tag list, server and background worker as
                            ' the main read; only the one-second window differs.
                            MyTemp3DataTable = clsHDA.ReadTagValue(MyTempDataTable, strFromDateTime, strToDateTime, 1, ObjOPCHDAServer, objBackGroundWorker, String.Empty, False, strSourceError, OutEx)
                            If Not OutEx Is Nothing Then
                                WriteErrorLogFileXml("Source Data", "OPC HDA", "Get Source Raw DataTable_last Record", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), clsCryptography.Encrypt(strQuery), TranslateDateTime(strFromDateTime) & "," & TranslateDateTime(strToDateTime), OutEx.Message)
                                OutEx = Nothing
                            Else
                                WriteErrorLogFileXml("Source Data", "OPC HDA", "Get Source DataTable_last Record", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), clsCryptography.Encrypt(strQuery), TranslateDateTime(strFromDateTime) & "," & TranslateDateTime(strToDateTime), String.Empty)
                            End If
                            If Not MyTemp3DataTable Is Nothing Then
                                ' ImportRow copies each row, including its values and row state,
                                ' into the main table, so the main table's schema must match the
                                ' one-second result.
                                For indexLoop1 = 0 To MyTemp3DataTable.Rows.Count - 1
                                    tblRawDatatable.ImportRow(MyTemp3DataTable.Rows(indexLoop1))
                                Next
                                ' AcceptChanges marks the imported rows as unchanged before the
                                ' table is passed on to the later reshaping steps.
                                tblRawDatatable.AcceptChanges()
                            End If
                        End If
                    Catch ex As Exception
                        ' A failure here is only logged, so the report still continues without the
                        ' final record.
                        WriteErrorLogFile("Checking Of last Record" & vbNewLine & ex.Message)
                    Finally

                        ' The temporary top-up table is disposed in Finally on both success and
                        ' failure, so the shared MyTemp3DataTable field never keeps an earlier
                        ' read.
                        If (Not MyTemp3DataTable Is Nothing) Then
                            MyTemp3DataTable.Dispose()
                            MyTemp3DataTable = Nothing
                        End If
                    End Try


                End If
                ' The MKT conversion runs before bad-quality handling and pivoting, so both of
                ' those steps see its output.
                If MyTempDataTable.Rows(0)("TableType").ToString = "MKT" Then
                    tblRawDatatable = GetMKTDataTable(tblRawDatatable)
                End If

                ' BadQuality is converted with CInt, so the config value must be numeric; zero
                ' skips the step.
                If CInt(MyTempDataTable.Rows(0)("BadQuality")) > 0 Then

                    tblRawDatatable = ManageBadQualityData(MyTempDataTable.Rows(0)("BadQuality"), MyTempDataTable.Rows(0)("BadQualityText").ToString, MyTempDataTable.Rows(0)("BadQualityValue").ToString, tblRawDatatable)
                End If

                ' The long table must carry LogDateTime, TagValue and TagConfigId columns for this
                ' pivot call. While it runs, the progress text names the pivot stage; the next
                ' step sets it back to the plain section text.
                clsPivot = New Pivot(tblRawDatatable, objBackGroundWorker)
                strProgress = strProgressSection & " Pivoting Data " & MyTempDataTable.Rows(0)("SourceType")
                tblRawDatatable = clsPivot.PivotData("LogDateTime", "TagValue", "TagConfigId")

                strProgress = strProgressSection & " " & MyTempDataTable.Rows(0)("SourceType")

                ' The OPC HDA server is disconnected only after the pivot, so the last-record
                ' top-up above can still use the open connection.
                If ObjOPCHDAServer IsNot Nothing Then
                    If ObjOPCHDAServer.IsConnected = True Then
                        ObjOPCHDAServer.Disconnect()
                    End If
                End If

                Delay(1)
            End If
        ElseIf strSourceType = "SQL" Or strSourceType = "SQL_CSV" Then
            ' The connection string is built from SourceId, and a failure is logged but does not
            ' stop the query from being built and run.
            strSQLConnectionString = GetSqlconnectionString(MyTempDataTable.Rows(0)("SourceId"), False, OutEx)
            If Not OutEx Is Nothing Then
                WriteErrorLogFileXml("Source Data", MyTempDataTable.Rows(0)("SourceAlias").ToString, "Get Source Raw DataTable", clsCryptography.Encrypt(strSQLConnectionString), String.Empty, MyTempDataTable.Rows(0)("SourceId"), OutEx.Message)
                OutEx = Nothing
            Else
                WriteErrorLogFileXml("Source Data", MyTempDataTable.Rows(0)("SourceAlias").ToString, "Get Source Raw DataTable", clsCryptography.Encrypt(strSQLConnectionString), String.Empty, MyTempDataTable.Rows(0)("SourceId"), String.Empty)
            End If

            '********* Add Csutom Query inplace of normal query (Attribute added in the connection)
            strQuery = String.Empty
            ' A custom query takes priority over every table type, and SQLWhereCaluse output is
            ' appended straight after it, so the custom text must end where that clause can
            ' follow.
            If MyTempDataTable.Rows(0)("CustomQuery") & "" <> String.Empty Then
                strQuery = CustomQuery(MyTempDataTable.Rows(0)("CustomQuery"))
                strQuery = strQuery & SQLWhereCaluse()
                WriteErrorLogFile(clsCryptography.Encrypt(strSQLConnectionString))
            ElseIf MyTempDataTable.Rows(0)("TableType") = "C" Then
                strQuery = ColumnTableSQlQuery()
            ElseIf MyTempDataTable.Rows(0)("TableType") = "R" Then
                strQuery = PivotTableSQlQuery()
            ElseIf MyTempDataTable.Rows(0)("TableType") = "B" Or (MyTempDataTable.Rows(0)("TableType") = "BR" And MyTempDataTable.Rows(0)("ReportSection") = "DS") Then
                strQuery = BatchDataTableSQlQuery()
            ElseIf MyTempDataTable.Rows(0)("TableType") = "WCC" Then
                strQuery = WinCCTableSQlQuery()
                ' The query is forced to a one-second timestep whatever the report's log interval.
                ' Example: with intLogInterval 60, "N'TIMESTEP=60," becomes "N'TIMESTEP=1,". If
                ' the builder's text differs, nothing is replaced.
                strQuery = strQuery.Replace("N'TIMESTEP=" & intLogInterval.ToString & ",", "N'TIMESTEP=1,")
            ElseIf MyTempDataTable.Rows(0)("TableType") = "PCS" Then
                ' PCS7TableSQlQuery reads its window from the batch columns of the form row, so
                ' these are swapped to the strFromDT and strToDT arguments only while the query is
                ' built, and then restored. The order matters: restoring before the build would
                ' query the batch window instead.
                strFromDateTime = ReportFormDataTable.Rows(0)("BatchStartTime").ToString
                strToDateTime = ReportFormDataTable.Rows(0)("BatchEndTime").ToString
                ReportFormDataTable.Rows(0)("BatchStartTime") = strFromDT
                ReportFormDataTable.Rows(0)("BatchEndTime") = strToDT
                strQuery = PCS7TableSQlQuery()
                ' As with WCC, the timestep parameter is rewritten to 1 second, but only where the
                ' exact "@Timestep = N'<interval>'" text appears.
                strQuery = strQuery.Replace("@Timestep = N'" & intLogInterval.ToString & "'", "@Timestep = N'1'")
                ReportFormDataTable.Rows(0)("BatchStartTime") = strFromDateTime
                ReportFormDataTable.Rows(0)("BatchEndTime") = strToDateTime
            ElseIf MyTempDataTable.Rows(0)("TableType") = "PCSA" Or MyTempDataTable.Rows(0)("TableType") = "PCSE" Then
                strQuery = PCS7_AlarmEvent_TableSQlQuery()
            ElseIf MyTempDataTable.Rows(0)("TableType") = "B" Or (MyTempDataTable.Rows(0)("TableType") = "BR" And MyTempDataTable.Rows(0)("ReportSection") <> "DS") Then
                strQuery = BatchTableSQlQuery()
            End If

            ' Time-grid wrapping applies only when the log interval type is S and the query was
            ' built here for a table type other than WCC, PCS, PCSA or PCSE; custom queries are
            ' never wrapped.
            If ReportFormDataTable.Rows(0)("LogIntervalType").ToString() = "S" _
               And MyTempDataTable.Rows(0)("CustomQuery") & "" = String.Empty And MyTempDataTable.Rows(0)("TableType") <> "WCC" _
               And MyTempDataTable.Rows(0)("TableType") <> "PCS" And MyTempDataTable.Rows(0)("TableType") <> "PCSA" _
               And MyTempDataTable.Rows(0)("TableType") <> "PCSE" Then
                ' Integer division then multiplication snaps each time to a grid of that many
                ' seconds counted from 1990-01-01. With 1 and 1, every whole-second row matches
                ' its own RefDate, so this layer mostly turns LogDateTime into a 'yyyy-MM-dd
                ' HH:mm:ss' string. With 5 instead, 10:00:07 would map to 10:00:05 and be dropped.
                ' A query without "SELECT LogDateTime" (the batch queries) gets RefDate from a
                ' select around it instead and keeps LogDateTime as it is.
                strQuery = "SELECT * FROM ( " & vbCrLf & AddRefDate(strQuery, "SELECT FORMAT ( LogDateTime, 'yyyy-MM-dd HH:mm:ss' ) LogDateTime,", "FORMAT ( DATEADD(SECOND,(DATEDIFF(SECOND, '1990-01-01T00:00:00', CONVERT(CHAR(19), LogDateTime,20)) /1  ) * 1,'1990-01-01T00:00:00'), 'yyyy-MM-dd HH:mm:ss' ) As RefDate ") & " ) LT WHERE CONVERT(CHAR(19), LogDateTime,20) = RefDate"
                ' FromDateTime is written with InvariantCulture and milliseconds so the SQL
                ' literal does not depend on the machine's date format.
                Dim strRefFromDateTime As String = CDate(ReportFormDataTable.Rows(0)("FromDateTime")).ToString("yyyy-MM-ddTHH:mm:ss.fff", System.Globalization.CultureInfo.InvariantCulture)
                ' The second wrap keeps rows whose time, cut to whole seconds, equals FromDateTime
                ' plus a whole number of seconds. Example: with a from-time of 10:00:00.000, a row
                ' at 10:00:07.250 becomes 10:00:07 on both sides and is kept.
                strQuery = "SELECT * FROM ( " & vbCrLf & strQuery & " ) LT  WHERE CAST(CONVERT(CHAR(19), CONVERT(VARCHAR(23),LOGDATETIME,121),20) AS datetime) = DATEADD(SECOND,(DATEDIFF(SECOND, '" & strRefFromDateTime & "', LOGDATETIME) /1) * 1,'" & strRefFromDateTime & "')"
            End If
            ' The reset matters because strTempString is shared and is used below to decide
            ' whether a UNION ALL is appended.
            strTempString = String.Empty

            ' A PollSimilarDB of 0 turns on polling: every ONLINE database on the server that has
            ' a user table ('U') named DataTable is found, so that the same query can be run
            ' against each of them.
            If (MyTempDataTable.Rows(0)("PollSimilarDB") = 0) Then
                strTempString = "SELECT name FROM   sys.databases WHERE  CASE WHEN state_desc = 'ONLINE' " & vbCrLf & _
                "                        THEN OBJECT_ID(QUOTENAME(name) + '.[dbo].[" & MyTempDataTable.Rows(0)("DataTable") & "]', 'U') END IS NOT NULL"

                MyTemp1DataTable = GetSQLDataTable(strTempString, strSQLConnectionString, False, Nothing)
                strTempString = String.Empty
                If Not MyTemp1DataTable Is Nothing Then
                    If MyTemp1DataTable.Rows.Count > 0 Then
                        For indexLoop1 = 0 To MyTemp1DataTable.Rows.Count - 1
                            ' The configured source database is skipped because the base query
                            ' already reads it through the connection.
                            If MyTemp1DataTable.Rows(indexLoop1)("name") = MyTempDataTable.Rows(0)("SourceDataBase") Then
                                Continue For
                            End If

                            ' Each other database gets a copy of the query in which the table name
                            ' is replaced by a three-part name. The bracket collapse handles a
                            ' name that was already bracketed. Example: "[Log1]" becomes
                            ' "[[B].dbo.[Log1]]" and is then cut back to "[B].dbo.[Log1]".
                            strTempString1 = "[" & MyTemp1DataTable.Rows(indexLoop1)("name") & "]" & ".dbo.[" & MyTempDataTable.Rows(0)("DataTable") & "]"
                            If strTempString <> String.Empty Then strTempString = strTempString & " UNION ALL " & vbCrLf
                            strTempString = strTempString & strQuery.Replace(MyTempDataTable.Rows(0)("DataTable"), strTempString1)
                            strTempString = strTempString.Replace("[[", "[")
                            strTempString = strTempString.Replace("]]", "]")
                        Next
                    End If
                End If
            End If

            ' The copies are joined after the original query with UNION ALL, so duplicate rows
            ' across databases are kept.
            If Not strTempString = String.Empty Then strQuery = strQuery & vbCrLf & " UNION ALL " & strTempString

            ' Ordering is added only when DateTimeCol is set. Built queries are ordered by
            ' LogDateTime, while a custom query is wrapped as MT and ordered by DateTimeCol.
            If MyTempDataTable.Rows(0)("DateTimeCol") & "" <> String.Empty And MyTempDataTable.Rows(0)("CustomQuery") & "" = String.Empty Then
                strQuery = strQuery & " Order By LogDateTime"
            ElseIf MyTempDataTable.Rows(0)("DateTimeCol") & "" <> String.Empty And MyTempDataTable.Rows(0)("CustomQuery") & "" <> String.Empty Then
                ' The "ORDER BY" check looks at the whole query text without regard to case, so an
                ' ORDER BY anywhere, even inside a subquery, stops the outer ordering from being
                ' added.
                If strQuery.ToUpper.Contains("ORDER BY") = False Then
                    strQuery = "SELECT * FROM (" & vbCrLf & strQuery & vbCrLf & " ) MT"
                    strQuery = strQuery & " ORDER BY " & MyTempDataTable.Rows(0)("DateTimeCol") & ""

                End If
            End If
            ' A PCS query can return several result sets, so it is read as a DataSet. The first
            ' table is copied and the rest are merged in; Merge appends their rows and adds any
            ' columns the first table lacks.
            If MyTempDataTable.Rows(0)("TableType") = "PCS" Then
                '*** Execute each SP in seperate dataset
                MyTempDataSet = GetSQLDataSet(strQuery, strSQLConnectionString, OutEx)
                If Not MyTempDataSet Is Nothing Then
                    If MyTempDataSet.Tables.Count > 0 Then
                        For tableIndex As Integer = 0 To MyTempDataSet.Tables.Count - 1
                            If tableIndex = 0 Then
                                tblRawDatatable = MyTempDataSet.Tables(tableIndex).Copy
                            Else
                                tblRawDatatable.Merge(MyTempDataSet.Tables(tableIndex))
                            End If
                        Next
                        tblRawDatatable.AcceptChanges()

                    End If
                End If
            Else
                ' Every other table type is read as a single result set.
                tblRawDatatable = GetSQLDataTable(strQuery, strSQLConnectionString, False, OutEx)

            End If

            ' This entry logs the final query text, after all wrapping, unions and ordering have
            ' been added.
            If Not OutEx Is Nothing Then
                WriteErrorLogFileXml("Source Data", MyTempDataTable.Rows(0)("SourceAlias").ToString, "Get Source DataTable", clsCryptography.Encrypt(strSQLConnectionString), clsCryptography.Encrypt(strQuery), String.Empty, OutEx.Message)
                OutEx = Nothing
            Else
                WriteErrorLogFileXml("Source Data", MyTempDataTable.Rows(0)("SourceAlias").ToString, "Get Source DataTable", clsCryptography.Encrypt(strSQLConnectionString), clsCryptography.Encrypt(strQuery), String.Empty, String.Empty)
            End If
            If MyTempDataTable.Rows(0)("TableType") = "PCS" Then
                '*** Update TagName (TagConfigId)
                If tblRawDatatable IsNot Nothing Then
                    Try
                        '*** pcs tags name and sourcedb tag name is different 
                        '*** ( Update TagConfigId in Place of Tag Name )
                        tblRawDatatable.AsEnumerable().ToList().ForEach(Sub(row) row.Item("TagName") = row.Item("TagName").ToString.Replace("SYSTEMARCHIVE\", String.Empty).Replace("SystemArchive\", String.Empty))
                        tblRawDatatable.AcceptChanges()

                        '*** Assigin Tag name Id (TagConfigId)
                        Dim dicTagConfig As New Dictionary(Of String, Object)
                        For Each row As DataRow In tblRawDatatable.Rows
                            Dim strTag As String = row.Item("TagName").ToString
                            If Not dicTagConfig.ContainsKey(strTag) Then
                                Dim tagRow As DataRow = MyTempDataTable.AsEnumerable().FirstOrDefault(Function(t) t.Item("TagPath").ToString.IndexOf(strTag, StringComparison.OrdinalIgnoreCase) >= 0)
                                dicTagConfig(strTag) = If(tagRow Is Nothing, Nothing, tagRow.Item("TagConfigId"))
                            End If
                            ' Tags with no matching config row keep their cleaned name instead of
                            ' a TagConfigId.
                            If dicTagConfig(strTag) IsNot Nothing Then row.Item("TagName") = dicTagConfig(strTag)
                        Next

                        tblRawDatatable.AcceptChanges()

                    Catch ex As Exception
                        WriteErrorLogFileXml("Source Data", MyTempDataTable.Rows(0)("SourceAlias").ToString, "UPDATE TAGCONFIG ID FOR PCS " & strQuery.ToString, String.Empty, String.Empty, String.Empty, ex.Message.ToString)
                    End Try

                    Try
                        ' The renames give the PCS result the LogDateTime, TagValue and TagId
                        ' names that the pivot call uses. They share one Try, so a missing
                        ' TimeStamp column skips the remaining renames.
                        tblRawDatatable.Columns("TimeStamp").ColumnName = "LogDateTime"
                        If tblRawDatatable.Columns.Contains("ValueFloat") Then
                            tblRawDatatable.Columns("ValueFloat").ColumnName = "TagValue"
                        End If
                        tblRawDatatable.Columns("TagName").ColumnName = "TagId"
                    Catch ex As Exception
                        WriteErrorLogFile("Rename Col: - " & ex.Message)
                    End Try
                    tblRawDatatable.AcceptChanges()
                    ' Val returns 0 for a missing or non-numeric TimeOffset, and the value is
                    ' negated before it is passed to Pivot.
                    intTimeOffSet = -Val(MyTempDataTable.Rows(0)("TimeOffset"))
                    clsPivot = New Pivot(tblRawDatatable, objBackGroundWorker, intTimeOffSet)
                    strProgress = strProgressSection & " Pivoting Data " & MyTempDataTable.Rows(0)("SourceType")
                    ' The PCS pivot uses PivotData_BAK with Max as the aggregate and TagId as the
                    ' column field, unlike the other pivots in this method.
                    tblRawDatatable = clsPivot.PivotData_BAK("LogDateTime", "TagValue", AggregateFunction.Max, "TagId")
                End If
            End If
            ' PCS, PCSA and PCSE results are filtered in memory instead of in SQL: the
            ' SQLWhereCaluse text, with its square brackets removed, becomes a DataTable.Select
            ' expression.
            If MyTempDataTable.Rows(0)("TableType") = "PCS" Or MyTempDataTable.Rows(0)("TableType") = "PCSA" Or MyTempDataTable.Rows(0)("TableType") = "PCSE" Then
                '*** Add WHERE CLAUSE TO SELECT ONLY ONE RECORD PER TIME INTERVAL (BY USING INTTIME) FROM COPIED TABLE
                Try
                    If Not IsNothing(MyTempDataTable) Then
                        If MyTempDataTable.Rows.Count > 0 Then
                            strQuery = String.Empty
                            strQuery = SQLWhereCaluse()
                            If Not strQuery = String.Empty Then
                                ' The "T" column rename runs before the filter and the "A" rename
                                ' after it, so the filter expression is evaluated between the two.
                                tblRawDatatable = Rename_DataTable_ColumnName(tblRawDatatable, "T")
                                strQuery = strQuery.Replace("[", "").Replace("]", "")
                                ' When no row matches, an empty copy of the table is kept so the
                                ' "A" rename below still runs.
                                Dim filteredRows() As DataRow = tblRawDatatable.Select(strQuery)
                                ' CopyToDataTable throws on an empty row set, so an empty match
                                ' falls back to Clone.
                                If filteredRows.Length > 0 Then
                                    tblRawDatatable = filteredRows.CopyToDataTable()
                                Else
                                    tblRawDatatable = tblRawDatatable.Clone()
                                End If
                                tblRawDatatable = Rename_DataTable_ColumnName(tblRawDatatable, "A")
                                tblRawDatatable.AcceptChanges()
                            End If
                        End If
                    End If
                Catch ex As Exception
                    WriteErrorLogFileXml("Source Data", MyTempDataTable.Rows(0)("SourceAlias").ToString, "ADD TABLE WHERE CLAUSE FOR PCS " & strQuery.ToString, String.Empty, String.Empty, String.Empty, ex.Message.ToString)
                End Try
                '*** Add Time Offset

                Try
                    ' TimeOffSet is added in minutes ("n"). Example: 330 moves 08:00 to 13:30, and
                    ' a negative value moves times back. PCS rows use LogDateTime because of the
                    ' rename above, while PCSA and PCSE use Timestamp.
                    If Not tblRawDatatable Is Nothing AndAlso tblRawDatatable.Rows.Count > 0 Then

                        If MyTempDataTable.Rows(0)("TableType") = "PCS" Then
                            ' CInt on a non-numeric TimeOffSet throws at the first row; the
                            ' exception is logged and no times are shifted.
                            tblRawDatatable.AsEnumerable().ToList().ForEach(Sub(row) row.Item("LogDateTime") = DateAdd("n", CInt(MyTempDataTable.Rows(0)("TimeOffSet").ToString), TranslateDateTime(row.Item("LogDateTime"))))
                        Else
                            tblRawDatatable.AsEnumerable().ToList().ForEach(Sub(row) row.Item("Timestamp") = DateAdd("n", CInt(MyTempDataTable.Rows(0)("TimeOffSet").ToString), TranslateDateTime(row.Item("Timestamp"))))
                        End If

                        tblRawDatatable.AcceptChanges()
                    End If
                Catch ex As Exception
                    WriteErrorLogFileXml("Source Data", MyTempDataTable.Rows(0)("SourceAlias").ToString, "ADD TIME OFFSET FOR PCS", String.Empty, String.Empty, String.Empty, ex.Message.ToString)
                End Try
            End If
            ' WCC results are renamed in the same way as PCS: VariantValue is preferred over
            ' RealValue as TagValue, and ValueID becomes TagId, before pivoting with the negated
            ' TimeOffset.
            If MyTempDataTable.Rows(0)("TableType") = "WCC" Then
                If Not tblRawDatatable Is Nothing Then
                    Try
                        tblRawDatatable.Columns("TimeStamp").ColumnName = "LogDateTime"
                        If tblRawDatatable.Columns.Contains("VariantValue") Then
                            tblRawDatatable.Columns("VariantValue").ColumnName = "TagValue"
                        ElseIf tblRawDatatable.Columns.Contains("RealValue") Then
                            tblRawDatatable.Columns("RealValue").ColumnName = "TagValue"
                        End If
                        tblRawDatatable.Columns("ValueID").ColumnName = "TagId"
                    Catch ex As Exception
                        WriteErrorLogFile("Rename Col: - " & ex.Message)
                    End Try
                    tblRawDatatable.AcceptChanges()
                    intTimeOffSet = -Val(MyTempDataTable.Rows(0)("TimeOffset"))
                    clsPivot = New Pivot(tblRawDatatable, objBackGroundWorker, intTimeOffSet)
                    strProgress = strProgressSection & " Pivoting Data " & MyTempDataTable.Rows(0)("SourceType")
                    tblRawDatatable = clsPivot.PivotData("LogDateTime", "TagValue", "TagId")
                End If
            End If
            Try
                ' The table is sorted by the first column whose name equals DateTimeCol and whose
                ' first-row value passes IsDate. A DataView sort on text still gives time order
                ' for the 'yyyy-MM-dd HH:mm:ss' strings built above, because that format sorts the
                ' same way.
                If Not tblRawDatatable Is Nothing AndAlso tblRawDatatable.Rows.Count > 0 Then
                    For indexLoop1 = 0 To tblRawDatatable.Columns.Count - 1
                        If IsDate(tblRawDatatable.Rows(0).Item(indexLoop1)) And (MyTempDataTable.Rows(0)("DateTimeCol").ToString = tblRawDatatable.Columns.Item(indexLoop1).ColumnName.ToString) Then
                            MyDataView = New DataView(tblRawDatatable)
                            MyDataView.Sort = tblRawDatatable.Columns.Item(indexLoop1).ToString
                            ' ToTable returns a new sorted table that replaces the unsorted one;
                            ' the loop then stops at the first match.
                            tblRawDatatable = MyDataView.ToTable
                            Exit For
                        End If
                    Next
                End If
            Catch ex As Exception
                WriteErrorLogFile("TableDataTable(Sorting):- " & MyTempDataTable.Rows(0)("SourceType") & vbCrLf & ex.Message)
            End Try

        ElseIf strSourceType = "OPC DA" Then

        ElseIf strSourceType = "PROFICY HISTORIAN" Then
            clsPROFICY_HISTORIAN = New clsPROFICY_HISTORIAN_API
            ' The Proficy connection returns a handle, and only a handle greater than 0 is treated
            ' as connected; otherwise nothing is read and Nothing is returned.
            ihuHandel = clsPROFICY_HISTORIAN.ConnectPROFICY_HISTORIANServer(MyTempDataTable.Rows(0)("SourceServer").ToString, MyTempDataTable.Rows(0)("SourceUserName").ToString, MyTempDataTable.Rows(0)("SourcePassword").ToString, False, OutEx)
            If Not OutEx Is Nothing Then
                WriteErrorLogFileXml("Source Data", "OPC_PROFICY_HISTORIAN", "Connecting To Server", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), String.Empty, String.Empty, OutEx.Message)
                OutEx = Nothing
            Else
                WriteErrorLogFileXml("Source Data", "OPC_PROFICY_HISTORIAN", "Connecting To Server", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), String.Empty, String.Empty, String.Empty)
            End If
            If ihuHandel > 0 Then

                ' An empty or "R" SourceAuthentication gives mode "R" and any other value gives
                ' "S". The mode is passed to every ReadTagValue call below.
                If MyTempDataTable.Rows(0)("SourceAuthentication") & "" = String.Empty Or MyTempDataTable.Rows(0)("SourceAuthentication").ToString = "R" Then
                    strTempString = "R"
                Else
                    strTempString = "S"
                End If

                ' Unlike OPC HDA, only report type BH changes the window here; shift reports use
                ' FromDateTime and ToDateTime.
                If (Reports_DT.Rows(0)("ReportType") = "BH") Then
                    tblRawDatatable = clsPROFICY_HISTORIAN.ReadTagValue(MyTempDataTable, TranslateDateTime(ReportFormDataTable.Rows(0)("BatchStartTime")), TranslateDateTime(ReportFormDataTable.Rows(0)("BatchEndTime")), 1, ihuHandel, strTempString, objBackGroundWorker, False, OutEx)
                    If Not OutEx Is Nothing Then
                        WriteErrorLogFileXml("Source Data", "OPC_PROFICY_HISTORIAN", "Get Source DataTable", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), clsCryptography.Encrypt(GetXMLString(MyTempDataTable)), TranslateDateTime(ReportFormDataTable.Rows(0)("BatchStartTime")) & "|" & TranslateDateTime(ReportFormDataTable.Rows(0)("BatchEndTime")) & "|" & 1, OutEx.Message)
                        OutEx = Nothing
                    Else
                        WriteErrorLogFileXml("Source Data", "OPC_PROFICY_HISTORIAN", "Get Source DataTable", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), clsCryptography.Encrypt(GetXMLString(MyTempDataTable)), TranslateDateTime(ReportFormDataTable.Rows(0)("BatchStartTime")) & "|" & TranslateDateTime(ReportFormDataTable.Rows(0)("BatchEndTime")) & "|" & 1, String.Empty)
                    End If
                Else
                    tblRawDatatable = clsPROFICY_HISTORIAN.ReadTagValue(MyTempDataTable, TranslateDateTime(ReportFormDataTable.Rows(0)("FromDateTime")), TranslateDateTime(ReportFormDataTable.Rows(0)("ToDateTime")), 1, ihuHandel, strTempString, objBackGroundWorker, False, OutEx)
                    If Not OutEx Is Nothing Then
                        WriteErrorLogFileXml("Source Data", "OPC_PROFICY_HISTORIAN", "Get Source DataTable", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), clsCryptography.Encrypt(GetXMLString(MyTempDataTable)), TranslateDateTime(ReportFormDataTable.Rows(0)("FromDateTime")) & "|" & TranslateDateTime(ReportFormDataTable.Rows(0)("ToDateTime")) & "|" & 1, OutEx.Message)
                        OutEx = Nothing
                    Else
                        WriteErrorLogFileXml("Source Data", "OPC_PROFICY_HISTORIAN", "Get Source DataTable", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), clsCryptography.Encrypt(GetXMLString(MyTempDataTable)), TranslateDateTime(ReportFormDataTable.Rows(0)("FromDateTime")) & "|" & TranslateDateTime(ReportFormDataTable.Rows(0)("ToDateTime")) & "|" & 1, String.Empty)
                    End If
                End If
                ' Only when RawData is "N" are bad-quality handling and the pivot applied; any
                ' other value returns the long one-row-per-reading table unchanged.
                If Not tblRawDatatable Is Nothing AndAlso MyTempDataTable.Rows(0)("RawData") & "" = "N" Then
                    If CInt(MyTempDataTable.Rows(0)("BadQuality")) > 0 Then
                        WriteErrorLogFileXml("Report Processing", String.Empty, "Bad Quality Data Started", String.Empty, String.Empty, TranslateDateTime(Now), String.Empty)
                        tblRawDatatable = ManageBadQualityData(MyTempDataTable.Rows(0)("BadQuality"), MyTempDataTable.Rows(0)("BadQualityText").ToString, MyTempDataTable.Rows(0)("BadQualityValue").ToString, tblRawDatatable)
                        WriteErrorLogFileXml("Report Processing", String.Empty, "Bad Quality Data Completed", String.Empty, String.Empty, TranslateDateTime(Now), String.Empty)
                    End If

                    WriteErrorLogFileXml("Report Processing", String.Empty, "Pivot Data Started", String.Empty, String.Empty, TranslateDateTime(Now), String.Empty)
                    ' The row count is taken before the pivot so that the log can show both input
                    ' rows and rows after the pivot.
                    lngOPCRows = tblRawDatatable.Rows.Count
                    clsPivot = New Pivot(tblRawDatatable, objBackGroundWorker, , OutEx)
                    strProgress = strProgressSection & " Pivoting Data " & MyTempDataTable.Rows(0)("SourceType")
                    ' Proficy results hold their reading in a Value column, so the pivot uses
                    ' "Value" where OPC HDA uses "TagValue".
                    tblRawDatatable = clsPivot.PivotData("LogDateTime", "Value", "TagConfigId")
                    If Not OutEx Is Nothing Then
                        WriteErrorLogFileXml("Source Data", "OPC_PROFICY_HISTORIAN", "Pivoting Data", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), String.Empty, lngOPCRows & " Rows Processed", OutEx.Message)
                        OutEx = Nothing
                    Else
                        WriteErrorLogFileXml("Source Data", "OPC_PROFICY_HISTORIAN", "Pivoting Data", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), String.Empty, lngOPCRows & " Rows Processed", String.Empty)
                    End If
                    WriteErrorLogFileXml("Source Data", "OPC_PROFICY_HISTORIAN", "Pivoted Data", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), String.Empty, tblRawDatatable.Rows.Count & " Rows After Pivot.", String.Empty)
                End If
                ' The completed entry and the progress reset run even when the pivot was skipped.
                WriteErrorLogFileXml("Report Processing", String.Empty, "Pivot Data Completed", String.Empty, String.Empty, TranslateDateTime(Now), String.Empty)
                strProgress = strProgressSection & " " & MyTempDataTable.Rows(0)("SourceType")

                If ihuHandel > 0 Then
                    ' The disconnect is guarded by the same handle check as the read, so a failed
                    ' connection never reaches it.
                    clsPROFICY_HISTORIAN.DisConnectPROFICY_HISTORIANServer(MyTempDataTable.Rows(0)("SourceServer"), False, OutEx)
                    If Not OutEx Is Nothing Then
                        WriteErrorLogFileXml("Source Data", "OPC_PROFICY_HISTORIAN", "DisConnecting To Server", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), String.Empty, String.Empty, OutEx.Message)
                        OutEx = Nothing
                    Else
                        WriteErrorLogFileXml("Source Data", "OPC_PROFICY_HISTORIAN", "DisConnecting To Server", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), String.Empty, String.Empty, String.Empty)
                    End If
                End If
                Delay(1)
            End If
        ElseIf strSourceType = "MS ACCESS" Then
            ' Access uses its own connection-string builder, and the result is logged just as in
            ' the SQL branch.
            strSQLConnectionString = GetAccessConnectionString(MyTempDataTable.Rows(0)("SourceId"), OutEx)
            If Not OutEx Is Nothing Then
                WriteErrorLogFileXml("Source Data", MyTempDataTable.Rows(0)("SourceAlias").ToString, "Get Source DataTable", clsCryptography.Encrypt(strSQLConnectionString), String.Empty, MyTempDataTable.Rows(0)("SourceId"), OutEx.Message)
                OutEx = Nothing
            Else
                WriteErrorLogFileXml("Source Data", MyTempDataTable.Rows(0)("SourceAlias").ToString, "Get Source DataTable", clsCryptography.Encrypt(strSQLConnectionString), String.Empty, MyTempDataTable.Rows(0)("SourceId"), String.Empty)
            End If
            strQuery = String.Empty
            ' Unlike the SQL branch, nothing is appended to an Access custom query, and the
            ' default query reads the whole DataTable with no time filter.
            If MyTempDataTable.Rows(0)("CustomQuery") & "" <> String.Empty Then
                strQuery = CustomQuery(MyTempDataTable.Rows(0)("CustomQuery"))
                WriteErrorLogFile(clsCryptography.Encrypt(strSQLConnectionString))
            Else
                strQuery = "Select * from " & MyTempDataTable.Rows(0)("DataTable") & ""
            End If
            tblRawDatatable = GetAccessDataTable(strQuery, strSQLConnectionString, False, OutEx)
            If Not OutEx Is Nothing Then
                WriteErrorLogFileXml("Source Data", MyTempDataTable.Rows(0)("SourceAlias").ToString, "Get Source DataTable", clsCryptography.Encrypt(strSQLConnectionString), clsCryptography.Encrypt(strQuery), String.Empty, OutEx.Message)
                OutEx = Nothing
            Else
                WriteErrorLogFileXml("Source Data", MyTempDataTable.Rows(0)("SourceAlias").ToString, "Get Source DataTable", clsCryptography.Encrypt(strSQLConnectionString), clsCryptography.Encrypt(strQuery), String.Empty, String.Empty)
            End If
        ElseIf strSourceType = "SQL LITE" Then
            strQuery = String.Empty
            ' Query selection matches the Access branch: a custom query, or otherwise the whole
            ' DataTable.
            If MyTempDataTable.Rows(0)("CustomQuery") & "" <> String.Empty Then
                strQuery = CustomQuery(MyTempDataTable.Rows(0)("CustomQuery"))
                WriteErrorLogFile(clsCryptography.Encrypt(strSQLConnectionString))
            Else
                strQuery = "Select * from " & MyTempDataTable.Rows(0)("DataTable") & ""
            End If
            ' The SQLite read takes the database file (SourceServer) straight from the row; no
            ' connection string is built in this branch.
            tblRawDatatable = GetSQLiteDataTable(strQuery, MyTempDataTable.Rows(0)("SourceServer") & "", False, OutEx)
            If Not OutEx Is Nothing Then
                WriteErrorLogFileXml("Source Data", MyTempDataTable.Rows(0)("SourceAlias").ToString, "Get Source DataTable", String.Empty, clsCryptography.Encrypt(strQuery), String.Empty, OutEx.Message)
                OutEx = Nothing
            Else
                WriteErrorLogFileXml("Source Data", MyTempDataTable.Rows(0)("SourceAlias").ToString, "Get Source DataTable", String.Empty, clsCryptography.Encrypt(strQuery), String.Empty, String.Empty)
            End If

        End If

        ' Callers receive Nothing for the OPC DA branch, for an unknown source type and for any
        ' failed read, so the result must be checked before use.
        Return tblRawDatatable
    End Function

End Class
