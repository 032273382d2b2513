' Runs one stored schedule without user input. The schedule id arrives as the first command-line
' argument; the load event hands it to a one-shot timer, and the timer starts BackgroundWorker1.
' DoWork does all the work, and its completion closes the application. DoWork reads the schedule
' row, counts how many daily, weekly, monthly or yearly periods have passed since the last stored
' run, and handles one date window per missed period: ReportType values containing "DB" back up
' SQL Server databases, and every other type calls GenerateReport, once per window or once per
' shift for "SH". GenerateReport must fill row 0 of the shared ReportFormDataTable and the layout
' tables before PopulateTagDataTable, GetESignatureData and clsCreateReport_1_1 read them;
' MoveFile then copies the output into the schedule folder and may email it. Methods pass state
' through class fields and shared globals rather than parameters, and LastScheduleExecDate is
' written back only after the final window.
Imports Microsoft.Win32.TaskScheduler
Imports Microsoft.VisualBasic.DateAndTime
Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports System.Net.Mail
Imports ZalnoLix
Imports ZalnoLix.modSQLite
Imports ZalnoLix.modGeneralFunctions
Imports ZalnoLix.modSQL
Imports AldeBex_Functions.modGeneralFunctions
Imports BradaRo
Imports Microsoft.VisualBasic.FileIO.FileSystem
''' <summary>
''' All working state lives in the fields below and in row 0 of ReportFormDataTable, and each build
''' overwrites it in place. The members are therefore meant to run one after another on the worker
''' thread, in the order DoWork drives them, never side by side.
''' </summary>
Public NotInheritable Class Report_Schedule

#Region "Variable Declaration"
    ''' <summary>
    ''' strArgumentsParameter keeps only the first command-line argument, a comma-separated string:
    ''' item 0 is the ScheduleId and item 1, when "M", picks the manual backup message. strQuery is
    ''' scratch text reused by several methods. strLastScheduleExecDate carries the start of the
    ''' next window from one DoWork pass to the next.
    ''' </summary>
    Dim strArgumentsParameter, strQuery, strLastScheduleExecDate As String
    ''' <summary>
    ''' Reports_Schedule_DT holds the single schedule row that almost every method reads through
    ''' Rows(0). Temp_DT and Temp_1_DT are scratch lookup tables, disposed right after use by each
    ''' method that fills them.
    ''' </summary>
    Dim Reports_Schedule_DT, Reports_Modules_DT, Reports_Screen_Lookup_DT, Reports_Screen_DT, Temp_DT, Temp_1_DT, Reports_Schedule_Details_DT, Shifts_DT As DataTable
    ''' <summary>
    ''' strReportIds comes from the schedule's ReportIds column split on commas. Report schedules
    ''' read the items as ReportIds, while BackupDatabase reads the same items as SourceIds.
    ''' </summary>
    Dim strReportIds, strArguments As String()
    ''' <summary>
    ''' intScheduleLag is the number of periods DoWork processes. intLoop is shared: GenerateReport
    ''' uses it as the detail-row index and BackupDatabase stores the backup result in it.
    ''' </summary>
    Dim intScheduleLag, intLagLoop, intLoop, intShiftLoop As Integer
    Dim objReportViewer As Report_Viewer
    ''' <summary>
    ''' The filter pair is the current window in TranslateDateTime form. strFileName is shared by
    ''' MoveFile and BackupDatabase for their target paths.
    ''' </summary>
    Dim strReportFilterFromDateTime, strReportFilterToDateTime, strScheduleDateTime, strTagConfigIds, strFileName As String
    Dim strShiftFromDateTime, strShiftToDateTime As String
    ''' <summary>
    ''' A new worker is created for each report build and handed to CreateReport; it is separate
    ''' from BackgroundWorker1, which runs DoWork.
    ''' </summary>
    Dim objBackgroundWorker As BackgroundWorker
    ''' <summary>
    ''' SmtpServer, mail and objAttachment are created inside SendEmail and disposed in its Finally
    ''' block.
    ''' </summary>
    Dim SmtpServer As SmtpClient
    Dim mail As MailMessage
    Dim SMTP_Config_DT As DataTable
    Dim Emailaddr() As String
    ''' <summary>
    ''' Only the file name part of the copied report; SendEmail shows it as the attachment name.
    ''' </summary>
    Dim strEmailFile As String
    Dim objAttachment As Attachment
    ''' <summary>
    ''' Reloaded for each SourceId in BackupDatabase and disposed at the end of that source's pass.
    ''' </summary>
    Dim Source_Config_DT As DataTable
#End Region

    ''' <summary>
    ''' Logs the start and captures the schedule argument. The work is deferred to tmrLoad, so Load
    ''' returns before anything heavy begins.
    ''' </summary>
    Private Sub Report_Schedule_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        UpdateScheduleLog("CSV SCHEDULE LOADED: " & TranslateDateTime(Now), "Schedule")

        Try
            strArgumentsParameter = Nothing
            ' The loop stops after the first argument, so extra arguments are ignored. The timer
            ' is enabled only when at least one argument exists.
            For Each strArgument As String In My.Application.CommandLineArgs
                strArgumentsParameter = strArgument.ToString
                tmrLoad.Enabled = True
                Exit For
            Next

            ' With no argument, End terminates the process at once. The worker never runs and
            ' RunWorkerCompleted is never raised, so only the log line records the failure.
            If strArgumentsParameter Is Nothing Then
                UpdateScheduleLog("REPORT SCHEDULE UNABLE TO FIND SCHEDULEID AS PARAMETER", "Schedule")
                End
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Disabling the timer first makes this handler fire once, which matters because RunWorkerAsync
    ''' throws if the worker is already busy.
    ''' </summary>
    Private Sub tmrLoad_Tick(sender As Object, e As EventArgs) Handles tmrLoad.Tick
        tmrLoad.Enabled = False
        UpdateScheduleLog("REPORT SCHEDULE ON: " & TranslateDateTime(Now) & " FOR:" & strArgumentsParameter, "Schedule")
        ' DoWork runs on a pool thread; when it finishes, RunWorkerCompleted closes the
        ' application.
        BackgroundWorker1.RunWorkerAsync()
    End Sub

