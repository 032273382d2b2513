Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Windows.Forms

''' <summary>
''' LordaLia from its start (SplashScreen opening the tool its type names) through Report_Builder and
''' Report_Viewer, and Schedular.exe as the task runs it, on a copy of Config_DB holding what AldeBex writes for
''' a report: a unit, a Data Log and a Batch report whose DS table shows two tags of an OPC HDA source
''' (the stand-in serving ProcessData.csv). Message boxes are answered by AldeBexUi.
''' </summary>
Public Class LordaLiaTests

    ''' <summary>
    ''' A String.Format template run as one script: {0} becomes the Plant Log report's ReportOutput
    ''' and {1} the ApplicationSetup FilePath. It adds source 901, unit 901 and three tags. Report
    ''' 901 is a DL report with a 2x2 DS table: its first-row controls carry the fixed texts
    ''' Temperature and Pressure and no tag, and its second row is tied to tags 901 and 902. Report
    ''' 902 is a BH report with one row, tied to tags 901 and 903.
    ''' </summary>
    Private Const strConfig As String = "INSERT INTO Source_Config (SourceId, SourceType, SourceAlias, SourceServer, TimeOffset, PollSimilarDB, SplitDataLimit, BadQuality) VALUES (901, 'OPC HDA', 'Plant', 'opchda://localhost/ProcessData', 0, 1, 0, 0);
        INSERT INTO Units (UnitId, UnitSrno, UnitName, UnitCode, UnitDesc, GroupLevel) VALUES (901, 1, 'Line 1', 'L1', 'Line 1', 0);
        INSERT INTO Tag_Configuration (TagConfigId, SourceId, SourceType, TagName, TagPath, TagId) VALUES (901, 901, 'OPC HDA', 'TT101', 'TT101', 'TT101'), (902, 901, 'OPC HDA', 'PT102', 'PT102', 'PT102'), (903, 901, 'OPC HDA', 'BATCH_NO', 'BATCH_NO', 'BATCH_NO');
        INSERT INTO Reports (ReportId, ReportName, ReportAlias, ReportCode, ReportType, ReportStatus, ReportSrNo, UnitId, PageMarigns, PageSize, ReportOutput) VALUES (901, 'Plant Log', 'Plant Log', 'PL-1', 'DL', 0, 1, 'All', '20,20,20,20', 'A4', '{0}'), (902, 'Batch Log', 'Batch Log', 'BL-1', 'BH', 0, 2, 'All', '20,20,20,20', 'A4', 'PDF');
        INSERT INTO Reports_Tables (TableId, ReportId, TableNo, TableType, ReportSection, TableSrNo, TableRows, TableCols, TablePadding, TableAlignment, CustomFunction) VALUES (901, 901, 1, 'DAT', 'DS', 1, 2, 2, '2', 1, ''), (902, 902, 1, 'DAT', 'DS', 1, 2, 2, '2', 1, '');
        INSERT INTO Reports_Tables_Cells (CellId, TableId, ReportId, RowNo, RowSpan, ColumnNo, ColSpan, CellBgColor, CellBorder, CellAlignment, CellWidth, CellHeight, CellPadding, ControlAlignment, CellRotation) VALUES
         (901,901,901,0,0,0,0,'White',15,32,40,0,'2,2,2,2',32,0), (902,901,901,0,0,1,0,'White',15,32,40,0,'2,2,2,2',32,0), (903,901,901,1,0,0,0,'White',15,32,40,0,'2,2,2,2',32,0), (904,901,901,1,0,1,0,'White',15,32,40,0,'2,2,2,2',32,0),
         (905,902,902,1,0,0,0,'White',15,32,40,0,'2,2,2,2',32,0), (906,902,902,1,0,1,0,'White',15,32,40,0,'2,2,2,2',32,0);
        INSERT INTO Reports_Tables_Cells_Controls (ControlId, CellId, ReportId, ControlType) VALUES (901,901,901,380), (902,902,901,380), (903,903,901,342), (904,904,901,342), (905,905,902,342), (906,906,902,20);
        INSERT INTO Reports_Tables_Cells_Controls_Tags (ControlId, ReportId, TagConfigId, TagType, ControlText, ControlColor, ControlFonts, ControlFormat, ControlDataPosition, ReplaceTextCondition, ReplaceFontCondition, ReplaceColorCondition) VALUES
         (901,901,NULL,'N','Temperature','#000000','Arial, 9pt','2','0','','',''), (902,901,NULL,'N','Pressure','#000000','Arial, 9pt','2','0','','',''), (903,901,901,'N','','#000000','Arial, 9pt','2','0','','',''), (904,901,902,'N','','#000000','Arial, 9pt','2','0','','',''),
         (905,902,901,'N','','#000000','Arial, 9pt','2','0','','',''), (906,902,903,'N','','#000000','Arial, 9pt','0','0','','','');
        UPDATE Reports_Screen_Lookup SET ControlType='TD' WHERE ControlCode='BHN';
        UPDATE ApplicationSetup SET FilePath='{1}';"

    ''' <summary>Config_DB copy with the reports, and process data for 2024-01-05 10:00-10:10 (batch B001 then B002).</summary>
    Private Shared Function DefineReports(ByVal strOutput As String) As String
        AldeBexUi.Prepare()
        ' A new reports folder for each call becomes FilePath through {1}, so a saved report's
        ' path can be asserted against it.
        Dim strReports As String = Path.Combine(Path.GetTempPath(), "LordaLiaReports_" & Guid.NewGuid.ToString("N"))
        Dim lstData As New List(Of String) From {"TagName,TimeStamp,Value,Quality"}
        ' There are eleven samples a minute apart, 10:00 to 10:10.
        For intMinute As Integer = 0 To 10
            Dim strTime As String = New Date(2024, 1, 5, 10, intMinute, 0).ToString("yyyy-MM-dd HH:mm:ss")
            ' VB's / is floating division, so TT101 runs 20 + minute/4: 20 at 10:00, 21.25 at
            ' 10:05, 22.5 at 10:10. Invariant culture keeps the decimal point a dot in the CSV.
            lstData.Add("TT101," & strTime & "," & (20 + intMinute / 4).ToString(Globalization.CultureInfo.InvariantCulture) & ",Good")
            lstData.Add("PT102," & strTime & ",1.5,Good")
            ' BATCH_NO is B001 for minutes 0-4 and B002 from 10:05, the start minute the batch
            ' theory expects.
            lstData.Add("BATCH_NO," & strTime & "," & IIf(intMinute < 5, "B001", "B002") & ",Good")
        Next
        ' The process data is written beside the application, where the reports of these tests
        ' read it.
        File.WriteAllLines(Path.Combine(Application.StartupPath, "ProcessData.csv"), lstData)
        ' The whole script goes through one call, with the output type and reports folder filled
        ' in.
        Assert.Equal(1, ZalnoLix.modSQLite.UpdateSQLLiteTabelQuery(String.Format(strConfig, strOutput, strReports), "Config_DB.db", False))
        Return strReports
    End Function

    ''' <summary>SplashScreen connects, loads the setup and opens Report_Builder (type 8: as 0, without ending other instances).</summary>
    Private Shared Function StartReportBuilder() As LordaLia.Report_Builder
        LordaLia.modFunctions.intApplicationType = 8
        Dim frmSplash As New LordaLia.SplashScreen
        frmSplash.Show()
        ' The splash opens the builder on its own schedule, so the test polls until a visible
        ' Report_Builder exists or WaitFor gives up.
        Assert.True(AldeBexUi.WaitFor(Function() Application.OpenForms.OfType(Of LordaLia.Report_Builder).Any(Function(f) f.Visible)))
        frmSplash.Dispose()
        Dim frmBuilder As LordaLia.Report_Builder = Application.OpenForms.OfType(Of LordaLia.Report_Builder).First
        ' Pending window messages are run before the builder is driven.
        AldeBexUi.Pump()
        Return frmBuilder
    End Function

    Private Shared Sub CloseForms()
        ' ToList takes a snapshot first, because disposing a form removes it from
        ' Application.OpenForms while the loop walks it.
        For Each frmOpen As Form In Application.OpenForms.OfType(Of Form).ToList
            ' Only LordaLia's forms are closed; forms from other assemblies stay open.
            If frmOpen.GetType.Assembly Is GetType(LordaLia.Report_Builder).Assembly Then frmOpen.Dispose()
        Next
    End Sub

    <Fact>
    Public Sub ReportBuilder_MakesTheDataLogReportFromItsButtonsAndSavesIt()
        Dim strReports As String = DefineReports("PDF")
        Dim frmBuilder As LordaLia.Report_Builder = StartReportBuilder()
        Try
            frmBuilder.cmdDataLogReport.PerformClick()
            ' With one unit and one DL report in the data, the Data Log button selects both.
            Assert.Equal("Line 1", frmBuilder.cmbU.Text)
            Assert.Equal("Plant Log", frmBuilder.cmbRN.Text)
            ' The range covers all eleven samples.
            frmBuilder.dtpFD.Value = New Date(2024, 1, 5, 10, 0, 0)
            frmBuilder.dtpTD.Value = New Date(2024, 1, 5, 10, 10, 0)
            frmBuilder.btnReport.PerformClick()

            Dim frmViewer As LordaLia.Report_Viewer = Application.OpenForms.OfType(Of LordaLia.Report_Viewer).First
            ' Save being enabled is the sign that the report has been built; on timeout the
            ' collected message boxes explain why.
            Assert.True(AldeBexUi.WaitFor(Function() frmViewer.cmdSave.Enabled), String.Join("|", AldeBexUi.Messages))
            ' The PDF's first page content is read as ASCII. Strings drawn in PDF content appear
            ' inside parentheses, so "(20.00)" matches a literal cell text, with format '2' giving
            ' two decimals: TT101 at 10:00 gives 20.00, at 10:05 21.25, and PT102 gives 1.50.
            Dim strPage As String = Text.Encoding.ASCII.GetString(New iTextSharp.text.pdf.PdfReader(ZalnoLix.modDeclaration.pdfPath).GetPageContent(1))
            For Each strText As String In {"(Temperature)", "(20.00)", "(21.25)", "(1.50)", "DEMO APP"}
                Assert.Contains(strText, strPage)
            Next
            Dim strSaved As String = frmViewer.SaveReport()
            ' The expected path is FilePath, Data_Log, unit, year, month name, then
            ' report_unit_fromddMMyyyy_HHmm_toddMMyyyy_HHmm.pdf. The saved path uses backslashes,
            ' so they are mapped to the platform separator before comparing.
            Assert.Equal(Path.Combine(strReports, "Data_Log", "Line_1", "2024", MonthName(1), "Plant_Log_Line_1_05012024_1000_05012024_1010.pdf"), strSaved.Replace("\", Path.DirectorySeparatorChar))
            Assert.True(File.Exists(strSaved))
            ' A shift of half an hour ends on its own day.
            ZalnoLix.modSQLite.UpdateSQLLiteTabelQuery("INSERT INTO Shifts (ShiftName, FromTime, ToTime) VALUES ('Changeover', '10:00', '10:30')", "Config_DB.db", False)
            frmBuilder.cmdShiftReport.PerformClick()
            ' The shift's end shows on the same date as the from date, 10:30.
            Assert.Equal(frmBuilder.dtpFD.Value.ToString("yyyy-MM-dd") & " 10:30:00", frmBuilder.dtpET.Text)
        Finally
            CloseForms()
        End Try
    End Sub

    <Fact>
    Public Sub ReportBuilder_RefusesAnXlsReportOlderThanSevenDaysUnlicensed()
        ' The Plant Log report is defined with XLS output for this test.
        DefineReports("XLS")
        Dim frmBuilder As LordaLia.Report_Builder = StartReportBuilder()
        Try
            frmBuilder.cmdDataLogReport.PerformClick()
            ' Ten days back is beyond the seven-day limit the message names.
            frmBuilder.dtpFD.Value = Now.AddDays(-10)
            frmBuilder.btnReport.PerformClick()
            Assert.Contains("CAN NOT ALLOW TO SEE REPORT BEFORE 7 DAYS", String.Join("|", AldeBexUi.Messages))
            ' The refusal must stop before a viewer opens.
            Assert.Empty(Application.OpenForms.OfType(Of LordaLia.Report_Viewer))
        Finally
            CloseForms()
        End Try
    End Sub

    <Theory>
    <InlineData("OPC HDA", 0)>
    <InlineData("PROFICY HISTORIAN", 5)>
    Public Sub ReportBuilder_FindsTheBatchesOfTheHistorianAndTheirTimes(ByVal strSourceType As String, ByVal intStartMinute As Integer)
        DefineReports("PDF")
        ' Only the source type changes; tags and data stay as DefineReports left them.
        ZalnoLix.modSQLite.UpdateSQLLiteTabelQuery("UPDATE Source_Config SET SourceType='" & strSourceType & "' WHERE SourceId=901", "Config_DB.db", False)
        Dim frmBuilder As LordaLia.Report_Builder = StartReportBuilder()
        Try
            frmBuilder.cmdBatchReport.PerformClick()
            frmBuilder.dtpFD.Value = New Date(2024, 1, 5, 10, 0, 0)
            frmBuilder.dtpTD.Value = New Date(2024, 1, 5, 10, 10, 0)
            frmBuilder.cmdSearchBatch.PerformClick()
            ' Entries after the first are the batches, in order; CStr(i.Text) reads each item
            ' late-bound.
            Assert.Equal({"B001", "B002"}, frmBuilder.cmbBHN.Items.Cast(Of Object).Skip(1).Select(Function(i) CStr(i.Text)).ToArray)
            ' Index 2 is B002, which starts at 10:05.
            frmBuilder.cmbBHN.SelectedIndex = 2
            ' OPC HDA gives the range's first sample; the historian the chosen batch's, read in UTC and shifted
            ' by the engine's fixed 330 minutes.
            Dim dtStart As Date = New Date(2024, 1, 5, 10, intStartMinute, 0)
            ' For example, on a machine whose local time is UTC, 10:05 stays 10:05 and becomes
            ' 15:35 after the added 330 minutes.
            If intStartMinute > 0 Then dtStart = dtStart.ToUniversalTime.AddMinutes(330)
            Assert.Equal(dtStart.ToString("yyyy-MM-dd HH:mm:ss"), frmBuilder.dtpST.Text)
            ' A range before the first sample holds no batch, and is told so.
            frmBuilder.dtpFD.Value = New Date(2024, 1, 4, 10, 0, 0)
            frmBuilder.dtpTD.Value = New Date(2024, 1, 4, 10, 10, 0)
            frmBuilder.cmdSearchBatch.PerformClick()
            Assert.True(AldeBexUi.Messages.Contains("NO BATCHES FOUND FOR THE SELECTED FILTER"), String.Join("|", AldeBexUi.Messages))
        Finally
            CloseForms()
        End Try
    End Sub

    ''' <summary>
    ''' The RMG interval editor of Report_Builder: the states the batch's state tag took (read through the
    ''' historian user API stand-in) are listed with their names from ATS_LogInterval and their intervals,
    ''' and an edited interval is written into the report's RMG custom function parameter.
    ''' </summary>
    <Fact>
    Public Sub RmgIntervalEditor_ListsTheBatchStatesAndSavesAnEditedInterval()
        AldeBexUi.Prepare()
        ' State 3 is sampled at 10:00, and state 5 at 10:04 and 10:08, all inside the batch window
        ' given to the control.
        File.WriteAllLines(Path.Combine(Application.StartupPath, "ProcessData.csv"), {"RMG_STATE,2024-01-05 10:00:00,3,Good", "RMG_STATE,2024-01-05 10:04:00,5,Good", "RMG_STATE,2024-01-05 10:08:00,5,Good"})
        Dim dsProcess As New DataSet
        dsProcess.Tables.Add("Process").Columns.AddRange({New DataColumn("ProcessValue"), New DataColumn("ProcessText"), New DataColumn("ContinuousProcess")})
        dsProcess.Tables(0).Rows.Add("3", "DRY MIXING", "Y")
        dsProcess.Tables(0).Rows.Add("5", "WET MIXING", "Y")
        Directory.CreateDirectory(Path.Combine(Application.StartupPath, "ATS_LogInterval"))
        ' The file name carries product code P1, matching strProductCode below. WriteSchema stores
        ' the column definitions with the rows, so ProcessValue 3 maps to DRY MIXING and 5 to WET
        ' MIXING.
        dsProcess.WriteXml(Path.Combine(Application.StartupPath, "ATS_LogInterval", "RMG_Process_P1.xml"), XmlWriteMode.WriteSchema)
        ' The shared tag table is replaced with one row whose TagConfigId 905 matches the leading
        ' segment of the custom parameter.
        ZalnoLix.modDeclaration.Reports_Tag_DataTable = New DataTable
        ZalnoLix.modDeclaration.Reports_Tag_DataTable.Columns.AddRange({New DataColumn("TagConfigId", GetType(Long)), New DataColumn("TagPath"), New DataColumn("SourceServer"), New DataColumn("SourceUserName"), New DataColumn("SourcePassword"), New DataColumn("SourceAuthentication"), New DataColumn("CustomFunction"), New DataColumn("CustomFunction_Parameter")})
        ' In the parameter, @ separates the segments, and the middle one lists state#interval
        ' pairs separated by commas: 3#30 and 5#60.
        ZalnoLix.modDeclaration.Reports_Tag_DataTable.Rows.Add(905, "RMG_STATE", "localhost", "", "", "R", "Quadano_Process_RMG", "905@3#30,5#60@7")

        ' The control gets the same parameter, the 10:00-10:10 batch window and the product code
        ' that names the XML file.
        Dim ucRMG As New LordaLia.Solbebex_Log_Interval_RMG With {.strCustomparameter = "905@3#30,5#60@7", .strBatchStartDateTime = "2024-01-05 10:00:00", .strBatchEndDateTime = "2024-01-05 10:10:00", .strProductCode = "P1"}
        Dim frmHost As New Form
        frmHost.Controls.Add(ucRMG)
        ' The control is hosted in a shown form so it has a window handle before it loads.
        frmHost.Show()
        Try
            ucRMG.CustomFunctionprameter()
            ' Two rows are expected, one per state, even though state 5 is sampled twice.
            Assert.True(AldeBexUi.WaitFor(Function() ucRMG.grdCustomParameter.Rows.Count = 2), String.Join("|", AldeBexUi.Messages))
            ' Column 1 holds the state name from the XML and column 2 its interval from the
            ' parameter.
            Assert.Equal({"DRY MIXING 30", "WET MIXING 60"}, ucRMG.grdCustomParameter.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(1).Value & " " & r.Cells(2).Value).ToArray)
            ucRMG.grdCustomParameter.Rows(1).Cells(2).Value = "90"
            ucRMG.btnUpdate.PerformClick()
            ' Only the edited pair changes, 5#60 becoming 5#90; the first and last segments are
            ' kept as they were.
            Assert.Equal("905@3#30,5#90@7", ZalnoLix.modDeclaration.Reports_Tag_DataTable.Rows(0)("CustomFunction_Parameter"))
        Finally
            frmHost.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' With e-signature on, the viewer hosts ucESignature: the sign-in stand-in (Accounts.txt) refuses a
    ''' wrong password, and a right one in the configured group sends the E_Signature_Log row to the log SQL Server.
    ''' </summary>
    <Fact>
    Public Sub ReportViewer_ESignsThroughTheSignInIntoTheLogDatabase()
        DefineReports("PDF")
        ' SqlServerPort gives a local port and counts the pre-login packets it receives.
        Dim objServer As New SqlServerPort
        ' ESignature is stored encrypted through clsCryptography. Group 1 is Supervisors, group
        ' checks are not local, and the log server is SQL Server on the local port, database Logs,
        ' with SQL authentication.
        ZalnoLix.modSQLite.UpdateSQLLiteTabelQuery("UPDATE ApplicationSetup SET ESignature='" & ZalnoLix.clsCryptography.Encrypt("Y") & "', ESignatureLevel=1, EsignatureGroup1='Supervisors', ValidateGroupLocal='N', SourceAuthentication='S', SourceServer='127.0.0.1," & objServer.Port & "', SourceDataBase='Logs', SourceUserName='sa'", "Config_DB.db", False)
        ' The account line holds user, password, display name and group, and its group matches
        ' EsignatureGroup1.
        File.WriteAllText(Path.Combine(Application.StartupPath, "Accounts.txt"), "operator,secret,Operator One,Supervisors")
        Dim frmBuilder As LordaLia.Report_Builder = StartReportBuilder()
        Try
            frmBuilder.cmdDataLogReport.PerformClick()
            ' No dates are set, so the builder's default range is used.
            frmBuilder.btnReport.PerformClick()
            Dim frmViewer As LordaLia.Report_Viewer = Application.OpenForms.OfType(Of LordaLia.Report_Viewer).First
            Assert.True(AldeBexUi.WaitFor(Function() frmViewer.cmdESignature.Enabled))
            frmViewer.cmdESignature.PerformClick()
            ' The click leaves the signing control in modFunctions.frmESignature.
            Dim ucSign As LordaLia.ucESignature = LordaLia.modFunctions.frmESignature
            ' The test waits until the domain list is filled and Timer1 has stopped, before
            ' typing.
            Assert.True(AldeBexUi.WaitFor(Function() ucSign.cmbDomainName.Items.Count > 0 And Not ucSign.Timer1.Enabled))
            ucSign.txtUserName.Text = "operator"
            ucSign.txtComment.Text = "Checked"
            ucSign.txtUserPassword.Text = "wrong"
            ucSign.cmdValidateUser.PerformClick()
            Assert.Contains("INVALID USER PASSWORD", AldeBexUi.Messages)
            ucSign.txtUserPassword.Text = "secret"
            ucSign.cmdValidateUser.PerformClick()
            ' The connection string is built from the setup fields: Data Source as server,port,
            ' then Initial Catalog.
            Assert.StartsWith("Data Source=127.0.0.1," & objServer.Port & ";Initial Catalog=Logs", ZalnoLix.modDeclaration.strSQlConnectionString)
            ' A pre-login packet shows the log write reached the server.
            Assert.True(objServer.PreLogins > 0)
            ' The port answers no further, so an error is recorded. The test checks the attempt,
            ' not a stored row.
            Assert.NotEmpty(ZalnoLix.modDeclaration.strSQlError)
        Finally
            objServer.Dispose()
            ' Accounts.txt sits in the shared startup folder and is removed so that later tests do
            ' not sign in with it.
            File.Delete(Path.Combine(Application.StartupPath, "Accounts.txt"))
            CloseForms()
        End Try
    End Sub

    ''' <summary>
    ''' Schedular.exe (the task's action) in a home of its own, for a daily schedule saved through Schedule
    ''' Configuration and its wizard (Line 1, hourly, Data Log ticked as the report's Graph Filter offers it)
    ''' whose last run the save puts two days back: one report a day into its folder tree, each holding its
    ''' data table's values, mailed to the SMTP server, and LastScheduleExecDate moved.
    ''' </summary>
    <Fact>
    Public Sub Schedular_WritesAndMailsEachMissedDayAndMovesTheLastRun()
        DefineReports("PDF")
        ' GraphFilterOption Y on report 901 makes the wizard offer the Data Log choice.
        ZalnoLix.modSQLite.UpdateSQLLiteTabelQuery("UPDATE Reports SET GraphFilterOption='Y' WHERE ReportId=901", "Config_DB.db", False)
        Dim strHome As String = Path.Combine(Path.GetTempPath(), "Schedular_" & Guid.NewGuid.ToString("N"))
        ' Midnight two days back serves as the schedule's last run and anchors every expected
        ' date.
        Dim dtRun As Date = Now.Date.AddDays(-2)
        AldeBexUi.Login()
        Dim frmSchedule As AldeBex.Schedule_Config = AldeBexUi.OpenMenu("Schedule_Config")
        frmSchedule.txtScheduleName.Text = "Daily Plant Log"
        frmSchedule.cmbReportType.SelectedValue = "DL"
        ' Plant Log is the only DL report, so it is item 0.
        frmSchedule.chkReports.SetItemChecked(0, True)
        frmSchedule.cmbScheduleType.SelectedValue = "D"
        frmSchedule.dtpStartDate.Value = dtRun.AddDays(1)
        ' The time part is 06:00, the hour in the expected file names and in LastScheduleExecDate.
        frmSchedule.dtpScheduleTime.Value = dtRun.AddHours(6)
        frmSchedule.cmbDataDays.SelectedItem = "1"
        frmSchedule.txtFolderPath.Text = Path.Combine(strHome, "Reports")
        frmSchedule.optEmailOptionYes.Checked = True
        frmSchedule.txtEmailAddress.Text = "ops@plant.local"
        frmSchedule.txtEmailSubject.Text = "Daily plant log"
        frmSchedule.txtEmailContent.Text = "The plant log of the day."
        AldeBexUi.OnFormType = GetType(AldeBex.Schedule_Config_Wizard)
        ' AldeBexUi calls this handler when a form of OnFormType opens. It is registered before
        ' the save click, so it is in place when the wizard appears.
        AldeBexUi.OnForm = Sub(frmOpen)
                               Dim frmWizard As AldeBex.Schedule_Config_Wizard = frmOpen
                               frmWizard.cmbUnit.Text = "Line 1"
                               frmWizard.txtLogInterval.Text = "60"
                               frmWizard.chkDataLog.Checked = True
                               frmWizard.cmdAdd.PerformClick()
                               frmWizard.cmdSave.PerformClick()
                           End Sub
        AldeBexUi.ToolBar(frmSchedule).cmdSave.PerformClick()
        AldeBexUi.Pump()
        frmSchedule.Close()
        ' The task named after the schedule is deleted; Schedular.exe is run directly below
        ' instead.
        Call New AldeBex.clsScheduleTask().DeleteTask("Daily Plant Log")
        Dim strId As String = AldeBexUi.Query("SELECT ScheduleId FROM Reports_Schedule WHERE ScheduleName='Daily Plant Log'").Rows(0)(0).ToString
        ' The saved details row holds unit 901, interval type M, interval 60 and filter option D.
        Assert.Equal({"901", "M", "60", "D"}, AldeBexUi.Query("SELECT UnitId, LogIntervalType, LogInterval, GraphFilterOption FROM Reports_Schedule_Details WHERE ScheduleId=" & strId).Rows(0).ItemArray.Select(Function(o) o.ToString))

        For Each strFolder As String In {"Data", "Logo"}
            Directory.CreateDirectory(Path.Combine(strHome, strFolder))
            For Each strFile As String In Directory.GetFiles(Path.Combine(Application.StartupPath, strFolder))
                File.Copy(strFile, Path.Combine(strHome, strFolder, Path.GetFileName(strFile)))
            Next
        Next
        ' The Data folder copied above already holds a Config_DB, so it is overwritten with the
        ' test copy that now holds the schedule.
        File.Copy(Path.Combine(ZalnoLix.modDeclaration.strDBPath, "Config_DB.db"), Path.Combine(strHome, "Data", "Config_DB.db"), True)
        For Each strFile As String In {"Schedular.exe", "Schedular.exe.config"}
            File.Copy(Path.Combine(TestHome.RepoBin, strFile), Path.Combine(strHome, strFile))
        Next
        ' One sample of each tag at 07:00 on the first missed day; the PDFs must show 21.50 and
        ' 1.50.
        File.WriteAllLines(Path.Combine(strHome, "ProcessData.csv"), {"TT101," & dtRun.AddHours(7).ToString("yyyy-MM-dd HH:mm:ss") & ",21.5,Good", "PT102," & dtRun.AddHours(7).ToString("yyyy-MM-dd HH:mm:ss") & ",1.5,Good"})
        ' Port 0 lets the system choose a free port, which is read back from LocalEndpoint.
        Dim objSmtp As New TcpListener(IPAddress.Loopback, 0)
        objSmtp.Start()
        Dim strDB As String = Path.Combine(strHome, "Data", "Config_DB.db")
        ' The SMTP settings go into the home's own database, with authentication and SSL off.
        ZalnoLix.modSQLite.UpdateSQLLiteTabelQuery("DELETE FROM SMTP_Config; INSERT INTO SMTP_Config (SMTPEmail, SMTPAddress, SMTPPort, SMTPAuthentication, SMTPSSL) VALUES ('reports@plant.local', '127.0.0.1', " & CType(objSmtp.LocalEndpoint, IPEndPoint).Port & ", 0, 0)", strDB, False)

        Dim lstMails As New List(Of String)
        ' As a background thread, the receiver cannot keep the test process alive.
        Dim objSink As New Threading.Thread(Sub() ReceiveMails(objSmtp, lstMails)) With {.IsBackground = True}
        objSink.Start()
        ' The working directory is the home, so Schedular.exe finds its Data folder and process
        ' data there; the schedule id is its argument.
        Dim objStart As New ProcessStartInfo("mono", "Schedular.exe " & strId) With {.WorkingDirectory = strHome, .UseShellExecute = False}
        ' MONO_PATH lets it load the program's assemblies from the repository's bin folder.
        ' MONO_IOMAP=all maps backslashes and letter case in file paths.
        objStart.EnvironmentVariables("MONO_PATH") = TestHome.RepoBin
        objStart.EnvironmentVariables("MONO_IOMAP") = "all"
        Using objRun As Process = Process.Start(objStart)
            ' The run is allowed three minutes, 180000 ms.
            Assert.True(objRun.WaitForExit(180000))
        End Using
        ' Stopping the listener makes the pending AcceptTcpClient throw, which ends the receiving
        ' thread.
        objSmtp.Stop()

        Dim strPaths() As String = Directory.GetFiles(Path.Combine(strHome, "Reports"), "*.pdf", SearchOption.AllDirectories).OrderBy(Function(f) Path.GetFileName(f)).ToArray
        Dim strFiles() As String = strPaths.Select(Function(f) Path.GetFileName(f)).ToArray
        ' There is one report per missed day: from two days back at 06:00 to one day back at
        ' 06:00, then from there to today at 06:00.
        Assert.Equal({"Plant_Log_Line_1_" & dtRun.ToString("ddMMyyyy") & "_0600_" & dtRun.AddDays(1).ToString("ddMMyyyy") & "_0600.pdf", "Plant_Log_Line_1_" & dtRun.AddDays(1).ToString("ddMMyyyy") & "_0600_" & Now.ToString("ddMMyyyy") & "_0600.pdf"}, strFiles)
        For Each strPdf As String In strPaths
            Dim strPage As String = Text.Encoding.ASCII.GetString(New iTextSharp.text.pdf.PdfReader(strPdf).GetPageContent(1))
            For Each strText As String In {"(Temperature)", "(Pressure)", "(21.50)", "(1.50)"}
                Assert.Contains(strText, strPage)
            Next
        Next
        Assert.Equal(2, lstMails.Count)
        Assert.Contains("Subject: Daily plant log", lstMails(0))
        ' The first mail names the first report file, so the attachment belongs to that mail.
        Assert.Contains(strFiles(0), lstMails(0))
        ' The last run moves to today at 06:00, read from the home's database that Schedular.exe
        ' used.
        Assert.Equal(Now.Date.AddHours(6), CDate(ZalnoLix.modSQLite.GetSQLiteDataTable("SELECT LastScheduleExecDate FROM Reports_Schedule WHERE ScheduleId=" & strId, strDB, False).Rows(0)(0)))
    End Sub

    ''' <summary>The least of an SMTP server: each message's text is kept.</summary>
    Private Shared Sub ReceiveMails(ByVal objSmtp As TcpListener, ByVal lstMails As List(Of String))
        Try
            Do
                ' Clients are served one at a time, each until it quits or disconnects.
                Using objClient As TcpClient = objSmtp.AcceptTcpClient(), objStream As NetworkStream = objClient.GetStream()
                    ' SMTP lines end in CRLF, and AutoFlush sends each reply at once.
                    Dim objReader As New StreamReader(objStream), objWriter As New StreamWriter(objStream) With {.AutoFlush = True, .NewLine = vbCrLf}
                    objWriter.WriteLine("220 sink")
                    Dim strLine As String = objReader.ReadLine()
                    Do While strLine IsNot Nothing AndAlso Not strLine.StartsWith("QUIT")
                        ' DATA gets 354. The lines up to a lone "." form the message, and the 250
                        ' that follows accepts it. Every other command gets 250 straight away.
                        If strLine.StartsWith("DATA") Then
                            objWriter.WriteLine("354 go")
                            Dim objMail As New Text.StringBuilder
                            strLine = objReader.ReadLine()
                            Do Until strLine = "."
                                objMail.AppendLine(strLine)
                                strLine = objReader.ReadLine()
                            Loop
                            ' The list is filled here while the test thread reads it after the
                            ' run.
                            SyncLock lstMails
                                lstMails.Add(objMail.ToString)
                            End SyncLock
                        End If
                        objWriter.WriteLine("250 ok")
                        strLine = objReader.ReadLine()
                    Loop
                    ' A client that disconnected without QUIT gets no farewell.
                    If strLine IsNot Nothing Then objWriter.WriteLine("221 bye")
                End Using
            Loop
        Catch ex As SocketException
        Catch ex As ObjectDisposedException
        End Try
    End Sub

End Class
