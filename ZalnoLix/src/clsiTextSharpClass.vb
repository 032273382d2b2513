Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.ComponentModel
Imports AldeBex_Functions.Reports
Imports System.Text.RegularExpressions

Partial Public Class clsiTextSharpClass
    Dim MyDataTable_1 As DataTable
    Dim MyDataTable_2 As DataTable
    Dim MyDataTable_3 As DataTable
    Dim MyDataTable_4 As DataTable
    Dim MyDataTable_5 As DataTable
    Dim MyTempDataTable As DataTable
    Dim MyTableDataTable As DataTable
    Dim MyMKTDataTable As DataTable
    Dim clsReports_Tables As DataTable
    Dim clsReports_Tables_Cells As DataTable
    Dim clsReports_Tables_Cells_Controls As DataTable
    Dim clsReports_Tables_Cells_Controls_Tags As DataTable
    Dim MyCellDataTable As DataTable
    Dim MyControlDataTable As DataTable
    Dim MyControlTagDataTable As DataTable
    Dim MyESignatureDataTable As DataTable
    Dim MyCellControlDataRow As DataRow
    Dim MyFormulaDataTable As DataTable
    Dim MyRowColSpanDataTable As DataTable
    Dim MyTempRowColDataTable As DataTable                                        ' Temp Row, ColSpan Table 
    Public MySourceDataSet As DataSet
    Dim dtAlarmEvent As DataTable                                                 ' Alarm Event Formatting Structure
    Dim AlarmEventCellDataTable As DataTable
    Dim dr As DataRow
    Dim MyControlTagDataRow() As DataRow                                          ' Alarm event Datarow for formatted display

    Dim strMergeTableIds() As String                                                  ' MergeTable Control
    Dim intRowIndex As Integer                                                    ' Store Row index during row merge table
    Dim intColSpan As Integer

    Dim objActuateControl_Norsabex_AC002_1076 As New clsActuateControl_Norsabex_AC002_1076   ' ActuateControl_Norsabex_AC002_1076 class for eSignature

    Dim objdocument As Document
    Dim objWriter As PdfWriter
    Dim objTable As PdfPTable
    Dim objPdfCell As PdfPCell
    Dim objParagraph As Paragraph
    Dim objPhrase As Phrase
    Dim TempPdfTable As PdfPTable
    Dim TempPdfCell As PdfPCell
    Dim TempParagraph As Paragraph
    Dim TempPhrase As Phrase
    Dim LocalTempTable As PdfPTable
    Dim LocalTempCell As PdfPCell
    Dim LocalTempParagraph As Paragraph
    Dim objTemplate As iTextSharp.text.pdf.PdfTemplate
    Dim objImage As Image
    Dim objChunk As Chunk
    Dim objPadding As System.Windows.Forms.Padding
    Dim dblTableWidth() As Single                                                 ' Declare an array for width
    Dim dblTotalWidth As Single                                                   ' Total width of table
    Public dblTableCelllWidth As Single                                          ' used for header and footer width
    Dim TableLoopIndex As Integer                                                 ' Table Loop Index
    Dim RowLoopIndex As Integer                                                   ' Row Loop Index
    Dim CellLoopIndex As Integer                                                  ' Cell Loop Index
    Dim ControlLoopIndex As Integer                                               ' Control Loop Index
    Dim lngRecordLoop As Long                                                      ' Input DataTable Record Index
    Dim LoopIndex1 As Integer                                                     ' General Looping 
    Dim LoopIndex2 As Integer
    Dim LoopIndex3 As Integer
    Dim LoopIndex4 As Integer
    Dim intReplaceLoop As Integer
    Dim LoopIndex5 As Integer
    Dim LoopIndex6 As Integer
    Dim strLabelText As String                                                    ' Label Text Variable
    Dim strLabelRawValue As String
    Dim strQuery As String                                                        ' SQL Query
    Dim strTempString As String
    Dim strUnitQuery As String                                                    ' Unit Query
    Dim strTempString1 As String
    Dim strTempString2 As String
    Dim intColIndex As Integer                                                    ' Column Index for Legend Value
    Dim ColCollection As Data.DataColumnCollection                                ' Reference for datatable colum collection
    Dim ReportDisplayFormat As String
    Dim objBackgroundWorker As BackgroundWorker                                   ' The backgroundworker used to report progress to the Progress dialog
    Dim dblTempValue As Double                                                    ' Store Data validation values
    Dim intColNo As Integer                                                       'Column number for datatable columns
    Dim strColName As String                                                      ' Column name for datatable columns
    Dim intRowNo As Integer                                                       'Row Number for datatable Rows
    Dim intTableCols As Integer                                                   ' Table Columns
    Dim intTableCount As Integer                                                  ' Table Count
    Dim intVisibleControl As Integer
    Dim strControlType As String                                                  ' Control Type
    Dim strOutputType As String                                                  ' Control Type
    Dim strFormulaValue As String
    Dim strFormulaFonts As String
    Dim strFormulaColor As String
    Dim FormulaInputValue As String
    Dim strReplaceCondition() As String                                           ' Used for getting Title/Vlaue of the Object from paramter
    Dim strFormulaArray() As String
    Dim strTemp() As String                                                       'Seperate String Array
    Dim strReportFormDataTableValue As String   ' Formula taking value from ReportFormDateTable
    Dim strFormulaTagType As String        ' Formula TagType
    Dim strReportSection As String      ' Report Section
    Dim lngReportId As Long     ' Report Id
    Dim objEvalProvider As EvalProvider = New EvalProvider                    ' Evaluate Provider
    Dim strTagArray() As String
    Dim strTagValueArray() As String
    Dim regex As Regex
    Dim matches As MatchCollection

    ' Variable declaration for Graph/Chart Configuration
    Dim DateDuration As TimeSpan                                                  ' used to store difference between From and To Date (in take trendopc tag value)
    Dim OutEx As Exception = Nothing
    Dim xData() As String = Nothing                                 ' Create Array of DateTime data
    Dim yData() As Double = Nothing                                                 ' Create Array of Y-axis Data
    Dim xDataString() As String = Nothing                                 ' Created String array (convert DDateTime to string)
    Dim yDataString() As String = Nothing                                                  ' Created String array (convert Databse time/value to string)

    Dim dtFirsDateTime As DateTime                                                  ' Used for header
    Dim dtLastDateTime As DateTime                                                 ' Used for header
    Dim strDateTimeFormat As String                                                  ' Used for header

    Dim xDataDate() As DateTime
    Dim objChart As System.Windows.Forms.DataVisualization.Charting.Chart
    Dim objChartArea As System.Windows.Forms.DataVisualization.Charting.ChartArea
    Dim intYears As Integer
    Dim intMonths As Integer
    Dim intDays As Integer
    Dim intHours As Integer
    Dim intMins As Integer
    Dim GraphIntervalType As Integer
    Dim GraphChartValueType As Integer
    Dim GraphInterval As Integer

    ' Constructor for clsiTextSharpClass Class
    Public Sub New(ByVal ReportId As Long, ByVal strReportSestion As String, ByVal pdfWriter As PdfWriter, ByVal pdfDoc As Document, ByVal objReportDisplayFormat As String, ByVal BackgroundWorker1 As BackgroundWorker, ByVal FormulaDataTable As DataTable, Optional ByVal Tempalte As PdfTemplate = Nothing)
        objWriter = pdfWriter                                                      ' Store the reference to the PdfWriter object that was created
        objdocument = pdfDoc                                                         ' Store the reference to the Document object that was created
        objTemplate = Tempalte
        ReportDisplayFormat = objReportDisplayFormat
        objBackgroundWorker = BackgroundWorker1
        strReportSection = strReportSestion
        lngReportId = ReportId
        MyFormulaDataTable = FormulaDataTable
        Try
            ' Tables of this report and section only. If none match, CopyToDataTable throws and
            ' clsReports_Tables stays Nothing, so every CreateTable call fails and logs.
            clsReports_Tables = Reports_Tables_DT.Select("ReportId=" & ReportId & " And ReportSection='" & strReportSestion & "'").CopyToDataTable
            Try
                ' When any table carries the ZALLEBEX marker, only tables whose
                ' CustomFunction contains AddOn1 are kept, ordered by TableSrNo. An empty AddOn1
                ' keeps only tables with an empty CustomFunction. If the narrowed selection is
                ' empty, CopyToDataTable throws and the inner catch keeps the unfiltered set.
                If clsReports_Tables.Select("CustomFunction LIKE '%ZALLEBEX%'").Count > 0 Then
                    If ReportFormDataTable.Rows(0)("AddOn1").ToString <> String.Empty Then
                        clsReports_Tables = clsReports_Tables.Select("CustomFunction LIKE '%" & ReportFormDataTable.Rows(0)("AddOn1").ToString & "%'", "TableSrNo").CopyToDataTable
                    Else
                        clsReports_Tables = clsReports_Tables.Select("CustomFunction='" & ReportFormDataTable.Rows(0)("AddOn1").ToString & "'", "TableSrNo").CopyToDataTable
                    End If
                End If
            Catch
            End Try
        Catch ex As Exception

        End Try
        Try
            strQuery = "ReportId=" & ReportId
            ' Cells, controls and tags are loaded for the whole report, whatever the section. A
            ' report with none leaves the field as Nothing.
            clsReports_Tables_Cells = Reports_Tables_Cells_DT.Select(strQuery).CopyToDataTable
        Catch ex As Exception

        End Try
        Try
            clsReports_Tables_Cells_Controls = Reports_Tables_Cells_Controls_DT.Select("ReportId=" & ReportId).CopyToDataTable
        Catch ex As Exception

        End Try

        Try
            clsReports_Tables_Cells_Controls_Tags = Reports_Tables_Cells_Controls_Tags_DT.Select("ReportId=" & ReportId).CopyToDataTable
        Catch ex As Exception

        End Try
    End Sub