#Region "Get Tag Details For Loop"
    ''' <summary>
    ''' Loads the report's tag cells and graph series tags into Reports_Tag_DataTable, ordered by
    ''' table, row and column. A sub unit takes precedence over a unit, and unit-less tags are
    ''' always included. Errors are logged and rethrown, so GenerateReport skips the report.
    ''' </summary>
    Private Sub PopulateTagDataTable()
        ' Reads Reports_DT row 0 and the unit fields of ReportFormDataTable row 0, so
        ' GenerateReport must have set both for the current report and detail row before calling
        ' this.
        Try
            Dim strWhereCondition As String = String.Empty
            ' The first SELECT returns one row per tag control in the report's table cells, joined
            ' through cell, table, tag configuration and source configuration; SC.* and RT.* add
            ' every source and table column.
            strQuery = "SELECT RTCCT.ControlTagId,RTCCT.TagConfigId,RTCCT.UnitId,ControlType,TagPath,TagId,TagGroup,RTCCT.ControlText,
            SC.*,RT.*,RTC.RowNo,RTC.ColumnNo,RT.ReportSection,RT.SummaryTableRows,SummarySectionDisplay
            FROM Reports_Tables_Cells_Controls_Tags RTCCT 
            INNER JOIN Reports_Tables_Cells_Controls RTCC ON  RTCCT.ControlId=RTCC.ControlId
            INNER JOIN Reports_Tables_Cells RTC ON RTCC.CellId = RTC.CellId
            INNER JOIN Reports_Tables RT ON RTC.TableId = RT.TableId
            INNER JOIN Tag_Configuration TC ON RTCCT.TagConfigId = TC.TagConfigId
            INNER JOIN Source_Config SC ON SC.SourceId=TC.SourceId
            WHERE RTCC.ReportId=" & Reports_DT.Rows(0).Item("ReportId") & " AND (RTCCT.TagConfigId NOT NULL OR RTCCT.TagConfigId <> 0)"

            ' The unit filter is chosen in three steps: Sub_UnitId if set, else UnitId if set,
            ' else only unit-less tags. Example: Sub_UnitId "7" keeps tags whose UnitId is 7 plus
            ' those whose UnitId is NULL, '0' or ''.
            If ReportFormDataTable.Rows(0).Item("Sub_UnitId") <> String.Empty Then
                strWhereCondition &= " AND (RTCCT.UnitId=" & ReportFormDataTable.Rows(0).Item("Sub_UnitId") & "
                Or (RTCCT.UnitId  Is NULL Or RTCCT.UnitId='0' or RTCCT.UnitId=''))"
            ElseIf ReportFormDataTable.Rows(0).Item("Sub_UnitId") = String.Empty And ReportFormDataTable.Rows(0).Item("UnitId") <> String.Empty Then
                strWhereCondition &= " And (RTCCT.UnitId=" & ReportFormDataTable.Rows(0).Item("UnitId") & "
                Or (RTCCT.UnitId  Is NULL Or RTCCT.UnitId='0' or RTCCT.UnitId=''))"
            Else
                strWhereCondition &= " And (RTCCT.UnitId Is NULL Or RTCCT.UnitId ='0' or RTCCT.UnitId='')"
            End If

            Dim strTotalizerGraphQuery As String = String.Empty
            ' The second SELECT returns graph series tags. The tag comes from RTCCG.TagConfigId,
            ' but the unit filter still tests the parent tag control's RTCCT.UnitId. The select
            ' list mirrors the first one column for column, as UNION ALL needs; the result takes
            ' the first SELECT's names, so GraphTagId lands under ControlTagId and Series_Title
            ' under ControlText.
            strTotalizerGraphQuery &= " SELECT RTCCG.GraphTagId,RTCCG.TagConfigId,RTCCT.UnitId,ControlType,TagPath,TagId,TagGroup,RTCCG.Series_Title,
            SC.*,RT.*,RTC.RowNo,RTC.ColumnNo,RT.ReportSection,RT.SummaryTableRows,SummarySectionDisplay
            FROM Reports_Tables_Cells_Controls_Tags_Graph RTCCG 
            INNER JOIN Reports_Tables_Cells_Controls_Tags RTCCT ON RTCCT.ControlTagId=RTCCG.ControlTagId
            INNER JOIN Reports_Tables_Cells_Controls RTCC ON RTCC.ControlId=RTCCT.ControlId
            INNER JOIN Reports_Tables_Cells RTC ON RTC.CellId=RTCC.CellId
            INNER JOIN Reports_Tables RT ON RT.TableId=RTC.TableId
            INNER JOIN Tag_Configuration TC ON RTCCG.TagConfigId = TC.TagConfigId
           INNER JOIN Source_Config SC ON SC.SourceId=TC.SourceId
            WHERE RTCC.ReportId=" & Reports_DT.Rows(0).Item("ReportId") & " AND (RTCCG.TagConfigId NOT NULL OR RTCCG.TagConfigId <> 0)"

            ' Built separately because it must follow the second SELECT's WHERE clause, not the
            ' first.
            Dim strTotalizerGraphQueryWhereCondition As String = String.Empty
            If ReportFormDataTable.Rows(0).Item("Sub_UnitId") <> String.Empty Then
                strTotalizerGraphQueryWhereCondition &= " AND (RTCCT.UnitId=" & ReportFormDataTable.Rows(0).Item("Sub_UnitId") & "
                Or (RTCCT.UnitId  IS NULL OR RTCCT.UnitId='0' or RTCCT.UnitId=''))"
            ElseIf ReportFormDataTable.Rows(0).Item("Sub_UnitId") = String.Empty And ReportFormDataTable.Rows(0).Item("UnitId") <> String.Empty Then
                strTotalizerGraphQueryWhereCondition &= " AND  (RTCCT.UnitId=" & ReportFormDataTable.Rows(0).Item("UnitId") & "
                Or (RTCCT.UnitId  IS NULL OR RTCCT.UnitId='0' or RTCCT.UnitId=''))"
            Else
                strTotalizerGraphQueryWhereCondition &= " AND (RTCCT.UnitId  IS NULL OR RTCCT.UnitId='0' or RTCCT.UnitId='')"
            End If
            ' An ORDER BY placed after the UNION sorts the combined result, so table cells and
            ' graph tags come out together, ordered by table, row and column. TableSrNo comes from
            ' RT.*.
            Reports_Tag_DataTable = GetSQLiteDataTable(strQuery & strWhereCondition & " UNION ALL " & strTotalizerGraphQuery & strTotalizerGraphQueryWhereCondition & " ORDER BY TableSrNo,RowNo,ColumnNo", strConfigDBName, True)
            If Reports_Tag_DataTable.Rows.Count = 0 Then
                strWhereCondition = " AND (RTCCT.UnitId  IS NULL OR RTCCT.UnitId='0' or RTCCT.UnitId='')"
                strTotalizerGraphQueryWhereCondition = " AND (RTCCT.UnitId  IS NULL OR RTCCT.UnitId='0' or RTCCT.UnitId='')"
                Reports_Tag_DataTable = GetSQLiteDataTable(strQuery & strWhereCondition & " UNION ALL " & strTotalizerGraphQuery & strTotalizerGraphQueryWhereCondition & " ORDER BY TableSrNo,RowNo,ColumnNo", strConfigDBName, True)
            End If
        Catch ex As Exception
            ' Throw without an argument keeps the original stack. GenerateReport's per-report
            ' Catch logs it again and moves to the next report id.
            UpdateScheduleLog("GETTING TAG DETAILS: " & ex.Message, "Schedule")
            Throw
        End Try
    End Sub
#End Region

#Region "Genreate Report"
    ''' <summary>
    ''' For each report id, loads that report's layout tables into the shared globals and fills
    ''' ReportFormDataTable row 0. It then builds the report once per schedule detail row, or once
    ''' with defaults when there are none, and calls MoveFile after every build. The two strings set
    ''' the window; MyDataRow is the shift row for "SH" schedules and Nothing otherwise.
    ''' </summary>
    Private Sub GenerateReport(strFromDateTime As String, strToDateTIme As String, ByVal MyDataRow As DataRow)
        Dim intReportLoop As Integer
        ' Each report id gets its own Try, so a failure logs that id and the loop goes on to the
        ' next one.
        For intReportLoop = 0 To strReportIds.Length - 1
            Try
                UpdateScheduleLog("LOOP FOR Report:- " & strReportIds(intReportLoop).ToString, "Schedule")

#Region "Populate datatable to store the report details from configdb"
                ' Later lines read Rows(0) without checking. An id with no Reports row throws an
                ' index error, which is caught and logged below.
                Reports_DT = GetSQLiteDataTable("SELECT * FROM Reports where ReportId=" & strReportIds(intReportLoop), strConfigDBName, True)
                Reports_Tables_DT = GetSQLiteDataTable("SELECT * FROM Reports_Tables where ReportId=" & strReportIds(intReportLoop), strConfigDBName, True)
                Reports_Tables_Cells_DT = GetSQLiteDataTable("SELECT * FROM Reports_Tables_Cells where ReportId=" & strReportIds(intReportLoop), strConfigDBName, True)

                Reports_Tables_Cells_Controls_DT = GetSQLiteDataTable("SELECT * FROM Reports_Tables_Cells_Controls where ReportId=" & strReportIds(intReportLoop), strConfigDBName, True)

                Reports_Tables_Cells_Controls_Tags_DT = GetSQLiteDataTable("SELECT RTCCT.*,TC.TagName,TC.TagPath FROM Reports_Tables_Cells_Controls_Tags RTCCT Left Outer Join 
          Tag_Configuration TC on TC.TagConfigId=RTCCT.TagConfigId
          where ReportId=" & strReportIds(intReportLoop), strConfigDBName, True)

                Reports_Tables_Cells_Controls_Graph_DT = GetSQLiteDataTable("SELECT * FROM Reports_Tables_Cells_Controls_Tags_Graph where ReportId=" & strReportIds(intReportLoop), strConfigDBName, True)

                ' ReportType is quoted as text. The first matching module supplies ModuleName, so
                ' a type with no module row throws and skips this report.
                Reports_Modules_DT = GetSQLiteDataTable("SELECT * FROM Reports_Modules where ReportType='" & Reports_DT.Rows(0).Item("ReportType") & "'", strConfigDBName, True)
                ' CreateReportFormDataTable in DoWork makes the table. One row is added the first
                ' time and then reused for every report, detail row and shift.
                If Not ReportFormDataTable Is Nothing Then
                    If ReportFormDataTable.Rows.Count = 0 Then
                        ReportFormDataTable.Rows.Add()
                    End If
                End If

                ' Passing the dates through TranslateDateTime keeps them in the same text form
                ' that GetESignatureData later compares against the log.
                ReportFormDataTable.Rows(0).Item("FromDateTime") = TranslateDateTime(strFromDateTime)
                ReportFormDataTable.Rows(0).Item("ToDateTime") = TranslateDateTime(strToDateTIme)

                ReportFormDataTable.Rows(0).Item("ReportId") = strReportIds(intReportLoop)
                ReportFormDataTable.Rows(0).Item("ReportType") = Reports_DT.Rows(0).Item("ReportType").ToString
                ' Appending "" turns a DBNull ModuleName into an empty string instead of failing
                ' the assignment.
                ReportFormDataTable.Rows(0).Item("ReportTypeTitle") = Reports_Modules_DT.Rows(0).Item("ModuleName") & ""
                ReportFormDataTable.Rows(0).Item("ReportName") = Reports_DT.Rows(0).Item("ReportAlias").ToString
                ReportFormDataTable.Rows(0).Item("ReportCode") = Reports_DT.Rows(0).Item("ReportCode").ToString

#End Region

                'get schedule query from report database
                If Not Reports_Schedule_Details_DT Is Nothing Then
                    ' The details depend only on the ScheduleId, so the same rows are reloaded for
                    ' every report id. The previous table is disposed first.
                    Reports_Schedule_Details_DT.Dispose()
                End If

                strQuery = "SELECT * FROM Reports_Schedule_Details WHERE ScheduleId=" & Reports_Schedule_DT.Rows(0).Item("ScheduleId")
                Reports_Schedule_Details_DT = GetSQLiteDataTable(strQuery, strConfigDBName, True)

#Region "Find Report Seritive to each Unit and Sub_Unit"
                'for each unit and sub unit ReportFormDataTable need to fill up
                If Not Reports_Schedule_Details_DT Is Nothing Then
                    ' Each detail row is one combination of unit, sub unit, product, tags, log
                    ' interval and AddOn values, and the report is built once per row. An empty
                    ' result goes to the default branch below.
                    If Reports_Schedule_Details_DT.Rows.Count > 0 Then

#Region "Filter Unit Details"
                        ' intLoop is a class field; BackupDatabase also writes it, but the two
                        ' never run in the same pass.
                        For intLoop = 0 To Reports_Schedule_Details_DT.Rows.Count - 1
                            ' Unit fields are cleared before each row so that a row with no unit
                            ' does not inherit the previous row's unit.
                            ReportFormDataTable.Rows(0).Item("UnitId") = String.Empty
                            ReportFormDataTable.Rows(0).Item("Unit_Name") = String.Empty
                            ReportFormDataTable.Rows(0).Item("Unit_Code") = String.Empty
                            ReportFormDataTable.Rows(0).Item("Unit_Desc") = String.Empty


                            ' Appending "" makes a DBNull UnitId compare as empty, so such a row
                            ' keeps the cleared fields.
                            If Reports_Schedule_Details_DT.Rows(intLoop).Item("UnitId") & "" <> String.Empty Then
                                ReportFormDataTable.Rows(0).Item("UnitId") = Reports_Schedule_Details_DT.Rows(intLoop).Item("UnitId") & ""
                                ' If no unit row matches, UnitId stays set while its name, code
                                ' and description stay empty.
                                Temp_DT = GetSQLiteDataTable("SELECT * FROM Units WHERE UnitId=" & Reports_Schedule_Details_DT.Rows(intLoop).Item("UnitId"), strConfigDBName, True)
                                If Not Temp_DT Is Nothing Then
                                    If Temp_DT.Rows.Count > 0 Then
                                        ReportFormDataTable.Rows(0).Item("Unit_Name") = Temp_DT.Rows(0).Item("UnitName") & ""
                                        ReportFormDataTable.Rows(0).Item("Unit_Code") = Temp_DT.Rows(0).Item("UnitCode") & ""
                                        ReportFormDataTable.Rows(0).Item("Unit_Desc") = Temp_DT.Rows(0).Item("UnitDesc") & ""
                                    End If
                                End If
                                If Not Temp_DT Is Nothing Then
                                    Temp_DT.Dispose()
                                End If
                            End If

#Region "Filter SubUnit Details"
                            ' Sub units are looked up in the same Units table as units; only the
                            ' target fields differ.
                            ReportFormDataTable.Rows(0).Item("Sub_UnitId") = String.Empty
                            ReportFormDataTable.Rows(0).Item("Sub_Unit_Name") = String.Empty
                            ReportFormDataTable.Rows(0).Item("Sub_Unit_Code") = String.Empty
                            ReportFormDataTable.Rows(0).Item("Sub_Unit_Desc") = String.Empty
                            If Reports_Schedule_Details_DT.Rows(intLoop).Item("Sub_UnitId") & "" <> String.Empty Then
                                ReportFormDataTable.Rows(0).Item("Sub_UnitId") = Reports_Schedule_Details_DT.Rows(intLoop).Item("Sub_UnitId") & ""
                                Temp_DT = GetSQLiteDataTable("SELECT * FROM Units WHERE UnitId=" & Reports_Schedule_Details_DT.Rows(intLoop).Item("Sub_UnitId"), strConfigDBName, True)
                                If Not Temp_DT Is Nothing Then
                                    If Temp_DT.Rows.Count > 0 Then
                                        ReportFormDataTable.Rows(0).Item("Sub_Unit_Name") = Temp_DT.Rows(0).Item("UnitName") & ""
                                        ReportFormDataTable.Rows(0).Item("Sub_Unit_Code") = Temp_DT.Rows(0).Item("UnitCode") & ""
                                        ReportFormDataTable.Rows(0).Item("Sub_Unit_Desc") = Temp_DT.Rows(0).Item("UnitDesc") & ""
                                    End If
                                End If
                                If Not Temp_DT Is Nothing Then
                                    Temp_DT.Dispose()
                                End If
                            End If
#End Region

#Region "Filter Product Details"
                            ' Product fields are cleared and refilled from the Products table in
                            ' the same way as units.
                            ReportFormDataTable.Rows(0).Item("ProductId") = String.Empty
                            ReportFormDataTable.Rows(0).Item("ProductName") = String.Empty
                            ReportFormDataTable.Rows(0).Item("ProductCode") = String.Empty
                            If Reports_Schedule_Details_DT.Rows(intLoop).Item("ProductId") & "" <> String.Empty Then
                                ReportFormDataTable.Rows(0).Item("ProductId") = Reports_Schedule_Details_DT.Rows(intLoop).Item("ProductId") & ""
                                Temp_DT = GetSQLiteDataTable("SELECT * FROM Products WHERE ProductId=" & Reports_Schedule_Details_DT.Rows(intLoop).Item("ProductId"), strConfigDBName, True)
                                If Not Temp_DT Is Nothing Then
                                    If Temp_DT.Rows.Count > 0 Then
                                        ReportFormDataTable.Rows(0).Item("ProductName") = Temp_DT.Rows(0).Item("ProductName") & ""
                                        ReportFormDataTable.Rows(0).Item("ProductCode") = Temp_DT.Rows(0).Item("ProductCode") & ""
                                    End If
                                End If
                                If Not Temp_DT Is Nothing Then
                                    Temp_DT.Dispose()
                                End If
                            End If
#End Region

                            ' Scheduled builds have no log section, batch or lot context, so these
                            ' fields are always emptied.
                            ReportFormDataTable.Rows(0).Item("LogSection") = String.Empty

                            ' Copied as stored; Tag_Name is left empty for detail-row builds.
                            ReportFormDataTable.Rows(0).Item("TagConfigIds") = Reports_Schedule_Details_DT.Rows(intLoop).Item("TagConfigIds") & ""
                            ReportFormDataTable.Rows(0).Item("Tag_Name") = String.Empty
                            ReportFormDataTable.Rows(0).Item("BatchNo") = String.Empty
                            ReportFormDataTable.Rows(0).Item("BatchId") = String.Empty
                            ReportFormDataTable.Rows(0).Item("BatchStartTime") = String.Empty
                            ReportFormDataTable.Rows(0).Item("BatchEndTime") = String.Empty
                            ReportFormDataTable.Rows(0).Item("BatchEvents") = String.Empty
                            ReportFormDataTable.Rows(0).Item("BatchEvents_Text") = String.Empty
                            ReportFormDataTable.Rows(0).Item("BatchSize") = String.Empty

#Region "Shift Details"
                            ReportFormDataTable.Rows(0).Item("ShiftId") = String.Empty
                            ReportFormDataTable.Rows(0).Item("ShiftName") = String.Empty
                            ReportFormDataTable.Rows(0).Item("ShiftStartTime") = String.Empty
                            ReportFormDataTable.Rows(0).Item("ShiftEndTime") = String.Empty
                            ' For non-shift schedules MyDataRow is Nothing, so indexing it throws.
                            ' The empty Catch absorbs that and the four shift fields stay empty.
                            Try
                                If MyDataRow("ShiftId").ToString <> String.Empty Then
                                    ReportFormDataTable.Rows(0).Item("ShiftId") = MyDataRow("ShiftId")
                                    ReportFormDataTable.Rows(0).Item("ShiftName") = MyDataRow("ShiftName")
                                    ' Shift start and end are the window passed in, which DoWork
                                    ' built from the shift's FromTime and GetShiftEndDate.
                                    ReportFormDataTable.Rows(0).Item("ShiftStartTime") = strFromDateTime
                                    ReportFormDataTable.Rows(0).Item("ShiftEndTime") = strToDateTIme
                                End If
                            Catch ex As Exception
                            End Try
#End Region

                            ' Log interval, graph filter and AddOn values come from the current
                            ' detail row.
                            If Reports_Schedule_Details_DT.Rows(intLoop).Item("LogIntervalType") & "" = "M" Then
                                ' "M" means minutes, and intLogInterval is kept in seconds.
                                ' Example: LogInterval 5 shows "5 (In Min)" and sets
                                ' intLogInterval to 300. Val gives 0 for non-numeric text.
                                ReportFormDataTable.Rows(0).Item("LogIntervalType") = Reports_Schedule_Details_DT.Rows(intLoop).Item("LogIntervalType").ToString
                                ReportFormDataTable.Rows(0).Item("LogInterval") = Reports_Schedule_Details_DT.Rows(intLoop).Item("LogInterval") & " (In Min)"
                                intLogInterval = Val(Reports_Schedule_Details_DT.Rows(intLoop).Item("LogInterval")) * 60
                            ElseIf Reports_Schedule_Details_DT.Rows(intLoop).Item("LogIntervalType") & "" = "S" Then
                                ReportFormDataTable.Rows(0).Item("LogIntervalType") = Reports_Schedule_Details_DT.Rows(intLoop).Item("LogIntervalType").ToString
                                ReportFormDataTable.Rows(0).Item("LogInterval") = Reports_Schedule_Details_DT.Rows(intLoop).Item("LogInterval") & " (In Sec)"
                                ' "S" means seconds, so the stored number is used as is.
                                intLogInterval = Reports_Schedule_Details_DT.Rows(intLoop).Item("LogInterval")
                            Else
                                ' Any other type, including an empty one, falls back to one
                                ' second.
                                ReportFormDataTable.Rows(0).Item("LogIntervalType") = "S"
                                ReportFormDataTable.Rows(0).Item("LogInterval") = 1
                                intLogInterval = 1
                            End If
                            ' Marks builds made by this process as unattended runs.
                            ReportFormDataTable.Rows(0).Item("CurrentUser") = "Auto Schedule"
                            ReportFormDataTable.Rows(0).Item("GraphFilterOption") = Reports_Schedule_Details_DT.Rows(intLoop).Item("GraphFilterOption") & ""
                            ReportFormDataTable.Rows(0).Item("AddOn1") = Reports_Schedule_Details_DT.Rows(intLoop).Item("AddOn1") & ""
                            ReportFormDataTable.Rows(0).Item("AddOn2") = Reports_Schedule_Details_DT.Rows(intLoop).Item("AddOn2") & ""
                            ReportFormDataTable.Rows(0).Item("AddOn3") = Reports_Schedule_Details_DT.Rows(intLoop).Item("AddOn3") & ""
                            ReportFormDataTable.Rows(0).Item("AddOn4") = Reports_Schedule_Details_DT.Rows(intLoop).Item("AddOn4") & ""
                            ReportFormDataTable.Rows(0).Item("AddOn5") = Reports_Schedule_Details_DT.Rows(intLoop).Item("AddOn5") & ""
                            ReportFormDataTable.Rows(0).Item("AddOn6") = Reports_Schedule_Details_DT.Rows(intLoop).Item("AddOn6") & ""
                            ReportFormDataTable.Rows(0).Item("AddOn7") = Reports_Schedule_Details_DT.Rows(intLoop).Item("AddOn7") & ""

                            ReportFormDataTable.Rows(0).Item("LotNo") = String.Empty
                            ReportFormDataTable.Rows(0).Item("LotId") = String.Empty

                            ' Stamped per build, so each detail row's output carries its own print
                            ' time.
                            ReportFormDataTable.Rows(0).Item("PrintDateTime") = TranslateDateTime(Now.ToString)

                            ' Both calls read the unit, sub unit, product, shift and date fields
                            ' just set, so they must come after all the assignments above and
                            ' before CreateReport.
                            PopulateTagDataTable()
                            GetESignatureData()

                            UpdateScheduleLog("START REPORT " & Reports_DT.Rows(0).Item("ReportId").ToString(), "Schedule")
                            ' A fresh BackgroundWorker is handed to each CreateReport call and
                            ' disposed once the call returns.
                            objBackgroundWorker = New BackgroundWorker
                            Dim objCreateReportNew As New clsCreateReport_1_1
                            objCreateReportNew.CreateReport(Reports_DT.Rows(0).Item("ReportId"), "R", objBackgroundWorker, True)
                            If Not objBackgroundWorker Is Nothing Then objBackgroundWorker.Dispose()
                            objCreateReportNew = Nothing
                            ' Runs after every build, so each detail row's output is copied, and
                            ' maybe emailed, before the next build starts.
                            MoveFile()
                            ' The START and END lines bracket one detail row, which lets the log
                            ' show which combination failed.
                            UpdateScheduleLog("END REPORT " & Reports_DT.Rows(0).Item("ReportId").ToString(), "Schedule")
                        Next

#End Region

#Region "If Schedule Details Is Not Exist Then Filter Data With Default Value"

                    Else
                        ' Default branch: with no detail rows every filter is cleared, the log
                        ' interval becomes one minute, the graph option becomes "DG", and the
                        ' report is built once for the window.
                        ReportFormDataTable.Rows(0).Item("UnitId") = String.Empty
                        ReportFormDataTable.Rows(0).Item("Unit_Name") = String.Empty
                        ReportFormDataTable.Rows(0).Item("Unit_Code") = String.Empty
                        ReportFormDataTable.Rows(0).Item("Unit_Desc") = String.Empty

                        ReportFormDataTable.Rows(0).Item("Sub_UnitId") = String.Empty
                        ReportFormDataTable.Rows(0).Item("Sub_Unit_Name") = String.Empty
                        ReportFormDataTable.Rows(0).Item("Sub_Unit_Code") = String.Empty
                        ReportFormDataTable.Rows(0).Item("Sub_Unit_Desc") = String.Empty

                        ReportFormDataTable.Rows(0).Item("ProductId") = String.Empty
                        ReportFormDataTable.Rows(0).Item("ProductName") = String.Empty
                        ReportFormDataTable.Rows(0).Item("ProductCode") = String.Empty

                        ReportFormDataTable.Rows(0).Item("LogSection") = String.Empty

                        ReportFormDataTable.Rows(0).Item("TagConfigIds") = String.Empty
                        ReportFormDataTable.Rows(0).Item("Tag_Name") = strTagConfigIds
                        ReportFormDataTable.Rows(0).Item("BatchNo") = String.Empty
                        ReportFormDataTable.Rows(0).Item("BatchId") = String.Empty
                        ReportFormDataTable.Rows(0).Item("BatchStartTime") = String.Empty
                        ReportFormDataTable.Rows(0).Item("BatchEndTime") = String.Empty
                        ReportFormDataTable.Rows(0).Item("BatchEvents") = String.Empty
                        ReportFormDataTable.Rows(0).Item("BatchEvents_Text") = String.Empty
                        ReportFormDataTable.Rows(0).Item("BatchSize") = String.Empty

#Region "Shift Details"
                        ReportFormDataTable.Rows(0).Item("ShiftId") = String.Empty
                        ReportFormDataTable.Rows(0).Item("ShiftName") = String.Empty
                        ReportFormDataTable.Rows(0).Item("ShiftStartTime") = String.Empty
                        ReportFormDataTable.Rows(0).Item("ShiftEndTime") = String.Empty
                        Try
                            If MyDataRow("ShiftId").ToString <> String.Empty Then
                                ReportFormDataTable.Rows(0).Item("ShiftId") = MyDataRow("ShiftId")
                                ReportFormDataTable.Rows(0).Item("ShiftName") = MyDataRow("ShiftName")
                                ReportFormDataTable.Rows(0).Item("ShiftStartTime") = strFromDateTime
                                ReportFormDataTable.Rows(0).Item("ShiftEndTime") = strToDateTIme
                            End If
                        Catch ex As Exception
                        End Try
#End Region

                        ' One minute, shown as "1 (In Min)", is 60 seconds in intLogInterval,
                        ' matching the "M" conversion above.
                        ReportFormDataTable.Rows(0).Item("LogIntervalType") = "M"
                        ReportFormDataTable.Rows(0).Item("LogInterval") = "1 (In Min)"
                        intLogInterval = 60
                        ReportFormDataTable.Rows(0).Item("CurrentUser") = "Auto Schedule"
                        ReportFormDataTable.Rows(0).Item("GraphFilterOption") = "DG"
                        ReportFormDataTable.Rows(0).Item("AddOn1") = String.Empty
                        ReportFormDataTable.Rows(0).Item("AddOn2") = String.Empty
                        ReportFormDataTable.Rows(0).Item("AddOn3") = String.Empty
                        ReportFormDataTable.Rows(0).Item("AddOn4") = String.Empty
                        ReportFormDataTable.Rows(0).Item("AddOn5") = String.Empty
                        ReportFormDataTable.Rows(0).Item("AddOn6") = String.Empty
                        ReportFormDataTable.Rows(0).Item("AddOn7") = String.Empty

                        'Batch Details
                        ReportFormDataTable.Rows(0).Item("LotNo") = String.Empty
                        ReportFormDataTable.Rows(0).Item("LotId") = String.Empty

                        ReportFormDataTable.Rows(0).Item("PrintDateTime") = TranslateDateTime(Now.ToString)

                        PopulateTagDataTable()
                        ' Same order as the detail-row branch: tags and e-signature data are
                        ' loaded from the filled row before the report is created.
                        GetESignatureData()

                        objBackgroundWorker = New BackgroundWorker
                        Dim objCreateReportNew As New clsCreateReport_1_1
                        objCreateReportNew.CreateReport(Reports_DT.Rows(0).Item("ReportId"), "R", objBackgroundWorker, False)
                        If Not objBackgroundWorker Is Nothing Then objBackgroundWorker.Dispose()
                        objCreateReportNew = Nothing
                        MoveFile()
                    End If
#End Region

                End If

#End Region

            Catch ex As Exception
                ' Logs the report id with the exception message; the loop continues with the next
                ' id.
                UpdateScheduleLog("ERROR WHILE PROCESSING REPORT ID:- " & strReportIds(intReportLoop).ToString & vbNewLine & ex.Message.ToString, "Schedule")
            End Try
        Next
    End Sub
#End Region

#Region "Move File To specific Location"
    ''' <summary>
    ''' Runs only when pdfPath exists. It creates the schedule folder if needed, takes the target
    ''' name from SaveFile, replaces any file already there, switches the extension for non-PDF
    ''' output, copies the file and then emails it if EmailOption is "1". Any error is logged and
    ''' the build counts as done.
    ''' </summary>
    Private Sub MoveFile()
        ' pdfPath is the shared path of the latest output, whatever its format; only the extension
        ' of the target name changes below.
        If File.Exists(pdfPath) = True Then
            Try
                If Not Directory.Exists(Reports_Schedule_DT.Rows(0).Item("FolderPath")) Then
                    Directory.CreateDirectory(Reports_Schedule_DT.Rows(0).Item("FolderPath"))
                End If
                'Move file to specific location
                strFileName = SaveFile(Reports_Schedule_DT.Rows(0).Item("FolderPath"))
                ' An empty name from SaveFile skips both the copy and the email.
                If strFileName <> String.Empty Then
                    If File.Exists(strFileName) Then
                        ' An existing target is deleted first; File.Copy with overwrite True would
                        ' also replace it.
                        File.Delete(strFileName)
                    End If
                    If Reports_DT.Rows(0).Item("ReportOutput").ToString.ToUpper <> "PDF" Then
                        ' Replace compares as binary by default, so only a lowercase ".pdf"
                        ' changes. Example: "D:\Out\Daily.pdf" becomes "D:\Out\Daily.xlsx".
                        strFileName = Replace(strFileName, ".pdf", ".xlsx")
                    End If
                    ' A copy, not a move: the file at pdfPath stays where it is.
                    File.Copy(pdfPath, strFileName, True)
                    ' Takes the last segment after a backslash. Example: "D:\Out\Daily.xlsx" gives
                    ' "Daily.xlsx", which SendEmail shows as the attachment name.
                    strEmailFile = strFileName.Split("\")(strFileName.Split("\").Length - 1)

                    If Reports_Schedule_DT.Rows(0).Item("EmailOption") = "1" Then
                        SendEmail(strFileName)
                    End If
                End If
            Catch ex As Exception
                UpdateScheduleLog("UNABLE TO COPY FILE" & ex.Message, "Schedule")
            End Try
        End If
    End Sub
#End Region

#Region "Get ESignature Details"
    ''' <summary>
    ''' Resets the level and log id to 0 for every build so that nothing carries over. Only when the
    ''' decrypted ESignature setting is "Y" does it look for a signature log row with the same
    ''' window, unit or sub unit, product, shift and report, and store the first match's
    ''' ESignatureLogId.
    ''' </summary>
    Private Sub GetESignatureData()
        ReportFormDataTable.Rows(0).Item("ESignatureLevel") = 0
        ReportFormDataTable.Rows(0).Item("ESignatureLogId") = 0
        Reports_ESignature_Log = Nothing
        If clsCryptography.Decrypt(ApplicationSetup_DT.Rows(0).Item("ESignature")).ToString = "Y" Then
            ReportFormDataTable.Rows(0).Item("ESignatureLevel") = ApplicationSetup_DT.Rows(0).Item("ESignatureLevel")
            strQuery = "SELECT * FROM E_Signature_Log "
            ' The dates are compared as exact text in TranslateDateTime form, so only a log row
            ' for exactly this window matches.
            strQuery &= " WHERE FromDateTime='" & TranslateDateTime(ReportFormDataTable.Rows(0).Item("FromDateTime")) & "' AND ToDateTime='" & TranslateDateTime(ReportFormDataTable.Rows(0).Item("ToDateTime")) & "'"
            ' Sub unit takes precedence over unit, the same rule PopulateTagDataTable uses; with
            ' neither set, no unit condition is added.
            If ReportFormDataTable.Rows(0).Item("Sub_UnitId") & "" <> String.Empty Then
                strQuery &= " AND Sub_UnitId=" & ReportFormDataTable.Rows(0).Item("Sub_UnitId")
            ElseIf ReportFormDataTable.Rows(0).Item("Sub_UnitId") & "" = String.Empty And ReportFormDataTable.Rows(0).Item("UnitId") & "" <> String.Empty Then
                strQuery &= " AND UnitId=" & ReportFormDataTable.Rows(0).Item("UnitId")
            End If
            If ReportFormDataTable.Rows(0).Item("ProductId") & "" <> String.Empty Then
                strQuery &= " AND ProductId=" & ReportFormDataTable.Rows(0).Item("ProductId")
            End If
            If ReportFormDataTable.Rows(0).Item("ShiftId") & "" <> String.Empty Then
                strQuery &= " AND ShiftId=" & ReportFormDataTable.Rows(0).Item("ShiftId")
            End If
            ' ReportId is quoted, unlike the other ids.
            strQuery &= " AND ReportId='" & ReportFormDataTable.Rows(0).Item("ReportId") & "'"
            ' Sets the shared strSQlConnectionString that the next call reads; BackupDatabase also
            ' overwrites that same global.
            GetLogSQLConnectionString()
            Reports_ESignature_Log = GetSQLDataTable(strQuery, strSQlConnectionString, False)
            If Not Reports_ESignature_Log Is Nothing Then
                If Reports_ESignature_Log.Rows.Count > 0 Then
                    ReportFormDataTable.Rows(0).Item("ESignatureLogId") = Reports_ESignature_Log.Rows(0).Item("ESignatureLogId")
                    ' AcceptChanges runs only when a matching log row is found, marking the row
                    ' unchanged.
                    ReportFormDataTable.AcceptChanges()
                End If
            End If
        End If
    End Sub
#End Region

#Region "Check Visibility of control from Reports_Screen table"
    ''' <summary>
    ''' Finds the lookup row whose ControlCode matches, then looks for a Reports_Screen row for the
    ''' same ReportScreenLockUpId. If one exists it returns that row's ControlVisibleText, otherwise
    ''' the lookup's ControlVisible. When Select finds nothing, CopyToDataTable throws: on the first
    ''' lookup the exception reaches the caller, while on the second it is caught and read as no
    ''' override.
    ''' </summary>
    Private Function CheckControlVisibility(strControlType As String) As String
        Temp_DT = Reports_Screen_Lookup_DT.Select("ControlCode='" & strControlType & "'").CopyToDataTable
        Try
            Temp_1_DT = Reports_Screen_DT.Select("ReportScreenLockUpId=" & Temp_DT.Rows(0).Item("ReportScreenLockUpId")).CopyToDataTable
        Catch ex As Exception
            Temp_1_DT = Nothing
        End Try
        If Not Temp_1_DT Is Nothing AndAlso Temp_1_DT.Rows.Count > 0 Then
            CheckControlVisibility = Temp_1_DT.Rows(0).Item("ControlVisibleText")
        Else
            CheckControlVisibility = Temp_DT.Rows(0).Item("ControlVisible").ToString
        End If
        If Not Temp_1_DT Is Nothing Then Temp_1_DT.Dispose()
        If Not Temp_DT Is Nothing Then Temp_DT.Dispose()
    End Function
