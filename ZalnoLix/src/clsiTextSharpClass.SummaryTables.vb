' Builds iTextSharp PDF tables for report tables that carry a summary section, rendering header,
' data-template and summary rows from the cell definitions in clsReports_Tables_Cells.
' SummaryDataTable drives the whole process. It loads the table's cells into the shared
' MyCellDataTable, sets the repeating header row count, and calls SummaryTableSection before or
' after the data rows depending on SummarySectionDisplay. Every cell passes through the shared
' row/column span tracker and StdardTableCell. Intermediate results live in class fields such as
' MyTempDataTable, MyControlDataTable, CellLoopIndex and LoopIndex1, so these methods must not run
' interleaved. TableTitleCell supplies the optional title cell that spans all columns.
Imports System.Data
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Management
Imports System.Web
Imports System.Linq
Imports System.Web.UI.WebControls

Imports NPOI.SS.Util
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.HSSF.Extractor

Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json

Imports ZalnoLix.modReportFunctions
Imports ZalnoLix.modDeclaration

Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html

Partial Public Class clsiTextSharpClass
#Region "Variables"

#End Region
#Region "Data Table Creation"
    ''' <summary>
    ''' Returns objDataTable filled with title, header, data and summary rows, or Nothing when the
    ''' table has no cell definitions. For bottom layouts ("B"/"BS"), summary rows are the last
    ''' SummaryTableRows row numbers and the data template is the row just before them. For top
    ''' layouts, summary rows start at RowNo 0.
    ''' </summary>
    Private Function SummaryDataTable(objDataTable As PdfPTable, TableIndex As Integer, TableDataTable As DataTable) As PdfPTable
        Try
            ' CopyToDataTable throws when the Select finds no rows, so a table without cells is
            ' logged and returns Nothing. The sort order RowNo, ColumnNo is what the later
            ' row-range selections rely on.
            MyCellDataTable = clsReports_Tables_Cells.Select("TableId=" & clsReports_Tables.Rows(TableIndex)("TableId"), "RowNo, ColumnNo").CopyToDataTable
        Catch ex As Exception
            WriteErrorLogFile("ReportDataTable" & vbNewLine & ex.Message)
            Return Nothing
        End Try

        ' A title adds one extra table row, so the header row count is one larger than in the
        ' untitled case.
        If clsReports_Tables.Rows(TableIndex)("TableTitle") & "" <> String.Empty Then
            objDataTable.AddCell(TableTitleCell(clsReports_Tables.Rows(TableIndex), clsReports_Tables.Rows(TableIndex)("TableCols")))
            ' Example: last RowNo 3 and SummaryTableRows 1 give 3 - 1 + 1 = 3 header rows (the
            ' title plus rows 0 and 1). Row 2 is the data template and row 3 the summary.
            objDataTable.HeaderRows = Convert.ToInt32(MyCellDataTable.Rows(MyCellDataTable.Rows.Count - 1)("RowNo") - clsReports_Tables.Rows(TableIndex)("SummaryTableRows") + 1)
        Else
            ' The "TS" and "BS" layouts repeat no header rows on later pages.
            If clsReports_Tables.Rows(TableIndex)("SummarySectionDisplay") = "TS" Or clsReports_Tables.Rows(TableIndex)("SummarySectionDisplay") = "BS" Then
                objDataTable.HeaderRows = 0
            Else
                ' Without a title, the same example gives 3 - 1 = 2 header rows (rows 0 and 1).
                objDataTable.HeaderRows = Convert.ToInt32(MyCellDataTable.Rows(MyCellDataTable.Rows.Count - 1)("RowNo") - clsReports_Tables.Rows(TableIndex)("SummaryTableRows"))
            End If
        End If
        ' Top summary is rendered first, straight after the title, so it sits above the column
        ' headers.
        If clsReports_Tables.Rows(TableIndex)("SummarySectionDisplay") = "T" Or
           clsReports_Tables.Rows(TableIndex)("SummarySectionDisplay") = "TS" Then
            SummaryTableSection(objDataTable, TableDataTable, TableIndex)
            If clsReports_Tables.Rows(TableIndex)("SummarySectionDisplay") <> "TS" Then
                ' For "T", the summary rows are also counted into HeaderRows so iTextSharp repeats
                ' them with the header on each page. "TS" leaves them out.
                objDataTable.HeaderRows += clsReports_Tables.Rows(TableIndex)("SummaryTableRows")
            End If
        End If
        ' Selects the header cells to emit next. The branch depends on layout and on the
        ' HeaderRows value computed above.
        If clsReports_Tables.Rows(TableIndex)("SummarySectionDisplay") = "T" Or
           clsReports_Tables.Rows(TableIndex)("SummarySectionDisplay") = "TS" Then
            ' With a top summary in rows 0 to SummaryTableRows-1, the header is the single row
            ' numbered SummaryTableRows.
            MyTempDataTable = MyCellDataTable.Select("RowNo =" & clsReports_Tables.Rows(TableIndex)("SummaryTableRows"), "ColumnNo").CopyToDataTable()
        Else
            ' HeaderRows is 0 only for untitled "TS"/"BS" tables; there row 0 alone is emitted as
            ' header.
            If objDataTable.HeaderRows = 0 Then
                MyTempDataTable = MyCellDataTable.Select("RowNo=0", "ColumnNo").CopyToDataTable
            Else
                If clsReports_Tables.Rows(TableIndex)("TableTitle") & "" <> String.Empty Then
                    ' HeaderRows includes the title row here, so subtracting 1 selects only cell
                    ' rows. Example: HeaderRows 3 selects RowNo 0 and 1.
                    MyTempDataTable = MyCellDataTable.Select("RowNo<" & objDataTable.HeaderRows - 1, "RowNo,ColumnNo").CopyToDataTable
                Else
                    MyTempDataTable = MyCellDataTable.Select("RowNo<" & objDataTable.HeaderRows, "RowNo,ColumnNo").CopyToDataTable
                End If
            End If
        End If
        ' Resets the span tracker before the header cells so spans recorded by SummaryTableSection
        ' do not hide header cells.
        RowSpanColSpan_Create_DT()
        For Me.CellLoopIndex = 0 To MyTempDataTable.Rows.Count - 1
            Try
                ' A cell with no controls makes CopyToDataTable throw, and the cell is skipped
                ' entirely. The first control row is later used for the span checks.
                MyControlDataTable = clsReports_Tables_Cells_Controls.Select("CellId=" & MyTempDataTable.Rows(CellLoopIndex)("CellId")).CopyToDataTable
            Catch ex As Exception
                Continue For
            End Try

            ' ColSpan is tested by implicit conversion to Boolean, so any non-zero value counts.
            ' Spanning cells are recorded so the cells they cover are dropped later, and are still
            ' emitted themselves.
            If MyTempDataTable.Rows(CellLoopIndex)("RowSpan") > 0 Or MyTempDataTable.Rows(CellLoopIndex)("ColSpan") Then
                RowSpanColSpan_Add_Rows(MyTempDataTable.Rows(CellLoopIndex))
            Else
                ' Non-spanning cells are only checked against the tracker once it holds at least
                ' one span. A covered cell is skipped rather than added.
                If Not MyRowColSpanDataTable Is Nothing And MyRowColSpanDataTable.Rows.Count > 0 Then
                    If RowSpan_SkipCell(MyTempDataTable.Rows(CellLoopIndex), MyControlDataTable.Rows(0)) = True Then
                        Continue For
                    End If
                    If ColSpan_SkipCell(MyTempDataTable.Rows(CellLoopIndex), MyControlDataTable.Rows(0)) = True Then
                        Continue For
                    End If
                End If
            End If
            ' Header cells get no data row, only their cell definition.
            objDataTable.AddCell(StdardTableCell(MyTempDataTable.Rows(CellLoopIndex)))
        Next
        ' In "P" display format, the data template row is emitted 30 times with no data rows. The
        ' counter is passed as the row index.
        If ReportDisplayFormat = "P" Then
            For Me.LoopIndex1 = 1 To 30
                If clsReports_Tables.Rows(TableIndex)("SummarySectionDisplay") = "B" Or
                    clsReports_Tables.Rows(TableIndex)("SummarySectionDisplay") = "BS" Then
                    ' Bottom layouts take the template row just before the summary. Example: last
                    ' RowNo 3, SummaryTableRows 1 gives RowNo 2.
                    MyTempDataTable = MyCellDataTable.Select("RowNo=" & CInt(MyCellDataTable.Rows(MyCellDataTable.Rows.Count - 1)("RowNo") - clsReports_Tables.Rows(TableIndex)("SummaryTableRows")), "ColumnNo").CopyToDataTable
                Else
                    ' Top layouts take every row after the header row as the template.
                    MyTempDataTable = MyCellDataTable.Select("RowNo>" & clsReports_Tables.Rows(TableIndex)("SummaryTableRows"), "ColumnNo").CopyToDataTable
                End If
                For CellLoopIndex = 0 To MyTempDataTable.Rows.Count - 1

                    Try
                        MyControlDataTable = clsReports_Tables_Cells_Controls.Select("CellId=" & MyTempDataTable.Rows(CellLoopIndex)("CellId")).CopyToDataTable
                    Catch ex As Exception
                        Continue For
                    End Try

                    If MyTempDataTable.Rows(CellLoopIndex)("RowSpan") > 0 Or MyTempDataTable.Rows(CellLoopIndex)("ColSpan") Then
                        RowSpanColSpan_Add_Rows(MyTempDataTable.Rows(CellLoopIndex))
                    Else
                        If Not MyRowColSpanDataTable Is Nothing And MyRowColSpanDataTable.Rows.Count > 0 Then
                            If RowSpan_SkipCell(MyTempDataTable.Rows(CellLoopIndex), MyControlDataTable.Rows(0)) = True Then
                                Continue For
                            End If
                            If ColSpan_SkipCell(MyTempDataTable.Rows(CellLoopIndex), MyControlDataTable.Rows(0)) = True Then
                                Continue For
                            End If
                        End If
                    End If
                    ' LoopIndex1 is passed so each repeated template row knows its position, from
                    ' 1 to 30.
                    objDataTable.AddCell(StdardTableCell(MyTempDataTable.Rows(CellLoopIndex), , , LoopIndex1))
                Next
            Next
        End If
        strProgress = strProgressSection & " PROCESSING DATA "
        ' "R" format fills the template with the real rows of TableDataTable. Any exception inside
        ' is logged as ReportLoop, and the partly built table is still returned.
        If ReportDisplayFormat = "R" Then
            Try
                ' With no data, the template row is rendered once with no data row. This keeps an
                ' empty body visible under the headers.
                If TableDataTable Is Nothing OrElse TableDataTable.Rows.Count = 0 Then
                    WriteErrorLogFile("No Records For: - " & Reports_Tables_DT.Rows(TableIndex)("TableId"))
                    ' Single-pass loop, so LoopIndex1 ends at 2 and later readers of that field
                    ' see that value.
                    For Me.LoopIndex1 = 1 To 1
                        If clsReports_Tables.Rows(TableIndex)("SummarySectionDisplay") = "B" Then
                            MyTempDataTable = MyCellDataTable.Select("RowNo=" & CInt(MyCellDataTable.Rows(MyCellDataTable.Rows.Count - 1)("RowNo") - clsReports_Tables.Rows(TableIndex)("SummaryTableRows")), "ColumnNo").CopyToDataTable
                        Else
                            MyTempDataTable = MyCellDataTable.Select("RowNo>" & clsReports_Tables.Rows(TableIndex)("SummaryTableRows"), "ColumnNo").CopyToDataTable
                        End If
                        ' "TS" and "BS" emit no data-template rows, only header and summary.
                        If clsReports_Tables.Rows(TableIndex)("SummarySectionDisplay") <> "TS" And clsReports_Tables.Rows(TableIndex)("SummarySectionDisplay") <> "BS" Then
                            For CellLoopIndex = 0 To MyTempDataTable.Rows.Count - 1

                                Try
                                    MyControlDataTable = clsReports_Tables_Cells_Controls.Select("CellId=" & MyTempDataTable.Rows(CellLoopIndex)("CellId")).CopyToDataTable
                                Catch ex As Exception
                                    Continue For
                                End Try

                                If MyTempDataTable.Rows(CellLoopIndex)("RowSpan") > 0 Or MyTempDataTable.Rows(CellLoopIndex)("ColSpan") Then
                                    RowSpanColSpan_Add_Rows(MyTempDataTable.Rows(CellLoopIndex))
                                Else
                                    If Not MyRowColSpanDataTable Is Nothing And MyRowColSpanDataTable.Rows.Count > 0 Then
                                        If RowSpan_SkipCell(MyTempDataTable.Rows(CellLoopIndex), MyControlDataTable.Rows(0)) = True Then
                                            Continue For
                                        End If
                                        If ColSpan_SkipCell(MyTempDataTable.Rows(CellLoopIndex), MyControlDataTable.Rows(0)) = True Then
                                            Continue For
                                        End If
                                    End If
                                End If
                                objDataTable.AddCell(StdardTableCell(MyTempDataTable.Rows(CellLoopIndex)))
                            Next
                        End If
                    Next
                Else
                    ' Only "B" takes the pre-summary row here. "BS" falls to the other selection
                    ' but emits nothing, because of the check inside the loop.
                    If clsReports_Tables.Rows(TableIndex)("SummarySectionDisplay") = "B" Then
                        MyTempDataTable = MyCellDataTable.Select("RowNo=" & CInt(MyCellDataTable.Rows(MyCellDataTable.Rows.Count - 1)("RowNo") - clsReports_Tables.Rows(TableIndex)("SummaryTableRows")), "ColumnNo").CopyToDataTable
                    Else
                        MyTempDataTable = MyCellDataTable.Select("RowNo>" & clsReports_Tables.Rows(TableIndex)("SummaryTableRows"), "ColumnNo").CopyToDataTable
                    End If
                    ' Each data row is rendered once through the full set of template cells, with
                    ' progress reported per row.
                    For Me.LoopIndex1 = 0 To TableDataTable.Rows.Count - 1
                        UpdateProgressBar(LoopIndex1, TableDataTable.Rows.Count, objBackgroundWorker)
                        ' "TS" and "BS" still iterate for progress but emit no data rows.
                        If clsReports_Tables.Rows(TableIndex)("SummarySectionDisplay") <> "TS" And clsReports_Tables.Rows(TableIndex)("SummarySectionDisplay") <> "BS" Then
                            For CellLoopIndex = 0 To MyTempDataTable.Rows.Count - 1
                                Try
                                    MyControlDataTable = clsReports_Tables_Cells_Controls.Select("CellId=" & MyTempDataTable.Rows(CellLoopIndex)("CellId")).CopyToDataTable
                                Catch ex As Exception
                                    Continue For
                                End Try
                                If MyTempDataTable.Rows(CellLoopIndex)("RowSpan") > 0 Or MyTempDataTable.Rows(CellLoopIndex)("ColSpan") Then
                                    RowSpanColSpan_Add_Rows(MyTempDataTable.Rows(CellLoopIndex))
                                Else
                                    If Not MyRowColSpanDataTable Is Nothing And MyRowColSpanDataTable.Rows.Count > 0 Then
                                        If RowSpan_SkipCell(MyTempDataTable.Rows(CellLoopIndex), MyControlDataTable.Rows(0)) = True Then
                                            Continue For
                                        End If
                                        If ColSpan_SkipCell(MyTempDataTable.Rows(CellLoopIndex), MyControlDataTable.Rows(0)) = True Then
                                            Continue For
                                        End If
                                    End If
                                End If
                                ' Each cell receives the current DataRow, the whole table and the
                                ' row index. ElementAtOrDefault returns Nothing rather than
                                ' throwing for an out-of-range index.
                                objDataTable.AddCell(StdardTableCell(MyTempDataTable.Rows(CellLoopIndex), TableDataTable.AsEnumerable.ElementAtOrDefault(LoopIndex1), TableDataTable, LoopIndex1))
                                ' strLabelText is read after StdardTableCell returns. The marker,
                                ' compared case-insensitively, drops the whole data row.
                                If strLabelText.ToUpper = "{SUPRESSROW}" Then
                                    Try
                                        ' Pads the remaining template cells with blanks so
                                        ' iTextSharp completes the row. Example: 5 template cells
                                        ' with the marker at index 1 add 3 blanks.
                                        For Me.LoopIndex2 = CellLoopIndex + 1 To MyTempDataTable.Rows.Count - 1
                                            objDataTable.AddCell(" ")
                                        Next
                                        ' Removes the just-completed row from the table and stops
                                        ' emitting cells for this data row. Errors here are
                                        ' swallowed.
                                        objDataTable.Rows.RemoveAt(objDataTable.Rows.Count - 1)
                                        Exit For

                                    Catch
                                    End Try
                                End If
                            Next
                        End If
                    Next
                End If
            Catch ex As Exception
                ' Logs the failure; whatever rows were already added stay in objDataTable.
                WriteErrorLogFile("ReportLoop " & vbNewLine & ex.Message)
            End Try

        End If
        ' Bottom summary is rendered after all data rows, so it closes the table.
        If clsReports_Tables.Rows(TableIndex)("SummarySectionDisplay") = "B" Or
           clsReports_Tables.Rows(TableIndex)("SummarySectionDisplay") = "BS" Then
            SummaryTableSection(objDataTable, TableDataTable, TableIndex)
        End If
        ' Disposes the span tracker used during this table. SummaryTableSection recreates it on
        ' its next call.
        If Not MyRowColSpanDataTable Is Nothing Then MyRowColSpanDataTable.Dispose()
        Return objDataTable
    End Function
    ''' <summary>
    ''' Renders the summary rows of the table at TableIndex into objDataTable. It relies on
    ''' MyCellDataTable already holding that table's cells, sorted by RowNo.
    ''' </summary>
    Private Sub SummaryTableSection(objDataTable As PdfPTable, TableDataTable As DataTable, TableIndex As Integer)
        ' Starts a fresh span tracker so spans from the data rows do not suppress summary cells.
        RowSpanColSpan_Create_DT()
        ' Bottom layouts take the last SummaryTableRows row numbers. Example: last RowNo 4 and
        ' SummaryTableRows 2 selects rows 3 and 4.
        If clsReports_Tables.Rows(TableIndex)("SummarySectionDisplay") = "B" Or
           clsReports_Tables.Rows(TableIndex)("SummarySectionDisplay") = "BS" Then
            MyTempDataTable = MyCellDataTable.Select("RowNo > " & CInt(MyCellDataTable.Rows(MyCellDataTable.Rows.Count - 1)("RowNo") - clsReports_Tables.Rows(TableIndex)("SummaryTableRows")), "RowNo,ColumnNo").CopyToDataTable
        Else
            ' Top layouts take rows 0 to SummaryTableRows-1. With the example above, that is rows
            ' 0 and 1.
            MyTempDataTable = MyCellDataTable.Select("RowNo >= 0 and RowNo < " & clsReports_Tables.Rows(TableIndex)("SummaryTableRows"), "RowNo,ColumnNo").CopyToDataTable
        End If
        For CellLoopIndex = 0 To MyTempDataTable.Rows.Count - 1
            Try
                MyControlDataTable = clsReports_Tables_Cells_Controls.Select("CellId=" & MyTempDataTable.Rows(CellLoopIndex)("CellId")).CopyToDataTable
            Catch ex As Exception
                Continue For
            End Try

            If MyTempDataTable.Rows(CellLoopIndex)("RowSpan") > 0 Or MyTempDataTable.Rows(CellLoopIndex)("ColSpan") Then
                RowSpanColSpan_Add_Rows(MyTempDataTable.Rows(CellLoopIndex))
            Else
                If Not MyRowColSpanDataTable Is Nothing And MyRowColSpanDataTable.Rows.Count > 0 Then
                    If RowSpan_SkipCell(MyTempDataTable.Rows(CellLoopIndex), MyControlDataTable.Rows(0)) = True Then
                        Continue For
                    End If
                    If ColSpan_SkipCell(MyTempDataTable.Rows(CellLoopIndex), MyControlDataTable.Rows(0)) = True Then
                        Continue For
                    End If
                End If
            End If
            ' With no data table, summary cells are built from their definitions alone.
            If TableDataTable Is Nothing Then
                objDataTable.AddCell(StdardTableCell(MyTempDataTable.Rows(CellLoopIndex)))
            Else
                ' The row passed depends on the shared LoopIndex1. After the "R" data loop it
                ' equals the row count, so ElementAtOrDefault yields Nothing while the full
                ' TableDataTable is still supplied.
                objDataTable.AddCell(StdardTableCell(MyTempDataTable.Rows(CellLoopIndex), TableDataTable.AsEnumerable.ElementAtOrDefault(LoopIndex1), TableDataTable))
            End If
        Next

    End Sub
    ''' <summary>
    ''' Builds the title cell from the table's title settings and sets it to span Colspan columns.
    ''' It reuses the shared objPdfCell, objParagraph, objChunk and objPhrase fields.
    ''' </summary>
    Private Function TableTitleCell(MyTableDataRow As DataRow, Colspan As Integer) As pdf.PdfPCell
