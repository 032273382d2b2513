' Runs as a hidden, unattended job that waits for one tank or loop sanitisation cycle of a unit to
' finish and then produces its report. The Load handler reads the unit code, and optionally a user
' name, from the command line. tmrLoad then resolves the unit, its reports, the SQL connection and
' a time offset from the SQLite config database. tmrCheckSentizationStatus polls two status tags
' through the CC_SP_ReadTags procedure until it has latched a start and an end time, and ends the
' process on an abort code. tmrGenerateReport then fills ReportFormDataTable, builds the report
' through clsCreateReport_1_1, copies the PDF and exits. Every stage hands its data to the next
' through the form's fields and the shared module tables such as Reports_DT, so the timers must
' fire in that order.
Imports System.ComponentModel
Imports AldeBex_Functions.modGeneralFunctions
Imports ZalnoLix.modFetchGenerateReportData
Imports ZalnoLix.modGeneralFunctions
Imports ZalnoLix.modDeclaration
Imports ZalnoLix.modStructures
Imports ZalnoLix
Imports ZalnoLix.modSQL
Imports ZalnoLix.modSQLite
Public Class CalvoTro_AlmeDor_132
    ''' <summary>
    ''' Bounds of the polling window, in source time once the offset is applied; they are rebuilt on
    ''' every status tick.
    ''' </summary>
    Dim strStartDateTime As String = String.Empty
    Dim strEndDateTime As String = String.Empty
    Dim TableDataTable, TableDataTable1, TableDataTable2 As DataTable
    Dim DRStartTime, DREndTime As DataRow
    Dim Senitization_Mode_DR As DataRow
    Dim strReportCode As String
    Dim ReportName_DT As DataTable
    Dim blnFromDate As Boolean
    Dim IntInterval As Integer
    Dim strArgumentsParameter As String
    Dim strQuery As String
    Dim strColName As String
    Dim strFileName As String
    ''' <summary>
    ''' strUnitDesc below is the unit's UnitDesc split on '|'. Element 1 is used as the ValueID of
    ''' the status tag and element 2 as the ValueID of the mode tag; element 0 is not read.
    ''' </summary>
    Dim strArguments(), strReportIds() As String
    Dim objBackgroundWorker As BackgroundWorker
    Dim ds As DataSet
    Dim strUnitDesc() As String
    Dim Reports_Schedule_DT, Reports_Modules_DT, Source_Config_DT As DataTable
    Dim Event_DT, Recipe_DT, Temp_DT, Elusion_DT, Collection_DT As DataTable
    ''' <summary>
    ''' Minutes added to local time to reach the tag source's time, read from
    ''' Source_Config.TimeOffset; it stays 0 when no row is found.
    ''' </summary>
    Dim intOffSet As Integer
    Dim Senitization_Mode As String
    Dim TagStatusValue As Integer = 0
    Dim TagStopValue As Integer = 0
    ''' <summary>
    ''' ReportId of the tank or loop report chosen once both cycle times are known; GenerateReport
    ''' loads all report layout tables by this id.
    ''' </summary>
    Dim Senitization_Report_Id As String
    Dim dr As DataRow
    Dim Units_DT As DataTable
    Dim dtpDate As Date
    Dim strEventType, strLineValve, strLine1Composition, strLine2Composition, strFlow As String
    Dim strCollectionValve, strCollectionTrigger As String
    ''' <summary>
    ''' strFromTime and strToTime persist across status ticks, so once a start or end event is seen
    ''' it stays latched even after it leaves the three-minute window.
    ''' </summary>
    Dim strFromTime As String = String.Empty
    Dim strToTime As String = String.Empty
    ''' <summary>
    ''' Default user written to the report; a second '|'-separated command-line part replaces it.
    ''' </summary>
    Dim strUserName As String = "Auto Schedule"
    Dim strUnitCode As String
    Dim intParentLoop, intLoop, intRecipeLoop, intTagValue, intEventTagValue As Integer
    Dim intMaxRow As Integer
    ''' <summary>
    ''' Keeps the form invisible and parses the argument, then hands all database work to tmrLoad so
    ''' that loading happens after the form has finished its Load event.
    ''' </summary>
    Private Sub CalvoTro_AlmeDor_132_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Opacity = 0
        Try
            ZalnoLix.modGeneralFunctions.UpdateScheduleLog("SCHEDULER LOADED: " & TranslateDateTime(Now), "Schedule")
            strArgumentsParameter = Nothing

            ' Only the last command-line argument is kept; earlier ones are overwritten.
            For Each item In My.Application.CommandLineArgs
                strArgumentsParameter = item.ToString
            Next
            ' End terminates the process at once, so no timer ever starts without a unit code.
            If strArgumentsParameter Is Nothing Then
                ZalnoLix.modGeneralFunctions.UpdateScheduleLog("SCHEDULER UNABLE TO FIND SCHEDULEID AS PARAMETER " & strArgumentsParameter, "Schedule")
                End
            End If
            strUnitCode = strArgumentsParameter
            ' Example: "UNIT1|Supervisor" gives unit code "UNIT1" and user "Supervisor"; without a
            ' '|' the whole argument is the unit code and the user stays "Auto Schedule".
            If strArgumentsParameter.Contains("|") Then
                If Not strArgumentsParameter.Split("|").Length < 1 Then
                    strUnitCode = strArgumentsParameter.Split("|")(0)
                    strUserName = strArgumentsParameter.Split("|")(1)
                End If
            End If
            ZalnoLix.modGeneralFunctions.UpdateScheduleLog(strArgumentsParameter, "Schedule")


            blnFromDate = False
            tmrLoad.Enabled = True

        Catch ex As Exception
            ZalnoLix.modGeneralFunctions.UpdateScheduleLog("SCHEDULER READ PARAMETER " & ex.Message, "Schedule")

        End Try
    End Sub
    ''' <summary>
    ''' Runs once: the timer is disabled first, and polling starts only if every lookup below
    ''' succeeds.
    ''' </summary>
    Private Sub tmrLoad_Tick(sender As Object, e As EventArgs) Handles tmrLoad.Tick
        tmrLoad.Enabled = False
        ' Substring match on UnitDesc, with single quotes doubled for SQL; when several units
        ' match, only the first row is used from here on.
        Units_DT = GetSQLiteDataTable("Select * from Units Where UnitDesc like '%" & strUnitCode.Replace("'", "''") & "%'", strConfigDBName)

        If Units_DT Is Nothing Then
            ZalnoLix.modGeneralFunctions.UpdateScheduleLog("UNABLE TO GET UNIT DETAILS:- " & strArgumentsParameter & " UnitCode:- " & strUnitCode, "Schedule")
            Exit Sub
        ElseIf Units_DT.Rows.Count = 0 Then
            ZalnoLix.modGeneralFunctions.UpdateScheduleLog("UNABLE TO GET UNIT DETAILS:- " & strArgumentsParameter & " UnitCode:- " & strUnitCode, "Schedule")
            Exit Sub
        End If
        ' Later steps index elements 1 and 2, so UnitDesc must hold at least three '|'-separated
        ' parts.
        If Not Units_DT.Rows(0)("UnitDesc").ToString = String.Empty Then
            strUnitDesc = Units_DT.Rows(0)("UnitDesc").ToString.Split("|")
        Else
            ZalnoLix.modGeneralFunctions.UpdateScheduleLog("UNABLE TO GET UNIT DESC. UnitCode:- " & strUnitCode, "Schedule")
            Exit Sub
        End If

        ' UnitId in Reports is a comma list; wrapping both sides in commas matches whole ids only.
        ' For example, ",3,12," matches '%,12,%' but not '%,2,%'.
        strQuery = "Select * FROM Reports Where ',' || UnitId || ',' like '%," & Units_DT.Rows(0)("UnitId") & ",%'"
        Reports_DT = GetSQLiteDataTable(strQuery, strConfigDBName, True)
        If Reports_DT Is Nothing Then
            ZalnoLix.modGeneralFunctions.UpdateScheduleLog("UNABLE TO GET REPORT DETAILS:- " & Units_DT.Rows(0)("UnitId").ToString & " UnitCode:- " & strUnitCode, "Schedule")
            Exit Sub
        ElseIf Reports_DT.Rows.Count = 0 Then
            ZalnoLix.modGeneralFunctions.UpdateScheduleLog("UNABLE TO GET REPORT DETAILS:- " & Units_DT.Rows(0)("UnitId").ToString & " UnitCode:- " & strUnitCode, "Schedule")
            Exit Sub
        End If

        ZalnoLix.modGeneralFunctions.UpdateScheduleLog("GETTING CONNECTION STRING UnitCode:- " & strUnitCode, "Schedule")
        ' Only tags with a positive TagConfigId for this unit are read; the first row's SourceId
        ' decides which connection string and time offset are used for all tag data.
        Reports_Tables_Cells_Controls_Tags_DT = GetSQLiteDataTable("SELECT RTCCT.*,TC.SourceId,TC.TagName,TC.TagPath,TC.TagId FROM Reports_Tables_Cells_Controls_Tags RTCCT INNER Join 
            Tag_Configuration TC on TC.TagConfigId=RTCCT.TagConfigId
            where UnitId=" & Units_DT.Rows(0)("UnitId") & " AND RTCCT.TagConfigId > 0", strConfigDBName, True)
        ' Unlike the earlier checks, which only leave the handler, a missing tag configuration or
        ' connection string ends the process.
        If Reports_Tables_Cells_Controls_Tags_DT Is Nothing OrElse Reports_Tables_Cells_Controls_Tags_DT.Rows.Count = 0 Then
            ZalnoLix.modGeneralFunctions.UpdateScheduleLog("UNABLE TO GET TAG DETAILS UnitCode:- " & strUnitCode, "Schedule")
            End
        End If
        strSQlConnectionString = GetSqlconnectionString(Reports_Tables_Cells_Controls_Tags_DT.Rows(0)("SourceId").ToString)
        If strSQlConnectionString Is Nothing OrElse strSQlConnectionString = String.Empty Then
            ZalnoLix.modGeneralFunctions.UpdateScheduleLog("UNABLE GETTING CONNECTION STRING UnitCode:- " & strUnitCode, "Schedule")
            End
        End If

        intOffSet = 0
        strQuery = "Select * from Source_Config Where SourceId=" & Reports_Tables_Cells_Controls_Tags_DT.Rows(0)("SourceId").ToString
        Dim Source_Config_DT As DataTable
        Source_Config_DT = GetSQLiteDataTable(strQuery, strConfigDBName, True)
        If Not Source_Config_DT Is Nothing Then
            If Source_Config_DT.Rows.Count > 0 Then
                intOffSet = Source_Config_DT.Rows(0)("TimeOffset")
            End If
        End If
        ' Polling starts only after the connection string, strUnitDesc and intOffSet are all set,
        ' because each tick depends on them.
        tmrCheckSentizationStatus.Enabled = True

    End Sub
    Private Sub tmrCheckSentizationStatus_Tick(sender As Object, e As EventArgs) Handles tmrCheckSentizationStatus.Tick
        ' The first tick uses the designer interval; every later tick runs 10 seconds apart.
        tmrCheckSentizationStatus.Interval = 10000

        ' A three-minute window polled every 10 seconds overlaps heavily between ticks, so a
        ' status change is seen on many consecutive polls and is not missed between them.
        strStartDateTime = TranslateDateTime(Now.AddMinutes(-3))
        strEndDateTime = TranslateDateTime(Now)
        ' The window is shifted into source time. For example, with an offset of 60, local 10:00
        ' becomes 11:00.
        If Not intOffSet = 0 Then
            strStartDateTime = TranslateDateTime(Convert.ToDateTime(strStartDateTime).AddMinutes(intOffSet))
            strEndDateTime = TranslateDateTime(Convert.ToDateTime(strEndDateTime).AddMinutes(intOffSet))
        End If

        strQuery = WinCCTableSQlQuery(strUnitDesc, strStartDateTime, strEndDateTime)
        TableDataTable = GetSQLDataTable(strQuery, strSQlConnectionString, False)

        ' A single failed poll ends the whole run.
        If TableDataTable Is Nothing Then
            ZalnoLix.modGeneralFunctions.UpdateScheduleLog("UNABLE TO GET STERILIZATION DATA FROM WINCC UnitCode:- " & strUnitCode, "Schedule")
            End
        End If
        Try
            Senitization_Mode_DR = Nothing
            ' The procedure orders rows by ascending TimeStamp, so LastOrDefault gives the most
            ' recent mode value in the window. '2' selects the tank flow and '4' the loop flow. If
            ' neither value is present, the process ends.
            Senitization_Mode_DR = TableDataTable.Select("ValueID=" & strUnitDesc(2) & " AND (RealValue='2' or RealValue='4')").LastOrDefault
            If Senitization_Mode_DR Is Nothing Then
                ZalnoLix.modGeneralFunctions.UpdateScheduleLog("UNABLE TO GET REPORT CODE 2 or 4 i.e. TANK STERLIZATION OR LOOP STERLIZATION UnitCode:- " & strUnitCode, "Schedule")
                End
            End If
            Senitization_Mode = Senitization_Mode_DR("RealValue").ToString
        Catch ex As Exception
            ZalnoLix.modGeneralFunctions.UpdateScheduleLog("UNABLE TO GET REPORT MODE:- " & strUnitDesc(2) & " UnitCode:- " & strUnitCode, "Schedule")
            End
        End Try
        ' Status codes on the strUnitDesc(1) tag: 11–13 start a tank cycle and 18–19 a loop cycle;
        ' 16 ends a tank cycle and 24 a loop cycle; 26 and 27 abort them.
        Dim strStartIds As String = "'11','12','13'"
        Dim strStartIds_LoopSanitisation As String = "'18','19'"
        Dim strEndIds_TankSanitisation As String = "'16'"
        Dim strEndIds_LoopSanitisation As String = "'24'"
        Dim intAbortSanitisation As Integer = 26
        Dim intAbortSanitisation_LoopSanitisation As Integer = 27

        Dim dr As DataRow
        ' The start is searched only until found, and the latest matching row in the window wins.
        If strFromTime = String.Empty Then
            If Senitization_Mode = "2" Then
                dr = TableDataTable.Select("ValueID='" & strUnitDesc(1) & "' AND RealValue in (" & strStartIds & ")").LastOrDefault
            Else
                dr = TableDataTable.Select("ValueID='" & strUnitDesc(1) & "' AND RealValue in (" & strStartIds_LoopSanitisation & ")").LastOrDefault
            End If
            If Not dr Is Nothing Then
                strFromTime = dr("TimeStamp")
                TagStatusValue = dr("RealValue")
                ZalnoLix.modGeneralFunctions.UpdateScheduleLog("strFromTime:- " & strFromTime & "TagStatusValue:- " & strUnitDesc(1) & ":- " & TagStatusValue & " UnitCode:- " & strUnitCode, "Schedule")
            End If
        End If


        ' The end is searched only after a start is latched.
        If strToTime = String.Empty AndAlso Not strFromTime = String.Empty Then
            If Senitization_Mode = "2" Then
                dr = TableDataTable.Select("ValueID='" & strUnitDesc(1) & "' AND RealValue in (" & strEndIds_TankSanitisation & ")").LastOrDefault
            Else
                dr = TableDataTable.Select("ValueID='" & strUnitDesc(1) & "' AND RealValue in (" & strEndIds_LoopSanitisation & ")").LastOrDefault
            End If
            ' An end event stamped before the latched start is ignored, so a leftover end from a
            ' previous cycle cannot close this one.
            If Not dr Is Nothing AndAlso Convert.ToDateTime(dr("TimeStamp")) >= Convert.ToDateTime(strFromTime) Then
                strToTime = dr("TimeStamp")
                TagStatusValue = dr("RealValue")
                ZalnoLix.modGeneralFunctions.UpdateScheduleLog("strToTime:- " & strToTime & "TagStatusValue:- " & strUnitDesc(1) & ":- " & TagStatusValue & " UnitCode:- " & strUnitCode, "Schedule")
            End If
        End If

        ' Both times are known: polling stops and the report is prepared exactly once.
        If Not strFromTime = String.Empty And Not strToTime = String.Empty Then
            tmrCheckSentizationStatus.Enabled = False
            Try
                If Senitization_Mode = "2" Then
                    ' Narrows Reports_DT to the single tank or loop report. CopyToDataTable throws
                    ' when nothing matches; the table is then cleared, and GenerateReport checks
                    ' that exactly one row remains.
                    Reports_DT = Reports_DT.Select("ReportName like '%Tank%'").CopyToDataTable
                ElseIf Senitization_Mode = "4" Then
                    Reports_DT = Reports_DT.Select("ReportName like '%Loop%'").CopyToDataTable
                End If
                Senitization_Report_Id = Reports_DT.Rows(0)("ReportId")
            Catch ex As Exception
                ZalnoLix.modGeneralFunctions.UpdateScheduleLog("Senitization Mode:" & Senitization_Mode & vbCrLf & "ReportName:" & ex.Message & " UnitCode:- " & strUnitCode, "Schedule")
                Reports_DT = Nothing
            End Try

            ' The latched times are in source time, so the offset is subtracted to bring them back
            ' to local time. For example, with an offset of 60, 11:20 becomes 10:20.
            If Not intOffSet = 0 Then
                strFromTime = TranslateDateTime(Convert.ToDateTime(strFromTime).AddMinutes(0 - intOffSet))
                strToTime = TranslateDateTime(Convert.ToDateTime(strToTime).AddMinutes(0 - intOffSet))
            End If
            ' Both ends move forward one minute and are cut to whole minutes, with the end
            ' stretched to its last second. For example, a start at 10:15:42 becomes 10:16:00 and
            ' an end at 10:45:10 becomes 10:46:59.
            strFromTime = TranslateDateTime(Convert.ToDateTime(strFromTime).AddMinutes(1).Year.ToString & "-" & MakeString(Convert.ToDateTime(strFromTime).AddMinutes(1).Month.ToString, 2) & "-" & MakeString(Convert.ToDateTime(strFromTime).AddMinutes(1).Day.ToString, 2) & " " & MakeString(Convert.ToDateTime(strFromTime).AddMinutes(1).Hour.ToString, 2) & ":" & MakeString(Convert.ToDateTime(strFromTime).AddMinutes(1).Minute.ToString, 2) & ":00")
            strToTime = TranslateDateTime(Convert.ToDateTime(strToTime).AddMinutes(1).Year.ToString & "-" & MakeString(Convert.ToDateTime(strToTime).AddMinutes(1).Month.ToString, 2) & "-" & MakeString(Convert.ToDateTime(strToTime).AddMinutes(1).Day.ToString, 2) & " " & MakeString(Convert.ToDateTime(strToTime).AddMinutes(1).Hour.ToString, 2) & ":" & MakeString(Convert.ToDateTime(strToTime).AddMinutes(1).Minute.ToString, 2) & ":59")

            ' Report generation runs in its own timer tick, after this handler has returned.
            tmrGenerateReport.Enabled = True
            Exit Sub
        End If

        ' for abort status check
        If strFromTime = String.Empty Or strToTime = String.Empty Then
            TagStopValue = 0
            dr = TableDataTable.Select("ValueID='" & strUnitDesc(1) & "'").LastOrDefault
            If Not dr Is Nothing Then

                TagStopValue = dr("RealValue")
                If strFromTime = String.Empty And ((Senitization_Mode = "2" And TagStopValue = intAbortSanitisation) Or (Senitization_Mode = "4" And TagStopValue = intAbortSanitisation_LoopSanitisation)) Then
                    ZalnoLix.modGeneralFunctions.UpdateScheduleLog(" Abort Status Before Start Time TagStatusValue: - " & strUnitDesc(1) & ":- " & TagStopValue & " UnitCode:- " & strUnitCode, "Schedule")
                    End
                ElseIf strToTime = String.Empty And ((Senitization_Mode = "2" And TagStopValue = intAbortSanitisation) Or (Senitization_Mode = "4" And TagStopValue = intAbortSanitisation_LoopSanitisation)) Then
                    ZalnoLix.modGeneralFunctions.UpdateScheduleLog(" Abort Status Before End Time" & strFromTime & "TagStatusValue:- " & strUnitDesc(1) & ":- " & TagStopValue & " UnitCode:- " & strUnitCode, "Schedule")
                    End
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Runs once. It builds a fresh report form table, loads ApplicationSetup (which MoveFile needs
    ''' for the target folder), generates the report with an empty batch number and the latched
    ''' times, and then exits the application.
    ''' </summary>
    Private Sub tmrGenerateReport_Tick(sender As Object, e As EventArgs) Handles tmrGenerateReport.Tick
        ZalnoLix.modGeneralFunctions.UpdateScheduleLog("tmrGenerateReport ON: " & TranslateDateTime(Now) & " FOR:" & strArgumentsParameter, "Schedule")
        tmrGenerateReport.Enabled = False
        KillAcrobat()
        CreateReportFormDataTable()
        ApplicationSetup_DT = GetSQLiteDataTable("Select * from ApplicationSetup", strConfigDBName)
        GenerateReport(String.Empty, strFromTime, strToTime)
        ZalnoLix.modGeneralFunctions.UpdateScheduleLog("tmrGenerateReport OFF: " & TranslateDateTime(Now) & " FOR:" & strArgumentsParameter, "Schedule")
        Application.Exit()
    End Sub
    Private Sub GenerateReportData(strTempArray() As String)
        Try
            strQuery = WinCCTableSQlQuery(strTempArray, strStartDateTime, strEndDateTime)
            TableDataTable = GetSQLDataTable(strQuery, strSQlConnectionString, False)

            If TableDataTable Is Nothing Then
                ZalnoLix.modGeneralFunctions.UpdateScheduleLog("UNABLE TO GET STERILIZATION DATA FROM WINCC", "Schedule")
                Exit Sub
            End If
            Reports_Tables_Cells_DT = GetSQLiteDataTable("SELECT * FROM Reports_Tables_Cells where ReportId=" & Reports_DT.Rows(0)("ReportId"), strConfigDBName, True)
            Reports_Tables_Cells_Controls_DT = GetSQLiteDataTable("SELECT * FROM Reports_Tables_Cells_Controls where ReportId=" & Reports_DT.Rows(0)("ReportId"), strConfigDBName, True)

            Try
                Senitization_Mode_DR = TableDataTable.Select("ValueID=" & strTempArray(2) & "  AND RealValue='2' or RealValue='4'").FirstOrDefault
                If Senitization_Mode_DR Is Nothing Then
                    ZalnoLix.modGeneralFunctions.UpdateScheduleLog("UNABLE TO GET REPORT CODE 2 or 4 i.e. TANK STERLIZATION OR LOOP STERLIZATION", "Schedule")
                    Exit Sub
                End If
                strReportCode = Senitization_Mode_DR("RealValue").ToString
                ZalnoLix.modGeneralFunctions.UpdateScheduleLog(strTempArray(2) & ":- " & strReportCode, "Schedule")
            Catch ex As Exception
                ZalnoLix.modGeneralFunctions.UpdateScheduleLog("UNABLE TO GET REPORT MODE " & strTempArray(2), "Schedule")
                Exit Sub
            End Try


            Try
                DRStartTime = TableDataTable.Select("ValueID=" & strTempArray(1)).FirstOrDefault
                TableDataTable1 = (TableDataTable.Select("ValueID=" & strTempArray(1))).CopyToDataTable
                If TableDataTable1 Is Nothing Then
                    ZalnoLix.modGeneralFunctions.UpdateScheduleLog("UNABLE TO GET STATUS " & strTempArray(1), "Schedule")
                    Exit Sub
                End If
                If strReportCode = "2" Then
                    Reports_DT = Reports_DT.Select("ReportName like '%Loop%'").CopyToDataTable
                    If Not blnFromDate Then
                        DRStartTime = TableDataTable1.Select("RealValue='11'").FirstOrDefault
                        If Not DRStartTime Is Nothing Then
                            strFromTime = TranslateDateTime(DRStartTime("TimeStamp").ToString)
                            blnFromDate = True
                        Else
                            ZalnoLix.modGeneralFunctions.UpdateScheduleLog("UNABLE TO GET STERILIZATION START TIME " & Reports_DT.Rows(0)("ReportName").ToString, "Schedule")
                            Exit Sub
                        End If
                    End If
                    Try
                        DREndTime = TableDataTable1.Select("RealValue='16'").FirstOrDefault
                        If Not DREndTime Is Nothing Then
                            strToTime = TranslateDateTime(DREndTime("TimeStamp").ToString)
                            tmrCheckSentizationStatus.Enabled = False
                            ZalnoLix.modGeneralFunctions.UpdateScheduleLog("TIMER1 OFF: " & TranslateDateTime(Now) & " FOR:" & strArgumentsParameter, "Schedule")
                            tmrGenerateReport.Enabled = True
                        Else
                            ZalnoLix.modGeneralFunctions.UpdateScheduleLog("UNABLE TO GET STERILIZATION END TIME", "Schedule")
                            Exit Sub
                        End If
                    Catch ex As Exception
                        ZalnoLix.modGeneralFunctions.UpdateScheduleLog("UNABLE TO GET STERILIZATION END TIME " & ex.ToString, "Schedule")
                        Exit Sub
                    End Try

                ElseIf strReportCode = "4" Then
                    Reports_DT = Reports_DT.Select("ReportName like '%Loop%'").CopyToDataTable
                    If Not blnFromDate Then
                        DRStartTime = TableDataTable1.Select("RealValue='18'").FirstOrDefault
                        If Not DRStartTime Is Nothing Then
                            strFromTime = TranslateDateTime(DRStartTime("TimeStamp").ToString)
                            blnFromDate = True
                        Else
                            ZalnoLix.modGeneralFunctions.UpdateScheduleLog("UNABLE TO GET STERILIZATION START TIME", "Schedule")
                            Exit Sub
                        End If
                    End If
                    Try
                        DREndTime = TableDataTable1.Select("RealValue='24'").FirstOrDefault
                        If Not DREndTime Is Nothing Then
                            strToTime = TranslateDateTime(DREndTime("TimeStamp").ToString)
                            tmrCheckSentizationStatus.Enabled = False
                            tmrGenerateReport.Enabled = True
                        Else
                            ZalnoLix.modGeneralFunctions.UpdateScheduleLog("UNABLE TO GET STERILIZATION END TIME", "Schedule")

                            Exit Sub
                        End If
                    Catch ex As Exception
                        ZalnoLix.modGeneralFunctions.UpdateScheduleLog("UNABLE TO GET STERILIZATION END TIME " & ex.ToString, "Schedule")
                        Exit Sub
                    End Try
                Else
                    ZalnoLix.modGeneralFunctions.UpdateScheduleLog("INVALID PARAMETER STRING", "Schedule")
                    Exit Sub
                End If
            Catch ex As Exception
                ZalnoLix.modGeneralFunctions.UpdateScheduleLog("UNABLE TO GET REPORT MODE " & strTempArray(1), "Schedule")
                Exit Sub
            End Try
        Catch ex As Exception
            ex.ToString()
        End Try
    End Sub
    ''' <summary>
    ''' The date parameters have the same names as the polling-window fields and hide them, so
    ''' inside this method they are the report's from and to times. The method exits the application
    ''' unless Reports_DT has been narrowed to exactly one report.
    ''' </summary>
    Private Sub GenerateReport(ByVal strBatchNo As String, ByVal strStartDateTime As String, ByVal strEndDateTIme As String)
        If Reports_DT Is Nothing OrElse Not Reports_DT.Rows.Count = 1 Then
            ZalnoLix.modGeneralFunctions.UpdateScheduleLog("Reports_DT: - is not configured or not filtered", "Schedule")
            Application.Exit()
            Exit Sub
        End If

        ' Each layout table is loaded by Senitization_Report_Id, which was set when Reports_DT was
        ' narrowed in the status tick.
        Reports_Tables_DT = GetSQLiteDataTable("Select * FROM Reports_Tables where ReportId=" & Senitization_Report_Id, strConfigDBName, True)
        Reports_Tables_Cells_DT = GetSQLiteDataTable("Select * FROM Reports_Tables_Cells where ReportId=" & Senitization_Report_Id, strConfigDBName, True)
        Reports_Tables_Cells_Controls_DT = GetSQLiteDataTable("Select * FROM Reports_Tables_Cells_Controls where ReportId=" & Senitization_Report_Id, strConfigDBName, True)
        Reports_Tables_Cells_Controls_Tags_DT = GetSQLiteDataTable("Select RTCCT.*, TC.TagName, TC.TagPath, TC.TagId FROM Reports_Tables_Cells_Controls_Tags RTCCT Left Outer Join 
          Tag_Configuration TC on TC.TagConfigId=RTCCT.TagConfigId
          where ReportId=" & Senitization_Report_Id, strConfigDBName, True)
        Reports_Tables_Cells_Controls_Graph_DT = GetSQLiteDataTable("SELECT * FROM Reports_Tables_Cells_Controls_Tags_Graph where ReportId=" & Senitization_Report_Id, strConfigDBName, True)

        ' Only the first matching module row is used, for the report's type title.
        Reports_Modules_DT = GetSQLiteDataTable("SELECT * FROM Reports_Modules where ReportType='" & Reports_DT.Rows(0)("ReportType") & "'", strConfigDBName, True)

        ' A new row is added only when the form table is empty; every later field write goes to
        ' row 0.
        If Not ReportFormDataTable Is Nothing AndAlso ReportFormDataTable.Rows.Count = 0 Then
            ReportFormDataTable.Rows.Add()
        End If
        ReportFormDataTable.Rows(0)("FromDateTime") = TranslateDateTime(strStartDateTime)
        ReportFormDataTable.Rows(0)("ToDateTime") = TranslateDateTime(strEndDateTIme)
        ReportFormDataTable.Rows(0)("ReportId") = Senitization_Report_Id
        ReportFormDataTable.Rows(0)("ReportType") = Reports_DT.Rows(0)("ReportType").ToString
        ReportFormDataTable.Rows(0)("ReportTypeTitle") = Reports_Modules_DT.Rows(0)("ModuleName") & ""
        ReportFormDataTable.Rows(0)("ReportName") = Reports_DT.Rows(0)("ReportAlias").ToString
        ReportFormDataTable.Rows(0)("ReportCode") = Reports_DT.Rows(0)("ReportCode").ToString
        ' Unit fields come from the single Units_DT row chosen in tmrLoad. PopulateTagDataTable
        ' later reads UnitId and Sub_UnitId from here to filter tags.
        ReportFormDataTable.Rows(0)("UnitId") = Units_DT.Rows(0)("UnitId").ToString
        ReportFormDataTable.Rows(0)("Unit_Name") = Units_DT.Rows(0)("UnitName").ToString
        ReportFormDataTable.Rows(0)("Unit_Code") = Units_DT.Rows(0)("UnitCode").ToString
        ReportFormDataTable.Rows(0)("Unit_Desc") = String.Empty
        ReportFormDataTable.Rows(0)("Sub_UnitId") = String.Empty
        ReportFormDataTable.Rows(0)("Sub_Unit_Name") = String.Empty
        ReportFormDataTable.Rows(0)("Sub_Unit_Code") = String.Empty
        ReportFormDataTable.Rows(0)("Sub_Unit_Desc") = String.Empty
        ReportFormDataTable.Rows(0)("ProductId") = String.Empty
        ReportFormDataTable.Rows(0)("ProductName") = String.Empty
        ReportFormDataTable.Rows(0)("ProductCode") = String.Empty
        ReportFormDataTable.Rows(0)("LogSection") = String.Empty
        ReportFormDataTable.Rows(0)("TagConfigIds") = String.Empty
        ReportFormDataTable.Rows(0)("Tag_Name") = String.Empty
        ' The caller passes an empty batch number, so BatchNo and BatchId are both empty for
        ' scheduled sanitisation reports.
        ReportFormDataTable.Rows(0)("BatchNo") = strBatchNo
        ReportFormDataTable.Rows(0)("BatchId") = strBatchNo
        ReportFormDataTable.Rows(0)("BatchStartTime") = TranslateDateTime(strStartDateTime)
        ReportFormDataTable.Rows(0)("BatchEndTime") = TranslateDateTime(strEndDateTIme)
        ReportFormDataTable.Rows(0)("BatchEvents") = String.Empty
        ReportFormDataTable.Rows(0)("BatchEvents_Text") = String.Empty
        ReportFormDataTable.Rows(0)("BatchSize") = String.Empty
        ReportFormDataTable.Rows(0)("ShiftId") = String.Empty
        ReportFormDataTable.Rows(0)("ShiftName") = String.Empty
        ReportFormDataTable.Rows(0)("ShiftStartTime") = String.Empty
        ReportFormDataTable.Rows(0)("ShiftEndTime") = String.Empty
        ' The displayed interval label and intLogInterval are set together, so they must be
        ' changed together.
        ReportFormDataTable.Rows(0)("LogInterval") = "1 (In Min)"
        intLogInterval = 60
        ReportFormDataTable.Rows(0)("CurrentUser") = strUserName
        ReportFormDataTable.Rows(0)("GraphFilterOption") = "DG"
        ReportFormDataTable.Rows(0)("AddOn1") = String.Empty
        ReportFormDataTable.Rows(0)("AddOn2") = String.Empty
        ReportFormDataTable.Rows(0)("AddOn3") = String.Empty
        ReportFormDataTable.Rows(0)("AddOn4") = String.Empty
        ReportFormDataTable.Rows(0)("AddOn5") = String.Empty
        ReportFormDataTable.Rows(0)("AddOn6") = String.Empty
        ReportFormDataTable.Rows(0)("AddOn7") = String.Empty

        ' This must run after the form row is filled, because its unit filter reads UnitId and
        ' Sub_UnitId from row 0.
        PopulateTagDataTable()
        objBackgroundWorker = New BackgroundWorker
        Dim objCreateReport As New clsCreateReport_1_1

        ' A fresh BackgroundWorker is passed to the report builder and disposed right after
        ' CreateReport returns.
        objCreateReport.CreateReport(Reports_DT.Rows(0)("ReportId"), "R", objBackgroundWorker, False)
        If Not objBackgroundWorker Is Nothing Then
            objBackgroundWorker.Dispose()
        End If
        objCreateReport = Nothing
        ' Copies the generated PDF to the configured folder.
        MoveFile()
    End Sub
    Private Function WinCCTableSQlQuery(strTempArray() As String, ByVal strTempStartDateTime As String, ByVal strTempEndDateTime As String) As String
        Dim strValueIds1 As String = String.Empty
        ' This also clears the shared strQuery field; callers store the returned text back into
        ' it.
        strQuery = String.Empty
        strValueIds1 = strTempArray(1) & ";" & strTempArray(2)
        strTempStartDateTime = TranslateDateTime(strTempStartDateTime)
        strTempEndDateTime = TranslateDateTime(strTempEndDateTime)
        ' Rows come back in ascending TimeStamp order, which the status checks depend on when they
        ' take LastOrDefault as the latest event. The timestep comes from intLogInterval at call
        ' time.
        Return "EXEC  [CC_SP_ReadTags]
                    @List = N'" & strValueIds1 & "',
                    @TimeBegin = N'" & strTempStartDateTime & "',
                    @TimeEnd = N'" & strTempEndDateTime & "',
                    @ORDERBYClause = N'TimeStamp ASC',
                    @Timestep = N'TIMESTEP=" & intLogInterval.ToString & ",1',
                    @Aggregationmode = 1;"

    End Function
    ''' <summary>
    ''' Runs only when pdfPath exists. The target folder comes from the first ApplicationSetup row
    ''' and is created if missing. An empty name from SaveFile skips the copy, and any IO error is
    ''' logged instead of thrown.
    ''' </summary>
    Private Sub MoveFile()
        If System.IO.File.Exists(pdfPath) Then
            Try
                If Not System.IO.Directory.Exists(ApplicationSetup_DT.Rows(0)("FilePath")) Then
                    System.IO.Directory.CreateDirectory(ApplicationSetup_DT.Rows(0)("FilePath"))
                End If
                strFileName = SaveFile(ApplicationSetup_DT.Rows(0)("FilePath"))
                If Not strFileName = String.Empty Then

                    If System.IO.File.Exists(strFileName) Then
                        ' An existing file with the target name is removed before the copy.
                        System.IO.File.Delete(strFileName)
                    End If
                    System.IO.File.Copy(pdfPath, strFileName, True)
                End If

            Catch ex As Exception
                ZalnoLix.modGeneralFunctions.UpdateScheduleLog("UNABLE TO COPY FILE" & ex.Message, "Schedule")

            End Try

        End If
    End Sub
    ''' <summary>
    ''' Fills Reports_Tag_DataTable with the report's control tags and graph tags in one UNION ALL.
    ''' Rows are ordered by table, row and column, and filtered to the form's sub-unit or unit. Rows
    ''' with no unit (NULL, '0' or '') are always included as shared tags.
    ''' </summary>
    Private Sub PopulateTagDataTable()
        Try
            Dim strUnitSQlQuery As String = String.Empty
            ' SQLite reads "NOT NULL" after a column as "IS NOT NULL". Source_Config and
            ' Reports_Tables columns come through in full with SC.* and RT.*.
            strQuery = "SELECT RTCCT.ControlTagId,RTCCT.TagConfigId,RTCCT.UnitId,RTCCT.ProductId,ControlType,TagPath,TagId,TagGroup,RTCCT.ControlText,
            SC.*,RT.*,RTC.RowNo,RTC.ColumnNo,RT.ReportSection,RT.SummaryTableRows,SummarySectionDisplay,RTCCT.ControlFormat,RTCCT.ControlDataPosition,RTCCT.DataPosition_Condition,RTCCT.TagType,RTCCT.ControlId
            FROM Reports_Tables_Cells_Controls_Tags RTCCT 
            INNER JOIN Reports_Tables_Cells_Controls RTCC ON  RTCCT.ControlId=RTCC.ControlId
            INNER JOIN Reports_Tables_Cells RTC ON RTCC.CellId = RTC.CellId
            INNER JOIN Reports_Tables RT ON RTC.TableId = RT.TableId
            INNER JOIN Tag_Configuration TC ON RTCCT.TagConfigId = TC.TagConfigId
            INNER JOIN Source_Config SC ON SC.SourceId=TC.SourceId
            WHERE RTCC.ReportId=" & Reports_DT.Rows(0)("ReportId") & " AND (RTCCT.TagConfigId NOT NULL OR RTCCT.TagConfigId <> 0)"
            ' The filter uses the sub-unit if set, else the unit, else only unit-less tags. In the
            ' scheduled flow Sub_UnitId is empty and UnitId is set, so unit 5 gives
            ' "RTCCT.UnitId=5 Or unit-less".
            If ReportFormDataTable.Rows(0)("Sub_UnitId") <> String.Empty Then
                strUnitSQlQuery = strUnitSQlQuery & " AND (RTCCT.UnitId=" & ReportFormDataTable.Rows(0)("Sub_UnitId") & "
                Or (RTCCT.UnitId  Is NULL Or RTCCT.UnitId='0' or RTCCT.UnitId=''))"
            ElseIf ReportFormDataTable.Rows(0)("Sub_UnitId") = String.Empty And ReportFormDataTable.Rows(0)("UnitId") <> String.Empty Then
                strUnitSQlQuery = strUnitSQlQuery & " And (RTCCT.UnitId=" & ReportFormDataTable.Rows(0)("UnitId") & "
                Or (RTCCT.UnitId  Is NULL Or RTCCT.UnitId='0' or RTCCT.UnitId=''))"
            Else
                strUnitSQlQuery = strUnitSQlQuery & " And (RTCCT.UnitId Is NULL Or RTCCT.UnitId ='0' or RTCCT.UnitId='')"
            End If

            Dim strSQL As String = String.Empty
            ' The graph half joins back to the owning control tag, so its unit filter and format
            ' columns still come from RTCCT, while the tag identity comes from RTCCG.
            strSQL = strSQL & " SELECT RTCCG.GraphTagId,RTCCG.TagConfigId,RTCCT.UnitId,RTCCT.ProductId,ControlType,TagPath,TagId,TagGroup,RTCCG.Series_Title,
            SC.*,RT.*,RTC.RowNo,RTC.ColumnNo,RT.ReportSection,RT.SummaryTableRows,SummarySectionDisplay,RTCCT.ControlFormat,RTCCT.ControlDataPosition,RTCCT.DataPosition_Condition,RTCCT.TagType,RTCCT.ControlId
            FROM Reports_Tables_Cells_Controls_Tags_Graph RTCCG 
            INNER JOIN Reports_Tables_Cells_Controls_Tags RTCCT ON RTCCT.ControlTagId=RTCCG.ControlTagId
            INNER JOIN Reports_Tables_Cells_Controls RTCC ON RTCC.ControlId=RTCCT.ControlId
            INNER JOIN Reports_Tables_Cells RTC ON RTC.CellId=RTCC.CellId
            INNER JOIN Reports_Tables RT ON RT.TableId=RTC.TableId
            INNER JOIN Tag_Configuration TC ON RTCCG.TagConfigId = TC.TagConfigId
           INNER JOIN Source_Config SC ON SC.SourceId=TC.SourceId
            WHERE RTCC.ReportId=" & Reports_DT.Rows(0)("ReportId") & " AND (RTCCG.TagConfigId NOT NULL OR RTCCG.TagConfigId <> 0)"

            Dim strGraphUnitSQlQuery As String = String.Empty

            ' Same three-way unit choice as above, applied to the graph half so both halves of the
            ' UNION ALL filter alike.
            If ReportFormDataTable.Rows(0)("Sub_UnitId") <> String.Empty Then
                strGraphUnitSQlQuery = strGraphUnitSQlQuery & " AND (RTCCT.UnitId=" & ReportFormDataTable.Rows(0)("Sub_UnitId") & "
                Or (RTCCT.UnitId  IS NULL OR RTCCT.UnitId='0' or RTCCT.UnitId=''))"
            ElseIf ReportFormDataTable.Rows(0)("Sub_UnitId") = String.Empty And ReportFormDataTable.Rows(0)("UnitId") <> String.Empty Then
                strGraphUnitSQlQuery = strGraphUnitSQlQuery & " AND  (RTCCT.UnitId=" & ReportFormDataTable.Rows(0)("UnitId") & "
                Or (RTCCT.UnitId  IS NULL OR RTCCT.UnitId='0' or RTCCT.UnitId=''))"
            Else
                strGraphUnitSQlQuery = strGraphUnitSQlQuery & " AND (RTCCT.UnitId  IS NULL OR RTCCT.UnitId='0' or RTCCT.UnitId='')"
            End If
            ' Both halves must return the same number of columns in the same order for UNION ALL;
            ' the ORDER BY applies to the combined result.
            Reports_Tag_DataTable = GetSQLiteDataTable(strQuery & strUnitSQlQuery & " UNION ALL " & strSQL & strGraphUnitSQlQuery & " ORDER BY TableSrNo,RowNo,ColumnNo", strConfigDBName, True)
            ' If the unit filter matches nothing, the query runs again with only unit-less tags,
            ' so a report configured without units still gets its tags.
            If Reports_Tag_DataTable.Rows.Count = 0 Then
                strUnitSQlQuery = " AND (RTCCT.UnitId  IS NULL OR RTCCT.UnitId='0' or RTCCT.UnitId='')"
                strGraphUnitSQlQuery = " AND (RTCCT.UnitId  IS NULL OR RTCCT.UnitId='0' or RTCCT.UnitId='')"

                Reports_Tag_DataTable = GetSQLiteDataTable(strQuery & strUnitSQlQuery & " UNION ALL " & strSQL & strGraphUnitSQlQuery & " ORDER BY TableSrNo,RowNo,ColumnNo", strConfigDBName, True)
            End If
        Catch ex As Exception
            ' A failed query, including a Nothing result whose Rows access throws above, is logged
            ' here and leaves Reports_Tag_DataTable as it is.
            ZalnoLix.modGeneralFunctions.UpdateScheduleLog("GETTING TAG DETAILS " & ex.Message, "Schedule")
        End Try
    End Sub
    Private Function DeleteTask(ByVal strTaskName As String) As String
        Dim strResult As String = "0"
        Dim ts As Microsoft.Win32.TaskScheduler.TaskService = Nothing
        Try
            Try
                ts = New Microsoft.Win32.TaskScheduler.TaskService
                Dim task As Microsoft.Win32.TaskScheduler.Task = ts.RootFolder.GetTasks().Where(Function(taskItem) taskItem.Name.ToLower = strTaskName.ToLower).FirstOrDefault
                If Not task Is Nothing Then
                    ts.RootFolder.DeleteTask(strTaskName)
                End If

                strResult = "1"
            Catch ex As Exception
                strResult = ex.Message
            End Try
        Finally
            If Not ts Is Nothing Then
                ts.Dispose()
            End If
        End Try
        Return strResult
    End Function
End Class
