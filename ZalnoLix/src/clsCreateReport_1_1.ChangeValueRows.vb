' Builds report tables from historian and SQL sources, adds rows where a tag's value changes, and
' writes each report table into an Excel worksheet. Insert_ChangeValue_Rows is the main path. It
' resolves the tag to watch through GetInputUnit_Productwise, matches column names through
' Rename_DataTable_ColumnName, fetches raw data between each pair of logged rows and merges the
' change rows in time order. GetEventSourceCustomDataTable reads event tags from Proficy Historian
' for the batch window and replaces bad-quality samples with later good ones. All of these share
' class-level tables (MyTempDataTable, MyTemp2DataTable to MyTemp5DataTable), strQuery, indexLoop
' and OutEx, so one method's work can overwrite or clear another's.
Imports System.Text.RegularExpressions
Imports System.Data.SqlClient
Imports Opc
Imports Opc.Da
Imports System.ComponentModel
Imports clsCopyTable = ZalnoLix.modDeclaration
Imports Newtonsoft.Json
Imports ClosedXML.Excel
Imports AldeBex_Functions

Partial Public Class clsCreateReport_1_1

    ''' <summary>
    ''' Expects MyTempDataTable to hold the event tag configuration rows, with row 0 giving the
    ''' source type, server and credentials. Returns Nothing unless the source is Proficy Historian,
    ''' the connection handle is positive and the read yields at least one good row.
    ''' </summary>
    Private Function GetEventSourceCustomDataTable(strSourceType As String, Optional ByRef strSourceError As String = "") As DataTable
        ' Stays Nothing on every early path. Exceptions are not thrown to the caller; they are
        ' stored in OutEx at the end.
        GetEventSourceCustomDataTable = Nothing

        Try
            'Get TagValue of Event Source Using Proficy Historian 
            If MyTempDataTable.Rows(0)("SourceType").ToString = "PROFICY HISTORIAN" Then
                'INITIALIZE OPC COMMUNICATION
                clsPROFICY_HISTORIAN = New clsPROFICY_HISTORIAN_API
                'CONNECT WITH SERVER
                ihuHandel = clsPROFICY_HISTORIAN.ConnectPROFICY_HISTORIANServer(MyTempDataTable.Rows(0)("SourceServer").ToString, MyTempDataTable.Rows(0)("SourceUserName").ToString, MyTempDataTable.Rows(0)("SourcePassword").ToString, False, OutEx)
                ' OutEx is shared, so it is logged and then reset, and a later check does not see
                ' this error again. Success is logged too, with an empty message.
                If OutEx IsNot Nothing Then
                    WriteErrorLogFileXml("Source Data", "OPC_PROFICY_HISTORIAN", "Connecting To Server(EventSource)", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), String.Empty, String.Empty, OutEx.Message)
                    OutEx = Nothing
                Else
                    WriteErrorLogFileXml("Source Data", "OPC_PROFICY_HISTORIAN", "Connecting To Server(EventSource)", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), String.Empty, String.Empty, String.Empty)
                End If
                'CONNECT WITH SERVER COMPLETE

                'GET DATA FROM HISTORIAN SERVER BASED ON TAGS FOR BATCH
                If ihuHandel > 0 Then
                    ' The same value is passed to every ReadTagValue call in this method,
                    ' including the per-tag re-reads below.
                    strTempString = "MR"
                    ' Reads every tag in MyTempDataTable from batch start to batch end at
                    ' intLogInterval.
                    MyTemp3DataTable = clsPROFICY_HISTORIAN.ReadTagValue(MyTempDataTable, TranslateDateTime(ReportFormDataTable.Rows(0)("BatchStartTime")), TranslateDateTime(ReportFormDataTable.Rows(0)("BatchEndTime")), intLogInterval, ihuHandel, strTempString, objBackGroundWorker, False, OutEx)
                    If OutEx IsNot Nothing Then
                        WriteErrorLogFileXml("Source Data", "OPC_PROFICY_HISTORIAN", "Get Event Source DataTable" & indexLoop.ToString, clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), clsCryptography.Encrypt(GetXMLString(MyTempDataTable)), TranslateDateTime(ReportFormDataTable.Rows(0)("BatchStartTime")) & "|" & TranslateDateTime(ReportFormDataTable.Rows(0)("BatchEndTime")) & "|" & intLogInterval, OutEx.Message)
                        OutEx = Nothing
                    Else
                        WriteErrorLogFileXml("Source Data", "OPC_PROFICY_HISTORIAN", "Get Event Source DataTable" & indexLoop.ToString, clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), clsCryptography.Encrypt(GetXMLString(MyTempDataTable)), TranslateDateTime(ReportFormDataTable.Rows(0)("BatchStartTime")) & "|" & TranslateDateTime(ReportFormDataTable.Rows(0)("BatchEndTime")) & "|" & intLogInterval, String.Empty)
                    End If

                    ' If the read failed or returned nothing, the result stays Nothing and the
                    ' connection is still closed below.
                    If MyTemp3DataTable IsNot Nothing AndAlso MyTemp3DataTable.Rows.Count > 0 Then
                        Try
                            ' Keeps rows whose Quality differs from BadQualityText.
                            ' CopyToDataTable throws when no row matches, so an all-bad read ends
                            ' in the empty Catch and the result stays Nothing.
                            GetEventSourceCustomDataTable = (From kk In MyTemp3DataTable.AsEnumerable
                                                             Where kk.Field(Of String)("Quality") <> MyTempDataTable.Rows(0)("BadQualityText").ToString
                                                             Select kk).CopyToDataTable

                            ' Replacement of bad samples runs only when the BadQuality setting is
                            ' above zero and at least one bad row exists.
                            If CInt(MyTempDataTable.Rows(0)("BadQuality")) > 0 Then
                                If (From kk In MyTemp3DataTable.AsEnumerable
                                    Where kk.Field(Of String)("Quality") = MyTempDataTable.Rows(0)("BadQualityText").ToString).Count > 0 Then
                                    If MyTemp2DataTable IsNot Nothing Then MyTemp2DataTable = Nothing
                                    MyTemp2DataTable = MyTempDataTable.Copy

                                    'get temp table based on bad quality
                                    If MyTemp4DataTable IsNot Nothing Then MyTemp4DataTable = Nothing
                                    MyTemp4DataTable = (From kk In MyTemp3DataTable.AsEnumerable
                                                        Where kk.Field(Of String)("Quality") = MyTempDataTable.Rows(0)("BadQualityText").ToString).CopyToDataTable

                                    If MyTemp4DataTable IsNot Nothing AndAlso MyTemp4DataTable.Rows.Count > 0 Then
                                        ''replace bad quality by last good value
                                        For Each dr As Object In MyTemp4DataTable.Rows
                                            indexLoop += 1

                                            ' MyTemp4DataTable's rows were copied out of
                                            ' MyTemp3DataTable, so clearing MyTemp3DataTable here
                                            ' does not affect the loop that is iterating
                                            ' MyTemp4DataTable.
                                            If MyTemp3DataTable IsNot Nothing Then MyTemp3DataTable.Rows.Clear() Else MyTemp3DataTable = MyTemp4DataTable.Clone
                                            MyTemp3DataTable.ImportRow(dr)

                                            ' Narrows the configuration to the bad row's
                                            ' TagConfigId, so the re-read below fetches only that
                                            ' tag.
                                            MyTempDataTable = (From kk In MyTemp2DataTable.AsEnumerable
                                                              Where kk.Field(Of Int32)("TagConfigId") = CInt(dr("TagConfigId"))).CopyToDataTable

                                            If MyTempDataTable IsNot Nothing AndAlso MyTempDataTable.Rows.Count > 0 Then
                                                Dim strStart As String = TranslateDateTime(dr("LogDateTime").ToString)
                                                ' indexLoop was just incremented, so the loop always
                                                ' starts. It stops on a good row (indexLoop set to
                                                ' 0), when the read does not advance, or when the
                                                ' read is empty. Example: a bad row at 10:00; the
                                                ' read returns rows from 10:05, none good, so the
                                                ' next read starts at 10:05; if that read again
                                                ' starts at 10:05, the loop exits with no
                                                ' replacement.
                                                While indexLoop > 0
                                                    ' The re-read runs from strStart to batch end for
                                                    ' this one tag, and its first good returned row is
                                                    ' used.
                                                    MyTemp3DataTable = clsPROFICY_HISTORIAN.ReadTagValue(MyTempDataTable, strStart, TranslateDateTime(ReportFormDataTable.Rows(0)("BatchEndTime")), intLogInterval, ihuHandel, strTempString, objBackGroundWorker, False, OutEx)

                                                    If OutEx IsNot Nothing Then
                                                        WriteErrorLogFileXml("Source Data", "OPC_PROFICY_HISTORIAN", "Get Event Source DataTable " & MyTempDataTable.Rows(0)("TagPath").ToString, clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), clsCryptography.Encrypt(GetXMLString(MyTempDataTable)), strStart, OutEx.Message)
                                                        OutEx = Nothing
                                                    Else
                                                        WriteErrorLogFileXml("Source Data", "OPC_PROFICY_HISTORIAN", "Get Event Source DataTable " & MyTempDataTable.Rows(0)("TagPath").ToString, clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), clsCryptography.Encrypt(GetXMLString(MyTempDataTable)), strStart, String.Empty)
                                                    End If

                                                    If MyTemp3DataTable IsNot Nothing AndAlso MyTemp3DataTable.Rows.Count > 0 Then
                                                        Dim drGood As DataRow = MyTemp3DataTable.AsEnumerable.FirstOrDefault(Function(kk) kk("Quality").ToString.ToUpper = "OPCGOOD")
                                                        If drGood IsNot Nothing Then
                                                            GetEventSourceCustomDataTable.ImportRow(drGood)
                                                            indexLoop = 0
                                                        ElseIf IsDate(MyTemp3DataTable.Rows(0)("LogDateTime")) AndAlso CDate(MyTemp3DataTable.Rows(0)("LogDateTime")) > CDate(strStart) Then
                                                            ' No good row yet: go on from the first
                                                            ' returned row's time.
                                                            strStart = TranslateDateTime(MyTemp3DataTable.Rows(0)("LogDateTime").ToString)
                                                        Else
                                                            ' The read did not move past strStart.
                                                            Exit While
                                                        End If
                                                    Else
                                                        ' An empty re-read is logged as "Data Not Found!"
                                                        ' and the bad row gets no replacement.
                                                        WriteErrorLogFileXml("Source Data", "OPC_PROFICY_HISTORIAN", "Get Event Source DataTable " & MyTempDataTable.Rows(0)("TagPath").ToString, clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), clsCryptography.Encrypt(GetXMLString(MyTempDataTable)), strStart, "Data Not Found!")
                                                        Exit While
                                                    End If
                                                End While
                                            End If
                                        Next
                                    End If
                                End If
                            End If
                        Catch
                        End Try
                    End If
                    ' Marks the imported rows as unchanged.
                    If GetEventSourceCustomDataTable IsNot Nothing Then GetEventSourceCustomDataTable.AcceptChanges()

                    If MyTemp2DataTable IsNot Nothing Then MyTemp2DataTable = Nothing
                    If MyTemp3DataTable IsNot Nothing Then MyTemp3DataTable = Nothing
                    If MyTemp4DataTable IsNot Nothing Then MyTemp4DataTable = Nothing

                    ' By this point MyTempDataTable may hold only the last re-read tag's row. Its
                    ' SourceServer comes from the same configuration copy, so the disconnect
                    ' targets the same server.
                    If ihuHandel > 0 Then
                        clsPROFICY_HISTORIAN.DisConnectPROFICY_HISTORIANServer(MyTempDataTable.Rows(0)("SourceServer"), False, OutEx)
                        If OutEx IsNot Nothing Then
                            WriteErrorLogFileXml("Source Data", "OPC_PROFICY_HISTORIAN", "DisConnecting To Server", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), String.Empty, String.Empty, OutEx.Message)
                            OutEx = Nothing
                        Else
                            WriteErrorLogFileXml("Source Data", "OPC_PROFICY_HISTORIAN", "DisConnecting To Server", clsCryptography.Encrypt(MyTempDataTable.Rows(0)("SourceServer").ToString), String.Empty, String.Empty, String.Empty)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any part of the result already built is still returned; the caller must check OutEx.
            OutEx = ex
        End Try
    End Function

    ''' <summary>
    ''' For each row of MyReports_Tables, builds the table's data, optionally replaces it with
    ''' custom function output, and passes it to CreateRows with the loop index. Returns the same
    ''' worksheet it was given when there are no report tables.
    ''' </summary>
    Private Function ReportSectionTables_XLS(ByVal ReportId As Integer, ByVal worksheet As IXLWorksheet, ByVal clsCreateXLReport As clsCreateXLReport) As IXLWorksheet
        'Process the report with compoments
        If MyReports_Tables Is Nothing Then Return worksheet

        For intloop = 0 To MyReports_Tables.Rows.Count - 1
            'Process and get data for table
            MyTableDataTable = TableDataTable(MyReports_Tables.Rows(intloop)("TableId"), MyReports_Tables.Rows(intloop)("TableType"))

            ' Progress text is updated once per report table, before that table is written.
            strProgressSection = "PROCESSING DATA FOR:  - " & strReportSection
            UpdateProgressBar(-1, 100, objBackGroundWorker)

            ' A failure in one table is swallowed, so the remaining tables are still written.
            Try
                ' Case-insensitive substring match, so any CustomFunction containing this name
                ' uses the Velledex_Pelroren_Batch output in place of the table data.
                If MyReports_Tables.Rows(intloop)("CustomFunction").ToString.ToUpper.Contains("VELLEDEX_PELROREN_BATCH") Then
                    ' A new instance is created for every matching table, and it receives that
                    ' row's CustomFunction_Parameter and the whole MySourceDataSet.
                    objclsVelledex_Pelroren_87432494 = New clsVelledex_Pelroren_87432494
                    MyTableDataTable = objclsVelledex_Pelroren_87432494.Velledex_Pelroren_Batch(MyReports_Tables.Rows(intloop)("CustomFunction_Parameter"), MySourceDataSet)
                End If

                'CREATE EXCELSHEET STRUCTURE FOR EACH CELL DATA
                worksheet = clsCreateXLReport.CreateRows(intloop, MyTableDataTable, strReportSection, worksheet)
            Catch ex As Exception
            End Try
        Next

        Return worksheet
    End Function

    ''' <summary>
    ''' Renames columns in place on dt and returns a copy. Column 0 is skipped; it is the timestamp
    ''' column that callers read as dr(0). Example: "[12]" becomes "TId_12" with "T", and "TId_12"
    ''' becomes "[12]" with "A". Any other rename type returns an unchanged copy.
    ''' </summary>
    Private Function Rename_DataTable_ColumnName(dt As DataTable, strRenameType As String) As DataTable
        Rename_DataTable_ColumnName = Nothing
        Try
            If strRenameType = "T" Then
                For intclm = 1 To dt.Columns.Count - 1
                    dt.Columns(intclm).ColumnName = "TId_" & dt.Columns(intclm).ColumnName.Replace("[", String.Empty).Replace("]", String.Empty).ToString
                Next
            ElseIf strRenameType = "A" Then
                For intclm = 1 To dt.Columns.Count - 1
                    dt.Columns(intclm).ColumnName = dt.Columns(intclm).ColumnName.Replace("TId_", "[") & "]".ToString
                Next
            End If
        Catch ex As Exception
        Finally
            ' Runs even if a rename throws, for example DataTable's duplicate-name error, so the
            ' caller gets the columns renamed up to that point.
            Rename_DataTable_ColumnName = dt.Copy
        End Try

        Return Rename_DataTable_ColumnName
    End Function

    ''' <summary>
    ''' Returns dtTableData plus inserted rows where the watched column changes between consecutive
    ''' logged rows, sorted by LogDateTime. strCustomPara has the form "SourceId,TagConfigId", or
    ''' several such entries joined by "|". Every early exit returns a copy of dtTableData through
    ''' the Finally block.
    ''' </summary>
    Private Function Insert_ChangeValue_Rows(lngTableId As Long, dtTableData As DataTable, strCustomPara As String) As DataTable
        Insert_ChangeValue_Rows = Nothing
        Dim strValue As String, lngCrntRow As Long = 0, lngTotalValueChangeRow As Long, strColumn As String = String.Empty
        Try
            Dim ArrayValue As String() = strCustomPara.Split("|")
            ' With several "|" entries, the first one that has configured tags for the report's
            ' unit and product is used. If none does, the empty result makes the Select below
            ' fail, which is logged, and the input copy is returned.
            If ArrayValue.Length > 1 Then
                strCustomPara = GetInputUnit_Productwise(ArrayValue)
            End If

            ' strQuery is a shared field and is overwritten by other methods.
            strQuery = "TableId=" & lngTableId & " AND SourceId=" & strCustomPara.Split(",")(0).ToString
            If Reports_Tag_DataTable.Select(strQuery).Count <= 0 Then
                Exit Function
            End If
            MyTempDataTable = Reports_Tag_DataTable.Select(strQuery).CopyToDataTable

            If MyTempDataTable Is Nothing OrElse MyTempDataTable.Rows.Count <= 0 Then
                Exit Function
            End If

            If dtTableData Is Nothing OrElse dtTableData.Rows.Count <= 0 Then
                Exit Function
            End If

            ' For OPC HDA, Proficy Historian, and SQL WCC or PCS tables, the watched column is
            ' addressed by its TId_ name. SQL tables with a CustomQuery are returned unchanged.
            If MyTempDataTable.Rows(0)("SourceType").ToString = "OPC HDA" Or MyTempDataTable.Rows(0)("SourceType").ToString = "PROFICY HISTORIAN" Then
                ' The TId_ form is a plain identifier that the raw rows below are renamed to as well.
                dtTableData = Rename_DataTable_ColumnName(dtTableData, "T")
                strColumn = "TId_" & strCustomPara.Split(",")(1).ToString
            ElseIf MyTempDataTable.Rows(0)("SourceType").ToString = "SQL" AndAlso MyTempDataTable.Rows(0)("CustomQuery").ToString <> String.Empty Then
                '[20160819]
                Exit Function
            ElseIf MyTempDataTable.Rows(0)("SourceType").ToString = "SQL" AndAlso (MyTempDataTable.Rows(0)("TableType").ToString = "WCC" Or MyTempDataTable.Rows(0)("TableType").ToString.Contains("PCS")) Then
                dtTableData = Rename_DataTable_ColumnName(dtTableData, "T")
                strColumn = "TId_" & strCustomPara.Split(",")(1).ToString
            End If
            ' For other sources, the column is found by TagPath, then TagName, then the TId_ name.
            ' If no configuration row matches, FirstOrDefault gives Nothing, the lookup throws and
            ' "COLUMN NOT FOUND" is logged. The empty column name then fails in the loop, and the
            ' outer Catch ends in the input copy being returned.
            If strColumn = String.Empty Then
                Try
                    strColumn = MyTempDataTable.Select("TagConfigId=" & strCustomPara.Split(",")(1).ToString).FirstOrDefault()("TagPath").ToString
                    If dtTableData.Columns.Contains(strColumn) = False Then
                        strColumn = MyTempDataTable.Select("TagConfigId=" & strCustomPara.Split(",")(1).ToString).FirstOrDefault()("TagName").ToString
                        If dtTableData.Columns.Contains(strColumn) = False Then
                            strColumn = "TId_" & strCustomPara.Split(",")(1).ToString
                        End If
                    End If
                Catch
                    WriteErrorLogFileXml("Report Processing", String.Empty, "Inserting Change Value(Column Name)", String.Empty, String.Empty, TranslateDateTime(Now), "COLUMN NOT FOUND")
                End Try
            End If

            'START CHANGE VALUE ROW INSERT
            'get first value change row entry
            MyTemp5DataTable = New DataTable
            ' Clone copies only the schema, so MyTemp5DataTable starts empty and collects the
            ' merged rows.
            MyTemp5DataTable = dtTableData.Clone

            ' Each logged row is copied as-is. The raw data between its time and the next row's
            ' time is then scanned for value changes. The last row has no following window and is
            ' only copied.
            For Each dr As Object In dtTableData.Rows
                MyTemp5DataTable.ImportRow(dr)

                ' After the increment, lngCrntRow is the index of the next logged row, whose
                ' column 0 time closes the raw-data window.
                If lngCrntRow <> dtTableData.Rows.Count - 1 Then

                    lngCrntRow = lngCrntRow + 1
                    ' The running value starts at this logged row's value and is compared by
                    ' string form.
                    strValue = dr(strColumn).ToString

                    If MyTemp4DataTable IsNot Nothing Then MyTemp4DataTable = Nothing

                    ' SQL PCS sources first try the cached "SourceId_RAW" table, filtered on
                    ' LogDateTime inclusive at both ends. If no rows match, CopyToDataTable throws
                    ' and the Catch fetches the window through GetSourceRawDataTable.
                    If MyTempDataTable.Rows(0)("SourceType").ToString = "SQL" AndAlso MyTempDataTable.Rows(0)("TableType").ToString = "PCS" Then
                        Try
                            If MySourceDataSet.Tables.Contains(MyTempDataTable.Rows(0)("SourceId").ToString & "_RAW") Then
                                MyTemp4DataTable = MySourceDataSet.Tables(MyTempDataTable.Rows(0)("SourceId").ToString & "_RAW").Select("LogDateTime>='" & TranslateDateTime(dr(0).ToString) & "' AND LogDateTime<='" & TranslateDateTime(dtTableData.Rows(lngCrntRow)(0).ToString) & "'").CopyToDataTable
                            Else
                                'GET TEMP DATATABLE IN NESCESSARY
                                MyTemp4DataTable = GetSourceRawDataTable(MyTempDataTable.Rows(0)("SourceType").ToString, TranslateDateTime(dr(0).ToString), TranslateDateTime(dtTableData.Rows(lngCrntRow)(0).ToString))
                            End If
                        Catch ex As Exception
                            'GET TEMP DATATABLE IN NESCESSARY
                            MyTemp4DataTable = GetSourceRawDataTable(MyTempDataTable.Rows(0)("SourceType").ToString, TranslateDateTime(dr(0).ToString), TranslateDateTime(dtTableData.Rows(lngCrntRow)(0).ToString))
                        End Try
                    Else
                        'GET TEMP DATATABLE IN NESCESSARY
                        MyTemp4DataTable = GetSourceRawDataTable(MyTempDataTable.Rows(0)("SourceType").ToString, TranslateDateTime(dr(0).ToString), TranslateDateTime(dtTableData.Rows(lngCrntRow)(0).ToString))
                    End If

                    ' Sorting ascending makes the change detection below follow time order.
                    If MyTemp4DataTable IsNot Nothing AndAlso MyTemp4DataTable.Rows.Count > 0 Then
                        MyTemp4DataTable.DefaultView.Sort = "LogDateTime ASC"
                        MyTemp4DataTable = MyTemp4DataTable.DefaultView.ToTable
                        MyTemp4DataTable.AcceptChanges()

                        ' Raw rows arrive with source column names, so they get the same TId_ form
                        ' that strColumn uses.
                        If strColumn.Contains("TId_") Then
                            MyTemp4DataTable = Rename_DataTable_ColumnName(MyTemp4DataTable, "T")
                        End If

                        'get collection of value change rows
                        lngTotalValueChangeRow = MyTemp4DataTable.AsEnumerable.Count(Function(r) r(strColumn).ToString <> strValue)
                        'Modify on 20160619
                        If lngTotalValueChangeRow > 0 Then
                            ' Example: a logged row at 10:00 with value 1, and raw rows 10:02=1,
                            ' 10:03=2, 10:05=2, 10:07=1. Only 10:03 and 10:07 are imported,
                            ' because strValue moves to each new value.
                            For Each dr1 As Object In MyTemp4DataTable.Rows
                                If strValue <> dr1(strColumn).ToString Then
                                    MyTemp5DataTable.ImportRow(dr1)
                                    strValue = dr1(strColumn).ToString
                                End If
                            Next
                        End If
                    End If
                End If
            Next

            If MyTempDataTable.Rows(0)("SourceType").ToString = "OPC HDA" Or MyTempDataTable.Rows(0)("SourceType").ToString = "PROFICY HISTORIAN" Then
                MyTemp5DataTable = Rename_DataTable_ColumnName(MyTemp5DataTable, "A")
            ElseIf MyTempDataTable.Rows(0)("SourceType").ToString = "SQL" AndAlso (MyTempDataTable.Rows(0)("TableType").ToString = "WCC" Or MyTempDataTable.Rows(0)("TableType").ToString.Contains("PCS")) Then
                MyTemp5DataTable = Rename_DataTable_ColumnName(MyTemp5DataTable, "A")
            End If
            ' The final sort interleaves the inserted change rows with the original logged rows by
            ' time.
            MyTemp5DataTable.DefaultView.Sort = "LogDateTime ASC"
            MyTemp5DataTable = MyTemp5DataTable.DefaultView.ToTable
            MyTemp5DataTable.AcceptChanges()

            ' A copy is returned because MyTemp5DataTable is disposed in the Finally block.
            Insert_ChangeValue_Rows = MyTemp5DataTable.Copy
        Catch ex As Exception
            ' Errors are logged and not rethrown; the Finally block then supplies the input copy.
            WriteErrorLogFileXml("Report Processing", String.Empty, "Inserting Change Value", String.Empty, String.Empty, TranslateDateTime(Now), ex.Message.ToString)
        Finally
            ' Covers every early exit and failure, so the caller gets Nothing only when
            ' dtTableData itself was Nothing.
            If Insert_ChangeValue_Rows Is Nothing AndAlso dtTableData IsNot Nothing Then Insert_ChangeValue_Rows = dtTableData.Copy

            If MyTemp2DataTable IsNot Nothing Then MyTemp2DataTable.Dispose()
            If MyTemp4DataTable IsNot Nothing Then MyTemp4DataTable.Dispose()
            If MyTemp5DataTable IsNot Nothing Then MyTemp5DataTable.Dispose()

            ' The cached raw table for this source is removed after each call, so later calls
            ' fetch raw data again. The Try covers early exits where MyTempDataTable is Nothing or
            ' has no rows.
            Try
                If MySourceDataSet.Tables.Contains(MyTempDataTable.Rows(0)("SourceId").ToString & "_RAW") Then
                    MySourceDataSet.Tables(MyTempDataTable.Rows(0)("SourceId").ToString & "_RAW").Dispose()
                    MySourceDataSet.Tables.Remove(MyTempDataTable.Rows(0)("SourceId").ToString & "_RAW")
                    MySourceDataSet.AcceptChanges()
                End If
            Catch
            End Try
        End Try
        Return Insert_ChangeValue_Rows
    End Function

    ''' <summary>
    ''' Returns the first entry whose ids match any configured tag for the current report, unit and
    ''' product in the SQLite configuration database, or an empty string if none match. Example: for
    ''' {"5,12", "5,14"}, if only TagConfigId 14 is configured, "5,14" is returned.
    ''' </summary>
    Private Function GetInputUnit_Productwise(strInputArray As String()) As String
        GetInputUnit_Productwise = String.Empty

        If MyTemp2DataTable IsNot Nothing Then MyTemp2DataTable = Nothing
        For intloop = 0 To strInputArray.Length - 1
            ' Only entries made of digits separated by commas, with optional spaces, reach the
            ' query. They are placed directly inside the In list, and any other entry is skipped.
            If strInputArray(intloop) Is Nothing OrElse Not Regex.IsMatch(strInputArray(intloop), "^\s*\d+(\s*,\s*\d+)*\s*$") Then Continue For
            strQuery = "Select UnitId, ProductId, TagConfigId FROM Reports_Tables_Cells_Controls_Tags WHERE UnitId=" & Val(ReportFormDataTable.Rows(0)("UnitId")) & " And ProductId=" & Val(ReportFormDataTable.Rows(0)("ProductId")) & " And ReportId=" & ReportFormDataTable.Rows(0)("ReportId") & " And TagConfigId In (" & strInputArray(intloop) & ")"
            MyTemp2DataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True)
            If MyTemp2DataTable.Rows.Count > 0 Then
                GetInputUnit_Productwise = strInputArray(intloop)
                Exit For
            End If
        Next
        ' MyTemp2DataTable is shared, so it is cleared before and after use. This leaves nothing
        ' for Insert_ChangeValue_Rows to dispose.
        If MyTemp2DataTable IsNot Nothing Then MyTemp2DataTable = Nothing

        Return GetInputUnit_Productwise
    End Function

End Class
