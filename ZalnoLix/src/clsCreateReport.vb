Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Math
Imports System.IO
Imports System.ComponentModel
Imports System.Management
Imports AldeBex_Functions

Imports System.Security.Cryptography
Imports Opc.Hda
Imports Opc.Da
Imports BatchModeling
Imports ZalnoLix.modGeneralFunctions
Imports ZalnoLix.modReportFunctions
Imports ZalnoLix.modGlobalFunctions
Imports System.Data.SQLite

''' <summary>
''' Builds one PDF report for each CreateReport call. It walks the report sections in order and
''' picks each section's configured tables. TableDataTable fetches their data from OPC HDA, OPC DA
''' or SQL sources, and clsiTextSharpClass lays that data out, either stacked down the page or side
''' by side in a horizontal container. Nearly all working values are class fields shared between the
''' methods, so calls on one instance must not overlap, and each method expects the fields that
''' CreateReport's call sequence has set before it.
''' </summary>
Public Class clsCreateReport

#Region "iTextsharp Class Declaration"
    ''' <summary>
    ''' Worker passed into CreateReport. ReportSectionTables polls it for cancellation, and it is
    ''' forwarded to the progress updates, page header, data readers and pivots, so all of them
    ''' report into the same progress.
    ''' </summary>
    Dim objBackGroundWorker As BackgroundWorker
    Dim pdfDoc As Document
    Dim objTable As PdfPTable
    Dim objHorizontalTable As PdfPTable
    Dim objParagraph As Paragraph
    Dim intMainLoop As Integer
    Dim intSourceTableLoop As Integer
    Dim intTagTableLoop As Integer
    Dim strReportSection As String
    Dim intTimeOffSet As Integer
    ''' <summary>
    ''' Shared loop counter. SQLWhereCaluse and the SQL query builders each loop on this field, so a
    ''' builder must finish its own loop before it calls SQLWhereCaluse, as ColumnTableSQlQuery
    ''' does. Otherwise the counter would be reset under it.
    ''' </summary>
    Dim indexLoop As Integer
    Dim indexLoop1 As Integer
    ''' <summary>
    ''' Holds MAX(TableFlowBreak) in CreateReport first, then is reused there as the loop counter
    ''' over horizontal groups.
    ''' </summary>
    Dim indexLoop1Count As Integer
    ''' <summary>
    ''' Tables of the section being rendered, ordered by TableSrNo. ReportSectionTables and
    ''' CreateEventTable index into it by position, and HorizontalTable replaces it with only the
    ''' tables of one horizontal group before rendering them.
    ''' </summary>
    Dim MyReports_Tables As DataTable
    Dim MyReports_Tables_Cells As DataTable
    Dim MyReports_Tables_Cells_Controls As DataTable
    ''' <summary>
    ''' Tag rows of the single source now being read. Every SQL query builder and SQLWhereCaluse
    ''' take their table, column, offset and filter settings from its first row, so its rows must
    ''' all share one SourceId, as the Select in TableDataTable ensures.
    ''' </summary>
    Dim MyTableTagTable As DataTable
    ''' <summary>
    ''' All tag rows for the current layout table across every source; TableDataTable splits it by
    ''' SourceId into MyTableTagTable.
    ''' </summary>
    Dim MyTableTagTable_Source As DataTable
    Dim MySourceDataTable As DataTable
    Dim MyMKTDataTable As DataTable
    Dim MyTempDataTable As DataTable
    Dim MyTemp1DataTable As DataTable
    Dim MyTemp2DataTable As DataTable
    Dim MyTemp3DataTable As DataTable
    Dim MyTableDataTable As DataTable
    Dim MyFormulaDataTable As DataTable
    Dim intTableWidth As Integer
    Dim strMargins() As String
    Dim objPageSize As Rectangle
    Dim objItextSharp As clsiTextSharpClass
#End Region
#Region "SQL  Class Declaration"
    ''' <summary>
    ''' Set True by ReportSectionTables when a table gets past its filters; CreateReport writes a
    ''' placeholder paragraph when it is still False after every section.
    ''' </summary>
    Dim blnDataLoop As Boolean
    ''' <summary>
    ''' Scratch text reused by nearly every method, both for DataTable.Select filters and for SQL
    ''' text. Each builder overwrites it first, so its value means something only right after the
    ''' call that set it.
    ''' </summary>
    Dim strQuery As String
    Dim strTempString As String
    Dim strTempString1 As String
    ''' <summary>
    ''' Comma list of ids. FormulaTagIds fills it with TagConfigIds, and TableDataTable reads this
    ''' field rather than the function's return value. PivotTableSQlQuery clears it and refills it
    ''' with quoted TagIds.
    ''' </summary>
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
    ''' A new reader object is created for each source in TableDataTable. ObijOPCHDAServer is kept
    ''' in a field so that the per-source Catch can disconnect a server left connected by a failed
    ''' read.
    ''' </summary>
    Dim clsHDA As clsOPCHDA
    Dim ObijOPCHDAServer As Opc.Hda.Server = Nothing
    Dim clsDA As clsOPCDA
    Dim ObjOPCDAServer As GBDAAutomation.OPCServer = Nothing
    Dim clsPivot As Pivot
    ''' <summary>
    ''' Copied from CreateReport's argument. When it is "P", TableDataTable returns Nothing for
    ''' every table, and the graph filter in ReportSectionTables is not applied.
    ''' </summary>
    Dim ReportDisplayFormat As String
#End Region
 
    Dim strSQLConnectionString As String

    ''' <summary>
    ''' One relative width per table in a horizontal row, filled by HorizontalTable from each
    ''' table's summed row-0 cell widths; dblTotalWidth is their sum.
    ''' </summary>
    Dim dblTableWidth() As Single
    Dim dblTotalWidth As Single
    Dim MyDataView As New DataView()


#Region "PDF Class Declaration"

    Dim strTempPdfPath As String
    Dim objWaterMarkstamper As PdfStamper
    Dim objPdfreader As PdfReader
    Dim objWatermarkFont As Font
    Dim objoverPdfContentByte As PdfContentByte
    Dim objWaterMarkPhrase As Phrase
    Dim objPdfGState As PdfGState

#End Region
#Region "Subroutine to Fill the Report with the Required values"
    ''' <summary>
    ''' Writes the whole report into the file named by CreatePDFFileName and returns without output
    ''' when that name is empty. Page size, orientation, margins and control flow come from the
    ''' first row of Reports_DT, so that table must already hold this report's settings. A
    ''' PageMarigns value with fewer than four numbers throws before the file is created.
    ''' </summary>
    Public Sub CreateReport(ReportId As Long, strReportDisplayFormat As String, BackgroundWorker1 As BackgroundWorker)

        IndentationLeft = 0.0
        IndentationRight = 0.0
        pdfPath = CreatePDFFileName(pdfDoc)
        objBackGroundWorker = BackgroundWorker1

        ReportDisplayFormat = strReportDisplayFormat

        If pdfPath = String.Empty Then Return

        ' PageMarigns holds left,right,top,bottom in the order the Document constructor takes
        ' them. For example, "36,36,54,36" gives 36-point side margins, 54 at the top and 36 at
        ' the bottom.
        strMargins = Reports_DT.Rows(0)("PageMarigns").ToString.Split(",")

        Using pdfFilestream As New FileStream(pdfPath, FileMode.Create)

            objPageSize = GetPaperSize(Reports_DT.Rows(0)("PageSize"))

            ' A PaperOrientation of "P" keeps the page size as returned by GetPaperSize; any other
            ' value uses the rotated rectangle, which swaps width and height.
            pdfDoc = New Document(IIf(Reports_DT.Rows(0)("PaperOrientation") = "P", objPageSize, objPageSize.Rotate), CSng(strMargins(0)), CSng(strMargins(1)), CSng(strMargins(2)), CSng(strMargins(3)))
            Dim pdfWriter As PdfWriter = PdfWriter.GetInstance(pdfDoc, pdfFilestream)
            Dim pdfPageHeader As New clsPageHeader(ReportId, ReportDisplayFormat, objBackGroundWorker)
            ' The page event is attached before Open, so the header and footer handler is in place
            ' for the first page.
            pdfWriter.PageEvent = pdfPageHeader 'Add Report Title Page header and the footer

            pdfDoc.Open()

            blnDataLoop = False
            ' Sections run in enum order from Report_Header to Report_Footer, which fixes their
            ' order in the PDF. A failure inside one section is logged by the outer Catch, and the
            ' loop goes on with the next section.
            For intMainLoop = Report_Sections.Report_Header To Report_Sections.Report_Footer

                Try
                    strReportSection = GetReportSection(intMainLoop)
                    Try
                        strQuery = "ReportId=" & ReportId & " And ReportSection='" & strReportSection & "'"
                        ' CopyToDataTable throws when the filter matches no rows, so a section
                        ' without tables lands in this Catch and is skipped through NextIndex.
                        MyReports_Tables = Reports_Tables_DT.Select(strQuery, "TableSrNo").CopyToDataTable
                    Catch ex As Exception
                        MyReports_Tables = Nothing
                        GoTo NextIndex
                    End Try

                    ' A ControlFlow value of "H" for the section lays its tables out side by side;
                    ' any other value stacks them through ReportSectionTables.
                    If Reports_DT.Rows(0)(strReportSection & "ControlFlow") = "H" Then
                        ' RANK over each TableFlowBreak partition numbers that partition's tables
                        ' by TableSrNo, and tables sharing a rank form one TableGroup. Example:
                        ' flow breaks 0,0,1,1 on SrNo 1 to 4 give ranks 1,2,1,2, so group 1 holds
                        ' SrNo 1 and 3 and group 2 holds SrNo 2 and 4. CellWidth is the sum of
                        ' each table's row-0 cell widths.
                        strQuery = "Select * FROM
                                    (
                                        Select TableId, TableSrNo, TableFlowBreak,RANK() OVER ( PARTITION BY TableFlowBreak            ORDER BY TableSrNo 
                                    ) TableGroup, 
                                 (Select Sum(CellWidth)  From Reports_Tables_Cells RTC Where RTC.TableId=RT.TableId AND RowNo=0) as  CellWidth
                                  FROM Reports_Tables RT Where ReportId=" & ReportId & " And ReportSection='" & strReportSection & "') ORDER bY TableGroup"
                        MyTempDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
                        If MyTempDataTable Is Nothing OrElse MyTempDataTable.Rows.Count = 0 Then GoTo NextIndex

                        Try
                            ' When every TableFlowBreak is null, Compute returns DBNull, and the
                            ' conversion failure is caught and treated as 0.
                            indexLoop1Count = MyTempDataTable.Compute("MAX(TableFlowBreak)", String.Empty)
                        Catch ex As Exception
                            indexLoop1Count = 0

                        End Try

                        ' A maximum break of 0 puts every table of the section into a single
                        ' horizontal row.
                        If indexLoop1Count = 0 Then
                            HorizontalTable(MyTempDataTable, ReportId, pdfWriter)
                            GoTo NextIndex
                        End If
                        ' Otherwise each distinct TableGroup becomes its own horizontal row. Rows
                        ' come out in TableGroup order because the query sorted by that column and
                        ' the distinct view keeps first-appearance order.
                        MyTemp1DataTable = MyTempDataTable.DefaultView.ToTable(True, "TableGroup")
                        For indexLoop1Count = 0 To MyTemp1DataTable.Rows.Count - 1
                            MyTemp2DataTable = MyTempDataTable.Select("TableGroup=" & MyTemp1DataTable.Rows(indexLoop1Count)("TableGroup")).CopyToDataTable
                            HorizontalTable(MyTemp2DataTable, ReportId, pdfWriter)
                        Next
                        GoTo NextIndex



                    End If
                    ' Stacked layout: ReportSectionTables renders MyReports_Tables straight into
                    ' the document with no container.
                    ReportSectionTables(ReportId, pdfWriter, Nothing)
NextIndex:
                Catch ex As Exception
                    WriteErrorLogFile("CreateReport ReportSection:-" & strReportSection & vbNewLine & ex.Message)
                End Try

            Next

            ' Gives the document content when no table got past the filters; iTextSharp will not
            ' close a document that has no pages.
            If blnDataLoop = False Then
                pdfDoc.Add(New Paragraph("NO SECTION ARE CONFIGURED"))

            End If
            ' Close flushes the document through the writer into the FileStream, so it has to run
            ' before the Using block disposes the stream.
            pdfDoc.Close()

        End Using

    End Sub