#Region "Table"
    ' Create Table
    Public Function CreateTable(ByVal TableIndex As Integer, ByVal TableDataTable As DataTable) As PdfPTable

        ' This local shadows the class field of the same name, which this method leaves unchanged.
        Dim objTable As PdfPTable = Nothing
        Try

            ' Used For TagConfigId based Report if TagConfigId's is Set
            If ReportFormDataTable.Rows(0)("TagConfigIds") & "" <> String.Empty And strReportSection = "DS" Then
                TableCell_TagConfigId(TableIndex)  ' Calculate Table Column count using TagConfigId's 
                ' Exit Function returns Nothing here, so callers must allow for a missing table.
                If intTableCols = -1 Then Exit Function
            Else
                ' The value is stored as text and converted implicitly; a non-numeric value throws
                ' and the catch below logs it.
                intTableCols = clsReports_Tables.Rows(TableIndex).Item("TableCols").ToString
            End If

            objTable = New PdfPTable(intTableCols)
            ' Page width less 80 points.
            objTable.TotalWidth = objdocument.PageSize.Width - 80
            ' Set Padding for Cells In Table
            objTable.DefaultCell.Padding = clsReports_Tables.Rows(TableIndex).Item("TablePadding").ToString
            ' Set Vertical Aligment of Cells in Table
            objTable.DefaultCell.VerticalAlignment = Element.ALIGN_MIDDLE

            ' These are this table's cells, ordered by RowNo then ColumnNo; their distinct
            ' ColumnNo values give the column count. A table with no cells makes CopyToDataTable
            ' throw, and the table returned has no widths or content.
            MyDataTable_1 = clsReports_Tables_Cells.Select("TableId=" & clsReports_Tables.Rows(TableIndex).Item("TableId"), "RowNo,ColumnNo").CopyToDataTable()
            ' Get DataTable Of Column Count 
            MyDataTable_2 = MyDataTable_1.DefaultView.ToTable(True, "ColumnNo")
            ' Declare an array for width
            ReDim dblTableWidth(MyDataTable_2.Rows.Count - 1)

            ' Initialize the total width to 0f
            dblTotalWidth = 0

            ' Initialize the TableCell/THeader/Footer width to 0f
            dblTableCelllWidth = 0

            ' Used for calculation percentage wise Column width of Header
            If clsReports_Tables.Rows(TableIndex).Item("Table_Width_Type").ToString = "A" And ReportFormDataTable.Rows(0)("TagConfigIds") & "" <> String.Empty And strReportSection = "DS" Then

                ' Set Table Cell width Equally distribuated
                For Index As Integer = 0 To MyDataTable_2.Rows.Count - 1
                    ' Each column gets an equal share; for example, 4 columns get 25 each,
                    ' totalling 100.
                    dblTableWidth(Index) = 100 / MyDataTable_2.Rows.Count
                    dblTotalWidth += dblTableWidth(Index)
                Next
            Else           ' Calculate width as per Formatted senario
                For Index As Integer = 0 To MyDataTable_2.Rows.Count - 1
                    ' Widths are the first N cells in RowNo, ColumnNo order, so the first row
                    ' needs a cell in every column. Their sum becomes WidthPercentage and their
                    ' ratios become the relative widths. For example, 20, 30, 40 gives a table 90%
                    ' wide split 2:3:4. The number of widths must equal intTableCols, or SetWidths
                    ' rejects them and the catch logs it.
                    dblTableWidth(Index) = MyDataTable_1.Rows(Index).Item("CellWidth")
                    dblTotalWidth += dblTableWidth(Index)
                Next
            End If

            ' Calculate the maximum width of the column
            dblTableCelllWidth = dblTableWidth.Max()

            ' Set the Total Table Width
            objTable.WidthPercentage = dblTotalWidth

            ' Set the Percentage of thr column
            objTable.SetWidths(dblTableWidth)                                       ' Set the width of the columns

            If MyDataTable_1 IsNot Nothing Then MyDataTable_1.Dispose()
            If MyDataTable_2 IsNot Nothing Then MyDataTable_2.Dispose()

            ' CustomFunction Need to be the seperator, not the table index or record id
            If clsReports_Tables.Rows(TableIndex).Item("ReportSection") & "" = "PH" AndAlso clsReports_Tables.Rows(TableIndex).Item("CustomFunction") & "" <> String.Empty _
                AndAlso TableDataTable IsNot Nothing Then
                ' The match is case-insensitive. Only PH tables carrying both markers have their
                ' source rows replaced by the GetBINWASHERCycleTable result before filling.
                If clsReports_Tables.Rows(TableIndex).Item("CustomFunction").ToString.ToUpper.Contains("SARLA_PROCESS") Then
                    If clsReports_Tables.Rows(TableIndex).Item("CustomFunction").ToString.ToUpper.Contains("BINWASHERCYCLE") Then
                        TableDataTable = TorreNia.TorreNia.GetBINWASHERCycleTable(TableDataTable, clsReports_Tables.Rows(TableIndex).Item("CustomFunction_Parameter"), intLogInterval, OutEx)
                    End If
                End If
            End If

            ' TableType picks the filler: STD is the standard table, SUT the summary table, and
            ' anything else the data table, optionally with merge.
            If clsReports_Tables.Rows(TableIndex).Item("TableType").ToString = "STD" Then
                objTable = StandardTable(objTable, TableIndex, IIf(TableDataTable Is Nothing, Nothing, TableDataTable))
                objTable.HorizontalAlignment = Element.ALIGN_CENTER
            ElseIf clsReports_Tables.Rows(TableIndex).Item("TableType").ToString = "SUT" Then
                objTable = SummaryDataTable(objTable, TableIndex, IIf(TableDataTable Is Nothing, Nothing, TableDataTable))
            Else ' Normal DataTable
                ' These marker checks are case-sensitive, unlike the PH check above, and also need
                ' a non-empty CustomFunction_Parameter.
                If clsReports_Tables.Rows(TableIndex).Item("CustomFunction") & "" <> String.Empty _
                    AndAlso (clsReports_Tables.Rows(TableIndex).Item("CustomFunction").ToString.Contains("ActuateControl_Norsabex_AC002_1076_MERGETABLE") _
                    Or clsReports_Tables.Rows(TableIndex).Item("CustomFunction").ToString.Contains("ActuateControl_Norsabex_AC002_1080_MERGETABLE")) _
                    AndAlso clsReports_Tables.Rows(TableIndex).Item("CustomFunction_Parameter").ToString <> String.Empty Then
                    objTable = ReportDataTableWithMergeTable(objTable, TableIndex, IIf(TableDataTable Is Nothing, Nothing, TableDataTable), clsReports_Tables.Rows(TableIndex).Item("CustomFunction_Parameter").ToString)
                Else
                    objTable = ReportDataTable(objTable, TableIndex, IIf(TableDataTable Is Nothing, Nothing, TableDataTable))
                End If
            End If
            ' The stored TableAlignment is applied last, for every table type.
            objTable.HorizontalAlignment = clsReports_Tables.Rows(TableIndex).Item("TableAlignment")

            ' --------------------------------------------
            If MyDataTable_1 IsNot Nothing Then MyDataTable_1.Dispose()
            If MyDataTable_2 IsNot Nothing Then MyDataTable_2.Dispose()
        Catch ex As Exception
            ' Errors are logged, not rethrown. The caller gets whatever objTable held when the
            ' error occurred.
            WriteErrorLogFile("CreateTable:- " & ex.Message)
        End Try

        Return objTable
    End Function

