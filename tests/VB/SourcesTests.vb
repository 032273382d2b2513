Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' AldeBex's source, schedule and diagnosis screens, opened from the menu as the user does. Dialogs the
''' screens open (the schedule wizard, the save dialog) are answered by OnDialog from a timer.
''' </summary>
<Collection("AldeBex")>
Public Class SourcesTests
    ''' <summary>
    ''' The handler that the timer tries on each visible open form; it returns True once it has
    ''' dealt with a form, and that clears it, so each handler runs at most once until it is set
    ''' again.
    ''' </summary>
    Private Shared OnDialog As Func(Of Form, Boolean)
    ''' <summary>
    ''' A Windows Forms timer raises Tick through the message loop of its own thread, so it still
    ''' fires while a screen's modal dialog is running its nested loop on that thread.
    ''' </summary>
    Private Shared WithEvents tmrDialog As Timer

    ''' <summary>
    ''' AldeBexUi.Prepare, the programs the tasks run (placed beside the exe by the build), a dialog
    ''' timer on the test's thread, and the login.
    ''' </summary>
    Private Shared Sub Start()
        AldeBexUi.Prepare()
        ' An empty file is written only when none exists, so a program the build placed there is
        ' never overwritten; the schedule tests check that task actions end with these names.
        For Each strExe As String In {"Schedular.exe", "DataProcessing.exe"}
            If Not File.Exists(Path.Combine(Application.StartupPath, strExe)) Then File.WriteAllText(Path.Combine(Application.StartupPath, strExe), "")
        Next
        ' This clears a handler left over from an earlier test, so it cannot answer this test's
        ' dialogs.
        OnDialog = Nothing
        ' The field is shared across tests, so the previous timer is disposed before a new one is
        ' created on the current thread; assigning the WithEvents field rewires Handles to the new
        ' instance.
        If tmrDialog IsNot Nothing Then tmrDialog.Dispose()
        tmrDialog = New Timer With {.Interval = 100, .Enabled = True}
        AldeBexUi.Login()
    End Sub

    Private Shared Sub tmrDialog_Tick(sender As Object, e As EventArgs) Handles tmrDialog.Tick
        If OnDialog Is Nothing Then Exit Sub
        ' The timer is paused while the handler runs, so that a modal dialog the handler opens
        ' cannot re-enter Tick.
        tmrDialog.Enabled = False
        ' A snapshot is taken because the handler may close forms, and changing OpenForms while it
        ' is being enumerated would throw.
        For Each frmOpen As Form In Application.OpenForms.Cast(Of Form).ToList
            If frmOpen.Visible AndAlso OnDialog(frmOpen) Then OnDialog = Nothing : Exit For
        Next
        tmrDialog.Enabled = True
    End Sub

    Private Shared Function AllControls(ByVal objParent As Control) As IEnumerable(Of Control)
        ' Yields every descendant depth-first, each control before its own children, so controls
        ' nested in panels or dialogs are found as well.
        Return objParent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    ''' <summary>
    ''' Picks the row once Search_Form has shown its rows and its message on the column widths (Mono
    ''' refuses a width of 0 that Search_Form sets) has been answered.
    ''' </summary>
    Private Shared Function PickRow(ByVal frmOpen As Form, ByVal strText As String) As Boolean
        ' Returning False leaves OnDialog set, so the tick tries again every 100 ms until the
        ' search grid has rows.
        If Not TypeOf frmOpen Is AldeBex.Search_Form OrElse CType(frmOpen, AldeBex.Search_Form).grdSearch.Rows.Count = 0 Then Return False
        If Application.OpenForms.Cast(Of Form).Any(Function(f) f.GetType.Name.Contains("MessageBox")) Then Return False
        AldeBexUi.PickRow(frmOpen, strText)
        Return True
    End Function

    Private Shared Sub Save(ByVal frmForm As Form)
        ' Clicks the toolbar's Save button and then calls Pump, so that the save's messages are
        ' handled before the caller queries the database.
        AldeBexUi.ToolBar(frmForm).cmdSave.PerformClick()
        AldeBexUi.Pump()
    End Sub

    <Fact>
    Public Sub SystemDiagnosis_ListsTheErrorLogAndExportsIt()
        Start()
        AldeBex_Functions.modGeneralFunctions.WriteErrorLogFileXml("Report Processing", "SQLite", "Reports_DT", ZalnoLix.clsCryptography.Encrypt("Config_DB.db"), ZalnoLix.clsCryptography.Encrypt("Select UnitName From Units Union Select 'Line 9'"), "1", "")
        Dim frmDiagnosis As AldeBex.System_Diagnosis = AldeBexUi.OpenMenu("System_Diagnosis")
        ' The log file is named after today's date in yyyyMMdd form, which is the same name under
        ' which the entry above was written.
        frmDiagnosis.cmbErrorLog.SelectedItem = "ErrorLog_" & Now.ToString("yyyyMMdd") & ".xml"
        frmDiagnosis.cmbTableName.SelectedItem = "Report Processing"
        frmDiagnosis.cmdErrorLog.PerformClick()
        ' The last row is used because the same day's log may already hold earlier entries.
        Dim grdRow As DataGridViewRow = frmDiagnosis.grdErrorLog.Rows.Cast(Of DataGridViewRow).Last
        Assert.Equal("Reports_DT", grdRow.Cells("Parameter").Value)

        frmDiagnosis.grdErrorLog.CurrentCell = grdRow.Cells("Source")
        ' Setting CurrentCell first gives the handler a cell to read, and the private handler is
        ' invoked through reflection because a double-click cannot be performed on the grid.
        frmDiagnosis.GetType.GetMethod("grdErrorLog_DoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frmDiagnosis, {frmDiagnosis.grdErrorLog, EventArgs.Empty})
        Assert.Equal(1, frmDiagnosis.tbMain.SelectedIndex)
        ' Appending "" turns a Nothing cell into an empty string, so the comparison cannot fail on
        ' a null.
        Assert.Contains(frmDiagnosis.grdResult.Rows.Cast(Of DataGridViewRow), Function(r) r.Cells(0).Value & "" = "Line 9")

        ' A GUID-named file in the temp folder keeps parallel or repeated runs apart.
        Dim strExport As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N") & ".xlsx")
        OnDialog = Function(frmOpen)
                       ' The save dialog is recognised by a ComboBox whose text ends in .xlsx; any
                       ' other form returns False and stays unanswered.
                       Dim cmbName = AllControls(frmOpen).OfType(Of ComboBox).FirstOrDefault(Function(c) c.Text.EndsWith(".xlsx"))
                       If cmbName Is Nothing Then Return False
                       cmbName.Text = strExport
                       AllControls(frmOpen).OfType(Of Button).First(Function(b) b.Text.Contains("Save")).PerformClick()
                       Return True
                   End Function
        ' The export runs from the first tab; the workbook is expected to hold a sheet named after
        ' the chosen table, with the logged parameter as the last used cell of its third column.
        frmDiagnosis.tbMain.SelectedIndex = 0
        frmDiagnosis.cmdExport.PerformClick()
        AldeBexUi.Pump()
        Assert.Contains("File Saved at " & strExport, AldeBexUi.Messages)
        Using objBook As New ClosedXML.Excel.XLWorkbook(strExport)
            Assert.Equal("Reports_DT", objBook.Worksheet("Report Processing").Column(3).CellsUsed.Last.GetString)
        End Using
        frmDiagnosis.Close()
    End Sub

    <Fact>
    Public Sub OtherConfig_ChecksAndSavesAnSQLiteSource()
        Start()
        Dim frmOther As AldeBex.Other_Config = AldeBexUi.OpenMenu("Other_Config")
        frmOther.cmbSourceType.SelectedItem = "SQL LITE"
        frmOther.txtSourceAlias.Text = "Batch DB"
        ' A GUID-named path that does not exist, so the connectivity check is expected to fail.
        frmOther.txtSourcePath.Text = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N") & ".db")
        frmOther.cmdConnectivity.PerformClick()
        AldeBexUi.Pump()
        Assert.StartsWith("UNABLE TO CONNECT THE DATABASE", AldeBexUi.Messages.Last)

        ' The program's own configuration database is used as a file that exists, so the check
        ' succeeds and the source can be saved.
        frmOther.txtSourcePath.Text = ZalnoLix.modDeclaration.strDBPath & "Config_DB.db"
        frmOther.cmdConnectivity.PerformClick()
        AldeBexUi.Pump()
        Assert.Equal("DATABASE CONNECTION SUCCESSFUL", AldeBexUi.Messages.Last)
        Save(frmOther)
        Dim dtSource As DataTable = AldeBexUi.Query("Select SourceType,SourceServer From Source_Config Where SourceAlias='Batch DB'")
        Assert.Equal("SQL LITE", dtSource.Rows(0)("SourceType"))
        Assert.Equal(ZalnoLix.modDeclaration.strDBPath & "Config_DB.db", dtSource.Rows(0)("SourceServer"))
        frmOther.Close()
    End Sub

    <Fact>
    Public Sub OPCConfig_ListsConnectsAndSavesAnOPCUAServer()
        Start()
        ' A single process-data line without a header is written beside the exe before the form
        ' opens.
        File.WriteAllLines(Path.Combine(Application.StartupPath, "ProcessData.csv"), {"TT101,2024-01-05 10:00:00,20,Good"})
        Dim frmOPC As AldeBex.OPC_Config = AldeBexUi.OpenMenu("OPC_Config")
        frmOPC.cmbSourceType.SelectedItem = "OPC UA"
        frmOPC.txtUAPort_DAServer.Text = "4840"
        frmOPC.cmdServer.PerformClick()
        frmOPC.cmbOPCServer.SelectedIndex = 0
        Assert.Equal("opc.tcp://localhost:4840/", frmOPC.txtOPCServer.Text)
        frmOPC.cmdConnectivity.PerformClick()
        AldeBexUi.Pump()
        Assert.Equal("OPC SERVER CONNECTED SUCCESSFULLY", AldeBexUi.Messages.Last)
        ' Each check asks once whether to trust the server's certificate.
        frmOPC.cmdConnectivity.PerformClick()
        AldeBexUi.Pump()
        Assert.Equal(2, AldeBexUi.Messages.Where(Function(m) m.StartsWith("The server certificate could not be validated: CN=ProcessData")).Count)

        frmOPC.txtOPCAlias.Text = "Plant UA"
        frmOPC.cmbBadQuality.SelectedIndex = 0
        Save(frmOPC)
        Assert.Equal("opc.tcp://localhost:4840/", AldeBexUi.Query("Select SourceServer From Source_Config Where SourceType='OPC UA' And SourceAlias='Plant UA'").Rows(0)(0))
        frmOPC.Close()
    End Sub

    <Fact>
    Public Sub OPCConfig_UpdateChangesOnlyTheShownSource()
        Start()
        ' A SQL row and an OPC HDA row are both inserted, so an update that touched more than the
        ' shown source would change the SQL row as well.
        ZalnoLix.modSQLite.UpdateSQLLiteTabelQuery("Insert Into Source_Config (SourceType,SourceAlias,SourceServer) Values ('SQL','Plant SQL','127.0.0.1'),('OPC HDA','Plant HDA','opchda://localhost/Old')", "Config_DB.db", False)
        Dim frmOPC As AldeBex.OPC_Config = AldeBexUi.OpenMenu("OPC_Config")
        ' Loads the Plant HDA row into the form by its SourceId.
        frmOPC.DisplayOperation(AldeBexUi.Query("Select SourceId From Source_Config Where SourceAlias='Plant HDA'").Rows(0)(0), Nothing, 0)
        frmOPC.txtOPCServer.Text = "opchda://localhost/New"
        DesignerUi.Raise(frmOPC, "cmdUpdate_Click")
        Assert.Equal({"Plant SQL|SQL|127.0.0.1", "Plant HDA|OPC HDA|opchda://localhost/New"}, AldeBexUi.Query("Select SourceAlias||'|'||SourceType||'|'||SourceServer From Source_Config Where SourceAlias Like 'Plant%' Order By SourceId").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
        frmOPC.Close()
    End Sub

    <Fact>
    Public Sub ScheduleConfig_SavesTheScheduleDetailsAndTask_AndDeletesThemAgain()
        Start()
        ' A report row and a unit row are inserted for the form's report and unit lists.
        ZalnoLix.modSQLite.UpdateSQLLiteTabelQuery("Insert Into Reports (ReportName,ReportType,ReportStatus) Values ('Daily Log','DL',0);Insert Into Units (UnitSrno,UnitName,GroupLevel) Values (1,'Line 1',0)", "Config_DB.db", False)
        AldeBex.modDeclaration.strSchedularFilePath = Application.StartupPath & "\DataProcessing.exe" ' as a CSV source save leaves it
        Dim frmSchedule As AldeBex.Schedule_Config = AldeBexUi.OpenMenu("Schedule_Config")
        frmSchedule.txtScheduleName.Text = "Sources Daily"
        frmSchedule.cmbReportType.SelectedValue = "DL"
        frmSchedule.chkReports.SetItemChecked(0, True)
        frmSchedule.txtFolderPath.Text = Path.GetTempPath()
        ' The wizard adds a 60 and a 30 interval for the second unit entry and deletes the second
        ' row, so exactly one detail row, 1|M|60, must be saved.
        OnDialog = Function(frmOpen)
                       Dim frmWizard = TryCast(frmOpen, AldeBex.Schedule_Config_Wizard)
                       If frmWizard Is Nothing Then Return False
                       frmWizard.cmbUnit.SelectedIndex = 1
                       frmWizard.txtLogInterval.Text = "60"
                       frmWizard.cmdAdd.PerformClick()
                       frmWizard.txtLogInterval.Text = "30"
                       frmWizard.cmdAdd.PerformClick()
                       frmWizard.grdDetails.ClearSelection()
                       frmWizard.grdDetails.Rows(1).Selected = True
                       frmWizard.cmdDelete.PerformClick()
                       frmWizard.cmdSave.PerformClick()
                       Return True
                   End Function
        Save(frmSchedule)
        ' ReportIds '1' comes from the first checked report, and ScheduleType 'D' is the form's
        ' type when none is chosen.
        Dim strId As String = AldeBexUi.Query("Select ScheduleId From Reports_Schedule Where ScheduleName='Sources Daily' And ReportType='DL' And ReportIds='1' And ScheduleType='D'").Rows(0)(0).ToString
        Dim dtDetails As DataTable = AldeBexUi.Query("Select UnitId,LogIntervalType,LogInterval From Reports_Schedule_Details Where ScheduleId=" & strId)
        Assert.Equal({"1|M|60"}, dtDetails.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)))
        ' Held late-bound as Object, because the task's Definition and Actions are reached by
        ' name.
        Dim objTask As Object = New AldeBex.clsScheduleTask().GetTask("Sources Daily")
        Assert.EndsWith("Schedular.exe", objTask.Definition.Actions(0).Path)
        ' Despite the scheduler path set above, the action is expected to run Schedular.exe with
        ' the schedule's id as its only argument.
        Assert.Equal(strId, objTask.Definition.Actions(0).Arguments)

        ' Find opens the search form; PickRow selects the saved schedule there, so Delete removes
        ' that schedule, its details and its task.
        OnDialog = Function(frmOpen) PickRow(frmOpen, "Sources Daily")
        AldeBexUi.ToolBar(frmSchedule).cmdFind.PerformClick()
        AldeBexUi.ToolBar(frmSchedule).cmdDelete.PerformClick()
        AldeBexUi.Pump()
        Assert.Equal(0, AldeBexUi.Query("Select Count(*) From Reports_Schedule_Details Where ScheduleId=" & strId).Rows(0)(0))
        Assert.Null(New AldeBex.clsScheduleTask().GetTask("Sources Daily"))
        frmSchedule.Close()
    End Sub

    <Fact>
    Public Sub ScheduleConfig_AddAfterAFoundSchedule_SavesANewScheduleAndLeavesTheFoundOne()
        Start()
        ZalnoLix.modSQLite.UpdateSQLLiteTabelQuery("Insert Into Reports (ReportName,ReportType,ReportStatus) Values ('Daily Log','DL',0)", "Config_DB.db", False)
        AldeBex.modDeclaration.strSchedularFilePath = Application.StartupPath & "\DataProcessing.exe"
        Dim frmSchedule As AldeBex.Schedule_Config = AldeBexUi.OpenMenu("Schedule_Config")
        ' The first pass saves a schedule, shows it and presses Add; the second pass saves again,
        ' and both names must then exist, so Add must drop the shown schedule's id rather than
        ' update it.
        For Each strName As String In {"Sources Found", "Sources Added"}
            frmSchedule.txtScheduleName.Text = strName
            frmSchedule.cmbReportType.SelectedValue = "DL"
            frmSchedule.chkReports.SetItemChecked(0, True)
            frmSchedule.txtFolderPath.Text = Path.GetTempPath()
            OnDialog = Function(frmOpen)
                           ' The wizard is closed without adding any details.
                           If Not TypeOf frmOpen Is AldeBex.Schedule_Config_Wizard Then Return False
                           frmOpen.Close()
                           Return True
                       End Function
            Save(frmSchedule)
            If strName = "Sources Found" Then
                ' The highest ScheduleId is taken as the schedule just saved.
                frmSchedule.DisplayOperation(AldeBexUi.Query("Select Max(ScheduleId) From Reports_Schedule").Rows(0)(0), Nothing, 0)
                AldeBexUi.ToolBar(frmSchedule).cmdAdd.PerformClick()
            End If
            ' The task is deleted on each pass so that no task from this test stays registered;
            ' Call is needed because a statement cannot begin with New.
            Call New AldeBex.clsScheduleTask().DeleteTask(strName)
        Next
        Assert.Equal({"Sources Found", "Sources Added"}, AldeBexUi.Query("Select ScheduleName From Reports_Schedule Order By ScheduleId").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
        frmSchedule.Close()
    End Sub

    <Fact>
    Public Sub ScheduleConfig_ShowsEveryDateOfAMonthlySchedule_AndARenameLeavesNoOldTask()
        Start()
        ZalnoLix.modSQLite.UpdateSQLLiteTabelQuery("Insert Into Reports (ReportName,ReportType,ReportStatus) Values ('Daily Log','DL',0)", "Config_DB.db", False)
        Dim frmSchedule As AldeBex.Schedule_Config = AldeBexUi.OpenMenu("Schedule_Config")
        frmSchedule.txtScheduleName.Text = "Sources Monthly"
        frmSchedule.cmbReportType.SelectedValue = "DL"
        frmSchedule.chkReports.SetItemChecked(0, True)
        frmSchedule.cmbScheduleType.SelectedValue = "M"
        ' The month and date lists are reached by name through the control tree.
        Dim chkList = AllControls(frmSchedule).OfType(Of CheckedListBox).ToDictionary(Function(c) c.Name)
        chkList("chkScheduleMonths").SetItemChecked(0, True)
        ' Date indices 0 and 14 are stored as ScheduleDates '0,14', which the reload below uses to
        ' find the row.
        chkList("chkScheduleDates").SetItemChecked(0, True)
        chkList("chkScheduleDates").SetItemChecked(14, True)
        frmSchedule.txtFolderPath.Text = Path.GetTempPath()
        Dim fnWizard As Func(Of Form, Boolean) = Function(frmOpen)
                                                     If Not TypeOf frmOpen Is AldeBex.Schedule_Config_Wizard Then Return False
                                                     frmOpen.Close()
                                                     Return True
                                                 End Function
        OnDialog = fnWizard
        Save(frmSchedule)
        frmSchedule.DisplayOperation(AldeBexUi.Query("Select ScheduleId From Reports_Schedule Where ScheduleDates='0,14'").Rows(0)(0), Nothing, 0)
        ' Reloading the schedule must tick both stored indices, not only the first.
        Assert.Equal({0, 14}, chkList("chkScheduleDates").CheckedIndices.Cast(Of Integer))

        frmSchedule.cmbScheduleType.SelectedValue = "D" ' a monthly row's audit compares its empty DataDays with a number
        frmSchedule.txtScheduleName.Text = "Sources Daily 2"
        ' The handler is set again because answering the wizard on the first save cleared it.
        OnDialog = fnWizard
        Save(frmSchedule)
        ' Renaming the schedule must remove the task registered under the old name and register
        ' one under the new name.
        Assert.Null(New AldeBex.clsScheduleTask().GetTask("Sources Monthly"))
        Assert.NotNull(New AldeBex.clsScheduleTask().GetTask("Sources Daily 2"))
        Call New AldeBex.clsScheduleTask().DeleteTask("Sources Daily 2")
        frmSchedule.Close()
    End Sub

    <Fact>
    Public Sub CSVConfig_SavesTheSourceItsFolderAndItsPollingTask()
        Start()
        ' A unique sample file holds a header and one row, so LogDate becomes available as a
        ' date-time column.
        Dim strSample As String = Path.Combine(Path.GetTempPath(), "Sources_" & Guid.NewGuid.ToString("N") & ".csv")
        File.WriteAllLines(strSample, {"LogDate,Temp", "2024-01-05 10:00:00,20.5"})
        Dim frmCSV As AldeBex.CSV_Config = AldeBexUi.OpenMenu("CSV_Config")
        frmCSV.txtFilePath.Text = strSample
        frmCSV.txtFileName.Text = Path.GetFileName(strSample)
        frmCSV.cmdProcessFile.PerformClick()
        frmCSV.cmbDateTimeCol.SelectedItem = "LogDate"
        frmCSV.txtSQLAlias.Text = "Sources CSV"
        frmCSV.cmbSQLServer.Text = "127.0.0.1,1;Connect Timeout=1" ' no server here: fail fast
        frmCSV.txtTimeOffSet.Text = "0"
        frmCSV.cmbPollSchedule.SelectedItem = "5"
        frmCSV.txtFileFolderpath.Text = Path.GetTempPath()
        frmCSV.cmdAddrecords.PerformClick()
        ' An empty separator makes the save store nothing, and the same form then saves once a
        ' comma is given.
        frmCSV.txtSperator.Text = ""
        Save(frmCSV)
        Assert.Equal(0, AldeBexUi.Query("Select * From Source_Config Where SourceAlias='Sources CSV'").Rows.Count)
        frmCSV.txtSperator.Text = ","
        Save(frmCSV)
        ' Matches only when SourceDataBase is iRAS_CSV_ followed by the row's own SourceId, for
        ' example iRAS_CSV_3 for id 3.
        Dim strId As String = AldeBexUi.Query("Select SourceId From Source_Config Where SourceAlias='Sources CSV' And SourceType='SQL_CSV' And SourceDataBase='iRAS_CSV_'||SourceId And DateTimeCol='LogDate'").Rows(0)(0).ToString
        Assert.Equal(Path.GetTempPath(), AldeBexUi.Query("Select FilePath From Source_Config_Files Where SourceId=" & strId).Rows(0)(0))
        ' The sample is copied under CSV_File_Format with the new SourceId and an underscore in
        ' front of its name.
        Assert.True(File.Exists(Path.Combine(Application.StartupPath, "CSV_File_Format", strId & "_" & Path.GetFileName(strSample))))
        Dim objTask As Object = New AldeBex.clsScheduleTask().GetTask("Sources CSV")
        Assert.EndsWith("DataProcessing.exe", objTask.Definition.Actions(0).Path)
        ' The polling task runs DataProcessing.exe with the source id as its argument.
        Assert.Equal(strId, objTask.Definition.Actions(0).Arguments)
        Call New AldeBex.clsScheduleTask().DeleteTask("Sources CSV")
        frmCSV.Close()
    End Sub

    <Fact>
    Public Sub CSVConfig_SavesEachFilePathRowsOwnFTP_AndHidesThePleaseWaitWhenTheSaveFails()
        Start()
        ZalnoLix.modSQLite.UpdateSQLLiteTabelQuery("Insert Into Units (UnitSrno,UnitName,GroupLevel) Values (1,'Line 1',0),(2,'Line 2',0)", "Config_DB.db", False)
        Dim strSample As String = Path.Combine(Path.GetTempPath(), "Sources_" & Guid.NewGuid.ToString("N") & ".csv")
        File.WriteAllLines(strSample, {"LogDate,Temp", "2024-01-05 10:00:00,20.5"})
        Dim frmCSV As AldeBex.CSV_Config = AldeBexUi.OpenMenu("CSV_Config")
        frmCSV.txtFilePath.Text = strSample
        frmCSV.cmdProcessFile.PerformClick()
        frmCSV.cmbDateTimeCol.SelectedItem = "LogDate"
        frmCSV.txtSQLAlias.Text = "Sources FTP"
        frmCSV.cmbSQLServer.Text = "127.0.0.1,1;Connect Timeout=1"
        frmCSV.txtTimeOffSet.Text = "0"
        For Each intUnit As Integer In {1, 2}
            frmCSV.cmbUnit.SelectedIndex = intUnit
            frmCSV.txtFileFolderpath.Text = "/in" & intUnit & "/"
            frmCSV.txtFTPUrl.Text = "ftp://plant" & intUnit
            frmCSV.cmdAddrecords.PerformClick()
        Next
        File.Delete(strSample) ' the sample file is gone when the save copies it
        Save(frmCSV)
        Assert.Equal({"ftp://plant1", "ftp://plant2"}, AldeBexUi.Query("Select FTP_URL From Source_Config_Files Order By UnitId").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
        ' Although copying the deleted sample fails, both rows are stored and the wait form is
        ' expected to end up hidden.
        Assert.False(AldeBex.modFunctions.frmWait.Visible)
        frmCSV.Close()
    End Sub

    <Fact>
    Public Sub SQLConfig_SavesAColumnTableSource_NotWithoutItsDateTimeColumn()
        Start()
        Dim frmSQL As AldeBex.SQL_Config = AldeBexUi.OpenMenu("SQL_Config")
        ' Add starts a new record before the fields are filled in.
        AldeBexUi.ToolBar(frmSQL).cmdAdd.PerformClick()
        frmSQL.txtSQLAlias.Text = "Plant SQL"
        frmSQL.cmbSQLServer.Text = "127.0.0.1;Connect Timeout=1" ' no server here: the column lists fail fast
        frmSQL.txtPort.Text = "1433"
        frmSQL.cmbDatabase.Text = "Plant"
        frmSQL.txtTimeOffSet.Text = "-30"
        ' Table type R shows the tag-table panel and C hides it.
        frmSQL.cmbTableType.SelectedValue = "R"
        Assert.True(frmSQL.pnlTagTable.Visible)
        frmSQL.cmbTableType.SelectedValue = "C"
        Assert.False(frmSQL.pnlTagTable.Visible)
        frmSQL.cmbDataTable.Text = "dbo.Readings"
        Save(frmSQL)
        ' Saving a column table without a date-time column is refused with this message, and the
        ' same form is then saved once one is given.
        Assert.Equal("PLEASE SELECT DATE TIME COL", AldeBexUi.Messages.Last)

        frmSQL.cmbDateTimeCol.Text = "LogDate"
        Save(frmSQL)
        Dim dtSource As DataTable = AldeBexUi.Query("Select TableType,TimeOffset,DataTable,DateTimeCol From Source_Config Where SourceType='SQL' And SourceAlias='Plant SQL'")
        Assert.Equal({"C", "30", "dbo.Readings", "LogDate"}, dtSource.Rows(0).ItemArray.Select(Function(o) o.ToString))
        frmSQL.Close()
    End Sub

    <Fact>
    Public Sub ReportPlugins_RefusesAnUnknownClientCode()
        Start()
        ' A single SQL source is inserted so that the source list has an entry at index 1.
        ZalnoLix.modSQLite.UpdateSQLLiteTabelQuery("Insert Into Source_Config (SourceType,SourceAlias,SourceServer) Values ('SQL','Plant SQL','127.0.0.1')", "Config_DB.db", False)
        Dim frmPlugins As AldeBex.ReportPlugins = AldeBexUi.OpenMenu("Report_Plugins")
        ' Pressing Update with no source chosen is refused before the client code is checked.
        frmPlugins.cmdUpdate.PerformClick()
        Assert.Equal("PLEASE SELECT SOURCE FROM LIST", AldeBexUi.Messages.Last)
        frmPlugins.cmbSource.SelectedIndex = 1
        frmPlugins.txtClientCode.Text = "NONE"
        frmPlugins.cmdUpdate.PerformClick()
        Assert.Equal("PLEASE ENTER VALID CLIENT CODE", AldeBexUi.Messages.Last)
        frmPlugins.Close()
    End Sub

    ''' <summary>
    ''' The SQL Server sources (SQL Configuration's SQL, CSV Configuration's SQL_CSV) are listed and each is
    ''' checked at its server; an SQL LITE source of Other Configuration is not listed.
    ''' </summary>
    <Fact>
    Public Sub SQLMonitoring_ChecksEachSQLSource()
        Start()
        Using objServer As New SqlServerPort
            ' The SQL and SQL_CSV rows point at objServer's port, while the SQL LITE row must not
            ' be listed.
            ZalnoLix.modSQLite.UpdateSQLLiteTabelQuery("Insert Into Source_Config (SourceType,SourceAlias,SourceAuthentication,SourceServer,SourcePort,SourceDataBase,SourceUserName,SourcePassword) Values " &
                "('SQL','Plant SQL','S','127.0.0.1','" & objServer.Port & "','Plant','sa','x'), ('SQL_CSV','Plant CSV','S','127.0.0.1','" & objServer.Port & "','iRAS_CSV_2','sa','x'), " &
                "('SQL LITE','Plant SQLite','','" & ZalnoLix.modDeclaration.strDBPath & "Config_DB.db','','','','')", "Config_DB.db", False)
            Dim frmMonitoring As AldeBex.SQL_Monitoring = AldeBexUi.OpenMenu("SQL_Monitoring")
            Dim grdRows = frmMonitoring.grdSources.Rows.Cast(Of DataGridViewRow).ToList
            Assert.Equal({"Plant CSV|SQL_CSV", "Plant SQL|SQL"}, grdRows.Select(Function(r) r.Cells("Alias").Value & "|" & r.Cells("Type").Value).ToArray)
            frmMonitoring.cmdCheck.PerformClick()
            ' The check is waited for by polling until at least two pre-logins have been counted,
            ' one per listed source, or the limit runs out; the failure text shows the count.
            Assert.True(AldeBexUi.WaitFor(Function() objServer.PreLogins >= 2, 10), "pre-logins: " & objServer.PreLogins)
            For Each grdRow As DataGridViewRow In grdRows
                ' Appending "" turns an unset cell into an empty string, so an unwritten status or
                ' check time fails these asserts.
                Assert.NotEqual("CONNECTED", grdRow.Cells("Status").Value & "")
                Assert.NotEqual("", grdRow.Cells("Checked On").Value & "")
            Next
            frmMonitoring.Close()
        End Using
    End Sub
End Class