#End Region
#Region "Creates an Events tables to be printed in the pdf report"

    ''' <summary>
    ''' Reshapes raw event rows into one row for each Active=1 row. Columns come from the controls
    ''' in row 1 of the layout, one per column number. Values come from the Active=1 row, except in
    ''' the end-date column, where they come from a matching Active=0 row. MyReports_Tables must be
    ''' the list TableIndex was taken from. Any exception is logged and the table built so far is
    ''' returned.
    ''' </summary>
    Private Function CreateEventTable(TableIndex As Integer, TableDataTable As DataTable) As DataTable

        Dim MyNewDatatable As DataTable = New DataTable 'DataTable of the Event Section
        Dim MyTableTagDataTable As DataTable = Nothing
        Dim MyActiveDataTable As DataTable = Nothing
        Dim MyToolBarDataTable As DataTable = Nothing
        Dim MyInActiveDataTable As DataTable = Nothing
        Dim MyTableTagString As DataTable = Nothing
        Dim indexLoop As Integer
        Dim indexLoop1 As Integer
        Dim strDateTime As String
        Dim MyNewDataRow As DataRow = Nothing
        Try
            If IsNothing(TableDataTable) OrElse TableDataTable.Rows.Count = 0 Then Return MyNewDatatable
            ' One row for each tag on each control of this table, with the control's row and
            ' column position; TagName can be empty for controls without a configured tag.
            strQuery = "SELECT RTC.ColumnNo,RTC.RowNo,RTCC.ControlId,RTCC.ControlType,RCCT.TagConfigId,TC.TagName FROM Reports_Tables_Cells_Controls_Tags RCCT 
                            INNER JOIN Reports_Tables_Cells_Controls RTCC ON RCCT.ControlId=RTCC.ControlId
                            INNER JOIN Reports_Tables_Cells RTC ON RTC.CellId=RTCC.CellId
                            LEFT JOIN Tag_Configuration TC ON TC.TagConfigId=RCCT.TagConfigId
                            WHERE RTC.TableId=" & MyReports_Tables.Rows(TableIndex)("TableId")
            MyTableTagDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
            If IsNothing(MyTableTagDataTable) OrElse MyTableTagDataTable.Rows.Count = 0 Then Return MyNewDatatable

            For indexLoop = 0 To MyReports_Tables.Rows(TableIndex)("TableCols") - 1
                ' A column number with no row-1 control makes CopyToDataTable throw, and the outer
                ' Catch then returns the columns built up to that point.
                MyToolBarDataTable = MyTableTagDataTable.Select("RowNo=1 And ColumnNo=" & CStr(indexLoop)).CopyToDataTable
                ' Column names are GetControlType text, "_" and the ControlId; the end-date test
                ' below depends on this prefix.
                strDateTime = GetControlType(MyToolBarDataTable.Rows(0)("ControlType")) & "_" & MyToolBarDataTable.Rows(0)("ControlId")
                If MyNewDatatable.Columns.Contains(strDateTime) = False Then MyNewDatatable.Columns.Add(strDateTime)
                MyNewDatatable.AcceptChanges()
            Next

            ' When no row is Active=1, CopyToDataTable throws and the outer Catch returns the
            ' header-only table.
            MyActiveDataTable = TableDataTable.Select("Active=1").CopyToDataTable
            If IsNothing(MyActiveDataTable) OrElse MyActiveDataTable.Rows.Count = 0 Then Return MyNewDatatable
            For indexLoop = 0 To MyActiveDataTable.Rows.Count - 1
                MyNewDataRow = MyNewDatatable.NewRow
                For indexLoop1 = 0 To MyReports_Tables.Rows(TableIndex)("TableCols") - 1
                    Try
                        ' Reset before each Select so that a column whose Select throws is
                        ' skipped, instead of reusing the previous column's tag. Only the first
                        ' tag in a column is used.
                        MyTableTagString = Nothing
                        MyTableTagString = MyTableTagDataTable.Select("TagName<>'' AND ColumnNo=" & CStr(indexLoop1)).CopyToDataTable
                    Catch ex As Exception

                    End Try
                    If IsNothing(MyTableTagString) OrElse MyTableTagString.Rows.Count = 0 Then Continue For
                    ' Position indexLoop1 in MyNewDatatable is matched to ColumnNo, which holds
                    ' when every column number added its own column above. The end-date value
                    ' comes from the Active=0 rows that share this row's EventAssociationID,
                    ' sorted descending on that tag so that row 0 holds the largest. Example: end
                    ' rows at 10:05 and 10:20 give 10:20.
                    If MyNewDatatable.Columns(indexLoop1).ColumnName.ToString.StartsWith(GetControlType(Control_Type.EventEndDateTime) & "_") Then
                        MyInActiveDataTable = TableDataTable.Select("Active=0 AND EventAssociationID='" & MyActiveDataTable.Rows(indexLoop)("EventAssociationID").ToString & "'", MyTableTagString.Rows(0)("TagName").ToString & " DESC").CopyToDataTable
                        MyNewDataRow(indexLoop1) = MyInActiveDataTable.Rows(0)(MyTableTagString.Rows(0)("TagName"))

                    Else
                        MyNewDataRow(indexLoop1) = MyActiveDataTable.Rows(indexLoop)(MyTableTagString.Rows(0)("TagName"))
                    End If
                Next
                MyNewDatatable.Rows.Add(MyNewDataRow)
                MyNewDatatable.AcceptChanges()

                Dim strTable2tValue() = MyActiveDataTable.Rows(indexLoop)("Tag2Value").ToString.Split("|")


            Next

        Catch ex As Exception
            WriteErrorLogFile("CreateEventTable:- " & ex.Message)
        Finally
            ' Intermediate tables are disposed here; MyNewDatatable is returned to the caller and
            ' is not disposed.
            If MyTableTagDataTable IsNot Nothing Then MyTableTagDataTable.Dispose()
            If MyActiveDataTable IsNot Nothing Then MyActiveDataTable.Dispose()
            If MyToolBarDataTable IsNot Nothing Then MyToolBarDataTable.Dispose()
            If MyInActiveDataTable IsNot Nothing Then MyInActiveDataTable.Dispose()
            If MyTableTagString IsNot Nothing Then MyTableTagString.Dispose()
            If MyNewDataRow IsNot Nothing Then MyNewDataRow = Nothing

        End Try
        Return MyNewDatatable


    End Function
#End Region

    ''' <summary>
    ''' Renders each table in MyReports_Tables, in row order, either into pdfDoc or, when
    ''' objHorizontalTable is given, into that container, which is added to the document once after
    ''' the loop. The parameter hides the field of the same name, so the container arrives only
    ''' through this argument.
    ''' </summary>
    Private Sub ReportSectionTables(ReportId As Integer, PdfWriter As PdfWriter, objHorizontalTable As PdfPTable)
        Dim indexLoop As Integer

        For indexLoop = 0 To MyReports_Tables.Rows.Count - 1
            strProgressSection = "PROCESSING DATA FOR:  - " & strReportSection
            UpdateProgressBar(-1, 100, objBackGroundWorker)
            ' Cancellation returns at once, before a pending horizontal container is added to the
            ' document.
            If objBackGroundWorker.CancellationPending = True Then Return
            ' In the DS section, a non-empty BatchEvents list keeps only the listed table ids.
            ' Wrapping both sides in commas makes matches whole: ",4,12," contains ",12," but not
            ' ",1,".
            If strReportSection = "DS" And ReportFormDataTable.Rows(0)("BatchEvents").ToString <> String.Empty Then
                strTempString = ReportFormDataTable.Rows(0)("BatchEvents").ToString
                If ("," & strTempString & ",").Contains("," & MyReports_Tables.Rows(indexLoop)("TableId") & ",") = False Then
                    Continue For
                End If
            End If
            ' With a GraphFilterOption and a display format other than "P", DS tables of type DAT
            ' or SUT are dropped unless the option contains "D", and STD tables are dropped unless
            ' it contains "G"; other types are never dropped here.
            If (ReportFormDataTable.Rows(0)("GraphFilterOption") & "") <> String.Empty And ReportDisplayFormat <> "P" Then
                If strReportSection = "DS" Then
                    If ((MyReports_Tables.Rows(indexLoop)("TableType") = "DAT" Or MyReports_Tables.Rows(indexLoop)("TableType") = "SUT") And ReportFormDataTable.Rows(0)("GraphFilterOption").ToString.Contains("D") = False) Then
                        Continue For
                    ElseIf MyReports_Tables.Rows(indexLoop)("TableType") = "STD" And ReportFormDataTable.Rows(0)("GraphFilterOption").ToString.Contains("G") = False Then
                        Continue For
                    End If
                End If
            End If


            ' Formula data is fetched for every type except EVT and handed to the
            ' clsiTextSharpClass that is created anew for each table.
            If MyReports_Tables.Rows(indexLoop)("TableType") <> "EVT" Then MyFormulaDataTable = TableDataTable(MyReports_Tables.Rows(indexLoop)("TableId"), "Formula") Else MyFormulaDataTable = Nothing

            objItextSharp = New clsiTextSharpClass(ReportId, strReportSection, PdfWriter, pdfDoc, ReportDisplayFormat, objBackGroundWorker, MyFormulaDataTable, Nothing)
            ' The table type goes straight to TableDataTable, where "MKT" switches on daily
            ' averaging; every other type is read and pivoted the same way.
            MyTableDataTable = TableDataTable(MyReports_Tables.Rows(indexLoop)("TableId"), MyReports_Tables.Rows(indexLoop)("TableType"))
            ' SPT and DPT tables receive the horizontal container directly. Other types come back
            ' as a PdfPTable, which takes its spacing from the layout row and goes to IndentTable
            ' together with the container. A Nothing table is skipped.
            If MyReports_Tables.Rows(indexLoop)("TableType") = "SPT" Then
                objItextSharp.CreateTable_Split(indexLoop, MyTableDataTable, objHorizontalTable)

            ElseIf MyReports_Tables.Rows(indexLoop)("TableType") = "DPT" Then
                objItextSharp.CreateTable_DatePivot(indexLoop, MyTableDataTable, objHorizontalTable)
            Else
                If MyReports_Tables.Rows(indexLoop)("TableType") = "EVT" Then MyTableDataTable = CreateEventTable(indexLoop, MyTableDataTable)
                objTable = objItextSharp.CreateTable(indexLoop, MyTableDataTable)
                If objTable IsNot Nothing Then
                    objTable.SpacingAfter = MyReports_Tables.Rows(indexLoop)("SpacingAfter")
                    objTable.SpacingBefore = MyReports_Tables.Rows(indexLoop)("SpacingBefore")
                    IndentTable(pdfDoc, objTable, objHorizontalTable)
                End If
            End If

            ' Page breaks apply only in stacked layout, because a horizontal container is added to
            ' the document as one element after the loop.
            If objHorizontalTable Is Nothing Then
                If MyReports_Tables.Rows(indexLoop)("PageBreakAfter") = 1 Then pdfDoc.NewPage()
            End If
            blnDataLoop = True

        Next
        If objHorizontalTable IsNot Nothing Then pdfDoc.Add(objHorizontalTable)
    End Sub
#Region "Sub Routine to create a data set which will be used to fill in the table"

    ''' <summary>
    ''' Fetches data for one layout table: it picks the tag rows, splits them by SourceId and reads
    ''' each source with its own protocol. Each source assigns objTableDataTable afresh, so the
    ''' result is whatever the last source to reach an assignment produced. A failed OPC connection
    ''' ends the whole call through endTable instead of moving to the next source.
    ''' </summary>
    Public Function TableDataTable(lngTableId As Long, strTableType As String) As DataTable

        Dim objTableDataTable As DataTable = Nothing
        If ReportDisplayFormat = "P" Then Return objTableDataTable

        ' The "Formula" type reads the tags named in the table's formulas and conditions.
        ' FormulaTagIds leaves their TagConfigIds in strFloatTagIds, and the SQLite query joins
        ' each tag to its source settings.
        If strTableType = "Formula" Then
            FormulaTagIds(lngTableId)
            If strFloatTagIds = String.Empty Then Return objTableDataTable
            strQuery = "SELECT SC.*,TC.TagConfigId,TagPath,TagName,TagId FROM Tag_Configuration TC 
                        INNER JOIN Source_Config SC ON SC.SourceId=TC.SourceId
                        WHERE TagConfigId in (" & strFloatTagIds & ")"
            MyTableTagTable_Source = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)

        Else
            Try
                strQuery = "TableId=" & lngTableId
                ' Tag rows are narrowed by the form: Sub_UnitId takes precedence over UnitId, and
                ' with neither set only tags without a unit (null, '0' or '') qualify. ProductId
                ' narrows further when it is set.
                If ReportFormDataTable.Rows(0)("Sub_UnitId") & "" <> String.Empty Then
                    strQuery &= " And (UnitId='" & SqlLiteral(ReportFormDataTable.Rows(0)("Sub_UnitId")) & "')"

                ElseIf ReportFormDataTable.Rows(0)("Sub_UnitId") & "" = String.Empty And ReportFormDataTable.Rows(0)("UnitId") <> String.Empty Then
                    strQuery &= " And (UnitId='" & SqlLiteral(ReportFormDataTable.Rows(0)("UnitId")) & "')"
                Else
                    strQuery &= " And (UnitId  IS NULL OR UnitId='0' or UnitId='')"
                End If
                If (ReportFormDataTable.Rows(0)("ProductId") & "") <> String.Empty Then
                    strQuery &= " AND ProductId = " & ReportFormDataTable.Rows(0)("ProductId")
                End If
                MyTableTagTable_Source = Reports_Tag_DataTable.Select(strQuery).CopyToDataTable
            Catch ex As Exception
                'Try again to selct Tag which does not matter to Unit/Sub_UnitId
                Try
                    ' Reached when the first filter matched nothing, because CopyToDataTable
                    ' throws on an empty match. When this fallback also finds nothing, the call
                    ' returns Nothing through endTable.
                    strQuery = "TableId=" & lngTableId & " And (UnitId  IS NULL OR UnitId='0' or UnitId='')"
                    strQuery &= " And (ProductId  IS NULL OR ProductId='0' or ProductId='')"
                    MyTableTagTable_Source = Reports_Tag_DataTable.Select(strQuery).CopyToDataTable
                Catch ex1 As Exception
                    WriteErrorLogFile("No Tags for:-" & lngTableId & " " & ex1.Message)
                    GoTo endTable
                End Try
            End Try
        End If


        If MyTableTagTable_Source Is Nothing OrElse MyTableTagTable_Source.Rows.Count = 0 Then GoTo endTable

        ' Distinct SourceIds, in order of first appearance, drive one read per source.
        MySourceDataTable = MyTableTagTable_Source.DefaultView.ToTable(True, "SourceId")
        Try
            For intSourceTableLoop = 0 To MySourceDataTable.Rows.Count - 1
                Try
                    If strTableType = "Formula" Then
                        MyTableTagTable = MyTableTagTable_Source.Select("SourceId=" & MySourceDataTable.Rows(intSourceTableLoop)("SourceId")).CopyToDataTable

                    Else
                        Try

                            ' Non-formula tags leave out BatchNo and BatchId controls. A source
                            ' that has only such tags throws in CopyToDataTable and is skipped.
                            strQuery = "TableId=" & lngTableId & " AND SourceId=" & MySourceDataTable.Rows(intSourceTableLoop)("SourceId") & " And (ControlType <>" & Control_Type.BatchNo & " And ControlType <>" & Control_Type.BatchId & ")"
                            MyTableTagTable = MyTableTagTable_Source.Select(strQuery).CopyToDataTable
                        Catch ex As Exception
                            Continue For
                        End Try
                    End If



                    strProgress = strProgressSection & " " & MyTableTagTable.Rows(0)("SourceType")
                    UpdateProgressBar(-1, 100, objBackGroundWorker)

                    ' The HDA window follows the report. Report type BH uses the batch start and
                    ' end. Otherwise a set ShiftId selects the shift times, and failing that the
                    ' form's From and To times are used. intLogInterval is passed as the interval.
                    If MyTableTagTable.Rows(0)("SourceType") = "OPC HDA" Then
                        clsHDA = New clsOPCHDA


                        ObijOPCHDAServer = clsHDA.ConnectOPCServer(MyTableTagTable.Rows(0)("SourceServer"), True)

                        If ObijOPCHDAServer Is Nothing Then GoTo endTable

                        If Reports_DT.Rows(0)("ReportType") = "BH" Then
                            objTableDataTable = clsHDA.ReadTagValue(MyTableTagTable, TranslateDateTime(ReportFormDataTable.Rows(0)("BatchStartTime")), TranslateDateTime(ReportFormDataTable.Rows(0)("BatchEndTime")), intLogInterval, ObijOPCHDAServer, objBackGroundWorker, strTableType, True, "", Nothing)
                        Else
                            If ReportFormDataTable.Rows(0)("ShiftId") & "" <> String.Empty Then
                                objTableDataTable = clsHDA.ReadTagValue(MyTableTagTable, TranslateDateTime(ReportFormDataTable.Rows(0)("ShiftStartTime")), TranslateDateTime(ReportFormDataTable.Rows(0)("ShiftEndTime")), intLogInterval, ObijOPCHDAServer, objBackGroundWorker, strTableType, True, "", Nothing)
                            Else
                                objTableDataTable = clsHDA.ReadTagValue(MyTableTagTable, TranslateDateTime(ReportFormDataTable.Rows(0)("FromDateTime")), TranslateDateTime(ReportFormDataTable.Rows(0)("ToDateTime")), intLogInterval, ObijOPCHDAServer, objBackGroundWorker, strTableType, True, "", Nothing)
                            End If
                        End If

                        ' A read that returns no table disconnects the server and moves on to the
                        ' next source. Nothing stays in objTableDataTable unless a later source
                        ' replaces it.
                        If objTableDataTable Is Nothing Then

                            If Not ObijOPCHDAServer Is Nothing Then If ObijOPCHDAServer.IsConnected = True Then ObijOPCHDAServer.Disconnect()

                            Continue For
                        End If
                        Try
                            If Reports_DT.Rows(0)("ReportType") = "BH" Then
                                strToDateTime = TranslateDateTime(ReportFormDataTable.Rows(0)("BatchEndTime"))
                            ElseIf ReportFormDataTable.Rows(0)("ShiftId") & "" <> String.Empty Then
                                strToDateTime = TranslateDateTime(ReportFormDataTable.Rows(0)("ShiftEndTime"))
                            Else
                                strToDateTime = TranslateDateTime(ReportFormDataTable.Rows(0)("ToDateTime"))
                            End If

                            ' DateDiff is negative when the last row is earlier than the report
                            ' end, and then a one-second read starting at the end time is
                            ' appended. Example: end 08:00:00 and last row 07:59:00 give -60, so
                            ' 08:00:00 to 08:00:01 is read and its rows imported. An empty table
                            ' throws on Rows(-1), which is only logged.
                            If DateDiff(DateInterval.Second, CDate(strToDateTime), CDate(objTableDataTable.Rows(objTableDataTable.Rows.Count - 1)("LogDateTime"))) < 0 Then
                                strFromDateTime = TranslateDateTime(strToDateTime)
                                strToDateTime = TranslateDateTime(DateAdd(DateInterval.Second, 1, CDate(strFromDateTime)))

                                MyTempDataTable = clsHDA.ReadTagValue(MyTableTagTable, strFromDateTime, strToDateTime, intLogInterval, ObijOPCHDAServer, objBackGroundWorker, strTableType, True, "", Nothing)
                                If MyTempDataTable IsNot Nothing Then
                                    For indexLoop1 = 0 To MyTempDataTable.Rows.Count - 1
                                        objTableDataTable.ImportRow(MyTempDataTable.Rows(indexLoop1))
                                    Next
                                End If
                            End If
                        Catch ex As Exception
                            WriteErrorLogFile("Checking of last Record" & vbNewLine & ex.Message)
                        End Try


                        ' MKT tables are collapsed to one averaged value per tag per day before
                        ' pivoting.
                        If strTableType = "MKT" Then objTableDataTable = GetMKTDataTable(objTableDataTable)

                        ' PivotData is given LogDateTime as the row key, TagValue as the value and
                        ' TagConfigId as the column key; PivotTableSQlQuery also names its columns
                        ' by TagConfigId.
                        clsPivot = New Pivot(objTableDataTable, objBackGroundWorker, 0, Nothing)
                        strProgress = strProgressSection & " Pivoting Data " & MyTableTagTable.Rows(0)("SourceType")
                        objTableDataTable = clsPivot.PivotData("LogDateTime", "TagValue", "TagConfigId")
                        strProgress = strProgressSection & " " & MyTableTagTable.Rows(0)("SourceType")

                        If Not ObijOPCHDAServer Is Nothing Then If ObijOPCHDAServer.IsConnected = True Then ObijOPCHDAServer.Disconnect()
                        Delay(1)
                    ElseIf MyTableTagTable.Rows(0)("SourceType") = "SQL" Or MyTableTagTable.Rows(0)("SourceType") = "SQL_CSV" Then  'SqL 
                        ' The SQL text is chosen in this order: a CustomQuery with SQLWhereCaluse
                        ' appended, then TableType C, R, B in section DS, WCC, and B in any other
                        ' section. A TableType that matches none of these leaves strQuery empty.
                        strSQLConnectionString = GetSqlconnectionString(MyTableTagTable.Rows(0)("SourceId"), False, Nothing)
                        strQuery = String.Empty
                        '****************************  Attaching Where Caluse to each Table  Start ********************************************************************************************************
                        If MyTableTagTable.Rows(0)("CustomQuery") & "" <> String.Empty Then
                            strQuery = CustomQuery(MyTableTagTable.Rows(0)("CustomQuery"))
                            strQuery = strQuery & SQLWhereCaluse()

                        ElseIf MyTableTagTable.Rows(0)("TableType") = "C" Then 'Column Type table
                            strQuery = ColumnTableSQlQuery()

                        ElseIf MyTableTagTable.Rows(0)("TableType") = "R" Then 'Row Type table
                            strQuery = PivotTableSQlQuery()
                        ElseIf MyTableTagTable.Rows(0)("TableType") = "B" And MyTableTagTable.Rows(0)("ReportSection") = "DS" Then 'Batch Data
                            strQuery = BatchDataTableSQlQuery()
                        ElseIf MyTableTagTable.Rows(0)("TableType") = "WCC" Then ' WinCC OLE DB TABLE
                            strQuery = WinCCTableSQlQuery()
                        ElseIf MyTableTagTable.Rows(0)("TableType") = "B" And MyTableTagTable.Rows(0)("ReportSection") <> "DS" Then 'Batch Data
                            strQuery = BatchTableSQlQuery()
                        End If
                        ' An interval above 60 thins the rows, except for custom and WCC queries.
                        ' The anchor is the batch start if set, else the shift start, else
                        ' FromDateTime. A row survives when its time cut to the minute equals the
                        ' anchor plus a whole number of intervals. Example: anchor 06:00, interval
                        ' 300: 06:05:20 gives 320/300=1, so 06:05:00, and is kept; 06:07:30 also
                        ' maps to 06:05:00 but its minute is 06:07, so it is dropped.
                        If intLogInterval > 60 And MyTableTagTable.Rows(0)("CustomQuery") & "" = String.Empty And MyTableTagTable.Rows(0)("TableType") <> "WCC" Then
                            If ReportFormDataTable.Rows(0)("BatchStartTime") <> String.Empty Then
                                strFromDateTime = SqlLiteral(ReportFormDataTable.Rows(0)("BatchStartTime"))
                            ElseIf ReportFormDataTable.Rows(0)("ShiftId") <> String.Empty Then
                                strFromDateTime = SqlLiteral(ReportFormDataTable.Rows(0)("ShiftStartTime"))
                            Else
                                strFromDateTime = SqlLiteral(ReportFormDataTable.Rows(0)("FromDateTime"))
                            End If
                            ' Among the queries reaching this point, only PivotTableSQlQuery
                            ' output contains PIVOT, and its outermost SELECT has no WHERE yet, so
                            ' the filter is appended bare. Other queries are wrapped first.
                            If strQuery.Contains("PIVOT") Then
                                strQuery = strQuery & " WHERE CAST(CONVERT(CHAR(16), CONVERT(VARCHAR(23),LOGDATETIME,121),20) AS datetime) = DATEADD(SECOND,(DATEDIFF(SECOND, '" & strFromDateTime & "', LOGDATETIME) /" & intLogInterval & ") *" & intLogInterval & ",'" & strFromDateTime & "')"
                            Else
                                ' Non-pivot queries go through two filters. The inner one keeps
                                ' rows whose minute equals RefDate, a grid of intLogInterval/60
                                ' minutes counted from 1990-01-01 (300 gives 5). The outer one
                                ' applies the anchor grid described above.
                                strQuery = "SELECT * FROM ( " & vbNewLine & "SELECT *,DATEADD(MINUTE,(DATEDIFF(MINUTE, '1990-01-01T00:00:00', CONVERT(CHAR(16), LogDateTime,20)) /" & (intLogInterval / 60).ToString & "  ) * " & intLogInterval / 60 & ",'1990-01-01T00:00:00') As RefDate FROM ( " & vbNewLine & strQuery & vbNewLine & " ) RT ) LT WHERE CONVERT(CHAR(16), LogDateTime,20) = RefDate"
                                strQuery = "SELECT * FROM ( " & vbNewLine & strQuery & " ) LT  WHERE CAST(CONVERT(CHAR(16), CONVERT(VARCHAR(23),LOGDATETIME,121),20) AS datetime) = DATEADD(SECOND,(DATEDIFF(SECOND, '" & strFromDateTime & "', LOGDATETIME) /" & intLogInterval & ") *" & intLogInterval & ",'" & strFromDateTime & "')"

                            End If

                        End If
                        strTempString = String.Empty
                        ' A PollSimilarDB value of 0 repeats the query against every other online
                        ' database on the server that has dbo.<DataTable>, joining the copies with
                        ' UNION ALL. The source's own SourceDataBase is skipped because the base
                        ' query already reads it.
                        If MyTableTagTable.Rows(0)("PollSimilarDB") = 0 Then
                            strTempString = "SELECT name FROM   sys.databases WHERE  CASE WHEN state_desc = 'ONLINE' 
                        THEN OBJECT_ID(QUOTENAME(name) + '.[dbo].[" & MyTableTagTable.Rows(0)("DataTable") & "]', 'U') END IS NOT NULL"
                            MyTempDataTable = GetSQLDataTable(strTempString, strSQLConnectionString, False, Nothing)
                            strTempString = String.Empty
                            If MyTempDataTable Is Nothing = False AndAlso MyTempDataTable.Rows.Count > 0 Then
                                For indexLoop1 = 0 To MyTempDataTable.Rows.Count - 1
                                    If MyTempDataTable.Rows(indexLoop1)("name") = MyTableTagTable.Rows(0)("SourceDataBase") Then Continue For
                                    strTempString1 = "[" & MyTempDataTable.Rows(indexLoop1)("name") & "]" & ".dbo." & "[" & MyTableTagTable.Rows(0)("DataTable") & "]"
                                    If strTempString <> String.Empty Then strTempString = strTempString & " UNION ALL " & vbNewLine
                                    ' The table name is swapped for a three-part name, and because
                                    ' the base query already brackets it, doubled brackets are
                                    ' collapsed. Example: "[Log]" becomes "[[Arch].dbo.[Log]]" and
                                    ' then "[Arch].dbo.[Log]".
                                    strTempString = strTempString & strQuery.Replace(MyTableTagTable.Rows(0)("DataTable"), strTempString1)
                                    strTempString = strTempString.Replace("[[", "[")
                                    strTempString = strTempString.Replace("]]", "]")
                                Next
                            End If
                        End If
                        If strTempString <> String.Empty Then strQuery &= vbNewLine & " UNION ALL " & strTempString

                        ' With a DateTimeCol, built queries are ordered by their LogDateTime
                        ' alias; placed after any UNION ALL, the ORDER BY sorts the combined
                        ' result. A custom query without its own ORDER BY is wrapped and ordered
                        ' by DateTimeCol itself.
                        If MyTableTagTable.Rows(0)("DateTimeCol") & "" <> String.Empty And MyTableTagTable.Rows(0)("CustomQuery") & "" = String.Empty Then  ' Order By Datetime Asc
                            strQuery &= " Order By LogDateTime"
                        ElseIf MyTableTagTable.Rows(0)("DateTimeCol") & "" <> String.Empty And MyTableTagTable.Rows(0)("CustomQuery") & "" <> String.Empty Then
                            If strQuery.ToUpper.Contains("ORDER BY") = False Then
                                strQuery = "SELECT * FROM (" & vbNewLine & strQuery & vbNewLine & " ) MT"
                                strQuery &= " ORDER BY " & MyTableTagTable.Rows(0)("DateTimeCol") & ""
                            End If
                        End If
                        objTableDataTable = GetSQLDataTable(strQuery, strSQLConnectionString, False, Nothing)


                        ' WCC results are renamed to the LogDateTime, TagValue and TagId names
                        ' used for the pivot, with VariantValue taking precedence over RealValue.
                        ' A missing column is logged, and the pivot still runs on whatever names
                        ' the table has.
                        If MyTableTagTable.Rows(0)("TableType") = "WCC" Then
                            If objTableDataTable IsNot Nothing Then
                                Try
                                    objTableDataTable.Columns("TimeStamp").ColumnName = "LogDateTime"
                                    If objTableDataTable.Columns.Contains("VariantValue") Then
                                        objTableDataTable.Columns("VariantValue").ColumnName = "TagValue"
                                    ElseIf objTableDataTable.Columns.Contains("RealValue") Then
                                        objTableDataTable.Columns("RealValue").ColumnName = "TagValue"
                                    End If
                                    objTableDataTable.Columns("ValueID").ColumnName = "TagId"
                                Catch ex As Exception
                                    WriteErrorLogFile("Rename Col: - " & ex.Message)
                                End Try
                                objTableDataTable.AcceptChanges()
                                ' The negated TimeOffset goes to Pivot, opposite in sign to the
                                ' DateAdd shift that WinCCTableSQlQuery applied to the request
                                ' window.
                                intTimeOffSet = -Val(MyTableTagTable.Rows(0)("TimeOffset"))
                                clsPivot = New Pivot(objTableDataTable, objBackGroundWorker, intTimeOffSet, Nothing)
                                strProgress = strProgressSection & " Pivoting Data " & MyTableTagTable.Rows(0)("SourceType")
                                objTableDataTable = clsPivot.PivotData("LogDateTime", "TagValue", "TagId")
                            End If
                        End If
                        ' The result is sorted by the column whose name equals DateTimeCol,
                        ' provided its first value is a date; otherwise the order from the server
                        ' or pivot stands.
                        Try
                            If objTableDataTable IsNot Nothing = True Then
                                If objTableDataTable.Rows.Count > 0 Then
                                    For indexLoop1 = 0 To objTableDataTable.Columns.Count - 1
                                        If IsDate(objTableDataTable.Rows(0)(indexLoop1)) = True And MyTableTagTable.Rows(0)("DateTimeCol").ToString = objTableDataTable.Columns(indexLoop1).ColumnName.ToString Then
                                            MyDataView = New DataView(objTableDataTable)
                                            'sort 
                                            MyDataView.Sort = objTableDataTable.Columns(indexLoop1).ToString
                                            objTableDataTable = MyDataView.ToTable
                                            Exit For
                                        End If
                                    Next

                                End If
                            End If
                        Catch ex As Exception
                            WriteErrorLogFile("TableDataTable(Sorting):- " & MyTableTagTable.Rows(0)("SourceType") & vbNewLine & ex.Message)
                        End Try

                    ElseIf MyTableTagTable.Rows(0)("SourceType") = "OPC DA" Then
                        ' The DA read takes no time window. After reading, the server is
                        ' disconnected and the rows are pivoted on TagConfigId like HDA data. A
                        ' failed connection ends the call through endTable.
                        clsDA = New clsOPCDA
                        ObjOPCDAServer = clsDA.ConnectOPCServer(MyTableTagTable.Rows(0)("SourceServer"), MyTableTagTable.Rows(0)("SourcePort") & "", False)

                        If ObjOPCDAServer Is Nothing Then GoTo endTable
                        objTableDataTable = clsDA.ReadTagValue(MyTableTagTable, ObjOPCDAServer)
                        ObjOPCDAServer.Disconnect()
                        clsPivot = New Pivot(objTableDataTable, objBackGroundWorker, 0, Nothing)
                        strProgress = strProgressSection & " Pivoting Data " & MyTableTagTable.Rows(0)("SourceType")
                        objTableDataTable = clsPivot.PivotData("LogDateTime", "TagValue", "TagConfigId")


                    End If


                Catch ex As Exception
                    ' A failure for one source disconnects a connected HDA server, logs the error
                    ' with the source type, and the loop goes on with the next source.
                    If Not ObijOPCHDAServer Is Nothing Then If ObijOPCHDAServer.IsConnected = True Then ObijOPCHDAServer.Disconnect()
                    WriteErrorLogFile("TableDataTable(For Loop)" & MyTableTagTable.Rows(0)("SourceType") & vbNewLine & ex.Message)

                End Try
            Next

        Catch ex As Exception
            WriteErrorLogFile("TableDataTable" & vbNewLine & ex.Message)
        End Try
endTable:


        Return objTableDataTable
    End Function
    ''*************************************************************************************
    Private Function TableDataTable_bak(lngTableId As Long, strTableType As String) As DataTable

        Dim objTableDataTable As DataTable = Nothing
        If ReportDisplayFormat = "P" Then Return objTableDataTable

        Try

            Try
                strQuery = "TableId=" & lngTableId
                '*****Fetch Tags from Tag_Configuration Table which are associated with the Table ID for WinCC OLE DB Table Handling donot use TagConfigIds*******
                If ReportFormDataTable.Rows(0)("Sub_UnitId") & "" = String.Empty Then
                    strQuery &= " And (UnitId='" & SqlLiteral(ReportFormDataTable.Rows(0)("UnitId")) & "' Or UnitId  IS NULL OR Unitid=0 )"
                ElseIf ReportFormDataTable.Rows(0)("Sub_UnitId") & "" <> String.Empty Then
                    strQuery &= " And (UnitId='" & SqlLiteral(ReportFormDataTable.Rows(0)("Sub_UnitId")) & "' Or UnitId  IS NULL OR Unitid=0 )"
                End If
                If ReportFormDataTable.Rows(0)("TagConfigIds") & "" <> String.Empty Then 'Gets the Tags used in Submited Form 
                    strQuery &= " AND TagConfigId in (" & ReportFormDataTable.Rows(0)("TagConfigIds") & ")"
                End If
                MyTableTagTable_Source = Reports_Tag_DataTable.Select(strQuery).CopyToDataTable
            Catch ex As Exception
                WriteErrorLogFile("No Tags for:-" & lngTableId)
                GoTo endTable
            End Try
            If MyTableTagTable_Source.Rows.Count = 0 Then GoTo endTable
            MySourceDataTable = MyTableTagTable_Source.DefaultView.ToTable(True, "SourceId")
            For intSourceTableLoop = 0 To MySourceDataTable.Rows.Count - 1
                Try
                    Try
                        strQuery = "TableId=" & lngTableId & " AND SourceId=" & MySourceDataTable.Rows(intSourceTableLoop)("SourceId") & " And (ControlType <>" & Control_Type.BatchNo & " OR ControlType <>" & Control_Type.BatchId & ")"
                        MyTableTagTable = MyTableTagTable_Source.Select(strQuery).CopyToDataTable
                    Catch ex As Exception
                        Continue For
                    End Try

                    strProgress = strProgressSection & " " & MyTableTagTable.Rows(0)("SourceType")
                    UpdateProgressBar(-1, 100, objBackGroundWorker)
                    'if report has no tags for this datasource the this table would not be included in the report for each data source
                    If MyTableTagTable.Rows(0)("SourceType") = "OPC HDA" Then
                        clsHDA = New clsOPCHDA
                        ObijOPCHDAServer = clsHDA.ConnectOPCServer(MyTableTagTable.Rows(0)("SourceServer"), True)
                        If ObijOPCHDAServer Is Nothing Then GoTo endTable
                        If Reports_DT.Rows(0)("ReportType") = "BH" Then
                            objTableDataTable = clsHDA.ReadTagValue(MyTableTagTable, TranslateDateTime(ReportFormDataTable.Rows(0)("BatchStartTime")), TranslateDateTime(ReportFormDataTable.Rows(0)("BatchEndTime")), intLogInterval, ObijOPCHDAServer, objBackGroundWorker, strTableType, True, "", Nothing)
                        ElseIf Reports_DT.Rows(0)("ReportType") = "DL" Or Reports_DT.Rows(0)("ReportType") = "MKT" Then
                            objTableDataTable = clsHDA.ReadTagValue(MyTableTagTable, TranslateDateTime(ReportFormDataTable.Rows(0)("FromDateTime")), TranslateDateTime(ReportFormDataTable.Rows(0)("ToDateTime")), intLogInterval, ObijOPCHDAServer, objBackGroundWorker, strTableType, True, "", Nothing)
                        End If

                        If objTableDataTable Is Nothing Then
                            If Not ObijOPCHDAServer Is Nothing Then If ObijOPCHDAServer.IsConnected = True Then ObijOPCHDAServer.Disconnect()
                            Continue For
                        End If

                        If strTableType = "MKT" Then objTableDataTable = GetMKTDataTable(objTableDataTable)

                        clsPivot = New Pivot(objTableDataTable, objBackGroundWorker, 0, Nothing)
                        strProgress = strProgressSection & " Pivoting Data " & MyTableTagTable.Rows(0)("SourceType")
                        objTableDataTable = clsPivot.PivotData("LogDateTime", "TagValue", "TagConfigId")
                        strProgress = strProgressSection & " " & MyTableTagTable.Rows(0)("SourceType")

                        If Not ObijOPCHDAServer Is Nothing Then If ObijOPCHDAServer.IsConnected = True Then ObijOPCHDAServer.Disconnect()
                        Delay(1)
                    ElseIf MyTableTagTable.Rows(0)("SourceType") = "SQL" Or MyTableTagTable.Rows(0)("SourceType") = "SQL_CSV" Then  'SqL 
                        strSQLConnectionString = GetSqlconnectionString(MyTableTagTable.Rows(0)("SourceId"), False, Nothing)
                        strQuery = String.Empty
                        '****************************  Attaching Where Caluse to each Table  Start ********************************************************************************************************
                        If MyTableTagTable.Rows(0)("CustomQuery") & "" <> String.Empty Then
                            strQuery = CustomQuery(MyTableTagTable.Rows(0)("CustomQuery"))
                        ElseIf MyTableTagTable.Rows(0)("TableType") = "C" Then 'Column Type table
                            strQuery = ColumnTableSQlQuery()
                        ElseIf MyTableTagTable.Rows(0)("TableType") = "R" Then 'Row Type table
                            strQuery = PivotTableSQlQuery()
                        End If
                        intLogInterval = intLogInterval / 60
                        If intLogInterval > 1 Then
                            strQuery = "SELECT * FROM ( " & vbNewLine & strQuery.Replace("SELECT LogDateTime", "SELECT LogDateTime,DATEADD(MINUTE,(DATEDIFF(MINUTE, '1990-01-01T00:00:00', LogDateTime) /" & intLogInterval.ToString & "  ) * " & intLogInterval & ",'1990-01-01T00:00:00') As RefDate ") & " ) LT WHERE CONVERT(CHAR(16), LogDateTime,20) = RefDate"
                        End If
                        If MyTableTagTable.Rows(0)("DateTimeCol") & "" <> String.Empty Then strQuery &= " Order By LogDateTime"  ' Order By Datetime Asc
                        objTableDataTable = GetSQLDataTable(strQuery, strSQLConnectionString, True, Nothing)
                    End If

                Catch ex As Exception
                    WriteErrorLogFile("TableDataTable(For Loop)" & MyTableTagTable.Rows(0)("SourceType") & vbNewLine & ex.Message)
                End Try
            Next

endTable:


        Catch ex As Exception
            WriteErrorLogFile("TableDataTable" & vbNewLine & ex.Message)
        End Try

        Return objTableDataTable
    End Function
    ''' <summary>
    ''' Collects the TagConfigIds a table's formulas refer to into strFloatTagIds. It looks in two
    ''' places, the replace-condition strings and the ControlText templates of the table's controls,
    ''' each narrowed to the form's unit. The field keeps the first pass's ids even when the second
    ''' query finds nothing and Nothing is returned.
    ''' </summary>
    Private Function FormulaTagIds(ByVal lngTableId As Long) As String
        Dim indexLoop As Integer
        strQuery = "Select ReplaceColorCondition,ReplaceFontCondition,ReplaceTextCondition From            
            Reports_Tables_Cells_Controls_Tags RTCCT 
            Inner Join Reports_Tables_Cells_Controls RTCC On RTCC.ControlId=RTCCT.ControlId
            Inner Join Reports_Tables_Cells RTC On RTC.CellId=RTCC.CellId
            Where RTC.TableId=" & lngTableId & "
            And (ReplaceColorCondition IS NOT NULL Or trim(ReplaceColorCondition) <> '')
            And (ReplaceFontCondition IS NOT NULL Or trim(ReplaceFontCondition) <> '')
            And (ReplaceTextCondition IS NOT NULL Or trim(ReplaceTextCondition) <> '')"
        If ReportFormDataTable.Rows(0)("UnitId") & "" <> String.Empty And ReportFormDataTable.Rows(0)("Sub_UnitId") & "" = String.Empty Then
            strQuery &= " AND (UnitId='" & SqlLiteral(ReportFormDataTable.Rows(0)("UnitId")) & "' Or UnitId is null)"
        ElseIf ReportFormDataTable.Rows(0)("Sub_UnitId") & "" <> String.Empty Then
            strQuery &= " And (UnitId='" & SqlLiteral(ReportFormDataTable.Rows(0)("Sub_UnitId")) & "' Or UnitId is null)"
        End If
        MyTempDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
        ' Cleared before parsing, so ids from the previous table do not carry into this one.
        strFloatTagIds = String.Empty
        If MyTempDataTable Is Nothing OrElse MyTempDataTable.Rows.Count = 0 Then
            'Do nothing
        Else
            'Get the Tag Ids of the TAGS use in Formula which has ColorCondition, FontCondiiton , TextCondition
            For indexLoop1 = 0 To MyTempDataTable.Rows.Count - 1
                Try
                    If (MyTempDataTable.Rows(indexLoop1)("ReplaceColorCondition") & "" <> String.Empty Or MyTempDataTable.Rows(indexLoop1)("ReplaceFontCondition") & "" <> String.Empty Or MyTempDataTable.Rows(indexLoop1)("ReplaceTextCondition") & "" <> String.Empty) Then
                        strStringArray = Nothing
                        ' Only the first of the color, font and text conditions that contains "~"
                        ' is parsed. It holds "|"-separated entries, and each entry's seventh "^"
                        ' part, split on "~", gives the id as its second element. Example:
                        ' "a^b^c^d^e^f^g~17" yields 17.
                        If (MyTempDataTable.Rows(indexLoop1)("ReplaceColorCondition") & "").ToString.Contains("~") Then
                            strStringArray = MyTempDataTable.Rows(indexLoop1)("ReplaceColorCondition").Split("|")
                        ElseIf (MyTempDataTable.Rows(indexLoop1)("ReplaceFontCondition") & "").ToString.Contains("~") Then
                            strStringArray = MyTempDataTable.Rows(indexLoop1)("ReplaceFontCondition").Split("|")
                        ElseIf (MyTempDataTable.Rows(indexLoop1)("ReplaceTextCondition") & "").ToString.Contains("~") Then
                            strStringArray = MyTempDataTable.Rows(indexLoop1)("ReplaceTextCondition").Split("|")
                        End If
                        If strStringArray Is Nothing Then Continue For
                        For indexLoop = 0 To strStringArray.Length - 1
                            ' An empty first entry abandons the whole condition. Entries with
                            ' fewer than seven parts are skipped, and any exception, such as a
                            ' seventh part without "~", drops the rest of that row.
                            If strStringArray(0) = String.Empty Or strStringArray(0) = Nothing Then Exit For
                            strFormulaArray = strStringArray(indexLoop).Split(New String() {"^"}, StringSplitOptions.RemoveEmptyEntries)
                            If strFormulaArray.Length < 7 Then Continue For
                            strFormulaArray = strFormulaArray(6).Split("~")
                            ' Wrapping the list in commas makes the duplicate check match whole
                            ' ids only, so 7 is not treated as present inside 17.
                            If ("," & strFloatTagIds & ",").Contains("," & strFormulaArray(1) & ",") = False Then
                                If strFloatTagIds <> String.Empty Then strFloatTagIds &= ","
                                strFloatTagIds &= strFormulaArray(1)
                            End If
                        Next
                    End If
                Catch ex As Exception

                End Try
            Next
        End If
        'Int Control Formula 
        strQuery = "Select ControlText From Reports_Tables_Cells_Controls_Tags RTCCT
                    Inner Join Reports_Tables_Cells_Controls RTCC On RTCCT.ControlId=RTCC.ControlId
                    Inner Join Reports_Tables_Cells RTC On RTC.CellId=RTCC.CellId
                    Where RTC.TableId=" & lngTableId & " AND ControlText <> '' "
        If ReportFormDataTable.Rows(0)("UnitId") & "" <> String.Empty And ReportFormDataTable.Rows(0)("Sub_UnitId") & "" = String.Empty Then
            strQuery &= " AND (UnitId='" & SqlLiteral(ReportFormDataTable.Rows(0)("UnitId")) & "' OR UnitId IS NULL )"
        ElseIf ReportFormDataTable.Rows(0)("Sub_UnitId") & "" <> String.Empty Then
            strQuery &= " And (UnitId='" & SqlLiteral(ReportFormDataTable.Rows(0)("Sub_UnitId")) & "' OR UnitId IS NULL)"
        End If
        MyTempDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)

        ' Returning here leaves strFloatTagIds holding the first pass's ids, which is what
        ' TableDataTable reads.
        If MyTempDataTable Is Nothing OrElse MyTempDataTable.Rows.Count = 0 Then Return Nothing
        For indexLoop1 = 0 To MyTempDataTable.Rows.Count - 1
            Try
                ' ControlText ids sit between braces. For example, "{12}+{15}*2" splits on "{"
                ' into "12}+" and "15}*2", giving 12 and 15. These are appended without a
                ' duplicate check.
                If MyTempDataTable.Rows(indexLoop1)("ControlText").ToString.Contains("{") Then
                    strFormulaArray = CStr(MyTempDataTable.Rows(indexLoop1)("ControlText")).Split(New String() {"{"}, System.StringSplitOptions.RemoveEmptyEntries)
                    For FormulaArrayindex = 0 To strFormulaArray.Length - 1
                        If strFormulaArray(FormulaArrayindex).Contains("}") Then
                            strStringArray = strFormulaArray(FormulaArrayindex).Split(New String() {"}"}, System.StringSplitOptions.RemoveEmptyEntries)
                            If strFloatTagIds <> String.Empty Then strFloatTagIds &= ","
                            strFloatTagIds &= strStringArray(0)
                        End If
                    Next

                End If
            Catch ex As Exception

            End Try

        Next

        If MyTempDataTable IsNot Nothing Then MyTempDataTable.Dispose()

        Return strFloatTagIds
    End Function
#End Region
    ''' <summary>
    ''' Averages TagValue per TagConfigId, TagPath and calendar day, stamping each result at
    ''' midnight. Example: readings of 20.0 at 08:00 and 22.0 at 16:00 for one tag on one day give a
    ''' single row of 21.0. Field(Of Long) and Field(Of Decimal) need those columns stored as those
    ''' types; any failure is logged and Nothing is returned.
    ''' </summary>
    Private Function GetMKTDataTable(ByVal TableDataTable As DataTable) As DataTable
        Try
            Dim selection =
                        From detalle In TableDataTable.AsEnumerable()
                        Group detalle By grupoClave = New With {Key .C1 = detalle("TagConfigId"), Key .C2 = detalle("TagPath"), Key .C3 = detalle.Field(Of Date)("LogDateTime").Date} Into g = Group
                        Select New With {
                            .TagConfigId = g(0).Field(Of Long)("TagConfigId"),
                            .TagPath = g(0).Field(Of String)("TagPath"),
                            .LogDateTime = g(0).Field(Of Date)("LogDateTime").Date,
                            .TagValue = g.Average(Function(fact) fact.Field(Of Decimal)("TagValue"))
                        }

            MyMKTDataTable = New DataTable()

            MyMKTDataTable.Columns.Add("TagConfigId", GetType(Long))
            MyMKTDataTable.Columns.Add("TagPath", GetType(String))
            MyMKTDataTable.Columns.Add("LogDateTime", GetType(Date))
            MyMKTDataTable.Columns.Add("TagValue", GetType(Decimal))


            For Each item In selection
                MyMKTDataTable.Rows.Add()
                MyMKTDataTable.Rows(MyMKTDataTable.Rows.Count - 1)("TagConfigId") = item.TagConfigId
                MyMKTDataTable.Rows(MyMKTDataTable.Rows.Count - 1)("TagPath") = item.TagPath
                MyMKTDataTable.Rows(MyMKTDataTable.Rows.Count - 1)("LogDateTime") = TranslateDateTime(item.LogDateTime)
                MyMKTDataTable.Rows(MyMKTDataTable.Rows.Count - 1)("TagValue") = item.TagValue
            Next
            MyMKTDataTable.AcceptChanges()
            Return MyMKTDataTable
        Catch ex As Exception
            WriteErrorLogFile("GetMKTDataTable" & vbNewLine & ex.Message)
            Return Nothing
        End Try

    End Function
#Region "Creates the SQL Where Caluse for the SQL Queries against the different Tables"

    ''' <summary>
    ''' Turns up to five filter slots from the first row of MyTableTagTable into SQL text. The first
    ''' empty WhereField ends the list, and a slot whose form value is blank or "0" is skipped. Each
    ''' slot becomes WhereFieldType, WhereOpenBracket, "( [field] op value OR ''=value)" and
    ''' WhereCloseBracket, so an empty value makes that slot's test true.
    ''' </summary>
    Private Function SQLWhereCaluse() As String 'Function to attach Where caluse for SQL
        Dim strWhereClause As String = " "

        For indexLoop = 1 To 5
            strTempString = String.Empty
            If MyTableTagTable.Rows(0)("WhereField" & indexLoop.ToString) & "" = String.Empty Then
                Exit For
            ElseIf ValidateWhereFilterValue(MyTableTagTable.Rows(0)("WhereFilter" & indexLoop.ToString & "")) = False Then
                Continue For
            End If

            ' Example: type AND, field Line, condition "=" and form value L1 give " AND ( [Line] =
            ' 'L1' OR ''='L1')", followed by the close-bracket text.
            strTempString &= " " & MyTableTagTable.Rows(0)("WhereFieldType" & indexLoop.ToString & "") & ""
            strTempString &= " " & MyTableTagTable.Rows(0)("WhereOpenBracket" & indexLoop.ToString & "") & ""
            strTempString &= " [" & MyTableTagTable.Rows(0)("WhereField" & indexLoop.ToString) & "]"

            ' For the like forms, the word "like" in the condition is replaced by the value, so
            ' "%like%" with abc gives Like '%abc%'. The not like forms below work the same way.
            If (MyTableTagTable.Rows(0)("WhereCondition" & indexLoop.ToString) & "" = "%like") Or (MyTableTagTable.Rows(0)("WhereCondition" & indexLoop.ToString) & "" = "like%") Or (MyTableTagTable.Rows(0)("WhereCondition" & indexLoop.ToString) & "" = "%like%") Then
                strTempString &= " Like '" & CStr(MyTableTagTable.Rows(0)("WhereCondition" & indexLoop.ToString) & "").Replace("like", ReplaceStr1(GetWhereFilterValue(MyTableTagTable.Rows(0)("WhereFilter" & indexLoop.ToString)))) & "'"

            End If

            If (MyTableTagTable.Rows(0)("WhereCondition" & indexLoop.ToString) & "" = "%not like" Or MyTableTagTable.Rows(0)("WhereCondition" & indexLoop.ToString) & "" = "not like%" Or ReplaceStr1(MyTableTagTable.Rows(0)("WhereCondition" & indexLoop.ToString) & "") = "%not like%") Then
                strTempString &= " not like '" & CStr(MyTableTagTable.Rows(0)("WhereCondition" & indexLoop.ToString) & "").Replace("not like", ReplaceStr1(GetWhereFilterValue(MyTableTagTable.Rows(0)("WhereFilter" & indexLoop.ToString) & ""))) & "'"
            End If
            If MyTableTagTable.Rows(0)("WhereCondition" & indexLoop.ToString) & "" = "=" Or MyTableTagTable.Rows(0)("WhereCondition" & indexLoop.ToString) & "" = "<>" Then
                strTempString &= " " & MyTableTagTable.Rows(0)("WhereCondition" & indexLoop.ToString) & ""

                strTempString &= " '" & ReplaceStr1(GetWhereFilterValue(MyTableTagTable.Rows(0)("WhereFilter" & indexLoop.ToString))) & "'"
            End If
            If MyTableTagTable.Rows(0)("WhereCondition" & indexLoop.ToString) & "" = ">" Or MyTableTagTable.Rows(0)("WhereCondition" & indexLoop.ToString) & "" = "<" Then
                strTempString &= " " & MyTableTagTable.Rows(0)("WhereCondition" & indexLoop.ToString) & ""
                Dim strFilterValue As String = ReplaceStr1(GetWhereFilterValue(MyTableTagTable.Rows(0)("WhereFilter" & indexLoop.ToString)))
                ' A number stays bare and compares as a number; any other value goes in quoted.
                strTempString &= " " & If(Double.TryParse(strFilterValue, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, Nothing), strFilterValue, "'" & strFilterValue & "'")

            End If
            ' The in and not in conditions use the raw WhereFilter text rather than the form
            ' value, with "^" separating items: "A^B" becomes ('A','B').
            If MyTableTagTable.Rows(0)("WhereCondition" & indexLoop.ToString) & "" = "in" Or MyTableTagTable.Rows(0)("WhereCondition" & indexLoop.ToString) & "" = "not in" Then
                strTempString &= " " & MyTableTagTable.Rows(0)("WhereCondition" & indexLoop.ToString) & ""
                strTempString &= " ('" & CStr(MyTableTagTable.Rows(0)("WhereFilter" & indexLoop.ToString) & "").Replace("^", "','") & "')"
            End If
            strTempString &= " OR ''='" & ReplaceStr1(GetWhereFilterValue(MyTableTagTable.Rows(0)("WhereFilter" & indexLoop.ToString))) & "')"
            ' The field gains an opening parenthesis so that the appended OR test closes within
            ' one group; WhereOpenBracket and WhereCloseBracket stay outside that group.
            strTempString = strTempString.Replace(" [" & MyTableTagTable.Rows(0)("WhereField" & indexLoop.ToString) & "]", "( [" & MyTableTagTable.Rows(0)("WhereField" & indexLoop.ToString) & "]")
            strTempString &= " " & MyTableTagTable.Rows(0)("WhereCloseBracket" & indexLoop.ToString) & ""
            strWhereClause &= " " & strTempString
        Next
        SQLWhereCaluse = strWhereClause
    End Function
    Private Function SQLWhereCaluse_bak() As String 'Function to attach Where caluse for SQL
        Dim strWhereClause As String = " "

        For indexLoop = 1 To 5
            strTempString = String.Empty
            If MyTableTagTable.Rows(0)("WhereField" & indexLoop.ToString) & "" = String.Empty Then
                Exit For
            ElseIf ValidateWhereFilterValue(MyTableTagTable.Rows(0)("WhereFilter" & indexLoop.ToString & "")) = False Then
                Continue For
            End If

            strWhereClause &= " " & MyTableTagTable.Rows(0)("WhereFieldType" & indexLoop.ToString & "") & ""
            strWhereClause &= " " & MyTableTagTable.Rows(0)("WhereOpenBracket" & indexLoop.ToString & "") & ""
            strWhereClause &= " [" & MyTableTagTable.Rows(0)("WhereField" & indexLoop.ToString) & "]"

            If (MyTableTagTable.Rows(0)("WhereCondition" & indexLoop.ToString) & "" = "%like") Or (MyTableTagTable.Rows(0)("WhereCondition" & indexLoop.ToString) & "" = "like%") Or (MyTableTagTable.Rows(0)("WhereCondition" & indexLoop.ToString) & "" = "%like%") Then
                strWhereClause &= " Like '" & CStr(MyTableTagTable.Rows(0)("WhereCondition" & indexLoop.ToString) & "").Replace("like", ReplaceStr1(GetWhereFilterValue(MyTableTagTable.Rows(0)("WhereFilter" & indexLoop.ToString)))) & "'"

            End If

            If (MyTableTagTable.Rows(0)("WhereCondition" & indexLoop.ToString) & "" = "%not like" Or MyTableTagTable.Rows(0)("WhereCondition" & indexLoop.ToString) & "" = "not like%" Or ReplaceStr1(MyTableTagTable.Rows(0)("WhereCondition" & indexLoop.ToString) & "") = "%not like%") Then
                strWhereClause &= " not like '" & CStr(MyTableTagTable.Rows(0)("WhereCondition" & indexLoop.ToString) & "").Replace("not like", ReplaceStr1(GetWhereFilterValue(MyTableTagTable.Rows(0)("WhereFilter" & indexLoop.ToString) & ""))) & "'"
            End If
            If MyTableTagTable.Rows(0)("WhereCondition" & indexLoop.ToString) & "" = "=" Or MyTableTagTable.Rows(0)("WhereCondition" & indexLoop.ToString) & "" = "<>" Then
                strWhereClause &= " " & MyTableTagTable.Rows(0)("WhereCondition" & indexLoop.ToString) & ""

                strWhereClause &= " '" & ReplaceStr1(GetWhereFilterValue(MyTableTagTable.Rows(0)("WhereFilter" & indexLoop.ToString))) & "'"
            End If
            If MyTableTagTable.Rows(0)("WhereCondition" & indexLoop.ToString) & "" = ">" Or MyTableTagTable.Rows(0)("WhereCondition" & indexLoop.ToString) & "" = "<" Then
                strWhereClause &= " " & MyTableTagTable.Rows(0)("WhereCondition" & indexLoop.ToString) & ""
                strWhereClause &= " " & ReplaceStr1(GetWhereFilterValue(MyTableTagTable.Rows(0)("WhereFilter" & indexLoop.ToString))) & ""

            End If
            If MyTableTagTable.Rows(0)("WhereCondition" & indexLoop.ToString) & "" = "in" Or MyTableTagTable.Rows(0)("WhereCondition" & indexLoop.ToString) & "" = "not in" Then
                strWhereClause &= " " & MyTableTagTable.Rows(0)("WhereCondition" & indexLoop.ToString) & ""
                strWhereClause &= " ('" & CStr(MyTableTagTable.Rows(0)("WhereFilter" & indexLoop.ToString) & "").Replace("^", "','") & "')"
            End If
            strWhereClause &= " OR ''='" & ReplaceStr1(GetWhereFilterValue(MyTableTagTable.Rows(0)("WhereFilter" & indexLoop.ToString))) & "')"
            strWhereClause = strWhereClause.Replace(" [" & MyTableTagTable.Rows(0)("WhereField" & indexLoop.ToString) & "]", "( [" & MyTableTagTable.Rows(0)("WhereField" & indexLoop.ToString) & "]")
            strWhereClause &= " " & MyTableTagTable.Rows(0)("WhereCloseBracket" & indexLoop.ToString) & ""
        Next
        SQLWhereCaluse_bak = strWhereClause
    End Function
    ''' <summary>
    ''' Doubles single quotes for a value placed inside quotes, so O'Neil becomes O''Neil.
    ''' Concatenating with "" turns a missing value into an empty string.
    ''' </summary>
    Private Function SqlLiteral(ByVal objValue As Object) As String
        Return CStr(objValue & "").Replace("'", "''")
    End Function
    ''' <summary>
    ''' The first "^" token of WhereFilter is tried as a ReportFormDataTable column name. That
    ''' column's value is returned when it can be read; otherwise the filter text itself is
    ''' returned. Example: "Line1" with no such column gives "Line1".
    ''' </summary>
    Private Function GetWhereFilterValue(ByVal strWhereFilter As String) As String
        Dim strValue As String = strWhereFilter
        strWhereFilterArray = strWhereFilter.Split(New String() {"^"}, StringSplitOptions.RemoveEmptyEntries)
        If strWhereFilterArray.Length > 0 Then

            Try
                strValue = ReportFormDataTable.Rows(0)(strWhereFilterArray(0))
            Catch ex As Exception

            End Try
        End If
        Return strValue
    End Function
    ''' <summary>
    ''' Returns False only when the first token names a form column holding "" or "0". A filter that
    ''' names no column, or any error while reading it, counts as valid, so literal filters are
    ''' never skipped.
    ''' </summary>
    Private Function ValidateWhereFilterValue(ByVal strWhereFilter As String) As Boolean
        Dim blnValidateValue As Boolean = True
        strWhereFilterArray = strWhereFilter.Split(New String() {"^"}, StringSplitOptions.RemoveEmptyEntries)
        If strWhereFilterArray.Length > 0 Then
            Try
                If ReportFormDataTable.Rows(0)(strWhereFilterArray(0)) = String.Empty Or ReportFormDataTable.Rows(0)(strWhereFilterArray(0)) = "0" Then
                    blnValidateValue = False
                End If
            Catch ex As Exception

            End Try
        End If
        Return blnValidateValue
    End Function
#End Region
#Region "Creates Horizontal tables"

    ''' <summary>
    ''' Builds one borderless container with a column per layout table in objDataTable, then renders
    ''' those tables into it through ReportSectionTables. WidthPercentage is the sum of the widths,
    ''' so widths of 40 and 50 fill 90% of the page width, and SetWidths splits that 4:5.
    ''' </summary>
    Private Sub HorizontalTable(ByVal objDataTable As DataTable, ReportId As Integer, PdfWriter As PdfWriter)
        Dim TableSet = String.Empty
        Dim indexLoop As Integer

        objHorizontalTable = New PdfPTable(objDataTable.Rows.Count)
        objHorizontalTable.TotalWidth = pdfDoc.PageSize.Width - 80
        ReDim dblTableWidth(objDataTable.Rows.Count - 1)
        dblTotalWidth = 0

        For indexLoop = 0 To objDataTable.Rows.Count - 1
            If TableSet <> String.Empty Then TableSet &= ","
            TableSet &= "'" & objDataTable.Rows(indexLoop)("TableId") & "'"
            dblTableWidth(indexLoop) = objDataTable.Rows(indexLoop)("CellWidth")
            dblTotalWidth = dblTotalWidth + dblTableWidth(indexLoop)
        Next

        objHorizontalTable.WidthPercentage = dblTotalWidth
        objHorizontalTable.SetWidths(dblTableWidth)
        objHorizontalTable.HorizontalAlignment = Element.ALIGN_LEFT
        objHorizontalTable.DefaultCell.Border = 0
        ' MyReports_Tables is replaced by only these tables, in TableSrNo order, and that is the
        ' list ReportSectionTables walks. TableSet quotes each id, as in '3','7'.
        strQuery = "ReportId=" & ReportId & " And ReportSection='" & strReportSection & "' AND TableId in (" & TableSet & ")"
        MyReports_Tables = Reports_Tables_DT.Select(strQuery, "TableSrNo").CopyToDataTable
        ReportSectionTables(ReportId, PdfWriter, objHorizontalTable)


    End Sub
