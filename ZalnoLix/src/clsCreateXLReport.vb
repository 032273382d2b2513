' Writes a stored report layout onto a ClosedXML worksheet, one layout table per CreateRows call.
' CreateRows loads the layout rows for ReportId into fields and routes the table at TableIndex to
' StandardTable or ReportDataTable. Those walk the cells by RowNo and ColumnNo and call
' StdardTableCell per cell, which picks each control's tag settings, gets text from StdControls,
' reshapes it through ExecuteFormula and writes value and style. Fields carry shared state:
' intLastRowNumber is the next sheet row and persists across tables, intLastCellNumber is the
' column cursor, and MyControlDataTable must hold the cell's controls first. Mode "P" yields
' placeholder text; "R" writes one sheet row per data row.
Imports System.Drawing
Imports ClosedXML.Excel
Imports System.Data.SqlClient
Imports System.IO
Imports AldeBex_Functions
''' <summary>
''' Every method reads and writes the fields below, including loop counters such as LoopIndex1 and
''' intReplaceLoop. Calls on one instance must therefore run one after another. The row cursor
''' carries over between CreateRows calls, so one instance should draw one sheet's tables in order.
''' </summary>
Public Class clsCreateXLReport
    Dim row As IXLRow

    ''' <summary>
    ''' MyTempDataTable is scratch space overwritten by ReportDataTable, TableCell_TagConfigId and
    ''' SplitTableCellDataTable. Its contents only mean something right after the line that fills
    ''' it.
    ''' </summary>
    Private MyReports_Tables, MyReports_Tables_Cells, MyReports_Tables_Cells_Controls, MyTempDataTable, MyDataTable_1 As DataTable
    Private MyDataTable_2, MyDataTable_3, MyDataTable_4 As DataTable
    Private ReportId As Integer
    Private objBackgroundWorker As System.ComponentModel.BackgroundWorker
    Private strReportSection As String
    Private intTableCols As Integer
    ''' <summary>
    ''' The four clsReports_* tables are copies filtered to ReportId, and for tables also to the
    ''' report section, made at the start of each CreateRows call. If a filter matches nothing, the
    ''' copy from the previous call stays, which is Nothing on the first call. TableCell_TagConfigId
    ''' may narrow clsReports_Tables_Cells further.
    ''' </summary>
    Private clsReports_Tables As DataTable
    Private clsReports_Tables_Cells As DataTable
    Private clsReports_Tables_Cells_Controls As DataTable
    Private clsReports_Tables_Cells_Controls_Tags As DataTable

    Private ReportDisplayFormat As String

    Private strQuery As String
    Private lngReportId As Long

    Private MyMKTDataTable As DataTable
    ''' <summary>
    ''' Cells of the table being drawn, ordered by RowNo then ColumnNo. For SPT tables,
    ''' SplitTableCellDataTable removes and renumbers rows in it.
    ''' </summary>
    Private MyCellDataTable As DataTable
    ''' <summary>
    ''' Controls of the cell about to be drawn. StdardTableCell reads this field instead of taking a
    ''' parameter, so every caller fills it from clsReports_Tables_Cells_Controls just before the
    ''' call.
    ''' </summary>
    Private MyControlDataTable As DataTable
    ''' <summary>
    ''' Tag settings chosen for the current control. Only row 0 is used, and ExecuteFormula also
    ''' reads its TagConfigId.
    ''' </summary>
    Private MyControlTagDataTable As DataTable
    ''' <summary>
    ''' Last text produced by StdControls, GetTagValue or StdardTableCell. ReportDataTable reads it
    ''' after each cell to detect the {SUPRESSROW} marker, so the value left when StdardTableCell
    ''' returns matters.
    ''' </summary>
    Private strLabelText As String
    ''' <summary>
    ''' Text exactly as StdControls returned it, before captions, formulas or replacements. It is
    ''' the input for the font and colour conditions and for {Column} substitution.
    ''' </summary>
    Private strLabelRawValue As String
    Private strTempString As String
    Private strUnitQuery As String
    Private strTempString1 As String
    Private strTempString2 As String
    Private intColIndex As Integer
    Private ColCollection As DataColumnCollection
    Private regex As System.Text.RegularExpressions.Regex
    Private matches As System.Text.RegularExpressions.MatchCollection
    Private DateDuration As TimeSpan
    Private strTagArray() As String
    Private strTagValueArray() As String
    Private LoopIndex1 As Integer
    Private LoopIndex2 As Integer
    Private LoopIndex3 As Integer
    Private LoopIndex4 As Integer
    ''' <summary>
    ''' Shared by ExecuteFormula and the {Column} loop in StdardTableCell. This works because every
    ''' ExecuteFormula call finishes before that loop starts.
    ''' </summary>
    Private intReplaceLoop As Integer
    Private LoopIndex5 As Integer
    Private LoopIndex6 As Integer
    Private intColNo As Integer
    Private strColName As String
    Private intRowNo As Integer
    Private dblTempValue As Double
    Private objEvalProvider As New EvalProvider
    Private strControlType As String
    Private strOutputType As String
    Private strFormulaValue As String
    Private strFormulaFonts As String
    Private strFormulaColor As String
    Private FormulaInputValue As String
    Private strReplaceCondition() As String
    ''' <summary>
    ''' Reused for three different splits: condition parts in ExecuteFormula, brace pieces in
    ''' StdardTableCell and TagConfigIds entries in TableCell_TagConfigId.
    ''' </summary>
    Private strFormulaArray() As String
    Private strTemp() As String
    Private strReportFormDataTableValue As String
    ''' <summary>
    ''' Copy of the data table given to CreateRows. It supplies values for {Column} placeholders,
    ''' for "~" lookups and for per-row fields in ExecuteFormula. When CreateRows receives Nothing,
    ''' the copy from an earlier call is kept.
    ''' </summary>
    Private MyFormulaDataTable As DataTable

    Private strFont() As String
    Private FontColor As Color
    Private objFontStyle As FontStyle
    Private cvt = New FontConverter
    Private objFonts As Font

    ''' <summary>
    ''' Next sheet row to write. It starts at 0 in the constructor and keeps growing across tables,
    ''' so each table is placed below the one before.
    ''' </summary>
    Private intLastRowNumber As Integer
    ''' <summary>
    ''' Column cursor inside the current sheet row. At 0, the next cell starts at its own ColumnNo
    ''' plus one; otherwise it goes right after the last cell drawn.
    ''' </summary>
    Private intLastCellNumber As Integer

    ''' <summary>
    ''' Only stores the settings. ReportDisplayFormat is compared with "P" and "R" throughout, and
    ''' the BackgroundWorker is passed to UpdateProgressBar while data rows are written.
    ''' </summary>
    Public Sub New(ByVal lngReportId As Long, ByVal objReportDisplayFormat As String, ByVal BackgroundWorker1 As System.ComponentModel.BackgroundWorker)
        ReportId = lngReportId
        objBackgroundWorker = BackgroundWorker1
        ReportDisplayFormat = objReportDisplayFormat
        intLastRowNumber = 0
    End Sub

    ''' <summary>
    ''' Returns a new workbook with one sheet named SheetName. If Add throws, the same workbook
    ''' comes back with no sheets, so callers cannot assume Worksheets has an entry.
    ''' </summary>
    Public Function CreateWorkbook(ByVal SheetName As String) As XLWorkbook
        Dim wb As New XLWorkbook
        Try
            wb.Worksheets.Add(SheetName)
            Return wb
        Catch ex As Exception
            Return wb
        End Try
    End Function

    ''' <summary>
    ''' Writes the TableId of each page-header (PH) table, in TableSrNo order, into column 1 of rows
    ''' 1 to TableRows, then sets page-header images and text. Later tables overwrite earlier ones:
    ''' with TableRows 3 then 2, rows 1-2 end up with the second TableId and row 3 keeps the first.
    ''' Any exception stops the remaining steps and returns the sheet as changed so far.
    ''' </summary>
    Public Function CreateHeader(ByRef DT_Table As DataTable, ByRef Worksheet As IXLWorksheet) As IXLWorksheet
        Try
            Dim MyDataRowArray As DataRow() = DT_Table.Select("ReportSection='PH'", "TableSrNo asc")
            Dim arrCount As Integer = MyDataRowArray.Length
            Dim TableNo As Integer
            For i As Integer = 0 To arrCount - 1
                ' TableRows is converted implicitly to Integer. A null value throws, and the
                ' header images below are then skipped.
                TableNo = MyDataRowArray(i)("TableRows")
                For index As Integer = 1 To TableNo
                    Worksheet.Cell(index, 1).Value = MyDataRowArray(i)("TableId")
                Next
            Next
            ' Images are read from the Logo folder beside the executable, the same files
            ' StdardTableCell uses for logo controls.
            Worksheet.PageSetup.Header.Left.AddImage(System.Windows.Forms.Application.StartupPath & ("\Logo\Logo_L.jpg"))
            Worksheet.PageSetup.Header.Center.AddText("Header")
            Worksheet.PageSetup.Header.Right.AddImage(System.Windows.Forms.Application.StartupPath & "\Logo\Logo_R.jpg")
            Return Worksheet
        Catch ex As Exception
            Return Worksheet
        End Try
    End Function

    ''' <summary>
    ''' Sets page-footer images and the text "Footer". On any exception the sheet is returned with
    ''' whatever parts were already set.
    ''' </summary>
    Public Function CreateFooter(ByRef DT_Table As DataTable, ByRef Worksheet As IXLWorksheet) As IXLWorksheet
        Try
            Worksheet.PageSetup.Footer.Left.AddImage(System.Windows.Forms.Application.StartupPath & "\Logo\Logo_L.jpg")
            Worksheet.PageSetup.Footer.Center.AddText("Footer")
            Worksheet.PageSetup.Footer.Right.AddImage(System.Windows.Forms.Application.StartupPath & "\Logo\Logo_R.jpg")
            Return Worksheet
        Catch ex As Exception
            Return Worksheet
        End Try
    End Function

    ''' <summary>
    ''' Entry point for the layout table at TableIndex among the rows of strReportSec. It refreshes
    ''' the filtered layout copies, sets intTableCols, then draws through StandardTable for "STD" or
    ''' ReportDataTable for any other TableType. It returns Nothing when the TagConfigIds path finds
    ''' no entry for the table or when the drawing method returns Nothing, so callers must check the
    ''' result.
    ''' </summary>
    Public Function CreateRows(ByVal TableIndex As Integer, ByVal TableDataTable As DataTable, ByVal strReportSec As String, ByVal Worksheet As IXLWorksheet) As IXLWorksheet
        Dim row As IXLRow
        strReportSection = strReportSec
        ' Each table starts with a fresh column cursor; the row cursor stays where the previous
        ' table ended.
        intLastCellNumber = 0
        If TableDataTable IsNot Nothing Then
            MyFormulaDataTable = TableDataTable.Copy
        End If
        Try
            ' CopyToDataTable throws when the filter matches no rows. The empty Catch then leaves
            ' the field as set by the previous call, or Nothing on the first call.
            clsReports_Tables = Reports_Tables_DT.Select("ReportId=" & ReportId & " And ReportSection='" & strReportSection & "'").CopyToDataTable
        Catch ex As Exception

        End Try
        Try
            strQuery = "ReportId=" & ReportId
            ' Cells, controls and tags are filtered by ReportId only, not by section; later
            ' TableId and CellId filters pick the subset for each table.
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
        Try

            'Create Table For Column Tag comes with only one row
            Try
                ' In the data section (DS), a non-empty TagConfigIds value lets
                ' TableCell_TagConfigId work out the column count and narrow
                ' clsReports_Tables_Cells. A result of -1 means no entry matched this table or its
                ' query failed.
                If (ReportFormDataTable.Rows(0)("TagConfigIds") & "" <> String.Empty And strReportSection = "DS") Then
                    TableCell_TagConfigId(TableIndex)
                    If intTableCols = -1 Then
                        ' Exit Function here leaves the function result unset, so the caller gets
                        ' Nothing rather than the worksheet.
                        Exit Function
                    End If
                Else
                    ' TableCols arrives as a string and is converted implicitly; a non-numeric
                    ' value throws into the logging Catch below.
                    intTableCols = clsReports_Tables.Rows(TableIndex)("TableCols").ToString
                End If
                If clsReports_Tables.Rows(TableIndex)("TableType").ToString = "STD" Then
                    ' IIf yields TableDataTable in both branches, so the data table is passed
                    ' through unchanged.
                    Worksheet = StandardTable(Worksheet, clsReports_Tables.Rows(TableIndex)("TableType").ToString, TableIndex, IIf(TableDataTable Is Nothing, Nothing, TableDataTable))
                Else
                    Worksheet = ReportDataTable(Worksheet, TableIndex, clsReports_Tables.Rows(TableIndex)("TableType").ToString, IIf(TableDataTable Is Nothing, Nothing, TableDataTable))
                End If
            Catch ex As Exception
                WriteErrorLogFile("CreateTable:- " & ex.Message)
            End Try
            ' If StandardTable or ReportDataTable returned Nothing, Worksheet now holds Nothing
            ' and that is what the caller receives.
            Return Worksheet
        Catch ex As Exception
            Return Worksheet
        End Try
    End Function

    ''' <summary>
    ''' Draws a fixed layout table cell by cell with no data row, starting one row below the current
    ''' cursor. Example: with intLastRowNumber 5, cells of RowNo 0 go to sheet row 6 and RowNo 1 to
    ''' row 7. If the first RowNo is 1, the row-change test fires at once and drawing starts at row
    ''' 7.
    ''' </summary>
    Private Function StandardTable(ByVal Worksheet As IXLWorksheet, ByVal strTableType As String, ByVal TableIndex As Integer, ByVal TableDataTable As DataTable) As IXLWorksheet
        Dim row As IXLRow
        Dim intLastRow As Integer
        intLastRow = 0
        ' This advance leaves one row between tables. A first cell of RowNo 0 equals the initial
        ' intLastRow, so it is drawn on this row without another step.
        intLastRowNumber = intLastRowNumber + 1
        Try

            Try
                ' No cells for this TableId makes CopyToDataTable throw. The error is logged with
                ' the TableNo and Nothing is returned, which CreateRows passes on.
                MyCellDataTable = clsReports_Tables_Cells.Select("TableId=" & clsReports_Tables.Rows(TableIndex)("TableId"), "RowNo,ColumnNo").CopyToDataTable
            Catch ex As Exception
                WriteErrorLogFile(clsReports_Tables.Rows(TableIndex)("TableNo") & "|StandardTable (MyCellDataTable)|" & ex.Message)
                Return Nothing
            End Try
            For index As Integer = 0 To MyCellDataTable.Rows.Count - 1
                Try
                    ' A cell with no controls is skipped without styling and without moving the
                    ' column cursor. When the cursor is already past 0, the next cell in the row
                    ' is placed right after the last cell actually drawn.
                    MyControlDataTable = clsReports_Tables_Cells_Controls.Select("CellId=" & MyCellDataTable.Rows(index)("CellId")).CopyToDataTable
                Catch ex As Exception
                    Continue For
                End Try

                If MyCellDataTable.Rows(index)("RowNo") <> intLastRow Then
                    'Move to the next cell
                    intLastCellNumber = 0
                    ' Each new RowNo moves down one sheet row. Because intLastRow is set only
                    ' after this check, a skipped first cell does not hide the row change.
                    intLastRowNumber = intLastRowNumber + 1
                End If

                intLastRow = MyCellDataTable.Rows(index)("RowNo")
                ' StdardTableCell reads MyControlDataTable, which the lines above just filled for
                ' this cell.
                StdardTableCell(Worksheet, intLastRowNumber, strTableType, MyCellDataTable.Rows(index), False, Nothing, IIf(TableDataTable Is Nothing, Nothing, TableDataTable))
            Next
            Return Worksheet
        Catch ex As Exception
            Return Worksheet
        Finally

        End Try
    End Function
    ''' <summary>
    ''' Draws a table with an optional title, a header from RowNo 0 and, in "R" mode, one sheet row
    ''' per row of TableDataTable. Each data row uses the cells of the highest RowNo as its
    ''' template. The cursor moves down two rows before the title. Returns Nothing if the cell
    ''' lookup or the SPT split setup fails.
    ''' </summary>
    Private Function ReportDataTable(ByVal Worksheet As IXLWorksheet, ByVal TableIndex As Integer, ByVal strTableType As String, ByVal TableDataTable As DataTable) As IXLWorksheet
        Dim row As IXLRow
        Dim intLastRow As Integer
        Dim intLastCellValue As Integer
        Dim HeightSet As Boolean
        Dim cell As IXLCell

        Try
            ' Cell order by RowNo then ColumnNo matters: the last row of MyCellDataTable gives the
            ' template RowNo used below.
            MyCellDataTable = clsReports_Tables_Cells.Select("TableId=" & clsReports_Tables.Rows(TableIndex)("TableId"), "RowNo, ColumnNo").CopyToDataTable
            If clsReports_Tables.Rows(TableIndex)("TableType") = "SPT" Then
                ' SPT tables are reshaped in place by SplitTableCellDataTable. It must run after
                ' MyCellDataTable is filled and before the header and template rows are read.
                SplitTableCellDataTable(clsReports_Tables.Rows(TableIndex)("TableId"))
            End If
        Catch ex As Exception
            WriteErrorLogFile("ReportDataTable" & vbCrLf & ex.Message)
            Return Nothing
        End Try

        intLastRowNumber = intLastRowNumber + 2

        If clsReports_Tables.Rows(TableIndex)("TableTitle") & "" <> String.Empty Then
            Worksheet.Cell(intLastRowNumber, 1).Value = clsReports_Tables.Rows(TableIndex)("TableTitle") & ""
            ' The title is merged from column 1 across as many columns as the table has cells, so
            ' a 3-row by 4-column layout gives columns 1 to 12. The range is also added to the
            ' named range "Titles".
            Worksheet.Range(intLastRowNumber, 1, intLastRowNumber, MyCellDataTable.Rows.Count).Merge.AddToNamed("Titles")
            intLastRowNumber = intLastRowNumber + 1
        End If

        ' This line is outside any Try. A table without RowNo 0 cells throws straight to the
        ' logging Catch in CreateRows, and nothing more is drawn for the table.
        MyTempDataTable = MyCellDataTable.Select("RowNo=0").CopyToDataTable

        Dim intControlCount As Integer
        For index1 As Integer = 0 To MyTempDataTable.Rows.Count - 1
            Try
                MyControlDataTable = clsReports_Tables_Cells_Controls.Select("CellId=" & MyTempDataTable.Rows(index1)("CellId")).CopyToDataTable
            Catch ex As Exception
                Continue For
            End Try
            ' Header cells get no data row, so TagId and similar controls return their header
            ' text, which is a single space in "R" mode.
            StdardTableCell(Worksheet, intLastRowNumber, strTableType, MyTempDataTable.Rows(index1), False)
        Next

        ' Moves to the first data row below the header.
        intLastRowNumber = intLastRowNumber + 1
        '------------------------------------------------------------------------------------------
        'Data to be displayed in excel projet is not processing properly from next line of code.
        'so invide the clause.
        '-----------------------------------------------------------------------------------------
        If ReportDisplayFormat = "P" Then
        End If
        ' Only sets the progress label text; strProgress and strProgressSection are read
        ' elsewhere.
        strProgress = strProgressSection & " PROCESSING "
        ' Only "R" writes data rows; in "P" the table ends after the header.
        If ReportDisplayFormat = "R" Then
            'For excel, call determine coloms using this function
            '--------------------------------------------------------------------------------------
            Try
                If clsReports_Tables.Rows(TableIndex)("TableType") = "MKT" Then
                    ' MKT tables get an empty clone of the data table, with one blank row added
                    ' per data row.
                    MyMKTDataTable = TableDataTable.Clone
                End If
                ' LoopIndex1 is a field also used by TableCell_TagConfigId. That method runs
                ' before this loop, so the two uses do not overlap.
                For LoopIndex1 = 0 To TableDataTable.Rows.Count - 1
                    intLastCellNumber = 0
                    strProgress = strProgressSection & " RNO#: " & (LoopIndex1 + 1).ToString & " / " & TableDataTable.Rows.Count.ToString
                    UpdateProgressBar(LoopIndex1, TableDataTable.Rows.Count, objBackgroundWorker)
                    ' The template is the set of cells sharing the RowNo of the last cell, which
                    ' is the highest RowNo after sorting. With rows 0, 1 and 2, every data row is
                    ' drawn from the RowNo 2 cells, and RowNo 1 cells are never drawn here.
                    MyTempDataTable = MyCellDataTable.Select("RowNo=" & MyCellDataTable.Rows(MyCellDataTable.Rows.Count - 1)("RowNo"), "ColumnNo").CopyToDataTable

                    If clsReports_Tables.Rows(TableIndex)("TableType") = "MKT" Then
                        MyMKTDataTable.Rows.Add()
                    End If
                    For index2 As Integer = 0 To MyTempDataTable.Rows.Count - 1
                        ' Unlike the header loop, this has no per-cell Try. A template cell
                        ' without controls throws here and ends the whole data loop through the
                        ' Catch below.
                        MyControlDataTable = clsReports_Tables_Cells_Controls.Select("CellId=" & MyTempDataTable.Rows(index2)("CellId")).CopyToDataTable
                        UpdateProgressBar(index2, MyTempDataTable.Rows.Count, objBackgroundWorker)
                        ' Passes the data row and its index. StdControls uses RowIndex for RowSrNo
                        ' (index + 1) and for TableDuration writes.
                        StdardTableCell(Worksheet, intLastRowNumber, strTableType, MyTempDataTable.Rows(index2), False, TableDataTable.Rows(LoopIndex1), TableDataTable, LoopIndex1)
                        ' A label of {SUPRESSROW}, in any letter case, removes the row being
                        ' written. Example: with the cursor at 10, the row is deleted, the cursor
                        ' drops to 9 and the +1 below brings it back to 10, so the next data row
                        ' reuses row 10. The remaining cells of the suppressed row are not drawn.
                        If strLabelText.ToUpper = "{SUPRESSROW}" Then
                            Try
                                ' GetLastRowOfSheet returns the sheet's last used row, not
                                ' intLastRowNumber; the two match when this row is the lowest one
                                ' written.
                                Worksheet.Rows(GetLastRowOfSheet(Worksheet)).Delete()
                                intLastRowNumber = intLastRowNumber - 1
                                Exit For
                            Catch ex As Exception

                            End Try
                        End If
                    Next
                    ' Moves to the next sheet row after each data row.
                    intLastRowNumber = intLastRowNumber + 1
                Next
            Catch ex As Exception
                WriteErrorLogFile("ReportLoop " & vbCrLf & ex.Message)
            End Try
            Try
            Catch ex As Exception
                WriteErrorLogFile("ReportLoop " & vbCrLf & ex.Message)
            End Try
        End If
        Return Worksheet
    End Function

    'Add Single Cell To Report Table
    Private Function StdardTableCell(ByVal Worksheet As IXLWorksheet, ByVal intLastRowNumber As Integer, ByVal strTableType As String, _
                                     ByVal MyCellDataRow As DataRow, ByVal CheckDuplicate As Boolean, Optional ByVal TableDataTableRow As DataRow = Nothing, Optional ByVal TableDataTable As DataTable = Nothing, Optional ByVal RowIndex As Integer = 0) As IXLCell
        'Add Single Cell To Report Table
        Dim row As IXLRow
        ' Writes one layout cell at sheet row intLastRowNumber; this parameter hides the field of
        ' the same name. Every control in MyControlDataTable is stacked into the same cell on
        ' separate lines. The cell is returned for an unmerged cell; a merged cell returns
        ' Nothing.
        Dim intColNo As Integer
        Dim strBankName As String
        Dim intColSpan As Integer
        Dim intRowSpan As Integer

        ' Worked example for column placement. A row's first cell with ColumnNo 0 and no span
        ' lands in column 1 and leaves the cursor at 1, so the next cell lands in column 2. A
        ' first cell at ColumnNo 0 with ColSpan 2 sets the cursor to 1+(2+1) = 4 and merges
        ' columns 1 to 4, so the next cell lands in column 5.
        If intLastCellNumber = 0 Then
            intColNo = MyCellDataRow("ColumnNo") + 1
        Else
            intColNo = intLastCellNumber + 1
        End If

        intColSpan = MyCellDataRow("ColSpan")

        If intColSpan > 0 Then
            ' The range is merged before any value is written, so later writes address the merged
            ' block.
            intLastCellNumber = intColNo + (intColSpan + 1)
            Worksheet.Range(intLastRowNumber, intColNo, intLastRowNumber, intLastCellNumber).Merge()
        End If

        Try
            Dim MyCellValue As String = String.Empty
            Dim objCellFont As Font

            For ControlIndex As Integer = 0 To MyControlDataTable.Rows.Count - 1
                strQuery = "ControlId=" & MyControlDataTable.Rows(ControlIndex)("ControlId")
                ' Tag row filter priority is Sub_UnitId if set, otherwise UnitId, otherwise rows
                ' with no unit. ProductId narrows the filter further when set. All values come
                ' from row 0 of ReportFormDataTable.
                If ReportFormDataTable.Rows(0)("Sub_UnitId") & "" <> String.Empty Then
                    strQuery = strQuery & " AND UnitId='" & ReportFormDataTable.Rows(0)("Sub_UnitId") & "'"
                ElseIf ReportFormDataTable.Rows(0)("Sub_UnitId") & "" = String.Empty And ReportFormDataTable.Rows(0)("UnitId") & "" <> String.Empty Then
                    strQuery = strQuery & " AND UnitId='" & ReportFormDataTable.Rows(0)("UnitId") & "'"
                ElseIf ReportFormDataTable.Rows(0)("Sub_UnitId") & "" = String.Empty And ReportFormDataTable.Rows(0)("UnitId") & "" = String.Empty Then
                    strQuery = strQuery & " AND (UnitId IS NULL or UnitId=0)"
                End If
                If ReportFormDataTable.Rows(0)("ProductId") & "" <> String.Empty Then
                    strQuery = strQuery & " AND ProductId='" & ReportFormDataTable.Rows(0)("ProductId") & "'"
                End If
                Try
                    ' With no exact match, falls back to tags with neither unit nor product. If
                    ' that also fails, MyControlTagDataTable keeps the row chosen for the previous
                    ' control.
                    MyControlTagDataTable = clsReports_Tables_Cells_Controls_Tags.Select(strQuery, String.Empty).CopyToDataTable
                Catch ex As Exception
                    Try
                        strQuery = "ControlId=" & MyControlDataTable.Rows(ControlIndex)("ControlId")
                        strQuery = strQuery & " AND (UnitId IS NULL or UnitId=0)"
                        strQuery = strQuery & " AND (ProductId IS NULL or ProductId=0)"
                        MyControlTagDataTable = clsReports_Tables_Cells_Controls_Tags.Select(strQuery, String.Empty).CopyToDataTable
                    Catch ex1 As Exception

                    End Try
                End Try

                ' Widens whichever filter ran last so that tags for the selected unit and tags
                ' without a unit both qualify. Sorting by TagConfigId then ControlTagId, both
                ' descending, puts the highest TagConfigId in row 0, which is the row used.
                If ReportFormDataTable.Rows(0)("Sub_UnitId") & "" <> String.Empty Then
                    strQuery = strQuery & " AND (UnitId='" & ReportFormDataTable.Rows(0)("Sub_UnitId") & "' Or (UnitId IS NULL or UnitId=0)) "
                ElseIf ReportFormDataTable.Rows(0)("Sub_UnitId") & "" = String.Empty And ReportFormDataTable.Rows(0)("UnitId") & "" <> String.Empty Then
                    strQuery = strQuery & " AND (UnitId='" & ReportFormDataTable.Rows(0)("UnitId") & "' Or (UnitId IS NULL or UnitId=0)) "
                End If

                Try
                    ' If this select finds nothing, the error is logged and the selection made
                    ' just above stays in use.
                    MyControlTagDataTable = clsReports_Tables_Cells_Controls_Tags.Select(strQuery, "TagConfigId Desc, ControlTagId DESC").CopyToDataTable
                Catch ex As Exception
                    WriteErrorLogFile("MyControlTagDataTable" & vbCrLf & ex.Message)
                End Try
                ' Only controls whose chosen tag has ControlVisibility 1 are written. Hidden
                ' controls still leave the cell's background, border and height to be applied
                ' below.
                If CInt(MyControlTagDataTable.Rows(0)("ControlVisibility")) = 1 Then

                    If MyControlDataTable.Rows(ControlIndex)("ControlType") = Control_Type.LeftLogo Or _
                    MyControlDataTable.Rows(ControlIndex)("ControlType") = Control_Type.RightLogo Then
                        ' Logos are placed only when the logo is the cell's only control.
                        If MyControlDataTable.Rows.Count = 1 Then
                            If MyControlDataTable.Rows(ControlIndex)("ControlType") = Control_Type.LeftLogo Then
                                If System.IO.File.Exists(System.Windows.Forms.Application.StartupPath & "\Logo\Logo_L.jpg") Then
                                    If intColSpan > 0 Then
                                        ' In a merged cell the picture is anchored near the
                                        ' middle, and Math.Round rounds halves to the even number.
                                        ' ColSpan 3 gives Math.Round(1.5) = 2 and ColSpan 5 gives
                                        ' Math.Round(2.5) = 2, so with intColNo 3 both anchor at
                                        ' column 5.
                                        Worksheet.AddPicture(System.Windows.Forms.Application.StartupPath & "\Logo\Logo_L.jpg").MoveTo(Worksheet.Cell(intLastRowNumber, CInt(intColNo + Math.Round(intColSpan / 2))))
                                    Else
                                        Worksheet.AddPicture(System.Windows.Forms.Application.StartupPath & "\Logo\Logo_L.jpg").MoveTo(Worksheet.Cell(intLastRowNumber, intColNo))
                                    End If
                                Else
                                    If intColSpan > 0 Then
                                        ' A missing logo file is reported as text in the cell the
                                        ' picture would have used.
                                        Worksheet.Cell(intLastRowNumber, CInt(intColNo + Math.Round(intColSpan / 2))).Value = "Logo Not Found"
                                    Else
                                        Worksheet.Cell(intLastRowNumber, intColNo).Value = "Logo Not Found"
                                    End If
                                End If
                            Else
                                If System.IO.File.Exists(System.Windows.Forms.Application.StartupPath & "\Logo\Logo_R.jpg") Then
                                    If intColSpan > 0 Then
                                        Worksheet.AddPicture(System.Windows.Forms.Application.StartupPath & "\Logo\Logo_R.jpg").MoveTo(Worksheet.Cell(intLastRowNumber, CInt(intColNo + Math.Round(intColSpan / 2))))
                                    Else
                                        Worksheet.AddPicture(System.Windows.Forms.Application.StartupPath & "\Logo\Logo_R.jpg").MoveTo(Worksheet.Cell(intLastRowNumber, intColNo))
                                    End If
                                Else
                                    If intColSpan > 0 Then
                                        Worksheet.Cell(intLastRowNumber, CInt(intColNo + Math.Round(intColSpan / 2))).Value = "Logo Not Found"
                                    Else
                                        Worksheet.Cell(intLastRowNumber, intColNo).Value = "Logo Not Found"
                                    End If
                                End If
                            End If
                        End If
                    ElseIf MyControlDataTable.Rows(ControlIndex)("ControlType") = Control_Type.PageNumber Then
                        ' Page numbers and graphs produce no cell text here; Continue For also
                        ' skips the text and font steps for them.
                        Continue For
                    ElseIf MyControlDataTable.Rows(ControlIndex)("ControlType") = Control_Type.Graph Then
                        Continue For
                    Else
                        ' Looks up the cell's table to test its CustomFunction. Outside the DS
                        ' section, or for that one custom function, the data row is chosen from
                        ' ControlDataPosition below.
                        MyDataTable_4 = clsReports_Tables.Select("TableId=" & MyCellDataRow("TableId")).CopyToDataTable
                        If strReportSection <> "DS" Or MyDataTable_4.Rows(0)("CustomFunction") & "" = "Cydenia_BSF_01_GPL_01_Min_Max_FO" Then
                            If TableDataTable IsNot Nothing Then
                                If TableDataTable.Rows.Count > 0 Then
                                    ' Overrides the row passed in. First and current values use
                                    ' row 0, and Last_Value uses the last row (row 9 of 10 rows).
                                    ' CurrentRow_Value uses the row indexed by the cell's RowNo,
                                    ' and any other position uses row 0, while Sum_Value keeps the
                                    ' passed row.
                                    If MyControlTagDataTable.Rows(0)("ControlDataPosition") = ControlDataPosition.Current_Value Or MyControlTagDataTable.Rows(0)("ControlDataPosition") = ControlDataPosition.First_Value Then
                                        TableDataTableRow = TableDataTable.Rows(0)
                                    ElseIf MyControlTagDataTable.Rows(0)("ControlDataPosition") = ControlDataPosition.Last_Value Then
                                        TableDataTableRow = TableDataTable.Rows(TableDataTable.Rows.Count - 1)
                                    ElseIf MyControlTagDataTable.Rows(0)("ControlDataPosition") = ControlDataPosition.Sum_Value Then
                                    ElseIf MyControlTagDataTable.Rows(0)("ControlDataPosition") = ControlDataPosition.CurrentRow_Value Then
                                        TableDataTableRow = TableDataTable.Rows(MyCellDataRow("RowNo"))
                                    Else
                                        TableDataTableRow = TableDataTable.Rows(0)
                                    End If
                                End If
                            End If
                        End If
                        ' Base text for the control; the steps below reshape it.
                        strLabelText = StdControls(MyControlDataTable.Rows(ControlIndex)("ControlType"), MyCellDataRow, MyControlTagDataTable.Rows(0), TableDataTableRow, TableDataTable, RowIndex)
                        strLabelRawValue = strLabelText
                        ' The default font and colour come from the tag row; the conditions below
                        ' may replace them.
                        strFormulaFonts = MyControlTagDataTable.Rows(0)("ControlFonts")
                        strFormulaColor = MyControlTagDataTable.Rows(0)("ControlColor")
                        ' An @Formula ControlText is evaluated with the label put in place of
                        ' TagValue. Example: "@Formula TagValue*2" with label 3.5 becomes "
                        ' 3.5*2"; if the evaluator returns 7 and ControlFormat is 1, the label
                        ' becomes "7.0". An evaluation error leaves the label as it was.
                        If (MyControlTagDataTable.Rows(0)("ControlText") & "").ToString.Contains("@Formula") And MyControlTagDataTable.Rows(0)("ControlDataPosition") <> ControlDataPosition.Sum_Value Then
                            strTempString = MyControlTagDataTable.Rows(0)("ControlText")
                            strTempString = strTempString.Replace("@Formula", String.Empty)
                            strTempString = strTempString.Replace("TagValue", strLabelText)
                            Try
                                strTempString = objEvalProvider.Eval(strTempString)
                                If IsNumeric(strTempString) Then
                                    ' ControlFormat is the number of decimals. Rounding happens
                                    ' only when it is above zero, while FormatNumber always
                                    ' applies it with digit grouping off.
                                    If MyControlTagDataTable.Rows(0)("ControlFormat") > 0 Then
                                        strTempString = Math.Round(CDbl(strTempString), CInt(MyControlTagDataTable.Rows(0)("ControlFormat")))
                                    End If
                                    strLabelText = FormatNumber(strTempString, MyControlTagDataTable.Rows(0)("ControlFormat"), , , TriState.False)
                                End If
                            Catch ex As Exception
                            End Try
                        End If
                        ' Replacement conditions are skipped in "P" mode. Text conditions test the
                        ' current label. Font and colour conditions test the raw value and fall
                        ' back to the current font or colour string.
                        If (MyControlTagDataTable.Rows(0)("ReplaceTextCondition") & "" <> "") And ReportDisplayFormat <> "P" Then
                            strLabelText = ExecuteFormula(MyControlTagDataTable.Rows(0)("ReplaceTextCondition"), strLabelText, String.Empty, RowIndex)
                        End If
                        If (MyControlTagDataTable.Rows(0)("ReplaceFontCondition") & "" <> "") And ReportDisplayFormat <> "P" Then
                            strFormulaFonts = ExecuteFormula(MyControlTagDataTable.Rows(0)("ReplaceFontCondition"), strLabelRawValue, strFormulaFonts, RowIndex)
                        End If
                        If (MyControlTagDataTable.Rows(0)("ReplaceColorCondition") & "" <> "") And ReportDisplayFormat <> "P" Then
                            strFormulaColor = ExecuteFormula(MyControlTagDataTable.Rows(0)("ReplaceColorCondition"), strLabelRawValue, strFormulaColor, RowIndex)
                        End If
                        If MyControlTagDataTable.Rows(0)("ControlText") & "" <> String.Empty Then
                            ' Except for text labels, formula fields, event durations and @Formula
                            ' texts, ControlText acts as a caption. Example: when the version
                            ' check returns text, caption "Temp: <TagValue> C" with label 21.50
                            ' gives "Temp: 21.50 C". Otherwise the caption and a space go in
                            ' front, so caption "Temp:" gives "Temp: 21.50".
                            If MyControlDataTable.Rows(ControlIndex)("ControlType") <> Control_Type.TextLabel And _
                                MyControlDataTable.Rows(ControlIndex)("ControlType") <> Control_Type.FormulaField And _
                                MyControlDataTable.Rows(ControlIndex)("ControlType") <> Control_Type.EventDuration And Not MyControlTagDataTable.Rows(0)("ControlText").ToString.Contains("@Formula") Then
                                If CheckApplicationVersion("1.1.0.0") <> String.Empty Then
                                    strLabelText = MyControlTagDataTable.Rows(0)("ControlText").ToString.Replace("<TagValue>", strLabelText).Replace("<TAGVALUE>", strLabelText)
                                Else
                                    strLabelText = MyControlTagDataTable.Rows(0)("ControlText") & " " & strLabelText
                                End If
                            End If
                        End If
                        ' Runs when the raw value holds "}" and the control is not a report, alarm
                        ' or audit tag. The label is rebuilt from the raw value with each {Column}
                        ' replaced from row 0 of MyFormulaDataTable, so any caption, @Formula or
                        ' replacement result set above is discarded. Example: "A{X}B" splits into
                        ' "A" and "X}B", then into "X" and "B", giving "A" + value of X + "B".
                        If ((strLabelRawValue.Contains("}") And (MyControlDataTable.Rows(ControlIndex)("ControlType") <> Control_Type.ReportTag And MyControlDataTable.Rows(ControlIndex)("ControlType") <> Control_Type.AlarmTag And MyControlDataTable.Rows(ControlIndex)("ControlType") <> Control_Type.AuditTag)) AndAlso (Not MyFormulaDataTable Is Nothing)) Then

                            strFormulaArray = strLabelRawValue.Split({"{"}, StringSplitOptions.RemoveEmptyEntries)
                            strLabelText = String.Empty
                            For intReplaceLoop = 0 To strFormulaArray.Length - 1
                                If strFormulaArray(intReplaceLoop).Contains("}") Then
                                    strTempString = String.Empty
                                    strTemp = strFormulaArray(intReplaceLoop).Split("}")
                                    Try
                                        ' First tries the column name wrapped in brackets, then
                                        ' the bare name. If both fail, the placeholder is kept as
                                        ' "{X}" and the first error is logged.
                                        strTempString = MyFormulaDataTable.Rows(0)("[" + strTemp(0) + "]" & "")
                                    Catch ex00 As Exception
                                        Try
                                            strTempString = MyFormulaDataTable.Rows(0)(strTemp(0))
                                        Catch ex01 As Exception
                                            strTempString = "{" & strTemp(0) & "}"
                                            WriteErrorLogFile("FormulaField" & ex00.Message)
                                        End Try

                                    End Try

                                    If strTemp.Length >= 2 Then
                                        strTempString = strTempString & strTemp(1)
                                    End If
                                    strLabelText = strLabelText & strTempString
                                Else
                                    strLabelText = strLabelText & strFormulaArray(intReplaceLoop)
                                End If

                            Next
                        End If
                        ' Colour or font strings from the conditions that fail to parse fall back
                        ' to the tag defaults before GetFonts and XLColor.FromName use them.
                        If strFormulaColor Is Nothing OrElse Not CheckColor(strFormulaColor) Then
                            strFormulaColor = MyControlTagDataTable.Rows(0)("ControlColor")
                        End If
                        If strFormulaFonts Is Nothing OrElse Not CheckFonts(strFormulaFonts) Then
                            strFormulaFonts = MyControlTagDataTable.Rows(0)("ControlFonts")
                        End If
                        objCellFont = GetFonts(strFormulaFonts, strFormulaColor)
                        If intColSpan > 0 Then
                            ' A second control in the same cell is appended on a new line after
                            ' the first control's text.
                            If Worksheet.Cell(intLastRowNumber, intColNo).Value <> String.Empty Then
                                Worksheet.Range(intLastRowNumber, intColNo, intLastRowNumber, intLastCellNumber).Value = Worksheet.Cell(intLastRowNumber, intColNo).Value & vbCrLf & strLabelText
                            Else
                                Worksheet.Range(intLastRowNumber, intColNo, intLastRowNumber, intLastCellNumber).Value = strLabelText
                            End If
                            Worksheet.Range(intLastRowNumber, intColNo, intLastRowNumber, intLastCellNumber).Style.Font.FontName = objCellFont.FontFamily.Name
                            Worksheet.Range(intLastRowNumber, intColNo, intLastRowNumber, intLastCellNumber).Style.Font.FontSize = objCellFont.Size
                            Worksheet.Range(intLastRowNumber, intColNo, intLastRowNumber, intLastCellNumber).Style.Font.FontColor = XLColor.FromName(strFormulaColor)
                            ' Style is compared for equality, so only pure bold or pure italic
                            ' sets a flag; bold plus italic sets neither.
                            If objCellFont.Style = FontStyle.Bold Then
                                Worksheet.Range(intLastRowNumber, intColNo, intLastRowNumber, intLastCellNumber).Style.Font.Bold = True
                            ElseIf objCellFont.Style = FontStyle.Italic Then
                                Worksheet.Range(intLastRowNumber, intColNo, intLastRowNumber, intLastCellNumber).Style.Font.Italic = True
                            End If
                        Else
                            If Worksheet.Cell(intLastRowNumber, intColNo).Value <> String.Empty Then
                                Worksheet.Cell(intLastRowNumber, intColNo).Value = Worksheet.Cell(intLastRowNumber, intColNo).Value & vbCrLf & strLabelText
                            Else
                                Worksheet.Cell(intLastRowNumber, intColNo).Value = strLabelText
                            End If
                            Worksheet.Cell(intLastRowNumber, intColNo).Style.Font.FontName = objCellFont.FontFamily.Name
                            Worksheet.Cell(intLastRowNumber, intColNo).Style.Font.FontSize = objCellFont.Size
                            Worksheet.Cell(intLastRowNumber, intColNo).Style.Font.FontColor = XLColor.FromName(strFormulaColor)
                            If objCellFont.Style = FontStyle.Bold Then
                                Worksheet.Cell(intLastRowNumber, intColNo).Style.Font.Bold = True
                            ElseIf objCellFont.Style = FontStyle.Italic Then
                                Worksheet.Cell(intLastRowNumber, intColNo).Style.Font.Italic = True
                            End If
                        End If
                    End If
                End If
            Next

            ' Background, border, alignment, wrap and height are applied once per cell after all
            ' controls, to the whole merged range or to the single cell.
            If intColSpan > 0 Then

                Worksheet.Range(intLastRowNumber, intColNo, intLastRowNumber, intLastCellNumber).Style.Fill.BackgroundColor = XLColor.FromName(MyCellDataRow("CellBgColor"))
                CellsBorder(Worksheet.Range(intLastRowNumber, intColNo, intLastRowNumber, intLastCellNumber), MyCellDataRow("CellBorder"))
                CellsAlignment(Worksheet.Range(intLastRowNumber, intColNo, intLastRowNumber, intLastCellNumber), MyCellDataRow("CellAlignment"))
                Worksheet.Range(intLastRowNumber, intColNo, intLastRowNumber, intLastCellNumber)
                Worksheet.Range(intLastRowNumber, intColNo, intLastRowNumber, intLastCellNumber).Style.Alignment.SetWrapText()

                '-----------------------------------------------------------------------
                'Set Height of the row if font size or rowheight is is more than 
                'default height of the rows
                '-----------------------------------------------------------------------
                If MyCellDataRow("CellHeight") > 0 Then
                    ' A positive CellHeight fixes the row height; otherwise the row is sized to
                    ' its contents. A later cell in the same row can change the height again.
                    Worksheet.Row(intLastRowNumber).Height = MyCellDataRow("CellHeight")
                Else
                    Worksheet.Row(intLastRowNumber).AdjustToContents()
                End If
            Else
                ' Unmerged cells advance the cursor by one; see the worked example at the column
                ' placement above.
                intLastCellNumber = intLastCellNumber + 1
                Worksheet.Cell(intLastRowNumber, intColNo).Style.Fill.BackgroundColor = XLColor.FromName(MyCellDataRow("CellBgColor"))
                CellBorder(Worksheet.Cell(intLastRowNumber, intColNo), MyCellDataRow("CellBorder"))
                CellAlignment(Worksheet.Cell(intLastRowNumber, intColNo), MyCellDataRow("CellAlignment"))
                Worksheet.Cell(intLastRowNumber, intColNo).Style.Alignment.SetWrapText()
                '-----------------------------------------------------------------------
                'Set Height of the row if font size or rowheight is is more than 
                'default height of the rows
                '-----------------------------------------------------------------------
                If MyCellDataRow("CellHeight") > 0 Then
                    Worksheet.Row(intLastRowNumber).Height = MyCellDataRow("CellHeight")
                Else
                    Worksheet.Row(intLastRowNumber).AdjustToContents()
                End If
                Return Worksheet.Cell(intLastRowNumber, intColNo)
            End If
        Catch ex As Exception
            ' Errors are written into the cell itself, prefixed with the method name, so they show
            ' up in the workbook.
            Worksheet.Cell(intLastRowNumber, intColNo).Value = "StdardTableCell" & vbCrLf & ex.Message
            Return Worksheet.Cell(intLastRowNumber, intColNo)
        End Try
    End Function

    ''' <summary>
    ''' Maps a ContentAlignment value to horizontal and vertical alignment for one cell. Any value
    ''' not listed, including 0, gives centre/centre. CellsAlignment below does the same for ranges,
    ''' so the two must change together.
    ''' </summary>
    Sub CellAlignment(ByVal objCell As IXLCell, ByVal CellAligment As Integer)
        'Top Left = 1   Top Center = 2   Top Right = 4   Middle Left = 16   Middle Center = 32
        'Middle Right = 64   Bottom Left = 256   Bottom Center = 512   Bottom Right = 1024
        If CellAligment = ContentAlignment.BottomCenter Then
            objCell.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Center
            objCell.Style.Alignment.Vertical = XLAlignmentVerticalValues.Bottom
        ElseIf CellAligment = ContentAlignment.BottomLeft Then
            objCell.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Left
            objCell.Style.Alignment.Vertical = XLAlignmentVerticalValues.Bottom
        ElseIf CellAligment = ContentAlignment.BottomRight Then
            objCell.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Right
            objCell.Style.Alignment.Vertical = XLAlignmentVerticalValues.Bottom
        ElseIf CellAligment = ContentAlignment.MiddleCenter Then
            objCell.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Center
            objCell.Style.Alignment.Vertical = XLAlignmentVerticalValues.Center
        ElseIf CellAligment = ContentAlignment.MiddleLeft Then
            objCell.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Left
            objCell.Style.Alignment.Vertical = XLAlignmentVerticalValues.Center
        ElseIf CellAligment = ContentAlignment.MiddleRight Then
            objCell.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Right
            objCell.Style.Alignment.Vertical = XLAlignmentVerticalValues.Center
        ElseIf CellAligment = ContentAlignment.TopCenter Then
            objCell.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Center
            objCell.Style.Alignment.Vertical = XLAlignmentVerticalValues.Top
        ElseIf CellAligment = ContentAlignment.TopLeft Then
            objCell.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Left
            objCell.Style.Alignment.Vertical = XLAlignmentVerticalValues.Top
        ElseIf CellAligment = ContentAlignment.TopRight Then
            objCell.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Right
            objCell.Style.Alignment.Vertical = XLAlignmentVerticalValues.Top
        Else
            objCell.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Center
            objCell.Style.Alignment.Vertical = XLAlignmentVerticalValues.Center
        End If
    End Sub

    ''' <summary>
    ''' Range version of CellAlignment, with the same mapping and the same centre/centre default.
    ''' </summary>
    Sub CellsAlignment(ByVal objCell As IXLRange, ByVal CellAligment As Integer)
        'Top Left = 1   Top Center = 2   Top Right = 4   Middle Left = 16   Middle Center = 32
        'Middle Right = 64   Bottom Left = 256   Bottom Center = 512   Bottom Right = 1024
        If CellAligment = ContentAlignment.BottomCenter Then
            objCell.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Center
            objCell.Style.Alignment.Vertical = XLAlignmentVerticalValues.Bottom
        ElseIf CellAligment = ContentAlignment.BottomLeft Then
            objCell.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Left
            objCell.Style.Alignment.Vertical = XLAlignmentVerticalValues.Bottom
        ElseIf CellAligment = ContentAlignment.BottomRight Then
            objCell.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Right
            objCell.Style.Alignment.Vertical = XLAlignmentVerticalValues.Bottom
        ElseIf CellAligment = ContentAlignment.MiddleCenter Then
            objCell.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Center
            objCell.Style.Alignment.Vertical = XLAlignmentVerticalValues.Center
        ElseIf CellAligment = ContentAlignment.MiddleLeft Then
            objCell.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Left
            objCell.Style.Alignment.Vertical = XLAlignmentVerticalValues.Center
        ElseIf CellAligment = ContentAlignment.MiddleRight Then
            objCell.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Right
            objCell.Style.Alignment.Vertical = XLAlignmentVerticalValues.Center
        ElseIf CellAligment = ContentAlignment.TopCenter Then
            objCell.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Center
            objCell.Style.Alignment.Vertical = XLAlignmentVerticalValues.Top
        ElseIf CellAligment = ContentAlignment.TopLeft Then
            objCell.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Left
            objCell.Style.Alignment.Vertical = XLAlignmentVerticalValues.Top
        ElseIf CellAligment = ContentAlignment.TopRight Then
            objCell.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Right
            objCell.Style.Alignment.Vertical = XLAlignmentVerticalValues.Top
        Else
            objCell.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Center
            objCell.Style.Alignment.Vertical = XLAlignmentVerticalValues.Center
        End If
    End Sub
    ''' <summary>
    ''' Sets a thin border only for exactly one of the listed values. A combined value such as top
    ''' plus bottom matches no branch and leaves the border unchanged.
    ''' </summary>
    Private Sub CellBorder(ByVal objCell As IXLCell, ByVal CellBorder As Integer)
        'None = 0 Top = 1 Bottom = 2 Left = 4 Right = 8 Outside = 15
        If CellBorder = Cell_Border.NO_BORDER Then
            objCell.Style.Border.OutsideBorder = XLBorderStyleValues.None
        ElseIf CellBorder = Cell_Border.TOP_BORDER Then
            objCell.Style.Border.TopBorder = XLBorderStyleValues.Thin
        ElseIf CellBorder = Cell_Border.BOTTOM_BORDER Then
            objCell.Style.Border.BottomBorder = XLBorderStyleValues.Thin
        ElseIf CellBorder = Cell_Border.LEFT_BORDER Then
            objCell.Style.Border.LeftBorder = XLBorderStyleValues.Thin
        ElseIf CellBorder = Cell_Border.RIGHT_BORDER Then
            objCell.Style.Border.RightBorder = XLBorderStyleValues.Thin
        ElseIf CellBorder = Cell_Border.BOX Then
            objCell.Style.Border.OutsideBorder = XLBorderStyleValues.Thin
        End If
    End Sub
    ''' <summary>
    ''' Range version of CellBorder, with the same single-value matching.
    ''' </summary>
    Private Sub CellsBorder(ByVal objCell As IXLRange, ByVal CellBorder As Integer)
        'None = 0 Top = 1 Bottom = 2 Left = 4 Right = 8 Outside = 15
        If CellBorder = Cell_Border.NO_BORDER Then
            objCell.Style.Border.OutsideBorder = XLBorderStyleValues.None
        ElseIf CellBorder = Cell_Border.TOP_BORDER Then
            objCell.Style.Border.TopBorder = XLBorderStyleValues.Thin
        ElseIf CellBorder = Cell_Border.BOTTOM_BORDER Then
            objCell.Style.Border.BottomBorder = XLBorderStyleValues.Thin
        ElseIf CellBorder = Cell_Border.LEFT_BORDER Then
            objCell.Style.Border.LeftBorder = XLBorderStyleValues.Thin
        ElseIf CellBorder = Cell_Border.RIGHT_BORDER Then
            objCell.Style.Border.RightBorder = XLBorderStyleValues.Thin
        ElseIf CellBorder = Cell_Border.BOX Then
            objCell.Style.Border.OutsideBorder = XLBorderStyleValues.Thin
        End If
    End Sub

    ''' <summary>
    ''' Applies "|"-separated conditions to a value and returns the first result that differs from
    ''' the default: strFontColorValue when given, otherwise strValue. Each condition is split on
    ''' "^" with empty parts dropped, and parts 0, 2, 4, 6 and 8 are read as field name,
    ''' TagConfigId, operator, comparand and replacement. An empty part shifts the parts after it,
    ''' and fewer than seven parts throws and returns strValue.
    ''' </summary>
    Private Function ExecuteFormula(ByVal ReplaceCondition As String, ByVal strValue As String, ByVal strFontColorValue As String, Optional ByVal RowIndex As Integer = 0) As String
        Dim strFormulaReplaceValue As String = IIf(strFontColorValue = String.Empty, strValue, strFontColorValue)
        Try
            strReplaceCondition = ReplaceCondition.Split("|")
            For intReplaceLoop = 0 To strReplaceCondition.Length - 1
                If strReplaceCondition(intReplaceLoop) = String.Empty Then
                    Continue For
                End If
                strFormulaArray = strReplaceCondition(intReplaceLoop).Split({"^"}, StringSplitOptions.RemoveEmptyEntries)
                ' A comparand containing "~" is replaced by the value of the column named after
                ' the "~", read from row 0 of MyFormulaDataTable; for example "x~Limit" reads
                ' column Limit. If neither the bracketed nor the bare name exists, the throw ends
                ' the whole method with strValue.
                If strFormulaArray(6).Contains("~") Then
                    strTemp = strFormulaArray(6).Split("~")
                    If Not MyFormulaDataTable Is Nothing Then
                        If MyFormulaDataTable.Rows.Count > 0 Then
                            Try
                                strFormulaArray(6) = MyFormulaDataTable.Rows(0)("[" + strTemp(1) + "]" & "")
                            Catch ex1 As Exception
                                strFormulaArray(6) = MyFormulaDataTable.Rows(0)(strTemp(1))
                            End Try
                        End If
                    End If
                End If
                Try
                    ' Builds an IIF expression string. Example: operator ">", comparand 50,
                    ' replacement Red and default Black give "IIF(Condition > 50,'Red','Black')".
                    ' A non-numeric comparand is quoted, and doubled single quotes are stripped
                    ' from comparand and replacement.
                    If IsNumeric(strFormulaArray(6)) Then
                        FormulaInputValue = "IIF(Condition " & strFormulaArray(4) & " " & strFormulaArray(6).Replace("''", "") & ",'" & strFormulaArray(8).Replace("''", "") & "','" & IIf(strFontColorValue = String.Empty, strValue, strFontColorValue) & "')"
                    Else
                        FormulaInputValue = "IIF(Condition " & strFormulaArray(4) & " '" & strFormulaArray(6).Replace("''", "") & "','" & strFormulaArray(8).Replace("''", "") & "','" & IIf(strFontColorValue = String.Empty, strValue, strFontColorValue) & "')"
                    End If
                Catch ex As Exception
                    ' When there are too few parts to reach the replacement, the result resets to
                    ' strValue and FormulaInputValue keeps the previous condition's text.
                    strFormulaReplaceValue = strValue
                End Try


                strReportFormDataTableValue = String.Empty
                Try

                    ' The field value is taken from row 0 of ReportFormDataTable by field name. If
                    ' that column is missing, row RowIndex of MyFormulaDataTable is tried with the
                    ' field name bracketed, then bare, then part 2 bracketed and bare. The value
                    ' stays empty when all of these fail.
                    strReportFormDataTableValue = ReportFormDataTable.Rows(0)(strFormulaArray(0)) & ""
                Catch ex As Exception
                    If Not MyFormulaDataTable Is Nothing Then
                        If MyFormulaDataTable.Rows.Count > 0 Then
                            Try
                                strReportFormDataTableValue = MyFormulaDataTable.Rows(RowIndex)("[" + strFormulaArray(0) + "]" & "")
                            Catch ex1 As Exception
                                Try
                                    strReportFormDataTableValue = MyFormulaDataTable.Rows(RowIndex)(strFormulaArray(0))

                                Catch ex2 As Exception
                                    Try
                                        strReportFormDataTableValue = MyFormulaDataTable.Rows(RowIndex)("[" + strFormulaArray(2) + "]" & "")

                                    Catch ex00 As Exception
                                        Try
                                            strReportFormDataTableValue = MyFormulaDataTable.Rows(RowIndex)(strFormulaArray(2))
                                        Catch ex01 As Exception

                                        End Try
                                    End Try
                                End Try

                            End Try
                        End If
                    End If
                End Try


                ' Applies when the decrypted ESignature setting is "Y" and the signature log has a
                ' column named like the field. The tested value then becomes that column's row-0
                ' value, or empty when the log has no rows.
                If clsCryptography.Decrypt(ApplicationSetup_DT.Rows(0)("ESignature")) = "Y" Then
                    Try
                        If Not Reports_ESignature_Log Is Nothing Then
                            If Reports_ESignature_Log.Columns.Contains(strFormulaArray(0)) Then
                                If Reports_ESignature_Log.Rows.Count = 0 Then
                                    strValue = String.Empty
                                Else
                                    strValue = Reports_ESignature_Log.Rows(0)(strFormulaArray(0)) & ""
                                End If
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                End If
                ' A field value equal to the comparand, after trimming, also becomes the tested
                ' value.
                If strReportFormDataTableValue <> String.Empty Then
                    If strReportFormDataTableValue.Trim = strFormulaArray(6).Trim Then
                        strValue = strReportFormDataTableValue
                    End If
                End If
                Try
                    ' A condition whose part 2 differs from the current TagConfigId, and whose
                    ' part 0 is not REPORTTAG, tests the looked-up field value; any other
                    ' condition tests strValue. Numeric input is evaluated as Double and anything
                    ' else as String, and an error retries with strValue.
                    If strFormulaArray(2).ToString <> MyControlTagDataTable.Rows(0)("TagConfigId").ToString AndAlso Not strFormulaArray(0).ToUpper = "REPORTTAG" Then
                        If IsNumeric(strReportFormDataTableValue) Then
                            strFormulaReplaceValue = EvaluateExpression(Of Double, String)(strReportFormDataTableValue, FormulaInputValue)
                        Else
                            strFormulaReplaceValue = EvaluateExpression(Of String, String)(strReportFormDataTableValue, FormulaInputValue)
                        End If
                    Else
                        If IsNumeric(strValue) Then
                            strFormulaReplaceValue = EvaluateExpression(Of Double, String)(strValue, FormulaInputValue)
                        Else
                            strFormulaReplaceValue = EvaluateExpression(Of String, String)(strValue, FormulaInputValue)
                        End If
                    End If
                Catch ex As Exception
                    If IsNumeric(strValue) Then
                        strFormulaReplaceValue = EvaluateExpression(Of Double, String)(strValue, FormulaInputValue)
                    Else
                        strFormulaReplaceValue = EvaluateExpression(Of String, String)(strValue, FormulaInputValue)
                    End If
                End Try
                ' Stops at the first condition that changes the value, so earlier conditions take
                ' priority.
                If (IIf(strFontColorValue = String.Empty, strValue, strFontColorValue) <> strFormulaReplaceValue) Then
                    Exit For
                End If
            Next
            ' A Nothing result from the evaluator falls back to the default.
            If strFormulaReplaceValue Is Nothing Then
                If strFontColorValue = String.Empty Then
                    strFormulaReplaceValue = strValue
                Else
                    strFormulaReplaceValue = strFontColorValue
                End If
            End If
        Catch ex As Exception
            Return strValue
        End Try
        Return strFormulaReplaceValue
    End Function

    ''' <summary>
    ''' Returns the text for one control type. In "P" mode most types return a fixed caption or the
    ''' current time. In "R" mode values come from row 0 of ReportFormDataTable,
    ''' ApplicationSetup_DT, the signature log or the passed data row. Unlisted types return an
    ''' empty string, any exception returns "Tag Val Error", and the result is also left in
    ''' strLabelText.
    ''' </summary>
    Private Function StdControls(ByVal intControlType As Integer, ByVal MyCellDataRow As DataRow, ByVal MyControlDataRow As DataRow, Optional ByVal TableDataTableRow As DataRow = Nothing, Optional ByVal TableDataTable As DataTable = Nothing, Optional ByVal RowIndex As Integer = 0) As String
        Dim strColumnName As String = String.Empty
        Try
            strLabelText = String.Empty
            If intControlType = Control_Type.Space Then
                strLabelText = "  "
            ElseIf intControlType = Control_Type.RowSrNo Then
                ' RowIndex is zero-based, so the first data row shows 1.
                strLabelText = (RowIndex + 1).ToString
            ElseIf intControlType = Control_Type.CompanyName Then
                strLabelText = strLabelText & ApplicationSetup_DT.Rows(0)("CompanyName")
            ElseIf intControlType = Control_Type.ApplicationName Then
                strLabelText = strLabelText & ApplicationSetup_DT.Rows(0)("ApplicationName")
            ElseIf intControlType = Control_Type.ReportName Then
                strLabelText = strLabelText & ReportFormDataTable.Rows(0)("ReportName") & ""
            ElseIf intControlType = Control_Type.ReportCode Then
                strLabelText = IIf(ReportDisplayFormat = "P", "ReportCode", ReportFormDataTable.Rows(0)("ReportCode") & "")
            ElseIf intControlType = Control_Type.TextLabel Then
                strLabelText = MyControlDataRow("ControlText") & ""
            ElseIf intControlType = Control_Type.FromDateTime Then
                strLabelText = strLabelText & FormatDateTime(ReportFormDataTable.Rows(0)("FromDateTime"), MyControlDataRow("ControlFormat"), "DTT")
            ElseIf intControlType = Control_Type.ToDateTime Then 'ToDateTime
                strLabelText = strLabelText & FormatDateTime(ReportFormDataTable.Rows(0)("ToDateTime"), MyControlDataRow("ControlFormat"), "DTT")
            ElseIf intControlType = Control_Type.UnitName Then 'UnitId
                strLabelText = strLabelText & IIf(ReportDisplayFormat = "P", "Unit_Name", ReportFormDataTable.Rows(0)("Unit_Name") & "")
            ElseIf intControlType = Control_Type.UnitCode Then 'UnitCode
                strLabelText = strLabelText & IIf(ReportDisplayFormat = "P", "Unit_Code", ReportFormDataTable.Rows(0)("Unit_Code") & "")
            ElseIf intControlType = Control_Type.UnitDescription Then 'Unit_Desc
                strLabelText = strLabelText & IIf(ReportDisplayFormat = "P", "Unit_Desc", ReportFormDataTable.Rows(0)("Unit_Desc") & "")
            ElseIf intControlType = Control_Type.SubUnitName Then 'Sub_UnitName
                strLabelText = strLabelText & IIf(ReportDisplayFormat = "P", "Unit_Name", ReportFormDataTable.Rows(0)("Sub_Unit_Name") & "")
            ElseIf intControlType = Control_Type.SubUnitCode Then 'Sub_UnitCode
                strLabelText = strLabelText & IIf(ReportDisplayFormat = "P", "Unit_Code", ReportFormDataTable.Rows(0)("Sub_Unit_Code") & "")
            ElseIf intControlType = Control_Type.SubUnitDescription Then 'Sub_Unit_Desc
                strLabelText = strLabelText & IIf(ReportDisplayFormat = "P", "Sub_Unit_Desc", ReportFormDataTable.Rows(0)("Sub_Unit_Desc") & "")
            ElseIf intControlType = Control_Type.ProductName Then
                strLabelText = strLabelText & IIf(ReportDisplayFormat = "P", "ProductName", ReportFormDataTable.Rows(0)("ProductName") & "")
            ElseIf intControlType = Control_Type.ProductCode Then
                strLabelText = strLabelText & IIf(ReportDisplayFormat = "P", "ProductCode", ReportFormDataTable.Rows(0)("ProductCode") & "")
            ElseIf intControlType = Control_Type.UserName Then
                strLabelText = strLabelText & ReportFormDataTable.Rows(0)("CurrentUser") & ""
            ElseIf intControlType = Control_Type.LogInterval Then
                strLabelText = IIf(ReportDisplayFormat = "P", "1 (min)", ReportFormDataTable.Rows(0)("LogInterval") & "")
            ElseIf intControlType = Control_Type.NormalTagWithBox Then
                ' Each {tag} in ControlText is replaced from the data row, and the result is
                ' evaluated. TagType "N" numbers are rounded and formatted with ControlFormat
                ' decimals, and TagType "S" dates are formatted.
                strLabelText = GetFormulaTagValue(TableDataTableRow, MyControlDataRow("ControlText"))
                strLabelText = objEvalProvider.Eval(strLabelText)
                If IsNumeric(strLabelText) And MyControlDataRow("TagType") = "N" Then
                    If MyControlDataRow("ControlFormat") > 0 Then
                        strLabelText = Math.Round(CDbl(strLabelText), CInt(MyControlDataRow("ControlFormat")))
                    End If
                    strLabelText = FormatNumber(strLabelText, MyControlDataRow("ControlFormat"), , , TriState.False)
                ElseIf IsDate(strLabelText) And MyControlDataRow("TagType") = "S" Then
                    strLabelText = FormatDateTime(strLabelText, MyControlDataRow("ControlFormat"), "DTT")
                End If
            ElseIf intControlType = Control_Type.TagId Then
                ' TagId text is produced only for visibility "1". In "R" mode without a data row,
                ' as for the header, a single space is returned.
                If MyControlDataRow("ControlVisibility") & "" = "1" Then
                    If ReportDisplayFormat = "P" Then
                        strLabelText = IIf(MyControlDataRow("ControlText") & "" = String.Empty, "Tag Val", MyControlDataRow("ControlText") & "")
                    ElseIf ReportDisplayFormat = "R" And TableDataTableRow Is Nothing Then
                        strLabelText = " "
                    Else
                        ' Column lookup order is the name from GetDataTableColumnName, then a
                        ' column named type_ControlId, then a column named Value, then the table
                        ' named by SourceId in MySourceDataSet. A null value gives a space and a
                        ' log entry. No column at all gives a space and "TAG NOT FOUND" in the
                        ' log.
                        strColumnName = GetDataTableColumnName(MyControlDataRow, TableDataTable, String.Empty, "")
                        If strColumnName <> String.Empty Then
                            If Not IsDBNull(TableDataTableRow(strColumnName)) Then
                                strLabelText = TableDataTableRow(strColumnName)
                            Else
                                WriteErrorLogFile("For " & strColumnName & " Tag : - NULL VALUE FOUND")
                                strLabelText = " "
                            End If
                        Else
                            If TableDataTableRow.Table.Columns.Contains(GetControlType(Control_Type.TagId) & "_" & MyControlDataRow("ControlId")) Then
                                If Not IsDBNull(TableDataTableRow(GetControlType(Control_Type.TagId) & "_" & MyControlDataRow("ControlId"))) Then
                                    strLabelText = TableDataTableRow(GetControlType(Control_Type.TagId) & "_" & MyControlDataRow("ControlId"))
                                Else
                                    WriteErrorLogFile("For " & GetControlType(Control_Type.TagId) & "_" & MyControlDataRow("ControlId") & " Tag : - NULL VALUE FOUND")
                                    strLabelText = " "
                                End If
                            ElseIf TableDataTableRow.Table.Columns.Contains("Value") Then
                                If Not IsDBNull(TableDataTableRow("Value")) Then
                                    strLabelText = TableDataTableRow("Value")
                                Else
                                    WriteErrorLogFile("For Value Tag : - NULL VALUE FOUND")
                                    strLabelText = " "
                                End If
                            ElseIf MyControlDataRow.Table.Columns.Contains("SourceId") Then
                                ' Uses row RowIndex of the source table, or row 0 when the source
                                ' has fewer rows. The copy replaces TableDataTable only inside
                                ' this call.
                                TableDataTable = MySourceDataSet.Tables(MyControlDataRow("SourceId").ToString).Copy
                                strColumnName = GetDataTableColumnName(MyControlDataRow, TableDataTable, String.Empty, "")
                                If strColumnName <> String.Empty Then
                                    If RowIndex < TableDataTable.Rows.Count Then
                                        TableDataTableRow = TableDataTable.Rows(RowIndex)
                                    Else
                                        TableDataTableRow = TableDataTable.Rows(0)
                                    End If
                                    If Not IsDBNull(TableDataTableRow(strColumnName)) Then
                                        strLabelText = TableDataTableRow(strColumnName)
                                    Else
                                        WriteErrorLogFile("For " & strColumnName & " Tag : - NULL VALUE FOUND")
                                        strLabelText = " "
                                    End If
                                Else
                                    WriteErrorLogFile("Tag Error: - TAG NOT FOUND")
                                    strLabelText = " "
                                End If
                            Else
                                WriteErrorLogFile("Tag Error: - TAG NOT FOUND")
                                strLabelText = " "
                            End If
                        End If
                        ' Same number and date formatting as NormalTagWithBox, applied to
                        ' whichever value was found.
                        If IsNumeric(strLabelText) And MyControlDataRow("TagType") = "N" Then
                            If MyControlDataRow("ControlFormat") > 0 Then
                                strLabelText = Math.Round(CDbl(strLabelText), CInt(MyControlDataRow("ControlFormat")))
                            End If
                            strLabelText = FormatNumber(strLabelText, MyControlDataRow("ControlFormat"), , , TriState.False)
                        ElseIf IsDate(strLabelText) And MyControlDataRow("TagType") = "S" Then
                            strLabelText = FormatDateTime(strLabelText, MyControlDataRow("ControlFormat"), "DTT")
                        End If
                    End If
                End If
            ElseIf intControlType = Control_Type.AlarmTag Or intControlType = Control_Type.AuditTag Then
                If ReportDisplayFormat = "P" Then
                    strLabelText = "Tag Val"
                ElseIf ReportDisplayFormat = "R" And TableDataTableRow Is Nothing Then
                    strLabelText = " "
                Else
                    ' The column is found by TagConfigId. If absent, its TagPath is read from
                    ' Tag_Configuration in the configuration database and used instead. A column
                    ' still not found gives index -1, which throws and returns "Tag Val Error".
                    ColCollection = TableDataTableRow.Table.Columns
                    Try
                        intColIndex = ColCollection.IndexOf(MyControlDataRow("TagConfigId").ToString)
                        If intColIndex < 0 Then
                            strQuery = "Select TagPath From Tag_Configuration Where TagConfigId=" & Val(MyControlDataRow("TagConfigId"))
                            MyDataTable_2 = GetSQLiteDataTable(strQuery, strConfigDBName, False, Nothing)
                            intColIndex = ColCollection.IndexOf(MyDataTable_2.Rows(0)("TagPath").ToString)
                            If Not MyDataTable_2 Is Nothing Then
                                MyDataTable_2.Dispose()
                            End If
                        End If
                        strLabelText = TableDataTableRow(intColIndex)
                        If IsNumeric(strLabelText) Then
                            ' Numbers are formatted only when ControlFormat is non-empty; dates
                            ' are always formatted.
                            If MyControlDataRow("ControlFormat") <> String.Empty Then
                                If MyControlDataRow("ControlFormat") > 0 Then
                                    strLabelText = Math.Round(CDbl(strLabelText), CInt(MyControlDataRow("ControlFormat")))
                                End If
                                strLabelText = FormatNumber(strLabelText, MyControlDataRow("ControlFormat"), , , TriState.False)
                            End If
                        ElseIf IsDate(strLabelText) Then
                            strLabelText = FormatDateTime(strLabelText, MyControlDataRow("ControlFormat"), "DTT")
                        End If
                    Catch ex As Exception
                        WriteErrorLogFile("Graph_Create_Bar_Chart(0)" & vbCrLf & ex.Message)
                        strLabelText = "Tag Val Error"
                        Return strLabelText
                    End Try
                End If
            ElseIf intControlType = Control_Type.MinValue Or intControlType = Control_Type.MaxValue Or intControlType = Control_Type.AvgValue Or _
                   intControlType = Control_Type.SumValue Or intControlType = Control_Type.MKTValue Then
                ' Summaries ignore TableDataTableRow and aggregate over the whole data table.
                strLabelText = GetMinMaxAvgSumMKTValue(MyCellDataRow, MyControlDataRow, TableDataTable, intControlType)
            ElseIf intControlType = Control_Type.LogDate Then
                strLabelText = strLabelText & FormatDateTime(Now.ToString, MyControlDataRow("ControlFormat"), "DTT").ToString
            ElseIf intControlType = Control_Type.CurrentLogDateTime Then
                If ReportDisplayFormat = "P" Then
                    strLabelText = FormatDateTime(Now.ToString, MyControlDataRow("ControlFormat"), "DTT")
                ElseIf ReportDisplayFormat = "R" And TableDataTableRow Is Nothing Then
                    strLabelText = " Log Date"
                Else
                    ' Data rows must have a LogDateTime column; without it the exception yields
                    ' "Tag Val Error".
                    strLabelText = FormatDateTime(TableDataTableRow("LogDateTime"), MyControlDataRow("ControlFormat"), "DTT")
                End If
            ElseIf intControlType = Control_Type.TagName Then
                strLabelText = strLabelText & IIf(ReportDisplayFormat = "P", "Tag Name", ReportFormDataTable.Rows(0)("Tag_Name") & "")
            ElseIf intControlType = Control_Type.BatchNo Then
                strLabelText = strLabelText & IIf(ReportDisplayFormat = "P", "Batch No", ReportFormDataTable.Rows(0)("BatchNo") & "")
            ElseIf intControlType = Control_Type.BatchId Then
                strLabelText = strLabelText & IIf(ReportDisplayFormat = "P", "Batch Id", ReportFormDataTable.Rows(0)("BatchId") & "")
            ElseIf intControlType = Control_Type.BatchSize Then
                strLabelText = strLabelText & IIf(ReportDisplayFormat = "P", "Batch Size", ReportFormDataTable.Rows(0)("BatchSize") & "")
            ElseIf intControlType = Control_Type.BatchEventsText Then
                strLabelText = strLabelText & IIf(ReportDisplayFormat = "P", "Batch Events Text", ReportFormDataTable.Rows(0)("BatchEvents_Text") & "")
            ElseIf intControlType = Control_Type.BatchStartDateTime Then
                If ReportDisplayFormat = "P" Then
                    strLabelText = FormatDateTime(Now(), MyControlDataRow("ControlFormat"), "DTT")
                Else
                    strLabelText = FormatDateTime(ReportFormDataTable.Rows(0)("BatchStartTime"), MyControlDataRow("ControlFormat"), "DTT")
                End If
            ElseIf intControlType = Control_Type.BatchEndDateTime Then
                If ReportDisplayFormat = "P" Then
                    strLabelText = FormatDateTime(Now(), MyControlDataRow("ControlFormat"), "DTT")
                Else
                    strLabelText = FormatDateTime(ReportFormDataTable.Rows(0)("BatchEndTime"), MyControlDataRow("ControlFormat"), "DTT")
                End If
            ElseIf intControlType = Control_Type.ShiftName Then
                strLabelText = strLabelText & IIf(ReportDisplayFormat = "P", "Shift Name", ReportFormDataTable.Rows(0)("ShiftName") & "")
            ElseIf intControlType = Control_Type.ShiftStartDateTime Then
                If ReportDisplayFormat = "P" Then
                    strLabelText = FormatDateTime(Now(), MyControlDataRow("ControlFormat"), "DTT")
                Else
                    strLabelText = FormatDateTime(ReportFormDataTable.Rows(0)("ShiftStartTime"), MyControlDataRow("ControlFormat"), "DTT")
                End If
            ElseIf intControlType = Control_Type.ShiftEndDateTime Then
                If ReportDisplayFormat = "P" Then
                    strLabelText = FormatDateTime(Now(), MyControlDataRow("ControlFormat"), "DTT")
                Else
                    strLabelText = FormatDateTime(ReportFormDataTable.Rows(0)("ShiftEndTime"), MyControlDataRow("ControlFormat"), "DTT")
                End If
            ElseIf intControlType = Control_Type.L1DateTime Then
                ' Signature level 1 rules: a stored time is formatted and a null time shows two
                ' spaces. With no log row, "P" shows the current time and "R" shows two spaces.
                ' Levels 2 and 3 below follow the same rules with their own columns.
                If Not Reports_ESignature_Log Is Nothing Then
                    If Reports_ESignature_Log.Rows.Count > 0 Then
                        If Not IsDBNull(Reports_ESignature_Log.Rows(0)("LogDateTime_L1")) Then
                            strLabelText = FormatDateTime(Reports_ESignature_Log.Rows(0)("LogDateTime_L1"), MyControlDataRow("ControlFormat"), "DTT")
                        Else
                            strLabelText = "  "
                        End If

                    Else
                        strLabelText = IIf(ReportDisplayFormat = "P", FormatDateTime(Now, MyControlDataRow("ControlFormat"), "DTT"), "  ")
                    End If
                Else
                    strLabelText = IIf(ReportDisplayFormat = "P", FormatDateTime(Now, MyControlDataRow("ControlFormat"), "DTT"), "  ")
                End If
            ElseIf intControlType = Control_Type.L1LoginName Then
                If Not Reports_ESignature_Log Is Nothing AndAlso Reports_ESignature_Log.Rows.Count > 0 Then
                    ' Login names and comments show two spaces when empty or when there is no log
                    ' row.
                    strLabelText = IIf(Reports_ESignature_Log.Rows(0)("LoginName_L1") & "" = String.Empty, "  ", Reports_ESignature_Log.Rows(0)("LoginName_L1") & "")
                Else
                    strLabelText = "  "
                End If

            ElseIf intControlType = Control_Type.L1Comments Then
                If Not Reports_ESignature_Log Is Nothing AndAlso Reports_ESignature_Log.Rows.Count > 0 Then
                    strLabelText = IIf(Reports_ESignature_Log.Rows(0)("Comments_L1") & "" = String.Empty, "  ", Reports_ESignature_Log.Rows(0)("Comments_L1") & "")
                Else
                    strLabelText = "  "
                End If
            ElseIf intControlType = Control_Type.L2DateTime Then
                If Not Reports_ESignature_Log Is Nothing Then
                    If Reports_ESignature_Log.Rows.Count > 0 Then
                        If Not IsDBNull(Reports_ESignature_Log.Rows(0)("LogDateTime_L2")) Then
                            strLabelText = FormatDateTime(Reports_ESignature_Log.Rows(0)("LogDateTime_L2"), MyControlDataRow("ControlFormat"), "DTT")
                        Else
                            strLabelText = "  "
                        End If
                    Else
                        strLabelText = IIf(ReportDisplayFormat = "P", FormatDateTime(Now, MyControlDataRow("ControlFormat"), "DTT"), "  ")
                    End If
                Else
                    strLabelText = IIf(ReportDisplayFormat = "P", FormatDateTime(Now, MyControlDataRow("ControlFormat"), "DTT"), "  ")
                End If
            ElseIf intControlType = Control_Type.L2LoginName Then
                If Not Reports_ESignature_Log Is Nothing AndAlso Reports_ESignature_Log.Rows.Count > 0 Then
                    strLabelText = IIf(Reports_ESignature_Log.Rows(0)("LoginName_L2") & "" = String.Empty, "  ", Reports_ESignature_Log.Rows(0)("LoginName_L2") & "")
                Else
                    strLabelText = "  "
                End If

            ElseIf intControlType = Control_Type.L2Comments Then
                If Not Reports_ESignature_Log Is Nothing AndAlso Reports_ESignature_Log.Rows.Count > 0 Then
                    strLabelText = IIf(Reports_ESignature_Log.Rows(0)("Comments_L2") & "" = String.Empty, "  ", Reports_ESignature_Log.Rows(0)("Comments_L2") & "")
                Else
                    strLabelText = "  "
                End If
            ElseIf intControlType = Control_Type.L3DateTime Then
                If Not Reports_ESignature_Log Is Nothing Then
                    If Reports_ESignature_Log.Rows.Count > 0 Then
                        If Not IsDBNull(Reports_ESignature_Log.Rows(0)("LogDateTime_L3")) Then
                            strLabelText = FormatDateTime(Reports_ESignature_Log.Rows(0)("LogDateTime_L3"), MyControlDataRow("ControlFormat"), "DTT")
                        Else
                            strLabelText = "  "
                        End If
                    Else
                        strLabelText = IIf(ReportDisplayFormat = "P", FormatDateTime(Now, MyControlDataRow("ControlFormat"), "DTT"), "  ")
                    End If
                Else
                    strLabelText = IIf(ReportDisplayFormat = "P", FormatDateTime(Now, MyControlDataRow("ControlFormat"), "DTT"), "  ")
                End If
            ElseIf intControlType = Control_Type.L3LoginName Then
                If Not Reports_ESignature_Log Is Nothing AndAlso Reports_ESignature_Log.Rows.Count > 0 Then
                    strLabelText = IIf(Reports_ESignature_Log.Rows(0)("LoginName_L3") & "" = String.Empty, "  ", Reports_ESignature_Log.Rows(0)("LoginName_L3") & "")
                Else
                    strLabelText = "  "
                End If

            ElseIf intControlType = Control_Type.L3Comments Then
                If Not Reports_ESignature_Log Is Nothing AndAlso Reports_ESignature_Log.Rows.Count > 0 Then
                    strLabelText = IIf(Reports_ESignature_Log.Rows(0)("Comments_L3") & "" = String.Empty, "  ", Reports_ESignature_Log.Rows(0)("Comments_L3") & "")
                Else
                    strLabelText = "  "
                End If
            ElseIf intControlType = Control_Type.Addon1 Then
                strLabelText = strLabelText & ReportFormDataTable.Rows(0)("AddOn1") & ""
            ElseIf intControlType = Control_Type.Addon2 Then
                strLabelText = strLabelText & ReportFormDataTable.Rows(0)("AddOn2") & ""
            ElseIf intControlType = Control_Type.Addon3 Then
                strLabelText = strLabelText & ReportFormDataTable.Rows(0)("AddOn3") & ""
            ElseIf intControlType = Control_Type.Addon4 Then
                strLabelText = strLabelText & ReportFormDataTable.Rows(0)("AddOn4") & ""
            ElseIf intControlType = Control_Type.Addon5 Then
                strLabelText = strLabelText & ReportFormDataTable.Rows(0)("AddOn5") & ""
            ElseIf intControlType = Control_Type.EventName Then
                If ReportDisplayFormat = "P" Then
                    strLabelText = "Event Name"
                ElseIf ReportDisplayFormat = "R" And TableDataTableRow Is Nothing Then
                    strLabelText = "Event Name"
                Else
                    ' Event columns are named type_ControlId, with the type text from
                    ' GetControlType; a missing column throws and returns "Tag Val Error".
                    strLabelText = TableDataTableRow(GetControlType(Control_Type.EventName) & "_" & MyControlDataRow("ControlId"))
                End If

            ElseIf intControlType = Control_Type.EventStartDateTime Then
                If ReportDisplayFormat = "P" Then
                    strLabelText = FormatDateTime(Now(), MyControlDataRow("ControlFormat"), "DTT")
                Else
                    strLabelText = FormatDateTime(TableDataTableRow(GetControlType(Control_Type.EventStartDateTime) & "_" & MyControlDataRow("ControlId")), MyControlDataRow("ControlFormat"), "DTT")
                End If
            ElseIf intControlType = Control_Type.EventEndDateTime Then
                If ReportDisplayFormat = "P" Then
                    strLabelText = FormatDateTime(Now(), MyControlDataRow("ControlFormat"), "DTT")
                Else
                    strLabelText = FormatDateTime(TableDataTableRow(GetControlType(Control_Type.EventEndDateTime) & "_" & MyControlDataRow("ControlId")), MyControlDataRow("ControlFormat"), "DTT")
                End If
            ElseIf intControlType = Control_Type.BatchDuration Or intControlType = Control_Type.LogDateDuration Then
                ' Durations subtract start from end after TranslateDateTime. Formats "hh", "mm"
                ' and "ss" give whole totals via Convert.ToUInt64, which rounds halves to even and
                ' throws for negative spans; 90 minutes gives 2 for "hh" and 90 for "mm". Other
                ' formats are built twice: once via DateTime.ToString, which is stored in
                ' ReportFormDataTable, then again for display by substituting dd, hh, mm and ss.
                If ReportDisplayFormat = "P" Then
                    strLabelText = FormatDateTime(Now(), MyControlDataRow("ControlFormat"), "DTT")
                Else
                    If intControlType = Control_Type.BatchDuration Then
                        DateDuration = CDate(TranslateDateTime((ReportFormDataTable.Rows(0)("BatchEndTime")))).Subtract(CDate(TranslateDateTime((ReportFormDataTable.Rows(0)("BatchStartTime")))))
                    Else
                        DateDuration = CDate(TranslateDateTime((ReportFormDataTable.Rows(0)("ToDateTime")))).Subtract(CDate(TranslateDateTime((ReportFormDataTable.Rows(0)("FromDateTime")))))
                    End If
                    If MyControlDataRow("ControlFormat").ToString.Trim = "hh" Then
                        strLabelText = Convert.ToUInt64(DateDuration.TotalHours)
                    ElseIf MyControlDataRow("ControlFormat").ToString.Trim = "mm" Then
                        strLabelText = Convert.ToUInt64(DateDuration.TotalMinutes)
                    ElseIf MyControlDataRow("ControlFormat").ToString.Trim = "ss" Then
                        strLabelText = Convert.ToUInt64(DateDuration.TotalSeconds)
                    Else
                        ' Example for format "dd:hh:mm:ss" and a span of 1 day 2 h 3 min 4 s. The
                        ' ticks make a DateTime on day 2, so "02:02:03:04" is stored, while the
                        ' substitution further down displays "1:02:03:04". A negative span throws
                        ' here and returns "Tag Val Error".
                        strLabelText = New DateTime(DateDuration.Ticks).ToString(MyControlDataRow("ControlFormat"))
                    End If
                    If intControlType = Control_Type.BatchDuration Then
                        ' Stored so that GetTagValue can answer BATCHDURATION for later formula
                        ' controls. This control must be drawn before any formula that uses it.
                        ReportFormDataTable.Rows(0)("BatchDuration") = strLabelText
                    Else
                        ReportFormDataTable.Rows(0)("LogDateDuration") = strLabelText
                    End If

                    ' AcceptChanges commits the write so the row carries no pending change.
                    ReportFormDataTable.AcceptChanges()
                    If MyControlDataRow("ControlFormat").ToString.Trim <> "hh" And MyControlDataRow("ControlFormat").ToString.Trim <> "mm" And MyControlDataRow("ControlFormat").ToString.Trim <> "ss" Then
                        ' dd is replaced by the whole number of days without padding; hh, mm and
                        ' ss by two-digit parts of the span.
                        strLabelText = MyControlDataRow("ControlFormat").ToString.Replace("dd", DateDuration.Days).Replace("hh", DateDuration.Hours.ToString("00")).Replace("mm", DateDuration.Minutes.ToString("00")).Replace("ss", DateDuration.Seconds.ToString("00"))
                    End If
                End If
            ElseIf intControlType = Control_Type.TableDuration Then
                If ReportDisplayFormat = "P" Then
                    strLabelText = FormatDateTime(Now(), MyControlDataRow("ControlFormat"), "DTT")
                Else
                    ' ControlText such as "{End}-{Start}" is split on "-" with braces removed, and
                    ' the second column is subtracted from the first, so these column names must
                    ' not contain "-".
                    DateDuration = CDate(TranslateDateTime(TableDataTableRow(MyControlDataRow("ControlText").ToString.Split("-")(0).Replace("{", String.Empty).Replace("}", String.Empty)))).Subtract(CDate(TranslateDateTime(TableDataTableRow(MyControlDataRow("ControlText").ToString.Split("-")(1).Replace("{", String.Empty).Replace("}", String.Empty)))))
                    If MyControlDataRow("ControlFormat").ToString.Trim = "hh" Then
                        strLabelText = Convert.ToUInt64(DateDuration.TotalHours)
                    ElseIf MyControlDataRow("ControlFormat").ToString.Trim = "mm" Then
                        strLabelText = Convert.ToUInt64(DateDuration.TotalMinutes)
                    ElseIf MyControlDataRow("ControlFormat").ToString.Trim = "ss" Then
                        strLabelText = Convert.ToUInt64(DateDuration.TotalSeconds)
                    Else
                        strLabelText = New DateTime(DateDuration.Ticks).ToString(MyControlDataRow("ControlFormat"))
                    End If
                    ' The result is written to column type_ControlId of row RowIndex in the passed
                    ' data table, so that column must exist.
                    TableDataTable.Rows(RowIndex)(GetControlType(Control_Type.TableDuration) & "_" & MyControlDataRow("ControlId")) = strLabelText
                    TableDataTable.AcceptChanges()
                    If MyControlDataRow("ControlFormat").ToString.Trim <> "hh" And MyControlDataRow("ControlFormat").ToString.Trim <> "mm" And MyControlDataRow("ControlFormat").ToString.Trim <> "ss" Then
                        strLabelText = MyControlDataRow("ControlFormat").ToString.Replace("dd", DateDuration.Days).Replace("hh", DateDuration.Hours.ToString("00")).Replace("mm", DateDuration.Minutes.ToString("00")).Replace("ss", DateDuration.Seconds.ToString("00"))
                    End If
                End If
            ElseIf intControlType = Control_Type.EventDuration Then
                If ReportDisplayFormat = "P" Then
                    strLabelText = FormatDateTime(Now(), MyControlDataRow("ControlFormat"), "DTT")
                Else
                    ' TotalEventDuration must hold a TimeSpan; a null value shows "0".
                    If Not IsDBNull(ReportFormDataTable.Rows(0)("TotalEventDuration")) Then
                        DateDuration = ReportFormDataTable.Rows(0)("TotalEventDuration")
                        If MyControlDataRow("ControlFormat").ToString.Trim = "hh" Then
                            strLabelText = Convert.ToUInt64(DateDuration.TotalHours)
                        ElseIf MyControlDataRow("ControlFormat").ToString.Trim = "mm" Then
                            strLabelText = Convert.ToUInt64(DateDuration.TotalMinutes)
                        ElseIf MyControlDataRow("ControlFormat").ToString.Trim = "ss" Then
                            strLabelText = Convert.ToUInt64(DateDuration.TotalSeconds)
                        Else
                            strLabelText = New DateTime(DateDuration.Ticks).ToString(MyControlDataRow("ControlFormat"))
                        End If
                        If MyControlDataRow("ControlFormat").ToString.Trim <> "hh" And MyControlDataRow("ControlFormat").ToString.Trim <> "mm" And MyControlDataRow("ControlFormat").ToString.Trim <> "ss" Then
                            strLabelText = MyControlDataRow("ControlFormat").ToString.Replace("dd", DateDuration.Days).Replace("hh", DateDuration.Hours.ToString("00")).Replace("mm", DateDuration.Minutes.ToString("00")).Replace("ss", DateDuration.Seconds.ToString("00"))
                        End If
                    Else
                        strLabelText = "0"
                    End If
                End If
            ElseIf intControlType = Control_Type.LotNo Then
                strLabelText = strLabelText & IIf(ReportDisplayFormat = "P", "Lot No", ReportFormDataTable.Rows(0)("LotNo") & "")
            ElseIf intControlType = Control_Type.LotId Then
                strLabelText = strLabelText & IIf(ReportDisplayFormat = "P", "Lot Id", ReportFormDataTable.Rows(0)("LotId") & "")
            End If
        Catch ex As Exception
            strLabelText = "Tag Val Error"
        End Try
        Return strLabelText
    End Function

    ''' <summary>
    ''' Returns the Min, Max, Avg, Sum or MKT of one tag column over the data table, formatted with
    ''' the tag's ControlFormat. "P" returns captions, and lookup failures return short labels such
    ''' as "SC Error" instead of a number. The starting text "DNA" is returned in "P" for types not
    ''' listed.
    ''' </summary>
    Private Function GetMinMaxAvgSumMKTValue(ByVal MyCellDataRow As DataRow, ByVal MyControlDataRow As DataRow, ByVal TableDataTable As DataTable, ByVal SummaryType As Integer) As String
        Dim strSummaryValue As String = "DNA"
        If ReportDisplayFormat = "P" Then
            If SummaryType = Control_Type.MinValue Then
                strSummaryValue = "Min Value"
            ElseIf SummaryType = Control_Type.MaxValue Then
                strSummaryValue = "Max Value"
            ElseIf SummaryType = Control_Type.AvgValue Then
                strSummaryValue = "Avg Value"
            ElseIf SummaryType = Control_Type.SumValue Then
                strSummaryValue = "Sum Value"
            ElseIf SummaryType = Control_Type.MKTValue Then
                strSummaryValue = "MKT Value"
            End If
        Else
            ' In the DS section, the tag settings come from another cell in the same column. That
            ' cell is in row 1 when SummarySectionDisplay is "B" or "BS", otherwise in row
            ' TableRows - 1; TableRows 5 with any other display value uses row 4.
            If strReportSection = "DS" Then
                Try
                    MyDataTable_1 = clsReports_Tables_Cells.Select("CellId=" & MyCellDataRow("CellId")).CopyToDataTable
                Catch ex As Exception
                    WriteErrorLogFile("SC Error" & vbCrLf & ex.Message)
                    strSummaryValue = "SC Error"
                    GoTo NextLineOfCode
                End Try
                ' Writes the class field intColNo; the local of the same name in StdardTableCell
                ' is separate.
                intColNo = MyDataTable_1.Rows(0)("ColumnNo").ToString
                Try
                    MyDataTable_2 = clsReports_Tables.Select("TableId=" & MyCellDataRow("TableId")).CopyToDataTable
                Catch ex As Exception
                    WriteErrorLogFile("SC Error" & vbCrLf & ex.Message)
                    strSummaryValue = "SC Error"
                    GoTo NextLineOfCode
                End Try
                If MyDataTable_2.Rows(0)("SummarySectionDisplay") = "B" Or MyDataTable_2.Rows(0)("SummarySectionDisplay") = "BS" Then
                    intRowNo = 1
                Else
                    intRowNo = MyDataTable_2.Rows(0)("TableRows") - 1
                End If
                Try
                    MyDataTable_2 = clsReports_Tables_Cells.Select("ColumnNo=" & MyDataTable_1.Rows(0)("ColumnNo") & " And RowNo=" & intRowNo & " And TableId=" & MyDataTable_1.Rows(0)("TableId")).CopyToDataTable
                Catch ex As Exception
                    WriteErrorLogFile("SC TC Error" & vbCrLf & ex.Message)
                    strSummaryValue = "SC TC Error"
                    GoTo NextLineOfCode
                End Try
                Try
                    MyDataTable_1 = clsReports_Tables_Cells_Controls.Select("CellId=" & MyDataTable_2.Rows(0)("CellId")).CopyToDataTable
                Catch ex As Exception
                    WriteErrorLogFile("SC TCC Error" & vbCrLf & ex.Message)
                    strSummaryValue = "SC TCC Error"
                    GoTo NextLineOfCode
                End Try
                Try
                    strQuery = "ControlId=" & MyDataTable_1.Rows(0)("ControlId")
                    ' When UnitId is empty, only tags without a unit qualify, whatever Sub_UnitId
                    ' holds. Sorting here puts the highest ControlTagId first.
                    If ReportFormDataTable.Rows(0)("UnitId") & "" = String.Empty Then
                        strQuery = strQuery & " And (UnitId Is NULL Or UnitId=0)"
                    ElseIf ReportFormDataTable.Rows(0)("Sub_UnitId") & "" <> String.Empty Then
                        strQuery = strQuery & " And (UnitId='" & ReportFormDataTable.Rows(0)("Sub_UnitId") & "' Or (UnitId IS NULL or UnitId=0)) "
                    ElseIf ReportFormDataTable.Rows(0)("Sub_UnitId") & "" = String.Empty And ReportFormDataTable.Rows(0)("UnitId") <> String.Empty Then
                        strQuery = strQuery & " AND (UnitId='" & ReportFormDataTable.Rows(0)("UnitId") & "' Or (UnitId IS NULL or UnitId=0)) "
                    End If
                    If ReportFormDataTable.Rows(0)("ProductId") & "" <> String.Empty Then
                        strQuery = strQuery & " AND ProductId='" & ReportFormDataTable.Rows(0)("ProductId") & "'"
                    End If
                    MyDataTable_2 = clsReports_Tables_Cells_Controls_Tags.Select(strQuery, " ControlTagId Desc,TagConfigId DESC").CopyToDataTable
                Catch ex As Exception
                    WriteErrorLogFile("SC TC Error" & vbCrLf & ex.Message)
                    strSummaryValue = "SC TC Error"
                    GoTo NextLineOfCode
                End Try

            Else
                ' Outside DS, the control's own tag row is fetched by ControlTagId.
                strQuery = "ControlTagId=" & MyControlDataRow("ControlTagId")
                MyDataTable_2 = clsReports_Tables_Cells_Controls_Tags.Select(strQuery, " ControlTagId Desc,TagConfigId DESC").CopyToDataTable
            End If

            ' With a column name, rows whose value is null or not numeric after trimming are
            ' dropped first. If none remain, CopyToDataTable throws and the result is "Summary
            ' Error". Reassigning TableDataTable does not touch the caller's table.
            strColName = GetDataTableColumnName(MyDataTable_2.Rows(0), TableDataTable, "S", "")
            strTempString = String.Empty
            If strColName <> String.Empty Then
                Try
                    TableDataTable = TableDataTable.Select(strColName & " IS NOT NULL").Where(Function(x) IsNumeric(x.Item(strColName).ToString.Trim)).CopyToDataTable
                Catch ex As Exception
                    strTempString = ex.Message.ToString
                End Try
            End If
            If strTempString <> String.Empty Then
                WriteErrorLogFile("Removing Null Value" & vbCrLf & strTempString)
                strSummaryValue = "Summary Error"
                GoTo NextLineOfCode
            End If
            ' Tries six column names in turn: TagPath, [TagPath], TagConfigId, [TagConfigId],
            ' [TagId] and TagId. It stops at the first name that aggregates without error.
            ' Bracketed forms are passed to DataRow.Item as they are.
            For LoopIndex6 = 1 To 6
                Try
                    strTempString = String.Empty
                    If LoopIndex6 = 1 Then
                        strColName = MyDataTable_2.Rows(0)("TagPath").ToString
                    End If
                    If LoopIndex6 = 2 Then
                        strColName = "[" & MyDataTable_2.Rows(0)("TagPath").ToString & "]"
                    End If
                    If LoopIndex6 = 3 Then
                        strColName = MyDataTable_2.Rows(0)("TagConfigId").ToString
                    End If
                    If LoopIndex6 = 4 Then
                        strColName = "[" & MyDataTable_2.Rows(0)("TagConfigId").ToString & "]"
                    End If
                    If LoopIndex6 = 5 Then
                        strColName = "[" & MyDataTable_2.Rows(0)("TagId").ToString & "]"
                    End If
                    If LoopIndex6 = 6 Then
                        strColName = MyDataTable_2.Rows(0)("TagId").ToString
                    End If
                    If SummaryType = Control_Type.MinValue Then
                        ' The error label is set before the aggregate runs, so a failure reports
                        ' the right summary type.
                        strTempString1 = "Min Error"
                        ' Each value is trimmed and converted to Double; a non-numeric value
                        ' throws and moves on to the next column name.
                        strSummaryValue = TableDataTable.AsEnumerable.Min(Function(x) Convert.ToDouble(x.Item(strColName).ToString.Trim)).ToString
                    ElseIf SummaryType = Control_Type.MaxValue Then
                        strTempString1 = "Max Error"
                        strSummaryValue = TableDataTable.AsEnumerable.Max(Function(x) Convert.ToDouble(x.Item(strColName).ToString.Trim)).ToString
                    ElseIf SummaryType = Control_Type.AvgValue Then
                        strTempString1 = "Avg Error"
                        strSummaryValue = TableDataTable.AsEnumerable.Average(Function(x) Convert.ToDouble(x.Item(strColName).ToString.Trim)).ToString
                    ElseIf SummaryType = Control_Type.SumValue Then
                        strTempString1 = "Sum Error"
                        strSummaryValue = TableDataTable.AsEnumerable.Sum(Function(x) Convert.ToDouble(x.Item(strColName).ToString.Trim)).ToString
                    ElseIf SummaryType = Control_Type.MKTValue Then
                        ' Mean kinetic temperature with a factor of 1000. Each reading T in °C
                        ' adds exp(-1000/(T+273.15)) to the sum. The lines below take -ln(sum/n),
                        ' divide 1000 by that and subtract 273.15. Worked: one reading of 25 gives
                        ' exp(-1000/298.15) = exp(-3.3540) = 0.03494. Then -ln(0.03494) = 3.3540,
                        ' 1000/3.3540 = 298.15, and minus 273.15 gives 25.
                        strTempString1 = "MKT Error"
                        '-----------------------------------------------------------------------------------------------
                        'Calculateing MKT VAlue of Selected Column
                        '------------------------------------------------------------------------------------------------
                        strSummaryValue = TableDataTable.AsEnumerable.Sum(Function(x) Math.Exp((-1000) / (Convert.ToDouble(x.Item(strColName).ToString.Trim) + 273.15))).ToString
                        If CDbl(strSummaryValue) > 0 Then
                            Try
                                ' Divides by the row count after filtering. Example with readings
                                ' 20 and 30: the terms 0.033001 and 0.036931 sum to 0.069932, and
                                ' half of that is 0.034966. Then -ln gives 3.35338, 1000/3.35338 =
                                ' 298.21, and minus 273.15 gives 25.06, a little above the plain
                                ' mean of 25.
                                dblTempValue = -Math.Log(CDbl(strSummaryValue) / (TableDataTable.Rows.Count))
                                dblTempValue = (1000) / (dblTempValue)
                                dblTempValue = dblTempValue - 273.15
                                strSummaryValue = dblTempValue.ToString
                            Catch ex As Exception
                                strSummaryValue = 0
                                WriteErrorLogFile("CACLULATING MKT VALUE" & vbCrLf & ex.Message)
                            End Try
                        Else
                            ' A zero sum, as with no rows, yields 0.
                            strSummaryValue = 0
                        End If
                    End If

                Catch ex As Exception
                    strTempString = ex.Message
                    GoTo NextIteration
                End Try
                Exit For
' Reached only after a failure; the loop goes on with the next name, and after the sixth failure
' strTempString still holds that error.
NextIteration:
            Next
            ' When all six names fail, the last error is logged and the label, such as "Min
            ' Error", becomes the result.
            If strTempString <> String.Empty Then
                WriteErrorLogFile(strTempString1 & vbCrLf & strTempString)
                strSummaryValue = strTempString1
            Else
                If IsNumeric(strSummaryValue) Then
                    ' Rounds and formats with the tag row's ControlFormat, the same way
                    ' StdControls formats tag values.
                    If MyDataTable_2.Rows(0)("ControlFormat") > 0 Then
                        strSummaryValue = Math.Round(CDbl(strSummaryValue), CInt(MyDataTable_2.Rows(0)("ControlFormat")))
                    End If
                    strSummaryValue = FormatNumber(strSummaryValue, MyDataTable_2.Rows(0)("ControlFormat"), , , TriState.False)
                End If
                GetMinMaxAvgSumMKTValue = strSummaryValue
            End If
        End If
NextLineOfCode:
        Return strSummaryValue
    End Function

    ''' <summary>
    ''' Replaces each {name} in strFormula with the matching data-row value from GetTagValue. The
    ''' lazy pattern \{.*?\} takes the shortest match, so "{T1}+{T2}" with values 3 and 4 gives
    ''' "3+4". With no braces the formula comes back unchanged, and on an exception the result is an
    ''' empty string.
    ''' </summary>
    Private Function GetFormulaTagValue(ByVal TableDataTableRow As DataRow, ByVal strFormula As String) As String
        GetFormulaTagValue = String.Empty
        Try
            regex = New System.Text.RegularExpressions.Regex("\{.*?\}")
            matches = regex.Matches(strFormula)
            ReDim strTagArray(matches.Count - 1)
            ReDim strTagValueArray(matches.Count - 1)
            For LoopIndex5 = 0 To matches.Count - 1
                strTagArray(LoopIndex5) = matches.Item(LoopIndex5).Value
                ' GetTagValue overwrites strLabelText; StdControls sets it again from this
                ' method's result right after.
                strTagValueArray(LoopIndex5) = GetTagValue(TableDataTableRow, strTagArray(LoopIndex5).Replace("{", String.Empty).Replace("}", String.Empty))
                strFormula = strFormula.Replace(strTagArray(LoopIndex5), strTagValueArray(LoopIndex5))
            Next
            GetFormulaTagValue = strFormula
        Catch ex As Exception
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Returns one value for a placeholder name. BATCHDURATION, in any case, reads the stored
    ''' BatchDuration text. Other names read the data-row column bracketed, then bare, and a missing
    ''' column gives a space and a log entry.
    ''' </summary>
    Private Function GetTagValue(ByVal TableDataTableRow As DataRow, ByVal intTagId As String) As String
        GetTagValue = String.Empty
        Try
            Try
                If intTagId.ToString.Trim.ToUpper = "BATCHDURATION" Then
                    ' This value is only set once a BatchDuration control has been drawn for the
                    ' report.
                    strLabelText = ReportFormDataTable.Rows(0)("BatchDuration").ToString
                Else
                    strLabelText = TableDataTableRow("[" + intTagId + "]")
                End If
            Catch ex As Exception
                Try
                    strLabelText = TableDataTableRow(intTagId) & ""
                Catch ex1 As Exception
                    WriteErrorLogFile("Tag Error:- " & ex1.Message)
                    strLabelText = " "
                End Try
            End Try
            Return strLabelText
        Catch ex As Exception
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' True when FontConverter can parse the string, such as "Arial, 10pt, style=Bold". A parse
    ''' error gives False, and the caller then falls back to the tag font.
    ''' </summary>
    Function CheckFonts(ByVal strFontDetails As String) As Boolean
        Dim objFontsConverter As New FontConverter
        Dim MyFont As Font = Nothing
        Try
            MyFont = TryCast(objFontsConverter.ConvertFromString(strFontDetails), Font)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True when ColorTranslator.FromHtml accepts the string, such as "#FF0000" or a known colour
    ''' name. The parsed colour is left in FontColor.
    ''' </summary>
    Function CheckColor(ByVal strFontColor As String) As Boolean
        FontColor = Nothing
        Try
            FontColor = ColorTranslator.FromHtml(strFontColor)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sets intTableCols and narrows clsReports_Tables_Cells from the TagConfigIds list. Each comma
    ''' entry is split on "|", and entries whose part 2 equals this TableId add Val(part 0) to a
    ''' column list and Val(part 3) to a tag list. Example: "3|a|12|45,5|a|12|46" for TableId 12
    ''' gives columns "3,5" and tags "45,46". No match leaves -1, and errors set -1 and log.
    ''' </summary>
    Private Sub TableCell_TagConfigId(ByVal TableIndex As Integer)
        Try
            intTableCols = -1
            strTemp = ReportFormDataTable.Rows(0)("TagConfigIds").ToString.Split(",")
            strTempString = String.Empty
            strTempString1 = String.Empty
            For LoopIndex4 = 0 To strTemp.Length - 1
                strFormulaArray = strTemp(LoopIndex4).Split("|")
                If strFormulaArray(2) = clsReports_Tables.Rows(TableIndex)("TableId") Then
                    If strTempString <> String.Empty Then
                        strTempString = strTempString & ","
                    End If
                    If strTempString1 <> String.Empty Then
                        strTempString1 = strTempString1 & ","
                    End If
                    ' Val turns a non-numeric part into 0, so such an entry still adds column 0.
                    strTempString = strTempString & Val(strFormulaArray(0))
                    strTempString1 = strTempString1 & Val(strFormulaArray(3))
                    intTableCols = 1
                End If
            Next
            If intTableCols = -1 Then
                Exit Sub
            End If
            ' Queries the configuration database for DS TagId and Graph controls of this table
            ' outside the listed columns. STD tables also keep controls whose ControlTagId or
            ' GraphTagId is in the tag list.
            strQuery = "SELECT ColumnNo,RowNo,RCCT.TagConfigId,RTC.TableId FROM Reports_Tables_Cells_Controls_Tags RCCT "
            If clsReports_Tables.Rows(TableIndex)("TableType") = "STD" Then
                strQuery = strQuery & " Left OUTER JOIN Reports_Tables_Cells_Controls_Tags_Graph RCCTG ON RCCTG.ControlTagId=RCCT.ControlTagId"
            End If
            strQuery = strQuery & " INNER JOIN Reports_Tables_Cells_Controls RTCC ON RCCT.ControlId=RTCC.ControlId
                    INNER JOIN Reports_Tables_Cells RTC ON RTC.CellId=RTCC.CellId
                    INNER JOIN Reports_Tables RT ON RTC.TableId=RT.TableId
                    WHERE RCCT.ReportId=" & ReportId & " AND ReportSection='DS'"
            If clsReports_Tables.Rows(TableIndex)("TableType") = "STD" Then
                strQuery = strQuery & " And (RTC.ColumnNo Not IN (" & strTempString & ") Or RCCT.ControlTagId IN (" & strTempString1 & ") Or RCCTG.GraphTagId IN (" & strTempString1 & "))"
            Else
                strQuery = strQuery & " And (RTC.ColumnNo Not IN (" & strTempString & "))"
            End If
            strQuery = strQuery & " And (RTCC.ControlType=" & Control_Type.TagId & " Or RTCC.ControlType=" & Control_Type.Graph & ") And RTC.TableId=" & clsReports_Tables.Rows(TableIndex)("TableId")
            strUnitQuery = String.Empty
            ' Unit and product filters follow the same Sub_UnitId-then-UnitId priority as
            ' StdardTableCell, with single quotes doubled inside the SQL literals.
            If ReportFormDataTable.Rows(0)("Sub_UnitId") & "" <> String.Empty Then
                strUnitQuery = strUnitQuery & " And (UnitId='" & CStr(ReportFormDataTable.Rows(0)("Sub_UnitId") & "").Replace("'", "''") & "')"
            ElseIf ReportFormDataTable.Rows(0)("Sub_UnitId") & "" = String.Empty And ReportFormDataTable.Rows(0)("UnitId") & "" <> String.Empty Then
                strUnitQuery = strUnitQuery & " AND (UnitId='" & CStr(ReportFormDataTable.Rows(0)("UnitId") & "").Replace("'", "''") & "')"
            Else
                strUnitQuery = strUnitQuery & " AND (UnitId IS NULL OR UnitId=0 OR UnitId='')"
            End If
            If ReportFormDataTable.Rows(0)("ProductId") & "" <> String.Empty Then
                strUnitQuery = strUnitQuery & " And (ProductId='" & CStr(ReportFormDataTable.Rows(0)("ProductId") & "").Replace("'", "''") & "')"
            End If

            strUnitQuery = strQuery & strUnitQuery

            MyTempDataTable = GetSQLiteDataTable(strUnitQuery, strConfigDBName, True, Nothing)
            ' When the filtered query returns nothing, it is repeated for tags with no unit and no
            ' product.
            If MyTempDataTable Is Nothing OrElse MyTempDataTable.Rows.Count = 0 Then
                strUnitQuery = " AND (UnitId IS NULL OR UnitId=0 OR UnitId='')"
                strUnitQuery = strUnitQuery & " AND (ProductId IS NULL OR ProductId=0 OR ProductId='')"
                strUnitQuery = strQuery & strUnitQuery
                MyTempDataTable = GetSQLiteDataTable(strUnitQuery, strConfigDBName, True, Nothing)
            End If
            If Not MyTempDataTable Is Nothing Then
                If MyTempDataTable.Rows.Count > 0 Then
                    strTempString = String.Empty
                    strTempString1 = String.Empty
                    ' Collects the ColumnNo and TableId of every returned row into comma lists.
                    For LoopIndex1 = 0 To MyTempDataTable.Rows.Count - 1
                        If strTempString <> String.Empty Then
                            strTempString = strTempString & ","
                        End If
                        If strTempString1 <> String.Empty Then
                            strTempString1 = strTempString1 & ","
                        End If
                        strTempString = strTempString & MyTempDataTable.Rows(LoopIndex1)("ColumnNo")
                        strTempString1 = strTempString1 & MyTempDataTable.Rows(LoopIndex1)("TableId")
                    Next
                    strQuery = "ReportId=" & ReportId
                    If clsReports_Tables.Rows(TableIndex)("TableType") <> "STD" Then
                        ' Non-STD tables drop the returned columns from the cell copy, while STD
                        ' tables keep every column of the returned tables. An empty result throws
                        ' and sets -1.
                        strQuery = strQuery & " And ColumnNo Not In (" & strTempString & ")"
                    End If
                    strQuery = strQuery & " And TableId In (" & strTempString1 & ")"
                    clsReports_Tables_Cells = Reports_Tables_Cells_DT.Select(strQuery).CopyToDataTable

                    ' intTableCols becomes the number of distinct ColumnNo values left.
                    MyTempDataTable = clsReports_Tables_Cells.DefaultView.ToTable(True, "ColumnNo")
                    intTableCols = MyTempDataTable.Rows.Count
                Else
                    ' A query with no rows falls back to one column.
                    intTableCols = 1
                End If
            Else
                ' A missing result table also falls back to one column.
                intTableCols = 1
            End If

        Catch ex As Exception
            intTableCols = -1
            WriteErrorLogFile("TableCell_TagConfigId:- " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Row number of the last used row, or 1 for an empty sheet.
    ''' </summary>
    Private Function GetLastRowOfSheet(ByVal Worksheet As IXLWorksheet) As Integer
        If Not Worksheet.LastRowUsed Is Nothing Then
            Return Worksheet.LastRowUsed.RowNumber
        Else
            Return 1
        End If
    End Function
    ''' <summary>
    ''' Column number of the last used cell, or 1 for an empty sheet.
    ''' </summary>
    Private Function GetLastCellOfSheet(ByVal Worksheet As IXLWorksheet) As Integer
        If Not Worksheet.LastCellUsed Is Nothing Then
            Return Worksheet.LastCellUsed.Address.ColumnNumber
        Else
            Return 1
        End If
    End Function

    ''' <summary>
    ''' Folds SPT layouts into rows 0 and 1. Pass one compares each cell from RowNo 2 upward with
    ''' the cell two rows above in the same column. It drops the cell when control type,
    ''' TagConfigId, ControlText and ControlFormat match, or when nothing is above and it is a blank
    ''' cell. Pass two moves each row's remaining cells onto the row two above, after that row's
    ''' last column. On an error, MyCellDataTable stays as far as it got.
    ''' </summary>
    Private Sub SplitTableCellDataTable(ByVal lngTableId As Integer)
        Dim NewColumnNo As Integer
        Try
            NewColumnNo = 0
            strQuery = "Select * from Reports_Tables_Cells RTC
            INNER JOIN Reports_Tables_Cells_Controls RTCC ON RTC.CellId=RTCC.CellId
            INNER JOIN Reports_Tables_Cells_Controls_Tags RTCCT ON RTCCT.ControlId=RTCC.ControlId 
            WHERE RTC.TableId=" & lngTableId
            ' Rows are joined from cells, controls and tags, so a cell with several controls or
            ' tags appears more than once.
            MyTempDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
            Dim dr, dr1 As DataRow
            Dim drc() As DataRow
            Dim drc1() As DataRow
            dr = Nothing
            ' Rows 2 to 25 are examined, stopping at the first RowNo with no rows.
            For RowLoop As Integer = 2 To 25
                drc = MyTempDataTable.Select("RowNo=" & RowLoop, "ColumnNo")
                If drc Is Nothing OrElse drc.Length = 0 Then
                    Exit For
                End If
                For Each dr In drc
                    Try
                        dr1 = MyTempDataTable.Select("RowNo='" & (RowLoop - 2).ToString & "' AND ColumnNo='" & dr("ColumnNo").ToString & "'", "ColumnNo").FirstOrDefault
                        If Not dr1 Is Nothing AndAlso dr1.Table.Rows.Count > 0 Then
                            ' TagConfigId is compared with every "0" character removed, so 10 and
                            ' 1 count as equal, as do 0 and an empty value.
                            If dr1("ControlType") = dr("ControlType") And _
                                (dr1("TagConfigId") & "").ToString.Replace("0", String.Empty) = (dr("TagConfigId") & "").ToString.Replace("0", String.Empty) And _
                                dr1("ControlText") & "" = dr("ControlText") & "" And _
                                dr1("ControlFormat") & "" = dr("ControlFormat") & "" Then
                                drc1 = MyCellDataTable.Select("RowNo=" & RowLoop & " AND ColumnNo=" & dr("ColumnNo").ToString)
                                If Not drc1 Is Nothing AndAlso drc1.Length > 0 Then
                                    For Each dr2 As DataRow In drc1
                                        MyCellDataTable.Rows.Remove(dr2)
                                    Next
                                    MyCellDataTable.AcceptChanges()
                                End If
                            End If
                        Else
                            If dr("ControlType") = Control_Type.BlankCell Then
                                drc1 = MyCellDataTable.Select("RowNo=" & RowLoop & " AND ColumnNo=" & dr("ColumnNo").ToString)
                                If Not drc1 Is Nothing AndAlso drc1.Length > 0 Then
                                    For Each dr2 As DataRow In drc1
                                        MyCellDataTable.Rows.Remove(dr2)
                                    Next
                                    MyCellDataTable.AcceptChanges()
                                End If
                            End If
                        End If
                    Catch ex As Exception

                    End Try
                Next
            Next
            ' Stops at the first RowNo left without cells, so a row emptied by pass one ends the
            ' move for every row after it.
            For RowLoop As Integer = 2 To 25
                drc = MyCellDataTable.Select("RowNo=" & RowLoop, "ColumnNo")
                If drc Is Nothing OrElse drc.Length = 0 Then
                    Exit For
                End If
                ' When the row two above is empty, row 0 is used for even offsets and row 1 for
                ' odd ones.
                dr1 = MyCellDataTable.Select("RowNo='" & (RowLoop - 2).ToString & "'", "ColumnNo").LastOrDefault
                If dr1 Is Nothing Then
                    If (RowLoop - 2) Mod 2 = 0 Then
                        dr1 = MyCellDataTable.Select("RowNo='0'", "ColumnNo").LastOrDefault
                    Else
                        dr1 = MyCellDataTable.Select("RowNo='1'", "ColumnNo").LastOrDefault
                    End If
                End If
                If Not dr1 Is Nothing AndAlso dr1.Table.Rows.Count > 0 Then
                    ' Example: row 0 ends at column 2 and row 2 holds cells at columns 1 and 3;
                    ' they become row 0, columns 3 and 4.
                    NewColumnNo = dr1("ColumnNo") + 1
                    For Each dr2 As DataRow In drc
                        dr2("RowNo") = dr1("RowNo")
                        dr2("ColumnNo") = NewColumnNo
                        NewColumnNo = NewColumnNo + 1
                    Next
                End If
            Next
            ' Rebuilds the table in RowNo, ColumnNo order so its last row is again the highest
            ' RowNo, which ReportDataTable uses as the template.
            MyCellDataTable.DefaultView.Sort = "RowNo,ColumnNo"
            MyCellDataTable = MyCellDataTable.DefaultView.ToTable
            MyCellDataTable.AcceptChanges()

        Catch ex As Exception

        End Try
    End Sub
End Class
