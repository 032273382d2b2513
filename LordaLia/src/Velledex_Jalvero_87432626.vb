' Runs as a one-shot scheduled job: the form reads one comma-separated argument, starts a
' background worker, and exits the application when the worker finishes. The worker first makes
' sure this year's SQL Server database and its ledger table exist. It then walks every tag whose
' source type is 'OPC HDA' in the SQLite configuration database and steps forward in 30-minute
' slots from the tag's last stored reading. For each slot it fetches source values through
' clsCreateReport_1_1, maps them through an optional per-tag lookup from an Excel workbook, and
' inserts rows with previous level, current level, credit, debit and balance. Fields such as
' strSQlConnectionString, strDBName and strQuery are shared and rewritten by several methods, so
' the order of calls decides which database a statement reaches. Each run ends with a daily backup
' once the configured time of day has passed, and each step writes to a dated XML log.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Math
Imports Microsoft.Win32.TaskScheduler
Imports System
Imports System.Configuration
Imports System.Data.SqlClient
Imports System.IO
Imports System.Xml
Imports System.Xml.XPath
Imports ZalnoLix.modDeclaration
Imports ZalnoLix.modSQL
Imports ZalnoLix.modSQLite
Imports ZalnoLix.clsCreateReport_1_1
Imports AldeBex_Functions.modGeneralFunctions
Imports ZalnoLix.modStructures
Imports ZalnoLix.clsCryptography
Imports ExcelDataReader
Imports ExcelDataReader.DataSetExtensions
Imports System.Dynamic
Imports System.Linq
Imports System.Runtime.InteropServices