#Disable Warning BC42016
#Disable Warning BC42016
        objPdfCell = New pdf.PdfPCell()
        objParagraph = New Paragraph
        ' When CheckApplicationVersion returns text, the title is built as a Chunk so it can be
        ' raised. Otherwise a plain Phrase with the same font and color is used.
        If CheckApplicationVersion("1.1.0.0") <> String.Empty Then
            objChunk = New Chunk(MyTableDataRow("TableTitle").ToString, GetPdfFonts(MyTableDataRow("TitleFonts"), MyTableDataRow("TitleColor")))
            ' Titles not aligned to a bottom position are lifted 5 points, moving them off the
            ' lower cell edge.
            If MyTableDataRow("TtitleAlignment") <> ContentAlignment.BottomLeft And
                MyTableDataRow("TtitleAlignment") <> ContentAlignment.BottomCenter And
                MyTableDataRow("TtitleAlignment") <> ContentAlignment.BottomRight Then
                objChunk.SetTextRise(5)
            End If
            objParagraph.Add(objChunk)
        Else
            objPhrase = New Phrase(MyTableDataRow("TableTitle").ToString, GetPdfFonts(MyTableDataRow("TitleFonts"), MyTableDataRow("TitleColor")))
            objParagraph.Add(objPhrase)
        End If

#Enable Warning BC42016
#Enable Warning BC42016

        ' Alignment is applied twice: once to the paragraph for horizontal placement inside the
        ' cell, and once to the cell itself.
        objParagraph = ParagraphAlignment(objParagraph, MyTableDataRow("TtitleAlignment"))
        objPdfCell.AddElement(objParagraph)
        objPdfCell = CellAlignment(objPdfCell, MyTableDataRow("TtitleAlignment"))
        ' TitleBorder is assigned directly as the iTextSharp border value.
        objPdfCell.Border = MyTableDataRow("TitleBorder")
        ' The background comes from a color name stored in TitleBgColor, resolved through
        ' Color.FromName.
        objPdfCell.BackgroundColor = New BaseColor(Color.FromName(MyTableDataRow("TitleBgColor")))
        ' Spans the title across the table's column count so it occupies a row of its own.
        objPdfCell.Colspan = Colspan
        Return objPdfCell
    End Function
#End Region
End Class
