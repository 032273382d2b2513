Imports System.IO
Imports System.Windows.Forms
Imports ZalnoLix.modStructures

''' <summary>The report designer (Report_Config and its overlays) from the menu.</summary>
<Collection("AldeBex")>
Public Class DesignerReportTests

    ''' <summary>
    ''' A plant database with one column per tag saved in Other_Config as an SQL LITE source;
    ''' its two tags ticked and added in Tag_Config. Leaves the user logged in.
    ''' </summary>
    Private Shared Sub PrepareTags()
        ' Prepare runs first so that strDBPath and the config database are in place before the
        ' copy.
        AldeBexUi.Prepare()
        Dim strSource As String = ZalnoLix.modDeclaration.strDBPath & "Plant.db"
        ' File.Copy without overwrite throws IOException if Plant.db already exists. The copy
        ' gives a SQLite file into which ProcessLog is added.
        File.Copy(ZalnoLix.modDeclaration.strDBPath & "Config_DB.db", strSource)
        ' Two rows one minute apart. The render tests look for these values in two-decimal form,
        ' so 21.5 appears as "21.50" and 1.5 as "1.50".
        ZalnoLix.modSQLite.UpdateSQLLiteTabelQuery("CREATE TABLE ProcessLog (LogDateTime TEXT, TT101 REAL, PT102 REAL); " &
            "INSERT INTO ProcessLog VALUES ('2024-01-05 10:00:00', 21.5, 1.25), ('2024-01-05 10:01:00', 22.75, 1.5)", strSource, False)
        AldeBexUi.Login()
        Dim frmOther As AldeBex.Other_Config = AldeBexUi.OpenMenu("Other_Config")
        frmOther.cmbSourceType.SelectedItem = "SQL LITE"
        frmOther.txtSourceAlias.Text = "Plant"
        frmOther.txtSourcePath.Text = strSource
        frmOther.txtSourceDatatable.Text = "ProcessLog"
        ' The source is saved with the form's toolbar Save button, which the new source needs
        ' before Tag_Config can list it by its alias.
        AldeBexUi.ToolBar(frmOther).cmdSave.PerformClick()
        frmOther.Close()
        Dim frmTags As AldeBex.Tag_Config = AldeBexUi.OpenMenu("Tag_Config")
        AldeBexUi.Pump()
        ' FindStringExact returns -1 when no item is "Plant", and that index clears the selection.
        frmTags.cmbSourceType.SelectedIndex = frmTags.cmbSourceType.FindStringExact("Plant")
        frmTags.cmbReportType.SelectedValue = "DL"
        frmTags.cmdPopulateTags.PerformClick()
        AldeBexUi.Pump()
        ' The children of the first tree root are the columns of ProcessLog. Every column except
        ' the LogDateTime timestamp is ticked, so only TT101 and PT102 are added as tags.
        For Each tnTag As TreeNode In frmTags.trvSource.Nodes(0).Nodes
            tnTag.Checked = tnTag.Text <> "LogDateTime"
        Next
        frmTags.cmdAddTags.PerformClick()
        AldeBexUi.Pump()
        frmTags.Close()
    End Sub

    Private Shared Function OpenDesigner() As AldeBex.Report_Config
        ' The menu key is "ReportConfig", not the form name Report_Config.
        Dim frmConfig As AldeBex.Report_Config = AldeBexUi.OpenMenu("ReportConfig")
        AldeBexUi.Pump()
        Return frmConfig
    End Function

    ''' <summary>A data table: the header row holds two labels, the data row the two tags.</summary>
    Private Shared Function DesignPlantLog(ByVal frmConfig As AldeBex.Report_Config) As Long
        ' NewReport returns the new ReportId, which callers pass to DesignerRender.Render.
        Dim lngReportId As Long = DesignerDesign.NewReport(frmConfig, "DL", "Plant Log")
        ' Tab 4 is the data section. The "2" sets the columns and the "1" the header rows, and a
        ' data table adds one data row below its header rows, so this table is 2 rows by 2
        ' columns.
        Dim tblData As TableLayoutPanel = DesignerDesign.AddTable(frmConfig, 4, frmConfig.cmdDataTable, "2", "1")
        DesignerDesign.AddControl(frmConfig, tblData, 0, 0, Control_Type.TextLabel, "Temperature")
        DesignerDesign.AddControl(frmConfig, tblData, 0, 1, Control_Type.TextLabel, "Pressure")
        ' AddControl returns the new control's id, and SetTag binds that control to the tag path.
        DesignerDesign.SetTag(frmConfig, DesignerDesign.AddControl(frmConfig, tblData, 1, 0, Control_Type.TagId, ""), "TT101")
        DesignerDesign.SetTag(frmConfig, DesignerDesign.AddControl(frmConfig, tblData, 1, 1, Control_Type.TagId, ""), "PT102")
        Return lngReportId
    End Function

    <Fact>
    Public Sub ReportConfig_DesignedDataTableIsTheReportTheEngineRenders()
        PrepareTags()
        Dim frmConfig As AldeBex.Report_Config = OpenDesigner()
        Dim lngReportId As Long = DesignPlantLog(frmConfig)

        ' The range runs from the first to the last timestamp in ProcessLog, so both logged rows
        ' fall inside it.
        Dim objReader As New iTextSharp.text.pdf.PdfReader(DesignerRender.Render(lngReportId, "2024-01-05 10:00:00", "2024-01-05 10:01:00", "PDF"))
        ' Page 1's raw content stream is decoded as ASCII.
        Dim strPage As String = Text.Encoding.ASCII.GetString(objReader.GetPageContent(1))
        For Each strText As String In {"Temperature", "Pressure", "21.50", "22.75", "1.25", "1.50"}
            ' Text drawn on a PDF page is written as a literal string operand in parentheses, so
            ' each expected value is wrapped in "(" and ")". The check assumes the strings are not
            ' hex-encoded.
            Assert.Contains("(" & strText & ")", strPage)
        Next
        frmConfig.Close()
    End Sub

    <Fact>
    Public Sub GraphSettings_SavesTheChartAndItsSeriesAsTheyAreReadBack()
        PrepareTags()
        Dim frmConfig As AldeBex.Report_Config = OpenDesigner()
        DesignerDesign.NewReport(frmConfig, "DL", "Trend")
        ' A standard 1×1 table on tab 4, so its only cell holds the graph control.
        Dim tblStd As TableLayoutPanel = DesignerDesign.AddTable(frmConfig, 4, frmConfig.cmdTable, "1", "1")
        Dim lngControlId As Long = DesignerDesign.AddControl(frmConfig, tblStd, 0, 0, Control_Type.Graph, "")
        ' The graph control is right-clicked by its ControlId, which opens the context menu that
        ' holds "Graph Settings".
        DesignerDesign.RightClickControl(frmConfig, lngControlId)
        DesignerDesign.MenuItem(frmConfig, "Graph Settings").PerformClick()
        AldeBexUi.Pump()
        ' The settings overlay is searched for among the form's direct child controls; First
        ' throws if none is there.
        Dim ucGraph As AldeBex.uc_Graph = frmConfig.Controls.OfType(Of AldeBex.uc_Graph).First
        ' Index 0 is stored as GraphType "L", as the first assertion below checks.
        ucGraph.cmbGraphType.SelectedIndex = 0
        ucGraph.txtGraphTitle.Text = "Reactor trend"
        ucGraph.txtAxis_X_Title.Text = "Time"
        ucGraph.txtAxis_Y_P_Title.Text = "Temperature"
        ucGraph.optAxis_Y_S_Limit_Display_Yes.Checked = True
        ucGraph.txtAxis_Y_S_Title.Text = "Pressure"
        ucGraph.txtAxis_Y_S_Lower_Limt.Text = "0"
        ucGraph.txtAxis_Y_S_Upper_Limt.Text = "10"
        ucGraph.tbGraph.SelectedTab = ucGraph.tpGraphTags
        ' FindString matches on a prefix, so the tag item only has to begin with TT101.
        ucGraph.cmbTag.SelectedIndex = ucGraph.cmbTag.FindString("TT101")
        ucGraph.txtSeries_Title.Text = "TT101"
        ucGraph.cmbSeries_Color.SelectedIndex = ucGraph.cmbSeries_Color.FindStringExact("Red")
        ucGraph.cmbSeries_Axsis.SelectedIndex = ucGraph.cmbSeries_Axsis.FindStringExact("P")
        ' cmdAddTags puts the series in the grid. btnSave then writes the chart and the series in
        ' one step.
        ucGraph.cmdAddTags.PerformClick()
        ucGraph.btnSave.PerformClick()
        AldeBexUi.Pump()
        DesignerUi.AssertMessage("RECORD UPDATED SUCESSFULLY")

        ' Single requires exactly one control-tag row for the graph control. The chart's settings
        ' are stored on that row.
        Dim drGraph As DataRow = AldeBexUi.Query("Select * From Reports_Tables_Cells_Controls_Tags Where ControlId=" & lngControlId).Rows.Cast(Of DataRow).Single
        Assert.Equal({"L", "Time", "Temperature", "0"}, {drGraph("GraphType"), drGraph("Axis_X_Title"), drGraph("Axis_Y_P_Title"), drGraph("ProductId").ToString})
        Assert.Equal({"0", "10"}, {drGraph("Axis_Y_S_Lower_Limt").ToString, drGraph("Axis_Y_S_Upper_Limt").ToString}) ' a secondary limit of zero is a limit
        ' Series rows are keyed by the chart row's ControlTagId, not by ControlId.
        Dim drSeries As DataRow = AldeBexUi.Query("Select * From Reports_Tables_Cells_Controls_Tags_Graph Where ControlTagId=" & drGraph("ControlTagId")).Rows(0)
        Assert.Equal({"TT101", "Red", "P"}, {drSeries("Series_Title"), drSeries("Series_Color"), drSeries("Series_Axsis")})
        ucGraph.cmdClose.PerformClick()
        ' The menu item is clicked again without a new right-click, and ucGraph is the instance
        ' found earlier, so these checks assume reopening reuses the overlay and reloads its
        ' fields from the database.
        DesignerDesign.MenuItem(frmConfig, "Graph Settings").PerformClick()
        AldeBexUi.Pump()
        Assert.Equal("Reactor trend", ucGraph.txtGraphTitle.Text)
        Assert.Equal(1, ucGraph.grdGraphReportsTags.Rows.Count)
        frmConfig.Close()
    End Sub

    <Fact>
    Public Sub WhereCondition_IsSavedForTheTableAndShownAgain()
        PrepareTags()
        Dim frmConfig As AldeBex.Report_Config = OpenDesigner()
        DesignPlantLog(frmConfig)
        ' AllControls looks through nested controls; Single requires the data section to hold
        ' exactly one table.
        Dim tblData As TableLayoutPanel = DesignerUi.AllControls(frmConfig.flpDS).OfType(Of TableLayoutPanel).Single
        DesignerDesign.RightClick(frmConfig, tblData, 0, 0)
        DesignerDesign.MenuItem(frmConfig, "Where Condition Setting").PerformClick()
        AldeBexUi.Pump()
        Dim ucWhere As AldeBex.uc_WhereClause = frmConfig.Controls.OfType(Of AldeBex.uc_WhereClause).First
        ' The rule "TT101 > 22" is entered as the first of the numbered field, condition and value
        ' slots.
        ucWhere.cmbField1.SelectedIndex = ucWhere.cmbField1.FindStringExact("TT101")
        ucWhere.cmbCondition1.SelectedIndex = ucWhere.cmbCondition1.FindStringExact(">")
        ucWhere.txtWhereFieldValue1.Text = "22"
        ucWhere.btnSave.PerformClick()
        AldeBexUi.Pump()
        DesignerUi.AssertMessage("WHERE CONDITION UPDATED SUCESSFULLY")
        ' The query has no filter and reads the first table row in the database, which here is the
        ' one table designed above.
        Dim drTable As DataRow = AldeBexUi.Query("Select * From Reports_Tables").Rows(0)
        Assert.Equal({"TT101", ">", "22"}, {drTable("WhereField1"), drTable("WhereCondition1"), drTable("WhereFilter1")})
        ucWhere.cmdClose.PerformClick()
        DesignerDesign.MenuItem(frmConfig, "Where Condition Setting").PerformClick()
        AldeBexUi.Pump()
        ' The value is read back from the same overlay instance after reopening, so it shows what
        ' was reloaded.
        Assert.Equal("22", ucWhere.txtWhereFieldValue1.Text)
        frmConfig.Close()
    End Sub

    Private Shared Sub PressKeys(ByVal frmConfig As AldeBex.Report_Config, ByVal keyData As Keys)
        ' Keys.Control Or Keys.R packs the modifier and the key into one value, as the form's
        ' KeyDown handler receives them.
        DesignerUi.Raise(frmConfig, "Report_Config_KeyDown", New KeyEventArgs(keyData))
    End Sub

    Private Shared Function CellOf(ByVal strText As String) As String
        ' The joins tie the control-tag row to its control and that control to its cell. Rows(0)
        ' throws when no control has this text, and when several have it the first row returned
        ' wins.
        Dim drCell As DataRow = AldeBexUi.Query("Select RowNo, ColumnNo From Reports_Tables_Cells C Inner Join Reports_Tables_Cells_Controls_Tags T On T.ReportId=C.ReportId Inner Join Reports_Tables_Cells_Controls RC On RC.ControlId=T.ControlId And RC.CellId=C.CellId Where ControlText='" & strText & "'").Rows(0)
        ' The cell is given as "row,column", for example "0,0".
        Return drCell("RowNo") & "," & drCell("ColumnNo")
    End Function

    <Fact>
    Public Sub RowsColumnsAndTables_AreMovedAndDeleted()
        PrepareTags()
        Dim frmConfig As AldeBex.Report_Config = OpenDesigner()
        DesignerDesign.NewReport(frmConfig, "DL", "Layout")
        Dim tblStd As TableLayoutPanel = DesignerDesign.AddTable(frmConfig, 4, frmConfig.cmdTable, "2", "2")
        ' A 2×2 grid laid out as A B on row 0 and C D on row 1.
        For Each objCell In {New With {.Row = 0, .Col = 0, .Text = "A"}, New With {.Row = 0, .Col = 1, .Text = "B"}, New With {.Row = 1, .Col = 0, .Text = "C"}, New With {.Row = 1, .Col = 1, .Text = "D"}}
            DesignerDesign.AddControl(frmConfig, tblStd, objCell.Row, objCell.Col, Control_Type.TextLabel, objCell.Text)
        Next
        ' A double-click selects the table; Ctrl+R moves row 2 to the top, Ctrl+L column 2 to the left.
        frmConfig.GetType.GetMethod("tblLayout_MouseDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frmConfig, {tblStd, New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)})
        ' The double-click leaves a move overlay on the form, and the key presses below use it.
        Dim ucMove As AldeBex.ucMoveRowCol = frmConfig.Controls.OfType(Of AldeBex.ucMoveRowCol).First
        For Each keyMove As Keys In {Keys.Control Or Keys.R, Keys.Control Or Keys.L}
            PressKeys(frmConfig, keyMove)
            ' Each pass moves position 1 to position 0. Ctrl+R turns A B / C D into C D / A B,
            ' then Ctrl+L turns that into D C / B A.
            ucMove.cmbCurrentPosition.SelectedIndex = 1
            ucMove.cmbNewPosition.SelectedIndex = 0
            ucMove.cmdUpdate.PerformClick()
            AldeBexUi.Pump()
            ' The table panel is looked up again in flpDS and selected again rather than reusing
            ' tblStd, so the next key press acts on the panel now shown.
            frmConfig.GetType.GetMethod("tblLayout_MouseDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frmConfig, {DesignerUi.AllControls(frmConfig.flpDS).OfType(Of TableLayoutPanel).Single, New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)})
        Next
        ' D ends in the top-left cell and A in the bottom-right, as traced above.
        Assert.Equal({"0,0", "1,1"}, {CellOf("D"), CellOf("A")})

        ' Delete Column and Delete Row from the right-click menu of a cell.
        tblStd = DesignerUi.AllControls(frmConfig.flpDS).OfType(Of TableLayoutPanel).Single
        ' Column 0 is deleted first, leaving C / A, then row 0, leaving only A. The panel is
        ' looked up again after each deletion.
        For Each strDelete As String In {"Delete Column", "Delete Row"}
            DesignerDesign.RightClick(frmConfig, tblStd, 0, 0)
            DesignerDesign.MenuItem(frmConfig, strDelete).PerformClick()
            AldeBexUi.Pump()
            tblStd = DesignerUi.AllControls(frmConfig.flpDS).OfType(Of TableLayoutPanel).Single
        Next
        Dim drTable As DataRow = AldeBexUi.Query("Select * From Reports_Tables").Rows(0)
        ' TableRows and TableCols are converted to text because their stored type is not fixed
        ' here.
        Assert.Equal({"1", "1"}, {drTable("TableRows").ToString, drTable("TableCols").ToString})
        Assert.Equal("A", AldeBexUi.Query("Select ControlText From Reports_Tables_Cells_Controls_Tags").Rows.Cast(Of DataRow).Single()(0))
        ' The controls of deleted cells are removed from the database along with their tag rows,
        ' so exactly one control remains.
        Assert.Equal(1, AldeBexUi.Query("Select * From Reports_Tables_Cells_Controls").Rows.Count)

        ' Ctrl+M moves the selected table to the Report Header; Del deletes it there.
        frmConfig.GetType.GetMethod("tblLayout_MouseDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frmConfig, {tblStd, New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)})
        PressKeys(frmConfig, Keys.Control Or Keys.M)
        Dim ucSection As AldeBex.ucReportSection = frmConfig.Controls.OfType(Of AldeBex.ucReportSection).First
        ' "RH" is the Report Header value of the section list.
        ucSection.cmbReportSection.SelectedValue = "RH"
        ucSection.cmdTable.PerformClick()
        AldeBexUi.Pump()
        Assert.Equal("RH", AldeBexUi.Query("Select ReportSection From Reports_Tables").Rows(0)(0))
        ' After the move the table is looked up in flpRH, since flpDS no longer holds it.
        frmConfig.GetType.GetMethod("tblLayout_MouseDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frmConfig, {DesignerUi.AllControls(frmConfig.flpRH).OfType(Of TableLayoutPanel).Single, New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)})
        PressKeys(frmConfig, Keys.Delete)
        ' The two counts are added, so the check passes only when the cells and the table row are
        ' both gone.
        Assert.Equal(0, AldeBexUi.Query("Select * From Reports_Tables_Cells").Rows.Count + AldeBexUi.Query("Select * From Reports_Tables").Rows.Count)
        frmConfig.Close()
    End Sub

    <Fact>
    Public Sub CopySection_CopiesTheDataSectionOfAnotherReport()
        PrepareTags()
        Dim frmConfig As AldeBex.Report_Config = OpenDesigner()
        DesignPlantLog(frmConfig)
        ' The copy is created last, so it is the report open in the designer when the section is
        ' copied.
        Dim lngCopyId As Long = DesignerDesign.NewReport(frmConfig, "DL", "Plant Log Copy")
        frmConfig.tbReport.SelectedIndex = 4
        ' The hover handler is called through reflection because it fills the copy menu's
        ' drop-down with the reports that can be copied.
        frmConfig.GetType.GetMethod("mnuDataLogReport_MouseHover", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frmConfig, {frmConfig.mnuCopyDataLogReport, EventArgs.Empty})
        ' Single requires exactly one drop-down item named "Plant Log".
        frmConfig.mnuCopyDataLogReport.DropDownItems.Cast(Of ToolStripItem).Single(Function(i) i.Text = "Plant Log").PerformClick()
        AldeBexUi.Pump()
        DesignerUi.AssertMessage("SECTION COPIED SUCESSFULLY.")
        ' Four labels, matching the four controls DesignPlantLog placed in its table.
        Assert.Equal(4, DesignerUi.AllControls(frmConfig.flpDS).OfType(Of Label).Count)

        Dim objReader As New iTextSharp.text.pdf.PdfReader(DesignerRender.Render(lngCopyId, "2024-01-05 10:00:00", "2024-01-05 10:01:00", "PDF"))
        ' 22.75 only appears if the copied tag controls stay bound to TT101.
        Assert.Contains("(22.75)", Text.Encoding.ASCII.GetString(objReader.GetPageContent(1)))
        frmConfig.Close()
    End Sub

    <Fact>
    Public Sub SectionAlignment_TogglesTheFlowOfTheSection()
        ' This test adds no tags, so it needs only a prepared database and a login, not
        ' PrepareTags.
        AldeBexUi.Prepare()
        AldeBexUi.Login()
        Dim frmConfig As AldeBex.Report_Config = OpenDesigner()
        Dim lngReportId As Long = DesignerDesign.NewReport(frmConfig, "DL", "Flow")
        ' Tab 3 is the Report Header when the application type is Development_Tool.
        frmConfig.tbReport.SelectedIndex = 3
        frmConfig.mnuHorizontal.PerformClick()
        AldeBexUi.Pump()
        Assert.Equal("H", AldeBexUi.Query("Select RHControlFlow From Reports Where ReportId=" & lngReportId).Rows(0)(0))
        ' The stored "H" and the panel's LeftToRight flow are checked together, so both the
        ' database and the open designer must change.
        Assert.Equal(FlowDirection.LeftToRight, frmConfig.flpRH.FlowDirection)
        frmConfig.Close()
        ' Application type 2 drops the three page header tabs, so its first tab is the Report Header.
        AldeBex.modFunctions.intApplicationType = AldeBex.modDeclaration.enmApplicationType.Web_Report_Applicaiton
        ' Finally restores Development_Tool even when an assertion fails, so later tests in the
        ' collection do not open the designer with the page header tabs dropped.
        Try
            frmConfig = OpenDesigner()
            lngReportId = DesignerDesign.NewReport(frmConfig, "DL", "Web Flow")
            frmConfig.tbReport.SelectedIndex = 0
            frmConfig.mnuHorizontal.PerformClick()
            AldeBexUi.Pump()
            Assert.Equal("H", AldeBexUi.Query("Select RHControlFlow From Reports Where ReportId=" & lngReportId).Rows(0)(0))
            frmConfig.Close()
        Finally
            AldeBex.modFunctions.intApplicationType = AldeBex.modDeclaration.enmApplicationType.Development_Tool
        End Try
    End Sub

    <Fact>
    Public Sub TableButtons_AddATableOfEachTypeWithItsRows()
        AldeBexUi.Prepare()
        AldeBexUi.Login()
        Dim frmConfig As AldeBex.Report_Config = OpenDesigner()
        DesignerDesign.NewReport(frmConfig, "DL", "Types")
        ' Columns first, then the rows each type asks for (data: header rows, summary: header and summary rows, split: sections).
        Dim tblStd As TableLayoutPanel = DesignerDesign.AddTable(frmConfig, 3, frmConfig.cmdTable, "3", "2")
        DesignerDesign.AddTable(frmConfig, 4, frmConfig.cmdDataTable, "3", "2")
        DesignerDesign.AddTable(frmConfig, 4, frmConfig.cmdSummaryTable, "3", "1", "2")
        DesignerDesign.AddTable(frmConfig, 4, frmConfig.cmdMKTTable, "3")
        DesignerDesign.AddTable(frmConfig, 4, frmConfig.cmdSplitTable, "3", "2")
        DesignerDesign.AddTable(frmConfig, 4, frmConfig.cmdPivotDate, "3")
        Dim tblEvent As TableLayoutPanel = DesignerDesign.AddTable(frmConfig, 4, frmConfig.cmdEventTable, "3")
        ' SQLite's || joins the fields into "type section rowsxcols summaryrows". Rows come before
        ' columns here even though AddTable takes columns first. TableId order is the order in
        ' which the tables were added.
        Dim strTables As String() = AldeBexUi.Query("Select TableType || ' ' || ReportSection || ' ' || TableRows || 'x' || TableCols || ' ' || SummaryTableRows From Reports_Tables Order By TableId").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString).ToArray
        ' The row counts follow from the settings given: data "2" gives 2+1=3, summary "1","2"
        ' gives 1+2+1=4 with 2 summary rows, and pivot gives a single row.
        Assert.Equal({"STD RH 2x3 0", "DAT DS 3x3 0", "SUT DS 4x3 2", "MKT DS 2x3 0", "SPT DS 4x3 0", "DPT DS 1x3 0", "EVT DS 2x3 0"}, strTables)
        DesignerDesign.RightClick(frmConfig, tblEvent, 0, 0)
        ' The menu item's name is built from the table name: a table named tbl_X has an item named
        ' whr_X.
        Assert.Equal("whr_" & tblEvent.Name.Replace("tbl_", ""), DesignerDesign.MenuItem(frmConfig, "Where Condition For Event_Start_Time").Name)
        ' Rows raised in Table Settings, closed without OK: a control added then still lays out every row.
        frmConfig.tbReport.SelectedIndex = 3
        DesignerDesign.RightClick(frmConfig, tblStd, 0, 0)
        DesignerUi.Answer(Sub(frmProps)
                              ' SelectedObject is typed Object, so RowCount += 2 is resolved by
                              ' late binding at run time. The dialog is then closed without OK.
                              DesignerUi.AllControls(frmProps).OfType(Of PropertyGrid).First.SelectedObject.RowCount += 2
                              frmProps.Close()
                          End Sub)
        frmConfig.mnuTable.PerformClick()
        DesignerDesign.AddControl(frmConfig, tblStd, 0, 0, Control_Type.TextLabel, "Title")
        ' Every row needs its own RowStyle; the counts would differ if the rows were raised
        ' without styles being added.
        Assert.Equal(tblStd.RowCount, tblStd.RowStyles.Count)
        frmConfig.Close()
    End Sub

    <Fact>
    Public Sub PreviewTab_ShowsTheLayoutPdfOfTheDesignedReport()
        PrepareTags()
        Dim frmConfig As AldeBex.Report_Config = OpenDesigner()
        DesignPlantLog(frmConfig)
        ' pdfPath is cleared, so the message and the file checked below come from this preview and
        ' not from an earlier run.
        ZalnoLix.modDeclaration.pdfPath = String.Empty
        ' Tab 7 is the preview, and selecting it starts bgPreviewReport.
        frmConfig.tbReport.SelectedIndex = 7
        ' The wait returns once the worker is idle, within the limit of 30 passed to WaitFor.
        AldeBexUi.WaitFor(Function() Not frmConfig.bgPreviewReport.IsBusy, 30)
        AldeBexUi.Pump()
        DesignerUi.AssertMessage("REPORT PREVIEW SAVED AS " & ZalnoLix.modDeclaration.pdfPath)
        Dim objReader As New iTextSharp.text.pdf.PdfReader(ZalnoLix.modDeclaration.pdfPath)
        Dim strPage As String = Text.Encoding.ASCII.GetString(objReader.GetPageContent(1))
        ' The layout preview shows the text "Tag Val" in the tag cells, not logged values.
        For Each strText As String In {"Temperature", "Pressure", "Tag Val"}
            Assert.Contains("(" & strText & ")", strPage)
        Next
        frmConfig.Close()
    End Sub

    <Fact>
    Public Sub FormulaForm_ReplacesTheTagTextAboveALimitInTheRenderedReport()
        PrepareTags()
        Dim frmConfig As AldeBex.Report_Config = OpenDesigner()
        Dim lngReportId As Long = DesignPlantLog(frmConfig)
        ' The TT101 control is found through its tag path, not through its cell.
        Dim lngControlId As Long = AldeBexUi.Query("Select ControlId From Reports_Tables_Cells_Controls_Tags T Inner Join Tag_Configuration C On C.TagConfigId=T.TagConfigId Where TagPath='TT101'").Rows(0)(0)
        DesignerDesign.RightClickControl(frmConfig, lngControlId)
        DesignerDesign.MenuItem(frmConfig, "Update Settings").PerformClick()
        AldeBexUi.Pump()
        Dim ucTag As AldeBex.ucTagConfig = frmConfig.Controls.OfType(Of AldeBex.ucTagConfig).First
        ' Answer registers the handler before cmdReplceText opens Formula_Form, so the handler
        ' fills in the form while it is shown.
        DesignerUi.Answer(Sub(frmFormula)
                              Dim frmForm As AldeBex.Formula_Form = frmFormula
                              AldeBexUi.Pump()
                              frmForm.cmbField.SelectedIndex = frmForm.cmbField.FindString("TT101")
                              frmForm.cmbCondition.SelectedIndex = frmForm.cmbCondition.FindStringExact(">")
                              frmForm.txtTagValue.Text = "22"
                              frmForm.txtNewTagValue.Text = "HIGH"
                              frmForm.cmdAddFormula.PerformClick()
                              ' A second rule without a font and a third with one: each row keeps its own slot.
                              frmForm.txtTagValue.Text = "500" : frmForm.txtNewTagValue.Text = "X"
                              frmForm.cmdAddFormula.PerformClick()
                              frmForm.txtTagValue.Text = "1000" : frmForm.txtFonts.Text = "Arial, 9pt"
                              frmForm.cmdAddFormula.PerformClick()
                              frmForm.cmdSave.PerformClick()
                          End Sub)
        ucTag.cmdReplceText.PerformClick()
        AldeBexUi.Pump()
        ucTag.cmdSave.PerformClick()
        AldeBexUi.Pump()
        Assert.StartsWith("^TT101", AldeBexUi.Query("Select ReplaceTextCondition From Reports_Tables_Cells_Controls_Tags Where ControlId=" & lngControlId).Rows(0)(0).ToString)
        ' ReplaceFontCondition is split on "|" and entry 2 is taken; the two rules without a font
        ' still take entries 0 and 1.
        Assert.Contains("^1000^,^Arial, 9pt^", AldeBexUi.Query("Select ReplaceFontCondition From Reports_Tables_Cells_Controls_Tags Where ControlId=" & lngControlId).Rows(0)(0).ToString.Split("|"c)(2))

        Dim objReader As New iTextSharp.text.pdf.PdfReader(DesignerRender.Render(lngReportId, "2024-01-05 10:00:00", "2024-01-05 10:01:00", "PDF"))
        Dim strPage As String = Text.Encoding.ASCII.GetString(objReader.GetPageContent(1))
        ' 21.50 is not above 22 and stays. 22.75 is above 22 but below 500, so the first rule
        ' replaces it with HIGH.
        Assert.Contains("(21.50)", strPage)
        Assert.Contains("(HIGH)", strPage)
        Assert.DoesNotContain("(22.75)", strPage)
        frmConfig.Close()
    End Sub
End Class
