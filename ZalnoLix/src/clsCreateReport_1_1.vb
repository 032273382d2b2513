' Builds one report from the configuration tables in modDeclaration, either as a PDF through
' iTextSharp or as an Excel workbook through ClosedXML, depending on the report's ReportOutPut
' setting. CreateReport chooses the output file, then calls CollectSourceData, which fills
' modDeclaration.MySourceDataSet with one table per source named by its SourceId, read from the
' cache or fetched live. It then walks the report sections in enum order and renders each
' section's tables in turn. Scratch fields such as intMainLoop, MyTempDataTable and
' MyReports_Tables are shared by both methods, so one instance should build one report at a time.
Imports GBDAAutomation

Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.IO
Imports System.Management
Imports System.Diagnostics
Imports System.Runtime.InteropServices
Imports System.Math
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.Security.Cryptography
Imports ClosedXML
Imports ClosedXML.Excel
Imports AldeBex_Functions
Partial Public Class clsCreateReport_1_1
    ''' <summary>
    ''' Kept so the page header and the Excel builder receive the same worker that was passed to
    ''' CreateReport.
    ''' </summary>
    Dim objBackGroundWorker As System.ComponentModel.BackgroundWorker
    Dim pdfDoc As iTextSharp.text.Document ' Create a New Pdf Document
    Dim objTable As iTextSharp.text.pdf.PdfPTable
    Dim objHorizontalTable As iTextSharp.text.pdf.PdfPTable
    Dim objParagraph As iTextSharp.text.Paragraph
    ''' <summary>
    ''' Loop counter for both the source loop in CollectSourceData and the section loops in
    ''' CreateReport; CollectSourceData returns before any section loop starts, so the two uses do
    ''' not overlap.
    ''' </summary>
    Dim intMainLoop As Integer
    Dim intSourceTableLoop As Integer
    Dim intTagTableLoop As Integer
    Dim strReportSection As String

    Dim intTimeOffSet As Integer

    Dim indexLoop As Integer
    Dim indexLoop1 As Integer
    ''' <summary>
    ''' Holds the maximum TableFlowBreak at first, then is reused as the loop counter over table
    ''' groups or batch rows.
    ''' </summary>
    Dim indexLoop1Count As Integer
    ''' <summary>
    ''' The current section's rows from Reports_Tables_DT, ordered by TableSrNo; it is replaced for
    ''' every section and set to Nothing when a section has no tables.
    ''' </summary>
    Dim MyReports_Tables As DataTable
    Dim MyReports_Tables_Cells As DataTable
    Dim MyReports_Tables_Cells_Controls As DataTable
    Public MyTableTagTable As DataTable
    Public MyTableTagTable_Source As DataTable
    Public MySourceDataTable As DataTable
    Public MyMKTDataTable As DataTable
	Public MyTempDataTable As DataTable
	Public MyTemp1DataTable As DataTable
    Public MyTemp2DataTable As DataTable
    Public MyTemp3DataTable As DataTable
    Public MyTableDataTable As DataTable
    Public MyFormulaDataTable As DataTable
	''' <summary>
	''' During the ZALLEBEX path, keeps a full copy of the section's tables so the plain tables can
	''' still be rendered after the custom ones.
	''' </summary>
	Public MyTemp4DataTable As DataTable
    Public MyTemp5DataTable As DataTable
    Dim intTableWidth As Integer
    Dim strMargins() As String
    Dim objPageSize As iTextSharp.text.Rectangle
    Dim objItextSharp As clsiTextSharpClass


    ''' <summary>
    ''' Set to False before the PDF section loop; the placeholder paragraph is written only if it is
    ''' still False after the last section.
    ''' </summary>
    Dim blnDataLoop As Boolean

    Dim strQuery As String
    Dim strTempString As String
    Dim strTempString1 As String
    Dim strFloatTagIds As String = String.Empty
    Dim strPivotQuery As String = String.Empty
    Dim strSelect As String = String.Empty
    Dim strDataTableQuery As String
    Dim strFromDateTime As String
    Dim strToDateTime As String

    Dim strStringDataTableQuery As String
    Dim strDigitalDataTableQuery As String

    Dim strWhereClause As String
    Dim strWhereFilterArray() As String
    Dim strStringArray() As String
    Dim strFormulaArray() As String
	''' <summary>
	''' Copied from IsSchedular before CollectSourceData runs; a scheduled run never reads source
	''' data from the cache.
	''' </summary>
	Private blnScheduleRequest As Boolean

	'5.33 opc hda add
	Private clsHDA As clsOPCHDA
	Private ObjOPCHDAServer As Opc.Hda.Server = Nothing
    Private clsDA As clsOPCDA
    Private ObjOPCDAServer As GBDAAutomation.OPCServer = Nothing
    Private clsPivot As Pivot
    Private objCydenia_BSF_01_GPL_01 As clsCydenia_BSF_01_GPL_01
    Private strWinCCQuery As String
    Private strWinCCSQLConnectionString As String
    Private objVelledex_BMP4 As clsVelledex_BMP4
    Private objCalvoTro_SterilizationTimer As CalvoTro_SterilizationTimer
    Private objclsVelledex_Pelroren_87432494 As clsVelledex_Pelroren_87432494
    Private clsPROFICY_HISTORIAN As clsPROFICY_HISTORIAN_API
    Dim ihuHandel As Integer
    Dim lngOPCRows As Long
    Dim drSkipTable As DataRow
    Dim drTemp As DataRow

    'End 5.33 opc hda add
    Dim ReportDisplayFormat As String
    Dim strSQLConnectionString As String
    Dim dblTableWidth() As Single
    Dim dblTotalWidth As Single
    Dim MyDataView As New DataView
    Dim MyDistinctSourceDataTable As DataTable
    Dim DateDuration As TimeSpan
    Dim OutEx As Exception = Nothing
    Dim MyTempDataSet As New DataSet
    Private strTempPdfPath As String

    Dim objWaterMarkstamper As iTextSharp.text.pdf.PdfStamper
    Dim objPdfreader As iTextSharp.text.pdf.PdfReader
    Dim objWatermarkFont As iTextSharp.text.Font
    Dim objoverPdfContentByte As iTextSharp.text.pdf.PdfContentByte
    Dim objWaterMarkPhrase As iTextSharp.text.Phrase
    Dim objPdfGState As pdf.PdfGState

    ''' <summary>
    ''' Control flows in this order: the output path, then source data, then per-section rendering,
    ''' then saving. An empty path stops the run before any data is fetched. PDF and Excel use
    ''' separate section loops and separate table renderers.
    ''' </summary>
    Public Sub CreateReport(ByVal ReportId As Long, ByVal strReportDisplayFormat As String, ByVal BackgroundWorker1 As System.ComponentModel.BackgroundWorker, Optional ByVal IsSchedular As Boolean = False)


        ' Indentation is reset before each report so left and right values from an earlier run do
        ' not carry over.
        modDeclaration.IndentationLeft = 0
        modDeclaration.IndentationRight = 0
        modDeclaration.pdfPath = CreatePDFFileName(pdfDoc)

        objBackGroundWorker = BackgroundWorker1

        ReportDisplayFormat = strReportDisplayFormat

        If modDeclaration.pdfPath = String.Empty Then
            Exit Sub
        End If

        ' This must be assigned before CollectSourceData, which reads it to decide whether cached
        ' data may be used.
        blnScheduleRequest = IsSchedular

        Dim strError As String = ""
        ' Fills MySourceDataSet before any section is rendered, because sections look up source
        ' tables by SourceId name. Errors are written to the log, and strError is not examined
        ' afterwards.
        CollectSourceData(strError)

        WriteErrorLogFileXml("Report Processing", String.Empty, "Report Printing Started", String.Empty, String.Empty, TranslateDateTime(Now), String.Empty)

        ' Only the first Reports_DT row is consulted. Any value other than "PDF", compared
        ' case-insensitively, takes the Excel branch.
        If modDeclaration.Reports_DT.Rows(0)("ReportOutPut").ToString.ToUpper = "PDF" Then
            ' Expects four comma-separated numbers in iTextSharp's left, right, top, bottom order,
            ' for example "36,36,50,50"; with fewer than four values, building the Document
            ' throws.
            strMargins = modDeclaration.Reports_DT.Rows(0)("PageMarigns").ToString.Split(",")

            ' Code to generate PDF
            Using FS As New FileStream(modDeclaration.pdfPath, FileMode.Create)
                objPageSize = GetPaperSize(CType(modDeclaration.Reports_DT.Rows(0)("PageSize"), String))
                ' Creating A Pdf Document
                pdfDoc = New Document(IIf(modDeclaration.Reports_DT.Rows(0)("PaperOrientation") = "P", objPageSize, objPageSize.Rotate), CType(strMargins(0), Single), CType(strMargins(1), Single), CType(strMargins(2), Single), CType(strMargins(3), Single))

                Dim PdfWriter As PdfWriter = PdfWriter.GetInstance(pdfDoc, FS)

                Dim pge As New clsPageHeader(ReportId, ReportDisplayFormat, objBackGroundWorker)
                ' The page event is attached before Open so that header and footer handling runs
                ' from the first page onward.
                PdfWriter.PageEvent = pge

                pdfDoc.Open()
                blnDataLoop = False
                For intMainLoop = Report_Sections.Report_Header To Report_Sections.Report_Footer
                    Try
                        strReportSection = GetReportSection(intMainLoop)
                        WriteErrorLogFileXml("Report Processing", String.Empty, strReportSection + " Section Printing Started", String.Empty, String.Empty, TranslateDateTime(Now), String.Empty)
                        Try
                            ' When no table matches, CopyToDataTable throws on the empty result,
                            ' and the Catch jumps to NextStep, skipping that section without the
                            ' "Completed" log entry.
                            strQuery = "ReportId=" & ReportId & " And ReportSection='" & strReportSection & "'"
                            MyReports_Tables = modDeclaration.Reports_Tables_DT.Select(strQuery, "TableSrNo").CopyToDataTable()
                        Catch ex As Exception
                            MyReports_Tables = Nothing
                            GoTo NextStep
                        End Try

                        ' The column name is built from the section name plus "ControlFlow"; "H"
                        ' places the section's tables side by side, and anything else stacks them.
                        If modDeclaration.Reports_DT.Rows(0)(strReportSection + "ControlFlow") = "H" Then
                            ' RANK partitioned by TableFlowBreak gives each table its position
                            ' within its break group, and that position becomes TableGroup. For
                            ' breaks 1:(Sr 1,2) and 2:(Sr 3,4), group 1 holds tables 1 and 3 and
                            ' group 2 holds tables 2 and 4. CellWidth is the sum of row 0 cell
                            ' widths.
                            strQuery = "Select * FROM
                                    (
                                        Select TableId, TableSrNo, TableFlowBreak,RANK() OVER ( PARTITION BY TableFlowBreak            ORDER BY TableSrNo 
                                    ) TableGroup, 
                                 (Select Sum(CellWidth)  From Reports_Tables_Cells RTC Where RTC.TableId=RT.TableId AND RowNo=0) as  CellWidth
                                  FROM Reports_Tables RT Where ReportId=" & ReportId & " And ReportSection='" & strReportSection & "') ORDER bY TableGroup"

                            MyTempDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
                            If MyTempDataTable Is Nothing OrElse MyTempDataTable.Rows.Count = 0 Then GoTo NextStep
                            Try
                                ' If every TableFlowBreak is null, MAX returns DBNull, CInt
                                ' throws, and the count falls back to 0.
                                indexLoop1Count = CInt(MyTempDataTable.Compute("MAX(TableFlowBreak)", String.Empty))
                            Catch ex As Exception
                                indexLoop1Count = 0
                            End Try
                            If indexLoop1Count = 0 Then
                                ' With no breaks, all of the section's tables go into a single
                                ' horizontal row.
                                HorizontalTable(MyTempDataTable, ReportId, PdfWriter)
                            Else
                                ' Distinct TableGroup values follow the query's ORDER BY, so each
                                ' group is rendered as its own horizontal row, top to bottom.
                                MyTemp1DataTable = MyTempDataTable.DefaultView.ToTable(True, "TableGroup")
                                For indexLoop1Count = 0 To MyTemp1DataTable.Rows.Count - 1
                                    MyTemp2DataTable = MyTempDataTable.Select("TableGroup=" & MyTemp1DataTable.Rows(indexLoop1Count)("TableGroup")).CopyToDataTable
                                    HorizontalTable(MyTemp2DataTable, ReportId, PdfWriter)
                                Next
                            End If
                        Else
                            ' Only the first table's CustomFunction is checked. Matching is
                            ' case-insensitive and uses a substring test.
                            If MyReports_Tables.Rows(0)("CustomFunction").ToString.ToUpper.Contains("ZALLEBEX") Then
                                If MyTemp4DataTable IsNot Nothing Then MyTemp4DataTable = Nothing
                                MyTemp4DataTable = MyReports_Tables.Copy
                                MyReports_Tables = MyReports_Tables.Select("CustomFunction LIKE '%ZALLEBEX%'", "TableSrNo").CopyToDataTable()

                                ' AddOn1 marks the ZALLEBEX mode in ReportFormDataTable while the
                                ' custom tables are rendered, and it is cleared again before the
                                ' plain tables.
                                ReportFormDataTable.Rows(0)("AddOn1") = "ZALLEBEX"
                                ReportFormDataTable.AcceptChanges()

                                ' CustomFunction_Parameter names a source table in
                                ' MySourceDataSet. If no table has that name, Tables() returns
                                ' Nothing and .Copy throws into the section Catch.
                                MyTempDataTable = MySourceDataSet.Tables(MyReports_Tables.Rows(0)("CustomFunction_Parameter").ToString).Copy
                                If MyTempDataTable IsNot Nothing AndAlso MyTempDataTable.Rows.Count > 0 Then
                                    ' Only the first row's BatchType decides. For "AUTO",
                                    ' ReportSectionTables is called once per batch row, and the
                                    ' row index stays in the shared indexLoop1Count.
                                    If MyTempDataTable.Rows(0)("BatchType").ToString.ToUpper = "AUTO" Then
                                        For indexLoop1Count = 0 To MyTempDataTable.Rows.Count - 1
                                            ReportSectionTables(ReportId, PdfWriter, Nothing)
                                        Next
                                    End If
                                End If
                                If MyTemp4DataTable IsNot Nothing AndAlso MyTemp4DataTable.Rows.Count > 0 Then
                                    ' Selects the tables that have an empty CustomFunction. If
                                    ' there are none, CopyToDataTable throws, the section Catch
                                    ' logs the error, and AddOn1 keeps "ZALLEBEX".
                                    MyReports_Tables = MyTemp4DataTable.Select("CustomFunction=''", "TableSrNo").CopyToDataTable()

                                    ReportFormDataTable.Rows(0)("AddOn1") = ""
                                    ReportFormDataTable.AcceptChanges()

                                    ReportSectionTables(ReportId, PdfWriter, Nothing)
                                End If
                                If MyTemp4DataTable IsNot Nothing Then MyTemp4DataTable = Nothing
                            Else
                                ReportSectionTables(ReportId, PdfWriter, Nothing)
                            End If

                        End If
                        WriteErrorLogFileXml("Report Processing", String.Empty, strReportSection + " Section Printing Completed", String.Empty, String.Empty, TranslateDateTime(Now), String.Empty)
                    Catch ex As Exception
                        ' A failure inside one section is logged and the loop moves on to the next
                        ' section, so the document still closes.
                        WriteErrorLogFile("CreateReport ReportSection:-" + strReportSection + vbCrLf + ex.Message)
                    End Try
