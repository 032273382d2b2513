' Runs one scheduled job named by a command-line argument and then exits: it either builds report
' files for each period due since the last run, backs up and archives SQL databases, or rebuilds
' one E-signature report. Load reads the argument and arms a one-shot timer whose tick starts
' BackgroundWorker1. DoWork resolves the schedule or E-signature entry, works out how many periods
' are due, and for each period calls BackupDatabase or GenerateReport. GenerateReport fills the
' single row of ReportFormDataTable, calls PopulateTagDataTable and GetESignatureData, builds the
' report, then MoveFile copies the output and may pass it to SendEmail. The methods share state
' through fields such as strArguments, Reports_Schedule_DT and Reports_Schedule_Details_DT, so
' DoWork must set these before the other methods run.
Imports System
Imports System.IO
Imports Microsoft.Win32.TaskScheduler
Imports System.Linq
Imports ZalnoLix
Imports AldeBex_Functions
Imports BradaRo

Public NotInheritable Class Report_Schedule
    ''' <summary>
    ''' strArgumentsParameter is the raw first command-line argument. strLastScheduleExecDate holds
    ''' the start date and time of the next period to report, and it is advanced after each pass of
    ''' the main loop in DoWork.
    ''' </summary>
    Dim strArgumentsParameter, strQuery, strLastScheduleExecDate As String
    ''' <summary>
    ''' Reports_Schedule_DT holds the one schedule row, which every later step reads through
    ''' Rows(0). Temp_DT and Temp_1_DT are scratch tables that GenerateReport and
    ''' CheckControlVisibility reuse and dispose after each lookup.
    ''' </summary>
    Dim Reports_Schedule_DT, Reports_Modules_DT, Reports_Screen_Lookup_DT, Reports_Screen_DT, Temp_DT, Temp_1_DT As DataTable
    ''' <summary>
    ''' Reports_Schedule_Details_DT holds the Reports_Schedule_Details rows of the schedule or, in
    ''' ES mode, the E_Signature_Log row. BackupDatabase also reloads it for archive deletes.
    ''' </summary>
    Dim Reports_Schedule_Details_DT, Shifts_DT As DataTable
    ''' <summary>
    ''' strReportIds comes from the comma-separated ReportIds of the schedule or the ReportId of the
    ''' E-signature entry. BackupDatabase reads the same list as SourceIds. strArguments is the
    ''' first argument split on commas, so "ES,45" gives two items.
    ''' </summary>
    Dim strReportIds(), strArguments() As String
    ''' <summary>
    ''' intScheduleLag is the number of periods due and bounds the main loop. intLoop is shared:
    ''' GenerateReport uses it as the detail-row index, and BackupDatabase stores the backup query
    ''' result in it.
    ''' </summary>
    Dim intScheduleLag, intLagLoop, intLoop, intShiftLoop As Integer
    Dim objReportViewer As Report_Viewer
    ''' <summary>
    ''' strReportFilterFromDateTime and strReportFilterToDateTime bound the current period.
    ''' BackupDatabase also uses the end value as the cut-off for archive deletes. MoveFile and
    ''' BackupDatabase each set strFileName to their output path.
    ''' </summary>
    Dim strReportFilterFromDateTime, strReportFilterToDateTime, strScheduleDateTime, strTagConfigIds, strFileName As String
    Dim strShiftFromDateTime, strShiftToDateTime As String
    ''' <summary>
    ''' A new worker is created for each report and passed to CreateReport, then disposed. It is
    ''' never started here.
    ''' </summary>
    Dim objBackgroundWorker As ComponentModel.BackgroundWorker

    'Email Function Variable
    Dim SmtpServer As Net.Mail.SmtpClient
    Dim mail As Net.Mail.MailMessage
    ''' <summary>
    ''' SMTP_Config_DT is loaded once in DoWork before the main loop. SendEmail returns early when
    ''' this table is Nothing or has no rows.
    ''' </summary>
    Dim SMTP_Config_DT As DataTable
    Dim Emailaddr() As String
    ''' <summary>
    ''' MoveFile sets strEmailFile to the bare file name just before it calls SendEmail, which uses
    ''' it as the attachment's display name.
    ''' </summary>
    Dim strEmailFile As String
    Dim objAttachment As System.Net.Mail.Attachment

    ''' <summary>
    ''' Source_Config_DT holds one Source_Config row for each backup pass and is disposed at the end
    ''' of that pass.
    ''' </summary>
    Dim Source_Config_DT As DataTable

    ''' <summary>
    ''' Only the first command-line argument is read. The timer is enabled only when an argument
    ''' exists, so the worker starts only when one is given. With no argument the run is logged and
    ''' the process ends at once through End. Exceptions raised here are swallowed.
    ''' </summary>
    Private Sub Report_Schedule_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        UpdateScheduleLog("CSV SCHEDULE LOADED: " & TranslateDateTime(Now), "Schedule")

        Try
            strArgumentsParameter = Nothing
            ' Example arguments: "12" names ScheduleId 12, "ES,45" names E-signature log entry 45,
            ' and "12,M" adds the M flag that BackupDatabase checks when it picks its completion
            ' message.
            For Each Parameter As String In My.Application.CommandLineArgs
                strArgumentsParameter = Parameter.ToString
                tmrLoad.Enabled = True
                Exit For
            Next

            If strArgumentsParameter Is Nothing Then
                UpdateScheduleLog("REPORT SCHEDULE UNABLE TO FIND SCHEDULEID AS PARAMETER", "Schedule")
                End
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub tmrLoad_Tick(sender As Object, e As EventArgs) Handles tmrLoad.Tick
        ' The timer is disabled first so this handler runs only once per process.
        tmrLoad.Enabled = False
        Try
            ' Every open form is minimized. Failures here are ignored so the worker still starts.
            For Each frm As Form In Application.OpenForms
                frm.WindowState = FormWindowState.Minimized
            Next
        Catch ex As Exception
        End Try
        
        UpdateScheduleLog("REPORT SCHEDULE ON: " & TranslateDateTime(Now) & " FOR:" & strArgumentsParameter, "Schedule")
        ' The work runs off the UI thread. RunWorkerCompleted exits the application when DoWork
        ' returns, whether the run succeeded or logged an error.
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Fills Reports_Tag_DataTable with every tag the current report uses, both direct control tags
    ''' and graph series tags. The two sets are joined with UNION ALL and ordered by TableSrNo,
    ''' RowNo and ColumnNo. It needs Reports_DT and row 0 of ReportFormDataTable, which
    ''' GenerateReport sets first. Tags without a unit (NULL, '0' or '') are always included, and
    ''' the unit filter only adds unit-specific tags.
    ''' </summary>
    Private Sub PopulateTagDataTable()
        Try
            Dim strWhereCondition As String = String.Empty
            Dim strTotalizerGraphQuery As String = String.Empty
            ' The report id comes from row 0 of Reports_DT, so the current report must already be
            ' loaded.
            strQuery = "SELECT RTCCT.ControlTagId,RTCCT.TagConfigId,RTCCT.UnitId,ControlType,TagPath,TagId,TagGroup,RTCCT.ControlText,
            SC.*,RT.*,RTC.RowNo,RTC.ColumnNo,RT.ReportSection,RT.SummaryTableRows,SummarySectionDisplay
            FROM Reports_Tables_Cells_Controls_Tags RTCCT 
            INNER JOIN Reports_Tables_Cells_Controls RTCC ON  RTCCT.ControlId=RTCC.ControlId
            INNER JOIN Reports_Tables_Cells RTC ON RTCC.CellId = RTC.CellId
            INNER JOIN Reports_Tables RT ON RTC.TableId = RT.TableId
            INNER JOIN Tag_Configuration TC ON RTCCT.TagConfigId = TC.TagConfigId
            INNER JOIN Source_Config SC ON SC.SourceId=TC.SourceId
            WHERE RTCC.ReportId=" & Reports_DT.Rows(0)("ReportId") & " AND (RTCCT.TagConfigId NOT NULL OR RTCCT.TagConfigId <> 0)"
            ' The sub-unit wins over the unit. With Sub_UnitId 7 the query keeps tags whose UnitId
            ' is 7 plus tags with no unit, whatever UnitId holds. Only when Sub_UnitId is empty
            ' does UnitId decide. With both empty, only tags with no unit remain.
            If ReportFormDataTable.Rows(0)("Sub_UnitId") <> String.Empty Then
                strWhereCondition = strWhereCondition & " AND (RTCCT.UnitId=" & ReportFormDataTable.Rows(0)("Sub_UnitId") & "
                Or (RTCCT.UnitId  Is NULL Or RTCCT.UnitId='0' or RTCCT.UnitId=''))"
            ElseIf ReportFormDataTable.Rows(0)("Sub_UnitId") = String.Empty And ReportFormDataTable.Rows(0)("UnitId") <> String.Empty Then
                strWhereCondition = strWhereCondition & " And (RTCCT.UnitId=" & ReportFormDataTable.Rows(0)("UnitId") & "
                Or (RTCCT.UnitId  Is NULL Or RTCCT.UnitId='0' or RTCCT.UnitId=''))"
            Else
                strWhereCondition = strWhereCondition & " And (RTCCT.UnitId Is NULL Or RTCCT.UnitId ='0' or RTCCT.UnitId='')"
            End If

            strTotalizerGraphQuery = String.Empty
            ' The graph part filters on the UnitId of the parent control tag, joined as RTCCT, so
            ' each series follows its control's unit.
            strTotalizerGraphQuery = strTotalizerGraphQuery & " SELECT RTCCG.GraphTagId,RTCCG.TagConfigId,RTCCT.UnitId,ControlType,TagPath,TagId,TagGroup,RTCCG.Series_Title,
            SC.*,RT.*,RTC.RowNo,RTC.ColumnNo,RT.ReportSection,RT.SummaryTableRows,SummarySectionDisplay
            FROM Reports_Tables_Cells_Controls_Tags_Graph RTCCG 
            INNER JOIN Reports_Tables_Cells_Controls_Tags RTCCT ON RTCCT.ControlTagId=RTCCG.ControlTagId
            INNER JOIN Reports_Tables_Cells_Controls RTCC ON RTCC.ControlId=RTCCT.ControlId
            INNER JOIN Reports_Tables_Cells RTC ON RTC.CellId=RTCC.CellId
            INNER JOIN Reports_Tables RT ON RT.TableId=RTC.TableId
            INNER JOIN Tag_Configuration TC ON RTCCG.TagConfigId = TC.TagConfigId
           INNER JOIN Source_Config SC ON SC.SourceId=TC.SourceId
            WHERE RTCC.ReportId=" & Reports_DT.Rows(0)("ReportId") & " AND (RTCCG.TagConfigId NOT NULL OR RTCCG.TagConfigId <> 0)"

            Dim strTotalizerGraphQueryWhereCondition As String = String.Empty
            ' This is the same three-way unit choice as above, so both halves of the union are
            ' filtered the same way.
            If ReportFormDataTable.Rows(0)("Sub_UnitId") <> String.Empty Then
                strTotalizerGraphQueryWhereCondition = strTotalizerGraphQueryWhereCondition & " AND (RTCCT.UnitId=" & ReportFormDataTable.Rows(0)("Sub_UnitId") & "
                Or (RTCCT.UnitId  IS NULL OR RTCCT.UnitId='0' or RTCCT.UnitId=''))"
            ElseIf ReportFormDataTable.Rows(0)("Sub_UnitId") = String.Empty And ReportFormDataTable.Rows(0)("UnitId") <> String.Empty Then
                strTotalizerGraphQueryWhereCondition = strTotalizerGraphQueryWhereCondition & " AND  (RTCCT.UnitId=" & ReportFormDataTable.Rows(0)("UnitId") & "
                Or (RTCCT.UnitId  IS NULL OR RTCCT.UnitId='0' or RTCCT.UnitId=''))"
            Else
                strTotalizerGraphQueryWhereCondition = strTotalizerGraphQueryWhereCondition & " AND (RTCCT.UnitId  IS NULL OR RTCCT.UnitId='0' or RTCCT.UnitId='')"
            End If

            Dim strSQL As String = ""
            ' Both halves select the same column list in the same order, which UNION ALL needs.
            ' The ORDER BY applies to the combined result.
            strSQL = strQuery & strWhereCondition & " UNION ALL " & strTotalizerGraphQuery & strTotalizerGraphQueryWhereCondition & " ORDER BY TableSrNo,RowNo,ColumnNo"


            Reports_Tag_DataTable = GetSQLiteDataTable(strSQL, strConfigDBName)
            If Reports_Tag_DataTable.Rows.Count = 0 Then
                strWhereCondition = " AND (RTCCT.UnitId  IS NULL OR RTCCT.UnitId='0' or RTCCT.UnitId='')"
                strTotalizerGraphQueryWhereCondition = " AND (RTCCT.UnitId  IS NULL OR RTCCT.UnitId='0' or RTCCT.UnitId='')"
                strSQL = strQuery & strWhereCondition & " UNION ALL " & strTotalizerGraphQuery & strTotalizerGraphQueryWhereCondition & " ORDER BY TableSrNo,RowNo,ColumnNo"
                Reports_Tag_DataTable = GetSQLiteDataTable(strSQL, strConfigDBName)
            End If
        Catch ex As Exception
            ' The error is logged and rethrown, so GenerateReport's per-report handler logs it too
            ' and moves on to the next report id.
            UpdateScheduleLog("GETTING TAG DETAILS: -" & ex.Message, "Schedule")
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Builds reports for the window strFromDateTime to strToDateTIme: one file per report id for
    ''' each detail row. For each id it reloads the report definition tables and fills row 0 of
    ''' ReportFormDataTable with the window, report, unit, product, shift and logging settings. It
    ''' then calls PopulateTagDataTable, GetESignatureData, CreateReport and MoveFile in that order,
    ''' because each step reads what the one before it wrote. MyDataRow is a Shifts row or Nothing.
    ''' An error in one report is logged, and the loop goes on with the next id.
    ''' </summary>
    Private Sub GenerateReport(strFromDateTime As String, strToDateTIme As String, MyDataRow As DataRow)
        Try
            For intReportLoop As Integer = 0 To strReportIds.Length - 1
                Try
                    UpdateScheduleLog("LOOP FOR Report:- " & strReportIds(intReportLoop).ToString, "Schedule")
                    ' Every table below is read again for each report id, so no definition rows
                    ' from the previous report remain.
                    Reports_DT = GetSQLiteDataTable("SELECT * FROM Reports where ReportId=" & strReportIds(intReportLoop), strConfigDBName)
                    Reports_Tables_DT = GetSQLiteDataTable("SELECT * FROM Reports_Tables where ReportId=" & strReportIds(intReportLoop), strConfigDBName)
                    Reports_Tables_Cells_DT = GetSQLiteDataTable("SELECT * FROM Reports_Tables_Cells where ReportId=" & strReportIds(intReportLoop), strConfigDBName)
                    Reports_Tables_Cells_Controls_DT = GetSQLiteDataTable("SELECT * FROM Reports_Tables_Cells_Controls where ReportId=" & strReportIds(intReportLoop), strConfigDBName)
                    Reports_Tables_Cells_Controls_Tags_DT = GetSQLiteDataTable("SELECT RTCCT.*,TC.TagName,TC.TagPath FROM Reports_Tables_Cells_Controls_Tags RTCCT Left Outer Join 
          Tag_Configuration TC on TC.TagConfigId=RTCCT.TagConfigId
          where ReportId=" & strReportIds(intReportLoop), strConfigDBName)

                    Reports_Tables_Cells_Controls_Graph_DT = GetSQLiteDataTable("SELECT * FROM Reports_Tables_Cells_Controls_Tags_Graph where ReportId=" & strReportIds(intReportLoop), strConfigDBName)
                    ' Reports_Modules_DT must have a row for the report type, because its
                    ' ModuleName is read from Rows(0) below. A missing row throws, and the Catch
                    ' skips this report.
                    Reports_Modules_DT = GetSQLiteDataTable("SELECT * FROM Reports_Modules where ReportType='" & Reports_DT.Rows(0)("ReportType") & "'", strConfigDBName)
                    ' An empty form table gets one blank row, since all later code writes only to
                    ' row 0. If the table is Nothing, the writes below throw and the report is
                    ' skipped.
                    If Not ReportFormDataTable Is Nothing Then
                        If ReportFormDataTable.Rows.Count = 0 Then
                            ReportFormDataTable.Rows.Add()
                        End If
                    End If
                    ReportFormDataTable.Rows(0)("FromDateTime") = TranslateDateTime(strFromDateTime) : ReportFormDataTable.Rows(0)("ToDateTime") = TranslateDateTime(strToDateTIme)
                    ReportFormDataTable.Rows(0)("ReportId") = strReportIds(intReportLoop)
                    ReportFormDataTable.Rows(0)("ReportType") = Reports_DT.Rows(0)("ReportType").ToString : ReportFormDataTable.Rows(0)("ReportTypeTitle") = Reports_Modules_DT.Rows(0)("ModuleName") & ""
                    ReportFormDataTable.Rows(0)("ReportName") = Reports_DT.Rows(0)("ReportAlias").ToString : ReportFormDataTable.Rows(0)("ReportCode") = Reports_DT.Rows(0)("ReportCode").ToString
                    ' In ES mode the table is not read again, so the detail rows are the
                    ' E_Signature_Log row that DoWork loaded into this same field.
                    If Not Reports_Schedule_Details_DT Is Nothing Then Reports_Schedule_Details_DT.Dispose()
                    If strArguments(0) <> "ES" Then
                        strQuery = "SELECT * FROM Reports_Schedule_Details WHERE ScheduleId=" & Reports_Schedule_DT.Rows(0)("ScheduleId")
                        Reports_Schedule_Details_DT = GetSQLiteDataTable(strQuery, strConfigDBName)
                    End If
                    ' There are three cases. A table with rows gives one report per detail row. A
                    ' table with no rows gives no report for this id. Only a Nothing table takes
                    ' the Else branch, which uses default settings.
                    If Not Reports_Schedule_Details_DT Is Nothing Then
                        If Reports_Schedule_Details_DT.Rows.Count > 0 Then
                            For intLoop = 0 To Reports_Schedule_Details_DT.Rows.Count - 1
                                ' The unit fields are blanked first so values from the previous
                                ' detail row do not carry over when this row has no unit.
                                ReportFormDataTable.Rows(0)("UnitId") = String.Empty : ReportFormDataTable.Rows(0)("Unit_Name") = String.Empty : ReportFormDataTable.Rows(0)("Unit_Code") = String.Empty : ReportFormDataTable.Rows(0)("Unit_Desc") = String.Empty
                                If (Reports_Schedule_Details_DT.Rows(intLoop)("UnitId") & "") <> String.Empty Then
                                    ReportFormDataTable.Rows(0)("UnitId") = Reports_Schedule_Details_DT.Rows(intLoop)("UnitId") & ""

                                    ' The name, code and description come from Units. If the id is
                                    ' not found, the blanked values stay.
                                    Temp_DT = GetSQLiteDataTable("SELECT * FROM Units WHERE UnitId=" & Reports_Schedule_Details_DT.Rows(intLoop)("UnitId"), strConfigDBName)
                                    If Not Temp_DT Is Nothing Then
                                        If Temp_DT.Rows.Count > 0 Then
                                            ReportFormDataTable.Rows(0)("Unit_Name") = Temp_DT.Rows(0)("UnitName") & "" : ReportFormDataTable.Rows(0)("Unit_Code") = Temp_DT.Rows(0)("UnitCode") & "" : ReportFormDataTable.Rows(0)("Unit_Desc") = Temp_DT.Rows(0)("UnitDesc") & ""
                                        End If
                                    End If
                                    If Not Temp_DT Is Nothing Then Temp_DT.Dispose()
                                End If

                                ReportFormDataTable.Rows(0)("Sub_UnitId") = String.Empty : ReportFormDataTable.Rows(0)("Sub_Unit_Name") = String.Empty : ReportFormDataTable.Rows(0)("Sub_Unit_Code") = String.Empty : ReportFormDataTable.Rows(0)("Sub_Unit_Desc") = String.Empty
                                ' Sub-units are looked up in the same Units table as units.
                                If (Reports_Schedule_Details_DT.Rows(intLoop)("Sub_UnitId") & "") <> String.Empty Then
                                    ReportFormDataTable.Rows(0)("Sub_UnitId") = Reports_Schedule_Details_DT.Rows(intLoop)("Sub_UnitId") & ""

                                    Temp_DT = GetSQLiteDataTable("SELECT * FROM Units WHERE UnitId=" & Reports_Schedule_Details_DT.Rows(intLoop)("Sub_UnitId"), strConfigDBName)
                                    If Not Temp_DT Is Nothing Then
                                        If Temp_DT.Rows.Count > 0 Then
                                            ReportFormDataTable.Rows(0)("Sub_Unit_Name") = Temp_DT.Rows(0)("UnitName") & "" : ReportFormDataTable.Rows(0)("Sub_Unit_Code") = Temp_DT.Rows(0)("UnitCode") & "" : ReportFormDataTable.Rows(0)("Sub_Unit_Desc") = Temp_DT.Rows(0)("UnitDesc") & ""
                                        End If
                                    End If
                                    If Not Temp_DT Is Nothing Then Temp_DT.Dispose()
                                End If

                                ReportFormDataTable.Rows(0)("ProductId") = String.Empty : ReportFormDataTable.Rows(0)("ProductName") = String.Empty : ReportFormDataTable.Rows(0)("ProductCode") = String.Empty
                                If (Reports_Schedule_Details_DT.Rows(intLoop)("ProductId") & "") <> String.Empty Then
                                    ReportFormDataTable.Rows(0)("ProductId") = Reports_Schedule_Details_DT.Rows(intLoop)("ProductId") & ""
                                    Temp_DT = GetSQLiteDataTable("SELECT * FROM Products WHERE ProductId=" & Reports_Schedule_Details_DT.Rows(intLoop)("ProductId"), strConfigDBName)
                                    If Not Temp_DT Is Nothing Then
                                        If Temp_DT.Rows.Count > 0 Then
                                            ReportFormDataTable.Rows(0)("ProductName") = Temp_DT.Rows(0)("ProductName") & "" : ReportFormDataTable.Rows(0)("ProductCode") = Temp_DT.Rows(0)("ProductCode") & ""
                                        End If
                                    End If
                                    If Not Temp_DT Is Nothing Then Temp_DT.Dispose()
                                End If

                                ' TagConfigIds comes from the detail row. The batch, lot and shift
                                ' fields are cleared so nothing from an earlier report remains.
                                ReportFormDataTable.Rows(0)("LogSection") = String.Empty : ReportFormDataTable.Rows(0)("TagConfigIds") = Reports_Schedule_Details_DT.Rows(intLoop)("TagConfigIds") & "" : ReportFormDataTable.Rows(0)("Tag_Name") = String.Empty
                                ReportFormDataTable.Rows(0)("BatchNo") = String.Empty : ReportFormDataTable.Rows(0)("BatchId") = String.Empty : ReportFormDataTable.Rows(0)("BatchStartTime") = String.Empty : ReportFormDataTable.Rows(0)("BatchEndTime") = String.Empty : ReportFormDataTable.Rows(0)("BatchEvents") = String.Empty : ReportFormDataTable.Rows(0)("BatchEvents_Text") = String.Empty : ReportFormDataTable.Rows(0)("BatchSize") = String.Empty
                                ReportFormDataTable.Rows(0)("ShiftId") = String.Empty : ReportFormDataTable.Rows(0)("ShiftName") = String.Empty : ReportFormDataTable.Rows(0)("ShiftStartTime") = String.Empty : ReportFormDataTable.Rows(0)("ShiftEndTime") = String.Empty
                                ' When no shift row is passed, MyDataRow is Nothing, indexing it
                                ' throws, and the empty Catch leaves the shift fields blank. For a
                                ' shift row, the shift start and end are the window passed in.
                                Try
                                    If MyDataRow("ShiftId").ToString <> String.Empty Then
                                        ReportFormDataTable.Rows(0)("ShiftId") = MyDataRow("ShiftId") : ReportFormDataTable.Rows(0)("ShiftName") = MyDataRow("ShiftName") : ReportFormDataTable.Rows(0)("ShiftStartTime") = strFromDateTime : ReportFormDataTable.Rows(0)("ShiftEndTime") = strToDateTIme
                                    End If
                                Catch ex As Exception

                                End Try

                                ' Schedule mode reads LogIntervalType. M with LogInterval 5 shows
                                ' "5 (In Min)" and sets intLogInterval to 300 seconds. S with 10
                                ' gives 10. Any other type falls back to one second.
                                If strArguments(0) <> "ES" Then
                                    If Reports_Schedule_Details_DT.Rows(intLoop)("LogIntervalType") & "" = "M" Then
                                        ReportFormDataTable.Rows(0)("LogIntervalType") = Reports_Schedule_Details_DT.Rows(intLoop)("LogIntervalType").ToString
                                        ReportFormDataTable.Rows(0)("LogInterval") = Reports_Schedule_Details_DT.Rows(intLoop)("LogInterval") & " (In Min)"
                                        intLogInterval = Val(Reports_Schedule_Details_DT.Rows(intLoop)("LogInterval")) * 60
                                    ElseIf Reports_Schedule_Details_DT.Rows(intLoop)("LogIntervalType") & "" = "S" Then
                                        ReportFormDataTable.Rows(0)("LogIntervalType") = Reports_Schedule_Details_DT.Rows(intLoop)("LogIntervalType").ToString
                                        ReportFormDataTable.Rows(0)("LogInterval") = Reports_Schedule_Details_DT.Rows(intLoop)("LogInterval") & " (In Sec)"
                                        intLogInterval = Reports_Schedule_Details_DT.Rows(intLoop)("LogInterval")
                                    Else
                                        ReportFormDataTable.Rows(0)("LogIntervalType") = "S" : ReportFormDataTable.Rows(0)("LogInterval") = 1 : intLogInterval = 1
                                    End If
                                Else
                                    ' ES mode has no type column, so the unit is found in the
                                    ' stored LogInterval text. Val reads the leading number, so
                                    ' text that starts with 5 and contains Min gives 300 seconds.
                                    If Reports_Schedule_Details_DT.Rows(intLoop)("LogInterval").ToString.Contains("Min") Then
                                        ReportFormDataTable.Rows(0)("LogIntervalType") = "M"
                                        ReportFormDataTable.Rows(0)("LogInterval") = Reports_Schedule_Details_DT.Rows(intLoop)("LogInterval") & " (In Min)"
                                        intLogInterval = Val(Reports_Schedule_Details_DT.Rows(intLoop)("LogInterval")) * 60
                                    ElseIf Reports_Schedule_Details_DT.Rows(intLoop)("LogInterval").ToString.Contains("Sec") Then
                                        ReportFormDataTable.Rows(0)("LogIntervalType") = "S"
                                        ReportFormDataTable.Rows(0)("LogInterval") = Reports_Schedule_Details_DT.Rows(intLoop)("LogInterval") & " (In Sec)"
                                        intLogInterval = Val(Reports_Schedule_Details_DT.Rows(intLoop)("LogInterval"))
                                    Else
                                        ReportFormDataTable.Rows(0)("LogIntervalType") = "S" : ReportFormDataTable.Rows(0)("LogInterval") = 1 : intLogInterval = 1
                                    End If
                                End If

                                ' Settings are copied as text. Concatenating with "" turns a
                                ' DBNull value into an empty string.
                                ReportFormDataTable.Rows(0)("CurrentUser") = "Auto Schedule" : ReportFormDataTable.Rows(0)("GraphFilterOption") = Reports_Schedule_Details_DT.Rows(intLoop)("GraphFilterOption") & "" : ReportFormDataTable.Rows(0)("AddOn1") = Reports_Schedule_Details_DT.Rows(intLoop)("AddOn1") & ""
                                ReportFormDataTable.Rows(0)("AddOn2") = Reports_Schedule_Details_DT.Rows(intLoop)("AddOn2") & "" : ReportFormDataTable.Rows(0)("AddOn3") = Reports_Schedule_Details_DT.Rows(intLoop)("AddOn3") & "" : ReportFormDataTable.Rows(0)("AddOn4") = Reports_Schedule_Details_DT.Rows(intLoop)("AddOn4") & "" : ReportFormDataTable.Rows(0)("AddOn5") = Reports_Schedule_Details_DT.Rows(intLoop)("AddOn5") & "" : ReportFormDataTable.Rows(0)("AddOn6") = Reports_Schedule_Details_DT.Rows(intLoop)("AddOn6") & "" : ReportFormDataTable.Rows(0)("AddOn7") = Reports_Schedule_Details_DT.Rows(intLoop)("AddOn7") & ""
                                ReportFormDataTable.Rows(0)("LotNo") = String.Empty : ReportFormDataTable.Rows(0)("LotId") = String.Empty
                                ' PrintDateTime is the moment this report is built, not the end of
                                ' the window.
                                ReportFormDataTable.Rows(0)("PrintDateTime") = TranslateDateTime(Now.ToString)
                                ' The order matters. The tag query reads the unit fields set
                                ' above, and GetESignatureData matches the log on FromDateTime,
                                ' ToDateTime, unit, product, shift and report id, all of which are
                                ' set above.
                                PopulateTagDataTable()
                                GetESignatureData()
                                UpdateScheduleLog("START REPORT " & Reports_DT.Rows(0)("ReportId").ToString, "Schedule")
                                objBackgroundWorker = New ComponentModel.BackgroundWorker
                                Dim objReport As New clsCreateReport_1_1
                                ' The last argument is True on this detail-row path and False on
                                ' the default path below.
                                objReport.CreateReport(Reports_DT.Rows(0)("ReportId"), "R", objBackgroundWorker, True)
                                If Not objBackgroundWorker Is Nothing Then objBackgroundWorker.Dispose()
                                objReport = Nothing
                                ' Schedule runs save to the schedule's FolderPath and send e-mail
                                ' when EmailOption is "1". ES runs save to ApplicationSetup's
                                ' FilePath and never send e-mail.
                                If strArguments(0) <> "ES" Then
                                    MoveFile(Reports_Schedule_DT.Rows(0)("FolderPath").ToString, Reports_Schedule_DT.Rows(0)("EmailOption").ToString)
                                Else
                                    MoveFile(ApplicationSetup_DT.Rows(0)("FilePath").ToString, "0")
                                End If
                                UpdateScheduleLog("END REPORT " & Reports_DT.Rows(0)("ReportId").ToString, "Schedule")
                            Next
                        End If
                    Else
                        ' This is the default path, used when the details table is Nothing. All
                        ' selections are blank, Tag_Name comes from strTagConfigIds, logging is
                        ' one minute (intLogInterval 60), and GraphFilterOption is DG.
                        ReportFormDataTable.Rows(0)("UnitId") = String.Empty : ReportFormDataTable.Rows(0)("Unit_Name") = String.Empty : ReportFormDataTable.Rows(0)("Unit_Code") = String.Empty : ReportFormDataTable.Rows(0)("Unit_Desc") = String.Empty
                        ReportFormDataTable.Rows(0)("Sub_UnitId") = String.Empty : ReportFormDataTable.Rows(0)("Sub_Unit_Name") = String.Empty : ReportFormDataTable.Rows(0)("Sub_Unit_Code") = String.Empty : ReportFormDataTable.Rows(0)("Sub_Unit_Desc") = String.Empty
                        ReportFormDataTable.Rows(0)("ProductId") = String.Empty : ReportFormDataTable.Rows(0)("ProductName") = String.Empty : ReportFormDataTable.Rows(0)("ProductCode") = String.Empty
                        ReportFormDataTable.Rows(0)("LogSection") = String.Empty : ReportFormDataTable.Rows(0)("TagConfigIds") = String.Empty : ReportFormDataTable.Rows(0)("Tag_Name") = strTagConfigIds
                        ReportFormDataTable.Rows(0)("BatchNo") = String.Empty : ReportFormDataTable.Rows(0)("BatchId") = String.Empty : ReportFormDataTable.Rows(0)("BatchStartTime") = String.Empty : ReportFormDataTable.Rows(0)("BatchEndTime") = String.Empty : ReportFormDataTable.Rows(0)("BatchEvents") = String.Empty : ReportFormDataTable.Rows(0)("BatchEvents_Text") = String.Empty : ReportFormDataTable.Rows(0)("BatchSize") = String.Empty
                        ReportFormDataTable.Rows(0)("ShiftId") = String.Empty : ReportFormDataTable.Rows(0)("ShiftName") = String.Empty : ReportFormDataTable.Rows(0)("ShiftStartTime") = String.Empty : ReportFormDataTable.Rows(0)("ShiftEndTime") = String.Empty
                        Try
                            If MyDataRow("ShiftId").ToString <> String.Empty Then
                                ReportFormDataTable.Rows(0)("ShiftId") = MyDataRow("ShiftId") : ReportFormDataTable.Rows(0)("ShiftName") = MyDataRow("ShiftName") : ReportFormDataTable.Rows(0)("ShiftStartTime") = strFromDateTime : ReportFormDataTable.Rows(0)("ShiftEndTime") = strToDateTIme
                            End If
                        Catch ex As Exception

                        End Try
                        ReportFormDataTable.Rows(0)("LogIntervalType") = "M" : ReportFormDataTable.Rows(0)("LogInterval") = "1 (In Min)" : intLogInterval = 60
                        ReportFormDataTable.Rows(0)("CurrentUser") = "Auto Schedule" : ReportFormDataTable.Rows(0)("GraphFilterOption") = "DG" : ReportFormDataTable.Rows(0)("AddOn1") = String.Empty
                        ReportFormDataTable.Rows(0)("AddOn2") = String.Empty : ReportFormDataTable.Rows(0)("AddOn3") = String.Empty : ReportFormDataTable.Rows(0)("AddOn4") = String.Empty : ReportFormDataTable.Rows(0)("AddOn5") = String.Empty : ReportFormDataTable.Rows(0)("AddOn6") = String.Empty : ReportFormDataTable.Rows(0)("AddOn7") = String.Empty
                        ReportFormDataTable.Rows(0)("LotNo") = String.Empty : ReportFormDataTable.Rows(0)("LotId") = String.Empty
                        ReportFormDataTable.Rows(0)("PrintDateTime") = TranslateDateTime(Now.ToString)
                        PopulateTagDataTable()
                        GetESignatureData()
                        objBackgroundWorker = New ComponentModel.BackgroundWorker
                        Dim objReport As New clsCreateReport_1_1
                        objReport.CreateReport(Reports_DT.Rows(0)("ReportId"), "R", objBackgroundWorker, False)
                        If Not objBackgroundWorker Is Nothing Then objBackgroundWorker.Dispose()
                        objReport = Nothing
                        If strArguments(0) <> "ES" Then
                            MoveFile(Reports_Schedule_DT.Rows(0)("FolderPath").ToString, Reports_Schedule_DT.Rows(0)("EmailOption").ToString)
                        Else
                            MoveFile(ApplicationSetup_DT.Rows(0)("FilePath").ToString, "0")
                        End If
                    End If
                Catch ex As Exception
                    ' Logs the report id and the message, then continues with the next id.
                    UpdateScheduleLog("ERROR WHILE PROCESSING REPORT ID:- " & strReportIds(intReportLoop).ToString & vbNewLine & ex.Message.ToString, "Schedule")
                End Try
            Next
        Catch ex As Exception
            ' Only errors outside the per-report Try reach here, such as strReportIds being
            ' Nothing. They are written to both the error file and the schedule log.
            WriteErrorLogFile("GenerateReport Error " & ex.Message.ToString) : UpdateScheduleLog("GenerateReport Error " & ex.Message.ToString, "Schedule")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the generated output at pdfPath into FolderPath under the name SaveFile chooses,
    ''' creating the folder when needed. It e-mails the copy when EmailOption is "1". Nothing
    ''' happens if pdfPath does not exist or SaveFile returns an empty name. Copy errors are logged,
    ''' not rethrown.
    ''' </summary>
    Private Sub MoveFile(FolderPath As String, EmailOption As String)
        If File.Exists(pdfPath) Then
            Try
                If Not Directory.Exists(FolderPath) Then Directory.CreateDirectory(FolderPath)
                strFileName = SaveFile(FolderPath)
                If strFileName <> String.Empty Then
                    If File.Exists(strFileName) Then File.Delete(strFileName)
                    ' For any output other than PDF, .pdf in the target name becomes .xlsx. The
                    ' source is still pdfPath, and Copy overwrites any existing target.
                    If Reports_DT.Rows(0)("ReportOutput").ToString.ToUpper <> "PDF" Then
                        strFileName = Replace(strFileName, ".pdf", ".xlsx")
                    End If
                    File.Copy(pdfPath, strFileName, True)
                    ' Keeps the text after the last backslash, so C:\Out\Daily.pdf gives
                    ' Daily.pdf. SendEmail uses this as the attachment name, so it must be set
                    ' before that call.
                    strEmailFile = strFileName.Split("\")(strFileName.Split("\").Length - 1)
                    If EmailOption = "1" Then SendEmail(strFileName) 'Call Function to send email manager
                End If
            Catch ex As Exception
                UpdateScheduleLog("UNABLE TO COPY FILE" & ex.Message, "Schedule")

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Resets the e-signature level and log id to 0. When the decrypted ESignature setting is "Y",
    ''' it copies the configured level and looks up a matching E_Signature_Log entry in the log
    ''' database. A match needs the same FromDateTime, ToDateTime and ReportId, plus the sub-unit
    ''' (or else the unit), product and shift when they are set. The first match's ESignatureLogId
    ''' is stored. With no match, the id stays 0.
    ''' </summary>
    Private Sub GetESignatureData()
        ReportFormDataTable.Rows(0)("ESignatureLevel") = 0
        ReportFormDataTable.Rows(0)("ESignatureLogId") = 0
        Reports_ESignature_Log = Nothing

        If clsCryptography.Decrypt(ApplicationSetup_DT.Rows(0)("ESignature")).ToString = "Y" Then
            ReportFormDataTable.Rows(0)("ESignatureLevel") = ApplicationSetup_DT.Rows(0)("ESignatureLevel")
            strQuery = "SELECT * FROM E_Signature_Log "
            strQuery = strQuery & " WHERE FromDateTime='" & TranslateDateTime(ReportFormDataTable.Rows(0)("FromDateTime")) & "' AND ToDateTime='" & TranslateDateTime(ReportFormDataTable.Rows(0)("ToDateTime")) & "'"

            ' Sub_UnitId takes precedence, as in the unit rule of PopulateTagDataTable. With both
            ' empty, no unit condition is added.
            If (ReportFormDataTable.Rows(0)("Sub_UnitId") & "") <> String.Empty Then
                strQuery = strQuery & " AND Sub_UnitId=" & ReportFormDataTable.Rows(0)("Sub_UnitId")
            ElseIf (ReportFormDataTable.Rows(0)("Sub_UnitId") & "") = String.Empty And (ReportFormDataTable.Rows(0)("UnitId") & "") <> String.Empty Then
                strQuery = strQuery & " AND UnitId=" & ReportFormDataTable.Rows(0)("UnitId")
            End If

            If (ReportFormDataTable.Rows(0)("ProductId") & "") <> String.Empty Then strQuery = strQuery & " AND ProductId=" & ReportFormDataTable.Rows(0)("ProductId")
            If (ReportFormDataTable.Rows(0)("ShiftId") & "") <> String.Empty Then strQuery = strQuery & " AND ShiftId=" & ReportFormDataTable.Rows(0)("ShiftId")
            strQuery = strQuery & " AND ReportId='" & ReportFormDataTable.Rows(0)("ReportId") & "'"

            ' Sets strSQlConnectionString to the log database before the query uses it.
            GetLogSQLConnectionString()
            Reports_ESignature_Log = GetSQLDataTable(strQuery, strSQlConnectionString)
            If Not Reports_ESignature_Log Is Nothing Then
                If Reports_ESignature_Log.Rows.Count > 0 Then
                    ReportFormDataTable.Rows(0)("ESignatureLogId") = Reports_ESignature_Log.Rows(0)("ESignatureLogId")
                    ReportFormDataTable.AcceptChanges()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns the visibility text for a control code. A Reports_Screen entry linked through the
    ''' lookup's ReportScreenLockUpId wins; otherwise the lookup's own ControlVisible value is
    ''' returned. CopyToDataTable throws when Select finds no rows. For the screen table that error
    ''' is caught and treated as no override, but a code missing from Reports_Screen_Lookup_DT
    ''' throws to the caller. Both scratch tables are disposed before the method returns.
    ''' </summary>
    Private Function CheckControlVisibility(strControlType As String) As String
        Temp_DT = Reports_Screen_Lookup_DT.Select("ControlCode='" & strControlType & "'").CopyToDataTable
        Try
            Temp_1_DT = Reports_Screen_DT.Select("ReportScreenLockUpId=" & Temp_DT.Rows(0)("ReportScreenLockUpId")).CopyToDataTable
        Catch ex As Exception
            Temp_1_DT = Nothing
        End Try

        If Not Temp_1_DT Is Nothing AndAlso Temp_1_DT.Rows.Count > 0 Then
            CheckControlVisibility = Temp_1_DT.Rows(0)("ControlVisibleText")
        Else
            CheckControlVisibility = Temp_DT.Rows(0)("ControlVisible").ToString
        End If
        If Not Temp_1_DT Is Nothing Then Temp_1_DT.Dispose()
        If Not Temp_DT Is Nothing Then Temp_DT.Dispose()
    End Function

    ''' <summary>
    ''' Sends the file at strEmailFilePath to the schedule's comma-separated EmailAddress list,
    ''' using the first SMTP_Config row. The subject and content come from the schedule, followed by
    ''' a blank line and the SMTP signature. Credentials are set only when SMTPAuthentication is
    ''' "1", and SSL only when SMTPSSL is "1". If the file is missing, the mail is sent without an
    ''' attachment. Any error is logged, and the client, message and attachment are disposed in
    ''' Finally.
    ''' </summary>
    Private Sub SendEmail(strEmailFilePath As String)
        If SMTP_Config_DT Is Nothing Then
            UpdateScheduleLog("SMTP CONFIG NOT DEFINED", "Schedule")
            Exit Sub
        End If

        If SMTP_Config_DT.Rows.Count = 0 Then
            UpdateScheduleLog("SMTP CONFIG NOT CONFIGURED", "Schedule")
            Exit Sub
        End If
        SmtpServer = New Net.Mail.SmtpClient
        mail = New Net.Mail.MailMessage
        Try
            If SMTP_Config_DT.Rows(0)("SMTPAuthentication").ToString = "1" Then
                SmtpServer.Credentials = New System.Net.NetworkCredential(SMTP_Config_DT.Rows(0)("SMTPUserName").ToString, SMTP_Config_DT.Rows(0)("SMTPPassword").ToString)
            End If
            SmtpServer.Port = SMTP_Config_DT.Rows(0)("SMTPPort") : SmtpServer.Host = SMTP_Config_DT.Rows(0)("SMTPAddress")

            If SMTP_Config_DT.Rows(0)("SMTPSSL").ToString = "1" Then
                SmtpServer.EnableSsl = True
            Else
                SmtpServer.EnableSsl = False
            End If

            ' Two addresses separated by one comma give two recipients. An empty EmailAddress
            ' splits into one empty entry that Add rejects, so the Catch logs the error and no
            ' mail is sent.
            Emailaddr = Reports_Schedule_DT.Rows(0)("EmailAddress").ToString.Split(",")

            mail.From = New System.Net.Mail.MailAddress(SMTP_Config_DT.Rows(0)("SMTPEmail"), "System Email", System.Text.Encoding.UTF8)
            For intLoop As Integer = 0 To Emailaddr.Length - 1
                mail.To.Add(Emailaddr(intLoop))
            Next
            mail.Subject = Reports_Schedule_DT.Rows(0)("EmailSubject").ToString
            mail.Body = Reports_Schedule_DT.Rows(0)("EmailContent").ToString & vbNewLine & vbNewLine & SMTP_Config_DT.Rows(0)("SMTPSignature").ToString

            ' The server is asked to report only failed deliveries.
            mail.DeliveryNotificationOptions = Net.Mail.DeliveryNotificationOptions.OnFailure
            'Add attachment to message
            If File.Exists(strEmailFilePath) Then
                objAttachment = New System.Net.Mail.Attachment(strEmailFilePath)
                objAttachment.Name = strEmailFile
                mail.Attachments.Add(objAttachment)
            End If
            SmtpServer.Send(mail)
        Catch ex As Exception
            UpdateScheduleLog("Error Sending Mail" & vbNewLine & ReplaceStr1(ex.Message), "Schedule")
        Finally
            If Not SmtpServer Is Nothing Then SmtpServer.Dispose()
            If Not mail Is Nothing Then mail.Dispose()
            If Not objAttachment Is Nothing Then objAttachment.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Removes the Task Scheduler task in the root folder whose name matches strTaskName, ignoring
    ''' case. It returns "1" whether or not the task existed, or the exception message on failure.
    ''' DoWork ignores the result. DeleteTask is called with strTaskName as given, not with the name
    ''' the case-insensitive search found.
    ''' </summary>
    Private Function DeleteTask(ByVal strTaskName As String) As String
        Dim strReturnValue As String = "0"
        Try
            Using ts As New TaskService

                Dim td1 As Task = ts.RootFolder.GetTasks(Nothing).Where(Function(f) f.Name.ToLower = strTaskName.ToLower).FirstOrDefault

                If Not td1 Is Nothing Then
                    ts.RootFolder.DeleteTask(strTaskName)
                End If
                strReturnValue = "1"
            End Using
        Catch ex As Exception
            strReturnValue = ex.Message
        End Try
        Return strReturnValue
    End Function

    ''' <summary>
    ''' Backs up each source listed in strReportIds, read here as SourceIds, to a .bak file in the
    ''' schedule's FolderPath named after the source database and the run date. After a successful
    ''' backup, DB schedules may build a clsBackup_Custom with CustomFunction and a completion
    ''' message. DBT schedules wait for the file, then delete rows up to strReportFilterToDateTime
    ''' from the configured tables. Each source has its own Try, so a failure is logged and the next
    ''' source still runs.
    ''' </summary>
    Private Sub BackupDatabase()
        UpdateScheduleLog("STARTED BACKUP DATABASE", "Schedule")

        Source_Config_DT = Nothing
        For intSourceLoop As Integer = 0 To strReportIds.Length - 1
            Try
                Source_Config_DT = GetSQLiteDataTable("SELECT * FROM Source_Config WHERE SourceId=" & strReportIds(intSourceLoop), strConfigDBName, False)
                If Source_Config_DT Is Nothing OrElse Source_Config_DT.Rows.Count = 0 Then
                    UpdateScheduleLog("UNABLE TO FIND SOURCE ID:- " & strReportIds(intSourceLoop), "Schedule")
                    Continue For
                End If
                strSQlConnectionString = GetSqlconnectionString(Source_Config_DT.Rows(0)("SourceId"))
                ' Only DB schedules remove the file from two periods earlier. DBT schedules keep
                ' their old files.
                If Reports_Schedule_DT.Rows(0)("ReportType") = "DB" Then DeleteOldFile(Reports_Schedule_DT.Rows(0)("FolderPath").ToString, Source_Config_DT.Rows(0)("SourceDataBase").ToString, Reports_Schedule_DT.Rows(0)("ScheduleType").ToString)
                ' The date part of the name follows the period, so a rerun in the same period
                ' targets the same file. Daily and weekly use DDMMYYYY, monthly uses MMYYYY, and
                ' yearly uses YYYY. For example, a database named Plant gives Plant_ followed by
                ' that stamp and .bak.
                If Reports_Schedule_DT.Rows(0)("ScheduleType") = "D" Or Reports_Schedule_DT.Rows(0)("ScheduleType") = "W" Then
                    strFileName = Reports_Schedule_DT.Rows(0)("FolderPath").ToString & "\" & Source_Config_DT.Rows(0)("SourceDataBase").ToString & "_" & TranslateDate(Now, "DDMMYYYY") & ".bak"
                ElseIf Reports_Schedule_DT.Rows(0)("ScheduleType") = "M" Then
                    strFileName = Reports_Schedule_DT.Rows(0)("FolderPath").ToString & "\" & Source_Config_DT.Rows(0)("SourceDataBase").ToString & "_" & TranslateDate(Now, "MMYYYY") & ".bak"
                ElseIf Reports_Schedule_DT.Rows(0)("ScheduleType") = "Y" Then
                    strFileName = Reports_Schedule_DT.Rows(0)("FolderPath").ToString & "\" & Source_Config_DT.Rows(0)("SourceDataBase").ToString & "_" & TranslateDate(Now, "YYYY") & ".bak"
                End If

                ' An existing file for the same period is removed first, so the backup writes a
                ' new file. If the delete fails it is logged and the backup still runs.
                If File.Exists(strFileName) Then
                    Try
                        File.Delete(strFileName)
                    Catch ex As Exception
                        UpdateScheduleLog("BACKUP FILE DELETE: -" & ex.Message, "Schedule")
                    End Try
                End If

                ' The path is resolved on the database server, which is what writes the file.
                strQuery = "BACKUP DATABASE [" & Source_Config_DT.Rows(0)("SourceDataBase") & "] TO DISK='" & strFileName & "'"
                intLoop = UpdateSQLTabelQuery(strQuery, strSQlConnectionString)
                ' A result of 1 counts as success. Any other value skips the follow-up steps.
                If intLoop = 1 Then
                    If Reports_Schedule_DT.Rows(0)("ReportType") = "DB" Then
                        If Not Reports_Schedule_DT.Rows(0)("CustomFunction") & "" = String.Empty Then
                            Dim objReadBackup As clsBackup_Custom
                            ' A second argument of M changes only the message passed to
                            ' clsBackup_Custom.
                            If strArguments.Length > 1 AndAlso strArguments(1).ToString.ToUpper = "M" Then
                                objReadBackup = New clsBackup_Custom(Reports_Schedule_DT.Rows(0)("CustomFunction"), "Database Backup Completed Successfully.", strSQlConnectionString, Source_Config_DT.Rows(0)("TimeOffset"))
                            Else
                                objReadBackup = New clsBackup_Custom(Reports_Schedule_DT.Rows(0)("CustomFunction"), "Daily Database Backup Completed Successfully.", strSQlConnectionString, Source_Config_DT.Rows(0)("TimeOffset"))
                            End If
                        End If
                    End If

                    ' Waits through Delay(15). For DBT it then makes up to three more Delay(5)
                    ' calls, stopping as soon as the backup file is seen.
                    Delay(15)
                    If Reports_Schedule_DT.Rows(0)("ReportType") = "DBT" Then
                        For intLoop1 As Integer = 1 To 3
                            If File.Exists(strFileName) Then
                                Exit For
                            End If
                            Delay(5)
                        Next
                    End If
                    If File.Exists(strFileName) Then
                        Try
                            If Reports_Schedule_DT.Rows(0)("ReportType") = "DBT" Then
                                If Not Reports_Schedule_Details_DT Is Nothing Then Reports_Schedule_Details_DT.Dispose()
                                strQuery = "SELECT * FROM Reports_Schedule_Details WHERE ScheduleId=" & Reports_Schedule_DT.Rows(0)("ScheduleId")
                                Reports_Schedule_Details_DT = GetSQLiteDataTable(strQuery, strConfigDBName)
                                ' With no detail rows, the archive covers every table listed in
                                ' sys.Tables, with each name returned in a UnitId column.
                                If Reports_Schedule_Details_DT.Rows.Count = 0 Then
                                    strQuery = "SELECT name as UnitId FROM sys.Tables Order By name"
                                    Reports_Schedule_Details_DT = GetSQLDataTable(strQuery, strSQlConnectionString)
                                End If

                                If Reports_Schedule_Details_DT.Rows.Count > 0 Then
                                    For intLoop2 As Integer = 0 To Reports_Schedule_Details_DT.Rows.Count - 1
                                        ' Each detail row names the table in UnitId and the date
                                        ' column in Sub_UnitId. Rows at or before the end of the
                                        ' period are deleted. For example, table Log1, column
                                        ' DateAndTime and an end of 31 Mar 23:59:59 delete every
                                        ' row up to that second.
                                        strQuery = "DELETE FROM [" & Reports_Schedule_Details_DT.Rows(intLoop2)("UnitId") & "] WHERE " & Reports_Schedule_Details_DT.Rows(intLoop2)("Sub_UnitId") & " <= '" & strReportFilterToDateTime & "'"
                                        UpdateSQLTabelQuery(strQuery, strSQlConnectionString)
                                    Next
                                End If
                                If Not Reports_Schedule_DT.Rows(0)("CustomFunction") & "" = String.Empty Then
                                    Dim objReadBackup As clsBackup_Custom
                                    objReadBackup = New clsBackup_Custom(Reports_Schedule_DT.Rows(0)("CustomFunction"), "Scheduled Archive Completed Successfully.", strSQlConnectionString, Source_Config_DT.Rows(0)("TimeOffset"))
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
            ' Disposed for each source, so it never carries over to the next id.
            If Not Source_Config_DT Is Nothing Then Source_Config_DT.Dispose()
        Next
    End Sub
    ''' <summary>
    ''' Deletes the one backup whose name carries the date two periods back: two days for daily,
    ''' fourteen days for weekly, two months for monthly and two years for yearly. For example, a
    ''' daily run on the 10th removes the file stamped with the 8th and leaves the 9th and 10th.
    ''' Only that exact name is checked, so this method never removes a file left from a skipped
    ''' run. An unknown schedule type leaves the date part empty. Errors are logged.
    ''' </summary>
    Private Sub DeleteOldFile(ByVal strFolderPath As String, ByVal strDBFileName As String, ByVal strScheduleType As String)
        Dim strFilePath As String = String.Empty
        Dim strOldFileName As String = String.Empty
        Try
            If strScheduleType = "D" Or strScheduleType = "W" Then
                ' Daily schedules step back two days and weekly schedules two weeks.
                strOldFileName = TranslateDate(Convert.ToDateTime(DateAdd(DateInterval.Day, If(strScheduleType = "W", -14, -2), Now())), "DDMMYYYY")
            ElseIf strScheduleType = "M" Then
                strOldFileName = TranslateDate(Convert.ToDateTime(DateAdd(DateInterval.Month, -2, Now())), "MMYYYY")
            ElseIf strScheduleType = "Y" Then
                strOldFileName = TranslateDate(Convert.ToDateTime(DateAdd(DateInterval.Year, -2, Now())), "YYYY")
            End If
            strFilePath = strFolderPath & "\" & strDBFileName & "_" & strOldFileName & ".bak"
            If File.Exists(strFilePath) Then
                File.Delete(strFilePath)
            End If
        Catch ex As Exception
            UpdateScheduleLog("OLD BACKUP FILE DELETE: -" & ex.Message, "Schedule")
        End Try

    End Sub

    ''' <summary>
    ''' Decides what to run from strArguments. ES mode loads the E-signature log entry and uses its
    ''' report ids and window once. Otherwise the ScheduleId loads Reports_Schedule, and the number
    ''' of periods since LastScheduleExecDate sets how many passes the main loop makes. Each pass
    ''' picks its period, runs BackupDatabase, one report per shift, or one report, then advances
    ''' the start. LastScheduleExecDate is written back only after the last pass. An error in one
    ''' pass is logged and the next pass runs.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Try
            If strArgumentsParameter <> String.Empty Then strArguments = strArgumentsParameter.Split(",")
            UpdateScheduleLog("EsignArguements :- " & strArgumentsParameter, "Schedule")
            Dim lngScheduleId As Long = 0
            ' ApplicationSetup_DT is needed in both modes: for the ESignature setting and, in ES
            ' mode, for the output FilePath.
            ApplicationSetup_DT = GetSQLiteDataTable("Select * from ApplicationSetup", strConfigDBName, False)
            'ES argument is for E-Signature Screen which is already created in E_Signature_Log table of both db config and log
            If strArguments(0) = "ES" Then
                Dim lngESignatureLogId As Long
                ' ES needs a numeric second item. "ES" alone, or "ES" followed by text, is logged
                ' and the run ends.
                If strArguments.Length < 2 OrElse Not Long.TryParse(strArguments(1).ToString, lngESignatureLogId) Then
                    UpdateScheduleLog("UNABLE TO GET E-SIGNATURE LOG ID FROM:- " & strArgumentsParameter, "Schedule")
                    Exit Sub
                End If
                GetLogSQLConnectionString()
                Reports_Schedule_Details_DT = GetSQLDataTable("select * from E_Signature_Log where ESignatureLogId=" & lngESignatureLogId.ToString(Globalization.CultureInfo.InvariantCulture), strSQlConnectionString)
                ' The entry's ReportId may hold several comma-separated ids. Rows(0) assumes the
                ' entry exists; if it does not, the outer Catch logs the error.
                strReportIds = Reports_Schedule_Details_DT.Rows(0)("ReportId").ToString.Split(",")
            Else
                ' A non-numeric first argument, a failed read or a missing schedule row each log a
                ' message and end the run without generating anything.
                If Not Long.TryParse(strArguments(0), lngScheduleId) Then
                    UpdateScheduleLog("UNABLE TO GET SCHEDULE DETAILS FOR ID:- " & strArgumentsParameter, "Schedule")
                    Exit Sub
                End If
                Reports_Schedule_DT = GetSQLiteDataTable("Select * from Reports_Schedule Where ScheduleId=" & lngScheduleId.ToString(Globalization.CultureInfo.InvariantCulture), strConfigDBName, False)
                If Reports_Schedule_DT Is Nothing Then
                    UpdateScheduleLog("UNABLE TO GET SCHEDULE DETAILS FOR ID:- " & strArgumentsParameter, "Schedule")
                    Exit Sub
                End If
                If Not Reports_Schedule_DT Is Nothing Then
                    If Reports_Schedule_DT.Rows.Count = 0 Then
                        UpdateScheduleLog("SCHEDULE DATA NOT CONFIGURED FOR ID:- " & strArgumentsParameter, "Schedule")
                        Exit Sub
                    End If
                End If
            End If

            If strArguments(0) <> "ES" Then
                'END SOFTWARE IF LICENSE TYPE IS NL
                If strApplicationLicense = "NL" Then
                    ' Under license type NL, a schedule whose CreateDate is more than 7 days
                    ' before today removes its own scheduler task by ScheduleName and ends the
                    ' process. End stops the process before RunWorkerCompleted runs.
                    If DateDiff(DateInterval.Day, Convert.ToDateTime(TranslateDate(Reports_Schedule_DT.Rows(0)("CreateDate"))), Convert.ToDateTime(TranslateDate(Now))) > 7 Then
                        DeleteTask(Reports_Schedule_DT.Rows(0)("ScheduleName"))
                        End
                    End If
                End If
                UpdateScheduleLog("SCHEDULE LOG STARTED FOR " & Reports_Schedule_DT.Rows(0)("ScheduleName"), "Schedule")
                strReportIds = Reports_Schedule_DT.Rows(0)("ReportIds").ToString.Split(",")
                ' The stored date is joined to the time of day of ScheduleDateTime. When
                ' LastScheduleExecDate is empty ScheduleDateTime itself is used.
                If Not Reports_Schedule_DT.Rows(0)("LastScheduleExecDate") & "" = String.Empty Then strLastScheduleExecDate = TranslateDate(Reports_Schedule_DT.Rows(0)("LastScheduleExecDate")) & " " & TranslateTime(Reports_Schedule_DT.Rows(0)("ScheduleDateTime")) Else strLastScheduleExecDate = TranslateDate(Reports_Schedule_DT.Rows(0)("ScheduleDateTime")) & " " & TranslateTime(Reports_Schedule_DT.Rows(0)("ScheduleDateTime"))
                UpdateScheduleLog("GET LastScheduleExecDate:- " & strLastScheduleExecDate.ToString, "Schedule")

                ' The lag counts whole periods between the last start and today. Dates of 01 Mar
                ' and 04 Mar give 3 daily passes. W counts calendar-week boundaries, M month
                ' boundaries and Y year boundaries. A lag of 0 means the loop does not run and
                ' nothing is written back.
                If Reports_Schedule_DT.Rows(0)("ScheduleType") = "D" Then
                    intScheduleLag = DateDiff(DateInterval.Day, Convert.ToDateTime(TranslateDate(strLastScheduleExecDate)), Convert.ToDateTime(TranslateDate(Now())))
                ElseIf Reports_Schedule_DT.Rows(0)("ScheduleType") = "W" Then
                    intScheduleLag = DateDiff("ww", Convert.ToDateTime(TranslateDate(strLastScheduleExecDate)), Convert.ToDateTime(TranslateDate(Now())))
                ElseIf Reports_Schedule_DT.Rows(0)("ScheduleType") = "M" Then
                    intScheduleLag = DateDiff(DateInterval.Month, Convert.ToDateTime(TranslateDate(strLastScheduleExecDate)), Convert.ToDateTime(TranslateDate(Now())))
                ElseIf Reports_Schedule_DT.Rows(0)("ScheduleType") = "Y" Then
                    intScheduleLag = DateDiff(DateInterval.Year, Convert.ToDateTime(TranslateDate(strLastScheduleExecDate)), Convert.ToDateTime(TranslateDate(Now())))
                End If
                UpdateScheduleLog("TOTAL MAIN LOOP:- " & intScheduleLag.ToString, "Schedule")
                ' Backup schedules ignore the lag. They run once, with TranslateDate(Now) as the
                ' start of the period.
                If Reports_Schedule_DT.Rows(0)("ReportType").ToString.Contains("DB") Then
                    intScheduleLag = 1
                    strLastScheduleExecDate = TranslateDate(Now)
                End If
            Else
                ' ES runs make exactly one pass.
                intScheduleLag = 1
                strLastScheduleExecDate = TranslateDate(Now)
            End If

            KillAcrobat()
            'Fillup report form class
            CreateReportFormDataTable()

            ' Loaded once here. SendEmail checks it for each file it mails.
            SMTP_Config_DT = GetSQLiteDataTable("Select * from SMTP_Config", strConfigDBName, False)
            ' Each pass covers one period, starting at strLastScheduleExecDate.
            For intLagLoop = 1 To intScheduleLag
                Try
                    If strArguments(0) <> "ES" Then
                        UpdateScheduleLog("LOOP:- " & intLagLoop.ToString, "Schedule")

                        strReportFilterFromDateTime = TranslateDateTime(strLastScheduleExecDate)
                        If Reports_Schedule_DT.Rows(0)("ScheduleType") = "D" Then
                            ' A daily window spans DataDays days from the start, so DataDays 2 at
                            ' 06:00 gives two days ending at 06:00. A weekly window always spans 7
                            ' days.
                            strReportFilterToDateTime = TranslateDateTime(DateAdd(DateInterval.Day, Reports_Schedule_DT.Rows(0)("DataDays"), Convert.ToDateTime(strReportFilterFromDateTime)))
                        ElseIf Reports_Schedule_DT.Rows(0)("ScheduleType") = "W" Then
                            strReportFilterToDateTime = TranslateDateTime(DateAdd(DateInterval.Day, 7, Convert.ToDateTime(strReportFilterFromDateTime)))
                        ElseIf Reports_Schedule_DT.Rows(0)("ScheduleType") = "M" Then
                            ' Monthly reports cover the whole calendar month before the start
                            ' date. Example: start 05 Apr gives 01 Mar 00:00 to 31 Mar 23:59:59, the
                            ' last second of the last day, as Report_Builder's month window.
                            If Not Reports_Schedule_DT.Rows(0)("ReportType").ToString.Contains("DB") Then
                                ' The start minus one month supplies the target month. The two
                                ' lines after it use only that value's year and month.
                                strReportFilterToDateTime = TranslateDateTime(DateAdd(DateInterval.Month, -1, Convert.ToDateTime(strReportFilterFromDateTime)))
                                strReportFilterFromDateTime = TranslateDateTime(New DateTime(Convert.ToDateTime(strReportFilterToDateTime).Year, Convert.ToDateTime(strReportFilterToDateTime).Month, 1))
                                strReportFilterToDateTime = TranslateDateTime(New DateTime(Convert.ToDateTime(strReportFilterToDateTime).Year, Convert.ToDateTime(strReportFilterToDateTime).Month, DateTime.DaysInMonth(Convert.ToDateTime(strReportFilterToDateTime).Year, Convert.ToDateTime(strReportFilterToDateTime).Month)).AddDays(1).AddSeconds(-1))
                            Else
                                ' For monthly backups the window is a single moment, with the
                                ' start equal to the end.
                                strReportFilterToDateTime = TranslateDateTime(strReportFilterFromDateTime)
                            End If
                        ElseIf Reports_Schedule_DT.Rows(0)("ScheduleType") = "Y" Then
                            ' A yearly window ends at the same date and time one year after the
                            ' start.
                            strReportFilterToDateTime = TranslateDateTime(DateAdd(DateInterval.Year, 1, Convert.ToDateTime(strReportFilterFromDateTime)))
                        End If
                        UpdateScheduleLog("LOOP FROM:- " & strReportFilterFromDateTime & " TO " & strReportFilterToDateTime, "Schedule")
                        ' Contains is used, so both DB and DBT take the backup path, and the DB
                        ' test runs before the SH test.
                        If Reports_Schedule_DT.Rows(0)("ReportType").ToString.Contains("DB") Then
                            BackupDatabase()
                        ElseIf Reports_Schedule_DT.Rows(0)("ReportType").ToString.Contains("SH") Then
                            ' For shift reports, each Shifts row gets its own window on the
                            ' period's start date. The start is that date plus the shift's
                            ' FromTime, and GetShiftEndDate gives the end from FromTime and
                            ' ToTime. The shift row is passed so GenerateReport can fill the shift
                            ' fields.
                            Shifts_DT = GetSQLiteDataTable("SELECT * FROM Shifts", strConfigDBName)
                            For intShiftLoop = 0 To Shifts_DT.Rows.Count - 1
                                strShiftFromDateTime = TranslateDate(strReportFilterFromDateTime) & " " & Shifts_DT.Rows(intShiftLoop)("FromTime")
                                strShiftToDateTime = GetShiftEndDate(strShiftFromDateTime, Shifts_DT.Rows(intShiftLoop)("FromTime"), Shifts_DT.Rows(intShiftLoop)("ToTime"))
                                GenerateReport(strShiftFromDateTime, strShiftToDateTime, Shifts_DT.Rows(intShiftLoop))
                            Next
                        Else
                            GenerateReport(strReportFilterFromDateTime, strReportFilterToDateTime, Nothing)
                        End If

                        ' The next period starts one minute after this one ends, keeps only the
                        ' date and re-attaches the scheduled time. Example, daily with DataDays 1:
                        ' 02 Mar 06:00 to 03 Mar 06:00 gives 03 Mar 06:01, then 03 Mar 06:00 as
                        ' the next start. Monthly reports instead move the start forward one month.
                        If Reports_Schedule_DT.Rows(0)("ScheduleType") = "M" AndAlso Not Reports_Schedule_DT.Rows(0)("ReportType").ToString.Contains("DB") Then
                            strLastScheduleExecDate = DateAdd(DateInterval.Month, 1, Convert.ToDateTime(TranslateDateTime(strLastScheduleExecDate)))
                        Else
                            strLastScheduleExecDate = DateAdd(DateInterval.Minute, 1, Convert.ToDateTime(strReportFilterToDateTime))
                        End If
                        strLastScheduleExecDate = TranslateDateTime(strLastScheduleExecDate)
                        ' DBT schedules set the next start to 23:59:59 of that date instead of the
                        ' scheduled time of day.
                        If Reports_Schedule_DT.Rows(0)("ReportType").ToString.Contains("DBT") Then
                            strLastScheduleExecDate = TranslateDate(strLastScheduleExecDate) & " 23:59:59"
                        Else
                            strLastScheduleExecDate = TranslateDate(strLastScheduleExecDate) & " " & TranslateTime(Reports_Schedule_DT.Rows(0)("ScheduleDateTime"))
                        End If
                        'Update LastScheduleExecDate
                        If intLagLoop = intScheduleLag Then
                            UpdateSQLLiteTabelQuery("Update Reports_Schedule Set LastScheduleExecDate='" & strLastScheduleExecDate & "' Where ScheduleId=" & lngScheduleId.ToString(Globalization.CultureInfo.InvariantCulture), strConfigDBName)
                        End If
                    Else
                        ' ES runs use the window stored in the E-signature entry as it is.
                        UpdateScheduleLog("Esign FromDateTime :- " & Reports_Schedule_Details_DT.Rows(0)("FromDateTime").ToString, "Schedule")
                        UpdateScheduleLog("Esign ToDateTime :- " & Reports_Schedule_Details_DT.Rows(0)("ToDateTime").ToString, "Schedule")
                        GenerateReport(Reports_Schedule_Details_DT.Rows(0)("FromDateTime").ToString, Reports_Schedule_Details_DT.Rows(0)("ToDateTime").ToString, Nothing)
                    End If
                Catch ex As Exception
                    ' The message names only the period, and the loop continues with the next
                    ' pass.
                    UpdateScheduleLog("ERROR PROCESSING :- REPORT FROM:- " & strReportFilterFromDateTime & " TO " & strReportFilterToDateTime, "Schedule")
                End Try
            Next

        Catch ex As Exception
            ' Catches errors that occur outside a pass, such as a missing ES entry. The worker
            ' then completes and the application exits.
            WriteErrorLogFile("Backgroundworker_Dowork Error " & ex.Message.ToString)
            UpdateScheduleLog("Backgroundworker_Dowork Error " & ex.Message.ToString, "Schedule")
        End Try
    End Sub

    ''' <summary>
    ''' Runs whenever DoWork returns, for any reason, and ends the process.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Application.Exit()
    End Sub
End Class