#Region "TagConfigId"
    ' Used for Creating Table Columns based on 
    Private Sub TableCell_TagConfigId(ByVal TableIndex As Integer)
        Try
            ' Initilize Table Cells Count
            intTableCols = -1
            strTemp = ReportFormDataTable.Rows(0)("TagConfigIds").ToString.Split(",")
            strTempString = String.Empty                                    ' Used to store Col NO
            strTempString1 = String.Empty                                   ' Used to store TagConfigId
            For LoopIndex4 = 0 To strTemp.Length - 1
                ' Each entry needs at least four pipe-separated fields. Field 2 is compared with
                ' this table's TableId, field 0 feeds the column filter, and field 3 feeds the
                ' control or graph tag filter. An entry with fewer fields throws and the catch
                ' ends the scan; the catch logs it and sets intTableCols back to -1.
                strFormulaArray = strTemp(LoopIndex4).Split("|")                                          ' TagConfigId|Col No|Table Id
                If strFormulaArray(2) = clsReports_Tables.Rows(TableIndex).Item("TableId") Then
                    If strTempString <> String.Empty Then strTempString += ","
                    If strTempString1 <> String.Empty Then strTempString1 += ","

                    ' Long.Parse accepts only integers, so only numbers reach the IN lists built
                    ' into the SQL below. A non-numeric field ends the scan through the catch.
                    strTempString += Long.Parse(strFormulaArray(0)).ToString()          ' Added TagConfigId
                    strTempString1 += Long.Parse(strFormulaArray(3)).ToString()         ' Added ColNo
                    ' This is only a flag that some entry matched; the real column count is set at
                    ' the end.
                    intTableCols = 1
                End If
            Next

            ' With no entry for this table, intTableCols stays -1 and CreateTable returns Nothing,
            ' so the table is left out.
            If intTableCols = -1 Then Exit Sub

            strQuery = "SELECT ColumnNo,RowNo,RCCT.TagConfigId,RTC.TableId FROM Reports_Tables_Cells_Controls_Tags RCCT "
            If clsReports_Tables.Rows(TableIndex).Item("TableType") = "STD" Then
                strQuery += " Left OUTER JOIN Reports_Tables_Cells_Controls_Tags_Graph RCCTG ON RCCTG.ControlTagId=RCCT.ControlTagId"
            End If
            strQuery += " INNER JOIN Reports_Tables_Cells_Controls RTCC ON RCCT.ControlId=RTCC.ControlId
                    INNER JOIN Reports_Tables_Cells RTC ON RTC.CellId=RTCC.CellId
                    INNER JOIN Reports_Tables RT ON RTC.TableId=RT.TableId
                    WHERE RCCT.ReportId=" & lngReportId & " AND ReportSection='DS'"
            If clsReports_Tables.Rows(TableIndex).Item("TableType") = "STD" Then
                ' A standard table keeps every column not listed in field 0, plus columns whose
                ' control tag or graph tag is listed in field 3. The left join keeps rows that
                ' have no graph tag.
                strQuery += " And (RTC.ColumnNo Not IN (" & strTempString & ") Or RCCT.ControlTagId IN (" & strTempString1 & ") Or RCCTG.GraphTagId IN (" & strTempString1 & "))"
            Else
                ' Other table types keep only columns not listed in field 0.
                strQuery += " And (RTC.ColumnNo Not IN (" & strTempString & "))"
            End If

            ' Only text label and line controls decide which columns remain.
            strQuery += " And (RTCC.ControlType=" & ControlType.TextLabel & " Or RTCC.ControlType=" & ControlType.Line & ") And RTC.TableId=" & clsReports_Tables.Rows(TableIndex).Item("TableId")
            strUnitQuery = String.Empty
            ' Sub_UnitId takes precedence over UnitId; with neither set, only rows without a unit
            ' match. Single quotes are doubled so the value stays inside its SQL literal.
            If ReportFormDataTable.Rows(0)("Sub_UnitId") & "" <> String.Empty Then
                strUnitQuery += " And (UnitId='" & (ReportFormDataTable.Rows(0)("Sub_UnitId") & "").Replace("'", "''") & "')"
            ElseIf (ReportFormDataTable.Rows(0)("Sub_UnitId") & "" = String.Empty) And
                    (ReportFormDataTable.Rows(0)("UnitId") & "" <> String.Empty) Then
                strUnitQuery += " AND (UnitId='" & (ReportFormDataTable.Rows(0)("UnitId") & "").Replace("'", "''") & "')"
            Else
                strUnitQuery += " AND (UnitId IS NULL OR UnitId=0 OR UnitId='')"
            End If
            If ReportFormDataTable.Rows(0)("ProductId") & "" <> String.Empty Then
                strUnitQuery += " And (ProductId='" & (ReportFormDataTable.Rows(0)("ProductId") & "").Replace("'", "''") & "')"
            End If
            strUnitQuery = strQuery & strUnitQuery
            MyTempDataTable = GetSQLiteDataTable(strUnitQuery, strConfigDBName, True, Nothing)
            ' If no unit- or product-specific rows exist, this falls back to the configuration
            ' with neither unit nor product set.
            If MyTempDataTable Is Nothing OrElse MyTempDataTable.Rows.Count = 0 Then
                strUnitQuery = " AND (UnitId IS NULL OR UnitId=0 OR UnitId='')"
                strUnitQuery += " AND (ProductId IS NULL OR ProductId=0 OR ProductId='')"
                strUnitQuery = strQuery & strUnitQuery
                MyTempDataTable = GetSQLiteDataTable(strUnitQuery, strConfigDBName, True, Nothing)
            End If

            If MyTempDataTable IsNot Nothing AndAlso MyTempDataTable.Rows.Count > 0 Then
                strTempString = String.Empty                                    ' Used to store Col NO
                strTempString1 = String.Empty                                   ' Used to store TableId
                For LoopIndex1 = 0 To MyTempDataTable.Rows.Count - 1
                    If strTempString <> String.Empty Then strTempString += ","
                    If strTempString1 <> String.Empty Then strTempString1 += ","
                    strTempString &= MyTempDataTable.Rows(LoopIndex1).Item("ColumnNo")          ' Added ColumnNo
                    strTempString1 &= MyTempDataTable.Rows(LoopIndex1).Item("TableId")
                Next
                strQuery = "ReportId=" & lngReportId
                ' For non-standard tables the columns returned by the query are removed and the
                ' rest are kept. Standard tables keep all columns of the matched tables.
                If clsReports_Tables.Rows(TableIndex).Item("TableType") <> "STD" Then
                    strQuery += " And ColumnNo Not In (" & strTempString & ")"
                End If
                strQuery += " And TableId In (" & strTempString1 & ")"
                ' This replaces the cell set loaded by the constructor for the whole instance.
                ' CreateTable and any later table built by this object see only the cells of the
                ' tables the query returned. CopyToDataTable throws when nothing matches; the
                ' catch logs it and sets intTableCols back to -1.
                clsReports_Tables_Cells = Reports_Tables_Cells_DT.Select(strQuery).CopyToDataTable
                MyTempDataTable = clsReports_Tables_Cells.DefaultView.ToTable(True, "ColumnNo")
                ' The column count is the number of distinct ColumnNo values left; for example,
                ' cells in columns 1, 2, 2, 5 give 3.
                intTableCols = MyTempDataTable.Rows.Count
            Else
                ' When no configuration row matches, the table gets a single column.
                intTableCols = 1
            End If
        Catch ex As Exception
            intTableCols = -1
            WriteErrorLogFile("TableCell_TagConfigId:- " & ex.Message)
        End Try
    End Sub
#End Region

#End Region
End Class