NextStep:
                Next
                If blnDataLoop = False Then
                    pdfDoc.Add(New Paragraph("NO SECTION ARE CONFIGURED"))
                End If

                ' Closing inside the Using block flushes the writer before the FileStream is
                ' disposed.
                pdfDoc.Close()

            End Using
        Else
            Try
                Dim RowsFilter() As DataRow = Nothing
                Dim objXL As New clsCreateXLReport(ReportId, ReportDisplayFormat, objBackGroundWorker)
                ' Every section writes into this one "Sheet1" worksheet through the shared
                ' clsCreateXLReport instance.
                Dim WB As XLWorkbook = objXL.CreateWorkbook("Sheet1")
                Dim oWs As IXLWorksheet = WB.Worksheet("Sheet1")

                ' The Excel loop begins at Page_Header, while the PDF loop begins at
                ' Report_Header.
                For intMainLoop = Report_Sections.Page_Header To Report_Sections.Report_Footer
                    Try
                        strReportSection = GetReportSection(intMainLoop)
                        strQuery = "ReportId=" & ReportId & " And ReportSection='" & strReportSection & "'"
                        RowsFilter = Reports_Tables_DT.Select(strQuery, "TableSrNo")
                        ' An empty match is checked here directly, so a section with no tables
                        ' skips rendering without raising an exception.
                        If RowsFilter.Length > 0 Then
                            MyReports_Tables = RowsFilter.CopyToDataTable()
                        Else
                            GoTo NextSection
                        End If
                    Catch ex As Exception
                        MyReports_Tables = Nothing
                        GoTo NextSection
                    End Try
                    ReportSectionTables_XLS(ReportId, oWs, objXL)
