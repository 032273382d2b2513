' Builds PDF table cells for the first report row, one per control, each holding either a fixed
' label or a value computed from MyMKTDataTable. For every control it finds a tag row matched to
' the report's unit and product, or else a generic tag. It then reads two data columns named
' through that tag, averages one of them and turns the average into a temperature-style figure.
' The tag supplies decimal places, font and colour, while the owning cell row supplies alignment,
' border, height and background. It works through shared class fields, which must already hold the
' report, cell, control, tag and data tables, and are overwritten on every pass.
Imports System.Drawing.Color
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Drawing.Printing
Imports System.Drawing
Imports NPOI.SS.UserModel
Imports NPOI.XSSF.UserModel
Imports NPOI.HSSF.UserModel
Imports System.Web.Script.Serialization


Partial Public Class clsiTextSharpClass


    ''' <summary>
    ''' Appends cells to the given table and returns that same instance. Only cells with RowNo=1 are
    ''' read, in ColumnNo order.
    ''' </summary>
    Private Function MKTColumnValue(ByVal objDataTable As PdfPTable) As PdfPTable
        MyTempDataTable = MyCellDataTable.Select("RowNo=1", "ColumnNo").CopyToDataTable
        For CellLoopIndex = 0 To MyTempDataTable.Rows.Count - 1
            ' Cells without controls are skipped, because CopyToDataTable throws when no rows
            ' match.
            If clsReports_Tables_Cells_Controls.Select("CellId=" & MyTempDataTable.Rows(CellLoopIndex).Item("CellId")).Length = 0 Then Continue For
            MyControlDataTable = clsReports_Tables_Cells_Controls.Select("CellId=" & MyTempDataTable.Rows(CellLoopIndex).Item("CellId")).CopyToDataTable
            For ControlLoopIndex = 0 To MyControlDataTable.Rows.Count - 1
                ' Cleared so that a failure before a tag is found sends the phrase below to the
                ' default font.
                MyControlTagDataTable = Nothing
                Try
                    strQuery = "ControlId=" & MyControlDataTable.Rows(ControlLoopIndex).Item("ControlId")

                    ' Precedence is Sub_UnitId, then UnitId, then neither; appending "" turns
                    ' DBNull into an empty string for these tests.
                    If ReportFormDataTable.Rows(0).Item("Sub_UnitId") & "" <> String.Empty Then
                        strQuery &= " And UnitId='" & ReportFormDataTable.Rows(0).Item("Sub_UnitId") & "'"

                    ElseIf ReportFormDataTable.Rows(0).Item("Sub_UnitId") & "" = String.Empty And ReportFormDataTable.Rows(0).Item("UnitId") & "" <> String.Empty Then
                        strQuery &= " AND UnitId='" & ReportFormDataTable.Rows(0).Item("UnitId") & "'"

                    ElseIf ReportFormDataTable.Rows(0).Item("Sub_UnitId") & "" = String.Empty And ReportFormDataTable.Rows(0).Item("UnitId") & "" = String.Empty Then
                        strQuery &= " AND (UnitId IS NULL or  UnitId=0)"
                    End If

                    If ReportFormDataTable.Rows(0).Item("ProductId") & "" <> String.Empty Then
                        strQuery &= " And (ProductId='" & ReportFormDataTable.Rows(0).Item("ProductId") & "')"
                    End If

                    Try
                        MyControlTagDataTable = clsReports_Tables_Cells_Controls_Tags.Select(strQuery).CopyToDataTable
                    Catch ex As Exception
                        ' The first filter matched no tag rows, so the generic tag with no unit
                        ' and no product is used. If that also matches nothing, the outer handler
                        ' shows "MKT Error".
                        strQuery = "ControlId=" & MyControlDataTable.Rows(ControlLoopIndex).Item("ControlId") & " And (UnitId Is NULL Or UnitId = 0)"
                        strQuery &= " AND (ProductId Is NULL Or ProductId = 0)"
                        MyControlTagDataTable = clsReports_Tables_Cells_Controls_Tags.Select(strQuery).CopyToDataTable
                    End Try

                    If MyControlDataTable.Rows(ControlLoopIndex).Item("ControlType") = Control_Type.LogDateTime Then
                        strLabelText = "MKT Value"
                    Else
                        strColName = GetDataTableColumnName(MyControlTagDataTable.Rows(0), MyMKTDataTable, "S", "")
                        ' Starts from the full data table so that the filter below narrows only
                        ' this control's copy.
                        Dim MyControlMKTDataTable As System.Data.DataTable = MyMKTDataTable

                        If strColName <> String.Empty Then
                            Try
                                ' The narrowing applies to this control only. If no row matches,
                                ' the error is swallowed and the table is left unfiltered.
                                MyControlMKTDataTable = MyMKTDataTable.Select(strColName & " Is Not NULL").CopyToDataTable
                            Catch ex As Exception

                            End Try
                        End If
                        strColName = GetDataTableColumnName(MyControlTagDataTable.Rows(0), MyMKTDataTable, "E", "")

                        ' Sums the column found with "E" over the rows kept above. Each value is
                        ' trimmed text converted to Double.
                        dblTempValue = (From x In MyControlMKTDataTable Select Convert.ToDouble(x(strColName).ToString().Trim())).Sum().ToString()
                        If dblTempValue > 0 Then
                            ' Takes the negative natural log of the row mean, divides 1000 by it
                            ' and subtracts 273. Example: a sum of 1.5 over 3 rows gives a mean of
                            ' 0.5, then 0.6931, then 1442.7, then 1169.7.
                            dblTempValue = -System.Math.Log(dblTempValue / MyControlMKTDataTable.Rows.Count)
                            dblTempValue = 1000 / dblTempValue
                            dblTempValue = dblTempValue - 273
                            strLabelText = dblTempValue.ToString()
                        Else
                            ' A sum of zero or less cannot be logged, so the label shows 0.
                            strLabelText = 0
                        End If

                        If IsNumeric(strLabelText) Then
                            ' Rounds only when ControlFormat is positive, then FormatNumber pads
                            ' to that many decimals without digit grouping.
                            If MyControlTagDataTable.Rows(0).Item("ControlFormat") > 0 Then
                                strLabelText = Math.Round(CDbl(strLabelText), CInt(MyControlTagDataTable.Rows(0).Item("ControlFormat")))
                            End If
                            strLabelText = FormatNumber(strLabelText, MyControlTagDataTable.Rows(0).Item("ControlFormat"), TriState.UseDefault, TriState.UseDefault, TriState.False)
                        End If
                    End If
                Catch ex As Exception
                    ' Any failure in the lookup or the calculation is logged, and the cell still
                    ' gets "MKT Error", so the row keeps its layout.
                    WriteErrorLogFile("MKT Error" & vbNewLine & ex.Message)
                    strLabelText = "MKT Error"
                End Try

                If MyControlTagDataTable Is Nothing Then
                    objPhrase = New Phrase(strLabelText)
                Else
                    objPhrase = New Phrase(strLabelText, GetPdfFonts(MyControlTagDataTable.Rows(0).Item("ControlFonts"), MyControlTagDataTable.Rows(0).Item("ControlColor")))
                End If
                objParagraph = New Paragraph()
                objParagraph.Add(objPhrase)
                ' The same CellAlignment value is applied to both the paragraph and the cell.
                objParagraph = ParagraphAlignment(objParagraph, MyTempDataTable.Rows(CellLoopIndex).Item("CellAlignment"))

                objPdfCell = New PdfPCell()
                objPdfCell.AddElement(objParagraph)
                objPdfCell = CellAlignment(objPdfCell, MyTempDataTable.Rows(CellLoopIndex).Item("CellAlignment"))
                objPdfCell.Border = MyTempDataTable.Rows(CellLoopIndex).Item("CellBorder")

                ' A height of zero or less leaves the cell sized by its content.
                If MyTempDataTable.Rows(CellLoopIndex).Item("CellHeight") > 0 Then
                    objPdfCell.FixedHeight = MyTempDataTable.Rows(CellLoopIndex).Item("CellHeight")
                End If

                objPdfCell.BackgroundColor = New BaseColor(System.Drawing.Color.FromName(MyTempDataTable.Rows(CellLoopIndex).Item("CellBgColor")))

                ' Adds one PDF cell per control, so a report cell with two controls produces two
                ' table cells.
                objDataTable.AddCell(objPdfCell)
            Next
        Next
        Return objDataTable
    End Function

End Class
