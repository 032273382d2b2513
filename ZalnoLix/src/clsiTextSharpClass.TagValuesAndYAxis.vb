' Supports report building with helpers that share class-level fields rather than locals. A column
' summary walks from a data cell to row 1 of its column, then to that header cell's control and
' tag settings. It sums that tag's column over the table rows and turns the sum into a logarithmic
' figure. Formula text gets its brace tokens replaced by per-row tag values, and the span helpers
' track how many blank cells earlier row or column spans have used up. The Y-axis routines give a
' chart series its own overlaid area plus a separate, shifted area that shows only its Y axis.
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports System.IO.Ports
Imports System.Management
Imports System.Data
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Math
Imports System.Text.RegularExpressions
Imports AldeBex_Functions.modReportFunctions
Imports ZalnoLix.modStructures
Imports System.Web


Partial Public Class clsiTextSharpClass

    ''' <summary>
    ''' Returns the column's figure as formatted text, or a short error text after logging when a
    ''' lookup fails. It overwrites the shared fields MyDataTable_1, MyDataTable_2, strQuery,
    ''' strColName, intColNo and dblTempValue, so callers must not rely on their earlier contents.
    ''' </summary>
    Private Function GetColMTKValue(ByVal MyCellDataRow As DataRow, ByVal MyControlDataRow As DataRow, ByVal TableDataTable As DataTable) As String
        GetColMTKValue = "DNA"
        If ReportDisplayFormat = "P" Then
            GetColMTKValue = "MTK Value"
        End If

        Try
            ' CopyToDataTable throws when Select matches no rows, so an unknown CellId lands in
            ' the Catch and returns "SC Error" instead of failing on Rows(0) below.
            MyDataTable_1 = clsReports_Tables_Cells.Select("CellId=" & MyCellDataRow("CellId")).CopyToDataTable()
        Catch ex As Exception
            WriteErrorLogFile("SC Error" & vbCrLf & ex.Message)
            GetColMTKValue = "SC Error"
            Exit Function
        End Try

        intColNo = MyDataTable_1.Rows(0)("ColumnNo").ToString()
        Try
            ' Moves to the header cell of the same column (RowNo=1 in the same table), whose
            ' control is the one the tag lookup below is keyed on.
            MyDataTable_2 = clsReports_Tables_Cells.Select("ColumnNo=" & MyDataTable_1.Rows(0)("ColumnNo") & " And RowNo=1 And TableId=" & MyDataTable_1.Rows(0)("TableId")).CopyToDataTable()
        Catch ex As Exception
            WriteErrorLogFile("SC TC Error" & vbCrLf & ex.Message)
            GetColMTKValue = "SC TC Error"
            Exit Function
        End Try

        Try
            MyDataTable_1 = clsReports_Tables_Cells_Controls.Select("CellId=" & MyDataTable_2.Rows(0)("CellId")).CopyToDataTable()
        Catch ex As Exception
            WriteErrorLogFile("SC TCC Error" & vbCrLf & ex.Message)
            GetColMTKValue = "SC TCC Error"
            Exit Function
        End Try

        Try
            strQuery = "ControlId=" & MyDataTable_1.Rows(0)("ControlId")
            ' Unit precedence: with no UnitId, only tags without a unit (NULL or 0) match. A
            ' Sub_UnitId, when present, takes priority over UnitId, and unit-less tags always
            ' remain eligible. Appending "" turns DBNull into empty text, so NULL and blank are
            ' treated alike.
            If ReportFormDataTable.Rows(0)("UnitId") & "" = String.Empty Then
                strQuery = strQuery & " AND (UnitId IS NULL or UnitId=0)"
            ElseIf ReportFormDataTable.Rows(0)("Sub_UnitId") & "" <> String.Empty Then
                strQuery = strQuery & " AND (UnitId='" & ReportFormDataTable.Rows(0)("Sub_UnitId") & "' Or (UnitId IS NULL or UnitId=0)) "
            ElseIf ReportFormDataTable.Rows(0)("UnitId") & "" <> String.Empty Then
                strQuery = strQuery & " AND (UnitId='" & ReportFormDataTable.Rows(0)("UnitId") & "' Or (UnitId IS NULL or UnitId=0)) "
            End If
            ' An empty ProductId adds no product restriction at all, so tags for every product can
            ' match.
            If ReportFormDataTable.Rows(0)("ProductId") & "" <> String.Empty Then
                strQuery = strQuery & " AND ProductId='" & ReportFormDataTable.Rows(0)("ProductId") & "'"
            End If

            ' Only Rows(0) is used later, and rows are sorted by TagConfigId descending. When a
            ' unit-specific tag and a unit-less tag both match, the larger TagConfigId wins, not
            ' necessarily the more specific tag.
            MyDataTable_2 = clsReports_Tables_Cells_Controls_Tags.Select(strQuery, " TagConfigId DESC").CopyToDataTable()
        Catch ex As Exception
            WriteErrorLogFile("SC TC Error" & vbCrLf & ex.Message)
            GetColMTKValue = "SC TC Error"
            Exit Function
        End Try

        strColName = "[" & MyDataTable_2.Rows(0)("TagConfigId").ToString() & "]"
        Try
            dblTempValue = TableDataTable.AsEnumerable.Sum(Function(x) Convert.ToDouble(x(strColName).ToString.Trim)).ToString
        Catch ex As Exception
            Try
                dblTempValue = TableDataTable.AsEnumerable.Sum(Function(x) Convert.ToDouble(x(MyDataTable_2.Rows(0)("TagConfigId").ToString).ToString.Trim)).ToString
            Catch ex1 As Exception
                WriteErrorLogFile("MKT Sum Error" & vbCrLf & ex1.Message)
                GetColMTKValue = "MKT Sum Error"
                Exit Function
            End Try
        End Try

        ' Worked example: a sum of 5 with 10 rows in MyMKTDataTable gives 5/10 = 0.5, -ln 0.5 ≈
        ' 0.6931, 1000/0.6931 ≈ 1442.7, then 1442.7 - 273 ≈ 1169.7. The divisor is the row count
        ' of the shared MyMKTDataTable, not of TableDataTable. A sum of zero or less skips the
        ' logarithm and yields "0".
        If dblTempValue > 0 Then
            dblTempValue = -Math.Log(dblTempValue / (MyMKTDataTable.Rows.Count))
            dblTempValue = 1000 / dblTempValue
            dblTempValue = dblTempValue - 273
            GetColMTKValue = dblTempValue.ToString
        Else
            GetColMTKValue = 0
        End If
        ' ControlFormat gives the decimal places. FormatNumber with GroupDigits set to False
        ' leaves out thousands separators, so 1169.734 with ControlFormat 2 becomes "1169.73"
        ' rather than "1,169.73". With ControlFormat 0, FormatNumber alone rounds to a whole
        ' number.
        If IsNumeric(GetColMTKValue) Then
            If MyDataTable_2.Rows(0)("ControlFormat") > 0 Then
                GetColMTKValue = Math.Round(CDbl(GetColMTKValue), CInt(MyDataTable_2.Rows(0)("ControlFormat")))
            End If
            GetColMTKValue = FormatNumber(GetColMTKValue, CInt(MyDataTable_2.Rows(0)("ControlFormat")), TriState.UseDefault, TriState.UseDefault, TriState.False)
        End If

    End Function

    ''' <summary>
    ''' Always hands strColName back as passed; strReplaceCondtion has no effect on the result.
    ''' </summary>
    Public Function ReplaceCondition(ByVal strReplaceCondtion As String, ByVal strColName As String) As String
        Try
            Return strColName
        Catch ex As Exception
            Return strColName
        End Try
    End Function

    ''' <summary>
    ''' Substitutes every {Tag} token with that tag's value from the row. For example,
    ''' "{QTY}*{RATE}" with QTY 4 and RATE 2.5 gives "4*2.5". The lazy pattern splits "{A}{B}" into
    ''' two tokens, and any exception returns empty text. The loop counter is the class field
    ''' LoopIndex5, so nothing called inside the loop may reuse it.
    ''' </summary>
    Private Function GetFormulaTagValue(ByVal TableDataTableRow As DataRow, ByVal strFormula As String) As String
        GetFormulaTagValue = String.Empty
        Try
            regex = New Regex("\{.*?\}")
            matches = regex.Matches(strFormula)

            ' With no tokens, ReDim to -1 creates empty arrays, the loop never runs and the
            ' formula comes back unchanged.
            ReDim strTagArray(matches.Count - 1)
            ReDim strTagValueArray(matches.Count - 1)

            For Me.LoopIndex5 = 0 To matches.Count - 1
                'Tag format is always {Tag}, Example: {BATCHNO}
                strTagArray(LoopIndex5) = matches.Item(LoopIndex5).Value
                strTagValueArray(LoopIndex5) = GetTagValue(TableDataTableRow, strTagArray(LoopIndex5).Replace("{", String.Empty).Replace("}", String.Empty))
                ' Replace substitutes every occurrence, so a token repeated in the formula is
                ' filled in on its first match and its later matches find nothing left to replace.
                strFormula = strFormula.Replace(strTagArray(LoopIndex5), strTagValueArray(LoopIndex5))
            Next
            GetFormulaTagValue = strFormula
        Catch ex As Exception
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Resolves one tag name to text for a row; BATCHDURATION, compared trimmed and
    ''' case-insensitively, is read from the report form's first row instead of the table row. The
    ''' result also stays in the shared field strLabelText.
    ''' </summary>
    Private Function GetTagValue(ByVal TableDataTableRow As DataRow, ByVal intTagId As String) As String
        GetTagValue = String.Empty
        Try
            Try
                If intTagId.ToString().Trim().ToUpper() = "BATCHDURATION" Then
                    strLabelText = ReportFormDataTable.Rows(0)("BatchDuration").ToString()
                Else
                    ' Tries the bracketed column name first; if that throws, the bare name is
                    ' tried with "" appended to turn DBNull into empty text. If both fail, the
                    ' error is logged and a single space is returned rather than empty text.
                    strLabelText = TableDataTableRow("[" & intTagId & "]")
                End If
            Catch ex As Exception
                Try
                    strLabelText = TableDataTableRow(intTagId) & ""
                Catch ex1 As Exception
                    WriteErrorLogFile("Tag Error:- " & ex1.Message)
                    strLabelText = " "
                End Try
            End Try
            GetTagValue = strLabelText
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Builds a fresh tracking table for spanning cells, discarding any earlier entries; this must
    ''' run before RowSpanColSpan_Add_Rows and the skip checks.
    ''' </summary>
    Private Sub RowSpanColSpan_Create_DT()
        MyRowColSpanDataTable = New DataTable
        MyRowColSpanDataTable.Columns.Add("Id", GetType(Int16))
        MyRowColSpanDataTable.Columns.Add("TableId", GetType(Integer))
        MyRowColSpanDataTable.Columns.Add("RowNo", GetType(Int16))
        MyRowColSpanDataTable.Columns.Add("ColumnNo", GetType(Int16))
        MyRowColSpanDataTable.Columns.Add("RowSpan", GetType(Int16))
        MyRowColSpanDataTable.Columns.Add("ColSpan", GetType(Int16))
        MyRowColSpanDataTable.Columns.Add("RowSpanCount", GetType(Int16))
        MyRowColSpanDataTable.Columns.Add("ColSpanCount", GetType(Int16))
    End Sub

    ''' <summary>
    ''' Id is set to the row's zero-based index, and the skip checks address Rows(Id) directly, so
    ''' rows may only be appended, never removed or reordered. Both counters start at 1, counting
    ''' the spanning cell itself.
    ''' </summary>
    Private Sub RowSpanColSpan_Add_Rows(ByVal MyTempDataRow As DataRow)
        MyRowColSpanDataTable.Rows.Add()
        MyRowColSpanDataTable.Rows(MyRowColSpanDataTable.Rows.Count - 1)("Id") = MyRowColSpanDataTable.Rows.Count - 1
        MyRowColSpanDataTable.Rows(MyRowColSpanDataTable.Rows.Count - 1)("TableId") = MyTempDataRow("TableId")
        MyRowColSpanDataTable.Rows(MyRowColSpanDataTable.Rows.Count - 1)("RowSpan") = MyTempDataRow("RowSpan")
        MyRowColSpanDataTable.Rows(MyRowColSpanDataTable.Rows.Count - 1)("ColSpan") = MyTempDataRow("ColSpan")
        MyRowColSpanDataTable.Rows(MyRowColSpanDataTable.Rows.Count - 1)("RowNo") = MyTempDataRow("RowNo")
        MyRowColSpanDataTable.Rows(MyRowColSpanDataTable.Rows.Count - 1)("ColumnNo") = MyTempDataRow("ColumnNo")
        MyRowColSpanDataTable.Rows(MyRowColSpanDataTable.Rows.Count - 1)("RowSpanCount") = 1
        MyRowColSpanDataTable.Rows(MyRowColSpanDataTable.Rows.Count - 1)("ColSpanCount") = 1
        MyRowColSpanDataTable.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Returns True when a blank cell is covered by a row span from above, and uses up one row of
    ''' that span. Only the nearest spanning entry above in the same column is checked. Example:
    ''' with RowSpan 3 at row 2, blank rows 3 and 4 raise the count to 2 and 3 and are skipped,
    ''' while row 5 fails 3 &lt; 3 and is drawn. With no span above, CopyToDataTable throws, the
    ''' error is swallowed and False is returned.
    ''' </summary>
    Private Function RowSpan_SkipCell(ByVal MyTempDataRow As DataRow, ByVal MyControlDataRow As DataRow)
        RowSpan_SkipCell = False
        Try
            strQuery = "ColumnNo=" & MyTempDataRow("ColumnNo") & " And RowNo < " & MyTempDataRow("RowNo") & " AND TableId=" & MyTempDataRow("TableId") & " And RowSpan > 0 "
            MyTempRowColDataTable = MyRowColSpanDataTable.Select(strQuery, "RowNo Desc").CopyToDataTable()
            If MyTempRowColDataTable.Rows(0)("RowSpanCount") < MyTempRowColDataTable.Rows(0)("RowSpan") And MyControlDataRow("ControlType") = Control_Type.BlankCell Then
                MyRowColSpanDataTable.Rows(MyTempRowColDataTable.Rows(0)("Id"))("RowSpanCount") = MyTempRowColDataTable.Rows(0)("RowSpanCount") + 1
                MyRowColSpanDataTable.AcceptChanges()
                RowSpan_SkipCell = True
            End If
        Catch ex As Exception
        End Try
        If MyTempRowColDataTable IsNot Nothing Then MyTempRowColDataTable.Dispose()
    End Function

    ''' <summary>
    ''' The column counterpart of RowSpan_SkipCell. It checks the nearest spanning entry to the left
    ''' in the same row and uses up one column of its ColSpan.
    ''' </summary>
    Private Function ColSpan_SkipCell(ByVal MyTempDataRow As DataRow, ByVal MyControlDataRow As DataRow)
        ColSpan_SkipCell = False
        Try
            strQuery = "RowNo=" & MyTempDataRow("RowNo") & " And ColumnNo < " & MyTempDataRow("ColumnNo") & " AND TableId=" & MyTempDataRow("TableId") & " And ColSpan > 0 "
            MyTempRowColDataTable = MyRowColSpanDataTable.Select(strQuery, "ColumnNo Desc").CopyToDataTable()
            If MyTempRowColDataTable.Rows(0)("ColSpanCount") < MyTempRowColDataTable.Rows(0)("ColSpan") And MyControlDataRow("ControlType") = Control_Type.BlankCell Then
                MyRowColSpanDataTable.Rows(MyTempRowColDataTable.Rows(0)("Id"))("ColSpanCount") = MyTempRowColDataTable.Rows(0)("ColSpanCount") + 1
                MyRowColSpanDataTable.AcceptChanges()
                ColSpan_SkipCell = True
            End If
        Catch ex As Exception
        End Try
        If MyTempRowColDataTable IsNot Nothing Then MyTempRowColDataTable.Dispose()
    End Function

    ''' <summary>
    ''' Unlike CreateYAxis, this applies the limits only to the axis area; the overlay area keeps
    ''' automatic scaling and copies IsStartedFromZero from area.
    ''' </summary>
    Public Sub CreateYAxis_OLD(ByVal chart As Chart, _
                           ByVal area As ChartArea, _
                           ByVal series As Series, _
                           ByVal strTitle As String, _
                           ByVal strDisplayLimit As String, _
                           ByVal dblUpperLimit As Double, _
                           ByVal dblLowerLimit As Double, _
                           ByVal axisOffset As Single, _
                           ByVal labelsSize As Single)
        Dim serie As Series
        ' The overlay area sits exactly over area, with its grid, ticks and labels hidden, so the
        ' series is drawn in the same place but on its own scale. Its name comes from the series
        ' name, and Chart rejects a second area with an existing name, so each series can be
        ' passed only once.
        Dim newArea As ChartArea = chart.ChartAreas.Add("ChartArea_" & series.Name)
        newArea.BackColor = Color.Transparent
        newArea.BorderColor = Color.Transparent
        newArea.Position.FromRectangleF(area.Position.ToRectangleF())
        newArea.InnerPlotPosition.FromRectangleF(area.InnerPlotPosition.ToRectangleF())
        newArea.AxisX.MajorGrid.Enabled = False
        newArea.AxisX.MajorTickMark.Enabled = False
        newArea.AxisX.LabelStyle.Enabled = False
        newArea.AxisY.MajorGrid.Enabled = False
        newArea.AxisY.MajorTickMark.Enabled = False
        newArea.AxisY.LabelStyle.Enabled = False
        newArea.AxisY.IsStartedFromZero = area.AxisY.IsStartedFromZero

        series.ChartArea = newArea.Name

        ' This is named after series.ChartArea after the reassignment above, so it becomes
        ' "AxisY_ChartArea_" plus the series name, and it copies the overlay's position.
        Dim newAreaYAxis As ChartArea = chart.ChartAreas.Add("AxisY_" & series.ChartArea)
        newAreaYAxis.BackColor = Color.Transparent
        newAreaYAxis.BorderColor = Color.Transparent
        newAreaYAxis.Position.FromRectangleF(chart.ChartAreas(series.ChartArea).Position.ToRectangleF())
        newAreaYAxis.InnerPlotPosition.FromRectangleF(chart.ChartAreas(series.ChartArea).InnerPlotPosition.ToRectangleF())

        ' A transparent copy of the points gives the axis area the same data, so its automatic
        ' scale matches the overlay. Only XValue and the first Y value are copied, and the copy is
        ' hidden from the legend.
        serie = chart.Series.Add(series.Name & "_Copy")
        serie.ChartType = series.ChartType
        For Each dp As DataPoint In series.Points
            serie.Points.AddXY(dp.XValue, dp.YValues(0))
        Next

        serie.IsVisibleInLegend = False
        serie.Color = Color.Transparent
        serie.BorderColor = Color.Transparent
        serie.ChartArea = newAreaYAxis.Name

        ' Hides the X axis and the gridlines so that only this area's Y axis line, ticks, labels
        ' and title remain visible.
        newAreaYAxis.AxisX.LineWidth = 0
        newAreaYAxis.AxisX.MajorGrid.Enabled = False
        newAreaYAxis.AxisX.MajorTickMark.Enabled = False
        newAreaYAxis.AxisX.LabelStyle.Enabled = False
        newAreaYAxis.AxisY.MajorGrid.Enabled = False

        newAreaYAxis.AxisY.IsStartedFromZero = area.AxisY.IsStartedFromZero
        newAreaYAxis.AxisY.LabelStyle.Font = area.AxisY.LabelStyle.Font
        newAreaYAxis.AxisY.Title = strTitle


        If strDisplayLimit = "Y" Then
            newAreaYAxis.AxisY.Maximum = dblUpperLimit
            newAreaYAxis.AxisY.Minimum = dblLowerLimit
        End If

        ' Position is in percent of the chart and InnerPlotPosition in percent of the area. Moving
        ' the area left by axisOffset and its plot right by labelsSize places this axis beside the
        ' main plot, e.g. area X 15 → 5 and plot X 10 → 18.
        newAreaYAxis.Position.X -= axisOffset
        newAreaYAxis.InnerPlotPosition.X += labelsSize
    End Sub

    ''' <summary>
    ''' Works like CreateYAxis_OLD but applies the limits to both new areas, turns off zero-start
    ''' when limits are given, recalculates the axis scales and copies the title font.
    ''' </summary>
    Public Sub CreateYAxis(ByVal chart As Chart, _
                           ByVal area As ChartArea, _
                           ByVal series As Series, _
                           ByVal strTitle As String, _
                           ByVal strDisplayLimit As String, _
                           ByVal dblUpperLimit As Double, _
                           ByVal dblLowerLimit As Double, _
                           ByVal axisOffset As Single, _
                           ByVal labelsSize As Single)
        Dim serie As Series
        Dim newArea As ChartArea = chart.ChartAreas.Add("ChartArea_" & series.Name)
        newArea.BackColor = Color.Transparent
        newArea.BorderColor = Color.Transparent
        newArea.Position.FromRectangleF(area.Position.ToRectangleF())
        newArea.InnerPlotPosition.FromRectangleF(area.InnerPlotPosition.ToRectangleF())
        newArea.AxisX.MajorGrid.Enabled = False
        newArea.AxisX.MajorTickMark.Enabled = False
        newArea.AxisX.LabelStyle.Enabled = False
        newArea.AxisY.MajorGrid.Enabled = False
        newArea.AxisY.MajorTickMark.Enabled = False
        newArea.AxisY.LabelStyle.Enabled = False

        ' The limits go on the overlay too, so the drawn series uses the same range its separate
        ' axis shows. RecalculateAxesScale recomputes the scale from the new settings at once.
        If strDisplayLimit = "Y" Then
            newArea.AxisY.Maximum = dblUpperLimit
            newArea.AxisY.Minimum = dblLowerLimit
            newArea.AxisY.IsStartedFromZero = False
            newArea.RecalculateAxesScale()
        Else
            newArea.AxisY.IsStartedFromZero = area.AxisY.IsStartedFromZero
        End If

        series.ChartArea = newArea.Name

        Dim newAreaYAxis As ChartArea = chart.ChartAreas.Add("AxisY_" & series.ChartArea)
        newAreaYAxis.BackColor = Color.Transparent
        newAreaYAxis.BorderColor = Color.Transparent
        newAreaYAxis.Position.FromRectangleF(chart.ChartAreas(series.ChartArea).Position.ToRectangleF())
        newAreaYAxis.InnerPlotPosition.FromRectangleF(chart.ChartAreas(series.ChartArea).InnerPlotPosition.ToRectangleF())

        serie = chart.Series.Add(series.Name & "_Copy")
        serie.ChartType = series.ChartType
        For Each dp As DataPoint In series.Points
            serie.Points.AddXY(dp.XValue, dp.YValues(0))
        Next

        serie.IsVisibleInLegend = False
        serie.Color = Color.Transparent
        serie.BorderColor = Color.Transparent
        serie.ChartArea = newAreaYAxis.Name

        newAreaYAxis.AxisX.LineWidth = 0
        newAreaYAxis.AxisX.MajorGrid.Enabled = False
        newAreaYAxis.AxisX.MajorTickMark.Enabled = False
        newAreaYAxis.AxisX.LabelStyle.Enabled = False
        newAreaYAxis.AxisY.MajorGrid.Enabled = False

        newAreaYAxis.AxisY.LabelStyle.Font = area.AxisY.LabelStyle.Font
        newAreaYAxis.AxisY.Title = strTitle
        newAreaYAxis.AxisY.TitleFont = area.AxisY.TitleFont


        ' The same limits go on the axis area so that its labels match the overlay's scale;
        ' without limits, both areas take zero-start from area.
        If strDisplayLimit = "Y" Then
            newAreaYAxis.AxisY.Maximum = dblUpperLimit
            newAreaYAxis.AxisY.Minimum = dblLowerLimit
            newAreaYAxis.AxisY.IsStartedFromZero = False
            newAreaYAxis.RecalculateAxesScale()
        Else
            newAreaYAxis.AxisY.IsStartedFromZero = area.AxisY.IsStartedFromZero
        End If

        ' Same shift as in CreateYAxis_OLD: the axis area moves left by axisOffset and its plot
        ' moves right by labelsSize.
        newAreaYAxis.Position.X -= axisOffset
        newAreaYAxis.InnerPlotPosition.X += labelsSize
    End Sub

End Class
