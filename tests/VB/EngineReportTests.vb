Imports System.IO
Imports ZalnoLix

' The engine keeps its state in shared modules (modDeclaration, modStructures), so tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A report defined in a copy of the shipped Config_DB: one DS data table whose header row holds two labels
''' and whose data row holds two tags of an SQLite source, loaded the way Report_Schedule loads it.
''' </summary>
Public Class EngineReportTests
    Inherits EngineConfigCopy

    ''' <summary>
    ''' A report definition is built in the Config_DB copy through Insert, which fails the test with
    ''' the SQLite error whenever an insert returns id 0. DefineReport writes a source and its data,
    ''' the report, one table and its cells, controls and tags. It then loads into modDeclaration
    ''' the DataTables Report_Schedule loads and fills the single ReportFormDataTable row. Tests may
    ''' edit those in-memory tables before CreateReport reads them. Output is checked by decoding
    ''' the first PDF page's content stream and searching for text in parentheses, or by reading the
    ''' XLSX cells.
    ''' </summary>
    Private Shared Function Insert(strQuery As String) As Long
        Dim lngId As Long = modSQLite.InsertSQLLiteRecordQuery(strQuery, modDeclaration.strConfigDBName, False)
        Assert.True(lngId <> 0, modDeclaration.strSQlError & " " & strQuery)
        Return lngId
    End Function

    Private Function DefineReport(strOutput As String, Optional strSourceInsert As String = Nothing, Optional strTable As String = "'DAT', 2, 2, NULL, 0, 1", Optional objCells As Object()() = Nothing) As Long
        TestHome.Prepare()
        ' The plant's data source: an SQLite file with one column per tag.
        Dim strSource As String = Path.Combine(strDir, "Plant.db")
        ' Copying Config_DB gives a valid SQLite file; ProcessLog then holds one column per tag
        ' and two rows one minute apart.
        File.Copy(Path.Combine(strDir, "Config_DB.db"), strSource)
        modSQLite.UpdateSQLLiteTabelQuery("CREATE TABLE ProcessLog (LogDateTime TEXT, TT101 REAL, PT102 REAL); " &
            "INSERT INTO ProcessLog VALUES ('2024-01-05 10:00:00', 21.5, 1.25), ('2024-01-05 10:01:00', 22.75, 1.5)", strSource, False)

        ' A caller's strSourceInsert replaces the default SQL LITE source, and every tag row is
        ' tied to whichever id it returns.
        Dim lngSourceId As Long = Insert(If(strSourceInsert, "INSERT INTO Source_Config (SourceType, SourceAlias, SourceServer, DataTable) VALUES ('SQL LITE', 'Plant', '" & strSource & "', 'ProcessLog')"))
        ' strOutput goes to ReportOutput; the tests pass "PDF" or "XLS".
        Dim lngReportId As Long = Insert("INSERT INTO Reports (ReportName, ReportAlias, ReportCode, ReportType, PageMarigns, PageSize, ReportOutput) VALUES ('Plant Log', 'Plant Log', 'PL-1', 'DL', '20,20,20,20', 'A4', '" & strOutput & "')")
        ' strTable: TableType, TableRows, TableCols, SummarySectionDisplay, SummaryTableRows, PivotDateCols.
        Dim lngTableId As Long = Insert("INSERT INTO Reports_Tables (ReportId, TableNo, ReportSection, TableSrNo, TablePadding, TableAlignment, CustomFunction, TableType, TableRows, TableCols, SummarySectionDisplay, SummaryTableRows, PivotDateCols) VALUES (" & lngReportId & ", 1, 'DS', 1, '2', 1, '', " & strTable & ")")
        ' Each entry is row, column, control type, label text and tag path; by default row 0 holds
        ' two labels and row 1 two tag controls.
        For Each objCell As Object() In If(objCells, New Object()() {New Object() {0, 0, Control_Type.TextLabel, "Temperature", ""}, New Object() {0, 1, Control_Type.TextLabel, "Pressure", ""}, New Object() {1, 0, Control_Type.TagId, "", "TT101"}, New Object() {1, 1, Control_Type.TagId, "", "PT102"}})
            Dim lngCellId As Long = Insert("INSERT INTO Reports_Tables_Cells (TableId, ReportId, RowNo, RowSpan, ColumnNo, ColSpan, CellBgColor, CellBorder, CellAlignment, CellWidth, CellHeight, CellPadding, ControlAlignment, CellRotation) VALUES (" & lngTableId & ", " & lngReportId & ", " & objCell(0) & ", 0, " & objCell(1) & ", 0, 'White', 15, 32, 40, 0, '2,2,2,2', 32, 0)")
            Dim lngControlId As Long = Insert("INSERT INTO Reports_Tables_Cells_Controls (CellId, ReportId, ControlType) VALUES (" & lngCellId & ", " & lngReportId & ", " & objCell(2) & ")")
            Dim strTagConfigId As String = "NULL"
            ' A tag path creates a Tag_Configuration row using the path as name, path and TagId; a
            ' label keeps TagConfigId NULL.
            If objCell(4) <> "" Then strTagConfigId = Insert("INSERT INTO Tag_Configuration (SourceId, SourceType, TagName, TagPath, TagId) VALUES (" & lngSourceId & ", 'SQL LITE', '" & objCell(4) & "', '" & objCell(4) & "', '" & objCell(4) & "')").ToString
            ' The label text is spliced into the SQL unquoted, so entries must contain no single
            ' quote.
            Insert("INSERT INTO Reports_Tables_Cells_Controls_Tags (ControlId, ReportId, TagConfigId, TagType, ControlText, ControlColor, ControlFonts, ControlFormat, ControlDataPosition, ReplaceTextCondition, ReplaceFontCondition, ReplaceColorCondition) VALUES (" & lngControlId & ", " & lngReportId & ", " & strTagConfigId & ", 'N', '" & objCell(3) & "', '#000000', 'Arial, 9pt', '2', '0', '', '', '')")
        Next

        ' What Report_Schedule.GenerateReport and PopulateTagDataTable load before CreateReport.
        Dim strId As String = lngReportId.ToString
        modDeclaration.ApplicationSetup_DT = modSQLite.GetSQLiteDataTable("Select * from ApplicationSetup", modDeclaration.strConfigDBName, False)
        modDeclaration.Reports_DT = modSQLite.GetSQLiteDataTable("SELECT * FROM Reports where ReportId=" & strId, modDeclaration.strConfigDBName, False)
        modDeclaration.Reports_Tables_DT = modSQLite.GetSQLiteDataTable("SELECT * FROM Reports_Tables where ReportId=" & strId, modDeclaration.strConfigDBName, False)
        modDeclaration.Reports_Tables_Cells_DT = modSQLite.GetSQLiteDataTable("SELECT * FROM Reports_Tables_Cells where ReportId=" & strId, modDeclaration.strConfigDBName, False)
        modDeclaration.Reports_Tables_Cells_Controls_DT = modSQLite.GetSQLiteDataTable("SELECT * FROM Reports_Tables_Cells_Controls where ReportId=" & strId, modDeclaration.strConfigDBName, False)
        ' The left outer join keeps label controls, whose tag columns come back null.
        modDeclaration.Reports_Tables_Cells_Controls_Tags_DT = modSQLite.GetSQLiteDataTable("SELECT RTCCT.*,TC.TagName,TC.TagPath FROM Reports_Tables_Cells_Controls_Tags RTCCT Left Outer Join Tag_Configuration TC on TC.TagConfigId=RTCCT.TagConfigId where ReportId=" & strId, modDeclaration.strConfigDBName, False)
        modDeclaration.Reports_Tables_Cells_Controls_Graph_DT = modSQLite.GetSQLiteDataTable("SELECT * FROM Reports_Tables_Cells_Controls_Tags_Graph where ReportId=" & strId, modDeclaration.strConfigDBName, False)
        ' The inner joins keep only controls with a configured tag, each joined to its source
        ' settings (SC.*) and table settings (RT.*).
        modDeclaration.Reports_Tag_DataTable = modSQLite.GetSQLiteDataTable("SELECT RTCCT.ControlTagId,RTCCT.TagConfigId,RTCCT.UnitId,ControlType,TagPath,TagId,TagGroup,RTCCT.ControlText,SC.*,RT.*,RTC.RowNo,RTC.ColumnNo,RT.ReportSection,RT.SummaryTableRows,SummarySectionDisplay " &
            "FROM Reports_Tables_Cells_Controls_Tags RTCCT INNER JOIN Reports_Tables_Cells_Controls RTCC ON RTCCT.ControlId=RTCC.ControlId INNER JOIN Reports_Tables_Cells RTC ON RTCC.CellId = RTC.CellId " &
            "INNER JOIN Reports_Tables RT ON RTC.TableId = RT.TableId INNER JOIN Tag_Configuration TC ON RTCCT.TagConfigId = TC.TagConfigId INNER JOIN Source_Config SC ON SC.SourceId=TC.SourceId WHERE RTCC.ReportId=" & strId, modDeclaration.strConfigDBName, False)
        ' CreateReportFormDataTable rebuilds the shared table, and every string column of its one
        ' row starts empty rather than DBNull.
        modStructures.CreateReportFormDataTable()
        Dim drForm As DataRow = modStructures.ReportFormDataTable.Rows.Add()
        For Each objColumn As DataColumn In modStructures.ReportFormDataTable.Columns
            If objColumn.DataType Is GetType(String) Then drForm(objColumn) = String.Empty
        Next
        ' The window runs from 10:00 to 11:00, so both ProcessLog rows, at 10:00 and 10:01, fall
        ' inside.
        drForm("FromDateTime") = "2024-01-05 10:00:00"
        drForm("ToDateTime") = "2024-01-05 11:00:00"
        drForm("PrintDateTime") = "2024-01-05 12:00:00"
        drForm("ReportId") = strId
        drForm("ReportType") = "DL"
        drForm("ReportTypeTitle") = "Data Log"
        drForm("ReportName") = "Plant Log"
        drForm("LogIntervalType") = "M"
        drForm("LogInterval") = "1 (In Min)"
        drForm("CurrentUser") = "Auto Schedule"
        ' intLogInterval is in seconds: 60 matches the "1 (In Min)" interval shown on the form
        ' row.
        modDeclaration.intLogInterval = 60
        Return lngReportId
    End Function

    <Fact>
    Public Sub CreateReport_WritesThePdfOfTheSQLiteSource()
        Dim lngReportId As Long = DefineReport("PDF")
        Dim objReport As New clsCreateReport_1_1
        ' CreateReport leaves the written file's path in modDeclaration.pdfPath, which the checks
        ' read.
        objReport.CreateReport(lngReportId, "R", New System.ComponentModel.BackgroundWorker, True)

        Assert.True(File.Exists(modDeclaration.pdfPath), modDeclaration.pdfPath)
        Dim objReader As New iTextSharp.text.pdf.PdfReader(modDeclaration.pdfPath)
        ' Text drawn in a PDF appears in the raw content stream as a string in parentheses, so
        ' each value is searched as "(text)"; numbers appear with two decimals.
        Dim strPage As String = Text.Encoding.ASCII.GetString(objReader.GetPageContent(1))
        For Each strText As String In {"Temperature", "Pressure", "21.50", "22.75", "1.25", "1.50"}
            Assert.Contains("(" & strText & ")", strPage)
        Next
    End Sub

    <Fact>
    Public Sub CreateReport_ReadsTheWholeRangeOfAnHDASourceReadInChunks()
        ' 24 one-minute samples read in chunks of ten: the third chunk reads 10:22 and 10:23 and stops at 10:24.
        File.WriteAllLines(Path.Combine(TestHome.Prepare(), "ProcessData.csv"), {"TagName,TimeStamp,Value,Quality",
            "TT101,2024-01-05 10:00:00,20,Good", "TT101,2024-01-05 10:24:00,44,Good", "PT102,2024-01-05 10:00:00,1,Good", "PT102,2024-01-05 10:24:00,3.4,Good"})
        ' SplitDataLimit 10 makes the source read in chunks of ten samples.
        Dim lngReportId As Long = DefineReport("PDF", "INSERT INTO Source_Config (SourceType, SourceAlias, SourceServer, SplitDataLimit, SplitDataDelay, BadQuality, TimeOffSet) VALUES ('OPC HDA', 'Plant', 'opchda://localhost/ProcessData', 10, 0, 0, 0)")
        ' The end moves to 10:24, so the range spans exactly 24 one-minute steps from 10:00.
        modStructures.ReportFormDataTable.Rows(0)("ToDateTime") = "2024-01-05 10:24:00"
        Dim objReport As New clsCreateReport_1_1
        objReport.CreateReport(lngReportId, "R", New System.ComponentModel.BackgroundWorker, True)

        Dim strPage As String = Text.Encoding.ASCII.GetString(New iTextSharp.text.pdf.PdfReader(modDeclaration.pdfPath).GetPageContent(1))
        ' From 20 at 10:00 to 44 at 10:24 each minute adds one, so 43.00 is the 10:23 value,
        ' reached only by the third chunk.
        Assert.Contains("(43.00)", strPage)
        ' At most one "(44.00)" is tolerated, so no chunk reads beyond the 10:24 end of the
        ' report.
        Assert.True(Text.RegularExpressions.Regex.Matches(strPage, "\(44\.00\)").Count <= 1, "values past the report end")
    End Sub

    <Fact>
    Public Sub CreateReport_WritesTheSameReportAsXlsx()
        ' With XLS output, pdfPath holds the .xlsx file's path.
        Dim lngReportId As Long = DefineReport("XLS")
        Dim objReport As New clsCreateReport_1_1
        objReport.CreateReport(lngReportId, "R", New System.ComponentModel.BackgroundWorker, True)

        Assert.EndsWith(".xlsx", modDeclaration.pdfPath)
        Using objBook As New ClosedXML.Excel.XLWorkbook(modDeclaration.pdfPath)
            Dim lstCells As List(Of String) = objBook.Worksheet(1).CellsUsed().Select(Function(c) c.GetString()).ToList()
            ' The workbook cells hold the values without the two-decimal padding seen in the PDF.
            For Each strText As String In {"Temperature", "Pressure", "21.5", "22.75", "1.25", "1.5"}
                Assert.Contains(strText, lstCells)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' PageText runs the report and returns page 1's content stream as ASCII, after the caller has
    ''' finished defining the report.
    ''' </summary>
    Private Shared Function PageText(lngReportId As Long) As String
        Dim objReport As New clsCreateReport_1_1
        objReport.CreateReport(lngReportId, "R", New System.ComponentModel.BackgroundWorker, True)
        Return Text.Encoding.ASCII.GetString(New iTextSharp.text.pdf.PdfReader(modDeclaration.pdfPath).GetPageContent(1))
    End Function

    <Fact>
    Public Sub CreateReport_SuppressesOnlyTheMarkedRowOfAStandardTable()
        ' A 3 by 2 STD table whose cell at row 1, column 0 holds "{SUPRESSROW}": that whole row,
        ' including C, is left out, and the marker itself never prints.
        Dim strPage As String = PageText(DefineReport("PDF", Nothing, "'STD', 3, 2, NULL, 0, 1", New Object()() {New Object() {0, 0, Control_Type.TextLabel, "A", ""}, New Object() {0, 1, Control_Type.TextLabel, "B", ""},
            New Object() {1, 0, Control_Type.TextLabel, "{SUPRESSROW}", ""}, New Object() {1, 1, Control_Type.TextLabel, "C", ""}, New Object() {2, 0, Control_Type.TextLabel, "D", ""}, New Object() {2, 1, Control_Type.TextLabel, "E", ""}}))
        For Each strText As String In {"A", "B", "D", "E"}
            Assert.Contains("(" & strText & ")", strPage)
        Next
        Assert.DoesNotContain("(C)", strPage)
        Assert.DoesNotContain("SUPRESSROW", strPage)
    End Sub

    <Fact>
    Public Sub CreateReport_SummarisesTheMeanKineticTemperatureInCelsius()
        ' exp(-1000 / (T + 273.15)) of 21.5 and 22.75 averages back to 22.1259 degrees.
        Dim strPage As String = PageText(DefineReport("PDF", Nothing, "'SUT', 3, 1, 'B', 1, 1", New Object()() {New Object() {0, 0, Control_Type.TextLabel, "Temperature", ""},
            New Object() {1, 0, Control_Type.TagId, "", "TT101"}, New Object() {2, 0, Control_Type.MKTValue, "", ""}}))
        ' The mean kinetic temperature of 22.1259 prints rounded to two decimals as 22.13.
        Assert.Contains("(22.13)", strPage)
    End Sub

    <Fact>
    Public Sub PageHeader_DrawsTheRightPanelAfterALeftPanelTableWithoutCells()
        ' Rows 1 and 2 move to a first left panel table (PHL) and a right panel table (PHR); a second PHL table gets no cells.
        Dim lngReportId As Long = DefineReport("PDF", Nothing, "'STD', 1, 1, NULL, 0, 1", New Object()() {New Object() {0, 0, Control_Type.TextLabel, "Plant", ""},
            New Object() {1, 0, Control_Type.TextLabel, "Line 1", ""}, New Object() {2, 0, Control_Type.TextLabel, "Shift A", ""}})
        Dim drBody As DataRow = modDeclaration.Reports_Tables_DT.Rows(0)
        ' Three copies of the body table are added. Rows.Count after each add is 2, 3 and 4, so
        ' with body TableId t they get TableSrNo 1, 2, 3 and TableIds t+1 (PHL), t+2 (PHL) and t+3
        ' (PHR).
        For Each strSection As String In {"PHL", "PHL", "PHR"}
            Dim drPanel As DataRow = modDeclaration.Reports_Tables_DT.Rows.Add(drBody.ItemArray)
            drPanel("ReportSection") = strSection
            drPanel("TableSrNo") = modDeclaration.Reports_Tables_DT.Rows.Count - 1
            drPanel("TableId") = drBody("TableId") + modDeclaration.Reports_Tables_DT.Rows.Count - 1
        Next
        Dim drCells As DataRow() = modDeclaration.Reports_Tables_Cells_DT.Select("RowNo>0", "RowNo")
        drCells(0)("TableId") = drBody("TableId") + 1 : drCells(0)("RowNo") = 0
        drCells(1)("TableId") = drBody("TableId") + 3 : drCells(1)("RowNo") = 0
        Dim strPage As String = PageText(lngReportId)
        Assert.Contains("(Line 1)", strPage)
        Assert.Contains("(Shift A)", strPage)
    End Sub

    <Fact>
    Public Sub PageFooter_DrawsItsTableAboveTheBottomEdge()
        ' Row 1 moves to a page footer (PF) table; its lower line of text must lie above y = 30.
        Dim lngReportId As Long = DefineReport("PDF", Nothing, "'STD', 1, 1, NULL, 0, 1", New Object()() {New Object() {0, 0, Control_Type.TextLabel, "Plant", ""},
            New Object() {1, 0, Control_Type.TextLabel, "Signed", ""}, New Object() {2, 0, Control_Type.TextLabel, "Checked", ""}})
        Dim drFooter As DataRow = modDeclaration.Reports_Tables_DT.Rows.Add(modDeclaration.Reports_Tables_DT.Rows(0).ItemArray)
        ' The footer copy takes the next TableId, and SpacingAfter 0 adds no gap below it.
        drFooter("ReportSection") = "PF" : drFooter("TableSrNo") = 2 : drFooter("TableId") = drFooter("TableId") + 1 : drFooter("SpacingAfter") = 0
        For Each drCell As DataRow In modDeclaration.Reports_Tables_Cells_DT.Select("RowNo>0")
            ' Rows 1 and 2 move into the footer as its rows 0 and 1, so "Checked" is its lower
            ' line.
            drCell("TableId") = drFooter("TableId") : drCell("RowNo") -= 1
        Next
        ' The number captured is the last operand of the Tm text matrix before "(Checked)", which
        ' is the y position of that text.
        Dim objLine As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(PageText(lngReportId), "(-?[\d.]+) Tm[^(]*\(Checked\)")
        Assert.True(Double.Parse(objLine.Groups(1).Value, Globalization.CultureInfo.InvariantCulture) >= 30, objLine.Value)
    End Sub

    <Fact>
    Public Sub CreateReport_KeepsTheCellsOfADatePivotWithFewerRowsThanDates()
        ' Three date columns, two data rows: the third column is left blank and the Pressure row still prints.
        Dim strPage As String = PageText(DefineReport("PDF", Nothing, "'DPT', 2, 2, NULL, 0, 3", New Object()() {New Object() {0, 0, Control_Type.TextLabel, "Temperature", ""},
            New Object() {0, 1, Control_Type.TagId, "", "TT101"}, New Object() {1, 0, Control_Type.TextLabel, "Pressure", ""}, New Object() {1, 1, Control_Type.TagId, "", "PT102"}}))
        For Each strText As String In {"Temperature", "Pressure", "21.50", "22.75", "1.25", "1.50"}
            Assert.Contains("(" & strText & ")", strPage)
        Next
    End Sub

    ''' <summary>
    ''' A 3 by 2 summary layout: header labels, the tag row, then a bottom row of the labels Total
    ''' and End.
    ''' </summary>
    Private Shared ReadOnly objSummaryCells As Object()() = {New Object() {0, 0, Control_Type.TextLabel, "Temperature", ""}, New Object() {0, 1, Control_Type.TextLabel, "Pressure", ""},
        New Object() {1, 0, Control_Type.TagId, "", "TT101"}, New Object() {1, 1, Control_Type.TagId, "", "PT102"}, New Object() {2, 0, Control_Type.TextLabel, "Total", ""}, New Object() {2, 1, Control_Type.TextLabel, "End", ""}}

    <Theory>
    <InlineData("B")>
    <InlineData("BS")>
    Public Sub SummaryTable_PreviewRepeatsTheDataRowAboveABottomSummary(strSummary As String)
        Dim objPreview As New clsCreateReport
        ' The preview class runs in "P" mode, where the data row shows the text "Tag Val" instead
        ' of read values.
        objPreview.CreateReport(DefineReport("PDF", Nothing, "'SUT', 3, 2, '" & strSummary & "', 1, 1", objSummaryCells), "P", New System.ComponentModel.BackgroundWorker)
        Dim strPage As String = Text.Encoding.ASCII.GetString(New iTextSharp.text.pdf.PdfReader(modDeclaration.pdfPath).GetPageContent(1))
        Assert.Contains("(Tag Val)", strPage)
        Assert.Contains("(Total)", strPage)
    End Sub

    <Fact>
    Public Sub SummaryTable_KeepsTheRecordsAfterADataCellWithoutControl()
        Dim lngReportId As Long = DefineReport("PDF", Nothing, "'SUT', 3, 2, 'B', 1, 1", objSummaryCells)
        Dim lngCellId As Long = modDeclaration.Reports_Tables_Cells_DT.Select("RowNo=1 AND ColumnNo=1")(0)("CellId")
        ' Deleting the PT102 cell's control and accepting the change removes the row outright, so
        ' that data cell has no control at all.
        modDeclaration.Reports_Tables_Cells_Controls_DT.Select("CellId=" & lngCellId)(0).Delete()
        modDeclaration.Reports_Tables_Cells_Controls_DT.AcceptChanges()
        ' 22.75, TT101's second record, must still print after the control-less cell is passed.
        Assert.Contains("(22.75)", PageText(lngReportId))
    End Sub

    <Fact>
    Public Sub Last24HourControl_ShowsAnErrorForATagNoLongerConfigured()
        Dim lngReportId As Long = DefineReport("PDF")
        Dim lngCellId As Long = modDeclaration.Reports_Tables_Cells_DT.Select("RowNo=1 AND ColumnNo=1")(0)("CellId")
        Dim drControl As DataRow = modDeclaration.Reports_Tables_Cells_Controls_DT.Select("CellId=" & lngCellId)(0)
        ' The in-memory PT102 cell becomes a Last_24Hour_Min_Value control pointing at TagConfigId
        ' 9999, which no Tag_Configuration row has.
        drControl("ControlType") = ControlTypes.Last_24Hour_Min_Value
        modDeclaration.Reports_Tables_Cells_Controls_Tags_DT.Select("ControlId=" & drControl("ControlId"))(0)("TagConfigId") = 9999
        Dim strPage As String = PageText(lngReportId)
        ' The untouched TT101 cell still prints its 10:01 value, 22.75.
        Assert.Contains("(22.75)", strPage)
        Assert.Contains("(Tag Val Error)", strPage)
    End Sub

    <Fact>
    Public Sub CreateReport_SkipsAControlThatHasNoSettings()
        ' A second label in the Temperature header cell with no Reports_Tables_Cells_Controls_Tags row.
        Dim lngReportId As Long = DefineReport("PDF")
        Dim drCell As DataRow = modDeclaration.Reports_Tables_Cells_DT.Select("RowNo=0 AND ColumnNo=0")(0)
        ' The added control has no tags row; the controls table is reloaded so the report sees it.
        Insert("INSERT INTO Reports_Tables_Cells_Controls (CellId, ReportId, ControlType) VALUES (" & drCell("CellId") & ", " & lngReportId & ", 380)")
        modDeclaration.Reports_Tables_Cells_Controls_DT = modSQLite.GetSQLiteDataTable("SELECT * FROM Reports_Tables_Cells_Controls where ReportId=" & lngReportId, modDeclaration.strConfigDBName, False)
        Dim objReport As New clsCreateReport_1_1
        objReport.CreateReport(lngReportId, "R", New System.ComponentModel.BackgroundWorker, True)

        Dim strPage As String = Text.Encoding.ASCII.GetString(New iTextSharp.text.pdf.PdfReader(modDeclaration.pdfPath).GetPageContent(1))
        ' Exactly one "(Temperature)" shows that the added control was skipped rather than drawn
        ' again.
        Assert.Equal(1, Text.RegularExpressions.Regex.Matches(strPage, "\(Temperature\)").Count)
    End Sub

    <Fact>
    Public Sub ReportFunctions_FormatDatesPageSizesAndFontsAsConfigured()
        ' FormatDateTime reformats the stored text with a .NET date format string.
        Assert.Equal("2024-01-05", modReportFunctions.FormatDateTime("2024-01-05 10:20:30", "yyyy-MM-dd"))
        Assert.Equal("01/05/2024", modReportFunctions.FormatDateTime("2024-01-05 10:20:30", "MM/dd/yyyy"))
        ' The width is in PDF points.
        Assert.Equal(648.0F, modReportFunctions.GetPaperSize("FLSE").Width)
        ' A custom colour as the designer stores it: the Color.Name of an ARGB colour.
        Assert.NotNull(modReportFunctions.GetPdfFonts("Arial, 9pt", "ff804000"))
    End Sub

    <Fact>
    Public Sub EvalProvider_GroupsEqualRankedOperatorsLeftToRight()
        Dim objEval As New EvalProvider
        ' Evaluated left to right, (8-3)-2 = 3 rather than 8-(3-2) = 7.
        Assert.Equal(3.0, objEval.Eval("8-3-2"))
        ' Likewise, (8/2)*2 = 8 rather than 8/(2*2) = 2.
        Assert.Equal(8.0, objEval.Eval("8/2*2"))
    End Sub

    <Fact>
    Public Sub VelledexPelrorenBatch_SamplesTheBatchAndFailsWithNothing()
        Dim dsSource As New DataSet
        ' The method looks up the batch table and the log table by the names "1" and "2".
        Dim dtBatch As DataTable = dsSource.Tables.Add("1")
        dtBatch.Columns.Add("BatchNo") : dtBatch.Columns.Add("StartTime") : dtBatch.Columns.Add("EndTime")
        dtBatch.Rows.Add("B1", "2024-01-05 10:00:00", "2024-01-05 10:02:00")
        Dim dtLog As DataTable = dsSource.Tables.Add("2")
        dtLog.Columns.Add("LogDateTime", GetType(DateTime)) : dtLog.Columns.Add("TT101", GetType(Double))
        For intMinute As Integer = 0 To 3
            dtLog.Rows.Add(New DateTime(2024, 1, 5, 10, intMinute, 0), 20 + intMinute)
        Next
        modDeclaration.Reports_Tag_DataTable = New DataTable
        modDeclaration.Reports_Tag_DataTable.Columns.Add("TagConfigId", GetType(Integer)) : modDeclaration.Reports_Tag_DataTable.Columns.Add("TagId")
        ' Reports_Tag_DataTable holds TagConfigId 7 with TagId "BatchNo", and no other id.
        modDeclaration.Reports_Tag_DataTable.Rows.Add(7, "BatchNo")

        ' The batch runs from 10:00 to 10:02, so of the four minute rows it keeps 10:00, 10:01 and
        ' 10:02: 3 rows.
        Assert.Equal(3, New clsVelledex_Pelroren_87432494().Velledex_Pelroren_Batch("1,7,B1,2,1", dsSource).Rows.Count)
        ' With 8, a TagConfigId not in Reports_Tag_DataTable, in place of 7, the result is
        ' Nothing.
        Assert.Null(New clsVelledex_Pelroren_87432494().Velledex_Pelroren_Batch("1,8,B1,2,1", dsSource))
        ' Running on a task and waiting 5000 ms turns an endless loop on a zero last field into a
        ' test failure instead of a hang.
        Dim objZeroInterval = Threading.Tasks.Task.Run(Function() New clsVelledex_Pelroren_87432494().Velledex_Pelroren_Batch("1,7,B1,2,0", dsSource))
        Assert.True(objZeroInterval.Wait(5000), "a zero interval never ends")
        Assert.Null(objZeroInterval.Result)
    End Sub

    <Fact>
    Public Sub CSVToDataTable_KeepsTheEmptyFirstFieldOfASemicolonLine()
        Dim strFile As String = Path.Combine(strDir, "Plant.csv")
        File.WriteAllLines(strFile, {"Tag;Flow;Level", ";2;3"})
        ' The leading semicolon gives an empty first field, which must stay as "" so the 2 and 3
        ' keep their columns.
        Dim dtCsv As DataTable = modGeneralFunctions.CSVToDataTable(strFile, ";")
        Assert.Equal({"", "2", "3"}, dtCsv.Rows(0).ItemArray.Select(Function(o) o.ToString()).ToArray())
    End Sub

End Class