#End Region

#Region "Send Email"
    ''' <summary>
    ''' Sends the copied report using SMTP_Config_DT row 0, loaded once in DoWork. A missing table
    ''' or an empty one is logged and nothing is sent.
    ''' </summary>
    Private Sub SendEmail(strEmailFilePath As String)
        If SMTP_Config_DT Is Nothing Then
            UpdateScheduleLog("SMTP CONFIG NOT DEFINED", "Schedule")
            Exit Sub
        End If
        If SMTP_Config_DT.Rows.Count = 0 Then
            UpdateScheduleLog("SMTP CONFIG NOT CONFIGURED", "Schedule")
            Exit Sub
        Else
            SmtpServer = New SmtpClient()
            mail = New MailMessage()

            ' Credentials are set only when SMTPAuthentication is "1"; otherwise the client sends
            ' without them.
            If Not SMTP_Config_DT.Rows(0).Item("SMTPAuthentication").ToString = "1" Then
                'do nothing
            Else
                SmtpServer.Credentials = New System.Net.NetworkCredential(SMTP_Config_DT.Rows(0).Item("SMTPUserName").ToString, SMTP_Config_DT.Rows(0).Item("SMTPPassword").ToString)
            End If
            Try
                ' Port and host are set inside the Try, so a bad value is logged as a mail error.
                SmtpServer.Port = SMTP_Config_DT.Rows(0).Item("SMTPPort")
                SmtpServer.Host = SMTP_Config_DT.Rows(0).Item("SMTPAddress")
                If SMTP_Config_DT.Rows(0).Item("SMTPSSL").ToString = "1" Then
                    SmtpServer.EnableSsl = True
                Else
                    SmtpServer.EnableSsl = False
                End If

                ' Recipients are the schedule's EmailAddress split on commas, and each piece goes
                ' to To.Add. A trailing comma leaves an empty piece, which To.Add rejects, so the
                ' send is skipped and logged.
                Emailaddr = Reports_Schedule_DT.Rows(0).Item("EmailAddress").ToString.Split(",")
                ' The sender is the configured SMTPEmail with the fixed display name "System
                ' Email".
                mail.From = New MailAddress(SMTP_Config_DT.Rows(0).Item("SMTPEmail"), "System Email", System.Text.Encoding.UTF8)
                For to_send As Integer = 0 To Emailaddr.Length - 1
                    mail.To.Add(Emailaddr(to_send))
                Next
                mail.Subject = Reports_Schedule_DT.Rows(0).Item("EmailSubject").ToString
                ' The body is the schedule's text, a blank line, then the configured signature.
                mail.Body = Reports_Schedule_DT.Rows(0).Item("EmailContent").ToString & vbNewLine & vbNewLine & SMTP_Config_DT.Rows(0).Item("SMTPSignature").ToString
                mail.DeliveryNotificationOptions = DeliveryNotificationOptions.OnFailure
                ' The file is attached only if it still exists; strEmailFile from MoveFile gives
                ' the name the recipient sees.
                If System.IO.File.Exists(strEmailFilePath) = True Then
                    objAttachment = New Attachment(strEmailFilePath)
                    objAttachment.Name = strEmailFile
                    mail.Attachments.Add(objAttachment)
                End If
                ' Send blocks until the server answers, and any failure falls to the Catch below.
                SmtpServer.Send(mail)
            Catch ex As Exception
                UpdateScheduleLog("Error Sending Mail" & vbNewLine & ReplaceStr1(ex.Message), "Schedule")
            Finally
                ' The Finally block disposes the client, message and attachment whether or not
                ' sending worked.
                If Not SmtpServer Is Nothing Then
                    SmtpServer.Dispose()
                End If
                If Not mail Is Nothing Then
                    mail.Dispose()
                End If
                If Not objAttachment Is Nothing Then
                    objAttachment.Dispose()
                End If
            End Try
        End If
    End Sub
