' Renders report tables into the shared PDF document, using cell layouts from the report
' configuration tables and rows from a data table. CreateTable_DatePivot turns the data rows into
' columns: the last configured column is repeated once per data row, and each page holds one table
' of up to PivotDateCols rows. CreateTable_Split works through the configured rows in pairs. An
' even row builds a new table and its header cells, and the odd row after it adds body cells for a
' slice of the data rows. Both methods work through shared class fields such as objTable,
' MyCellDataTable, MyControlDataTable and dblTableWidth, so each call overwrites what the previous
' one left there. Each finished table goes to IndentTable with objHorizontalTable and is followed
' by a new page.
Imports System.ComponentModel
Imports System.Data
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class clsiTextSharpClass

    'DEFINE ALL THE DATATABLES TO BE USED
    'DECLARE VARIABLE WHICH WILL HOLD REFERENCE OF DOCUMENT

    'THIS IS REQUIRED BY SOME CELLS IN COMPARISION REPORT
    'Public Variables

    Public Sub CreateTable_DatePivot(ByVal TableIndex As Integer, ByVal TableDataTable As DataTable, ByVal objHorizontalTable As PdfPTable)

        ' PivotDateCols is the number of data rows placed side by side in one table, which is also
        ' how many columns the last configured column becomes.
        Dim PivotColMax As Integer = clsReports_Tables.Rows(TableIndex).Item("PivotDateCols")
        Try
            ' Cells are ordered by RowNo then ColumnNo, and the width loop below relies on that
            ' order. If the table has no cells, CopyToDataTable throws on the empty selection, so
            ' the problem is logged and nothing is drawn.
            MyCellDataTable = clsReports_Tables_Cells.Select("TableId=" & clsReports_Tables.Rows(TableIndex).Item("TableId"), "RowNo,ColumnNo").CopyToDataTable
        Catch ex As Exception
            WriteErrorLogFile("NO CELLS CONFIGURED" & vbNewLine & ex.Message)
            Exit Sub
        End Try
        ' With 10 data rows and PivotDateCols = 4, Ceiling(10 / 4) = 3 tables, holding 4, 4 and 2
        ' records.
        intTableCount = CInt(Math.Ceiling(TableDataTable.Rows.Count / PivotColMax))     'Gives total tables required
        ' From here on PivotColMax is the number of extra columns added after the configured ones.
        ' With PivotDateCols = 4 it is 3, so the table has TableCols + 3 columns.
        PivotColMax -= 1                                                                  'Distinct columns
        ' lngRecordLoop is the index of the first data row shown in the current table. It moves
        ' forward by PivotDateCols after each page.
        lngRecordLoop = 0

        For TableLoopIndex = 0 To intTableCount - 1
            Try
                '*****************WORKING ON TABLE HEADER******************
                objTable = New PdfPTable(Val(clsReports_Tables.Rows(TableIndex).Item("TableCols")) + PivotColMax)
                objTable.TotalWidth = objdocument.PageSize.Width                                                                    'Making table full page
                objTable.DefaultCell.Padding = (clsReports_Tables.Rows(TableIndex).Item("TablePadding").ToString)
                ' In iTextSharp the first row, which is the title row when there is one, is
                ' repeated if the table breaks across pages.
                objTable.HeaderRows = 1
                ' Distinct ColumnNo values are taken from this table's cells. Their count
                ' sets the number of configured columns.
                MyTempDataTable = MyCellDataTable.DefaultView.ToTable(True, "ColumnNo")
                '****************SETTING CELL WIDTHS FOR THE TABLE********************
                '****************PARENTTABLE WILL HAVE COLUMNS ONLY******************
                ReDim dblTableWidth(0 To MyTempDataTable.Rows.Count() - 1 + PivotColMax)          'THIS ARRAY STORES INDIVIDUAL CELL WIDTHS/ COLUMN WIDTHS AS THE COLUMNS 
                ' The widths come from the first cell rows, in ColumnNo order, and the last
                ' column's width is copied into every pivot column. With 3 distinct columns and
                ' PivotColMax = 3, the array has 6 entries. Entries 0 and 1 take the widths of
                ' cells 0 and 1, and entries 2 to 5 all take the width of cell 2.
                dblTotalWidth = 0
                For LoopIndex1 = 0 To MyTempDataTable.Rows.Count() - 1
                    If LoopIndex1 = MyTempDataTable.Rows.Count() - 1 Then
                        For LoopIndex2 = 0 To PivotColMax
                            dblTableWidth(LoopIndex1 + LoopIndex2) = MyCellDataTable.Rows(LoopIndex1).Item("CellWidth")
                            dblTotalWidth += dblTableWidth(LoopIndex1 + LoopIndex2)
                        Next
                    Else
                        dblTableWidth(LoopIndex1) = MyCellDataTable.Rows(LoopIndex1).Item("CellWidth")
                        dblTotalWidth = dblTotalWidth + dblTableWidth(LoopIndex1)
                    End If
                Next
                ' The summed cell widths become the table's width percentage, so the configured
                ' widths for a row are expected to add up to no more than 100.
                objTable.WidthPercentage = dblTotalWidth
                ' SetWidths needs exactly one entry per table column, so TableCols must equal the
                ' distinct ColumnNo count. Otherwise the exception is caught below, logged, and
                ' the method exits.
                objTable.SetWidths(dblTableWidth)                                                       ' SETS WIDTH FOR EACH CELL IN EACH COLUMN 
                dblTableCelllWidth = dblTableWidth.Max                                                  'USED IN TABLE FOOTER CREATION
                '************************ENDS HERE*******************************
                '****************TABLE TITLE ROW************************
                If clsReports_Tables.Rows(TableIndex).Item("TableTitle") & "" <> String.Empty Then
                    ' The title cell is given the full column count, pivot columns included, so it
                    ' can stretch across the widened table.
                    objTable.AddCell(TableTitleCell(clsReports_Tables.Rows(TableIndex), (Val(clsReports_Tables.Rows(TableIndex).Item("TableCols")) + PivotColMax)))
                End If
            Catch ex As Exception
                ' A failure while building a table's header ends the whole method, so that table
                ' and every later table are not written.
                WriteErrorLogFile("CreateTable_DatePivot" & vbNewLine & ex.Message)
                Exit Sub
            End Try
            '**************** ENDS HERE ****************************************************
            '**************** STARTS TABLE CONTENT ******************************************
            For RowLoopIndex = 0 To clsReports_Tables.Rows(TableIndex).Item("TableRows") - 1
                ' The loop uses ColumnNo values 0 to n-1, where n is the number of distinct
                ' columns. A ColumnNo outside that range is never visited.
                For CellLoopIndex = 0 To MyTempDataTable.Rows.Count() - 1
                    Try
                        ' A row and column with no configured cell makes CopyToDataTable throw,
                        ' and the empty Catch skips that position without adding a placeholder
                        ' cell.
                        MyDataTable_1 = MyCellDataTable.Select("RowNo=" & RowLoopIndex & " And ColumnNo=" & CellLoopIndex).CopyToDataTable
                        ' The cell's controls are loaded into the shared MyControlDataTable before
                        ' StdardTableCell is called, and a cell with no controls also falls into
                        ' the silent Catch.
                        MyControlDataTable = clsReports_Tables_Cells_Controls.Select("CellId=" & MyDataTable_1.Rows(0).Item("CellId")).CopyToDataTable
                        If CellLoopIndex = MyTempDataTable.Rows.Count() - 1 Then
                            ' Only the last column pivots. For the second page with PivotDateCols
                            ' = 4, lngRecordLoop is 4, so the pivot columns show data rows 4 to 7.
                            For LoopIndex2 = 0 To PivotColMax
                                ' Data row lngRecordLoop + LoopIndex2 fills each pivot column.
                                ' On the last page a pivot column past the last data row gets
                                ' an empty cell, so later cells keep their places.
                                If lngRecordLoop + LoopIndex2 < TableDataTable.Rows.Count Then
                                    objTable.AddCell(StdardTableCell(MyDataTable_1.Rows(0), TableDataTable.Rows(lngRecordLoop + LoopIndex2), Nothing, 0))
                                Else
                                    objTable.AddCell(String.Empty)
                                End If
                            Next
                        Else
                            ' Earlier columns get no data row, so the same configured content is
                            ' repeated on each page.
                            objTable.AddCell(StdardTableCell(MyDataTable_1.Rows(0), Nothing, Nothing, 0))
                        End If
                    Catch ex As Exception
                    End Try
                Next
            Next
            objTable.HorizontalAlignment = clsReports_Tables.Rows(TableIndex).Item("TableAlignment")
            objTable.SpacingAfter = clsReports_Tables.Rows(TableIndex).Item("SpacingAfter")
            objTable.SpacingBefore = clsReports_Tables.Rows(TableIndex).Item("SpacingBefore")   '   Used to write Table into left over space of a given page

            ' IndentTable places the finished table, using objHorizontalTable as well.
            IndentTable(objdocument, objTable, objHorizontalTable)
            ' Every pivot table starts a new page, including the last one.
            objdocument.NewPage()
            ' Adding PivotColMax + 1, which equals PivotDateCols, moves the window to the first
            ' record not yet shown.
            lngRecordLoop += PivotColMax + 1
        Next
        '***************TABLE IS COMPLETE*****************
    End Sub

    ''' <summary>
    ''' Slices the data rows into blocks of SplitColRowsCount records, or uses two passes for format
    ''' "P". For each block it rebuilds every header and body row pair, so each pair is drawn once
    ''' per block.
    ''' </summary>
    Public Sub CreateTable_Split(ByVal TableIndex As Integer, ByVal TableDataTable As DataTable, ByVal objHorizontalTable As PdfPTable)

        ' This stays 1 when there is no data, so the configuration is still drawn once.
        Dim intMaxTables As Integer = 1                                             'THIS STORES NUMBER OF HORIZONTAL TABLES TO BE CREATED  
        Dim intMinRow, intMaxRow As Integer
        Dim MyDataView As DataView
        Try
            Try
                MyCellDataTable = clsReports_Tables_Cells.Select("TableId=" & clsReports_Tables.Rows(TableIndex).Item("TableId"), "RowNo, ColumnNo").CopyToDataTable

                ' A non-empty TagConfigIds means only the form-selected cells of this table are
                ' kept. MyCellDataTable is trimmed to those cells before any drawing.
                If ReportFormDataTable.Rows(0).Item("TagConfigIds") <> String.Empty Then            'From Bulk Report
                    Dim ReportFormDT1 As New DataTable
                    ReportFormDT1.Columns.Add("RowNo")
                    ReportFormDT1.Columns.Add("ColumnNo")
                    ReportFormDT1.Columns.Add("TableId")
                    ' Entries are separated by commas. Each entry is column|row|tableId, and only
                    ' entries whose third part equals this table's TableId are kept.
                    strTemp = ReportFormDataTable.Rows(0).Item("TagConfigIds").ToString.Split(",")
                    For LoopIndex4 = 0 To strTemp.Length - 1
                        ' An entry such as 3|2|15 gives ColumnNo 3 and RowNo 2 for table 15. An
                        ' entry with fewer than three parts throws, and the outer Catch logs "NO"
                        ' and exits.
                        strFormulaArray = strTemp(LoopIndex4).Split("|")                                                    'COLUMN, ROW
                        If strFormulaArray(2) = clsReports_Tables.Rows(TableIndex).Item("TableId").ToString Then
                            ReportFormDT1.Rows.Add()
                            ' Val and CLng turn the row and column text into plain whole numbers
                            ' before they are stored, so later string filters compare clean
                            ' values.
                            ReportFormDT1.Rows(ReportFormDT1.Rows.Count - 1).Item("RowNo") = CStr(CLng(Val(strFormulaArray(1))))
                            ReportFormDT1.Rows(ReportFormDT1.Rows.Count - 1).Item("ColumnNo") = CStr(CLng(Val(strFormulaArray(0))))
                            ReportFormDT1.Rows(ReportFormDT1.Rows.Count - 1).Item("TableId") = strFormulaArray(2)
                        End If
                    Next

                    ' Any failure in this block is swallowed. Unless the final delete loop
                    ' has started, MyCellDataTable then keeps all of this table's cells.
                    Try
                        Dim strCellId As String = String.Empty
                        ' These are the distinct form rows. Each one is treated as a body row
                        ' whose header is the row just above it.
                        MyTempDataTable = ReportFormDT1.DefaultView.ToTable(True, "RowNo")
                        strTempString = String.Empty
                        For LoopIndex3 = 0 To MyTempDataTable.Rows.Count - 1
                            If strTempString <> String.Empty Then
                                strTempString &= ", "
                            End If
                            ' Each form row adds itself and the row above it. Form rows 3 and 5
                            ' give "2, 3, 4, 5", keeping each selected body row with its header
                            ' row.
                            strTempString &= CInt(MyTempDataTable.Rows(LoopIndex3).Item("RowNo")) - 1
                            strTempString = strTempString & ", " & MyTempDataTable.Rows(LoopIndex3).Item("RowNo")
                        Next
                        ' This loads every cell in those row pairs together with its control type
                        ' from the configuration SQLite database. It is the starting set that
                        ' unselected cells are removed from.
                        strQuery = "Select RTC.CellId, RowNo, ColumnNo, ControlType from Reports_Tables_Cells RTC Inner Join" & vbCrLf &
                            "                        Reports_Tables_Cells_Controls RTCC ON RTC.CellId=RTCC.CellId " & vbCrLf &
                            "                        WHERE TableId = " & clsReports_Tables.Rows(TableIndex).Item("TableId").ToString & " And RowNo in (" & strTempString & ") Order By RowNo,ColumnNo"
                        MyDataTable_1 = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
                        For LoopIndex3 = 0 To MyTempDataTable.Rows.Count - 1
                            ' These are the columns the form chose for this row. They are joined
                            ' into a list such as "1, 4".
                            MyDataTable_2 = ReportFormDT1.Select("RowNo=" & MyTempDataTable.Rows(LoopIndex3).Item("RowNo")).CopyToDataTable
                            strTempString1 = String.Empty
                            For LoopIndex4 = 0 To MyDataTable_2.Rows.Count - 1
                                If strTempString1 <> String.Empty Then
                                    strTempString1 &= ", "
                                End If
                                strTempString1 &= MyDataTable_2.Rows(LoopIndex4).Item("ColumnNo")
                            Next

                            strTempString = (CInt(MyTempDataTable.Rows(LoopIndex3).Item("RowNo")) - 1).ToString & "," & MyTempDataTable.Rows(LoopIndex3).Item("RowNo").ToString
                            ' This finds tag-type cells in this row pair whose column the form did
                            ' not choose. The query also requires ControlType = 342 alongside
                            ' Control_Type.TagId.
                            strQuery = "Select RTC.CellId,ColumnNo,RowNo,ControlType from Reports_Tables_Cells RTC Inner Join " &
                                    "Reports_Tables_Cells_Controls RTCC ON RTC.CellId=RTCC.CellId " &
                                    "WHERE ControlType = " & Control_Type.TagId & " And TableId=" & clsReports_Tables.Rows(TableIndex).Item("TableId").ToString &
                                    " And RowNo in (" & strTempString & ") And  RTC.ColumnNo Not IN (" & strTempString1 & ") And ControlType =342"

                            MyDataTable_2 = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
                            strTempString1 = String.Empty
                            For LoopIndex4 = 0 To MyDataTable_2.Rows.Count - 1
                                If strTempString1 <> String.Empty Then
                                    strTempString1 &= ", "
                                End If
                                strTempString1 &= MyDataTable_2.Rows(LoopIndex4).Item("ColumnNo")
                            Next

                            ' Unchosen tag columns are removed from both rows of the pair, so a
                            ' header cell goes along with its body cell. If there are none,
                            ' nothing is removed.
                            If strTempString1 <> String.Empty Then
                                MyDataView = New DataView(MyDataTable_1)
                                MyDataView.RowFilter = "ColumnNo in (" & strTempString1 & ") And RowNo in (" & strTempString & ")"
                                For Each oneView As DataRowView In MyDataView
                                    oneView.Delete()
                                Next
                            End If
                            ' AcceptChanges finalizes the deletions, so the next row pair and the
                            ' CellId collection below see only the rows that remain.
                            MyDataTable_1.AcceptChanges()
                        Next

                        ' DELETE ALL CELLS WHICH ARE NOT PART OF FORM
                        For LoopIndex4 = 0 To MyDataTable_1.Rows.Count - 1
                            If strCellId <> String.Empty Then
                                strCellId &= ","
                            End If
                            strCellId &= MyDataTable_1.Rows(LoopIndex4).Item("CellId")
                        Next

                        MyDataView = New DataView(MyCellDataTable)
                        ' If the keep-list is empty, no filter is set, so the loop below deletes
                        ' every cell of this table.
                        If strCellId <> String.Empty Then
                            MyDataView.RowFilter = "CellId Not in (" & strCellId & ")"
                        End If
                        For Each oneView As DataRowView In MyDataView
                            oneView.Delete()
                        Next
                        MyCellDataTable.AcceptChanges()
                    Catch ex As Exception
                    End Try
                End If
            Catch ex As Exception
                ' This runs when the initial cell selection is empty or a TagConfigIds entry
                ' cannot be parsed. The table is then skipped completely.
                WriteErrorLogFile("NO" & vbNewLine & ex.Message)
                Exit Sub
            End Try
            '****************SELECTING ONE GRP AT A TIME
            If ReportDisplayFormat = "P" Then
                ' Format "P" always makes two passes. Only format "R" moves the row window forward
                ' between passes.
                intMaxTables = 2
            Else
                If TableDataTable IsNot Nothing AndAlso TableDataTable.Rows.Count > 0 Then
                    ' With 25 data rows and SplitColRowsCount = 10, Ceiling(2.5) = 3 blocks.
                    intMaxTables = Math.Ceiling(TableDataTable.Rows.Count / clsReports_Tables.Rows(TableIndex).Item("SplitColRowsCount"))   'GIVES NUMBER OF COLUMNS/TABLES
                End If
            End If
            For LoopIndex1 = 1 To intMaxTables
                If LoopIndex1 = 1 Then
                    intMinRow = 0
                    If intMaxTables = 1 Then
                        If TableDataTable IsNot Nothing AndAlso TableDataTable.Rows.Count > 0 Then
                            intMaxRow = TableDataTable.Rows.Count - 1
                        Else
                            ' With no data, the window is 0 to 1, so two body rows are drawn, or
                            ' attempted, without records.
                            intMaxRow = 1
                        End If
                    Else
                        ' With several blocks, the first block covers records 0 to
                        ' SplitColRowsCount - 1.
                        intMaxRow = clsReports_Tables.Rows(TableIndex).Item("SplitColRowsCount") - 1
                    End If
                Else
                    If ReportDisplayFormat = "R" Then
                        ' Trace with 25 rows and a block size of 10. Block 2 gives min 10, and
                        ' since 9 + 10 = 19 is not above 24, max becomes 19. Block 3 gives min 20,
                        ' and since 19 + 10 = 29 is above 24, max becomes 24 - 19 = 5.
                        intMinRow += clsReports_Tables.Rows(TableIndex).Item("SplitColRowsCount")
                        If intMaxRow < TableDataTable.Rows.Count Then
                            If intMaxRow + clsReports_Tables.Rows(TableIndex).Item("SplitColRowsCount") > TableDataTable.Rows.Count - 1 Then
                                intMaxRow = TableDataTable.Rows.Count - 1 - intMaxRow
                            Else
                                intMaxRow += clsReports_Tables.Rows(TableIndex).Item("SplitColRowsCount")
                            End If
                        Else
                            intMaxRow = TableDataTable.Rows.Count - intMaxRow - 1
                        End If
                        ' This corrects the short value from the branch above. In block 3, max 5
                        ' is below min 20, so it becomes 5 + 20 - 1 = 24, the last record.
                        If intMaxRow < intMinRow Then intMaxRow = intMaxRow + intMinRow - 1
                    End If
                End If

                ' Configured rows are read in pairs. Even RowNo values start a new table and add
                ' its header cells. Odd RowNo values add body cells to that table and then output
                ' it.
                For LoopIndex2 = 0 To clsReports_Tables.Rows(TableIndex).Item("TableRows") - 1
                    Try
                        ' A configured row with no cells is skipped. If an even row is skipped,
                        ' the odd row after it fills whatever objTable was built last.
                        MyTempDataTable = MyCellDataTable.Select("RowNo=" & LoopIndex2, "ColumnNo").CopyToDataTable
                    Catch ex As Exception
                        Continue For
                    End Try
                    'AS WE HAVE TO DO HORIZONTAL COPY WE WILL BE MAKING EACH ROUND WORK AS ROWNO
                    If LoopIndex2 Mod 2 = 0 Then
                        ' There is one PDF column per cell in the header row, so the body row
                        ' below should have the same number of cells to line up.
                        objTable = New PdfPTable(MyTempDataTable.Rows.Count)
                        ' Subtracting 80 from the page width leaves room on both sides, unlike the
                        ' full-width pivot table.
                        objTable.TotalWidth = objdocument.PageSize.Width - 80               ' allows columns to expand in left and right directions
                        objTable.DefaultCell.Padding = clsReports_Tables.Rows(TableIndex).Item("TablePadding").ToString
                        ReDim dblTableWidth(0 To MyTempDataTable.Rows.Count() - 1)          'THIS ARRAY STORES INDIVIDUAL CELL WIDTHS/ COLUMN WIDTHS AS THE COLUMNS 
                        dblTotalWidth = 0
                        For LoopIndex3 = 0 To MyTempDataTable.Rows.Count() - 1
                            dblTableWidth(LoopIndex3) = (MyTempDataTable.Rows(LoopIndex3).Item("CellWidth"))
                            dblTotalWidth = dblTotalWidth + dblTableWidth(LoopIndex3)
                        Next
                        objTable.WidthPercentage = dblTotalWidth
                        objTable.SetWidths(dblTableWidth)                                       ' SETS WIDTH FOR EACH COLUMN 
                        dblTableCelllWidth = dblTableWidth.Max                                  'USED IN TABLE FOOTER CREATION

                        '***************TABLE TITLE ROW*************
                        If clsReports_Tables.Rows(TableIndex).Item("TableTitle") & "" <> String.Empty Then
                            objTable.AddCell(TableTitleCell(clsReports_Tables.Rows(TableIndex), CInt(clsReports_Tables.Rows(TableIndex).Item("TableCols"))))
                            ' When there is a title, both the title and the header cells repeat on
                            ' every page the table spans.
                            objTable.HeaderRows = 2
                        Else
                            objTable.HeaderRows = 1
                        End If
                        '**************** ENDS HERE
                        For LoopIndex3 = 0 To MyTempDataTable.Rows.Count - 1
                            Try
                                ' A header cell with no controls is left out of the table.
                                MyControlDataTable = clsReports_Tables_Cells_Controls.Select("CellId=" & MyTempDataTable.Rows(LoopIndex3).Item("CellId")).CopyToDataTable
                            Catch ex As Exception
                                Continue For
                            End Try
                            objTable.AddCell(StdardTableCell(MyTempDataTable.Rows(LoopIndex3), Nothing, Nothing, 0))
                        Next
                    Else
                        '***************I TAKE EACH ROW WILL FOLLOWING CELL PER COLUMNS AND ASSIGN THAT CELL ANY DATA IN WIDTH 6 COLUMNS THEN ONCE ROW IS COMPLETE MOVE ON TO NEXT******************************
                        strProgress = strProgressSection & " PROCESSING DATA "
                        ' In format "P", the body cells are drawn with no data row, once for each
                        ' index in the window.
                        If ReportDisplayFormat = "P" Then
                            'THIS IS MORE IN HORIZONTAL DIRECTION PER CELL LOOK UP ALL ROWS , THEN PICK WHAT IS CONFIGURED IN COLUMN ONE POINT AT A TIME IN CELL POINT PER SUBTABLE
                            For LoopIndex3 = intMinRow To intMaxRow
                                For LoopIndex4 = 0 To MyTempDataTable.Rows.Count - 1                    'ALL COLUMNS OF A GIVEN TABLE IN HORIZONTAL TABLE
                                    Try
                                        MyControlDataTable = clsReports_Tables_Cells_Controls.Select("CellId=" & MyTempDataTable.Rows(LoopIndex4).Item("CellId")).CopyToDataTable
                                    Catch ex As Exception
                                        Continue For
                                    End Try
                                    objTable.AddCell(StdardTableCell(MyTempDataTable.Rows(LoopIndex4), Nothing, Nothing, 0))
                                Next
                            Next
                        End If

                        If ReportDisplayFormat = "R" Then
                            Try
                                ' In format "R", each record in the window becomes one table row,
                                ' with one cell per configured body cell, and each cell is given
                                ' the record, the whole table and its index.
                                For LoopIndex3 = intMinRow To intMaxRow                 'THIS GOES THROUGH EACH ROW
                                    ' Progress is reported as the current record index against the
                                    ' window's upper bound.
                                    UpdateProgressBar(LoopIndex3, intMaxRow, objBackgroundWorker)
                                    For CellLoopIndex = 0 To MyTempDataTable.Rows.Count - 1 'FOR ALL COLUMNS ON EACH ROW
                                        MyControlDataTable = clsReports_Tables_Cells_Controls.Select("CellId=" & MyTempDataTable.Rows(CellLoopIndex).Item("CellId")).CopyToDataTable
                                        ' With no data table, each cell is drawn without a record
                                        ' and the missing records are logged every time.
                                        If TableDataTable Is Nothing Then                   ' A ROW MIGHT NOT HAVE ANY RECORDS
                                            WriteErrorLogFile("No Records For- " & Reports_Tables_DT.Rows(TableIndex).Item("TableId"))  'OR DONT WRITE ANYTHING
                                            objTable.AddCell(StdardTableCell(MyTempDataTable.Rows(CellLoopIndex), Nothing, Nothing, 0))  'OR DONT WRITE ANYTHING
                                        Else
                                            'ADDING ROW LINE BY LINE
                                            objTable.AddCell(StdardTableCell(MyTempDataTable.Rows(CellLoopIndex), TableDataTable(LoopIndex3), TableDataTable, LoopIndex3))
                                        End If
                                    Next
                                Next
                            Catch ex As Exception
                                ' A single Try covers the whole loop, so one failing cell ends
                                ' this block's remaining records. The partly filled table is still
                                ' placed below.
                                WriteErrorLogFile("ReportLoop " & vbNewLine & ex.Message)
                            End Try
                        End If
                        objTable.HorizontalAlignment = clsReports_Tables.Rows(TableIndex).Item("TableAlignment")
                        objTable.SpacingAfter = clsReports_Tables.Rows(TableIndex).Item("SpacingAfter")
                        objTable.SpacingBefore = clsReports_Tables.Rows(TableIndex).Item("SpacingBefore")   '   Used to write Table into left over space of a given page
                        IndentTable(objdocument, objTable, objHorizontalTable)
                        ' A new page follows each body row except the last configured row, so the
                        ' next block starts on a fresh page.
                        If LoopIndex2 < clsReports_Tables.Rows(TableIndex).Item("TableRows") - 1 And LoopIndex1 <= intMaxTables Then objdocument.NewPage()
                    End If
                Next
            Next
        Catch ex As Exception
            ' Any other failure stops all later blocks and rows for this table.
            WriteErrorLogFile("CreateSplitTable" & vbNewLine & ex.Message)
        End Try
    End Sub
End Class