''' <summary>
''' The class handles the form's Load event and uses tmrLoad and BackgroundWorker1 to carry out a
''' single pass of work, then ends the process.
''' </summary>
Public Class Velledex_Jalvero_87432626
    Dim strArgumentsParameter, strQuery, strLastScheduleExecDate As String
    Dim objBackgroundWorker As BackgroundWorker
    ''' <summary>
    ''' Parts of the command-line argument: index 0 is passed to GetSourceDataTable, index 1 selects
    ''' the Source_Config row by SourceId and index 2 selects the Reports row by ReportId. For
    ''' "7,3,12" the source is 3 and the report is 12.
    ''' </summary>
    Dim strArguments() As String
    ''' <summary>
    ''' SqlConfiguration_DT holds the Source_Config row loaded by CreateSqlStructure. Its SourceId
    ''' and DataTable columns name the server source and the ledger table for every later query.
    ''' </summary>
    Dim Reports_Schedule_DT, SqlConfiguration_DT, MyTemp_DT, MyTable_DT, MyCount_DT As DataTable
    Dim OutEx As Exception = Nothing
    Dim MySQLDataTable, MyTagTable As DataTable, TagConfiguration_DT As DataTable = Nothing, SourceDT As DataTable = Nothing
    Dim dblDiffAmount, dblCreditAmt, dblDebitAmt, dblBalanceAmt As Double
    Dim strError As String = String.Empty
    ''' <summary>
    ''' GetRawTagDetails holds the table last returned by GetSourceDataTable, and
    ''' GetCalibrationValue reads its cell values from this field.
    ''' </summary>
    Dim LastDatalog_DT As DataTable, GetRawTagDetails As DataTable = Nothing
    Dim strLastDatalog As String
    Dim IntDiff As Integer
    Dim strMasterConn As String
    Dim IntHoursDiff As Integer = 0
    Dim dblCurrentValue As Double
    ''' <summary>
    ''' True when the tag already has a stored reading, so each slot advances by 30 minutes. False
    ''' means a single slot that ends at the top of the current hour.
    ''' </summary>
    Dim blnStatus As Boolean = True
    ''' <summary>
    ''' Set only when CreateSqlStructure created the ledger table during this run. It gates the
    ''' carry-over of each tag's last balance from the previous year's database.
    ''' </summary>
    Dim blnflag As Boolean = False
    ''' <summary>
    ''' Year suffix of the database in use, taken from the clock after shifting it by OffSet months.
    ''' </summary>
    Dim strCurrentDBDate As String
    Dim strPreviousDBDate As String = String.Empty
    Dim strTempDateTime As String
    Dim Source_Config_DT As DataTable
    ''' <summary>
    ''' strFileName is the .bak path chosen by BackupDatabase, and DeleteSqlStructure checks it
    ''' after the call.
    ''' </summary>
    Dim strFileName, strDeleteFileName As String
    ''' <summary>
    ''' intLoop receives the result of the BACKUP statement, and 1 counts as success.
    ''' </summary>
    Dim intLoop As Integer
    Dim strCurrentDateTime As String
    Public clsCreateReport_1_1 As ZalnoLix.clsCreateReport_1_1
    Public MyDataTable As DataTable
    Public strDBName As String
    Public strYear As String
    Public MyTempDataTable As DataTable
    ''' <summary>
    ''' Bounds of the current 30-minute slot: the end is strToDateTIme and the start is one second
    ''' before it. InsertDataInSQL keeps only source rows stamped exactly at strToDateTIme.
    ''' </summary>
    Public strFromDateTime As String
    Public strToDateTIme As String
    Public strInsertQuery As String
    Public MyUnitName As DataTable
    Public MyTempTagTable As DataTable
    ''' <summary>
    ''' Workbook loaded from the CalibrationPath setting, with one table per sheet. A sheet named
    ''' after a tag (slashes written as spaces) maps rounded readings to replacement values.
    ''' </summary>
    Private Temp_DS As DataSet
    ''' <summary>
    ''' The sheet currently searched by GetCalibrationValue. The lookup overwrites it with the
    ''' filtered rows.
    ''' </summary>
    Private Temp_DT As DataTable
    Dim strCurrentValue As String
    Dim CurrentValue() As String
    Dim strTempValue As String

    Private Sub Velledex_Jalvero_87432626_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call UpdateScheduleLog("", "CSV SCHEDULE LOADED: " & TranslateDateTime(Now), "MIS_Schedule")

        Try
            ' Every open form, this one included, is minimized so the job runs without a visible
            ' window.
            For Each frm As Form In Application.OpenForms
                frm.WindowState = FormWindowState.Minimized
            Next
            ' Runs before the argument is read, so a new launch ends any other process of the same
            ' name that is still going.
            Call CheckForExistingInstance()
            strArgumentsParameter = Nothing
            ' Only the first command-line argument is used. Finding one also enables tmrLoad,
            ' which starts the work after the form has loaded.
            For Each item As String In My.Application.CommandLineArgs
                strArgumentsParameter = item.ToString
                tmrLoad.Enabled = True
                Exit For
            Next item
            ' With no argument, tmrLoad is never enabled and End stops the application
            ' immediately.
            If strArgumentsParameter Is Nothing Then
                Call UpdateScheduleLog("Velledex_Jalvero_87432626_Load", "REPORT SCHEDULE UNABLE TO FIND SCHEDULEID AS PARAMETER", "MIS_Schedule")
                End
            End If
        Catch Ex As Exception
        End Try
    End Sub
    Private Sub tmrLoad_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrLoad.Tick
        ' The timer is disabled first so the tick fires only once. The work then runs on the
        ' worker thread, and the completion handler exits the application.
        tmrLoad.Enabled = False
        Call UpdateScheduleLog("tmrLoad_Tick", "REPORT SCHEDULE ON: " & TranslateDateTime(Now) & " FOR:" & strArgumentsParameter, "MIS_Schedule")
        BackgroundWorker1.RunWorkerAsync()
    End Sub
    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' An empty argument leaves strArguments unset. The index reads in CreateSqlStructure and
        ' CollectOPCDataTable then throw and are caught inside those methods.
        If strArgumentsParameter <> String.Empty Then strArguments = strArgumentsParameter.Split(",")

        ' OffSet is a month count added to the clock before the year is taken. With OffSet 3, any
        ' clock time from October onward already yields next year's database name. The key must be
        ' present, because ToString on a missing setting throws.
        If ConfigurationManager.AppSettings.Item("OffSet").ToString() <> "0" Then
            strCurrentDBDate = DateTime.Now.AddMonths(ConfigurationManager.AppSettings.Item("OffSet")).Year.ToString()
            strDBName = "Velledex_Jalvero_" & strCurrentDBDate
        Else
            strCurrentDBDate = DateTime.Now.Year.ToString()
            strDBName = "Velledex_Jalvero_" & strCurrentDBDate
        End If

        ' Order matters: CreateSqlStructure loads SqlConfiguration_DT and may create the database
        ' and table that CollectOPCDataTable then reads and writes.
        Call CreateSqlStructure(strArguments, strCurrentDBDate, OutEx)
        If OutEx IsNot Nothing Then UpdateScheduleLog("CreateSqlStructure", "UNABLE TO GET SQL SOURCE DETAILS." & OutEx.ToString(), "MIS_Schedule")
        ' OutEx is passed ByRef. Errors from either step are logged, and the run continues.
        Call CollectOPCDataTable(strArguments, OutEx)
        If OutEx IsNot Nothing Then UpdateScheduleLog("CollectOPCDataTable", "UNABLE TO GET SOURCE/TAG DETAILS." & OutEx.ToString(), "MIS_Schedule")

        Try
            ' After all tags are processed, each file directly inside PdfReport under the startup
            ' path is deleted. A missing folder or a locked file ends the loop quietly.
            For Each strFile As String In Directory.GetFiles(Application.StartupPath & "\PdfReport\", "*.*", SearchOption.TopDirectoryOnly)
                Call File.Delete(strFile)
            Next
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Archives and then drops the database from three calendar years back, by the clock year
    ''' without OffSet: a run in year 2025 removes Velledex_Jalvero_2022. Called only right after a
    ''' new year table is created.
    ''' </summary>
    Public Sub DeleteSqlStructure()
        Try
            strPreviousDBDate = String.Empty
            strMasterConn = String.Empty
            ' This also leaves strDBName holding the old name; CollectOPCDataTable rebuilds it for
            ' each tag.
            strPreviousDBDate = DateTime.Now.AddYears(-3).Year.ToString()
            strDBName = "Velledex_Jalvero_" & strPreviousDBDate
            strQuery = String.Empty
            strQuery = "select count(*) as Exist from sysdatabases where name = '" & strDBName & "'"

            ' sysdatabases can be queried from any database, so the current connection string is
            ' enough for the existence check.
            MyTemp_DT = GetSQLDataTable(strQuery, strSQlConnectionString)
            If MyTemp_DT IsNot Nothing Then
                If Convert.ToInt64(MyTemp_DT.Rows(0)("Exist").ToString()) > 0 Then
                    ' Besides returning the master connection, this call sets the shared
                    ' strSQlConnectionString to it, and that is the connection the DROP below runs
                    ' on.
                    strMasterConn = GetSqlconnectionString_Temp(SqlConfiguration_DT.Rows(0)("SourceId"), "M", strDBName, False, OutEx)
                    ' intLoop and strFileName are reset so that the check below sees only what
                    ' BackupDatabase sets in this call. Mode Y writes to the ArchiveUpDBPath
                    ' folder.
                    intLoop = 0
                    strFileName = String.Empty
                    Call BackupDatabase(strMasterConn, strDBName, "Y")
                    ' The drop goes ahead when the backup returned 1 or when the archive file
                    ' already exists, for example one left by an earlier archive of the same name.
                    If intLoop <> 1 AndAlso Not File.Exists(strFileName) Then
                        UpdateScheduleLog("DeleteSqlStructure", "Unable To Archive Database " & strDBName, "MIS_Schedule")
                        Exit Sub
                    End If
                    strQuery = String.Empty
                    ' SINGLE_USER WITH ROLLBACK IMMEDIATE rolls back and disconnects other
                    ' sessions, so open connections do not block the DROP.
                    strQuery = "ALTER DATABASE " & strDBName & " SET SINGLE_USER WITH ROLLBACK IMMEDIATE;
                        Drop Database " & strDBName & ";"
                    ' A result other than 1 is only logged.
                    If UpdateSQLTabelQuery(strQuery, strSQlConnectionString, True) <> 1 Then
                        UpdateScheduleLog("DeleteSqlStructure", "Unable To Delete Database " & strDBName, "MIS_Schedule")
                    End If

                End If
            End If
        Catch ex As Exception
            ' Failures are logged here and never reach CreateSqlStructure.
            UpdateScheduleLog("DeleteSqlStructure", "Unable To Delete Database " & ex.ToString(), "MIS_Schedule")
        Finally


        End Try

    End Sub
    ''' <summary>
    ''' Main pass: for each OPC HDA tag, it finds the last stored reading, carries a balance over
    ''' from last year when the table is new, fills each missed 30-minute slot from the source, and
    ''' finally takes the daily backup. Failures come back through OutEx or go to the schedule log.
    ''' </summary>
    Private Function CollectOPCDataTable(ByVal strArguments As String(), Optional ByRef OutEx As Exception = Nothing) As DataTable
        ' Row count returned by the carry-over insert; zero means nothing was inserted.
        Dim intSpecificTimeComp As Long = 0
        Try
            Try
                ' strArguments(2) must parse as an integer. If the lookup fails it is logged, and
                ' Reports_DT keeps whatever it held before.
                Reports_DT = GetSQLiteDataTable("Select * FROM Reports where ReportId=" & Convert.ToInt64(strArguments(2)).ToString(), strConfigDBName, True)
            Catch ex As Exception
                UpdateScheduleLog("GetRawTagDetails/Reports_DT", ex.ToString(), "MIS_Schedule")
            End Try

            strQuery = String.Empty
            ' The left join adds the Source_Config columns, but the WHERE on SC.SourceType keeps
            ' only tags with an 'OPC HDA' source, so tags without a source row drop out as well.
            strQuery = "Select SC.SourceType, * from Tag_Configuration TG Left Join Source_Config SC On TG.SourceId = SC.SourceId Where SC.SourceType='OPC HDA'"
            MyTempDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True)

            Try
                ' A missing or unreadable workbook leaves Temp_DS as Nothing, and
                ' GetCalibrationValue then passes raw values through unchanged.
                Temp_DS = ExcelToDataSet(ConfigurationManager.AppSettings("CalibrationPath"))
            Catch ex As Exception
                UpdateScheduleLog("CollectOPCDataTable", "ExcelToDataSet Failed:-" & ex.Message, "MIS_Schedule")
            End Try

            UpdateScheduleLog("Total Tags:", MyTempDataTable.Rows.Count.ToString(), "MIS_Schedule")
            If MyTempDataTable IsNot Nothing Then
                If MyTempDataTable.Rows.Count <> 0 Then
                    For i = 0 To MyTempDataTable.Rows.Count - 1


                        strQuery = String.Empty
                        LastDatalog_DT = New DataTable
                        ' The connection is rebuilt for each tag because the previous-year lookup
                        ' and the inserts below repoint the shared strDBName and
                        ' strSQlConnectionString.
                        strDBName = "Velledex_Jalvero_" & strCurrentDBDate
                        strSQlConnectionString = GetSqlconnectionString_Temp(SqlConfiguration_DT.Rows(0)("SourceId"), "", strDBName, False, OutEx)

                        ' Top 1 ordered by LogDateTime descending gives the tag's newest stored
                        ' reading. Quotes in the tag name are doubled for the SQL literal.
                        strQuery = "Select Top 1 *  from Velledex_Jalvero_87432626 Where TagName='" & MyTempDataTable.Rows(i)("TagName").ToString().Replace("'", "''") & "' Order By LogDateTime Desc "
                        LastDatalog_DT = GetSQLDataTable(strQuery, strSQlConnectionString)

                        If LastDatalog_DT IsNot Nothing Then
                            ' The tag has no reading in this year's database, so its last reading
                            ' is looked up in the previous year's database.
                            If LastDatalog_DT.Rows.Count = 0 Then

                                strQuery = String.Empty
                                ' Arithmetic binds tighter than &, so a current year of 2025 gives
                                ' Velledex_Jalvero_2024.
                                strDBName = "Velledex_Jalvero_" & Convert.ToInt64(strCurrentDBDate) - 1
                                Try
                                    strQuery = "select count(*) as Exist from sysdatabases where name = '" & strDBName & "'"
                                    ' This call also points strSQlConnectionString at master, so
                                    ' the existence query on the next line runs there.
                                    strMasterConn = GetSqlconnectionString_Temp(SqlConfiguration_DT.Rows(0)("SourceId"), "M", strDBName, False, OutEx)
                                    MyTemp_DT = GetSQLDataTable(strQuery, strSQlConnectionString)
                                Catch Ex As Exception
                                    UpdateScheduleLog("CollectOPCDataTable", "Previous Year" & Ex.ToString(), "MIS_Schedule")
                                End Try
                                If MyTemp_DT IsNot Nothing Then
                                    ' A count above zero means last year's database exists, and
                                    ' the tag's newest row is read from it.
                                    If Convert.ToInt64(MyTemp_DT.Rows(0)("Exist").ToString()) > 0 Then
                                        strSQlConnectionString = GetSqlconnectionString_Temp(SqlConfiguration_DT.Rows(0)("SourceId"), "", strDBName, False, OutEx)
                                        strQuery = String.Empty
                                        strQuery = "Select Top 1 *  from Velledex_Jalvero_87432626 Where TagName='" & MyTempDataTable.Rows(i)("TagName").ToString().Replace("'", "''") & "' Order By LogDateTime Desc "
                                        LastDatalog_DT = GetSQLDataTable(strQuery, strSQlConnectionString)
                                        ' The carry-over happens only in a run that just created
                                        ' this year's table (blnflag), and only when last year
                                        ' holds a reading for the tag.
                                        If blnflag = True AndAlso LastDatalog_DT IsNot Nothing AndAlso LastDatalog_DT.Rows.Count > 0 Then

                                            strYear = String.Empty
                                            ' The last reading's year is shifted by OffSet in the
                                            ' same way as strCurrentDBDate. If it already falls in
                                            ' the current database year, nothing is copied.
                                            strYear = Convert.ToDateTime(LastDatalog_DT.Rows(0)("LogDateTime")).AddMonths(Convert.ToInt32(ConfigurationManager.AppSettings.Item("OffSet"))).Year.ToString()
                                            If strYear <> strCurrentDBDate Then

                                                strInsertQuery = String.Empty
                                                ' GetInsertQuery reads column names through
                                                ' strSQlConnectionString, which still points at last
                                                ' year's database here. Both databases share the
                                                ' Create_Table layout.
                                                strInsertQuery = GetInsertQuery(SqlConfiguration_DT.Rows(0)("DataTable").ToString())
                                                If strInsertQuery <> String.Empty Then strInsertQuery = strInsertQuery & " Values ("
                                                ' The loop starts at index 2 to skip RecordId and
                                                ' CreatedDate, so the values line up with the column
                                                ' list from GetInsertQuery. The opening row keeps
                                                ' the old LogDateTime, TagGroup, TagName and
                                                ' Balance, sets PreviousLevel to that Balance, and
                                                ' zeroes the other levels. A last balance of 125.40
                                                ' gives 125.40, 0.00, 0.00, 0.00, 125.40.
                                                For j = 2 To LastDatalog_DT.Columns.Count - 1
                                                    If LastDatalog_DT.Columns(j).ColumnName.ToUpper = "PREVIOUSLEVEL" Then
                                                        strInsertQuery = strInsertQuery & ",'" & LastDatalog_DT.Rows(0)("Balance").ToString() & "'"

                                                    ElseIf LastDatalog_DT.Columns(j).ColumnName.ToUpper = "CURRENTLEVEL" Then
                                                        strInsertQuery = strInsertQuery & ",'" & "0.00" & "'"

                                                    ElseIf LastDatalog_DT.Columns(j).ColumnName.ToUpper = "CREDIT" Then
                                                        strInsertQuery = strInsertQuery & ",'" & "0.00" & "'"

                                                    ElseIf LastDatalog_DT.Columns(j).ColumnName.ToUpper = "DEBIT" Then
                                                        strInsertQuery = strInsertQuery & ",'" & "0.00" & "'"

                                                    ElseIf LastDatalog_DT.Columns(j).ColumnName.ToUpper = "LOGDATETIME" Then
                                                        ' LogDateTime is the first value in the list, so it
                                                        ' is the only one written without a leading comma.
                                                        strInsertQuery = strInsertQuery & "'" & LastDatalog_DT.Rows(0)("LogDateTime").ToString() & "'"
                                                    Else

                                                        strInsertQuery = strInsertQuery & ",'" & LastDatalog_DT.Rows(0)(j).ToString().Replace("'", "''") & "'"

                                                    End If
                                                Next j


                                                strInsertQuery = strInsertQuery & " )"
                                                strDBName = String.Empty
                                                strSQlConnectionString = String.Empty
                                                ' Switches back to the current year's database
                                                ' before inserting the opening row.
                                                strDBName = "Velledex_Jalvero_" & strCurrentDBDate
                                                strSQlConnectionString = GetSqlconnectionString_Temp(SqlConfiguration_DT.Rows(0)("SourceId"), "", strDBName, False, OutEx)


                                                intSpecificTimeComp = InsertSQLRecordQuery(strInsertQuery, strSQlConnectionString, True)

                                                ' A zero count from the insert is reported through
                                                ' OutEx, and the tag is still processed below.
                                                If intSpecificTimeComp = 0 Then
                                                    OutEx = New Exception("UNABLE TO INSERT RECORD.")
                                                End If

                                            End If
                                        End If
                                    End If
                                End If
                            End If

                        End If


                        ' All configuration rows with this tag's name become the tag list handed
                        ' to the report object.
                        MyTempTagTable = MyTempDataTable.Select("TagName = '" & MyTempDataTable.Rows(i)("TagName").ToString().Replace("'", "''") & "'").CopyToDataTable()

                        UpdateScheduleLog("Process Data", "For Tag " & MyTempDataTable.Rows(i)("TagName").ToString(), "MIS_Schedule")

                        If Not LastDatalog_DT Is Nothing Then
                            If LastDatalog_DT.Rows.Count > 0 Then
                                ' Counts whole 30-minute slots since the last reading. A last
                                ' reading at 10:00 and a clock of 11:45 give 105 minutes,
                                ' truncated to 3 slots ending at 10:30, 11:00 and 11:30. Fewer
                                ' than 30 minutes gives 0, and the tag is skipped in this run.
                                IntDiff = DateDiff(DateInterval.Minute, Convert.ToDateTime(LastDatalog_DT.Rows(0)("LogDateTime")), Convert.ToDateTime(Date.Now.ToString()))
                                IntDiff = Math.Truncate(IntDiff / 30)
                                strToDateTIme = LastDatalog_DT.Rows(0)("LogDateTime").ToString()
                                blnStatus = True
                            Else
                                ' With no reading anywhere there is one slot ending at the top of
                                ' the current hour, so at 11:45 the slot runs from 10:59:59 to
                                ' 11:00:00.
                                strToDateTIme = Format(CDate(TranslateDateTime(Date.Now.ToString())), "yyyy-MM-dd HH:00") + ":00"
                                strFromDateTime = TranslateDateTime(Convert.ToDateTime(strToDateTIme).AddSeconds(-1))
                                IntDiff = 1
                                blnStatus = False
                            End If
                            For x = 0 To IntDiff - 1
                                If blnStatus = True Then
                                    ' The end is advanced before the first fetch, so the stored
                                    ' reading's own time is never fetched again.
                                    strToDateTIme = TranslateDateTime(Convert.ToDateTime(strToDateTIme).AddMinutes(30))
                                    strFromDateTime = TranslateDateTime(Convert.ToDateTime(strToDateTIme).AddSeconds(-1))
                                End If

                                UpdateScheduleLog("Process Data", "From " & strFromDateTime & " To " & strToDateTIme, "MIS_Schedule")

                                ' ReportFormDataTable is rebuilt for every slot before
                                ' GetSourceDataTable is called. Its single row carries the slot
                                ' bounds, the report fields and empty shift fields.
                                ReportFormDataTable = New DataTable
                                Call CreateReportFormDataTable()
                                ' CreateReportFormDataTable always returns an empty table, so this
                                ' adds the one row written below.
                                If ReportFormDataTable IsNot Nothing Then If ReportFormDataTable.Rows.Count = 0 Then ReportFormDataTable.Rows.Add()


                                ReportFormDataTable.Rows(0)("FromDateTime") = TranslateDateTime(strFromDateTime)
                                ReportFormDataTable.Rows(0)("ToDateTime") = TranslateDateTime(strToDateTIme)
                                If Not Reports_DT Is Nothing Then
                                    If Reports_DT.Rows.Count > 0 Then
                                        ReportFormDataTable.Rows(0)("ReportId") = Reports_DT.Rows(0)("ReportId").ToString()
                                        ReportFormDataTable.Rows(0)("ReportType") = Reports_DT.Rows(0)("ReportType").ToString()
                                        ReportFormDataTable.Rows(0)("ReportName") = Reports_DT.Rows(0)("ReportAlias").ToString()
                                        ReportFormDataTable.Rows(0)("ReportCode") = Reports_DT.Rows(0)("ReportCode").ToString()

                                    End If
                                End If
                                ReportFormDataTable.Rows(0)("ShiftId") = String.Empty
                                ReportFormDataTable.Rows(0)("ShiftName") = String.Empty
                                ReportFormDataTable.Rows(0)("ShiftStartTime") = String.Empty
                                ReportFormDataTable.Rows(0)("ShiftEndTime") = String.Empty


                                If Not MyTempTagTable Is Nothing Then
                                    If MyTempTagTable.Rows.Count > 0 Then
                                        clsCreateReport_1_1 = New clsCreateReport_1_1
                                        clsCreateReport_1_1.MyTempDataTable = MyTempTagTable
                                        ' Makes up to three attempts, stopping at the first result
                                        ' that has rows and an empty strError.
                                        For j = 0 To 2
                                            If j <> 0 Then
                                            End If
                                            Try
                                                ' strArguments(0) is passed through unchanged. An
                                                ' exception is logged and counts as a failed
                                                ' attempt.
                                                GetRawTagDetails = clsCreateReport_1_1.GetSourceDataTable(strArguments(0), strError)
                                            Catch ex As Exception
                                                UpdateScheduleLog("GetRawTagDetails", ex.ToString(), "MIS_Schedule")
                                            End Try

                                            If GetRawTagDetails IsNot Nothing Then
                                                If GetRawTagDetails.Rows.Count > 0 And strError.ToString = "" Then

                                                    Call InsertDataInSQL(GetRawTagDetails, Temp_DS, OutEx)

                                                    If OutEx IsNot Nothing Then
                                                        UpdateScheduleLog("InsertDataInSQL", "Unable To Insert Record" & OutEx.ToString(), "MIS_Schedule")
                                                    End If
                                                    ' NextTag sits at the end of the slot loop body, so
                                                    ' this jump leaves the retry loop and moves on to
                                                    ' the next 30-minute slot of the same tag.
                                                    GoTo NextTag
                                                End If
                                            End If
                                        Next
                                    Else
                                            ' With no configuration row for the tag, OutEx is set
                                            ' and the slot ends without data.
                                            OutEx = New Exception("UNABLE TO GET SOURCE/TAG DETAILS.")
                                    End If
                                Else
                                    OutEx = New Exception("UNABLE TO GET SOURCE/TAG DETAILS.")
                                End If
                                NextTag:

                            Next
                        End If
                    Next

                    strCurrentDateTime = String.Empty
                    strTempDateTime = String.Empty
                    strYear = String.Empty
                    strDBName = String.Empty
                    ' Both times are cut to the minute, so the comparison below counts whole
                    ' minutes past BackupTime. With BackupTime 02:00, a run at 02:30 gives 30 and
                    ' takes the backup.
                    strCurrentDateTime = Format(CDate(Date.Now.ToString()), "yyyy-MM-dd HH:mm") + ":00"
                    strTempDateTime = Format(CDate(ZalnoLix.modGeneralFunctions.TranslateDate(Date.Now.Date.ToString()) & " " & ConfigurationManager.AppSettings("BackupTime")), "yyyy-MM-dd HH:mm") + ":00"
                    ' The backed-up year is the OffSet year of strCurrentDBDate, the database in use.
                    strYear = strCurrentDBDate
                    strDBName = "Velledex_Jalvero_" & strYear
                    ' The backup is sent over a master connection, naming the current year's
                    ' database.
                    strSQlConnectionString = GetSqlconnectionString_Temp(SqlConfiguration_DT.Rows(0)("SourceId"), "M", strDBName, False, OutEx)
                    If (DateDiff(DateInterval.Minute, Convert.ToDateTime(strTempDateTime), Convert.ToDateTime(strCurrentDateTime))) > 0 Then
                        ' BackupDatabase skips the work when today's file already exists, so
                        ' repeated runs after BackupTime produce at most one backup file per day.
                        Call BackupDatabase(strSQlConnectionString, strDBName, "M")
                    End If
                End If
            End If
        Catch ex As Exception
            ' Wraps the error text in a new exception for the caller to log.
            OutEx = New Exception(ex.ToString)
        Finally
            If MyTempDataTable IsNot Nothing Then MyTempDataTable.Dispose()
            If Reports_DT IsNot Nothing Then Reports_DT.Dispose()

            If LastDatalog_DT IsNot Nothing Then LastDatalog_DT.Dispose()
            If MyTemp_DT IsNot Nothing Then MyTemp_DT.Dispose()
            If ReportFormDataTable IsNot Nothing Then ReportFormDataTable.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Turns the source table into ledger rows. For each source row at the slot end, each value
    ''' column becomes one insert holding the tag's previous level, its calibrated current level,
    ''' the change split into credit or debit, and the new balance.
    ''' </summary>
    Private Function InsertDataInSQL(ByVal GetRawTagDetails As DataTable, ByVal Temp_DS As DataSet, Optional ByRef OutEx As Exception = Nothing) As Integer
        Dim dt1 As DataTable = New DataTable
        Dim FirstValue, DateString As String
        Dim intSpecificTimeComp As Long = 0
        ' DiffCount is the smallest change that gets stored while the tag's last row is less than
        ' 24 hours old.
        Dim Count_HDA_Diff As String = System.Configuration.ConfigurationManager.AppSettings.Item("DiffCount")
        Try
            For i = 0 To GetRawTagDetails.Rows.Count - 1
                ' Only rows stamped exactly at the slot end are kept, compared as
                ' TranslateDateTime text against strToDateTIme.
                If TranslateDateTime(GetRawTagDetails.Rows(i)("LogDateTime").ToString) = strToDateTIme Then
                    ' Column 0 is skipped. Each later column is named by a TagConfigId, possibly
                    ' in square brackets, and holds that tag's value.
                    For j = 1 To GetRawTagDetails.Columns.Count - 1
                        strInsertQuery = String.Empty
                        strYear = String.Empty
                        strDBName = String.Empty
                        strQuery = String.Empty


                        ' The target database follows the year of the reading, shifted by
                        ' OffSet months in the same way as strCurrentDBDate.
                        strYear = Convert.ToDateTime(GetRawTagDetails.Rows(i)("LogDateTime")).AddMonths(Convert.ToInt32(ConfigurationManager.AppSettings.Item("OffSet"))).Year.ToString()
                        strDBName = "Velledex_Jalvero_" & strYear

                        ' Each reading goes to the database of its own year, so a slot that
                        ' crosses the year boundary writes to the new year's database.
                        strSQlConnectionString = GetSqlconnectionString_Temp(SqlConfiguration_DT.Rows(0)("SourceId"), "", strDBName, False, OutEx)


                        ' GetInsertQuery reads the column list through the connection just built
                        ' for that year.
                        strInsertQuery = GetInsertQuery(SqlConfiguration_DT.Rows(0)("DataTable").ToString())
                        If strInsertQuery <> String.Empty Then
                            strInsertQuery = strInsertQuery & " Values ("
                            DateString = TranslateDateTime(GetRawTagDetails.Rows(i)("LogDateTime").ToString())

                            ' The time is written to the minute with seconds set to zero, in the
                            ' form yyyy-MM-dd HH:mm:00.
                            strInsertQuery = strInsertQuery & "'" & Format(CDate(DateString), "yyyy-MM-dd HH:mm") + ":00'"
                            ' Matches the column name to its configuration row. With no match,
                            ' CopyToDataTable throws and the Catch ends the whole method.
                            dt1 = MyTempDataTable.Select("TagConfigId = " & GetRawTagDetails.Columns(j).ColumnName.ToString().Replace("[", "").Replace("]", "")).CopyToDataTable
                            strTempValue = String.Empty
                            ' Slashes in the tag name become spaces so they match the sheet names
                            ' in the calibration workbook.
                            strTempValue = GetCalibrationValue(GetRawTagDetails, dt1.Rows(0)("TagName").ToString().Replace("/", " "), i, j)
                            If dt1 IsNot Nothing Then


                                If dt1.Rows.Count > 0 Then
                                    ' The tag's newest stored row in the target database supplies
                                    ' the previous balance and the time used by the 24-hour rule.
                                    strQuery = "Select Top 1 * From " & SqlConfiguration_DT.Rows(0)("DataTable").ToString() & " Where TagName='" & dt1.Rows(0)("TagName").ToString().Replace("'", "''") & "' order by LogDateTime Desc"
                                    MyCount_DT = GetSQLDataTable(strQuery, strSQlConnectionString)
                                    If dt1.Rows(0)("TagGroup").ToString() <> String.Empty Then
                                        strInsertQuery = strInsertQuery & ",'" & dt1.Rows(0)("TagGroup").ToString().Replace("'", "''") & "'"
                                    Else
                                        strInsertQuery = strInsertQuery & ",'" & String.Empty & "'"
                                    End If
                                    If dt1.Rows(0)("TagName").ToString() <> String.Empty Then
                                        strInsertQuery = strInsertQuery & ",'" & dt1.Rows(0)("TagName").ToString().Replace("'", "''") & "'"
                                    Else
                                        strInsertQuery = strInsertQuery & ",'" & String.Empty & "'"
                                    End If
                                    ' With no stored row, the previous level is the calibrated
                                    ' value of the preceding source row (i - 1).
                                    If MyCount_DT.Rows.Count = 0 Then
                                        FirstValue = GetCalibrationValue(GetRawTagDetails, dt1.Rows(0)("TagName").ToString().Replace("/", " "), i - 1, j)
                                    Else
                                        FirstValue = MyCount_DT.Rows(0)("Balance").ToString()
                                    End If

                                    strInsertQuery = strInsertQuery & ",'" & FirstValue & "'"


                                    ' An empty calibration result falls back to the raw source
                                    ' value.
                                    If strTempValue <> String.Empty Then
                                        strTempValue = strTempValue
                                    Else
                                        strTempValue = GetRawTagDetails.Rows(i)(j).ToString()
                                    End If
                                    ' CurrentLevel is written with at most two decimals.
                                    strInsertQuery = strInsertQuery & ",'" & Convert.ToDecimal(strTempValue).ToString("##.##") & "'"

                                    ' Change from the previous level: a previous level of 100.00
                                    ' and a current level of 97.50 give -2.5.
                                    Dim Diff_Value As String = Convert.ToDouble(Convert.ToDecimal(strTempValue)) - Convert.ToDouble(Convert.ToDecimal(FirstValue))
                                    Diff_Value = Math.Round(CDbl(Diff_Value), 2)

                                    ' Small changes are skipped only while the last stored row is
                                    ' recent. With DiffCount 0.5, a move from 100.00 to 100.30
                                    ' within 24 hours is not written, but the same move after 24
                                    ' hours is.
                                    If MyCount_DT.Rows.Count > 0 Then
                                        IntHoursDiff = DateDiff(DateInterval.Hour, Convert.ToDateTime(MyCount_DT.Rows(0)("LogDateTime")), Convert.ToDateTime(GetRawTagDetails.Rows(i)("LogDateTime")))
                                        If IntHoursDiff < 24 Then
                                            If System.Math.Abs(Val(Diff_Value)) < Convert.ToDouble(Count_HDA_Diff) Then
                                                GoTo NextJalvero
                                            End If
                                        End If
                                    Else
                                        ' The tag's first row in this database is always written,
                                        ' and its value is logged.
                                        UpdateScheduleLog("InsertDataInSQL", dt1.Rows(0)("TagName").ToString() & " : " & Convert.ToDecimal(GetRawTagDetails.Rows(i)(j).ToString()).ToString("##.##"), "MIS_Schedule")
                                    End If
                                    ' The sign is read from the text of the rounded change. A
                                    ' negative change goes to Debit as a negative number, and
                                    ' anything else goes to Credit.
                                    If Diff_Value.ToString.Contains("-") Then
                                        dblDebitAmt = Diff_Value
                                        dblCreditAmt = "0.00"

                                    Else

                                        dblDebitAmt = "0.00"
                                        dblCreditAmt = Diff_Value

                                    End If
                                    strInsertQuery = strInsertQuery & ",'" & dblCreditAmt.ToString & "'"
                                    strInsertQuery = strInsertQuery & ",'" & dblDebitAmt.ToString & "'"
                                    ' One of Credit and Debit is zero, so Balance is the previous
                                    ' level plus the change, which equals the current level:
                                    ' 100.00 + 0 + (-2.5) = 97.5.
                                    dblBalanceAmt = Convert.ToDouble((FirstValue)) + dblCreditAmt + dblDebitAmt
                                    dblBalanceAmt = Math.Round(dblBalanceAmt, 2)
                                    strInsertQuery = strInsertQuery & ",'" & dblBalanceAmt.ToString & "');"


                                    ' One insert per tag value. A zero count is reported through
                                    ' OutEx, and the loop continues.
                                    intSpecificTimeComp = InsertSQLRecordQuery(strInsertQuery, strSQlConnectionString, True)

                                    If intSpecificTimeComp = 0 Then
                                        OutEx = New Exception("UNABLE TO INSERT RECORD.")

                                    End If
                                End If
                            End If