NextSection:
                Next
                ' Reuses the generated name with a new extension, so "Report_1.pdf" becomes
                ' "Report_1.xlsx". Replace changes every ".pdf" occurrence in the path.
                pdfPath = Replace(pdfPath, ".pdf", ".xlsx")
                WB.SaveAs(pdfPath)
                ' Only interactive runs open the saved workbook with its associated application
                ' through the shell. A failure to open it is logged and does not affect the saved
                ' file.
                If IsSchedular = False Then
                    Try
                        If File.Exists(pdfPath) = True Then
                            Dim procStartInfo As New ProcessStartInfo()
                            procStartInfo.FileName = pdfPath
                            procStartInfo.UseShellExecute = True
                            procStartInfo.WindowStyle = ProcessWindowStyle.Normal
                            Dim proc As Process = Process.Start(procStartInfo)
                        End If
                    Catch ex As Exception
                        WriteErrorLogFile("ERROR WHILE OPEN FILE:- " + ex.Message)
                    End Try
                End If
            Catch ex As Exception

                WriteErrorLogFile("CreateReport Excel Output:- " + ex.Message)
            End Try
        End If
        WriteErrorLogFileXml("Report Processing", String.Empty, "Report Printing Completed", String.Empty, String.Empty, TranslateDateTime(Now), String.Empty)

    End Sub

    ''' <summary>
    ''' Loads source data into modDeclaration.MySourceDataSet, one table per distinct SourceId, plus
    ''' an optional "EventTag_OldValue" table for the alarm-and-event custom function. When caching
    ''' is on, the cache is read first, and after a live fetch the result is written back. Scratch
    ''' tables are disposed in Finally, and that block also logs the response entry.
    ''' </summary>
    Private Sub CollectSourceData(Optional ByRef strSourceError As String = "")

        Try
            Try
                ' With no tag rows, nothing is fetched and MySourceDataSet keeps whatever it held
                ' before.
                If Not IsNothing(modDeclaration.Reports_Tag_DataTable) AndAlso modDeclaration.Reports_Tag_DataTable.Rows.Count > 0 Then
                    WriteErrorLogFileXml("Report Processing", String.Empty, "Sent Request For Data To Source", String.Empty, String.Empty, TranslateDateTime(Now), String.Empty)
                    ' Here code to fetch the Source Data
                    MyDistinctSourceDataTable = modDeclaration.Reports_Tag_DataTable.DefaultView.ToTable(True, "SourceId")
                    modDeclaration.MySourceDataSet = Nothing
                    ' The cache is used only when DataCaching is "Y", the run is not scheduled,
                    ' and the cache folder exists. If reading it yields Nothing, the live fetch
                    ' below runs instead.
                    If modDeclaration.ApplicationSetup_DT.Rows(0)("DataCaching").ToString = "Y" Then
                        If blnScheduleRequest = False AndAlso Directory.Exists(modDeclaration.strCachePath) = True Then
                            modDeclaration.MySourceDataSet = GetSourceDataFromFile()
                        End If
                    End If
                    If modDeclaration.MySourceDataSet Is Nothing Then
                        modDeclaration.MySourceDataSet = New DataSet
                        For intMainLoop = 0 To MyDistinctSourceDataTable.Rows.Count - 1
                            ' The first tag row of each source supplies the SourceType, and only
                            ' that type is passed to GetSourceDataTable.
                            MyTempDataTable = modDeclaration.Reports_Tag_DataTable.Select("SourceId=" & MyDistinctSourceDataTable.Rows(intMainLoop)("SourceId")).CopyToDataTable
                            MySourceDataTable = GetSourceDataTable(MyTempDataTable.Rows(0)("SourceType").ToString, strSourceError)
                            If Not IsNothing(MySourceDataTable) Then
                                MyTemp2DataTable = MySourceDataTable.Copy
                            End If
                            If Not IsNothing(MyTemp2DataTable) Then
                                ' The copy is named with its SourceId so that section rendering
                                ' can find it in the DataSet. MyTemp2DataTable is then cleared so
                                ' the Finally block never disposes a table the DataSet owns.
                                MyTemp2DataTable.TableName = MyDistinctSourceDataTable.Rows(intMainLoop)("SourceId").ToString
                                modDeclaration.MySourceDataSet.Tables.Add(MyTemp2DataTable)
                                MyTemp2DataTable = Nothing
                            End If
                            modDeclaration.MySourceDataSet.AcceptChanges()
                        Next

                        ' Alarm & Event Tag
                        Try

                            ' The alarm and event lookup runs only if some tag uses this
                            ' CustomFunction. Only the first matching row's parameter and
                            ' SourceType are used.
                            If modDeclaration.Reports_Tag_DataTable.Select("CustomFunction='Sarla_Process_ALARM_EVENT'").Count > 0 Then
                                If MyTempDataTable IsNot Nothing Then MyTempDataTable = Nothing

                                MyTempDataTable = modDeclaration.Reports_Tag_DataTable.Select("CustomFunction='Sarla_Process_ALARM_EVENT'").CopyToDataTable
                                If MyTempDataTable IsNot Nothing AndAlso MyTempDataTable.Rows.Count > 0 Then
                                    ' The parameter is split on "|", and its first part is
                                    ' compared case-insensitively. "event|x" qualifies, and
                                    ' "ALARM|x" does not.
                                    If MyTempDataTable.Rows(0)("CustomFunction_Parameter").ToString.Split("|")(0).ToUpper = "EVENT" Then
                                        MySourceDataTable = GetEventSourceCustomDataTable(MyTempDataTable.Rows(0)("SourceType").ToString, strSourceError)
                                        If Not IsNothing(MySourceDataTable) Then
                                            MyTemp2DataTable = MySourceDataTable.Copy
                                        End If
                                        If Not IsNothing(MyTemp2DataTable) Then
                                            MyTemp2DataTable.TableName = "EventTag_OldValue"
                                            modDeclaration.MySourceDataSet.Tables.Add(MyTemp2DataTable)
                                            MyTemp2DataTable = Nothing
                                        End If
                                        modDeclaration.MySourceDataSet.AcceptChanges()
                                    End If

                                End If

                            End If
                        Catch ex As Exception

                            WriteErrorLogFile("CreateReport Fetch Event Source Data:- " + ex.Message)
                        End Try
                        ' The cache is written only after a live fetch, so data that was just read
                        ' from the cache is not rewritten.
                        If modDeclaration.ApplicationSetup_DT.Rows(0)("DataCaching").ToString = "Y" Then
                            WriteSourceDataToFile()
                        End If
                    End If
                End If
            Catch ex As Exception
                ' The log names the SourceType held in MyTempDataTable at the moment of failure,
                ' or is left blank if that table is empty.
                WriteErrorLogFile("CreateReport Fetch Source Data From:- " + If(MyTempDataTable IsNot Nothing AndAlso MyTempDataTable.Rows.Count > 0, MyTempDataTable.Rows(0)("SourceType").ToString, String.Empty) + vbCrLf + ex.Message)
            End Try
        Finally
            ' Only these scratch tables are disposed; the DataSet holds separate copies, which are
            ' not affected.
            If Not IsNothing(MyTempDataTable) Then
                MyTempDataTable.Dispose()
                MyTempDataTable = Nothing
            End If

            If Not IsNothing(MyTemp2DataTable) Then
                MyTemp2DataTable.Dispose()
                MyTemp2DataTable = Nothing
            End If
            ' This entry is logged on every call, including failures and calls where there were no
            ' tag rows.
            WriteErrorLogFileXml("Report Processing", String.Empty, "Received Response From Source", String.Empty, String.Empty, TranslateDateTime(Now), String.Empty)
        End Try

    End Sub

End Class