#End Region

#Region "Delete Task Schedulers"
    ''' <summary>
    ''' Returns "1" when the call succeeds, whether or not a task matched, and the exception message
    ''' on failure. The Using block releases the TaskService connection to the local Task Scheduler.
    ''' </summary>
    Private Function DeleteTask(strTaskName As String) As String
        DeleteTask = "0"
        Using ts As New TaskService()
            Try
                ' Matches the name case-insensitively, and only among tasks in the root folder;
                ' deletion then uses the name as given.
                Dim t = (From tasks In ts.RootFolder.GetTasks Where tasks.Name.ToLower = strTaskName.ToLower).FirstOrDefault
                If Not t Is Nothing Then
                    ts.RootFolder.DeleteTask(strTaskName)
                End If
                DeleteTask = "1"
            Catch ex As Exception
                DeleteTask = ex.Message
            End Try
        End Using
    End Function
#End Region

#Region "Backup Database"
    ''' <summary>
    ''' For database schedules strReportIds holds SourceIds. Each source is backed up to
    ''' FolderPath\&lt;database&gt;_&lt;stamp&gt;.bak. "DB" schedules first remove the backup from
    ''' two periods back, and "DBT" schedules, after a successful backup, delete rows up to the
    ''' window end from the configured tables.
    ''' </summary>
    Private Sub BackupDatabase()
        UpdateScheduleLog("STARTED BACKUP DATABASE", "Schedule")
        Source_Config_DT = Nothing
        Dim intSourceLoop As Integer
        For intSourceLoop = 0 To strReportIds.Length - 1
            Try
                ' Each source runs in its own Try; a missing source is logged and skipped.
                Source_Config_DT = GetSQLiteDataTable("SELECT * FROM Source_Config WHERE SourceId=" & strReportIds(intSourceLoop), strConfigDBName, False)
                If Source_Config_DT Is Nothing OrElse Source_Config_DT.Rows.Count = 0 Then
                    UpdateScheduleLog("UNABLE TO FIND SOURCE ID:- " & strReportIds(intSourceLoop), "Schedule")
                    Continue For
                End If
                ' Points the shared connection string at this source's server for the backup and
                ' delete statements below.
                strSQlConnectionString = GetSqlconnectionString(Source_Config_DT.Rows(0).Item("SourceId"), False)

                If Reports_Schedule_DT.Rows(0).Item("ReportType") = "DB" Then
                    ' Only "DB" prunes old files, using the same name pattern as below.
                    DeleteOldFile(Reports_Schedule_DT.Rows(0).Item("FolderPath").ToString, Source_Config_DT.Rows(0).Item("SourceDataBase").ToString, Reports_Schedule_DT.Rows(0).Item("ScheduleType").ToString)
                End If
                'generate backup file name
                If Reports_Schedule_DT.Rows(0).Item("ScheduleType") = "D" Or Reports_Schedule_DT.Rows(0).Item("ScheduleType") = "W" Then
                    ' Daily and weekly share the DDMMYYYY stamp, so a second run on the same day
                    ' targets the same file. Monthly uses MMYYYY and yearly uses YYYY; for
                    ' example, a monthly backup of Db1 goes to Db1_<MMYYYY>.bak.
                    strFileName = Reports_Schedule_DT.Rows(0).Item("FolderPath").ToString & "\" & Source_Config_DT.Rows(0).Item("SourceDataBase").ToString & "_" & TranslateDate(Now, "DDMMYYYY") & ".bak"
                ElseIf Reports_Schedule_DT.Rows(0).Item("ScheduleType") = "M" Then
                    strFileName = Reports_Schedule_DT.Rows(0).Item("FolderPath").ToString & "\" & Source_Config_DT.Rows(0).Item("SourceDataBase").ToString & "_" & TranslateDate(Now, "MMYYYY") & ".bak"
                ElseIf Reports_Schedule_DT.Rows(0).Item("ScheduleType") = "Y" Then
                    strFileName = Reports_Schedule_DT.Rows(0).Item("FolderPath").ToString & "\" & Source_Config_DT.Rows(0).Item("SourceDataBase").ToString & "_" & TranslateDate(Now, "YYYY") & ".bak"
                End If
                ' A file with the same name is deleted first; if that fails, the failure is logged
                ' and the backup is still attempted.
                If File.Exists(strFileName) Then
                    Try
                        File.Delete(strFileName)
                    Catch ex As Exception
                        UpdateScheduleLog("BACKUP FILE DELETE: -" & ex.Message, "Schedule")
                    End Try
                End If
                ' Inside brackets ] is doubled and inside the quoted path ' is doubled, so those
                ' characters stay part of the names. TO DISK is a path on the SQL Server machine.
                strQuery = "BACKUP DATABASE [" & Replace(Source_Config_DT.Rows(0).Item("SourceDataBase").ToString, "]", "]]") & "] TO DISK='" & Replace(strFileName, "'", "''") & "'"
                ' intLoop is reused for the result, and only 1 counts as success; anything else
                ' skips the follow-up steps.
                intLoop = UpdateSQLTabelQuery(strQuery, strSQlConnectionString, False)
                If intLoop = 1 Then
                    If Reports_Schedule_DT.Rows(0).Item("ReportType") = "DB" Then
                        If Reports_Schedule_DT.Rows(0).Item("CustomFunction") & "" <> String.Empty Then
                            If strArguments.Length > 1 AndAlso strArguments(1).ToString.ToUpper = "M" Then
                                ' clsBackup_Custom receives the custom function name, a message,
                                ' the connection and the source's TimeOffset. The second
                                ' command-line item "M" selects the non-daily message text.
                                Dim objDBBackup As New clsBackup_Custom(Reports_Schedule_DT.Rows(0).Item("CustomFunction"), "Database Backup Completed Successfully.", strSQlConnectionString, Source_Config_DT.Rows(0).Item("TimeOffset"))
                            Else
                                Dim objDBBackup As New clsBackup_Custom(Reports_Schedule_DT.Rows(0).Item("CustomFunction"), "Daily Database Backup Completed Successfully.", strSQlConnectionString, Source_Config_DT.Rows(0).Item("TimeOffset"))
                            End If
                        End If
                    End If
                    Delay(15)
                    ' Newly added for truncate the data from sql tables
                    If Reports_Schedule_DT.Rows(0).Item("ReportType") = "DBT" Then
                        ' "DBT" polls for the backup file up to three times, with Delay(5) between
                        ' checks, and stops as soon as it appears.
                        For intBackLoop As Integer = 1 To 3
                            If File.Exists(strFileName) Then
                                Exit For
                            End If
                            Delay(5)
                        Next
                    End If

                    ' Archive deletes run only when the backup file is present.
                    If File.Exists(strFileName) Then
                        Try
                            If Reports_Schedule_DT.Rows(0).Item("ReportType") = "DBT" Then
                                If Not Reports_Schedule_Details_DT Is Nothing Then
                                    Reports_Schedule_Details_DT.Dispose()
                                End If
                                ' For "DBT", the detail rows hold a table name in UnitId and a
                                ' column name in Sub_UnitId.
                                strQuery = "SELECT * FROM Reports_Schedule_Details WHERE ScheduleId=" & Reports_Schedule_DT.Rows(0).Item("ScheduleId")
                                Reports_Schedule_Details_DT = GetSQLiteDataTable(strQuery, strConfigDBName, True)

                                If Reports_Schedule_Details_DT.Rows.Count = 0 Then
                                    ' Without detail rows, every table from sys.Tables is listed,
                                    ' with its name aliased as UnitId so the loop below reads it
                                    ' the same way.
                                    Reports_Schedule_Details_DT = GetSQLDataTable("SELECT name as UnitId FROM sys.Tables Order By name", strSQlConnectionString, False)
                                End If

                                If Reports_Schedule_Details_DT.Rows.Count > 0 Then
                                    For i As Integer = 0 To Reports_Schedule_Details_DT.Rows.Count - 1
                                        ' Deletes rows whose named column is at or before the
                                        ' current window end. Example: UnitId Log1 and Sub_UnitId
                                        ' LogTime give "DELETE FROM [Log1] WHERE LogTime <=
                                        ' '<window end>'". The table name is bracket-escaped; the
                                        ' column name is inserted as stored.
                                        strQuery = "DELETE FROM [" & Replace(Reports_Schedule_Details_DT.Rows(i).Item("UnitId").ToString, "]", "]]") & "] WHERE " & Reports_Schedule_Details_DT.Rows(i).Item("Sub_UnitId") & " <= '" & strReportFilterToDateTime & "'"
                                        UpdateSQLTabelQuery(strQuery, strSQlConnectionString, False)
                                    Next
                                End If
                                If Reports_Schedule_DT.Rows(0).Item("CustomFunction") & "" <> String.Empty Then
                                    ' Runs after the delete loop, with the archive message.
                                    Dim objDBBackup As New clsBackup_Custom(Reports_Schedule_DT.Rows(0).Item("CustomFunction"), "Scheduled Archive Completed Successfully.", strSQlConnectionString, Source_Config_DT.Rows(0).Item("TimeOffset"))
                                End If
                            End If
                        Catch ex As Exception
                            UpdateScheduleLog("TRUNCATE DATABASE: -" & ex.Message, "Schedule")
                        End Try
                    End If
                End If
            Catch ex As Exception
                UpdateScheduleLog("BackupDatabase SourceId:-" & strReportIds(intSourceLoop) & " " & ex.Message, "Schedule")
            End Try
            ' Disposed after every source, whether that source succeeded, was skipped or failed.
            If Not Source_Config_DT Is Nothing Then
                Source_Config_DT.Dispose()
            End If
        Next
    End Sub
