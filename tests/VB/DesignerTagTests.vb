Imports System.IO
Imports System.Windows.Forms

''' <summary>The tag screens of AldeBex (Tag_Config, Tag_Config_Manage, Tag_Grouping, Tag_Import) from the menu.</summary>
<Collection("AldeBex")>
Public Class DesignerTagTests

    ''' <summary>
    ''' The tests drive the tag screens through their own controls. Each form test seeds the
    ''' configuration database with AldeBexUi.Prepare and Query, logs in, and opens the form from
    ''' the menu. It then clicks buttons with PerformClick and calls AldeBexUi.Pump, so queued
    ''' events run before the messages and database rows are checked. Process and RoundTrip wrap
    ''' Tag_Import's export-then-import cycle and edit the workbook with NPOI between the two steps.
    ''' InsertReport seeds a report so RoundTrip has controls to export. The last test exercises
    ''' clsNPOI_Excel alone, with no form and no login.
    ''' </summary>
    <Fact>
    Public Sub TagConfig_AddsEditsAndDeletesTickedTagsOfTheOPCHDASource()
        AldeBexUi.Prepare()
        ' The tree of tags is filled from this CSV in the application folder: a header row, then
        ' one row per sample, so TT101 and PT102 are offered.
        File.WriteAllLines(Path.Combine(Application.StartupPath, "ProcessData.csv"), {"TagName,TimeStamp,Value,Quality",
            "TT101,2024-01-05 10:00:00,20,Good", "PT102,2024-01-05 10:00:00,1.5,Good"})
        AldeBexUi.Login()
        Dim frmTags As AldeBex.Tag_Config = AldeBexUi.OpenMenu("Tag_Config")
        AldeBexUi.Pump()
        ' The report type chosen here is the TagGroup the added tags are saved under, which the
        ' query after the add filters on as 'DL'.
        frmTags.cmbReportType.SelectedValue = "DL"
        frmTags.cmdPopulateTags.PerformClick()
        AldeBexUi.Pump()
        ' Only TT101 is ticked, so exactly one tag is added and it becomes row 0 of the grid
        ' edited below; First throws if the tree has no such node.
        frmTags.trvSource.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "TT101").Checked = True
        frmTags.cmdAddTags.PerformClick()
        AldeBexUi.Pump()
        DesignerUi.AssertMessage("TAGS ADDED SUCESSFULLY")
        ' Rows(0)(0) throws when the query returns nothing, so this also proves the insert
        ' happened, not only its value.
        Assert.Equal("TT101", AldeBexUi.Query("Select TagPath From Tag_Configuration Where SourceId=1 And TagGroup='DL'").Rows(0)(0))
        frmTags.grdReportsTags.Rows(0).Cells("TagName").Value = "Reactor temperature"
        ' Assigning a cell value in code raises no CellEndEdit, so the form's handler is invoked
        ' by reflection with column 5, row 0 as the edited cell; the name is expected back in
        ' Tag_Configuration for TT101.
        DesignerUi.Raise(frmTags, "grdReportsTags_CellEndEdit", New DataGridViewCellEventArgs(5, 0))
        Assert.Equal("Reactor temperature", AldeBexUi.Query("Select TagName From Tag_Configuration Where TagPath='TT101'").Rows(0)(0))
        ' Delete acts on the selected grid row; the only tag was added above, so afterwards the
        ' table must be empty.
        frmTags.grdReportsTags.Rows(0).Selected = True
        frmTags.cmdDelete.PerformClick()
        AldeBexUi.Pump()
        Assert.Equal(0, AldeBexUi.Query("Select * From Tag_Configuration").Rows.Count)
        frmTags.Close()
    End Sub

    ''' <summary>
    ''' An SQL LITE source lists its table's columns as tags without touching OLE DB: under Mono an
    ''' OleDbConnection's finalizer throws and ends the program. The test host swallows finalizer exceptions
    ''' (its legacyUnhandledExceptionPolicy), so the shared connection string, which an OLE DB lookup
    ''' overwrites, must be left as it was.
    ''' </summary>
    <Fact>
    Public Sub TagConfig_AddsTheColumnsOfAnSQLiteSourceAndLeavesNoOleDbToFinalize()
        AldeBexUi.Prepare()
        ' The source file starts as a copy of Config_DB.db, so it is already a valid SQLite
        ' database before the Readings table is created in it.
        Dim strSource As String = ZalnoLix.modDeclaration.strDBPath & "Readings.db"
        File.Copy(ZalnoLix.modDeclaration.strDBPath & "Config_DB.db", strSource)
        ' One row is enough: the tags offered are the table's column names, not its values.
        ZalnoLix.modSQLite.UpdateSQLLiteTabelQuery("CREATE TABLE Readings (DateTime TEXT, Flow REAL, Temp REAL); " &
            "INSERT INTO Readings VALUES ('2024-01-05 10:00:00', 12.5, 20.25)", strSource, False)
        ' For an SQL LITE source, SourceServer holds the database file path and DataTable names
        ' the table whose columns are listed.
        AldeBexUi.Query("Insert Into Source_Config (SourceType, SourceAlias, SourceServer, DataTable) Values ('SQL LITE', 'Readings', '" & strSource & "', 'Readings')")
        AldeBexUi.Login()
        Dim frmTags As AldeBex.Tag_Config = AldeBexUi.OpenMenu("Tag_Config")
        AldeBexUi.Pump()
        ' FindStringExact matches the source by its alias; if no item matched it would return -1
        ' and clear the selection.
        frmTags.cmbSourceType.SelectedIndex = frmTags.cmbSourceType.FindStringExact("Readings")
        frmTags.cmbReportType.SelectedValue = "DL"
        ' A marker value is set just before populating: any OLE DB lookup would overwrite the
        ' shared connection string and the check after the add would fail.
        ZalnoLix.modDeclaration.strSQlConnectionString = "untouched"
        frmTags.cmdPopulateTags.PerformClick()
        AldeBexUi.Pump()
        ' The source is the single root node, with one child per column in table order.
        Assert.Equal({"DateTime", "Flow", "Temp"}, frmTags.trvSource.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
        For Each tnTag As TreeNode In frmTags.trvSource.Nodes(0).Nodes
            tnTag.Checked = True
        Next
        frmTags.cmdAddTags.PerformClick()
        AldeBexUi.Pump()
        DesignerUi.AssertMessage("TAGS ADDED SUCESSFULLY")
        ' Forcing a collection and waiting for finalizers makes any leftover OleDbConnection
        ' finalizer run now, inside this test, rather than at some later point.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        Assert.Equal("untouched", ZalnoLix.modDeclaration.strSQlConnectionString)
        ' Order By TagPath makes the comparison independent of the order the ticked columns were
        ' inserted.
        Assert.Equal({"DateTime", "Flow", "Temp"}, AldeBexUi.Query("Select TagPath From Tag_Configuration Where SourceType='SQL LITE' And TagGroup='DL' Order By TagPath").AsEnumerable.Select(Function(r) r(0).ToString))
        frmTags.Close()
    End Sub

    <Fact>
    Public Sub TagConfigManage_AddsFindsEditsAndDeletesATag()
        AldeBexUi.Prepare()
        ' Turning on the audit log lets the update below be checked against Log_Audit.
        AldeBexUi.Query("Update ApplicationSetup Set AuditLog='Y'")
        AldeBexUi.Login()
        Dim frmTag As AldeBex.Tag_Config_Manage = AldeBexUi.OpenMenu("Tag_Config_Manage")
        ' Add, Save, Find and Delete live on the form's toolbar user control, reached through
        ' AldeBexUi.ToolBar.
        Dim ucBar = AldeBexUi.ToolBar(frmTag)
        ucBar.cmdAdd.PerformClick()
        ' Index 0 selects the first configured source; the report type then sets the TagGroup.
        frmTag.cmbSourceType.SelectedIndex = 0
        frmTag.cmbReportType.SelectedValue = "DL"
        frmTag.txtTagName.Text = "Temperature"
        frmTag.txtTagPath.Text = "TT101"
        ucBar.cmdSave.PerformClick()
        AldeBexUi.Pump()
        DesignerUi.AssertMessage("NEW RECORD ADDED SUCESSFULLY")
        ' PickOnSearch must be armed before Find is clicked: it sets the handler that picks the
        ' "Temperature" row once Search_Form opens, waiting out any message box shown during its
        ' load.
        DesignerUi.PickOnSearch("Temperature")
        ucBar.cmdFind.PerformClick()
        AldeBexUi.Pump()
        Assert.Equal("TT101", frmTag.txtTagPath.Text)
        ' Saving after Find updates the loaded record instead of adding one, so only the path
        ' changes.
        frmTag.txtTagPath.Text = "TT102"
        ucBar.cmdSave.PerformClick()
        AldeBexUi.Pump()
        Assert.Equal("TT102", AldeBexUi.Query("Select TagPath From Tag_Configuration Where TagName='Temperature'").Rows(0)(0))
        ' The query returning no rows shows that an unchanged field writes no audit entry, even
        ' with auditing on.
        Assert.Equal(0, AldeBexUi.Query("Select * From Log_Audit Where Parameter='Source Type'").Rows.Count) ' the source was not changed
        ' Delete removes the record currently loaded by Find; no grid selection is involved here.
        ucBar.cmdDelete.PerformClick()
        AldeBexUi.Pump()
        Assert.Equal(0, AldeBexUi.Query("Select * From Tag_Configuration").Rows.Count)
        frmTag.Close()
        ' With no source configured yet the screen still opens.
        AldeBexUi.Query("Delete From Source_Config")
        ' Messages is cleared first, so any message the screen shows while loading without a
        ' source makes the emptiness check fail.
        AldeBexUi.Messages.Clear()
        Assert.IsType(Of AldeBex.Tag_Config_Manage)(AldeBexUi.OpenMenu("Tag_Config_Manage"))
        Assert.Empty(AldeBexUi.Messages)
    End Sub

    <Fact>
    Public Sub TagGrouping_SavesTheTagsPickedForAUnitAndShowsThemAgain()
        AldeBexUi.Prepare()
        ' Reactor is a top-level unit (GroupLevel 0) with UnitGroupId 0.
        AldeBexUi.Query("Insert Into Units (UnitName, GroupLevel, UnitGroupId) Values ('Reactor', 0, 0)")
        ' Agitator and Jacket are level-1 units whose UnitGroupId is Reactor's UnitId, read by the
        ' two subqueries, so both become sub units of Reactor.
        AldeBexUi.Query("Insert Into Units (UnitName, GroupLevel, UnitGroupId) Select 'Agitator', 1, UnitId From Units Where UnitName='Reactor' Union All Select 'Jacket', 1, UnitId From Units Where UnitName='Reactor'")
        ' The saved list "1,2" below depends on these two rows receiving TagConfigIds 1 and 2, in
        ' this order.
        AldeBexUi.Query("Insert Into Tag_Configuration (SourceId, SourceType, TagGroup, TagName, TagPath) Values (1, 'OPC HDA', 'DL', 'Temperature', 'TT101'), (1, 'OPC HDA', 'DL', 'Pressure', 'PT102')")
        AldeBexUi.Login()
        Dim frmGroup As AldeBex.Tag_Grouping = AldeBexUi.OpenMenu("Tag_Grouping")
        Dim ucBar = AldeBexUi.ToolBar(frmGroup)
        ucBar.cmdAdd.PerformClick()
        frmGroup.cmbSource.SelectedIndex = 0
        ' Index 1 selects Reactor, as the later checks of cmbUnit.Text confirm.
        frmGroup.cmbUnit.SelectedIndex = 1
        ' The tag picker is the child form frmTagSelection; Find with True also searches nested
        ' containers, and (0) throws if the control is missing.
        Dim cmbTag As ComboBox = frmGroup.frmTagSelection.Controls.Find("cmbTag", True)(0)
        Dim cmdAddTag As Button = frmGroup.frmTagSelection.Controls.Find("cmdAddTag", True)(0)
        Dim lstTags As ListBox = frmGroup.frmTagSelection.Controls.Find("lstTags", True)(0)
        Dim strShown() As String = {"Temperature (TT101)", "Pressure (PT102)"}
        For Each strTag As String In {"Temperature", "Pressure"}
            ' FindString matches by prefix, so "Temperature" finds the item shown as "Temperature
            ' (TT101)".
            cmbTag.SelectedIndex = cmbTag.FindString(strTag)
            cmdAddTag.PerformClick()
        Next
        ' The list shows each tag as name plus path in parentheses, in the order the tags were
        ' added.
        Assert.Equal(strShown, lstTags.Items.Cast(Of Object).Select(Function(o) lstTags.GetItemText(o)))
        ucBar.cmdSave.PerformClick()
        AldeBexUi.Pump()
        DesignerUi.AssertMessage("NEW RECORD ADDED SUCESSFULLY")
        ' The grouping stores its tags as their TagConfigIds joined by commas, in the order
        ' picked.
        Assert.Equal("1,2", AldeBexUi.Query("Select TagConfigIds From Tag_Grouping").Rows(0)(0))
        ' Found through Search_Form, the grouping shows its unit and its tag names and saves again: on the unit, moved
        ' to its sub-unit Jacket, then found on that sub-unit.
        For Each strUnit As String In {"Reactor", "Jacket"}
            ucBar.cmdAdd.PerformClick()
            DesignerUi.PickOnSearch(strUnit)
            ucBar.cmdFind.PerformClick()
            AldeBexUi.Pump()
            ' After Find, the picker's strTagConfigIds holds the saved ids again, and the list
            ' rebuilds from them.
            Assert.Equal("1,2", frmGroup.frmTagSelection.strTagConfigIds)
            Assert.Equal("Reactor", frmGroup.cmbUnit.Text)
            ' On the first pass the grouping sits on Reactor with no sub unit, so the box shows
            ' its placeholder; on the second pass the record was saved under Jacket.
            Assert.Equal(If(strUnit = "Jacket", strUnit, "Select Sub Unit"), frmGroup.cmbSubUnit.Text)
            Assert.Equal(strShown, lstTags.Items.Cast(Of Object).Select(Function(o) lstTags.GetItemText(o)))
            ' Only on the first pass is the sub unit switched to Jacket before saving, which moves
            ' the grouping; the second pass saves it unchanged.
            If strUnit = "Reactor" Then frmGroup.cmbSubUnit.SelectedIndex = frmGroup.cmbSubUnit.FindStringExact("Jacket")
            ' Clearing Messages keeps the earlier "NEW RECORD ADDED" text from satisfying this
            ' pass's check.
            AldeBexUi.Messages.Clear()
            ucBar.cmdSave.PerformClick()
            AldeBexUi.Pump()
            DesignerUi.AssertMessage("RECORD UPDATED SUCESSFULLY")
            ' The single Tag_Grouping row must resolve to Jacket after either pass, so the update
            ' changes the unit in place rather than adding a row.
            Assert.Equal("Jacket", AldeBexUi.Query("Select UnitName From Tag_Grouping TG Join Units U On U.UnitId=TG.UnitId").Rows(0)(0))
        Next
        ucBar.cmdDelete.PerformClick()
        AldeBexUi.Pump()
        Assert.Equal(0, AldeBexUi.Query("Select * From Tag_Grouping").Rows.Count)
        frmGroup.Close()
    End Sub

    ''' <summary>Runs Tag_Import's Process button for one action and waits for its worker.</summary>
    Private Shared Sub Process(ByVal frmImport As AldeBex.Tag_Import, ByVal intAction As Integer, ByVal strType As String, ByVal strSourceText As String, ByVal strPath As String)
        ' Callers pass action 0 with a folder to export and action 1 with a workbook path to
        ' import.
        frmImport.cmbAction.SelectedIndex = intAction
        frmImport.cmbActionType.SelectedValue = strType
        frmImport.cmbSource.SelectedIndex = frmImport.cmbSource.FindStringExact(strSourceText)
        frmImport.txtExcelFilePath.Text = strPath
        frmImport.cmdProcessFile.PerformClick()
        ' The click starts Timer1, which runs the import on its first tick two seconds on: ticked at once.
        If frmImport.Timer1.Enabled Then DesignerUi.Raise(frmImport, "Timer1_Tick")
        ' The Process button is re-enabled when the worker ends, so polling it, with a limit of
        ' 30, waits for the export or import to finish.
        AldeBexUi.WaitFor(Function() frmImport.cmdProcessFile.Enabled, 30)
    End Sub

    <Fact>
    Public Sub TagImport_ExportsTheTagListAndImportsItBackWithTheBadRowInTheErrorGrid()
        AldeBexUi.Prepare()
        ' One configured tag, so the exported sheet has a header and exactly one data row.
        AldeBexUi.Query("Insert Into Tag_Configuration (SourceId, SourceType, TagGroup, TagName, TagPath) Values (1, 'OPC HDA', 'DL', 'Temperature', 'TT101')")
        AldeBexUi.Query("Update ApplicationSetup Set AuditLog='Y'")
        AldeBexUi.Login()
        Dim frmImport As AldeBex.Tag_Import = AldeBexUi.OpenMenu("Tag_Import")
        Dim strDir As String = Path.GetDirectoryName(ZalnoLix.modDeclaration.strDBPath)
        ' Exporting type TCD for source "Process Data" writes the workbook into the database
        ' folder.
        Process(frmImport, 0, "TCD", "Process Data", strDir)
        ' An export writes no "Import Data Successfully" audit entry; the imports below are the
        ' steps that would.
        Assert.Equal(0, AldeBexUi.Query("Select * From Log_Audit Where NewValue Like '%Import Data Successfully'").Rows.Count)
        ' The export names its file from the source text, the type and the suffix _1.
        Dim strFile As String = Path.Combine(strDir, "Process Data_TCD_1.xlsx")
        Dim objBook As NPOI.XSSF.UserModel.XSSFWorkbook
        ' The workbook is read fully into memory and the stream closed, so the same file can be
        ' rewritten below.
        Using objStream As New FileStream(strFile, FileMode.Open)
            objBook = New NPOI.XSSF.UserModel.XSSFWorkbook(objStream)
        End Using
        Dim objSheet = objBook.GetSheet("SourceId")
        ' Row 0 is the header; in row 1, column 2 holds the tag name and column 3 the tag path.
        Assert.Equal("TT101", objSheet.GetRow(1).GetCell(3).StringCellValue)
        objSheet.GetRow(1).GetCell(2).SetCellValue("Reactor temperature")
        ' Three rows are appended: a new tag whose first column is "0", a row with an empty path
        ' that must be rejected, and a new tag whose first column is empty.
        For Each strRow As String() In {New String() {"0", "DL", "Pressure", "PT102", "", "0"}, New String() {"0", "DL", "No path", "", "", "0"}, New String() {"", "DL", "Flow", "FT103", "", "0"}}
            ' LastRowNum + 1 appends after the last existing row, so the exported tag stays in row
            ' 1.
            Dim objRow = objSheet.CreateRow(objSheet.LastRowNum + 1)
            For intCell As Integer = 0 To 5
                objRow.CreateCell(intCell).SetCellValue(strRow(intCell))
            Next
        Next
        ' FileMode.Create truncates the old file before the edited workbook is written.
        Using objStream As New FileStream(strFile, FileMode.Create)
            objBook.Write(objStream)
        End Using

        ' Importing type TC from the edited file updates TT101 and adds the valid new rows.
        Process(frmImport, 1, "TC", "Process Data", strFile)
        Assert.Equal("Reactor temperature", AldeBexUi.Query("Select TagName From Tag_Configuration Where TagPath='TT101'").Rows(0)(0))
        ' The row with "0" in its first column is also added as a new tag under source 1.
        Assert.Equal(1, AldeBexUi.Query("Select * From Tag_Configuration Where TagPath='PT102' And SourceId=1").Rows.Count)
        Assert.Equal(1, AldeBexUi.Query("Select * From Tag_Configuration Where TagPath='FT103' And SourceId=1").Rows.Count) ' a new tag: TagConfigId left blank
        Dim dtErrors As DataTable = frmImport.grdErrorGrid.DataSource
        ' Single requires exactly one error row, so the two valid rows produced no errors.
        Assert.Equal("Tag Path cannot be blank", dtErrors.Rows.Cast(Of DataRow).Single()("ImportError"))
        frmImport.Close()
    End Sub

    ''' <summary>A report as Report_Config stores it: a data table with a tag, a summary table with a minimum, a graph (as uc_Graph saves it) with one series.</summary>
    Private Shared Sub InsertReport()
        ' Fixed ids let RoundTrip's callers query ControlId 2, 3 and 4 directly. The three tables
        ' are a DAT table, a SUT table with one summary row, and an STD table holding the graph
        ' control. Only the graph control's tag row carries the graph columns the update fills.
        For Each strQuery As String In {
            "Insert Into Units (UnitId, UnitName, GroupLevel) Values (1, 'Reactor', 0)",
            "Insert Into Tag_Configuration (TagConfigId, SourceId, SourceType, TagGroup, TagName, TagPath) Values (1, 1, 'OPC HDA', 'DL', 'TT101', 'TT101'), (2, 1, 'OPC HDA', 'DL', 'PT102', 'PT102')",
            "Insert Into Reports (ReportId, ReportName, ReportType, UnitId, ProductId) Values (1, 'Plant Log', 'DL', 'All', '')",
            "Insert Into Reports_Tables (TableId, ReportId, TableType, ReportSection, TableSrNo, TableRows, TableCols, SummaryTableRows, SummarySectionDisplay) Values (1, 1, 'DAT', 'DS', 1, 2, 1, 0, ''), (2, 1, 'SUT', 'DS', 2, 3, 1, 1, 'B'), (3, 1, 'STD', 'DS', 3, 1, 1, 0, '')",
            "Insert Into Reports_Tables_Cells (CellId, TableId, ReportId, RowNo, ColumnNo, CellWidth) Values (1, 1, 1, 0, 0, 40), (2, 1, 1, 1, 0, 40), (3, 2, 1, 1, 0, 40), (4, 3, 1, 0, 0, 40)",
            "Insert Into Reports_Tables_Cells_Controls (ControlId, CellId, ReportId, ControlType) Values (1, 1, 1, 380), (2, 2, 1, 342), (3, 3, 1, 364), (4, 4, 1, 120)",
            "Insert Into Reports_Tables_Cells_Controls_Tags (ControlTagId, ControlId, ReportId, TagConfigId, TagType, ControlText, ControlColor, ControlFonts, ControlFormat, GraphType, GraphTitle, Axis_Y_P_Title, Axis_X_Title) Values " &
                "(1, 1, 1, NULL, '', 'Temperature', 'Black', 'Arial, 9.75pt', '', NULL, NULL, NULL, NULL), (2, 2, 1, 1, 'N', '', 'Black', 'Arial, 9.75pt', '2', NULL, NULL, NULL, NULL), " &
                "(3, 3, 1, NULL, '', '', 'Black', 'Arial, 9.75pt', '2', NULL, NULL, NULL, NULL), (4, 4, 1, NULL, '', '', 'Black', 'Arial, 9.75pt', '', 'L', 'Trend', 'Temperature', 'Time')",
            "Update Reports_Tables_Cells_Controls_Tags Set Display_Legends=1, Legend_Display_Position=0, Legend_Alignment=0, Legend_Border_Width=0, Axis_X_Label_Angle=0, Axis_X_MajorGrid_Interval=0, Axis_X_MinorGrid_Interval=0 Where ControlTagId=4",
            "Insert Into Reports_Tables_Cells_Controls_Tags_Graph (GraphTagId, ControlTagId, ControlId, ReportId, TagConfigId, Series_Title, Series_Color, Series_Axsis) Values (1, 4, 4, 1, 1, 'TT101', 'Red', 'P')"}
            AldeBexUi.Query(strQuery)
        Next
    End Sub

    ''' <summary>Exports a workbook of the report, changes one cell of its first data row, and imports it back.</summary>
    Private Shared Function RoundTrip(ByVal frmImport As AldeBex.Tag_Import, ByVal strType As String, ByVal strSheet As String, ByVal intCell As Integer, ByVal strValue As String) As DataTable
        ' Exports go to the folder holding the configuration database.
        Dim strDir As String = Path.GetDirectoryName(ZalnoLix.modDeclaration.strDBPath)
        Process(frmImport, 0, strType, "Plant Log", strDir)
        ' The export names the file from the report name, the type and the suffix _1.
        Dim strFile As String = Path.Combine(strDir, "Plant Log_" & strType & "_1.xlsx")
        Dim objBook As NPOI.XSSF.UserModel.XSSFWorkbook
        Using objStream As New FileStream(strFile, FileMode.Open)
            objBook = New NPOI.XSSF.UserModel.XSSFWorkbook(objStream)
        End Using
        ' Row 1 is the first data row below the header; CreateCell replaces whatever cell stood at
        ' that index.
        objBook.GetSheet(strSheet).GetRow(1).CreateCell(intCell).SetCellValue(strValue)
        Using objStream As New FileStream(strFile, FileMode.Create)
            objBook.Write(objStream)
        End Using
        Process(frmImport, 1, strType, "Plant Log", strFile)
        ' The error grid's DataTable holds one row per rejected workbook row, with the reason in
        ' ImportError.
        Return frmImport.grdErrorGrid.DataSource
    End Function

    <Fact>
    Public Sub TagImport_ReportWorkbooksGoOutAndComeBackIntoTheirTables()
        AldeBexUi.Prepare()
        InsertReport()
        AldeBexUi.Query("Update ApplicationSetup Set AuditLog='Y'")
        AldeBexUi.Login()
        Dim frmImport As AldeBex.Tag_Import = AldeBexUi.OpenMenu("Tag_Import")
        ' Column 12 of the Tag_Mapping sheet carries the colour of ControlId 2, the data row's tag
        ' control.
        Dim dtErrors As DataTable = RoundTrip(frmImport, "TM", "Tag_Mapping", 12, "Blue")
        ' The import, unlike the export, writes one successful-import audit entry.
        Assert.Equal(1, AldeBexUi.Query("Select * From Log_Audit Where NewValue Like '%Import Data Successfully'").Rows.Count)
        ' Projecting ImportError and asserting Empty passes only when the error grid has no rows
        ' at all.
        Assert.Empty(dtErrors.Rows.Cast(Of DataRow).Select(Function(r) r("ImportError")))
        ' The seeded row had no UnitId, so the row read back must have been written by the import
        ' with unit 1.
        Assert.Equal("Blue", AldeBexUi.Query("Select ControlColor From Reports_Tables_Cells_Controls_Tags Where ControlId=2 And UnitId=1").Rows(0)(0))
        ' SSL exports the summary table's control, ControlId 3, through the same Tag_Mapping sheet
        ' layout.
        dtErrors = RoundTrip(frmImport, "SSL", "Tag_Mapping", 12, "Green")
        Assert.Empty(dtErrors.Rows.Cast(Of DataRow).Select(Function(r) r("ImportError")))
        Assert.Equal("Green", AldeBexUi.Query("Select ControlColor From Reports_Tables_Cells_Controls_Tags Where ControlId=3").Rows(0)(0))
        ' In Graph_Settings, column 8 carries the graph title of ControlId 4.
        dtErrors = RoundTrip(frmImport, "GS", "Graph_Settings", 8, "Reactor trend")
        Assert.Empty(dtErrors.Rows.Cast(Of DataRow).Select(Function(r) r("ImportError")))
        Assert.Equal("Reactor trend", AldeBexUi.Query("Select GraphTitle From Reports_Tables_Cells_Controls_Tags Where ControlId=4 And UnitId=1").Rows(0)(0))
        ' Column 18 set to a path absent from Tag_Configuration yields exactly one error row,
        ' "Invalid Tag Path".
        dtErrors = RoundTrip(frmImport, "GS", "Graph_Settings", 18, "XX999")
        Assert.Equal("Invalid Tag Path", dtErrors.Rows.Cast(Of DataRow).Single()("ImportError"))
        ' In Graph_Tag_Mapping, column 10 carries the series colour of the graph's single series.
        dtErrors = RoundTrip(frmImport, "GTM", "Graph_Tag_Mapping", 10, "Blue")
        Assert.Empty(dtErrors.Rows.Cast(Of DataRow).Select(Function(r) r("ImportError")))
        Assert.Equal("Blue", AldeBexUi.Query("Select Series_Color From Reports_Tables_Cells_Controls_Tags_Graph").Rows(0)(0))
        frmImport.Close()
    End Sub

    <Fact>
    Public Sub NPOIExcel_KeepsEachColumnsFormatAndReadsTheCellsAfterAGap()
        ' A fresh GUID name in the temp folder keeps this test's workbook apart from any other
        ' file.
        Dim strFile As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xlsx")
        Dim dtData As New DataTable
        dtData.Columns.Add("Amount", GetType(Decimal))
        dtData.Columns.Add("Taken", GetType(DateTime))
        dtData.Columns.Add("Note", GetType(String))
        dtData.Rows.Add(12.5D, New DateTime(2026, 12, 1), "ok")
        Dim objExcel As New ZalnoLix.clsNPOI_Excel()
        ' The Nothing arguments are passed straight through.
        objExcel.WriteExcelWithNPOI(strFile, "Data", dtData, Nothing, Nothing)
        Dim objBook As NPOI.XSSF.UserModel.XSSFWorkbook
        Using objStream As New FileStream(strFile, FileMode.Open)
            objBook = New NPOI.XSSF.UserModel.XSSFWorkbook(objStream)
        End Using
        Dim objRow = objBook.GetSheet("Data").GetRow(1)
        ' Each column's type sets its data row's number format: Decimal gets "0.00", DateTime gets
        ' "d-mmm-yy".
        Assert.Equal("0.00", objRow.GetCell(0).CellStyle.GetDataFormatString())
        Assert.Equal("d-mmm-yy", objRow.GetCell(1).CellStyle.GetDataFormatString())
        ' The date left empty: its cell is gone, the note after it stays.
        objRow.RemoveCell(objRow.GetCell(1))
        Using objStream As New FileStream(strFile, FileMode.Create)
            objBook.Write(objStream)
        End Using
        ' Reading back with one cell removed checks that the note is read from column 2, not
        ' shifted into the gap.
        Dim dtRead As DataTable = objExcel.GetDataTableFromExcel(strFile, "Data")
        Assert.Equal(1, dtRead.Rows.Count)
        Assert.Equal("ok", dtRead.Rows(0)(2).ToString())
        ' The temporary workbook is deleted only once every check has passed.
        File.Delete(strFile)
    End Sub
End Class
