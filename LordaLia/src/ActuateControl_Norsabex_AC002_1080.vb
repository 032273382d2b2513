' Runs one scheduled batch report. The first command-line argument names a schedule, a batch and a
' time range. The matching Windows scheduled task is removed, and the batch's recipe steps are
' rebuilt into the RecipeDetails SQL table; then the report is generated and copied into the
' schedule's folder. Load only captures the argument and starts tmrLoad; the tick handler runs
' every later step in a fixed order and then exits the application. Methods share state through
' class fields such as strArguments, strReportIds, ds and Reports_Schedule_DT, and through shared
' tables like ReportFormDataTable and Reports_DT, so each step depends on earlier steps having
' filled them. Most failures are written to the schedule log rather than raised.
Imports System.ComponentModel
Imports System.IO
Imports Microsoft.Win32.TaskScheduler
Imports ZalnoLix
Imports AldeBex_Functions
Imports ZalnoLix.modGeneralFunctions
Public Class ActuateControl_Norsabex_AC002_1080
    Dim strArgumentsParameter As String
    Dim strQuery As String
    Dim strColName As String
    Dim strFileName As String
    Dim strArguments() As String
    Dim strReportIds() As String
    ''' <summary>
    ''' Column indexes of the event type, one per block of seven PV columns (2 + 7k for k = 0 to
    ''' 19). FeedValve, FLow and Collection below follow the same pattern at offsets 6, 7 and 5
    ''' within each block.
    ''' </summary>
    Dim EventType() As String = {2, 9, 16, 23, 30, 37, 44, 51, 58, 65, 72, 79, 86, 93, 100, 107, 114, 121, 128, 135}
    Dim FeedValve() As String = {6, 13, 20, 27, 34, 41, 48, 55, 62, 69, 76, 83, 90, 97, 104, 111, 118, 125, 132, 139}
    Dim FLow() As String = {7, 14, 21, 28, 35, 42, 49, 56, 63, 70, 77, 84, 91, 98, 105, 112, 119, 126, 133, 140}
    Dim Collection() As String = {5, 12, 19, 26, 33, 40, 47, 54, 61, 68, 75, 82, 89, 96, 103, 110, 117, 124, 131, 138}

    '-----------------------------------------
    Dim EventTypeValue() As String = {"No Selection", "Equilibrium", "Loading", "Elution", "Washing", "End Of Cycle"}
    ''' <summary>
    ''' Display texts indexed by the numeric tag value read from a PV column, with index 0 meaning
    ''' no selection. EventTypeValue above works the same way, so an event tag value of 5 maps to
    ''' End Of Cycle.
    ''' </summary>
    Dim FeedValveValue() As String = {"No Selection", "XV911.01", "XV911.02", "XV911.03", "XV911.04"}
    Dim CollectionValveValue() As String = {"No Selection", "XV911.11", "XV911.12"}
    Dim CollectionTriggerValue() As String = {"No Selection", "Time", "UV", "UV + Time", "UV + Volume"}
    '------------------------------------------


    Dim strEventType, strFeedValve, strLine1Composition, strLine2Composition, strFlow, strCollectionValve, strCollectionTrigger As String


    ''' <summary>
    ''' ProcessRecipeData also advances intParentLoop inside its inner loop so that it steps through
    ''' seven-column blocks.
    ''' </summary>
    Dim intParentLoop, intLoop As Integer
    Dim intRecipeLoop As Integer
    Dim intTagValue As Integer
    Dim intEventTagValue As Integer
    ''' <summary>
    ''' Number of recipe rows written for the current step: the count of collected valve rows, or 1
    ''' when there are none.
    ''' </summary>
    Dim intMaxRow As Integer
    Dim ds As DataSet

    Dim Reports_Schedule_DT As DataTable
    Dim Reports_Modules_DT As DataTable
    Dim Source_Config_DT As DataTable
    Dim Event_DT, Recipe_DT, Temp_DT, Elusion_DT, Collection_DT As DataTable
    Dim dr As DataRow
    Dim dtpDate As Date
    Dim objBackgroundWorker As BackgroundWorker

    ''' <summary>
    ''' Only the first command-line argument is kept. Enabling tmrLoad defers the real work to the
    ''' tick handler, so it runs after the form has loaded. With no argument the process ends at
    ''' once, since there is no schedule to run.
    ''' </summary>
    Private Sub ActuateControl_Norsabex_AC002_1080_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        UpdateScheduleLog("SCHEDULER LOADED: " & TranslateDateTime(Now()), "Schedule")

        Try
            strArgumentsParameter = Nothing
            For Each Arguments As String In My.Application.CommandLineArgs()
                strArgumentsParameter = Arguments.ToString()
                tmrLoad.Enabled = True
                Exit For
            Next

            If strArgumentsParameter Is Nothing Then
                UpdateScheduleLog("SCHEDULER UNABLE TO FIND SCHEDULEID AS PARAMETER", "Schedule")
                End
            End If

            tmrLoad.Enabled = True
        Catch Ex As Exception
            UpdateScheduleLog("SCHEDULER READ PARAMETER " & Ex.Message, "Schedule")
        End Try
    End Sub

    Private Sub tmrLoad_Tick(sender As Object, e As EventArgs) Handles tmrLoad.Tick
        ' Turned off first so the whole job runs only once per process.
        tmrLoad.Enabled = False

        UpdateScheduleLog("SCHEDULER ON: " & TranslateDateTime(Now()) & " FOR:" & strArgumentsParameter, "Schedule")

        ' The argument is made of '|'-separated parts: schedule id, batch number, start time and
        ' end time, with '#' standing for a space. For example, 12|B#7|s|e yields {"12", "B 7",
        ' "s", "e"}.
        If strArgumentsParameter <> String.Empty Then
            strArgumentsParameter = strArgumentsParameter.Replace("#", " ")
            strArguments = strArgumentsParameter.Split("|")
        End If

        Dim lngScheduleId As Long
        ' The schedule id is parsed as an invariant-culture integer before it is put into the SQL
        ' text, so only an integer value reaches the query. A non-numeric first part stops the
        ' run.
        If Not Long.TryParse(strArguments(0), Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture, lngScheduleId) Then
            UpdateScheduleLog("UNABLE TO GET SCHEDULE DETAILS FOR ID:- " & strArgumentsParameter, "Schedule")
            Exit Sub
        End If

        Reports_Schedule_DT = GetSQLiteDataTable("Select * from Reports_Schedule Where ScheduleId=" & lngScheduleId.ToString(Globalization.CultureInfo.InvariantCulture), strConfigDBName)

        ' A failed lookup and an empty result are logged with different messages. Both stop the
        ' run before any task is deleted or data written.
        If Reports_Schedule_DT Is Nothing Then
            UpdateScheduleLog("UNABLE TO GET SCHEDULE DETAILS FOR ID:- " & strArgumentsParameter, "Schedule")
            Exit Sub
        End If
        If Reports_Schedule_DT.Rows.Count = 0 Then
            UpdateScheduleLog("SCHEDULE DATA NOT CONFIGURED FOR ID:- " & strArgumentsParameter, "Schedule")
            Exit Sub
        End If

        UpdateScheduleLog("SCHEDULE LOG STARTED FOR " & Reports_Schedule_DT.Rows(0)("ScheduleName"), "Schedule")

        ' ReportIds is a comma-separated list. ProcessRecipeData loops over every entry, while
        ' GenerateReport uses only the first.
        strReportIds = Reports_Schedule_DT.Rows(0)("ReportIds").ToString.Split(",")

        ' The task named after the schedule is removed before the work starts, so it does not fire
        ' again for this schedule.
        DeleteTask(Reports_Schedule_DT.Rows(0)("ScheduleName"))

        ' RecipeDetails is rewritten for this batch before GenerateReport runs.
        ProcessRecipeData()

        Call KillAcrobat()
        ' CreateReportFormDataTable runs before GenerateReport, which writes into row 0 of
        ' ReportFormDataTable.
        Call CreateReportFormDataTable()
        ApplicationSetup_DT = GetSQLiteDataTable("Select * from ApplicationSetup", strConfigDBName)

        GenerateReport(strArguments(1).ToString(), strArguments(2).ToString(), strArguments(3).ToString())

        ' The process handles a single schedule and then exits.
        Application.Exit()
    End Sub

    ''' <summary>
    ''' For each report id, reads the batch's event grid row and walks its 140 PV columns in 20
    ''' blocks of seven, one recipe step each. Each step expands into one or more rows in Recipe_DT,
    ''' and those rows then replace the contents of the SQL table RecipeDetails. An exception inside
    ''' a pass is logged and ends that pass only.
    ''' </summary>
    Private Sub ProcessRecipeData()
        UpdateScheduleLog("STARTED RECIPE PROCESSING!", "Schedule")

        Source_Config_DT = Nothing
        For CntOne = 0 To strReportIds.Length - 1
            Try
                ' Every pass reads the Source_Config row with SourceId 1; the report id appears
                ' only in the log message below.
                Source_Config_DT = GetSQLiteDataTable("SELECT * FROM Source_Config WHERE SourceId=1", strConfigDBName)
                If Source_Config_DT Is Nothing OrElse Source_Config_DT.Rows.Count = 0 Then
                    UpdateScheduleLog("UNABLE TO FIND SOURCE ID:- " & strReportIds(CntOne), "Schedule")
                    Continue For
                End If

                ' The connection string goes into the shared strSQlConnectionString, which
                ' GetCollectionValues also uses for its queries.
                strSQlConnectionString = GetSqlconnectionString(Source_Config_DT.Rows(0)("SourceId"))

                ' The batch number is matched against PV_141 with single quotes doubled. Only row
                ' 0 of the result is read later.
                strQuery = "SELECT * FROM EventGrid_TABLE_R WHERE PV_141='" & strArguments(1).ToString().Replace("'", "''") & "'"

                Event_DT = GetSQLDataTable(strQuery, strSQlConnectionString)
                If Event_DT Is Nothing OrElse Event_DT.Rows.Count = 0 Then
                    UpdateScheduleLog("UNABLE TO FIND RECIPE DATA FOR BATCH:- " & strArguments(1).ToString(), "Schedule")
                    Continue For
                End If


                ' Creates RecipeDetails in dbo only when no such base table exists, so repeat runs
                ' keep the existing table and its column types.
                strQuery = "IF NOT (EXISTS (SELECT * FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_TYPE='BASE TABLE' AND TABLE_SCHEMA = 'dbo' AND  TABLE_NAME = 'RecipeDetails'))
		                        BEGIN			

                                    CREATE TABLE [dbo].[RecipeDetails](
	                                [BatchNo] [nvarchar](50) NULL,
	                                [Batch_StartTime] [datetime] NULL,
	                                [Batch_EndTime] [datetime] NULL,
	                                [RecipeName] [nvarchar](100) NULL,
	                                [LogDateTime] [datetime] NULL,
	                                [Event] [nvarchar](50) NULL,
	                                [FeedValve] [nvarchar](50) NULL,
	                                [FlowTotalRate] [nvarchar](50) NULL,
	                                [CollectionValve] [nvarchar](50) NULL,
	                                [CollectionTrigger] [nvarchar](50) NULL
                                    ) ON [PRIMARY]

		                        END"
                UpdateSQLTabelQuery(strQuery, strSQlConnectionString)

                ' Recipe_DT uses the same column names as RecipeDetails but stores every value as
                ' text; the insert loop writes them as quoted literals.
                Recipe_DT = New DataTable
                Recipe_DT.Columns.Add("BatchNo", GetType(String))
                Recipe_DT.Columns.Add("Batch_StartTime", GetType(String))
                Recipe_DT.Columns.Add("Batch_EndTime", GetType(String))
                Recipe_DT.Columns.Add("RecipeName", GetType(String))
                Recipe_DT.Columns.Add("LogDateTime", GetType(String))
                Recipe_DT.Columns.Add("Event", GetType(String))
                Recipe_DT.Columns.Add("FeedValve", GetType(String))
                Recipe_DT.Columns.Add("FlowTotalRate", GetType(String))
                Recipe_DT.Columns.Add("CollectionValve", GetType(String))
                Recipe_DT.Columns.Add("CollectionTrigger", GetType(String))
                Recipe_DT.AcceptChanges()

                ' This table holds the collection rows of the current step. GetCollectionValues
                ' fills it through ds.Tables(0), and it is cleared after each step.
                Collection_DT = New DataTable
                Collection_DT.Columns.Add("CollectionValve", GetType(String))
                Collection_DT.Columns.Add("CollectionTrigger", GetType(String))

                ds = New DataSet()
                ds.Tables.Add(Collection_DT)
                ds.AcceptChanges()

                ' The inner loop's bounds are fixed when it starts, but each of its seven passes
                ' also adds 1 to intParentLoop. The -1 after it and the outer Next's +1 then leave
                ' intParentLoop seven higher. So the outer loop covers 1–7, 8–14 and so on up to
                ' 134–140: twenty steps, matching the twenty entries of each index array.
                For intParentLoop = 1 To 140 Step 1
                    For intLoop = intParentLoop To intParentLoop + 6
                        ' Within a block, offsets 2, 5, 6 and 7 are matched in that order: event
                        ' type, collection grid number, feed valve and flow. For the first block
                        ' these are PV_02, PV_05, PV_06 and PV_07.
                        intTagValue = GetTagValue(Event_DT, intLoop)
                        If EventType.Contains(intLoop) Then
                            intEventTagValue = intTagValue
                            ' A tag value beyond the lookup array's last index throws. The outer
                            ' Catch logs it, and the rest of that pass is skipped, including the
                            ' truncate and the inserts.
                            strEventType = EventTypeValue(intTagValue)
                        ElseIf FeedValve.Contains(intLoop) Then
                            strFeedValve = FeedValveValue(intTagValue)
                        ElseIf FLow.Contains(intLoop) Then
                            ' The flow is kept as the text form of the Double read from the
                            ' column, with no lookup.
                            strFlow = GetTagValue(Event_DT, intLoop)
                        ElseIf Collection.Contains(intLoop) Then
                            ' A collection value of 0 means no collection grid. Any other value
                            ' selects the table CollectionGrid<value>_TABLE_R, whose enabled
                            ' entries are appended to ds.Tables(0).
                            If intTagValue > 0 Then
                                Call GetCollectionValues(intTagValue)
                            End If
                        End If

                        intParentLoop += 1
                    Next
                    intParentLoop -= 1
                    'Recipe Table Population
                    If intEventTagValue > 0 Then
                        ' A step whose event value is 0 (No Selection) produces no rows. Otherwise
                        ' one row is written per collection row, or a single row without
                        ' collection values if none were found. For example, two collection rows
                        ' give two recipe rows that share the event, feed valve and flow.
                        If ds IsNot Nothing Then
                            intMaxRow = 1
                            If ds.Tables(0) IsNot Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
                                intMaxRow = ds.Tables(0).Rows.Count
                            End If
                        End If

                        For intRecipeLoop = 0 To intMaxRow - 1
                            dr = Recipe_DT.NewRow()
                            dr("BatchNo") = strArguments(1)
                            ' Batch times come from the command-line arguments, while RecipeName
                            ' and LogDateTime come from the event row's PV_142 and Data columns.
                            dr("Batch_StartTime") = TranslateDateTime(strArguments(2))
                            dr("Batch_EndTime") = TranslateDateTime(strArguments(3))
                            dr("RecipeName") = Event_DT.Rows(0)("PV_142").ToString()
                            dr("LogDateTime") = TranslateDateTime(Event_DT.Rows(0)("Data").ToString())
                            dr("Event") = strEventType
                            ' Event value 5 (End Of Cycle) leaves FeedValve and FlowTotalRate
                            ' blank in the row.
                            If intEventTagValue <> 5 Then
                                dr("FeedValve") = strFeedValve
                                dr("FlowTotalRate") = strFlow
                            End If
                            ' Each recipe row takes the collection row with the same index. If
                            ' that read fails, the last collection row is used instead.
                            If ds.Tables(0).Rows.Count > 0 Then
                                Try
                                    dr("CollectionValve") = ds.Tables(0).Rows(intRecipeLoop)("CollectionValve").ToString()
                                    dr("CollectionTrigger") = ds.Tables(0).Rows(intRecipeLoop)("CollectionTrigger").ToString()
                                Catch
                                    dr("CollectionValve") = ds.Tables(0).Rows(ds.Tables(0).Rows.Count - 1)("CollectionValve").ToString()
                                    dr("CollectionTrigger") = ds.Tables(0).Rows(ds.Tables(0).Rows.Count - 1)("CollectionTrigger").ToString()
                                End Try
                            End If
                            Recipe_DT.Rows.Add(dr)
                            Recipe_DT.AcceptChanges()
                            If dr IsNot Nothing Then
                                dr = Nothing
                            End If
                        Next
                    End If
                    If ds IsNot Nothing Then
                        ' Clearing here keeps one step's collection rows from spilling into the
                        ' next step.
                        ds.Tables(0).Rows.Clear()
                    End If
                Next

                ' RecipeDetails is emptied before the inserts, so it holds only the rows of the
                ' latest run. If an insert fails midway, the Catch logs it and the table keeps the
                ' rows written so far.
                strQuery = "TRUNCATE TABLE RecipeDetails"
                UpdateSQLTabelQuery(strQuery, strSQlConnectionString)

                For Each dr In Recipe_DT.Rows
                    ' Each value goes through SqlText so that embedded single quotes are doubled
                    ' inside the literal.
                    strQuery = "INSERT INTO RecipeDetails (BatchNo, Batch_StartTime, Batch_EndTime, RecipeName, LogDateTime, Event, FeedValve, FlowTotalRate, CollectionValve, CollectionTrigger) 
                                VALUES ('" & SqlText(dr("BatchNo")) & "','" & SqlText(dr("Batch_StartTime")) & "','" & SqlText(dr("Batch_EndTime")) & "','" & SqlText(dr("RecipeName")) & "','" & SqlText(dr("LogDateTime")) & "','" & SqlText(dr("Event")) & "','" & SqlText(dr("FeedValve")) & "','" & SqlText(dr("FlowTotalRate")) & "','" & SqlText(dr("CollectionValve")) & "','" & SqlText(dr("CollectionTrigger")) & "')"
                    UpdateSQLTabelQuery(strQuery, strSQlConnectionString)
                Next
            Catch Ex As Exception
                UpdateScheduleLog("PROCESS RECIPE DATA : " & Ex.Message, "Schedule")
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Converts any value to text and doubles its single quotes. Convert.ToString returns an empty
    ''' string for DBNull and Nothing, so blank recipe columns are inserted as ''.
    ''' </summary>
    Private Function SqlText(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    Private Sub GetElusionValues(ByVal TagValue As Integer)
        Try
            If Temp_DT IsNot Nothing Then
                Temp_DT = Nothing
            End If

            strQuery = "SELECT * FROM ElutionGrid" & TagValue & "_TABLE_R WHERE PV_41='" & strArguments(1).ToString().Replace("'", "''") & "'"
            Temp_DT = GetSQLDataTable(strQuery, strSQlConnectionString)

            If Temp_DT IsNot Nothing AndAlso Temp_DT.Rows.Count > 0 Then
                For i As Integer = 1 To 40
                    If CInt(GetTagValue(Temp_DT, i)) = 1 Then
                        Try
                            strLine1Composition = GetTagValue(Temp_DT, i + 2) & " - " & GetTagValue(Temp_DT, i + 3)
                        Catch
                            strLine1Composition = String.Empty
                        End Try

                        Try
                            strLine2Composition = GetTagValue(Temp_DT, i + 5) & " - " & GetTagValue(Temp_DT, i + 6)
                        Catch
                            strLine2Composition = String.Empty
                        End Try

                        Try
                            strFlow = GetTagValue(Temp_DT, i + 7)
                        Catch
                            strFlow = String.Empty
                        End Try

                        Dim dr As DataRow = ds.Tables(0).NewRow()
                        dr("Line1Composition") = strLine1Composition
                        dr("Line2Composition") = strLine2Composition
                        dr("Flow") = strFlow
                        ds.Tables(0).Rows.Add(dr)
                        ds.AcceptChanges()
                    End If
                    i += 7
                Next
            Else
                strLine1Composition = String.Empty
                strLine2Composition = String.Empty
                strFlow = String.Empty
            End If
        Catch Ex As Exception
            UpdateScheduleLog("GET ELUSION VALUES : " & Ex.Message, "Schedule")
        End Try
    End Sub

    ''' <summary>
    ''' Reads the first row of CollectionGrid&lt;TagValue&gt;_TABLE_R for the batch, matched on
    ''' PV_16. For each enabled collection entry it appends a valve/trigger pair to ds.Tables(0),
    ''' which ProcessRecipeData turns into recipe rows.
    ''' </summary>
    Private Sub GetCollectionValues(ByVal TagValue As Integer)
        Try
            If Temp_DT IsNot Nothing Then
                Temp_DT = Nothing
            End If

            strQuery = "SELECT * FROM CollectionGrid" & TagValue & "_TABLE_R WHERE PV_16='" & strArguments(1).ToString().Replace("'", "''") & "'"
            Temp_DT = GetSQLDataTable(strQuery, strSQlConnectionString)

            If Temp_DT IsNot Nothing AndAlso Temp_DT.Rows.Count > 0 Then
                ' The body adds 2 and Next adds 1, so i takes 1, 4, 7, 10 and 13: five entries of
                ' three columns each. For i = 4, PV_04 = 1 enables the entry, PV_05 indexes
                ' CollectionValveValue and PV_06 indexes CollectionTriggerValue.
                For i As Integer = 1 To 15
                    If CInt(GetTagValue(Temp_DT, i)) = 1 Then
                        Try
                            ' An index outside the lookup array falls back to entry 0, No
                            ' Selection.
                            strCollectionValve = CollectionValveValue(GetTagValue(Temp_DT, i + 1))
                        Catch
                            strCollectionValve = CollectionValveValue(0)
                        End Try

                        Try
                            strCollectionTrigger = CollectionTriggerValue(GetTagValue(Temp_DT, i + 2))
                        Catch
                            strCollectionTrigger = CollectionTriggerValue(0)
                        End Try

                        Dim dr As DataRow = ds.Tables(0).NewRow()
                        dr("CollectionValve") = strCollectionValve
                        dr("CollectionTrigger") = strCollectionTrigger
                        ds.Tables(0).Rows.Add(dr)
                        ds.AcceptChanges()
                    End If
                    i += 2
                Next
            Else
                ' When no grid row exists, the fields are cleared but no row is added. The step is
                ' then written with empty collection columns.
                strCollectionValve = String.Empty
                strCollectionTrigger = String.Empty
            End If
        Catch Ex As Exception
            UpdateScheduleLog("GET COLLECTION VALUES : " & Ex.Message, "Schedule")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the column name with at least two digits, so 7 gives PV_07 and 141 gives PV_141, and
    ''' reads it from row 0. A missing table, row or column, DBNull, or a value that cannot convert
    ''' to Double all yield 0, which callers treat as no selection.
    ''' </summary>
    Private Function GetTagValue(ByVal dt As DataTable, ByVal colIndex As Integer) As Double
        Dim returnValue As Double = 0

        If colIndex < 10 Then
            strColName = "PV_0" & colIndex
        Else
            strColName = "PV_" & colIndex
        End If

        Try
            returnValue = dt.Rows(0)(strColName)
        Catch Ex As Exception
            returnValue = 0
        End Try

        Return returnValue
    End Function

    ''' <summary>
    ''' Fills Reports_Tag_DataTable with the tags of the report in Reports_DT. Direct control tags
    ''' and graph series tags are combined with UNION ALL, each joined to its table, cell, tag
    ''' configuration and source, and the result is ordered by TableSrNo, RowNo and ColumnNo.
    ''' </summary>
    Private Sub PopulateTagDataTable()
        Try
            Dim strWhereCondition As String = String.Empty
            strQuery = "SELECT RTCCT.ControlTagId,RTCCT.TagConfigId,RTCCT.UnitId,RTCCT.ProductId,ControlType,TagPath,TagId,TagGroup,RTCCT.ControlText,
            SC.*,RT.*,RTC.RowNo,RTC.ColumnNo,RT.ReportSection,RT.SummaryTableRows,SummarySectionDisplay,RTCCT.ControlFormat,RTCCT.ControlDataPosition,RTCCT.DataPosition_Condition,RTCCT.TagType,RTCCT.ControlId
            FROM Reports_Tables_Cells_Controls_Tags RTCCT 
            INNER JOIN Reports_Tables_Cells_Controls RTCC ON  RTCCT.ControlId=RTCC.ControlId
            INNER JOIN Reports_Tables_Cells RTC ON RTCC.CellId = RTC.CellId
            INNER JOIN Reports_Tables RT ON RTC.TableId = RT.TableId
            INNER JOIN Tag_Configuration TC ON RTCCT.TagConfigId = TC.TagConfigId
            INNER JOIN Source_Config SC ON SC.SourceId=TC.SourceId
            WHERE RTCC.ReportId=" & Reports_DT.Rows(0)("ReportId") & " AND (RTCCT.TagConfigId NOT NULL OR RTCCT.TagConfigId <> 0)"

            ' The unit filter prefers Sub_UnitId, then UnitId, and in both cases also keeps tags
            ' with no unit (NULL, '0' or ''). GenerateReport empties both ids, so in a scheduled
            ' run the third branch applies and only tags without a unit are kept.
            If ReportFormDataTable.Rows(0)("Sub_UnitId") <> String.Empty Then
                strWhereCondition = strWhereCondition & " AND (RTCCT.UnitId=" & ReportFormDataTable.Rows(0)("Sub_UnitId") & "
                Or (RTCCT.UnitId  Is NULL Or RTCCT.UnitId='0' or RTCCT.UnitId=''))"
            ElseIf ReportFormDataTable.Rows(0)("Sub_UnitId") = String.Empty And ReportFormDataTable.Rows(0)("UnitId") <> String.Empty Then
                strWhereCondition = strWhereCondition & " And (RTCCT.UnitId=" & ReportFormDataTable.Rows(0)("UnitId") & "
                Or (RTCCT.UnitId  Is NULL Or RTCCT.UnitId='0' or RTCCT.UnitId=''))"
            Else
                strWhereCondition = strWhereCondition & " And (RTCCT.UnitId Is NULL Or RTCCT.UnitId ='0' or RTCCT.UnitId='')"
            End If

            'OPC TAG LIST QUERY APPEND
            Dim OpcTagStr As String = String.Empty

            OpcTagStr &= " SELECT RTCCG.GraphTagId,RTCCG.TagConfigId,RTCCT.UnitId,RTCCT.ProductId,ControlType,TagPath,TagId,TagGroup,RTCCG.Series_Title,
            SC.*,RT.*,RTC.RowNo,RTC.ColumnNo,RT.ReportSection,RT.SummaryTableRows,SummarySectionDisplay,RTCCT.ControlFormat,RTCCT.ControlDataPosition,RTCCT.DataPosition_Condition,RTCCT.TagType,RTCCT.ControlId
            FROM Reports_Tables_Cells_Controls_Tags_Graph RTCCG 
            INNER JOIN Reports_Tables_Cells_Controls_Tags RTCCT ON RTCCT.ControlTagId=RTCCG.ControlTagId
            INNER JOIN Reports_Tables_Cells_Controls RTCC ON RTCC.ControlId=RTCCT.ControlId
            INNER JOIN Reports_Tables_Cells RTC ON RTC.CellId=RTCC.CellId
            INNER JOIN Reports_Tables RT ON RT.TableId=RTC.TableId
            INNER JOIN Tag_Configuration TC ON RTCCG.TagConfigId = TC.TagConfigId
           INNER JOIN Source_Config SC ON SC.SourceId=TC.SourceId
            WHERE RTCC.ReportId=" & Reports_DT.Rows(0)("ReportId") & " AND (RTCCG.TagConfigId NOT NULL OR RTCCG.TagConfigId <> 0)"

            Dim OpctagFilterStr As String = String.Empty

            ' The graph half of the query gets the same unit filter, applied to the parent control
            ' tag's UnitId.
            If ReportFormDataTable.Rows(0)("Sub_UnitId") <> String.Empty Then
                OpctagFilterStr &= " AND (RTCCT.UnitId=" & ReportFormDataTable.Rows(0)("Sub_UnitId") & "
                Or (RTCCT.UnitId  IS NULL OR RTCCT.UnitId='0' or RTCCT.UnitId=''))"
            ElseIf ReportFormDataTable.Rows(0)("Sub_UnitId") = String.Empty And ReportFormDataTable.Rows(0)("UnitId") <> String.Empty Then
                OpctagFilterStr &= " AND  (RTCCT.UnitId=" & ReportFormDataTable.Rows(0)("UnitId") & "
                Or (RTCCT.UnitId  IS NULL OR RTCCT.UnitId='0' or RTCCT.UnitId=''))"
            Else
                OpctagFilterStr &= " AND (RTCCT.UnitId  IS NULL OR RTCCT.UnitId='0' or RTCCT.UnitId='')"
            End If

            Reports_Tag_DataTable = GetSQLiteDataTable(strQuery & strWhereCondition & " UNION ALL " & OpcTagStr & OpctagFilterStr & " ORDER BY TableSrNo,RowNo,ColumnNo", strConfigDBName, True)
            ' If the unit-filtered query finds nothing, it is rerun with only the no-unit filter
            ' on both halves.
            If Reports_Tag_DataTable.Rows.Count = 0 Then
                strWhereCondition = " AND (RTCCT.UnitId  IS NULL OR RTCCT.UnitId='0' or RTCCT.UnitId='')"
                OpctagFilterStr = " AND (RTCCT.UnitId  IS NULL OR RTCCT.UnitId='0' or RTCCT.UnitId='')"
                Reports_Tag_DataTable = GetSQLiteDataTable(strQuery & strWhereCondition & " UNION ALL " & OpcTagStr & OpctagFilterStr & " ORDER BY TableSrNo,RowNo,ColumnNo", strConfigDBName, True)
            End If

        Catch Ex As Exception
            UpdateScheduleLog("GETTING TAG DETAILS : " & Ex.Message, "Schedule")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the report PDF at pdfPath into an archive path under the schedule's FolderPath, after
    ''' SaveFile has produced a file name there. Nothing happens if pdfPath does not exist.
    ''' </summary>
    Private Sub MoveFile()
        If File.Exists(pdfPath) Then
            Try
                If Not Directory.Exists(Reports_Schedule_DT.Rows(0)("FolderPath")) Then
                    Directory.CreateDirectory(Reports_Schedule_DT.Rows(0)("FolderPath"))
                End If
                strFileName = SaveFile(Reports_Schedule_DT.Rows(0)("FolderPath"))
                If strFileName <> String.Empty Then
                    dtpDate = TranslateDateTime(strArguments(2).ToString())

                    strQuery = "_" & strArguments(1).ToString() & "_"

                    ' The target is FolderPath\<report type title, spaces as '_' and illegal
                    ' characters removed>\<year>\<month name>\BatchNo_<tail>. Year and month come
                    ' from the start time, and the tail is the SaveFile name from the first
                    ' _batch_ marker onward, with leading underscores trimmed. For batch B7,
                    ' Rpt_B7_x.pdf gives BatchNo_B7_x.pdf. Without the marker, IndexOf returns -1,
                    ' Substring throws, and the error is logged.
                    strFileName = Reports_Schedule_DT.Rows(0)("FolderPath") & "\" & RemoveIllegalFileNameChars(ReportFormDataTable.Rows(0)("ReportTypeTitle").ToString().Replace(" ", "_")) & "\" & dtpDate.Year & "\" & MonthName(dtpDate.Month) & "\BatchNo_" & strFileName.Substring(strFileName.IndexOf(strQuery), strFileName.Length - strFileName.IndexOf(strQuery)).TrimStart("_")

                    Directory.CreateDirectory(Path.GetDirectoryName(strFileName))
                    ' An earlier copy with the same name is removed, so a rerun for the batch
                    ' replaces it.
                    If File.Exists(strFileName) Then
                        File.Delete(strFileName)
                    End If
                    File.Copy(pdfPath, strFileName, True)
                End If
            Catch Ex As Exception
                UpdateScheduleLog("UNABLE TO COPY FILE" & Ex.Message, "Schedule")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Loads the definition of the first report id into the shared report tables. It then fills row
    ''' 0 of ReportFormDataTable as a scheduled batch run: batch number, start and end times, and
    ''' empty unit, product and shift fields. Finally it gathers the report's tags, builds the
    ''' report and archives the PDF through MoveFile.
    ''' </summary>
    Private Sub GenerateReport(ByVal strBatchNo As String, ByVal strStartDateTime As String, ByVal strEndDateTIme As String)
        Reports_DT = GetSQLiteDataTable("SELECT * FROM Reports where ReportId=" & strReportIds(0), strConfigDBName, True)
        Reports_Tables_DT = GetSQLiteDataTable("SELECT * FROM Reports_Tables where ReportId=" & strReportIds(0), strConfigDBName, True)
        Reports_Tables_Cells_DT = GetSQLiteDataTable("SELECT * FROM Reports_Tables_Cells where ReportId=" & strReportIds(0), strConfigDBName, True)
        Reports_Tables_Cells_Controls_DT = GetSQLiteDataTable("SELECT * FROM Reports_Tables_Cells_Controls where ReportId=" & strReportIds(0), strConfigDBName, True)
        Reports_Tables_Cells_Controls_Tags_DT = GetSQLiteDataTable("SELECT RTCCT.*,TC.TagName,TC.TagPath,TC.TagId FROM Reports_Tables_Cells_Controls_Tags RTCCT Left Outer Join 
          Tag_Configuration TC on TC.TagConfigId=RTCCT.TagConfigId
          where ReportId=" & strReportIds(0), strConfigDBName, True)
        Reports_Tables_Cells_Controls_Graph_DT = GetSQLiteDataTable("SELECT * FROM Reports_Tables_Cells_Controls_Tags_Graph where ReportId=" & strReportIds(0), strConfigDBName, True)
        ' ModuleName of the first matching Reports_Modules row becomes ReportTypeTitle, which
        ' MoveFile uses as a folder name.
        Reports_Modules_DT = GetSQLiteDataTable("SELECT * FROM Reports_Modules where ReportType='" & Reports_DT.Rows(0)("ReportType") & "'", strConfigDBName, True)

        ' A form table with no rows gets a blank row, so the assignments below can target row 0.
        If ReportFormDataTable IsNot Nothing Then
            If ReportFormDataTable.Rows.Count = 0 Then
                ReportFormDataTable.Rows.Add()
            End If
        End If
        ReportFormDataTable.Rows(0)("FromDateTime") = TranslateDateTime(strStartDateTime)
        ReportFormDataTable.Rows(0)("ToDateTime") = TranslateDateTime(strEndDateTIme)
        ReportFormDataTable.Rows(0)("ReportId") = strReportIds(0)
        ReportFormDataTable.Rows(0)("ReportType") = Reports_DT.Rows(0)("ReportType").ToString()
        ReportFormDataTable.Rows(0)("ReportTypeTitle") = Reports_Modules_DT.Rows(0)("ModuleName") & ""
        ReportFormDataTable.Rows(0)("ReportName") = Reports_DT.Rows(0)("ReportAlias").ToString()
        ReportFormDataTable.Rows(0)("ReportCode") = Reports_DT.Rows(0)("ReportCode").ToString()
        ' Clearing UnitId and Sub_UnitId makes PopulateTagDataTable keep only tags not bound to a
        ' unit.
        ReportFormDataTable.Rows(0)("UnitId") = String.Empty
        ReportFormDataTable.Rows(0)("Unit_Name") = String.Empty
        ReportFormDataTable.Rows(0)("Unit_Code") = String.Empty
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
        ReportFormDataTable.Rows(0)("LogInterval") = "1 (In Min)"
        intLogInterval = 60
        ReportFormDataTable.Rows(0)("CurrentUser") = "Auto Schedule"
        ReportFormDataTable.Rows(0)("GraphFilterOption") = "DG"
        ReportFormDataTable.Rows(0)("AddOn1") = String.Empty
        ReportFormDataTable.Rows(0)("AddOn2") = String.Empty
        ReportFormDataTable.Rows(0)("AddOn3") = String.Empty
        ReportFormDataTable.Rows(0)("AddOn4") = String.Empty
        ReportFormDataTable.Rows(0)("AddOn5") = String.Empty
        ReportFormDataTable.Rows(0)("AddOn6") = String.Empty
        ReportFormDataTable.Rows(0)("AddOn7") = String.Empty

        ' Tags are gathered only after ReportFormDataTable is filled, since the unit filter reads
        ' it.
        Call PopulateTagDataTable()

        objBackgroundWorker = New BackgroundWorker
        Dim objCreateReport As New clsCreateReport_1_1
        ' A fresh BackgroundWorker is created for this CreateReport call and disposed as soon as
        ' the call returns.
        objCreateReport.CreateReport(Reports_DT.Rows(0)("ReportId"), "R", objBackgroundWorker, False)
        If objBackgroundWorker IsNot Nothing Then
            objBackgroundWorker.Dispose()
        End If
        objCreateReport = Nothing

        Call MoveFile()

    End Sub

    ''' <summary>
    ''' Looks up a task in the root folder of the Task Scheduler by case-insensitive name and
    ''' deletes it if found. It returns "1" when no exception occurs, including when no task
    ''' matched, or the exception message otherwise; the tick handler does not read the result.
    ''' </summary>
    Private Function DeleteTask(ByVal strTaskName As String) As String
        Dim returnValue As String = "0"

        Using ts = New Microsoft.Win32.TaskScheduler.TaskService()
            Try
                Dim Task1 = (From tsk In ts.RootFolder.GetTasks()
                             Where tsk.Name.ToLower = strTaskName.ToLower()).FirstOrDefault

                If Task1 IsNot Nothing Then
                    ts.RootFolder.DeleteTask(strTaskName)
                End If

                returnValue = "1"
            Catch Ex As Exception
                returnValue = Ex.Message
            End Try
        End Using

        Return returnValue
    End Function

End Class
