Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' LordaLia's tools other than Report_Builder, driven through their own forms on a copy of Config_DB
''' (AldeBexUi.Prepare also answers each message box with Yes / OK).
''' </summary>
Public Class LordaLiaToolsTests

    ''' <summary>
    ''' Each call makes a new folder under the system temp directory, named strName, an underscore
    ''' and a 32-hex-digit GUID with no dashes. Tests therefore never share or inherit output
    ''' folders, even when they pass the same name.
    ''' </summary>
    Private Shared Function Root(ByVal strName As String) As String
        Dim strDir As String = Path.Combine(Path.GetTempPath(), strName & "_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(strDir)
        Return strDir
    End Function

    ''' <summary>
    ''' The tools end with Application.Exit, which closes every open form and runs its closing handlers
    ''' (some of them end the process): forms that other tests left open are disposed first.
    ''' </summary>
    Private Shared Sub DisposeOpenForms()
        ' The collection is copied into a list first. Disposing a form removes it from
        ' Application.OpenForms, and changing that collection while looping over it directly would
        ' throw.
        For Each frmOpen As Form In Application.OpenForms.Cast(Of Form).ToList
            frmOpen.Dispose()
        Next
    End Sub

    Private Shared Sub Config(ByVal strQuery As String)
        ' The test fails at setup unless UpdateSQLLiteTabelQuery returns 1 for the query on
        ' Config_DB.db. A rejected statement then stops the test here, not at a later, less
        ' telling assertion.
        Assert.Equal(1, ZalnoLix.modSQLite.UpdateSQLLiteTabelQuery(strQuery, "Config_DB.db", False))
    End Sub

    ''' <summary>An SQL Server source (SQL login) at the stand-in port.</summary>
    Private Shared Sub SqlSource(ByVal intSourceId As Integer, ByVal strType As String, ByVal objServer As SqlServerPort)
        ' The row for the id is deleted before it is inserted again, so repeated calls with one id
        ' replace the source instead of colliding on SourceId. SourcePort comes from the live
        ' listener, so a connection to this source reaches objServer's counter.
        Config("DELETE FROM Source_Config WHERE SourceId=" & intSourceId & "; INSERT INTO Source_Config (SourceId, SourceType, SourceAlias, SourceAuthentication, SourceServer, SourcePort, SourceDataBase, SourceUserName, SourcePassword, TimeOffset, CSV_Separator, SourceFileAction, DateTimeCol, DataTable) " &
            "VALUES (" & intSourceId & ", '" & strType & "', 'Plant SQL', 'S', '127.0.0.1', '" & objServer.Port & "', 'Plant', 'sa', 'x', 0, ',', 'C', 'LogDateTime', 'Velledex_Jalvero_87432626')")
    End Sub

    ''' <summary>
    ''' A Data Log report (id 9) of Line 1 (unit 5) showing TT101 of an SQLite source (id 7, a table in the
    ''' Config_DB copy) for 2024-01-05 10:00-11:00. Returns a folder for its output.
    ''' </summary>
    Private Shared Function DefineReport() As String
        ' The whole chain a report needs is built in one batch: data table, source 7 pointing back
        ' at this same database file, tag 70 on source 7, unit 5, report 9, table 90, cell 91,
        ' control 92, and the tag row binding control 92 to tag 70. These ids must agree across
        ' the inserts, and other tests rely on ids 5, 7 and 9.
        Config("CREATE TABLE ProcessLog (LogDateTime TEXT, TT101 REAL); INSERT INTO ProcessLog VALUES ('2024-01-05 10:00:00', 21.5), ('2024-01-05 10:30:00', 22.5);" &
            "INSERT INTO Source_Config (SourceId, SourceType, SourceAlias, SourceServer, DataTable) VALUES (7, 'SQL LITE', 'Plant', '" & ZalnoLix.modDeclaration.strDBPath & "Config_DB.db', 'ProcessLog');" &
            "INSERT INTO Tag_Configuration (TagConfigId, SourceId, SourceType, TagName, TagPath, TagId) VALUES (70, 7, 'SQL LITE', 'TT101', 'TT101', 'TT101');" &
            "INSERT INTO Units (UnitId, UnitName, UnitCode, UnitDesc) VALUES (5, 'Line 1', 'L1', 'Line 1');" &
            "INSERT INTO Reports (ReportId, ReportName, ReportAlias, ReportCode, ReportType, PageMarigns, PageSize, ReportOutput) VALUES (9, 'Plant Log', 'Plant Log', 'PL-1', 'DL', '20,20,20,20', 'A4', 'PDF');" &
            "INSERT INTO Reports_Tables (TableId, ReportId, TableNo, TableType, ReportSection, TableSrNo, TableRows, TableCols, TablePadding, TableAlignment, CustomFunction) VALUES (90, 9, 1, 'DAT', 'DS', 1, 1, 1, '2', 1, '');" &
            "INSERT INTO Reports_Tables_Cells (CellId, TableId, ReportId, RowNo, RowSpan, ColumnNo, ColSpan, CellBgColor, CellBorder, CellAlignment, CellWidth, CellHeight, CellPadding, ControlAlignment, CellRotation) VALUES (91, 90, 9, 0, 0, 0, 0, 'White', 15, 32, 40, 0, '2,2,2,2', 32, 0);" &
            "INSERT INTO Reports_Tables_Cells_Controls (ControlId, CellId, ReportId, ControlType) VALUES (92, 91, 9, 342);" &
            "INSERT INTO Reports_Tables_Cells_Controls_Tags (ControlId, ReportId, TagConfigId, TagType, ControlText, ControlColor, ControlFonts, ControlFormat, ControlDataPosition, ReplaceTextCondition, ReplaceFontCondition, ReplaceColorCondition) VALUES (92, 9, 70, 'N', '', '#000000', 'Arial, 9pt', '2', '0', '', '', '')")
        ' The output folder is not part of the report definition. Callers write it into
        ' Reports_Schedule.FolderPath themselves.
        Return Root("Reports")
    End Function

    ''' <summary>
    ''' Runs the program as a new exe in a home of its own (the Config_DB copy in Data\, the config's
    ''' ApplicationType set to intType, assemblies from bin/), as its task would start it, and stops it
    ''' once blnDone holds (it then waits on a message box about the missing server).
    ''' </summary>
    Private Shared Function RunTool(ByVal intType As Integer, ByVal strArgument As String, ByVal blnDone As Func(Of Boolean), Optional ByVal strHome As String = Nothing) As String
        ' A caller that must plant files before the run, such as a Tasks folder, creates the home
        ' and passes it in. Otherwise a new temp folder is used.
        If strHome Is Nothing Then strHome = Root("Tool")
        Directory.CreateDirectory(Path.Combine(strHome, "Data"))
        ' The database is copied at this point, after the test's Config calls. The tool therefore
        ' sees every row the test added, and whatever the tool writes stays in its own copy.
        File.Copy(ZalnoLix.modDeclaration.strDBPath & "Config_DB.db", Path.Combine(strHome, "Data", "Config_DB.db"))
        ' A random six-character suffix gives each run its own exe name, for example Tool2_
        ' followed by six hex digits for intType 2. Leftover files from another run cannot clash
        ' with it.
        Dim strExe As String = "Tool" & intType & "_" & Guid.NewGuid.ToString("N").Substring(0, 6) & ".exe"
        File.Copy(Path.Combine(TestHome.RepoBin, "LordaLia.exe"), Path.Combine(strHome, strExe))
        ' Only the digits after key="ApplicationType" value=" are rewritten. If the repository
        ' config lacked that exact text, the regex would match nothing and the copy would keep its
        ' original type.
        File.WriteAllText(Path.Combine(strHome, strExe & ".config"), Text.RegularExpressions.Regex.Replace(File.ReadAllText(Path.Combine(TestHome.RepoBin, "LordaLia.exe.config")), "key=""ApplicationType"" value=""\d+""", "key=""ApplicationType"" value=""" & intType & """"))
        ' The argument is wrapped in double quotes so a value such as "x,34,1" reaches the program
        ' as a single argument. UseShellExecute must be False for the EnvironmentVariables set
        ' below to be passed on.
        Dim objStart As New ProcessStartInfo("mono", strExe & " """ & strArgument & """") With {.WorkingDirectory = strHome, .UseShellExecute = False}
        ' Only the exe and its config are copied, so MONO_PATH lets Mono load the remaining
        ' assemblies from the repository bin folder. MONO_IOMAP=all makes Mono tolerate
        ' backslashes and case differences in the program's paths.
        objStart.EnvironmentVariables("MONO_PATH") = TestHome.RepoBin
        objStart.EnvironmentVariables("MONO_IOMAP") = "all"
        Using objRun As Process = Process.Start(objStart)
            ' The condition is polled with 120 as WaitFor's limit. The process is killed before
            ' the outcome is asserted, so a failed wait never leaves a stray tool running.
            Dim blnRan As Boolean = AldeBexUi.WaitFor(blnDone, 120)
            If Not objRun.HasExited Then objRun.Kill()
            Assert.True(blnRan)
        End Using
        Return strHome
    End Function

    <Fact>
    Public Sub ReportSchedule_BacksUpTheSourceDatabaseOnItsSqlServer()
        AldeBexUi.Prepare()
        Using objServer As New SqlServerPort
            SqlSource(35, "SQL", objServer)
            ' LastScheduleExecDate is yesterday, which makes this daily schedule due today.
            ' ReportType 'DB' with ReportIds '35' ties the schedule to the SQL source just
            ' configured.
            Config("INSERT INTO Reports_Schedule (ScheduleId, ScheduleName, ReportType, ReportIds, ScheduleType, ScheduleDateTime, DataDays, FolderPath, EmailOption, LastScheduleExecDate) " &
                "VALUES (4, 'Nightly Backup', 'DB', '35', 'D', '2024-01-01 01:00:00', 1, '" & Root("Backup") & "', '0', '" & Today.AddDays(-1).ToString("yyyy-MM-dd") & "')")
            Dim frmSchedule As New LordaLia.Report_Schedule
            Dim objFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
            ' The field the form would fill from its command-line argument is set by reflection.
            ' DoWork is then invoked directly with null sender and arguments, so the work runs to
            ' completion on the test thread instead of a background worker.
            frmSchedule.GetType.GetField("strArgumentsParameter", objFlags).SetValue(frmSchedule, "4")
            frmSchedule.GetType.GetMethod("BackgroundWorker1_DoWork", objFlags).Invoke(frmSchedule, {Nothing, Nothing})
            ' A pre-login byte at the listener is enough to show the backup tried the configured
            ' server. Nothing answers it, so no backup file is expected.
            Assert.True(objServer.PreLogins > 0)
        End Using
    End Sub

    ''' <summary>Schedular.exe's run in the test host, on schedule strId.</summary>
    Private Shared Sub RunSchedule(ByVal strId As String)
        ' These steps are the same reflection calls the first backup test makes inline. The
        ' schedule id is passed as a string, just as it would arrive on a command line.
        Dim frmSchedule As New LordaLia.Report_Schedule
        Dim objFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        frmSchedule.GetType.GetField("strArgumentsParameter", objFlags).SetValue(frmSchedule, strId)
        frmSchedule.GetType.GetMethod("BackgroundWorker1_DoWork", objFlags).Invoke(frmSchedule, {Nothing, Nothing})
    End Sub

    <Fact>
    Public Sub ReportSchedule_BacksUpOnTheFirstRunOfAScheduleWithoutALastRun()
        AldeBexUi.Prepare()
        Using objServer As New SqlServerPort
            SqlSource(36, "SQL", objServer)
            ' Only CreateDate is given and LastScheduleExecDate is left unset, so this schedule
            ' has never run. The test expects a backup attempt on that first run anyway.
            Config("INSERT INTO Reports_Schedule (ScheduleId, ScheduleName, ReportType, ReportIds, ScheduleType, ScheduleDateTime, DataDays, FolderPath, EmailOption, CreateDate) " &
                "VALUES (7, 'First Backup', 'DB', '36', 'D', '" & Today.ToString("yyyy-MM-dd") & " 01:00:00', 1, '" & Root("Backup") & "', '0', '" & Today.ToString("yyyy-MM-dd") & "')")
            RunSchedule("7")
            Assert.True(objServer.PreLogins > 0)
        End Using
    End Sub

    ''' <summary>A monthly schedule two months behind makes its passes and stores the run two months on.</summary>
    <Fact>
    Public Sub ReportSchedule_MonthlyRunMovesTheLastRunForward()
        AldeBexUi.Prepare()
        ' The last run is placed two months back, so the monthly schedule is behind by two
        ' periods.
        Dim dtLast As Date = Today.AddMonths(-2)
        Config("INSERT INTO Reports_Schedule (ScheduleId, ScheduleName, ReportType, ReportIds, ScheduleType, ScheduleDateTime, DataDays, FolderPath, EmailOption, LastScheduleExecDate, CreateDate) " &
            "VALUES (8, 'Monthly Log', 'DL', '9', 'M', '2024-01-01 06:00:00', 1, '" & DefineReport() & "', '0', '" & dtLast.ToString("yyyy-MM-dd") & "', '" & Today.ToString("yyyy-MM-dd") & "')")
        RunSchedule("8")
        ' The expected value adds one month twice rather than AddMonths(2), which matters when a
        ' day is clamped. From a 31st, the first step can land on a 30th and the second keeps the
        ' 30th. The six hours come from the 06:00 time in ScheduleDateTime.
        Assert.Equal(dtLast.AddMonths(1).AddMonths(1).AddHours(6), CDate(AldeBexUi.Query("SELECT LastScheduleExecDate FROM Reports_Schedule WHERE ScheduleId=8").Rows(0)(0)))
    End Sub

    ''' <summary>A daily schedule whose second detail row names Line 1 files that row's report under Line 1.</summary>
    <Fact>
    Public Sub ReportSchedule_FilesEachDetailRowUnderItsOwnUnit()
        AldeBexUi.Prepare()
        Dim strFolder As String = DefineReport()
        ' Two detail rows follow, one with a NULL UnitId and one naming unit 5. Only the second
        ' should produce a file carrying the unit's name.
        Config("INSERT INTO Reports_Schedule (ScheduleId, ScheduleName, ReportType, ReportIds, ScheduleType, ScheduleDateTime, DataDays, FolderPath, EmailOption, LastScheduleExecDate, CreateDate) " &
            "VALUES (9, 'Unit Logs', 'DL', '9', 'D', '2024-01-01 06:00:00', 1, '" & strFolder & "', '0', '" & Today.AddDays(-1).ToString("yyyy-MM-dd") & "', '" & Today.ToString("yyyy-MM-dd") & "');" &
            "INSERT INTO Reports_Schedule_Details (ScheduleId, UnitId, LogIntervalType, LogInterval) VALUES (9, NULL, 'M', '60'), (9, '5', 'M', '60')")
        RunSchedule("9")
        Assert.Contains(Directory.GetFiles(strFolder, "*.pdf", SearchOption.AllDirectories), Function(f) Path.GetFileName(f).Contains("_Line_1_"))
    End Sub

    <Fact>
    Public Sub ReportSchedule_UnlicensedDeletesTheTaskOfAScheduleOlderThanSevenDays()
        AldeBexUi.Prepare()
        Dim strFolder As String = DefineReport()
        ' CreateDate is eight days back, past the seven-day limit in the test name. The last run
        ' is two days back, so the daily schedule would otherwise be due.
        Config("INSERT INTO Reports_Schedule (ScheduleId, ScheduleName, ReportType, ReportIds, ScheduleType, ScheduleDateTime, DataDays, FolderPath, EmailOption, LastScheduleExecDate, CreateDate) " &
            "VALUES (5, 'Old Log', 'DL', '9', 'D', '2024-01-01 06:00:00', 1, '" & strFolder & "', '0', '" & Today.AddDays(-2).ToString("yyyy-MM-dd") & "', '" & Today.AddDays(-8).ToString("yyyy-MM-dd HH:mm:ss") & "')")
        Dim strHome As String = Root("Tool")
        Directory.CreateDirectory(Path.Combine(strHome, "Tasks"))
        Dim strTask As String = Path.Combine(strHome, "Tasks", "Old Log.task")
        ' The task file is named after the schedule and placed under Tasks in the tool's own home.
        ' Its disappearance is the only signal RunTool waits on.
        File.WriteAllText(strTask, "Command=Schedular.exe 5")
        RunTool(1, "5", Function() Not File.Exists(strTask), strHome)
        ' Once the task file is gone, the report folder must hold no files at all. That shows the
        ' schedule was dropped without producing its report.
        Assert.Empty(Directory.GetFiles(strFolder, "*", SearchOption.AllDirectories))
    End Sub

    <Fact>
    Public Sub CsvSchedular_TakesTheSourceFolderCsvToTheSourceSqlServer()
        AldeBexUi.Prepare()
        Using objServer As New SqlServerPort
            Dim strFolder As String = Root("CsvIn")
            ' The CSV has a LogDateTime column matching the DateTimeCol that SqlSource configures.
            File.WriteAllText(Path.Combine(strFolder, "plant.csv"), "LogDateTime,Flow" & vbCrLf & "05/01/2024 10:00:00,1.5" & vbCrLf)
            SqlSource(31, "SQL_CSV", objServer)
            ' The folder is linked to source 31 for unit 1, so the tool reads it when started with
            ' argument "31".
            Config("INSERT INTO Source_Config_Files (SourceId, UnitId, FilePath) VALUES (31, 1, '" & strFolder & "')")
            Dim strHome As String = RunTool(2, "31", Function() objServer.PreLogins > 0)
            ' The file is expected under CSV_FILE in the tool's home, with its name in capitals.
            Assert.True(File.Exists(Path.Combine(strHome, "CSV_FILE", "PLANT.CSV")))
        End Using
    End Sub

    <Fact>
    Public Sub CsvSchedularSelretec_FetchesTheCsvOverFtpForTheSourceSqlServer()
        AldeBexUi.Prepare()
        ' This file splits the date and the time into separate columns, unlike the folder CSV
        ' test.
        Using objServer As New SqlServerPort, objFtp As New FtpServer("plant.csv", "Date,Time,Flow" & vbCrLf & "05/01/2024,10:00:00,1.5" & vbCrLf)
            SqlSource(32, "SQL_CSV", objServer)
            ' FilePath '/in/' is the folder the FTP listing is served for. SourceFileId 40
            ' reappears below as the subfolder name of the download.
            Config("INSERT INTO Source_Config_Files (SourceFileId, SourceId, UnitId, FilePath, FTP_URL, FTP_UserName, FTP_Password) VALUES (40, 32, 1, '/in/', 'ftp://127.0.0.1:" & objFtp.Port & "', 'plant', 'secret')")
            Dim strHome As String = RunTool(4, "32", Function() objServer.PreLogins > 0)
            ' Only the header line is compared, which shows the file arrived with its columns
            ' unchanged.
            Assert.Equal("Date,Time,Flow", File.ReadAllLines(Path.Combine(strHome, "CSV_FILE", "40", "plant.csv"))(0))
        End Using
    End Sub

    <Fact>
    Public Sub RestoreDataBase_ConnectsToTheChosenSqlServerToRestore()
        AldeBexUi.Prepare()
        Using objServer As New SqlServerPort
            SqlSource(33, "SQL", objServer)
            Dim frmRestore As New LordaLia.Restore_DataBase
            frmRestore.Show()
            ' The source list fills some time after Show, so items are awaited before one is
            ' picked.
            Assert.True(AldeBexUi.WaitFor(Function() frmRestore.cmbSourceType.Items.Count > 0))
            frmRestore.cmbSourceType.SelectedIndex = frmRestore.cmbSourceType.Items.Count - 1
            ' The last entry is chosen, and the port text box must then show the listener's port.
            ' That confirms the chosen entry loaded source 33's settings.
            Assert.Equal(objServer.Port.ToString, frmRestore.txtPort.Text)
            frmRestore.txtFilePath.Text = Path.Combine(Path.GetTempPath(), "Plant.bak")
            frmRestore.cmdRestoreDB.PerformClick()
            ' The confirmation prompt must have appeared, and the connection check below shows the
            ' restore went ahead past it.
            Assert.Contains("ARE YOU SURE YOU WANT TO RESTORE DATABASE?", AldeBexUi.Messages)
            Assert.True(objServer.PreLogins > 0)
            ' The form is hidden and disposed so it cannot react when a later test ends a tool
            ' with Application.Exit.
            frmRestore.Hide()
            frmRestore.Dispose()
        End Using
    End Sub

    ''' <summary>
    ''' The batch's recipe rows go to the SQL Server of source 1; the schedule's report of the batch
    ''' period is filed as FolderPath\Data_Log\2024\January\BatchNo_B12_... (also with a database
    ''' before 1.1.12.1, whose saved report has no year and month folders).
    ''' </summary>
    <Theory>
    <InlineData(GetType(LordaLia.ActuateControl_Norsabex_AC002_1076))>
    <InlineData(GetType(LordaLia.ActuateControl_Norsabex_AC002_1080))>
    <InlineData(GetType(LordaLia.ActuateControl_Norsabex_AC002_1076), "1.1.0.0")>
    <InlineData(GetType(LordaLia.ActuateControl_Norsabex_AC002_1080), "1.1.0.0")>
    Public Sub ActuateControl_SendsTheRecipeToSqlServerAndFilesTheBatchReport(ByVal objForm As Type, Optional ByVal strDBVersion As String = Nothing)
        AldeBexUi.Prepare()
        Using objServer As New SqlServerPort
            Dim strFolder As String = DefineReport()
            ' Only the two older-database cases lower App_DBVersion. That makes the tool save a
            ' report without year and month folders, while the expected path stays the same.
            If strDBVersion IsNot Nothing Then Config("UPDATE ApplicationSetup SET App_DBVersion='" & strDBVersion & "'")
            SqlSource(1, "SQL", objServer)
            ' Schedule 3 gets only the columns this path reads. Its id matches the first field of
            ' the argument set below.
            Config("INSERT INTO Reports_Schedule (ScheduleId, ScheduleName, ReportType, ReportIds, FolderPath) VALUES (3, 'Recipe', 'DL', '9', '" & strFolder & "')")
            ' Forms left open by earlier tests are disposed first, because their closing handlers
            ' would run if the tool ends the application.
            DisposeOpenForms()
            Dim frmTool As Form = Activator.CreateInstance(objForm)
            Dim objFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
            ' The argument has four fields separated by '|': the schedule id, the batch number,
            ' then start and end, each with '#' between date and time.
            objForm.GetField("strArgumentsParameter", objFlags).SetValue(frmTool, "3|B12|2024-01-05#10:00:00|2024-01-05#11:00:00")
            ' The load timer's handler is invoked once directly, so the tool's start-up work runs
            ' synchronously without waiting on a timer.
            objForm.GetMethod("tmrLoad_Tick", objFlags).Invoke(frmTool, {Nothing, EventArgs.Empty})
            Assert.True(objServer.PreLogins > 0)
            ' The file name joins the batch number with start and end, written as day, month and
            ' four-digit year, then hours and minutes. MonthName(1) gives the current culture's
            ' name for the first month.
            Assert.True(File.Exists(Path.Combine(strFolder, "Data_Log", "2024", MonthName(1), "BatchNo_B12_05012024_1000_05012024_1100.pdf")))
        End Using
    End Sub

    <Fact>
    Public Sub CalvoTro_PollsTheUnitsWinCCSqlServer()
        AldeBexUi.Prepare()
        ' The tool is disposed together with the listener at End Using, which stops its status
        ' timer.
        Using objServer As New SqlServerPort, frmTool As New LordaLia.CalvoTro_AlmeDor_132
            DefineReport()
            SqlSource(7, "SQL", objServer)
            ' UnitDesc carries three '|'-separated fields, and the first matches the unit code set
            ' on the form below. UnitId is pointed at unit 5 on the report and on its tag
            ' bindings.
            Config("UPDATE Units SET UnitDesc='TANK1|101|102' WHERE UnitId=5; UPDATE Reports SET UnitId='5'; UPDATE Reports_Tables_Cells_Controls_Tags SET UnitId=5")
            Dim objFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
            frmTool.GetType.GetField("strUnitCode", objFlags).SetValue(frmTool, "TANK1")
            frmTool.GetType.GetMethod("tmrLoad_Tick", objFlags).Invoke(frmTool, {Nothing, EventArgs.Empty})
            Assert.True(frmTool.tmrCheckSentizationStatus.Enabled) ' stopped with the tool's disposal, before it ticks in a later test
            ' The connection string is read from a shared module field, so it reflects whichever
            ' tool set it last. Matching the listener's port ties it to this test.
            Assert.Contains("Data Source=127.0.0.1," & objServer.Port & ";", ZalnoLix.modDeclaration.strSQlConnectionString)
        End Using
    End Sub

    <Fact>
    Public Sub Velledex_ReachesTheLedgerSqlServer()
        AldeBexUi.Prepare()
        Using objServer As New SqlServerPort
            SqlSource(34, "SQL", objServer)
            ' Source 34 is the second comma-separated field of the argument. The test passes only
            ' if the process connects within RunTool's wait, since RunTool asserts that itself.
            RunTool(12, "x,34,1", Function() objServer.PreLogins > 0)
        End Using
    End Sub

    <Fact>
    Public Sub AutoReportViewer_ListsSearchesAndDeletesTheReportFolder()
        AldeBexUi.Prepare()
        Dim strRoot As String = Root("Reports")
        Dim strUnitFolder As String = Path.Combine(strRoot, "Data_Log", "Line_1")
        Directory.CreateDirectory(strUnitFolder)
        For Each strFile As String In {"Log_01012024.pdf", "Log_02012024.pdf", "Log_03012024.pdf"}
            File.WriteAllText(Path.Combine(strUnitFolder, strFile), "%PDF")
        Next
        ' Unlike Config, this call's result is not asserted. The viewer then reads its root folder
        ' from this setting.
        ZalnoLix.modSQLite.UpdateSQLLiteTabelQuery("UPDATE ApplicationSetup SET FilePath='" & strRoot & "'", "Config_DB.db", False)

        Dim frmViewer As New LordaLia.AutoReportViewer
        frmViewer.Show()
        ' The tree is walked from the root to Data_Log to Line_1, so the first child at each level
        ' is assumed to be the only one created above.
        Dim objNode As TreeNode = frmViewer.tvFilePath.Nodes(0)
        objNode.Expand()
        objNode.Nodes(0).Expand()
        frmViewer.tvFilePath.SelectedNode = objNode.Nodes(0).Nodes(0)
        frmViewer.btnView.PerformClick()
        Assert.Equal(3, frmViewer.dgvFileDtl.Rows.Count)

        ' The search text matches only the file whose name contains "_02", so one row must remain.
        frmViewer.txtSearchFile.Text = "_02"
        frmViewer.btnSearch.PerformClick()
        Assert.Equal({"Log_02012024.pdf"}, frmViewer.dgvFileDtl.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value.ToString).ToArray)

        ' View is clicked again to restore all three rows before ticking. Otherwise the delete
        ' would see only the searched row.
        frmViewer.btnView.PerformClick()
        For Each objRow As DataGridViewRow In frmViewer.dgvFileDtl.Rows
            ' Every row except the 02 file is ticked. After the delete, that file is the only one
            ' left on disk and the only row in the grid.
            objRow.Cells("checkBoxColumn").Value = objRow.Cells(0).Value <> "Log_02012024.pdf"
        Next
        frmViewer.btnDelete.PerformClick()
        Assert.Equal({"Log_02012024.pdf"}, Directory.GetFiles(strUnitFolder).Select(Function(f) Path.GetFileName(f)).ToArray)
        Assert.Equal(1, frmViewer.dgvFileDtl.Rows.Count)

        ' A folder with a three-character name lists its own files.
        Directory.CreateDirectory(Path.Combine(strUnitFolder, "Jan"))
        File.WriteAllText(Path.Combine(strUnitFolder, "Jan", "Log_04012024.pdf"), "%PDF")
        ' The new Jan folder is picked up by expanding Line_1 again. Its only file must then be
        ' listed on its own, without the file from the parent folder.
        objNode.Nodes(0).Nodes(0).Expand()
        frmViewer.tvFilePath.SelectedNode = objNode.Nodes(0).Nodes(0).Nodes(0)
        frmViewer.btnView.PerformClick()
        Assert.Equal(1, frmViewer.dgvFileDtl.Rows.Count)
        frmViewer.Hide()
        frmViewer.Dispose()
    End Sub

    <Fact>
    Public Sub RecipeDataProcessing_StartsTheActuateControlToolWithTheBatch()
        AldeBexUi.Prepare()
        ' A script in the tool's place records the argument it is started with.
        Dim strTool As String = Path.Combine(Application.StartupPath, "ActuateControl_Norsabex_AC002_1076.exe")
        Dim strArgs As String = Path.Combine(Root("Recipe"), "args.txt")
        File.WriteAllText(strTool, "#!/bin/sh" & vbLf & "echo ""$@"" > '" & strArgs & "'" & vbLf)
        ' The script must be executable before the form starts it, so chmod runs to completion
        ' first.
        Process.Start("chmod", "+x """ & strTool & """").WaitForExit()

        DisposeOpenForms()
        Dim frmRecipe As New LordaLia.frmRecipeDataProcessing
        frmRecipe.Show()
        frmRecipe.dtpStartTime.Value = New Date(2024, 1, 5, 10, 0, 0)
        frmRecipe.dtpEndTime.Value = New Date(2024, 1, 5, 11, 30, 0)
        ' The batch number contains a space. The expected argument shows it passed on as '#'.
        frmRecipe.txtBachNo.Text = "B 12"
        frmRecipe.btnProcessData.PerformClick()
        ' WaitFor's result is not asserted here. If args.txt never appears, ReadAllText throws
        ' instead.
        AldeBexUi.WaitFor(Function() File.Exists(strArgs), 5)
        Assert.Equal("1|B#12|2024-01-05#10:00:00|2024-01-05#11:30:00", File.ReadAllText(strArgs).Trim)
        ' The script is removed only when both assertions pass, because a failing assertion leaves
        ' the method earlier.
        File.Delete(strTool)
    End Sub

End Class

''' <summary>Where SQL Server would listen: counts the clients whose first packet is a TDS pre-login (0x12), then drops them.</summary>
Public Class SqlServerPort
    Implements IDisposable
    ''' <summary>
    ''' Binding to port 0 lets the operating system pick a free port, which the Port property reads
    ''' back after Start.
    ''' </summary>
    Private ReadOnly objListener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
    ''' <summary>
    ''' The serving thread increments this field atomically with Interlocked. Tests read it from
    ''' their wait conditions on other threads.
    ''' </summary>
    Public PreLogins As Integer

    Public Sub New()
        objListener.Start()
        ' The thread is a background thread, so a listener that is never disposed cannot keep the
        ' test process alive.
        Dim objThread As New Threading.Thread(AddressOf Serve) With {.IsBackground = True}
        objThread.Start()
    End Sub

    Public ReadOnly Property Port As Integer
        Get
            Return CType(objListener.LocalEndpoint, Net.IPEndPoint).Port
        End Get
    End Property

    Private Sub Serve()
        Try
            Do
                Using objClient As Net.Sockets.TcpClient = objListener.AcceptTcpClient
                    ' Only the first byte is read. The client is then closed, so the program sees
                    ' the connection drop before any server reply.
                    If objClient.GetStream.ReadByte = &H12 Then Threading.Interlocked.Increment(PreLogins)
                End Using
            Loop
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Stopping the listener makes the pending AcceptTcpClient throw. Serve's empty catch turns
        ' that into the end of its loop.
        objListener.Stop()
    End Sub
End Class

''' <summary>An FTP server (passive mode) holding one file in /in/.</summary>
Public Class FtpServer
    Implements IDisposable
    Private ReadOnly objListener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
    ''' <summary>
    ''' The file name is used only in the LIST reply. RETR returns strText whatever name is asked
    ''' for.
    ''' </summary>
    Private ReadOnly strFile, strText As String

    Public Sub New(ByVal strFileName As String, ByVal strContent As String)
        strFile = strFileName
        strText = strContent
        objListener.Start()
        Dim objThread As New Threading.Thread(AddressOf Serve) With {.IsBackground = True}
        objThread.Start()
    End Sub

    Public ReadOnly Property Port As Integer
        Get
            Return CType(objListener.LocalEndpoint, Net.IPEndPoint).Port
        End Get
    End Property

    Private Sub Serve()
        Try
            Do
                ' Clients are served one control connection at a time. AutoFlush and CRLF line
                ' endings send each reply at once, as FTP clients expect.
                Using objClient As Net.Sockets.TcpClient = objListener.AcceptTcpClient, objReader As New StreamReader(objClient.GetStream), objWriter As New StreamWriter(objClient.GetStream) With {.AutoFlush = True, .NewLine = vbCrLf}
                    Dim objData As Net.Sockets.TcpListener = Nothing
                    objWriter.WriteLine("220 ready")
                    Dim strLine As String = objReader.ReadLine
                    ' The session ends on QUIT or when the client closes, because ReadLine then
                    ' returns Nothing.
                    Do While strLine IsNot Nothing AndAlso Not strLine.StartsWith("QUIT")
                        Dim strCommand As String = strLine.Split(" "c)(0).ToUpper
                        If strCommand = "PASV" Then
                            ' Each PASV opens a new data listener on a free loopback port.
                            objData = New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
                            objData.Start()
                            Dim intPort As Integer = CType(objData.LocalEndpoint, Net.IPEndPoint).Port
                            ' The port goes out as two bytes. For 50000, 50000 \ 256 gives 195 and
                            ' 50000 Mod 256 gives 80, and the client rebuilds 195 × 256 + 80.
                            objWriter.WriteLine("227 Entering Passive Mode (127,0,0,1," & intPort \ 256 & "," & intPort Mod 256 & ")")
                        ElseIf strCommand = "LIST" OrElse strCommand = "RETR" Then
                            objWriter.WriteLine("150 sending")
                            Using objSocket As Net.Sockets.TcpClient = objData.AcceptTcpClient, objOut As New StreamWriter(objSocket.GetStream)
                                ' LIST returns one Unix-style line whose size is the character
                                ' count of strText. RETR writes the text itself, and closing the
                                ' data socket marks the end of the transfer.
                                objOut.Write(If(strCommand = "LIST", "-rw-r--r-- 1 ftp ftp " & strText.Length & " Jan 05 10:00 " & strFile & vbCrLf, strText))
                            End Using
                            ' The data listener is stopped after every transfer, so each LIST or
                            ' RETR needs a PASV of its own.
                            objData.Stop()
                            objWriter.WriteLine("226 done")
                        Else
                            ' USER asks for a password and PWD reports the root folder. Every
                            ' other command, including PASS, TYPE and CWD, is answered with 230.
                            objWriter.WriteLine(If(strCommand = "USER", "331 password", If(strCommand = "PWD", "257 ""/""", "230 ok")))
                        End If
                        strLine = objReader.ReadLine
                    Loop
                    objWriter.WriteLine("221 bye")
                End Using
            Loop
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        objListener.Stop()
    End Sub
End Class
