Imports ClosedXML
Imports ClosedXML.Excel
Imports iTextSharp.text
Imports iTextSharp.text.html
Imports iTextSharp.text.pdf
Imports iTextSharp.text.xml

Imports System.ComponentModel
Imports System.Data.SQLite
Imports System.Net.Mail

Imports AldeBex_Functions
Imports AldeBex_Functions.modGeneralFunctions

Imports App = iTextSharp.text.Element
Partial Public Class clsiTextSharpClass


    ''' <summary>
    ''' Fills objStdTable from the stored layout cells of the table at TableIndex, in RowNo then
    ''' ColumnNo order. It returns Nothing when the table has no cells or when any step throws,
    ''' because the Catch only logs the error.
    ''' </summary>
    Private Function StandardTable(ByVal objStdTable As PdfPTable, ByVal TableIndex As Integer, ByVal TableDataTable As DataTable) As PdfPTable
        'Standard Table is Actual Report Table with label text populating Tables
        Try
            'Populate table Cells
            RowSpanColSpan_Create_DT()
            Try
                ' CopyToDataTable throws when Select finds no rows, so a table with no cells is
                ' logged and yields Nothing.
                MyCellDataTable = clsReports_Tables_Cells.Select("TableId=" & clsReports_Tables.Rows(TableIndex)("TableId"), "RowNo,ColumnNo").CopyToDataTable
            Catch ex As Exception
                WriteErrorLogFile(clsReports_Tables.Rows(TableIndex)("TableNo") & "|StandardTable (MyCellDataTable)|" & ex.Message)
                Return Nothing
            End Try

            For CellLoopIndex = 0 To MyCellDataTable.Rows.Count - 1
                Try
                    ' A cell with no control rows makes CopyToDataTable throw, and that cell is
                    ' left out of the table entirely.
                    MyControlDataTable = clsReports_Tables_Cells_Controls.Select("CellId=" & MyCellDataTable.Rows(CellLoopIndex)("CellId")).CopyToDataTable
                Catch ex As Exception
                    Continue For
                End Try
                ' A spanning cell is recorded here and still added below. Recording it lets later
                ' cells that fall inside the span be skipped.
                If MyCellDataTable.Rows(CellLoopIndex)("RowSpan") > 0 Or MyCellDataTable.Rows(CellLoopIndex)("ColSpan") Then
                    'Add cell data to list if action to take place later (rowspan, colspan, MKT conversion etc)
                    RowSpanColSpan_Add_Rows(MyCellDataTable.Rows(CellLoopIndex))
                Else
                    'Check if row or col Spans exist for this row, if row is blank then skip
                    If Not MyRowColSpanDataTable Is Nothing And MyRowColSpanDataTable.Rows.Count > 0 Then
                        ' Only the first control of the cell is used to decide whether it sits
                        ' inside a recorded span.
                        If RowSpan_SkipCell(MyCellDataTable.Rows(CellLoopIndex), MyControlDataTable.Rows(0)) = True Then Continue For
                        If ColSpan_SkipCell(MyCellDataTable.Rows(CellLoopIndex), MyControlDataTable.Rows(0)) = True Then Continue For
                    End If
                End If
                objStdTable.AddCell(StdardTableCell(MyCellDataTable.Rows(CellLoopIndex), Nothing, IIf(TableDataTable Is Nothing, Nothing, TableDataTable), 0))
                ' This reads strLabelText as it stands after the cell above was built.
                If Not strLabelText Is Nothing Then
                    If strLabelText.ToUpper = "{SUPRESSROW}" Then
                        Try
                            ' Pads the rest of the row with blanks so that the row is complete and
                            ' can be removed whole.
                            objStdTable.CompleteRow()
                            objStdTable.Rows.RemoveAt(objStdTable.Rows.Count - 1)
                            strLabelText = String.Empty
                            ' This skips the rest of the suppressed row, and later rows are still
                            ' added to this table.
                            CellLoopIndex += MyCellDataTable.Select("RowNo=" & MyCellDataTable.Rows(CellLoopIndex)("RowNo") & " AND ColumnNo>" & MyCellDataTable.Rows(CellLoopIndex)("ColumnNo")).Count
                            Continue For
                        Catch
                        End Try
                    End If
                End If
            Next

            Return objStdTable
        Catch ex As Exception
            WriteErrorLogFile(clsReports_Tables.Rows(TableIndex)("TableNo") & "|StandardTable|" & ex.Message)
        Finally
            ' The span list is disposed on every path, including the early return.
            If Not MyRowColSpanDataTable Is Nothing Then MyRowColSpanDataTable.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Builds the header rows, then a body. "P" adds 30 blank template rows, and "R" adds one
    ''' template row per logged data row. It returns Nothing when the table has no layout cells.
    ''' </summary>
    Private Function ReportDataTable(ByVal objDataTable As PdfPTable, ByVal TableIndex As Integer, ByVal TableDataTable As DataTable) As PdfPTable
        Try
            MyCellDataTable = clsReports_Tables_Cells.Select("TableId=" & clsReports_Tables.Rows(TableIndex)("TableId"), "RowNo, ColumnNo").CopyToDataTable
        Catch ex As Exception
            WriteErrorLogFile("ReportDataTable" & ControlChars.NewLine & ex.Message)
            Return Nothing
        End Try

        'Adds Table Title in top left
        If (clsReports_Tables.Rows(TableIndex)("TableTitle") & "") <> String.Empty Then
            'Add Table Title
            objDataTable.AddCell(TableTitleCell(clsReports_Tables.Rows(TableIndex), clsReports_Tables.Rows(TableIndex)("TableCols")))
            ' The last RowNo is the data template row, so every row before it is a header row. For
            ' example, a last RowNo of 3 gives 3 header rows, or 4 with the title row. These
            ' header rows repeat on each page.
            objDataTable.HeaderRows = Convert.ToInt32(MyCellDataTable.Rows(MyCellDataTable.Rows.Count - 1)("RowNo") + 1)
        Else
            objDataTable.HeaderRows = Convert.ToInt32(MyCellDataTable.Rows(MyCellDataTable.Rows.Count - 1)("RowNo"))
        End If

        RowSpanColSpan_Create_DT()
        'Get rows by getting total row=0 cell
        Dim intRowCount As Integer = Convert.ToInt32(MyCellDataTable.Select("RowNo=0").Count)
        'Get rows by getting total row=1 cells multiplied by final row
        Dim intCellsPerPage As Integer = Convert.ToInt32(MyCellDataTable.Select("RowNo=1").Count * MyCellDataTable.Rows(MyCellDataTable.Rows.Count - 1)("RowNo"))
        ' This indexes the cells by position, so it depends on the RowNo, ColumnNo sort used
        ' above.
        For CellLoopIndex = 0 To intCellsPerPage - 1
            Try
                MyControlDataTable = clsReports_Tables_Cells_Controls.Select("CellId=" & MyCellDataTable.Rows(CellLoopIndex)("CellId")).CopyToDataTable
            Catch ex As Exception
                Continue For
            End Try
            If MyCellDataTable.Rows(CellLoopIndex)("RowSpan") > 0 Or MyCellDataTable.Rows(CellLoopIndex)("ColSpan") Then
                'Add cell data to list if action to take place later (rowspan, colspan, MKT conversion etc)
                RowSpanColSpan_Add_Rows(MyCellDataTable.Rows(CellLoopIndex))
            Else
                'Check if row or col Spans exist for this row, if row is blank then skip
                If Not MyRowColSpanDataTable Is Nothing And MyRowColSpanDataTable.Rows.Count > 0 Then
                    If RowSpan_SkipCell(MyCellDataTable.Rows(CellLoopIndex), MyControlDataTable.Rows(0)) = True Then Continue For
                    If ColSpan_SkipCell(MyCellDataTable.Rows(CellLoopIndex), MyControlDataTable.Rows(0)) = True Then Continue For
                End If
            End If
            objDataTable.AddCell(StdardTableCell(MyCellDataTable.Rows(CellLoopIndex), Nothing, Nothing, 0))
        Next

        If ReportDisplayFormat = "P" Then

            'Add Extra 30 rows to allow for report body to print
            For LoopIndex1 = 1 To 30
                For CellLoopIndex = intCellsPerPage To MyCellDataTable.Rows.Count - 1
                    ' As in the header loop, a cell with no controls is skipped.
                    Try
                        MyControlDataTable = clsReports_Tables_Cells_Controls.Select("CellId=" & MyCellDataTable.Rows(CellLoopIndex)("CellId")).CopyToDataTable
                    Catch ex As Exception
                        Continue For
                    End Try
                    If MyCellDataTable.Rows(CellLoopIndex)("RowSpan") > 0 Or MyCellDataTable.Rows(CellLoopIndex)("ColSpan") Then
                        'Add cell data to list if action to take place later (rowspan, colspan, MKT conversion etc)
                        RowSpanColSpan_Add_Rows(MyCellDataTable.Rows(CellLoopIndex))
                    Else
                        'Check if row or col Spans exist for this row, if row is blank then skip
                        If Not MyRowColSpanDataTable Is Nothing And MyRowColSpanDataTable.Rows.Count > 0 Then
                            If RowSpan_SkipCell(MyCellDataTable.Rows(CellLoopIndex), MyControlDataTable.Rows(0)) = True Then Continue For
                            If ColSpan_SkipCell(MyCellDataTable.Rows(CellLoopIndex), MyControlDataTable.Rows(0)) = True Then Continue For
                        End If
                    End If
                    ' The blank row number 1 to 30 is passed as the row index.
                    objDataTable.AddCell(StdardTableCell(MyCellDataTable.Rows(CellLoopIndex), Nothing, Nothing, LoopIndex1))
                Next
            Next
        End If
        strProgress = strProgressSection & " PROCESSING DATA "
        If ReportDisplayFormat = "R" Then
            Try
                ' With no data, one blank template row is still added so that the body prints.
                If TableDataTable Is Nothing OrElse TableDataTable.Rows.Count = 0 Then
                    'No Data Available
                    WriteErrorLogFile("No Records for- " & Reports_Tables_DT.Rows(TableIndex)("TableId"))

                    'Add Extra row to allow for report body to print
                    For LoopIndex1 = 1 To 1
                        For CellLoopIndex = intCellsPerPage To MyCellDataTable.Rows.Count - 1
                            Try
                                MyControlDataTable = clsReports_Tables_Cells_Controls.Select("CellId=" & MyCellDataTable.Rows(CellLoopIndex)("CellId")).CopyToDataTable
                            Catch ex As Exception
                                Continue For
                            End Try
                            If MyCellDataTable.Rows(CellLoopIndex)("RowSpan") > 0 Or MyCellDataTable.Rows(CellLoopIndex)("ColSpan") Then
                                'Add cell data to list if action to take place later (rowspan, colspan, MKT conversion etc)
                                RowSpanColSpan_Add_Rows(MyCellDataTable.Rows(CellLoopIndex))
                            Else
                                'Check if row or col Spans exist for this row, if row is blank then skip
                                If Not MyRowColSpanDataTable Is Nothing And MyRowColSpanDataTable.Rows.Count > 0 Then
                                    If RowSpan_SkipCell(MyCellDataTable.Rows(CellLoopIndex), MyControlDataTable.Rows(0)) = True Then Continue For
                                    If ColSpan_SkipCell(MyCellDataTable.Rows(CellLoopIndex), MyControlDataTable.Rows(0)) = True Then Continue For
                                End If
                            End If
                            objDataTable.AddCell(StdardTableCell(MyCellDataTable.Rows(CellLoopIndex), Nothing, Nothing, 0))
                        Next
                    Next
                Else
                    If clsReports_Tables.Rows(TableIndex)("TableType") = "MKT" Then
                        ' Clone copies only the columns, so the MKT table starts empty with the
                        ' same column order as the data.
                        MyMKTDataTable = TableDataTable.Clone()
                    End If

                    WriteErrorLogFileXml("Report Processing", String.Empty, "ReportDataTable Printing Started " & TableDataTable.Rows.Count.ToString, String.Empty, String.Empty, TranslateDateTime(Now), String.Empty)
                    Dim RowLoopCount As Long = TableDataTable.Rows.Count - 1
                    Dim CellLoopCount As Long = 0

                    objDataTable.ElementComplete = False
                    ' The cells of the last RowNo, in column order, form the template that is
                    ' repeated for each data row.
                    MyTempDataTable = MyCellDataTable.Select("RowNo=" & MyCellDataTable.Rows(MyCellDataTable.Rows.Count - 1)("RowNo"), "ColumnNo").CopyToDataTable
                    For LoopIndex1 = 0 To RowLoopCount

                        UpdateProgressBar(LoopIndex1, TableDataTable.Rows.Count, objBackgroundWorker)
                        If clsReports_Tables.Rows(TableIndex)("TableType") = "MKT" Then
                            ' The MKT row is added before the cells, so Rows.Count - 1 addresses
                            ' it below.
                            MyMKTDataTable.Rows.Add()
                        End If

                        CellLoopCount = MyTempDataTable.Rows.Count - 1
                        For CellLoopIndex = 0 To CellLoopCount

                            'Check if current cell is start of rowspan or colspan, if so to upper left or lower right (or left mid)
                            Try
                                MyControlDataTable = clsReports_Tables_Cells_Controls.Select("CellId=" & MyTempDataTable.Rows(CellLoopIndex)("CellId")).CopyToDataTable
                            Catch ex As Exception
                                Continue For
                            End Try
                            If MyTempDataTable.Rows(CellLoopIndex)("RowSpan") > 0 Or MyTempDataTable.Rows(CellLoopIndex)("ColSpan") Then
                                'Add cell data to list if action to take place later (rowspan, colspan, MKT conversion etc)
                                RowSpanColSpan_Add_Rows(MyTempDataTable.Rows(CellLoopIndex))
                            Else
                                'Check if row or col Spans exist for this row, if row is blank then skip
                                If Not MyRowColSpanDataTable Is Nothing And MyRowColSpanDataTable.Rows.Count > 0 Then
                                    If RowSpan_SkipCell(MyTempDataTable.Rows(CellLoopIndex), MyControlDataTable.Rows(0)) = True Then Continue For
                                    If ColSpan_SkipCell(MyTempDataTable.Rows(CellLoopIndex), MyControlDataTable.Rows(0)) = True Then Continue For
                                End If
                            End If

                            objDataTable.AddCell(StdardTableCell(MyTempDataTable.Rows(CellLoopIndex), TableDataTable.AsEnumerable.ElementAtOrDefault(LoopIndex1), TableDataTable, LoopIndex1))
                            If strLabelText.ToUpper = "{SUPRESSROW}" Then
                                Try
                                    For LoopIndex2 = CellLoopIndex + 1 To MyTempDataTable.Rows.Count - 1
                                        objDataTable.AddCell(" ")
                                    Next
                                    objDataTable.Rows.RemoveAt(objDataTable.Rows.Count - 1)
                                    ' This ends only this data row. The next data row continues,
                                    ' and the unfilled columns of its MKT row stay empty.
                                    Exit For
                                Catch

                                End Try
                            End If
                            If clsReports_Tables.Rows(TableIndex)("TableType") = "MKT" Then
                                ' Template columns map to data columns by position. Column 0
                                ' carries LogDateTime, so the template and data column orders must
                                ' match.
                                If CellLoopIndex = 0 Then
                                    MyMKTDataTable.Rows(MyMKTDataTable.Rows.Count - 1)("LogDateTime") = TableDataTable.Rows(LoopIndex1)("LogDateTime")
                                Else
                                    Try
                                        ' Val reads the leading number, and text with none gives
                                        ' 0. Adding 273 turns Celsius into Kelvin.
                                        dblTempValue = Val(TableDataTable.Rows(LoopIndex1)(CellLoopIndex)) + 273

                                        dblTempValue = -1000 / dblTempValue
                                        ' For example, 25 becomes 298, and -1000 / 298 = -3.3557,
                                        ' so exp gives about 0.0349. A reading of -273 divides by
                                        ' zero and yields exp(-Infinity) = 0 without throwing.
                                        MyMKTDataTable.Rows(MyMKTDataTable.Rows.Count - 1)(CellLoopIndex) = Math.Exp(dblTempValue)
                                    Catch ex As Exception
                                        ' A value that cannot be converted is stored as 0.
                                        MyMKTDataTable.Rows(MyMKTDataTable.Rows.Count - 1)(CellLoopIndex) = 0
                                    End Try

                                End If
                            End If
                        Next
                        'Header Column and row Added to each page - if objDataTable.HeaderRows is set.
                    Next
                    ' The table is marked incomplete while rows are appended, and is marked
                    ' complete only after every data row is in.
                    objDataTable.ElementComplete = True
                    WriteErrorLogFileXml("Report Processing", String.Empty, "ReportDataTable Printing Completed", String.Empty, String.Empty, TranslateDateTime(Now), String.Empty)
                    If clsReports_Tables.Rows(TableIndex)("TableType") = "MKT" Then

                        ' The table returned for MKT is the one built by MKTColumnValue, not the
                        ' one filled above.
                        objDataTable = MKTColumnValue(objDataTable)
                    End If
                End If
            Catch ex As Exception
                ' On failure, the table is returned holding the rows added so far.
                WriteErrorLogFile("ReportLoop " & ControlChars.NewLine & ex.Message)
            End Try
        End If
        If Not MyRowColSpanDataTable Is Nothing Then MyRowColSpanDataTable.Dispose()
        Return objDataTable
    End Function

End Class