#End Region

#Region "Delete Old File"
    ''' <summary>
    ''' Rebuilds the backup name from two periods back, using the same folder, database name and
    ''' stamp format as BackupDatabase, and deletes that file if it exists. The local strFileName
    ''' hides the class field of the same name.
    ''' </summary>
    Private Sub DeleteOldFile(strFolderPath As String, strDBFileName As String, strScheduleType As String)
        Dim filePath As String = String.Empty
        Dim strFileName As String = String.Empty
        Try
            If strScheduleType = "D" Then
                ' Example: daily for Db1 in D:\B targets D:\B\Db1_<DDMMYYYY two days ago>.bak.
                ' Only that single file is removed; older ones stay.
                strFileName = TranslateDate(Convert.ToDateTime(DateAdd(DateInterval.Day, -2, Now)), "DDMMYYYY")
            ElseIf strScheduleType = "W" Then
                ' "W" uses the daily stamp two weeks back.
                strFileName = TranslateDate(Convert.ToDateTime(DateAdd(DateInterval.WeekOfYear, -2, Now)), "DDMMYYYY")
            ElseIf strScheduleType = "M" Then
                ' Monthly goes two calendar months back and yearly two years back, matching the
                ' MMYYYY and YYYY stamps used when the backups were written.
                strFileName = TranslateDate(Convert.ToDateTime(DateAdd(DateInterval.Month, -2, Now)), "MMYYYY")
            ElseIf strScheduleType = "Y" Then
                strFileName = TranslateDate(Convert.ToDateTime(DateAdd(DateInterval.Year, -2, Now)), "YYYY")
            End If
            ' An unknown schedule type leaves the stamp empty, giving "<db>_.bak".
            filePath = strFolderPath & "\" & strDBFileName & "_" & strFileName & ".bak"
            If File.Exists(filePath) Then
                File.Delete(filePath)
            End If
        Catch ex As Exception
            UpdateScheduleLog("OLD BACKUP FILE DELETE: -" & ex.Message, "Schedule")
        End Try
    End Sub
#End Region

#Region "Starprt Background Worker"
    ''' <summary>
    ''' Drives the whole schedule on the worker thread: it loads the schedule, checks the license,
    ''' works out how many periods to process, loads the shared tables once, then runs one window
    ''' per period and saves the resume date after the last.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(sender As Object, e As DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        If strArgumentsParameter <> String.Empty Then
            ' Example: "12,M" gives strArguments "12" and "M". Item 0 selects the schedule and
            ' item 1 is read only by BackupDatabase.
            strArguments = strArgumentsParameter.Split(",")
        End If
        ' Val takes the leading number of the first item, and non-numeric text gives 0.
        Reports_Schedule_DT = GetSQLiteDataTable("Select * from Reports_Schedule Where ScheduleId=" & Val(strArguments(0)), strConfigDBName, False)
        If Reports_Schedule_DT Is Nothing Then
            UpdateScheduleLog("UNABLE TO GET SCHEDULE DETAILS FOR ID:- " & strArgumentsParameter, "Schedule")
            ' Returning early still raises RunWorkerCompleted, which closes the application.
            Exit Sub
        End If

        If Reports_Schedule_DT.Rows.Count = 0 Then
            UpdateScheduleLog("SCHEDULE DATA NOT CONFIGURED FOR ID:- " & strArgumentsParameter, "Schedule")
            Exit Sub
        End If
#Region "Delete Schedule If License Expired"
        'If license is expired then delete the scheduler.
        If strApplicationLicense = "NL" Then
            ' With license "NL", a schedule created more than seven days ago deletes its own Task
            ' Scheduler entry by ScheduleName and ends the process. Example: created 8 days ago
            ' gives a DateDiff of 8, which is more than 7.
            If DateDiff(DateInterval.Day, Convert.ToDateTime(TranslateDate(Reports_Schedule_DT.Rows(0).Item("CreateDate"))), Convert.ToDateTime(TranslateDate(Now))) > 7 Then
                DeleteTask(Reports_Schedule_DT.Rows(0).Item("ScheduleName"))
                End
            End If
        End If
#End Region

        UpdateScheduleLog("SCHEDULE LOG STARTED FOR " & Reports_Schedule_DT.Rows(0).Item("ScheduleName"), "Schedule")
        ' The same list serves as ReportIds for report schedules and as SourceIds for "DB" and
        ' "DBT".
        strReportIds = Reports_Schedule_DT.Rows(0).Item("ReportIds").ToString.Split(",")
        ' The resume point is the date of the last run plus the time of day from ScheduleDateTime,
        ' or ScheduleDateTime itself when no run is stored yet.
        If Reports_Schedule_DT.Rows(0).Item("LastScheduleExecDate") & "" <> "" Then
            strLastScheduleExecDate = TranslateDate(Reports_Schedule_DT.Rows(0).Item("LastScheduleExecDate")) & " " & TranslateTime(Reports_Schedule_DT.Rows(0).Item("ScheduleDateTime"))
        Else
            strLastScheduleExecDate = TranslateDate(Reports_Schedule_DT.Rows(0).Item("ScheduleDateTime")) & " " & TranslateTime(Reports_Schedule_DT.Rows(0).Item("ScheduleDateTime"))
        End If
        UpdateScheduleLog("GET LastScheduleExecDate:- " & strLastScheduleExecDate.ToString, "Schedule")

        ' Counts whole periods between the resume date and today, comparing dates only because
        ' TranslateDate drops the time. Example: daily, resume date two days ago, lag 2, so two
        ' windows run. Already run today gives 0 and no pass runs; an unknown ScheduleType also
        ' leaves 0.
        If Reports_Schedule_DT.Rows(0).Item("ScheduleType") = "D" Then
            intScheduleLag = DateDiff(DateInterval.Day, Convert.ToDateTime(TranslateDate(strLastScheduleExecDate)), Convert.ToDateTime(TranslateDate(Now)))
        ElseIf Reports_Schedule_DT.Rows(0).Item("ScheduleType") = "W" Then
            ' With "ww", DateDiff counts calendar-week boundaries crossed, with Sunday as the
            ' default first day, not blocks of seven days.
            intScheduleLag = DateDiff("ww", Convert.ToDateTime(TranslateDate(strLastScheduleExecDate)), Convert.ToDateTime(TranslateDate(Now)))
        ElseIf Reports_Schedule_DT.Rows(0).Item("ScheduleType") = "M" Then
            intScheduleLag = DateDiff(DateInterval.Month, Convert.ToDateTime(TranslateDate(strLastScheduleExecDate)), Convert.ToDateTime(TranslateDate(Now)))
        ElseIf Reports_Schedule_DT.Rows(0).Item("ScheduleType") = "Y" Then
            intScheduleLag = DateDiff(DateInterval.Year, Convert.ToDateTime(TranslateDate(strLastScheduleExecDate)), Convert.ToDateTime(TranslateDate(Now)))
        End If
        UpdateScheduleLog("TOTAL MAIN LOOP:- " & intScheduleLag.ToString, "Schedule")

        ' Database schedules ignore the lag: exactly one pass runs, starting today.
        If Reports_Schedule_DT.Rows(0).Item("ReportType").ToString.Contains("DB") Then
            intScheduleLag = 1
            strLastScheduleExecDate = TranslateDate(Now)
        End If

        ' Called once, before any report is built.
        KillAcrobat()

        ' These three tables are loaded once and reused by every pass and every report build.
        CreateReportFormDataTable()
        ApplicationSetup_DT = GetSQLiteDataTable("Select * from ApplicationSetup", strConfigDBName, False)
        SMTP_Config_DT = GetSQLiteDataTable("Select * from SMTP_Config", strConfigDBName, False)

        ' Each pass handles one period in its own Try, so a failing window is logged and the next
        ' pass still runs. The resume date is stored only at the end of the final pass; if that
        ' pass throws earlier, the stored date stays as it was.
        For intLagLoop = 1 To intScheduleLag
            Try
                UpdateScheduleLog("LOOP:- " & intLagLoop.ToString, "Schedule")
                strReportFilterFromDateTime = TranslateDateTime(strLastScheduleExecDate)
                If Reports_Schedule_DT.Rows(0).Item("ScheduleType") = "D" Then
                    ' Daily windows span DataDays days. Example: DataDays 1 and a start at day 10
                    ' 06:00 give an end of day 11 06:00.
                    strReportFilterToDateTime = TranslateDateTime(DateAdd(DateInterval.Day, Reports_Schedule_DT.Rows(0).Item("DataDays"), Convert.ToDateTime(strReportFilterFromDateTime)))
                ElseIf Reports_Schedule_DT.Rows(0).Item("ScheduleType") = "W" Then
                    ' Weekly windows are always seven days, whatever DataDays holds.
                    strReportFilterToDateTime = TranslateDateTime(DateAdd(DateInterval.Day, 7, Convert.ToDateTime(strReportFilterFromDateTime)))
                ElseIf Reports_Schedule_DT.Rows(0).Item("ScheduleType") = "M" Then
                    ' Monthly reports cover the whole calendar month before the start date.
                    ' Example: a start of day 5 of March at 06:00 goes back to day 5 of February,
                    ' then becomes 1 February 00:00 to 28 February 23:59:59, the last second of
                    ' the last day, as Report_Builder's month window.
                    If Not Reports_Schedule_DT.Rows(0).Item("ReportType").ToString.Contains("DB") Then
                        strReportFilterToDateTime = TranslateDateTime(DateAdd(DateInterval.Month, -1, Convert.ToDateTime(strReportFilterFromDateTime)))
                        strReportFilterFromDateTime = TranslateDateTime(New DateTime(Convert.ToDateTime(strReportFilterToDateTime).Year, Convert.ToDateTime(strReportFilterToDateTime).Month, 1))
                        strReportFilterToDateTime = TranslateDateTime((New DateTime(Convert.ToDateTime(strReportFilterToDateTime).Year, Convert.ToDateTime(strReportFilterToDateTime).Month, DateTime.DaysInMonth(Convert.ToDateTime(strReportFilterToDateTime).Year, Convert.ToDateTime(strReportFilterToDateTime).Month))).AddDays(1).AddSeconds(-1))
                    Else
                        ' For database schedules the monthly window shrinks to a single instant,
                        ' because it only supplies the delete cutoff.
                        strReportFilterToDateTime = TranslateDateTime(strReportFilterFromDateTime)
                    End If
                ElseIf Reports_Schedule_DT.Rows(0).Item("ScheduleType") = "Y" Then
                    ' Yearly windows run for one calendar year from the start.
                    strReportFilterToDateTime = TranslateDateTime(DateAdd(DateInterval.Year, 1, Convert.ToDateTime(strReportFilterFromDateTime)))
                End If
                UpdateScheduleLog("LOOP FROM:- " & strReportFilterFromDateTime & " TO " & strReportFilterToDateTime, "Schedule")

                'Database backup
                If Reports_Schedule_DT.Rows(0).Item("ReportType").ToString.Contains("DB") Then
                    ' For "DBT", the window end set above becomes the delete cutoff in
                    ' BackupDatabase.
                    BackupDatabase()
                    'shift based report
                ElseIf Reports_Schedule_DT.Rows(0).Item("ReportType").ToString.Contains("SH") Then
                    ' "SH" schedules build every report once per shift: the start is the window's
                    ' start date plus the shift's FromTime, and GetShiftEndDate gives the end from
                    ' FromTime and ToTime. Shifts_DT is reloaded on each pass.
                    Shifts_DT = GetSQLiteDataTable("SELECT * FROM Shifts", strConfigDBName, True)
                    For intShiftLoop = 0 To Shifts_DT.Rows.Count - 1
                        strShiftFromDateTime = CStr(TranslateDate(strReportFilterFromDateTime) & " " & Shifts_DT.Rows(intShiftLoop).Item("FromTime"))
                        strShiftToDateTime = GetShiftEndDate(strShiftFromDateTime, Shifts_DT.Rows(intShiftLoop).Item("FromTime"), Shifts_DT.Rows(intShiftLoop).Item("ToTime"))
                        GenerateReport(strShiftFromDateTime, strShiftToDateTime, Shifts_DT.Rows(intShiftLoop))
                    Next
                    'other than shift (hour/day/Week/Month)based report
                Else
                    ' Any other type builds every report once over the whole window, with no shift
                    ' row.
                    GenerateReport(strReportFilterFromDateTime, strReportFilterToDateTime, Nothing)
                End If
                ' The next pass starts on the date of the window end plus one minute, at the
                ' schedule's time of day. Example: daily with DataDays 1, a window of day 10 06:00
                ' to day 11 06:00 gives 11 06:01, so the next start is day 11 06:00. Monthly
                ' reports instead move the start forward one month.
                If Reports_Schedule_DT.Rows(0).Item("ScheduleType") = "M" AndAlso Not Reports_Schedule_DT.Rows(0).Item("ReportType").ToString.Contains("DB") Then
                    strLastScheduleExecDate = DateAdd(DateInterval.Month, 1, Convert.ToDateTime(TranslateDateTime(strLastScheduleExecDate)))
                Else
                    strLastScheduleExecDate = DateAdd(DateInterval.Minute, 1, Convert.ToDateTime(strReportFilterToDateTime))
                End If
                ' Normalises whichever value was produced into TranslateDateTime form before the
                ' date is split off.
                strLastScheduleExecDate = TranslateDateTime(strLastScheduleExecDate)
                If Reports_Schedule_DT.Rows(0).Item("ReportType").ToString.Contains("DBT") Then
                    ' "DBT" resumes at the last second of the date. Other types keep the
                    ' schedule's time of day, so windows stay aligned to ScheduleDateTime.
                    strLastScheduleExecDate = TranslateDate(strLastScheduleExecDate) & " 23:59:59"
                Else
                    strLastScheduleExecDate = TranslateDate(strLastScheduleExecDate) & " " & TranslateTime(Reports_Schedule_DT.Rows(0).Item("ScheduleDateTime"))
                End If
                If intLagLoop = intScheduleLag Then
                    ' The same numeric ScheduleId used for the lookup selects the row to update;
                    ' this is the only write back to the schedule.
                    UpdateSQLLiteTabelQuery("Update Reports_Schedule Set LastScheduleExecDate='" & strLastScheduleExecDate & "' Where ScheduleId=" & Val(strArguments(0)), strConfigDBName, True)
                End If

            Catch ex As Exception
                ' Records only the failing window, not the exception text; the loop continues.
                UpdateScheduleLog("ERROR PROCESSING :- REPORT FROM:- " & strReportFilterFromDateTime & " TO " & strReportFilterToDateTime, "Schedule")
            End Try
        Next
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' Ends the process after DoWork returns, whether it finished all passes or exited early.
        Application.Exit()
    End Sub
#End Region

End Class
