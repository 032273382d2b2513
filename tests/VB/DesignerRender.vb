Imports System.Windows.Forms

Public Module DesignerRender
    ''' <summary>
    ''' Renders a report of Config_DB as the runtime's report builder loads it: the Reports_* tables and the
    ''' tag list in the engine's globals, one row of ReportFormDataTable, then clsCreateReport_1_1.
    ''' </summary>
    Public Function Render(ByVal lngReportId As Long, ByVal strFrom As String, ByVal strTo As String, ByVal strOutput As String) As String
        ' The id is turned into text once and spliced straight into every query below, so each
        ' query reads rows of this one report only.
        Dim strId As String = lngReportId.ToString
        ' ReportOutput is written before the Reports row is loaded at the next step, so the loaded
        ' row carries the requested output format; swapping the two steps would load the old
        ' format.
        AldeBexUi.Query("Update Reports Set ReportOutput='" & strOutput & "' Where ReportId=" & strId)
        ZalnoLix.modDeclaration.ApplicationSetup_DT = AldeBexUi.Query("Select * from ApplicationSetup")
        ZalnoLix.modDeclaration.Reports_DT = AldeBexUi.Query("SELECT * FROM Reports where ReportId=" & strId)
        ' TableSrNo sets the order in which the report's tables are loaded into the global table.
        ZalnoLix.modDeclaration.Reports_Tables_DT = AldeBexUi.Query("SELECT * FROM Reports_Tables where ReportId=" & strId & " ORDER BY TableSrNo")
        ZalnoLix.modDeclaration.Reports_Tables_Cells_DT = AldeBexUi.Query("SELECT * FROM Reports_Tables_Cells where ReportId=" & strId)
        ZalnoLix.modDeclaration.Reports_Tables_Cells_Controls_DT = AldeBexUi.Query("SELECT * FROM Reports_Tables_Cells_Controls where ReportId=" & strId)
        ' The left outer join keeps control-tag rows with no matching Tag_Configuration row; for
        ' those rows TagName and TagPath come back as DBNull.
        ZalnoLix.modDeclaration.Reports_Tables_Cells_Controls_Tags_DT = AldeBexUi.Query("SELECT RTCCT.*,TC.TagName,TC.TagPath FROM Reports_Tables_Cells_Controls_Tags RTCCT Left Outer Join Tag_Configuration TC on TC.TagConfigId=RTCCT.TagConfigId where ReportId=" & strId)
        ZalnoLix.modDeclaration.Reports_Tables_Cells_Controls_Graph_DT = AldeBexUi.Query("SELECT * FROM Reports_Tables_Cells_Controls_Tags_Graph where ReportId=" & strId)
        ' Each join here is an inner join, so a tag row is dropped unless its control, cell,
        ' table, tag configuration and source row all exist.
        ZalnoLix.modDeclaration.Reports_Tag_DataTable = AldeBexUi.Query("SELECT RTCCT.ControlTagId,RTCCT.TagConfigId,RTCCT.UnitId,ControlType,TagPath,TagId,TagGroup,RTCCT.ControlText,SC.*,RT.*,RTC.RowNo,RTC.ColumnNo,RT.ReportSection,RT.SummaryTableRows,SummarySectionDisplay " &
                "FROM Reports_Tables_Cells_Controls_Tags RTCCT INNER JOIN Reports_Tables_Cells_Controls RTCC ON RTCCT.ControlId=RTCC.ControlId INNER JOIN Reports_Tables_Cells RTC ON RTCC.CellId = RTC.CellId " &
                "INNER JOIN Reports_Tables RT ON RTC.TableId = RT.TableId INNER JOIN Tag_Configuration TC ON RTCCT.TagConfigId = TC.TagConfigId INNER JOIN Source_Config SC ON SC.SourceId=TC.SourceId WHERE RTCC.ReportId=" & strId)
        ZalnoLix.modDeclaration.intLogInterval = 60
        ' The form table is rebuilt before the row is added. Rows.Add with no values gives a row
        ' whose every column starts as DBNull or its default.
        ZalnoLix.modStructures.CreateReportFormDataTable()
        Dim drForm As DataRow = ZalnoLix.modStructures.ReportFormDataTable.Rows.Add()
        ' Only string columns are set to empty text; columns of any other type keep their DBNull
        ' or default until set below.
        For Each objColumn As DataColumn In ZalnoLix.modStructures.ReportFormDataTable.Columns
            If objColumn.DataType Is GetType(String) Then drForm(objColumn) = String.Empty
        Next
        ' Rows(0) throws IndexOutOfRangeException when no Reports row has this id.
        Dim drReport As DataRow = ZalnoLix.modDeclaration.Reports_DT.Rows(0)
        ' PrintDateTime takes the same value as the end of the range.
        drForm("FromDateTime") = strFrom : drForm("ToDateTime") = strTo : drForm("PrintDateTime") = strTo
        drForm("ReportId") = strId : drForm("ReportType") = drReport("ReportType") : drForm("ReportName") = drReport("ReportName")
        drForm("LogIntervalType") = "M" : drForm("LogInterval") = "1 (In Min)" : drForm("CurrentUser") = "admin"
        Dim objReport As New ZalnoLix.clsCreateReport_1_1
        ' A new BackgroundWorker that is never started is passed in. CreateReport runs on the
        ' calling thread.
        objReport.CreateReport(lngReportId, "R", New System.ComponentModel.BackgroundWorker, True)
        ' The result is whatever CreateReport left in modDeclaration.pdfPath; the tests open it
        ' with PdfReader.
        Return ZalnoLix.modDeclaration.pdfPath
    End Function
End Module