' Target of the small-change skip: the value is dropped and the next column is processed.
NextJalvero:
                        End If

                    Next
                End If

            Next
        Catch ex As Exception
            ' The first exception stops all remaining rows and columns.
            OutEx = ex

        Finally
            If dt1 IsNot Nothing Then dt1.Dispose()

            If MyCount_DT IsNot Nothing Then MyCount_DT.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Builds an INSERT column list from the table's columns in ordinal order, read over
    ''' strSQlConnectionString. For the Create_Table layout the result is INSERT INTO name
    ''' (LogDateTime,TagGroup,TagName,PreviousLevel,CurrentLevel,Credit,Debit,Balance), the order in
    ''' which callers append values. No columns found gives an empty string.
    ''' </summary>
    Private Function GetInsertQuery(ByVal TableName As String) As String
        strQuery = String.Empty
        Try

            strQuery = "Select column_name As name FROM information_schema.columns WHERE table_name ='" & TableName & "' order by ordinal_position"
            MyDataTable = GetSQLDataTable(strQuery, strSQlConnectionString)
            If MyDataTable IsNot Nothing Then
                If MyDataTable.Rows.Count > 0 Then
                    strQuery = "INSERT INTO " & TableName & " ("
                    ' Index 0 is RecordId, an identity column, and CreatedDate has a database
                    ' default, so neither receives a value.
                    For i = 1 To MyDataTable.Rows.Count - 1
                        If MyDataTable.Rows(i)("name").ToString() = "CreatedDate" Then Continue For
                        strQuery = strQuery & MyDataTable.Rows(i)("name").ToString() & ","
                    Next
                    ' Removes the comma left after the last column name.
                    strQuery = strQuery.TrimEnd(",")
                    strQuery = strQuery & ")"

                Else
                    strQuery = String.Empty
                End If
            Else
                strQuery = String.Empty
            End If

        Catch ex As Exception
            UpdateScheduleLog("GetInsertQuery", ex.ToString(), "MIS_Schedule")
        Finally
            If MyDataTable IsNot Nothing Then MyDataTable.Dispose()

        End Try
        Return strQuery
    End Function
    ''' <summary>
    ''' Recreates the shared ReportFormDataTable with no rows. Every column is text except
    ''' TotalEventDuration, which is a TimeSpan. This class fills only the time, report and shift
    ''' columns.
    ''' </summary>
    Public Sub CreateReportFormDataTable()
        ReportFormDataTable = New DataTable

        ReportFormDataTable.Columns.Add("FromDateTime", GetType(String))
        ReportFormDataTable.Columns.Add("ToDateTime", GetType(String))
        ReportFormDataTable.Columns.Add("ReportType", GetType(String))
        ReportFormDataTable.Columns.Add("ReportTypeTitle", GetType(String))
        ReportFormDataTable.Columns.Add("ReportId", GetType(String))
        ReportFormDataTable.Columns.Add("ReportName", GetType(String))
        ReportFormDataTable.Columns.Add("ReportCode", GetType(String))
        ReportFormDataTable.Columns.Add("GraphFilterOption", GetType(String))
        ReportFormDataTable.Columns.Add("UnitId", GetType(String))
        ReportFormDataTable.Columns.Add("Unit_Name", GetType(String))
        ReportFormDataTable.Columns.Add("Unit_Code", GetType(String))
        ReportFormDataTable.Columns.Add("Unit_Desc", GetType(String))
        ReportFormDataTable.Columns.Add("Sub_UnitId", GetType(String))
        ReportFormDataTable.Columns.Add("Sub_Unit_Name", GetType(String))
        ReportFormDataTable.Columns.Add("Sub_Unit_Code", GetType(String))
        ReportFormDataTable.Columns.Add("Sub_Unit_Desc", GetType(String))
        ReportFormDataTable.Columns.Add("ProductId", GetType(String))
        ReportFormDataTable.Columns.Add("ProductName", GetType(String))
        ReportFormDataTable.Columns.Add("ProductCode", GetType(String))
        ReportFormDataTable.Columns.Add("LogSection", GetType(String))
        ReportFormDataTable.Columns.Add("TagConfigIds", GetType(String))
        ReportFormDataTable.Columns.Add("Tag_Name", GetType(String))
        ReportFormDataTable.Columns.Add("BatchNo", GetType(String))
        ReportFormDataTable.Columns.Add("BatchId", GetType(String))
        ReportFormDataTable.Columns.Add("BatchStartTime", GetType(String))
        ReportFormDataTable.Columns.Add("BatchEndTime", GetType(String))

        ReportFormDataTable.Columns.Add("BatchEvents", GetType(String))
        ReportFormDataTable.Columns.Add("BatchEvents_Text", GetType(String))
        ReportFormDataTable.Columns.Add("BatchSize", GetType(String))
        ReportFormDataTable.Columns.Add("ShiftId", GetType(String))
        ReportFormDataTable.Columns.Add("ShiftName", GetType(String))
        ReportFormDataTable.Columns.Add("ShiftStartTime", GetType(String))
        ReportFormDataTable.Columns.Add("ShiftEndTime", GetType(String))

        ReportFormDataTable.Columns.Add("LogInterval", GetType(String))
        ReportFormDataTable.Columns.Add("CurrentUser", GetType(String))
        ReportFormDataTable.Columns.Add("ESignatureLevel", GetType(String))
        ReportFormDataTable.Columns.Add("ESignatureLogId", GetType(String))
        ReportFormDataTable.Columns.Add("LogIntervalType", GetType(String))

        ReportFormDataTable.Columns.Add("BatchDuration", GetType(String))
        ReportFormDataTable.Columns.Add("LogDateDuration", GetType(String))
        ReportFormDataTable.Columns.Add("TotalEventDuration", GetType(TimeSpan))
        ReportFormDataTable.Columns.Add("LotNo", GetType(String))

        ReportFormDataTable.Columns.Add("LotId", GetType(String))
        ReportFormDataTable.Columns.Add("AddOn1", GetType(String))
        ReportFormDataTable.Columns.Add("AddOn2", GetType(String))
        ReportFormDataTable.Columns.Add("AddOn3", GetType(String))
        ReportFormDataTable.Columns.Add("AddOn4", GetType(String))
        ReportFormDataTable.Columns.Add("AddOn5", GetType(String))
        ReportFormDataTable.Columns.Add("AddOn6", GetType(String))
        ReportFormDataTable.Columns.Add("AddOn7", GetType(String))

        ' AcceptChanges leaves the new schema with no pending changes; the caller adds the single
        ' row afterwards.
        ReportFormDataTable.AcceptChanges()
    End Sub
    ''' <summary>
    ''' Ensures that the database named by strDBName and its ledger table exist on the configured
    ''' server. The database is checked and created over a master connection, and the table over a
    ''' connection to the database itself. Only a newly created table sets blnflag and calls
    ''' DeleteSqlStructure.
    ''' </summary>
    Private Sub CreateSqlStructure(ByVal strArguments As String(), ByVal strCurrentDBDate As String, Optional ByRef OutEx As Exception = Nothing)
        Dim SqlConnectionObj As SqlClient.SqlConnection
        Dim SqlCommandObj As SqlClient.SqlCommand
        Dim strSql As String
        Dim DBSize As String

        Try
            strQuery = String.Empty
            ' strArguments(1) is the SourceId of the SQL Server source in the SQLite configuration
            ' database.
            strQuery = "Select * from Source_Config where SourceId= " & Convert.ToInt64(strArguments(1)).ToString()
            SqlConfiguration_DT = GetSQLiteDataTable(strQuery, strConfigDBName, True)

            DBSize = String.Empty
            ' Without a source row there is nothing to connect to, so no database or table is
            ' created.
            If SqlConfiguration_DT Is Nothing OrElse SqlConfiguration_DT.Rows.Count = 0 Then
                UpdateScheduleLog("CreateSqlStructure", "UNABLE TO GET SQL SOURCE DETAILS.", "MIS_Schedule")
                Exit Sub
            End If
            ' Uses a master connection because the database may not exist yet.
            strSQlConnectionString = GetSqlconnectionString_Temp(SqlConfiguration_DT.Rows(0)("SourceId"), "M", strDBName, False, OutEx)

            ' A connection-string error is only logged and cleared, so the existence check still
            ' runs.
            If OutEx IsNot Nothing Then
                UpdateScheduleLog("CreateSqlStructure", "Unable Get Source DataTable" & OutEx.Message, "MIS_Schedule")
                OutEx = Nothing
            End If

            strQuery = String.Empty
            strQuery = "select count(*) as Exist from sysdatabases where name = '" & strDBName & "'"
            MyTemp_DT = GetSQLDataTable(strQuery, strSQlConnectionString)
            If MyTemp_DT IsNot Nothing Then
                ' The count text is compared with 0 through VB's implicit conversion; 0 means the
                ' database is missing.
                If MyTemp_DT.Rows(0)("Exist").ToString() = 0 Then
                    ' CREATE DATABASE runs with the server's defaults. A failure comes back
                    ' through OutEx and skips the table step.
                    SqlConnectionObj = New SqlClient.SqlConnection(strSQlConnectionString)
                    strSql = "CREATE database " & strDBName
                    SqlCommandObj = New SqlClient.SqlCommand(strSql, SqlConnectionObj)

                    Try
                        ' Open Connection
                        SqlCommandObj.Connection.Open()
                        ' Execute query
                        SqlCommandObj.ExecuteNonQuery()
                        ' Close Connection
                        SqlCommandObj.Connection.Close()
                    Catch ex As Exception
                        OutEx = ex
                        Exit Sub
                    Finally
                        SqlConnectionObj.Dispose()
                    End Try
                End If
            End If

            ' Connects to the yearly database itself to check whether the ledger table exists.
            strSQlConnectionString = GetSqlconnectionString_Temp(SqlConfiguration_DT.Rows(0)("SourceId"), "", strDBName, False, OutEx)
            strQuery = String.Empty
            strQuery = "SELECT count(*) as Exist from INFORMATION_SCHEMA.TABLES where table_name = '" & SqlConfiguration_DT.Rows(0)("DataTable").ToString() & "'"
            MyTable_DT = GetSQLDataTable(strQuery, strSQlConnectionString)
            If MyTable_DT IsNot Nothing Then
                If MyTable_DT.Rows(0)("Exist").ToString() = 0 Then
                    Dim TableSqlConnection As SqlConnection
                    TableSqlConnection = New SqlConnection(strSQlConnectionString)
                    TableSqlConnection.Open()
                    Try
                        strQuery = Create_Table()
                        SqlCommandObj = New SqlClient.SqlCommand(strQuery, TableSqlConnection)
                        SqlCommandObj.ExecuteNonQuery()
                        ' Marks that this run created the table, which enables the balance
                        ' carry-over in CollectOPCDataTable.
                        blnflag = True
                        Try
                            ' DeleteSqlStructure is reached only after a table was created in this
                            ' run. It logs its own errors internally.
                            Call DeleteSqlStructure()
                            If OutEx IsNot Nothing Then
                                UpdateScheduleLog("DeleteSqlStructure", "Unable Delete Database" & OutEx.Message, "MIS_Schedule")
                                OutEx = Nothing
                            End If
                        Catch ex As Exception

                        End Try

                    Catch ex As Exception
                        If Not SqlCommandObj Is Nothing Then SqlCommandObj.Dispose()
                        OutEx = ex
                        UpdateScheduleLog("CreateSqlStructure", ex.ToString(), "MIS_Schedule")
                    End Try
                    ' The table connection is closed only if it is still open after the create
                    ' attempt.
                    If (Not TableSqlConnection Is Nothing AndAlso TableSqlConnection.State = ConnectionState.Open) Then
                        TableSqlConnection.Close()
                        TableSqlConnection.Dispose()
                    End If
                End If
            End If
        Catch ex As Exception
            OutEx = ex
        Finally
            If SqlConfiguration_DT IsNot Nothing Then SqlConfiguration_DT.Dispose()
            If MyTemp_DT IsNot Nothing Then MyTemp_DT.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Builds a SQL Server connection string from the Source_Config row whose SourceId is strSQLID.
    ''' Mode M sets Initial Catalog to master, and any other mode uses strDBname. The method also
    ''' writes the string into the shared strSQlConnectionString, so callers that keep the result
    ''' elsewhere still repoint later queries. A failed or empty lookup returns an empty string.
    ''' </summary>
    Public Function GetSqlconnectionString_Temp(ByVal strSQLID As String, ByVal strType As String, ByVal strDBname As String, Optional ByVal blnMsgBoxAlert As Boolean = True, Optional ByRef FuncEx As Exception = Nothing) As String
        Dim strLocalQuery As String
        Dim SourceDT As DataTable
        Dim strDB As String = String.Empty
        GetSqlconnectionString_Temp = String.Empty
        FuncEx = Nothing
        Try
            strLocalQuery = String.Empty
            strLocalQuery = "Select * from Source_Config where SourceId='" & strSQLID & "'"
            SourceDT = GetSQLiteDataTable(strLocalQuery, strConfigDBName, True, FuncEx)
            If FuncEx IsNot Nothing Then
                UpdateScheduleLog("GetSqlconnectionString_Temp", FuncEx.Message, "MIS_Schedule")
                Exit Function
            End If
            strLocalQuery = String.Empty
            If SourceDT IsNot Nothing AndAlso SourceDT.Rows.Count > 0 Then
                If strType = "M" Then
                    strDB = "master"
                Else
                    strDB = strDBname
                End If
                ' Port 1433 is left off the server name; any other port uses the server,port form,
                ' such as host,1500.
                If SourceDT.Rows(0)("SourcePort").ToString() = "1433" Then
                    strLocalQuery = SourceDT.Rows(0)("SourceServer")
                Else
                    strLocalQuery = SourceDT.Rows(0)("SourceServer").ToString() & "," & SourceDT.Rows(0)("SourcePort").ToString()
                End If
                ' S selects a SQL login with user name, password and Connect Timeout=0. Any other
                ' value uses Windows integrated security.
                If SourceDT.Rows(0)("SourceAuthentication").ToString() = "S" Then
                    strSQlConnectionString = "Data Source=" & strLocalQuery & ";Initial Catalog=" & strDB & ";Persist Security Info=True;User ID=" & SourceDT.Rows(0)("SourceUserName").ToString() & ";password=" & SourceDT.Rows(0)("SourcePassword").ToString() & ";Connect Timeout=0;"
                Else
                    strSQlConnectionString = "Data Source=" & strLocalQuery & ";Initial Catalog=" & strDB & ";Integrated Security=SSPI;persist security info=False;Trusted_Connection=Yes;"
                End If
                ' When a suffix is set, the catalog becomes the newest user database (database_id
                ' above 4) whose name starts with the suffix, falling back to SourceDataBase.
                If SourceDT.Rows(0)("SourceDataBase_Suffix").ToString() <> String.Empty Or SourceDT.Rows(0)("SourceDataBase_Suffix").ToString() <> "" Then
                    ' The SourceDataBase text in the string is swapped for Master so the lookup
                    ' runs there. Afterwards Master is swapped for the chosen name.
                    strSQlConnectionString = strSQlConnectionString.Replace(SourceDT.Rows(0)("SourceDataBase"), "Master")
                    strQuery = "SELECT Top 1 Name from sys.databases where database_id > 4 and name like '" & SourceDT.Rows(0)("SourceDataBase_Suffix") & "%' order by create_date desc"
                    MySQLDataTable = GetSQLDataTable(strQuery, strSQlConnectionString, False, FuncEx)
                    ' The lookup is written to the XML error log in both cases, with the
                    ' connection string and query passed through Encrypt.
                    If FuncEx IsNot Nothing Then WriteErrorLogFileXml("Source", SourceDT.Rows(0)("SourceAlias").ToString(), "Similar Source Information", Encrypt(strSQlConnectionString), Encrypt(strQuery), "", FuncEx.Message) Else WriteErrorLogFileXml("Source", SourceDT.Rows(0)("SourceAlias").ToString(), "Similar Source Information", Encrypt(strSQlConnectionString), Encrypt(strQuery), "", "")
                    If Not MySQLDataTable Is Nothing AndAlso MySQLDataTable.Rows.Count > 0 Then
                        strDB = MySQLDataTable.Rows(0)("Name").ToString()
                    Else
                        strDB = SourceDT.Rows(0)("SourceDataBase").ToString()
                    End If
                    strSQlConnectionString = strSQlConnectionString.Replace("Master", strDB)
                    GetSqlconnectionString_Temp = strSQlConnectionString
                Else
                    GetSqlconnectionString_Temp = strSQlConnectionString
                End If

            End If
        Catch ex As Exception
            UpdateScheduleLog("GetSqlconnectionString_Temp", "GetSqlconnectionString:- " & ex.Message, "MIS_Schedule")
        Finally
            If MySQLDataTable IsNot Nothing Then MySQLDataTable.Dispose()
            If MyDataTable IsNot Nothing Then MyDataTable.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Returns the CREATE TABLE text for the ledger table named in SqlConfiguration_DT.
    ''' GetInsertQuery and the value lists in CollectOPCDataTable and InsertDataInSQL rely on this
    ''' column order: RecordId, CreatedDate, LogDateTime, TagGroup, TagName, PreviousLevel,
    ''' CurrentLevel, Credit, Debit, Balance.
    ''' </summary>
    Private Function Create_Table()
        Create_Table = "CREATE TABLE [dbo].[" & SqlConfiguration_DT.Rows(0)("DataTable").ToString() & "](
	                    [RecordId] [bigint] IDENTITY(1,1) NOT NULL,
                        [CreatedDate] [datetime] DEFAULT GETDATE(),
                        [LogDateTime] [datetime] NOT NULL,
	                    [TagGroup] [nvarchar](1000) NOT NULL,
	                    [TagName] [nvarchar](1000) NOT NULL,
	                    [PreviousLevel] [money] NOT NULL,
	                    [CurrentLevel] [money] NOT NULL,
	                    [Credit] [money] NULL,
	                    [Debit] [money] NULL,
	                    [Balance] [money] NOT NULL,
                        CONSTRAINT [PK_Velledex_Jalvero_87432626] PRIMARY KEY CLUSTERED 
                        (
	                        [RecordId] ASC
                        )WITH (PAD_INDEX = OFF, STATISTICS_NORECOMPUTE = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON) ON [PRIMARY]
                        ) ON [PRIMARY]"
    End Function
    ''' <summary>
    ''' Ends the process once the worker finishes, whatever its outcome, so each launch does one
    ''' pass.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Application.Exit()
    End Sub
    ''' <summary>
    ''' Appends one entry to a daily XML file named FileName_yyyyMMdd.xml in SYSTEM_DIAGNOSIS under
    ''' the startup path. The folder, and a file with an empty SchedularLog root, are created when
    ''' needed. Each entry records the time, the message and the section. Errors inside the Try are
    ''' swallowed so that logging does not stop the job.
    ''' </summary>
    Sub UpdateScheduleLog(ByVal strSection As String, ByVal strEvent As String, Optional ByVal FileName As String = "MIS_Schedule")
        Dim objXmlDoc As XDocument
        Dim objXmlTextWriter As XmlWriter = Nothing

        If Directory.Exists(Application.StartupPath & "\SYSTEM_DIAGNOSIS\") = False Then
            Directory.CreateDirectory(Application.StartupPath & "\SYSTEM_DIAGNOSIS\")
        End If

        Try
            If Not IO.File.Exists((Application.StartupPath) & "\SYSTEM_DIAGNOSIS\" & FileName & "_" & Date.Now.ToString("yyyyMMdd") & ".xml") Then
                Dim objXmlWriterSetting = New XmlWriterSettings With {.Indent = True}
                objXmlTextWriter = XmlWriter.Create((Application.StartupPath) & "\SYSTEM_DIAGNOSIS\" & FileName & "_" & Date.Now.ToString("yyyyMMdd") & ".xml")
                With objXmlTextWriter
                    .WriteStartDocument(True)
                    .WriteStartElement("SchedularLog") '' Root element
                    .WriteEndElement()
                    .WriteEndDocument()
                    .Close()
                End With
            End If
            ' The whole file is loaded and saved for every entry, so each write costs more as the
            ' day's log grows.
            objXmlDoc = XDocument.Load((Application.StartupPath) & "\SYSTEM_DIAGNOSIS\" & FileName & "_" & Date.Now.ToString("yyyyMMdd") & ".xml")

            Dim objXElement As New XElement("SchedularLogFile")
            objXElement.Add(New XElement("LogDateTime", TranslateDateTime(Now)))
            objXElement.Add(New XElement("SchedularLog", strEvent))
            objXElement.Add(New XElement("Section", strSection))
            objXmlDoc.Root.Add(objXElement)
            objXmlDoc.Save((Application.StartupPath) & "\SYSTEM_DIAGNOSIS\" & FileName & "_" & Date.Now.ToString("yyyyMMdd") & ".xml")

            ''Delete Log File Which Are older then 7 Days
            If File.Exists(Application.StartupPath & "\SYSTEM_DIAGNOSIS\" & FileName & "_" & Now.AddDays(-7).ToString("yyyyMMdd") & ".xml") = True Then
                ' Only the file dated exactly seven days back is removed, so a file from a day
                ' with no run stays.
                System.IO.File.Delete(Application.StartupPath & "\SYSTEM_DIAGNOSIS\" & FileName & "_" & Now.AddDays(-7).ToString("yyyyMMdd") & ".xml")
            End If

        Catch ex As Exception
        Finally
            If Not objXmlTextWriter Is Nothing Then
                objXmlTextWriter.Dispose()
                objXmlTextWriter.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Terminates every other process with this executable's name, so the newest launch keeps
    ''' running. A process that cannot be killed is logged and skipped.
    ''' </summary>
    Sub CheckForExistingInstance()
        Dim currentProcess = Process.GetCurrentProcess()
        Dim processes = Process.GetProcessesByName(Process.GetCurrentProcess().ProcessName)
        processes.OrderBy(Function(x) x.StartTime)
        If processes.Length > 1 Then
            For Each p In processes
                Try
                    If p.Id <> currentProcess.Id Then
                        p.Kill()
                    End If
                Catch ex As Exception
                    UpdateScheduleLog("CheckForExistingInstance", ex.Message, "MIS_Schedule")
                End Try
            Next
        End If
    End Sub
    ''' <summary>
    ''' Writes a full backup of strDBName to a .bak file over strConn, unless that file already
    ''' exists. Mode Y writes ArchiveUpDBPath\name.bak. Mode M writes BackUpDBPath\name_DDMMYYYY.bak
    ''' and first deletes the file from three days earlier. Results are left in strFileName and
    ''' intLoop for DeleteSqlStructure to read.
    ''' </summary>
    Private Sub BackupDatabase(ByVal strConn As String, ByVal strDBName As String, ByVal strScheduler As String)
        UpdateScheduleLog("BackupDatabase", "STARTED BACKUP DATABASE", "MIS_Schedule")

        Try
            If strScheduler = "Y" Then
                strFileName = System.Configuration.ConfigurationManager.AppSettings.Item("ArchiveUpDBPath").ToString() & "\" & strDBName & ".bak"
            ElseIf strScheduler = "M" Then
                strFileName = System.Configuration.ConfigurationManager.AppSettings.Item("BackUpDBPath").ToString() & "\" & strDBName & "_" & ZalnoLix.modGeneralFunctions.TranslateDate(Now, "DDMMYYYY") & ".bak"
                ' Only the file dated exactly three days back is deleted. With one backup a day,
                ' this keeps the newest three files.
                strDeleteFileName = System.Configuration.ConfigurationManager.AppSettings.Item("BackUpDBPath").ToString() & "\" & strDBName & "_" & ZalnoLix.modGeneralFunctions.TranslateDate(Now.AddDays(-3), "DDMMYYYY") & ".bak"
                If File.Exists(strDeleteFileName) Then
                    Try
                        File.Delete(strDeleteFileName)
                    Catch ex As Exception
                        UpdateScheduleLog("BackupDatabase", "BACKUP FILE DELETE: -" & ex.Message, "MIS_Schedule")
                    End Try
                End If
            End If
            ' An existing file counts as done, so the statement runs at most once per file name.
            If Not File.Exists(strFileName) Then
                Try
                    strQuery = "BACKUP DATABASE [" & strDBName & "] TO DISK='" & strFileName & "'"
                    ' The result of UpdateSQLTabelQuery is kept in intLoop, and only 1 is treated
                    ' as success.
                    intLoop = UpdateSQLTabelQuery(strQuery, strConn, False)
                    If intLoop <> 1 Then
                        UpdateScheduleLog("BackupDatabase", "BackupDatabase Failed:-", "MIS_Schedule")
                    End If
                Catch ex As Exception
                    UpdateScheduleLog("BackupDatabase", "BACKUP FILE DELETE: -" & ex.Message, "MIS_Schedule")
                End Try
            End If
        Catch Ex As Exception
            UpdateScheduleLog("BackupDatabase", "BackupDatabase Failed:-" & Ex.Message, "MIS_Schedule")
        End Try
    End Sub
    ''' <summary>
    ''' Reads each sheet of the workbook at storePath into a DataSet: one DataTable per sheet, named
    ''' after the sheet, with default column names Column0, Column1 and so on. Only lowercase .xls
    ''' and .xlsx extensions pick a reader. Any other path or read error is logged and returns
    ''' Nothing.
    ''' </summary>
    Private Function ExcelToDataSet(ByVal storePath As String) As DataSet
        Dim ExcelDS As New DataSet()
        Dim excelStream As FileStream = Nothing
        Try

            excelStream = File.Open(storePath, FileMode.Open, FileAccess.Read)
            Dim excelExtension = Path.GetExtension(storePath)
            Dim reader As IExcelDataReader = Nothing
            If excelExtension = ".xls" Then
                reader = ExcelReaderFactory.CreateBinaryReader(excelStream)
            ElseIf excelExtension = ".xlsx" Then
                reader = ExcelReaderFactory.CreateOpenXmlReader(excelStream)
            End If
            ExcelDS = reader.AsDataSet()

            reader.Dispose()
        Catch ex As Exception
            UpdateScheduleLog("ExcelToDataSet", "ExcelToDataSet Failed:-" & ex.Message, "MIS_Schedule")
            ExcelDS = Nothing
        Finally
            If excelStream IsNot Nothing Then excelStream.Dispose()
        End Try
        Return ExcelDS
    End Function
    ''' <summary>
    ''' Returns the calibrated text for one cell of the GetRawTagDetails field, which holds the same
    ''' table as dtTagData here. A value with a decimal point is snapped by its first decimal digit,
    ''' then looked up in Column0 of the tag's sheet in Temp_DS, and Column1 is returned. Whole
    ''' numbers, tags without a sheet and unmatched values return the raw text.
    ''' </summary>
    Private Function GetCalibrationValue(ByVal dtTagData As DataTable, ByVal strTagName As String, ByVal RowIndex As Integer, ByVal ColIndex As Integer) As String
        Dim CalibratedValue As String = String.Empty
        Try
            CalibratedValue = GetRawTagDetails.Rows(RowIndex)(ColIndex).ToString()

            If Not Temp_DS Is Nothing Then
                If Temp_DS.Tables.Count > 0 Then
                    Try
                        Temp_DT = Temp_DS.Tables(strTagName)
                    Catch ex As Exception
                        UpdateScheduleLog("Unable To Received The Tag Name File", strTagName + " : " + ex.ToString, "MIS_Schedule")
                    End Try

                    If Not Temp_DT Is Nothing Then
                        If Temp_DT.Rows.Count > 0 Then

                            ' Snapping uses the first decimal digit d. Below 5 drops the fraction
                            ' (12.34 gives 12.0), above 5 rounds up (12.67 gives 13.0), and
                            ' exactly 5 keeps one decimal (12.58 gives 12.5). Keys are therefore
                            ' whole numbers or halves written with one decimal.
                            If GetRawTagDetails.Rows(RowIndex)(ColIndex).ToString().Contains(".") Then
                                If Convert.ToInt64(GetRawTagDetails.Rows(RowIndex)(ColIndex).ToString().Split(".")(1).Substring(0, 1)) < 5 Then
                                    CalibratedValue = Convert.ToInt64(GetRawTagDetails.Rows(RowIndex)(ColIndex).ToString().ToString().Split(".")(0)) & ".0"
                                Else
                                    If Convert.ToInt64(GetRawTagDetails.Rows(RowIndex)(ColIndex).ToString().Split(".")(1).Substring(0, 1)) > 5 Then
                                        CalibratedValue = Convert.ToInt64(GetRawTagDetails.Rows(RowIndex)(ColIndex).ToString().ToString().Split(".")(0)) + 1 & ".0"
                                    ElseIf Convert.ToInt64(GetRawTagDetails.Rows(RowIndex)(ColIndex).ToString().Split(".")(1).Substring(0, 1)) = 5 Then
                                        CalibratedValue = GetRawTagDetails.Rows(RowIndex)(ColIndex).ToString().Split(".")(0) & "." & GetRawTagDetails.Rows(RowIndex)(ColIndex).ToString().Split(".")(1).Substring(0, 1)
                                    End If
                                End If
                                Try
                                    ' The key must match the sheet text exactly, for example 12.0
                                    ' rather than 12. With no match, CopyToDataTable throws and
                                    ' the raw value is returned.
                                    Temp_DT = Temp_DT.Select("Column0 = '" & CalibratedValue & "'").CopyToDataTable()
                                    CalibratedValue = Temp_DT.Rows(0)("Column1").ToString()

                                Catch ex As Exception
                                    CalibratedValue = GetRawTagDetails.Rows(RowIndex)(ColIndex).ToString()
                                End Try
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any other failure falls back to the raw cell text.
            CalibratedValue = GetRawTagDetails.Rows(RowIndex)(ColIndex).ToString()
        End Try
        Return CalibratedValue
    End Function
End Class
