' Builds one iTextSharp PdfPCell for a configured report cell. For each control attached to the
' cell it finds the matching tag-configuration row, then renders a logo, a page number, a line or
' bar chart, or formatted text. That output goes straight into the cell, or into a nested
' borderless table when the cell has several visible controls. Text passes through a fixed
' pipeline: StdControls yields the value, then optional @Formula evaluation,
' replace-text/font/color conditions, a ControlText label, and {column} substitution from the
' first row of MyFormulaDataTable. The method reads and writes fields shared across the class, so
' MyControlDataTable and ReportFormDataTable must already hold this cell's controls and the
' report's unit and product before it is called.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util
Imports ClosedXML.Excel
Imports finalLineChart = iTextSharp.text.pdf.draw.LineSeparator
Imports System.Web.UI.WebControls
Imports System.Drawing
Imports System
Imports System.Data.OleDb
Imports System.Web
Imports System.Web.UI
Imports ZalnoLix.Configurator
Imports System.Windows.Forms
Imports System.Web.Script.Serialization
Imports Newtonsoft
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq


Partial Public Class clsiTextSharpClass
    ''' <summary>
    ''' Returns the finished cell for MyCellDataRow. TableDataTableRow supplies the TagConfigId for
    ''' ReportTag_Multiple filtering and is the default data row for StdControls, but it may be
    ''' replaced from TableDataTable according to ControlDataPosition. RowIndex is only passed
    ''' through to StdControls and ExecuteFormula.
    ''' </summary>
    Private Function StdardTableCell(
                                    ByVal MyCellDataRow As DataRow,
                                    Optional ByVal TableDataTableRow As DataRow = Nothing,
                                    Optional ByVal TableDataTable As DataTable = Nothing,
                                    Optional ByVal RowIndex As Integer = 0) _
        As PdfPCell
        Try
            ' A fresh outer cell on every call, because objPdfCell is a shared field and would
            ' otherwise carry over content from the previous cell.
            objPdfCell = New PdfPCell
            ' ControlAlignment 0 stacks the controls in one column; any other value lays them side
            ' by side, one column per control row, so three controls give a three-column table.
            If MyCellDataRow("ControlAlignment") = 0 Then
                TempPdfTable = New PdfPTable(1)
            Else
                TempPdfTable = New PdfPTable(MyControlDataTable.Rows.Count)
            End If
            ' The nested table is borderless and spans the full cell width, and its inner cells
            ' are borderless too, so only the outer cell's border settings show.
            TempPdfTable.DefaultCell.Border = iTextSharp.text.Rectangle.NO_BORDER
            TempPdfTable.WidthPercentage = 100
            TempPdfTable = TableAlignment(TempPdfTable, MyCellDataRow("CellAlignment"))
            For ControlLoopIndex = 0 To MyControlDataTable.Rows.Count - 1
                ' Builds a DataTable.Select filter for this control's tag rows; the clauses below
                ' narrow it to the report's unit and product.
                strQuery = "ControlId=" & MyControlDataTable.Rows(ControlLoopIndex).Item("ControlId")
                ' Sub_UnitId takes precedence over UnitId when both are filled.
                If ReportFormDataTable.Rows(0).Item("Sub_UnitId") & "" <> String.Empty Then
                    strQuery += " AND UnitId='" & ReportFormDataTable.Rows(0).Item("Sub_UnitId") & "'"
                ElseIf ReportFormDataTable.Rows(0).Item("Sub_UnitId") & "" = String.Empty _
                    And ReportFormDataTable.Rows(0).Item("UnitId") & "" <> String.Empty Then
                    strQuery += " AND UnitId='" & ReportFormDataTable.Rows(0).Item("UnitId") & "'"
                ElseIf ReportFormDataTable.Rows(0).Item("Sub_UnitId") & "" = String.Empty _
                    And ReportFormDataTable.Rows(0).Item("UnitId") & "" = String.Empty Then
                    ' With neither unit set, a ReportTag_Multiple control in display format P gets
                    ' no unit clause, so tags of every unit stay eligible; every other control is
                    ' limited to unit-less tags.
                    If MyControlDataTable.Rows(ControlLoopIndex).Item("ControlType") = Control_Type.ReportTag_Multiple And ReportDisplayFormat = "P" Then
                    Else
                        strQuery += " AND (UnitId IS NULL or UnitId=0)"
                    End If
                End If
                If ReportFormDataTable.Rows(0).Item("ProductId") & "" <> String.Empty Then
                    strQuery += " AND ProductId='" & ReportFormDataTable.Rows(0).Item("ProductId") & "'"
                End If
                ' Outside format P, ReportTag_Multiple rows are tied to the current data row's
                ' TagConfigId, so the caller must supply TableDataTableRow for that control type.
                If MyControlDataTable.Rows(ControlLoopIndex).Item("ControlType") = Control_Type.ReportTag_Multiple And ReportDisplayFormat = "P" Then
                ElseIf MyControlDataTable.Rows(ControlLoopIndex).Item("ControlType") = Control_Type.ReportTag_Multiple Then
                    strQuery += " AND TagConfigId='" & TableDataTableRow("TagConfigId") & "'"
                End If
                Try
                    ' An empty sort string returns the matches in table order; the code below
                    ' reads only the first row of the result.
                    MyControlTagDataRow = clsReports_Tables_Cells_Controls_Tags.Select(strQuery, String.Empty)
                    If MyControlTagDataRow.Length > 0 Then
                        MyControlTagDataTable = MyControlTagDataRow.CopyToDataTable()
                    Else
                        ' Fallback to the generic configuration with no unit and no product,
                        ' keeping the same TagConfigId rule as the first query.
                        strQuery = "ControlId=" & MyControlDataTable.Rows(ControlLoopIndex).Item("ControlId")
                        strQuery += " AND (UnitId IS NULL or UnitId=0)"
                        strQuery += " AND (ProductId IS NULL or ProductId=0)"
                        If MyControlDataTable.Rows(ControlLoopIndex).Item("ControlType") = Control_Type.ReportTag_Multiple And ReportDisplayFormat = "P" Then
                        ElseIf MyControlDataTable.Rows(ControlLoopIndex).Item("ControlType") = Control_Type.ReportTag_Multiple Then
                            strQuery += " AND TagConfigId='" & TableDataTableRow("TagConfigId") & "'"
                        End If
                        If MyControlDataTable.Rows(ControlLoopIndex).Item("ControlType") = Control_Type.ReportTag_Multiple And ReportDisplayFormat = "P" Then
                            ' In format P no TagConfigId narrows the match, so only the first
                            ' generic row is kept.
                            MyControlTagDataRow = clsReports_Tables_Cells_Controls_Tags.Select(strQuery, String.Empty).Take(1).ToArray()
                        Else
                            MyControlTagDataRow = clsReports_Tables_Cells_Controls_Tags.Select(strQuery, String.Empty)
                        End If

                        ' If the fallback also finds nothing, MyControlTagDataTable is left empty
                        ' and the control is skipped.
                        If MyControlTagDataRow.Length > 0 Then
                            MyControlTagDataTable = MyControlTagDataRow.CopyToDataTable()
                        Else
                            ' Clone copies the schema only, so the empty table still has every
                            ' column that later lines read.
                            MyControlTagDataTable = clsReports_Tables_Cells_Controls_Tags.Clone()
                        End If
                    End If
                Catch ex As Exception
                    ' A failing Select, for example on a malformed filter value, abandons the
                    ' whole cell: the error text is returned at once and the remaining controls
                    ' are not rendered.
                    WriteErrorLogFile("MyControlTagDataTable" + vbNewLine + ex.Message)
                    objPhrase = New Phrase("Control Tag Error", GetPdfFonts("Arial, 10, 0", "Black"))
                    objParagraph = New Paragraph
                    objParagraph.Add(objPhrase)
                    objParagraph = ParagraphAlignment(objParagraph, MyCellDataRow("CellAlignment"))
                    objPdfCell.AddElement(objParagraph)
                    Return objPdfCell
                End Try
                ' intVisibleControl counts the distinct visible controls of the whole cell. It
                ' decides whether text goes straight into objPdfCell (one control) or into the
                ' nested table (more than one).
                intVisibleControl = 0
                Try
                    strTempString = String.Empty
                    ' Uses the CellId of the first control row, so the count comes out the same on
                    ' every pass of the loop.
                    strQuery = "ControlVisibility=1 AND CellId=" & CLng(MyControlDataTable.Rows(0).Item("CellId"))
                    If ReportFormDataTable.Rows(0).Item("Sub_UnitId") & "" <> String.Empty Then
                        strTempString = " AND UnitId='" & ReportFormDataTable.Rows(0).Item("Sub_UnitId") & "'"
                    ElseIf ReportFormDataTable.Rows(0).Item("Sub_UnitId") & "" = String.Empty _
                        And ReportFormDataTable.Rows(0).Item("UnitId") & "" <> String.Empty Then
                        strTempString = " AND UnitId='" & ReportFormDataTable.Rows(0).Item("UnitId") & "'"
                    ElseIf ReportFormDataTable.Rows(0).Item("Sub_UnitId") & "" = String.Empty _
                        And ReportFormDataTable.Rows(0).Item("UnitId") & "" = String.Empty Then
                        strTempString = " AND (UnitId IS NULL or UnitId=0)"
                    End If
                    If ReportFormDataTable.Rows(0).Item("ProductId") & "" <> String.Empty Then
                        strTempString += " AND ProductId='" & ReportFormDataTable.Rows(0).Item("ProductId") & "'"
                    End If
                    If MyDataTable_5 IsNot Nothing Then
                        MyDataTable_5 = Nothing
                    End If
                    ' If this Select matches nothing, CopyToDataTable throws. The catch then sets
                    ' the count to 1, and the generic query below is not reached.
                    MyDataTable_5 = clsReports_Tables_Cells_Controls_Tags.Select(strQuery & strTempString).CopyToDataTable()
                    If Not MyDataTable_5 Is Nothing AndAlso MyDataTable_5.Rows.Count > 0 Then
                        ' Distinct counts each control once however many tag rows it has. For
                        ' example, tag rows for controls 5, 5 and 8 give a count of 2.
                        intVisibleControl = MyDataTable_5.AsEnumerable.Select(Function(r) r.Field(Of String)("ControlId")).Distinct.Count
                    End If
                    ' No unit- or product-specific visible tags were counted, so the generic
                    ' configuration is counted instead.
                    If intVisibleControl = 0 Then
                        strTempString = " AND (UnitId IS NULL or UnitId=0) AND (ProductId IS NULL or ProductId=0)"
                        MyDataTable_5 = clsReports_Tables_Cells_Controls_Tags.Select(strQuery & strTempString).CopyToDataTable()
                        If Not MyDataTable_5 Is Nothing AndAlso MyDataTable_5.Rows.Count > 0 Then
                            intVisibleControl = MyDataTable_5.AsEnumerable.Select(Function(r) r.Field(Of String)("ControlId")).Distinct.Count
                        End If
                    End If
                Catch ex As Exception
                    ' Any failure counts as a single visible control, which routes text output
                    ' directly into objPdfCell.
                    intVisibleControl = 1
                End Try
                If Not MyDataTable_5 Is Nothing Then
                    MyDataTable_5 = Nothing
                End If
                ' Controls with no tag row, or with ControlVisibility other than 1, produce
                ' nothing.
                If MyControlTagDataTable.Rows.Count > 0 AndAlso CInt(MyControlTagDataTable.Rows(0).Item("ControlVisibility")) = 1 Then
                    TempPdfCell = New PdfPCell
                    TempPdfCell.Border = iTextSharp.text.Rectangle.NO_BORDER
                    If MyControlDataTable.Rows(ControlLoopIndex).Item("ControlType") = Control_Type.LeftLogo Or MyControlDataTable.Rows(ControlLoopIndex).Item("ControlType") = Control_Type.RightLogo Then
                        ' A lone logo replaces objPdfCell with a new cell built around the image;
                        ' the cell-level settings are applied to it after the loop.
                        If MyControlDataTable.Rows.Count = 1 Then
                            objPdfCell = New PdfPCell(LogoImage(MyControlDataTable.Rows(ControlLoopIndex)))
                        Else
                            ' With several controls, the image takes the cell's alignment and is
                            ' queued in TempPdfCell for the nested table.
                            objImage = LogoImage(MyControlDataTable.Rows(ControlLoopIndex))
                            objImage = ImageAlignment(objImage, MyCellDataRow("CellAlignment"))
                            TempPdfCell.AddElement(objImage)
                        End If
                    ElseIf MyControlDataTable.Rows(ControlLoopIndex).Item("ControlType") = Control_Type.PageNumber Then
                        If MyControlDataTable.Rows.Count = 1 Then
                            objPdfCell.AddElement(GetPageNumber(MyControlTagDataTable.Rows(0), MyCellDataRow))
                        Else
                            TempPdfCell.AddElement(GetPageNumber(MyControlTagDataTable.Rows(0), MyCellDataRow))
                            TableAlignment(LocalTempTable, MyCellDataRow("CellAlignment"))
                        End If
                    ElseIf MyControlDataTable.Rows(ControlLoopIndex).Item("ControlType") = Control_Type.Graph Then
                        ' GraphType L draws a line chart and any other value a bar chart; both are
                        ' fed from TableDataTable.
                        If MyControlTagDataTable.Rows(0).Item("GraphType") = "L" Then
                            If MyControlDataTable.Rows.Count = 1 Then
                                objPdfCell.AddElement(Graph_Create_Line_Chart(MyControlTagDataTable.Rows(0), MyCellDataRow, TableDataTable))
                            Else
                                TempPdfCell = New PdfPCell(Graph_Create_Line_Chart(MyControlTagDataTable.Rows(0), MyCellDataRow, TableDataTable))
                            End If
                        Else
                            If MyControlDataTable.Rows.Count = 1 Then
                                objPdfCell.AddElement(Graph_Create_Bar_Chart(MyControlTagDataTable.Rows(0), MyCellDataRow, TableDataTable))
                            Else
                                TempPdfCell = New PdfPCell(Graph_Create_Bar_Chart(MyControlTagDataTable.Rows(0), MyCellDataRow, TableDataTable))
                            End If
                        End If
                    Else
                        ' Reads the owning table's definition to get its CustomFunction. If no
                        ' table row matches TableId, CopyToDataTable throws into the outer catch.
                        MyDataTable_4 = clsReports_Tables.Select("TableId=" & MyCellDataRow("TableId")).CopyToDataTable()
                        ' In section DS, data-row selection is skipped unless the table uses this
                        ' one CustomFunction, and the caller's TableDataTableRow is used as
                        ' passed.
                        If strReportSection <> "DS" Or MyDataTable_4.Rows(0).Item("CustomFunction") & "" = "Cydenia_BSF_01_GPL_01_Min_Max_FO" Then
                            If Not TableDataTable Is Nothing AndAlso TableDataTable.Rows.Count > 0 Then
                                ' ControlDataPosition picks which data row feeds the control.
                                ' Current and First use row 0, Last uses the final row, and
                                ' CurrentRow uses the row numbered RowNo in the cell definition.
                                ' Any other position falls back to row 0.
                                If MyControlTagDataTable.Rows(0).Item("ControlDataPosition") = ControlDataPosition.Current_Value Or MyControlTagDataTable.Rows(0).Item("ControlDataPosition") = ControlDataPosition.First_Value Then
                                    TableDataTableRow = TableDataTable.Rows(0)
                                ElseIf MyControlTagDataTable.Rows(0).Item("ControlDataPosition") = ControlDataPosition.Last_Value Then
                                    TableDataTableRow = TableDataTable.Rows(TableDataTable.Rows.Count - 1)
                                ElseIf MyControlTagDataTable.Rows(0).Item("ControlDataPosition") = ControlDataPosition.Sum_Value Then
                                    ' For Sum_Value with an @Formula text, the formula is applied
                                    ' to every row's value in place, so the later total works on
                                    ' transformed values; rows that fail keep their original
                                    ' value.
                                    If (MyControlTagDataTable.Rows(0).Item("ControlText") & "").ToString.Contains("@Formula") Then
                                        strColName = GetDataTableColumnName(MyControlTagDataTable.Rows(0), TableDataTable, "E", "")
                                        For LoopIndex5 = 0 To TableDataTable.Rows.Count - 1
                                            Try
                                                ' This writes into the caller's TableDataTable, so
                                                ' later cells reading the same table see the changed
                                                ' values.
                                                TableDataTable.Rows(LoopIndex5).Item(strColName) = ExecuteAtFormula(MyControlTagDataTable.Rows(0), TableDataTable.Rows(LoopIndex5).Item(strColName))
                                            Catch ex As Exception

                                            End Try
                                        Next
                                        TableDataTable.AcceptChanges()
                                    End If
                                    ' Overwrites the control's type in the shared
                                    ' MyControlDataTable before StdControls runs. The call below
                                    ' and any later reader of this table therefore see 367, while
                                    ' TableDataTableRow stays as passed.
                                    MyControlDataTable.Rows(ControlLoopIndex).Item("ControlType") = 367
                                    MyControlDataTable.AcceptChanges()
                                ElseIf MyControlTagDataTable.Rows(0).Item("ControlDataPosition") = ControlDataPosition.CurrentRow_Value Then
                                    ' A RowNo past the last data row throws here and ends in the
                                    ' outer catch.
                                    TableDataTableRow = TableDataTable.Rows(MyCellDataRow("RowNo"))
                                Else
                                    TableDataTableRow = TableDataTable.Rows(0)
                                End If
                            End If
                        End If
                        ' StdControls produces the raw text for the control type. strLabelRawValue
                        ' keeps that text, untouched by the formatting below, for the font/color
                        ' conditions and the {column} substitution.
                        strLabelText = StdControls(MyControlDataTable.Rows(ControlLoopIndex).Item("ControlType"), MyCellDataRow, MyControlTagDataTable.Rows(0), TableDataTableRow, TableDataTable, RowIndex)
                        strLabelRawValue = strLabelText

                        ' Starts from the tag's configured font and color; the conditions below
                        ' may replace them.
                        strFormulaFonts = MyControlTagDataTable.Rows(0).Item("ControlFonts")
                        strFormulaColor = MyControlTagDataTable.Rows(0).Item("ControlColor")
                        ' Sum_Value formulas were already applied per row above, so they are not
                        ' evaluated again here.
                        If (MyControlTagDataTable.Rows(0).Item("ControlText") & "").ToString.Contains("@Formula") And MyControlTagDataTable.Rows(0).Item("ControlDataPosition") <> ControlDataPosition.Sum_Value Then
                            strTempString = MyControlTagDataTable.Rows(0).Item("ControlText")
                            strTempString = strTempString.Replace("@Formula", String.Empty)
                            ' Worked case: ControlText "@FormulaTagValue*2" with label 3.456
                            ' becomes "3.456*2". That evaluates to 6.912, and with ControlFormat 2
                            ' it is rounded and formatted as 6.91.
                            strTempString = strTempString.Replace("TagValue", strLabelText)
                            Try
                                ' If evaluation throws, the label keeps the StdControls text
                                ' unchanged.
                                strTempString = objEvalProvider.Eval(strTempString)
                                If IsNumeric(strTempString) Then
                                    If MyControlTagDataTable.Rows(0).Item("ControlFormat") > 0 Then
                                        strTempString = Math.Round(CDbl(strTempString), CInt(MyControlTagDataTable.Rows(0).Item("ControlFormat")))
                                    End If
                                    ' FormatNumber pads to ControlFormat decimals without digit
                                    ' grouping, so 1234.5 with format 2 becomes 1234.50.
                                    strLabelText = FormatNumber(strTempString, MyControlTagDataTable.Rows(0).Item("ControlFormat"), , , TriState.False)
                                End If
                            Catch ex As Exception

                            End Try
                        End If
                        ' Replace-text conditions apply in every display format except P. The
                        ' result is then reformatted by TagType: N numbers are rounded to
                        ' ControlFormat decimals, and S values that parse as dates use
                        ' ControlFormat as a date pattern.
                        If MyControlTagDataTable.Rows(0).Item("ReplaceTextCondition") & "" <> String.Empty And ReportDisplayFormat <> "P" Then
                            strLabelText = ExecuteFormula(MyControlTagDataTable.Rows(0).Item("ReplaceTextCondition"), strLabelText, String.Empty, RowIndex)
                            If IsNumeric(strLabelText) And MyControlTagDataTable.Rows(0).Item("TagType") = "N" Then
                                If MyControlTagDataTable.Rows(0).Item("ControlFormat") > 0 Then
                                    strLabelText = Math.Round(CDbl(strLabelText), CInt(MyControlTagDataTable.Rows(0).Item("ControlFormat")))
                                End If
                                strLabelText = FormatNumber(strLabelText, MyControlTagDataTable.Rows(0).Item("ControlFormat"), , , TriState.False)
                            ElseIf IsDate(strLabelText) And MyControlTagDataTable.Rows(0).Item("TagType") = "S" Then
                                ' Strings that pass both IsDate and IsNumeric are left
                                ' unformatted.
                                If Not IsNumeric(strLabelText) Then
                                    If MyControlTagDataTable.Rows(0).Item("ControlFormat") & "" <> String.Empty Then
                                        strLabelText = FormatDateTime(strLabelText, MyControlTagDataTable.Rows(0).Item("ControlFormat"), "DTT")
                                    End If
                                End If
                            End If
                        End If

                        ' Font and color conditions are evaluated against the raw value rather
                        ' than the reformatted label, with the current font or color passed in as
                        ' the default result.
                        If MyControlTagDataTable.Rows(0).Item("ReplaceFontCondition") & "" <> String.Empty And ReportDisplayFormat <> "P" Then
                            strFormulaFonts = ExecuteFormula(MyControlTagDataTable.Rows(0).Item("ReplaceFontCondition"), strLabelRawValue, strFormulaFonts, RowIndex)
                        End If
                        If MyControlTagDataTable.Rows(0).Item("ReplaceColorCondition") & "" <> String.Empty And ReportDisplayFormat <> "P" Then
                            strFormulaColor = ExecuteFormula(MyControlTagDataTable.Rows(0).Item("ReplaceColorCondition"), strLabelRawValue, strFormulaColor, RowIndex)
                        End If
                        If MyControlTagDataTable.Rows(0).Item("ControlText") & "" <> String.Empty Then
                            ' Text labels, formula fields, event durations and @Formula texts
                            ' already carry their own text, so only other control types get
                            ' ControlText attached.
                            If MyControlDataTable.Rows(ControlLoopIndex).Item("ControlType") <> Control_Type.TextLabel And MyControlDataTable.Rows(ControlLoopIndex).Item("ControlType") <> Control_Type.FormulaField _
                                       And MyControlDataTable.Rows(ControlLoopIndex).Item("ControlType") <> Control_Type.EventDuration And Not MyControlTagDataTable.Rows(0).Item("ControlText").ToString.Contains("@Formula") Then
                                ' When CheckApplicationVersion returns a non-empty result,
                                ' ControlText is a template: "Temp: <TagValue> C" with value 25
                                ' gives "Temp: 25 C". Otherwise ControlText is used as a prefix,
                                ' so "Temp:" gives "Temp: 25".
                                If CheckApplicationVersion("1.1.0.0") <> String.Empty Then
                                    strLabelText = MyControlTagDataTable.Rows(0).Item("ControlText").ToString.Replace("<TagValue>", strLabelText).Replace("<TAGVALUE>", strLabelText)
                                Else
                                    strLabelText = MyControlTagDataTable.Rows(0).Item("ControlText") & " " & strLabelText
                                End If
                            End If
                        End If
                        'FormulaField
                        If (strLabelRawValue.Contains("}") _
                                And (MyControlDataTable.Rows(ControlLoopIndex).Item("ControlType") <> Control_Type.ReportTag _
                                   And MyControlDataTable.Rows(ControlLoopIndex).Item("ControlType") <> Control_Type.AlarmTag _
                                   And MyControlDataTable.Rows(ControlLoopIndex).Item("ControlType") <> Control_Type.AuditTag)) _
                                  AndAlso Not MyFormulaDataTable Is Nothing Then
                            ' Rebuilds the label from the raw value, discarding any formatting or
                            ' ControlText applied above. Example: "Flow {F1} m3" splits on { into
                            ' "Flow " and "F1} m3", and the second piece yields column F1 of the
                            ' first formula row followed by " m3".
                            strFormulaArray = strLabelRawValue.Split(New String() {"{"}, StringSplitOptions.RemoveEmptyEntries)
                            strLabelText = String.Empty
                            For intReplaceLoop = 0 To strFormulaArray.Length - 1
                                If strFormulaArray(intReplaceLoop).Contains("}") Then
                                    strTempString = String.Empty
                                    strTemp = strFormulaArray(intReplaceLoop).Split("}")
                                    Try
                                        ' The bracketed column name is tried first, then the bare
                                        ' name. If both fail, the placeholder stays in the text as
                                        ' {name} and the failure is logged.
                                        strTempString = MyFormulaDataTable.Rows(0)("[" & strTemp(0) & "]" & "")
                                    Catch ex As Exception
                                        Try
                                            strTempString = MyFormulaDataTable.Rows(0)(strTemp(0))
                                        Catch ex1 As Exception
                                            strTempString = "{" & strTemp(0) & "}"
                                            WriteErrorLogFile("FormulaField" + ex1.Message)
                                        End Try
                                    End Try
                                    ' Only the text directly after the first } of each piece is
                                    ' appended.
                                    If strTemp.Length >= 2 Then
                                        strTempString += strTemp(1)
                                    End If
                                    strLabelText = strLabelText & strTempString
                                Else
                                    strLabelText = strLabelText & strFormulaArray(intReplaceLoop)
                                End If
                            Next
                        End If
                        ' A color or font that a condition produced but CheckColor or CheckFonts
                        ' rejects falls back to the tag's configured value.
                        If strFormulaColor Is Nothing OrElse Not CheckColor(strFormulaColor) Then
                            strFormulaColor = MyControlTagDataTable.Rows(0).Item("ControlColor")
                        End If
                        If strFormulaFonts Is Nothing OrElse Not CheckFonts(strFormulaFonts) Then
                            strFormulaFonts = MyControlTagDataTable.Rows(0).Item("ControlFonts")
                        End If

                        objParagraph = New Paragraph
                        ' Leading is set only for a positive CellLeading; otherwise the paragraph
                        ' keeps the iTextSharp default.
                        If MyCellDataRow("CellLeading") > 0 Then
                            objParagraph.Leading = MyCellDataRow("CellLeading")
                        End If
                        If CheckApplicationVersion("1.1.0.0") <> String.Empty Then
                            objChunk = New Chunk(strLabelText, GetPdfFonts(strFormulaFonts, strFormulaColor))
                            ' CellTextRise lifts the text for every alignment except the three
                            ' bottom ones. This branch builds a Chunk because text rise is set on
                            ' a Chunk.
                            If MyCellDataRow("CellAlignment") <> System.Drawing.ContentAlignment.BottomLeft _
                                And MyCellDataRow("CellAlignment") <> System.Drawing.ContentAlignment.BottomCenter _
                                And MyCellDataRow("CellAlignment") <> System.Drawing.ContentAlignment.BottomRight Then
                                objChunk.SetTextRise(MyCellDataRow("CellTextRise"))
                            End If
                            objParagraph.Add(objChunk)
                        Else
                            objPhrase = New Phrase(strLabelText, GetPdfFonts(strFormulaFonts, strFormulaColor))
                            objParagraph.Add(objPhrase)
                        End If
                        objParagraph = ParagraphAlignment(objParagraph, MyCellDataRow("CellAlignment"))
                        ' Rows.Count is at least 1 inside the loop, so only intVisibleControl
                        ' decides the target. One visible control writes into the outer cell;
                        ' several go into TempPdfCell for the nested table.
                        If MyControlDataTable.Rows.Count > 0 AndAlso intVisibleControl = 1 Then
                            objPdfCell.AddElement(objParagraph)
                        Else
                            TempPdfCell.AddElement(objParagraph)
                        End If
                    End If
                    ' Each rendered control becomes its own nested-table cell only when the cell
                    ' has more than one visible control.
                    If MyControlDataTable.Rows.Count > 1 AndAlso intVisibleControl > 1 Then
                        TempPdfCell = CellAlignment(TempPdfCell, MyCellDataRow("CellAlignment"))
                        TempPdfTable.AddCell(TempPdfCell)
                    End If
                End If
            Next
            If MyControlDataTable.Rows.Count > 1 AndAlso intVisibleControl > 1 Then
                ' CompleteRow pads a partly filled last row with default cells, since iTextSharp
                ' does not draw incomplete rows.
                TempPdfTable.CompleteRow()
                objPdfCell.AddElement(TempPdfTable)
            End If

            ' Cell-level layout is applied after all content, so it also reaches a logo cell that
            ' replaced objPdfCell during the loop.
            objPdfCell = CellAlignment(objPdfCell, MyCellDataRow("CellAlignment"))
            If MyCellDataRow("ColSpan") > 0 Then
                ' Spans, fixed height and rotation are set only for positive values; Val parses
                ' the stored span value.
                objPdfCell.Colspan = Val(MyCellDataRow("ColSpan"))
            End If
            If MyCellDataRow("RowSpan") > 0 Then
                objPdfCell.Rowspan = Val(MyCellDataRow("RowSpan"))
            End If
            ' CellBorder is stored as the iTextSharp border bitmask and assigned directly.
            objPdfCell.Border = MyCellDataRow("CellBorder")
            If MyCellDataRow("CellHeight") > 0 Then
                objPdfCell.FixedHeight = MyCellDataRow("CellHeight")
            End If
            ' The background comes from a color name resolved through
            ' System.Drawing.Color.FromName.
            objPdfCell.BackgroundColor = New BaseColor(System.Drawing.Color.FromName(MyCellDataRow("CellBgColor")))
            If Not IsDBNull(MyCellDataRow("CellRotation")) AndAlso Val(MyCellDataRow("CellRotation")) > 0 Then
                objPdfCell.Rotation = MyCellDataRow("CellRotation")
            End If
        Catch ex As Exception
            ' The error text is added to whatever objPdfCell holds at that moment, so partly built
            ' content may remain beside it.
            WriteErrorLogFile("StdardTableCell" + vbNewLine + ex.Message)
            objPhrase = New Phrase("Cell Error", GetPdfFonts("Arial, 10, 0", "Black"))
            objParagraph = New Paragraph
            objParagraph.Add(objPhrase)
            objParagraph = ParagraphAlignment(objParagraph, MyCellDataRow("CellAlignment"))
            objPdfCell.AddElement(objParagraph)
        End Try
        Return objPdfCell
    End Function
End Class