#End Region
#Region "Creates the main SQL Query string which is used for Column Type table"

    ''' <summary>
    ''' Builds the query for tables that store one tag per column. An inner SELECT lists DateTimeCol
    ''' as LogDateTime plus each TagPath from DataTable, with SQLWhereCaluse placed directly after
    ''' the FROM. The outer SELECT shifts LogDateTime by TimeOffSet minutes and keeps only the
    ''' report window. The filter text follows FROM without a WHERE of its own, so the first slot's
    ''' WhereFieldType has to supply that keyword.
    ''' </summary>
    Private Function ColumnTableSQlQuery() As String
        Dim strTagPathList As String = String.Empty
        Dim strTimeArg As String = String.Empty
        strQuery = String.Empty
        For indexLoop = 0 To MyTableTagTable.Rows.Count - 1
            If strTagPathList <> String.Empty Then strTagPathList &= ","
            ' Assign alias name to the TAgpath
            If MyTableTagTable.Rows(indexLoop)("TagPath") = MyTableTagTable.Rows(0)("DateTimeCol") Then
                strTimeArg = " DateAdd(n, " & MyTableTagTable.Rows(indexLoop)("TimeOffSet").ToString & ",[" & MyTableTagTable.Rows(indexLoop)("TagPath") & "]) as [" & MyTableTagTable.Rows(indexLoop)("TagPath") & "]"
                strTagPathList &= strTimeArg
            Else
                strTagPathList &= MyTableTagTable.Rows(indexLoop)("TagPath")
            End If
        Next
        strQuery = "SELECT DateAdd(n, " & MyTableTagTable.Rows(0)("TimeOffSet").ToString & ",[LogDateTime]) as LogDateTime, " & If(strTimeArg = String.Empty, strTagPathList, strTagPathList.Replace(strTimeArg, " [" & MyTableTagTable.Rows(0)("DateTimeCol") & "]")) & " FROM ("
        ' DateTimeCol is bracketed as a column name unless ContainsSpecialChars returns True, in
        ' which case it is inserted as written.
        If ContainsSpecialChars(MyTableTagTable.Rows(0)("DateTimeCol")) = False Then
            strQuery = strQuery & "SELECT [" & MyTableTagTable.Rows(0)("DateTimeCol") & "] as LogDateTime," & strTagPathList
        Else
            strQuery = strQuery & "SELECT " & MyTableTagTable.Rows(0)("DateTimeCol") & " as LogDateTime," & strTagPathList
        End If
        strQuery = strQuery & " FROM [" & MyTableTagTable.Rows(0)("DataTable") & "](NoLock)"


        strQuery = strQuery & " " & SQLWhereCaluse() & ""

        strQuery &= " )DT"
        ' The window is tested against the shifted time. With a TimeOffSet of 330, a row logged at
        ' 02:30 counts as 08:00.
        If ReportFormDataTable.Rows(0)("ReportType") = "BH" Then
            strQuery = strQuery & " WHERE (DateAdd(n, " & MyTableTagTable.Rows(0)("TimeOffSet").ToString & ",[LogDateTime])  BETWEEN '" & TranslateDateTime(ReportFormDataTable.Rows(0)("BatchStartTime")) & "' AND '" & TranslateDateTime(ReportFormDataTable.Rows(0)("BatchEndTime")) & "')"
        ElseIf ReportFormDataTable.Rows(0)("ShiftId") & "" <> String.Empty Then
            strQuery = strQuery & " WHERE (DateAdd(n, " & MyTableTagTable.Rows(0)("TimeOffSet").ToString & ",[LogDateTime])  BETWEEN '" & TranslateDateTime(ReportFormDataTable.Rows(0)("ShiftStartTime")) & "' AND '" & TranslateDateTime(ReportFormDataTable.Rows(0)("ShiftEndTime")) & "')"
        Else
            strQuery = strQuery & " WHERE (DateAdd(n, " & MyTableTagTable.Rows(0)("TimeOffSet").ToString & ",[LogDateTime])  BETWEEN '" & TranslateDateTime(ReportFormDataTable.Rows(0)("FromDateTime")) & "' AND '" & TranslateDateTime(ReportFormDataTable.Rows(0)("ToDateTime")) & "')"

        End If
        Return strQuery
    End Function
#End Region
    ''' <summary>
    ''' Builds an EXEC of CC_SP_ReadTags that passes the tag ids joined with ";", the report window
    ''' shifted by TimeOffSet minutes on the client side, TimeStamp ordering, a TIMESTEP of
    ''' intLogInterval and aggregation mode 1. TableDataTable then renames the result columns and
    ''' pivots it.
    ''' </summary>
    Private Function WinCCTableSQlQuery() As String
        Dim strTagList As String = String.Empty
        Dim StartTimeStr As String
        Dim EndTimeStr As String
        strQuery = String.Empty
        For indexLoop = 0 To MyTableTagTable.Rows.Count - 1
            If strTagList <> String.Empty Then strTagList &= ";"
            strTagList &= MyTableTagTable.Rows(indexLoop)("TagId")
        Next
        ' The window is chosen as elsewhere: batch times for BH, shift times when ShiftId is set,
        ' otherwise From and To. A TimeOffSet of -60 moves 08:00 to 16:00 back to 07:00 to 15:00.
        If ReportFormDataTable.Rows(0)("ReportType") = "BH" Then
            StartTimeStr = DateAdd("n", CInt(MyTableTagTable.Rows(0)("TimeOffSet").ToString), TranslateDateTime(ReportFormDataTable.Rows(0)("BatchStartTime")))
            EndTimeStr = DateAdd("n", CInt(MyTableTagTable.Rows(0)("TimeOffSet").ToString), TranslateDateTime(ReportFormDataTable.Rows(0)("BatchEndTime")))
        ElseIf ReportFormDataTable.Rows(0)("ShiftId") & "" <> String.Empty Then
            StartTimeStr = DateAdd("n", CInt(MyTableTagTable.Rows(0)("TimeOffSet").ToString), TranslateDateTime(ReportFormDataTable.Rows(0)("ShiftStartTime")))
            EndTimeStr = DateAdd("n", CInt(MyTableTagTable.Rows(0)("TimeOffSet").ToString), TranslateDateTime(ReportFormDataTable.Rows(0)("ShiftEndTime")))
        Else
            StartTimeStr = DateAdd("n", CInt(MyTableTagTable.Rows(0)("TimeOffSet").ToString), TranslateDateTime(ReportFormDataTable.Rows(0)("FromDateTime")))
            EndTimeStr = DateAdd("n", CInt(MyTableTagTable.Rows(0)("TimeOffSet").ToString), TranslateDateTime(ReportFormDataTable.Rows(0)("ToDateTime")))

        End If
        StartTimeStr = TranslateDateTime(StartTimeStr)
        EndTimeStr = TranslateDateTime(EndTimeStr)
        strQuery = "EXEC  [CC_SP_ReadTags]
                    @List = N'" & strTagList & "',
                    @TimeBegin = N'" & StartTimeStr & "',
                    @TimeEnd = N'" & EndTimeStr & "',
                    @ORDERBYClause = N'TimeStamp ASC',
                    @Timestep = N'TIMESTEP=" & intLogInterval.ToString & ",1',
                    @Aggregationmode = 1;"


        Return strQuery
    End Function
#Region "Creates the main SQL Query string which is used for Pivot Type table"
    ''' <summary>
    ''' Builds the query for tables that store one row per reading (time, tag id, value). It unions
    ''' the main, string and digital value tables for this source's tag ids, shifts and windows the
    ''' time, then PIVOTs Max(TagValue) per TagId. Each LogDateTime becomes one row with a column
    ''' per tag, named by its TagConfigId. The quoted TagId list overwrites strFloatTagIds.
    ''' </summary>
    Private Function PivotTableSQlQuery()
        strFloatTagIds = String.Empty
        strPivotQuery = String.Empty
        strQuery = String.Empty
        strSelect = String.Empty

        strWhereClause = SQLWhereCaluse()

        For indexLoop = 0 To MyTableTagTable.Rows.Count - 1
            ' elimate Duplicate values is tagId
            If ("," & strFloatTagIds & ",").Contains("," + MyTableTagTable.Rows(indexLoop)("TagId") + ",") = False Then
                If strFloatTagIds <> String.Empty Then strFloatTagIds &= ","

                strFloatTagIds &= "'" & MyTableTagTable.Rows(indexLoop)("TagId") & "'"
                If strSelect <> String.Empty Then strSelect &= ","
                ' Assign alias name to the TAgpath
                strSelect &= "[" & MyTableTagTable.Rows(indexLoop)("TagId").ToString.Replace("]", "]]") & "] As [" & MyTableTagTable.Rows(indexLoop)("TagConfigId") & "]"
            End If

            ' The PIVOT list skips a TagId already present. The comma-wrapped check matches whole
            ' bracketed names, and "]" is doubled so that the name survives inside brackets.
            If ("," & strPivotQuery & ",").Contains(",[" + MyTableTagTable.Rows(indexLoop)("TagId") + "],") = False Then
                If strPivotQuery <> String.Empty Then strPivotQuery &= ","
                ' Assign alias name to the TAgpath
                strPivotQuery &= "[" & MyTableTagTable.Rows(indexLoop)("TagId").ToString.Replace("]", "]]") & "]"
            End If
        Next
        If ContainsSpecialChars(MyTableTagTable.Rows(0)("DateTimeCol").ToString) = True Then
            strQuery = strQuery & "Select " & MyTableTagTable.Rows(0)("DateTimeCol") & " As LogDateTime"
        Else
            strQuery = strQuery & "Select [" & MyTableTagTable.Rows(0)("DateTimeCol") & "] As LogDateTime"
        End If

        strQuery = strQuery & ",[" & MyTableTagTable.Rows(0)("TagIdValueCol") & "]"

        ' When a string table is configured, every branch casts the value to nvarchar(25), so the
        ' UNION ALL branches share one type.
        If MyTableTagTable.Rows(0)("StringDataTable") & "" <> String.Empty Then
            strQuery = strQuery & ",Cast([" & MyTableTagTable.Rows(0)("TagValueCol") & "] As nvarchar(25)) As [" & MyTableTagTable.Rows(0)("TagValueCol") & "]"
        Else
            strQuery = strQuery & ",[" & MyTableTagTable.Rows(0)("TagValueCol") & "]"

        End If
        strDataTableQuery = strQuery & " FROM [" & MyTableTagTable.Rows(0)("DataTable") & "](nolock) "
        ' The filter text joins an existing WHERE here, so its first WhereFieldType acts as a
        ' connector to the IN test.
        strDataTableQuery &= " WHERE [" & MyTableTagTable.Rows(0)("TagIdValueCol") & "] In (" & strFloatTagIds & ")"
        strDataTableQuery &= " " & strWhereClause

        strStringDataTableQuery = String.Empty
        If MyTableTagTable.Rows(0)("StringDataTable") & "" <> String.Empty Then
            strStringDataTableQuery = vbNewLine & "UNION  ALL" & vbNewLine & strQuery & " FROM [" & MyTableTagTable.Rows(0)("StringDataTable") & "](nolock) "
            strStringDataTableQuery = strStringDataTableQuery & " WHERE [" & MyTableTagTable.Rows(0)("TagIdValueCol") & "] In (" & strFloatTagIds & ")"
            strStringDataTableQuery = strStringDataTableQuery & " " & strWhereClause
        End If

        strDigitalDataTableQuery = String.Empty
        If MyTableTagTable.Rows(0)("DigitalDataTable") & "" <> String.Empty Then
            strDigitalDataTableQuery = vbNewLine & "UNION  ALL" & vbNewLine & strQuery & " FROM [" & MyTableTagTable.Rows(0)("DigitalDataTable") & "](nolock) "
            strDigitalDataTableQuery = strDigitalDataTableQuery & " WHERE [" & MyTableTagTable.Rows(0)("TagIdValueCol") & "] In (" & strFloatTagIds & ")"
            strDigitalDataTableQuery = strDigitalDataTableQuery & " " & strWhereClause
        End If


        strQuery = strDataTableQuery & strStringDataTableQuery & strDigitalDataTableQuery
        strQuery = " Select DateAdd(n, " & MyTableTagTable.Rows(0)("TimeOffSet").ToString & ",LogDateTime) As LogDateTime
                            ,[" & MyTableTagTable.Rows(0)("TagIdValueCol") & "] as [TagId]
                            ,[" & MyTableTagTable.Rows(0)("TagValueCol") & "] as TagValue FROM (" & strQuery & ") MT"

        If ReportFormDataTable.Rows(0)("ReportType") = "BH" Then
            strQuery = strQuery & " WHERE (DateAdd(n, " & MyTableTagTable.Rows(0)("TimeOffSet").ToString & ",[LogDateTime])  BETWEEN '" & TranslateDateTime(ReportFormDataTable.Rows(0)("BatchStartTime")) & "' AND '" & TranslateDateTime(ReportFormDataTable.Rows(0)("BatchEndTime")) & "')"
        ElseIf ReportFormDataTable.Rows(0)("ShiftId") & "" <> String.Empty Then
            strQuery = strQuery & " WHERE (DateAdd(n, " & MyTableTagTable.Rows(0)("TimeOffSet").ToString & ",[LogDateTime])  BETWEEN '" & TranslateDateTime(ReportFormDataTable.Rows(0)("ShiftStartTime")) & "' AND '" & TranslateDateTime(ReportFormDataTable.Rows(0)("ShiftEndTime")) & "')"
        Else
            strQuery = strQuery & " WHERE (DateAdd(n, " & MyTableTagTable.Rows(0)("TimeOffSet").ToString & ",[LogDateTime])  BETWEEN '" & TranslateDateTime(ReportFormDataTable.Rows(0)("FromDateTime")) & "' AND '" & TranslateDateTime(ReportFormDataTable.Rows(0)("ToDateTime")) & "')"

        End If

        'Create Pivot Query  
        strQuery = " SELECT LogDateTime," & strSelect & " FROM (" & strQuery & vbNewLine & ") FT " _
   & " PIVOT (Max(TagValue) For [TagId] In (" & strPivotQuery & "))  As PVT"
        PivotTableSQlQuery = strQuery
    End Function
#End Region
#Region "Creates main SQL Query string which is used for Batch Data Table"
    ''' <summary>
    ''' Follows ColumnTableSQlQuery but selects rows by batch instead of by time. It keeps rows
    ''' whose TagIdValueCol equals the form's BatchId or, when there is no TagIdValueCol, rows whose
    ''' TagValueCol equals BatchNo. The outer SELECT applies only the TimeOffSet shift and adds no
    ''' time window.
    ''' </summary>
    Private Function BatchDataTableSQlQuery() As String
        Dim strTagPathList As String = String.Empty
        Dim strTimeArg As String = String.Empty
        strQuery = String.Empty


        For indexLoop = 0 To MyTableTagTable.Rows.Count - 1
            If strTagPathList <> String.Empty Then strTagPathList &= ","
            If MyTableTagTable.Rows(indexLoop)("TagPath") = MyTableTagTable.Rows(0)("DateTimeCol") Then
                strTimeArg = " DateAdd(n, " & MyTableTagTable.Rows(indexLoop)("TimeOffSet").ToString & ",[" & MyTableTagTable.Rows(indexLoop)("TagPath") & "]) as [" & MyTableTagTable.Rows(indexLoop)("TagPath") & "]"
                strTagPathList &= strTimeArg
                ' Assign alias name to the TAgpath
            Else
                strTagPathList &= MyTableTagTable.Rows(indexLoop)("TagPath")
            End If
        Next
        strQuery = "SELECT DateAdd(n, " & MyTableTagTable.Rows(0)("TimeOffSet").ToString & ",[LogDateTime]) as LogDateTime, " & If(strTimeArg = String.Empty, strTagPathList, strTagPathList.Replace(strTimeArg, " [" & MyTableTagTable.Rows(0)("DateTimeCol") & "]")) & " FROM ("
        If ContainsSpecialChars(MyTableTagTable.Rows(0)("DateTimeCol")) = False Then
            ' Assign alias name to the TAgpath
            strQuery = strQuery & "SELECT [" & MyTableTagTable.Rows(0)("DateTimeCol") & "] as LogDateTime," & strTagPathList
        Else
            ' Assign alias name to the TAgpath
            strQuery = strQuery & "SELECT " & MyTableTagTable.Rows(0)("DateTimeCol") & " as LogDateTime," & strTagPathList
        End If

        strQuery = strQuery & " FROM [" & MyTableTagTable.Rows(0)("DataTable") & "](NoLock)"


        If MyTableTagTable.Rows(0)("TagIdValueCol") & "" <> String.Empty Then
            strQuery = strQuery & " WHERE [" & MyTableTagTable.Rows(0)("TagIdValueCol") & "] = '" & SqlLiteral(ReportFormDataTable.Rows(0)("BatchId")) & "'"
        Else
            strQuery = strQuery & " WHERE [" & MyTableTagTable.Rows(0)("TagValueCol") & "] = '" & SqlLiteral(ReportFormDataTable.Rows(0)("BatchNo")) & "'"
        End If
        strQuery = strQuery & " " & SQLWhereCaluse() & ""

        strQuery &= " )DT"

        Return strQuery
    End Function
#End Region
#Region "Creates main SQL Query string which is used for Batch Table Section"
    ''' <summary>
    ''' Returns at most two rows for a batch. The loop emits a TOP 1 ordered ascending and a TOP 1
    ''' ordered descending by DateTimeCol, giving the first and last records, joined with UNION ALL.
    ''' Each half is wrapped as B0 or B1 because an ORDER BY inside a UNION branch needs a derived
    ''' table with TOP.
    ''' </summary>
    Private Function BatchTableSQlQuery() As String
        Dim strTagPathList As String = String.Empty
        Dim strTimeArg As String = String.Empty
        strQuery = String.Empty

        For indexLoop = 0 To MyTableTagTable.Rows.Count - 1
            If strTagPathList <> String.Empty Then strTagPathList &= ","
            ' Assign alias name to the TAgpath
            If MyTableTagTable.Rows(indexLoop)("TagPath") = MyTableTagTable.Rows(0)("DateTimeCol") Then
                strTimeArg = " DateAdd(n, " & MyTableTagTable.Rows(indexLoop)("TimeOffSet").ToString & ",[" & MyTableTagTable.Rows(indexLoop)("TagPath") & "]) as [" & MyTableTagTable.Rows(indexLoop)("TagPath") & "]"
                strTagPathList &= strTimeArg
            Else
                strTagPathList &= MyTableTagTable.Rows(indexLoop)("TagPath")
            End If
        Next
        strQuery = String.Empty
        For indexLoop1 = 0 To 1
            strQuery = strQuery & "SELECT * FROM ("
            If ContainsSpecialChars(MyTableTagTable.Rows(0)("DateTimeCol")) = False Then
                ' Assign alias name to the TAgpath
                strQuery = strQuery & "SELECT Top 1 [" & MyTableTagTable.Rows(0)("DateTimeCol") & "] as LogDateTime," & strTagPathList
            Else
                ' Assign alias name to the TAgpath
                strQuery = strQuery & "SELECT Top 1 " & MyTableTagTable.Rows(0)("DateTimeCol") & " as LogDateTime," & strTagPathList
            End If

            strQuery = strQuery & " FROM [" & MyTableTagTable.Rows(0)("DataTable") & "](NoLock)"


            ' The batch is matched on BatchId through TagIdValueCol when that column is
            ' configured, and on BatchNo through TagValueCol otherwise, with quotes doubled by
            ' SqlLiteral.
            If MyTableTagTable.Rows(0)("TagIdValueCol") & "" <> String.Empty Then
                strQuery = strQuery & " WHERE [" & MyTableTagTable.Rows(0)("TagIdValueCol") & "] = '" & SqlLiteral(ReportFormDataTable.Rows(0)("BatchId")) & "'"
            Else
                strQuery = strQuery & " WHERE [" & MyTableTagTable.Rows(0)("TagValueCol") & "] = '" & SqlLiteral(ReportFormDataTable.Rows(0)("BatchNo")) & "'"
            End If
            strQuery = strQuery & " " & SQLWhereCaluse() & ""
            If indexLoop1 = 0 Then
                strQuery = strQuery & " ORDER BY [" & MyTableTagTable.Rows(0)("DateTimeCol") & "] ASC) B0"
                strQuery &= vbNewLine & " UNION ALL " & vbNewLine
            Else
                strQuery = strQuery & " ORDER BY [" & MyTableTagTable.Rows(0)("DateTimeCol") & "] DESC) B1"
            End If
        Next

        ' The outer SELECT shifts LogDateTime by TimeOffSet and reselects the tag columns,
        ' swapping the DateTimeCol expression for the plain column as ColumnTableSQlQuery does.
        strQuery = "SELECT DateAdd(n, " & MyTableTagTable.Rows(0)("TimeOffSet").ToString & ",[LogDateTime]) as LogDateTime, " & If(strTimeArg = String.Empty, strTagPathList, strTagPathList.Replace(strTimeArg, " [" & MyTableTagTable.Rows(0)("DateTimeCol") & "]")) & " FROM (" & strQuery

        strQuery &= ")DT"
        Return strQuery
    End Function
#End Region

End Class
