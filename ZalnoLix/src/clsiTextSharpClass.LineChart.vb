' Renders one report graph control as a chart and hands it to iTextSharp as a PNG image for the
' PDF page. Styling comes from the control row, X values from the cell's data table, and the
' series list from a SQLite query over the graph tag configuration, narrowed by the report form's
' TagConfigIds. Each config row becomes one series whose Y axis is primary, secondary or an extra
' axis drawn by CreateYAxis, and safety lines come from GenerateSafetyLine. The method reads
' ReportFormDataTable, ReportDisplayFormat and objdocument, which must be set before it runs. It
' overwrites shared fields such as objChart, xData, strQuery, MyTempDataTable and
' strDateTimeFormat on every call.
Option Explicit On

Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports System.IO
Imports System.Net.Mail
Imports System.Windows.Forms
Imports ZalnoLix.modReportFunctions
Imports ZalnoLix.modGeneralFunctions
Imports ZalnoLix.modDeclaration
Imports System.Data.OleDb
Imports System.Data.SQLite
Imports System.Drawing.Chart
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports ZalnoLix.modStructures
Imports ZalnoLix.modSQLite
Imports System.Drawing.Color
Imports System.Web.UI.DataVisualization.Charting
Imports ZalnoLix.modReportFunctionsNew
Imports ZalnoLix.clsCache
Imports ZalnoLix.clsCalibration
Imports ZalnoLix.modMathFunctions


Partial Public Class clsiTextSharpClass

#Region " Function To Create PDF Charts "
    ''' <summary>
    ''' Builds the chart for one graph control and returns it as a PNG-backed PDF image. It returns
    ''' Nothing when the tag query gives no table or when any step outside the per-series loop
    ''' throws, and it logs the error in that case, so callers must handle Nothing.
    ''' </summary>
    Private Function Graph_Create_Line_Chart(MyControlDataRow As DataRow, MyCellDataRow As DataRow, TableDataTable As DataTable) As Image
        ' One Try spans the whole build so that any failure outside the per-series loop ends in
        ' the Catch at the bottom, which logs it and returns Nothing.
        Try
            objChart = New Windows.Forms.DataVisualization.Charting.Chart()
            ' The area name carries the ControlId, but every later step reaches the area as
            ' ChartAreas(0), so only this single area is ever configured.
            objChart.ChartAreas.Add(New DataVisualization.Charting.ChartArea("ChartArea" + MyControlDataRow("ControlId").ToString()))
            objChart.BorderlineDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
            objChart.Titles.Add(New DataVisualization.Charting.Title(CType(MyControlDataRow("GraphTitle"), String)))

            ' Axis and label numbers pass through objChart_FormatNumber before they are drawn.
            AddHandler objChart.FormatNumber, AddressOf objChart_FormatNumber

            objChart.Legends.Add(New DataVisualization.Charting.Legend("Legend" + MyControlDataRow("ControlId").ToString()))
            ' Legend_Display_Position and Legend_Alignment hold the integer values of the Docking
            ' and StringAlignment enums and are cast straight to them.
            objChart.Legends(0).Docking = CType(CType(MyControlDataRow("Legend_Display_Position"), Integer), DataVisualization.Charting.Docking)
            objChart.Legends(0).Font = GetFonts((CType(MyControlDataRow("LegendFont"), String)), String.Empty)
            objChart.Legends(0).TitleForeColor = ColorTranslator.FromHtml(CType(MyControlDataRow("LegendTextColor"), String))
            objChart.Legends(0).Alignment = CType(CType(MyControlDataRow("Legend_Alignment"), Integer), StringAlignment)
            objChart.Legends(0).BorderWidth = CType(MyControlDataRow("Legend_Border_Width"), Integer)
            objChart.Legends(0).BorderColor = ColorTranslator.FromHtml(CType(MyControlDataRow("Ledgend_Border_Color"), String))

            'Get X Axsis First and last Date Time value and find the date time range
            'Find The X axsis format using date time range 
            dtFirsDateTime = CType(TableDataTable.Rows(0)(0), Date)
            ' Column 0 is taken to be in time order, so the first and last rows give the range. An
            ' empty TableDataTable makes Rows(0) throw, so the method returns Nothing.
            dtLastDateTime = CType(TableDataTable.Rows(TableDataTable.Rows.Count - 1)(0), Date)
            Dim strFormatType As String

            ' A non-empty ControlFormat is a custom format ("C"). Otherwise the automatic format
            ' ("A") is derived from the date range. strFormatType only appears in the log text.
            If (MyControlDataRow("ControlFormat").ToString() & "") <> String.Empty Then
                strDateTimeFormat = MyControlDataRow("ControlFormat").ToString()
                strFormatType = "C"

                ' The check is case-sensitive. "dd/MM/yyyy HH:mm" contains "dd", so it gives
                ' DateTime. "HH:mm:ss" has "mm" only as ":mm", so it gives Time. Only this
                ' custom-format branch assigns GraphChartValueType.
                If strDateTimeFormat.Contains("dd") = True Or (strDateTimeFormat.Contains("mm") = True And strDateTimeFormat.Contains(":mm") = False) Then
                    GraphChartValueType = DataVisualization.Charting.ChartValueType.DateTime
                Else
                    GraphChartValueType = DataVisualization.Charting.ChartValueType.Time
                End If
            Else
                strFormatType = "A"
                strDateTimeFormat = GetGraphXAxsisDateFromat(dtFirsDateTime, dtLastDateTime)
            End If


            ' xData has one slot per table row. Rows whose column 0 is not a date leave their slot
            ' as Nothing, so positions still line up with TableDataTable rows for the binding
            ' below.
            ReDim xData(TableDataTable.Rows.Count - 1)
            For iCounter As Integer = 0 To TableDataTable.Rows.Count - 1
                If IsDate(TableDataTable.Rows(iCounter)(0)) = True Then
                    Try
                        ' If formatting fails, the raw cell value is kept in its slot and the
                        ' failure is logged with the format type and the raw value, so one bad row
                        ' does not stop the chart.
                        xData(iCounter) = modReportFunctions.FormatDateTime(TableDataTable.Rows(iCounter)(0).ToString(), strDateTimeFormat, "DTT")
                    Catch ex As Exception
                        WriteErrorLogFile("Graph_Create_Line_Chart " & strFormatType & ":-" & TableDataTable.Rows(iCounter)(0).ToString() & ex.Message)
                        xData(iCounter) = TableDataTable.Rows(iCounter)(0)
                    End Try
                End If
            Next

            '------------ First Check Active tags -------------------------------------------------

            '-------------- Query Condition --------------------------------
            strQuery = "Select RTCCTG.*,TC.TagId,RTCCTG.Series_Axsis Plot_Axis,TC.TagPath From Reports_Tables_Cells_Controls_Tags_Graph RTCCTG
            Inner Join Tag_Configuration TC on TC.TagConfigId= RTCCTG.TagConfigId
            WHERE ControlTagId =" & MyControlDataRow("ControlTagId")

            ' TagConfigIds is a comma list of pipe-separated entries. Field 2 is matched against
            ' the cell's TableId and field 3 is collected as a GraphTagId. For example,
            ' "7|a|3|12,8|b|3|15" with TableId 3 adds " AND GraphTagId IN (12,15)". An entry with
            ' fewer than four fields throws and ends the method.
            If ReportFormDataTable.Rows(0)("TagConfigIds").ToString() <> String.Empty Then
                strTemp = ReportFormDataTable.Rows(0)("TagConfigIds").ToString().Split(",")
                strTempString = String.Empty
                strTempString1 = String.Empty

                For LoopIndex4 = 0 To strTemp.Length - 1

                    strFormulaArray = strTemp(LoopIndex4).Split("|")

                    ' This compares a string with a DataRow object, so the comparison is
                    ' late-bound.
                    If strFormulaArray(2) = MyCellDataRow("TableId") Then
                        If strTempString <> String.Empty Then
                            strTempString = strTempString & ","
                        End If


                        If strTempString1 <> String.Empty Then
                            strTempString1 = strTempString1 & ","
                        End If

                        strTempString = strTempString & strFormulaArray(0)
                        strTempString1 = strTempString1 & strFormulaArray(3)
                    End If
                Next

                If strTempString1 <> String.Empty Then
                    strQuery = strQuery & " AND GraphTagId IN (" & strTempString1 & ")"
                End If
            End If

            ' Sorting on the axis code puts P before P2, P3, S, S2 and S3. The checks on Rows(0)
            ' below and the extra-axis loop starting at 1 both depend on this order.
            strQuery = strQuery & " ORDER BY Series_Axsis"
            MyTempDataTable = modSQLite.GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)

            ' A Nothing result means no chart at all. An empty table still goes on and produces a
            ' chart with no series.
            If MyTempDataTable Is Nothing Then
                Return Nothing
            End If

            'Check If p axis tags are not available and P2 and P3 present the shift all P2 to P and p3 to p2
            Try
                ' Only the Plot_Axis copy is rewritten, and Series_Axsis keeps the stored code.
                ' With no P rows, P2 moves to P, and P3 moves to P, or to P2 when P2 rows exist.
                ' With rows P and P3 the ElseIf applies and P3 becomes P2. Any error here is
                ' swallowed, so the chart is drawn with the unmapped axes.
                If MyTempDataTable.Select("Series_Axsis='P'").Count = 0 AndAlso (MyTempDataTable.Select("Series_Axsis='P2'").Count > 0 Or MyTempDataTable.Select("Series_Axsis='P3'").Count > 0) Then
                    For iCounter As Integer = 0 To MyTempDataTable.Rows.Count - 1
                        If MyTempDataTable.Rows(iCounter)("Series_Axsis").ToString() = "P2" Then
                            MyTempDataTable.Rows(iCounter)("Plot_Axis") = "P"
                        ElseIf MyTempDataTable.Rows(iCounter)("Series_Axsis").ToString() = "P3" Then
                            If MyTempDataTable.Select("Series_Axsis='P2'").Count = 0 Then
                                MyTempDataTable.Rows(iCounter)("Plot_Axis") = "P"
                            Else
                                MyTempDataTable.Rows(iCounter)("Plot_Axis") = "P2"
                            End If

                        End If
                    Next

                ElseIf MyTempDataTable.Select("Plot_Axis='P2'").Count = 0 AndAlso MyTempDataTable.Select("Plot_Axis='P3'").Count > 0 Then
                    For iCounter As Integer = 0 To MyTempDataTable.Rows.Count - 1
                        If MyTempDataTable.Rows(iCounter)("Plot_Axis").ToString() = "P3" Then
                            MyTempDataTable.Rows(iCounter)("Plot_Axis") = "P2"
                        End If
                    Next
                End If
            Catch ex As Exception
            End Try

            With objChart.ChartAreas(0)
                .AxisX.MajorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.NotSet
                .AxisY2.MajorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.NotSet
                .AxisX.LabelStyle.Format = strDateTimeFormat
                ' X labels and ticks start one interval step in from the axis start.
                .AxisX.IntervalOffset = 1
                .AxisX.LabelStyle.Angle = CType(MyControlDataRow("Axis_X_Label_Angle"), Integer)
                .AxisX.IsStartedFromZero = True

                .AxisX.MajorGrid.Interval = CType(MyControlDataRow("Axis_X_MajorGrid_Interval"), Double)
                .AxisX.MinorGrid.Interval = CType(MyControlDataRow("Axis_X_MinorGrid_Interval"), Double)

                .AxisX.IntervalAutoMode = DataVisualization.Charting.IntervalAutoMode.VariableCount
                ' When there are no P rows, the primary limits come from the P2 or P3 columns,
                ' chosen by Rows(0), which the sort order makes the lowest remaining code. For
                ' rows P2 and S, the Axis_Y_P2 limits apply. Non-numeric limit text throws and
                ' ends the method.
                If MyControlDataRow("Axis_Y_P_Limit_Display") = "1" Then
                    If MyTempDataTable.Select("Series_Axsis='P'").Count = 0 AndAlso (MyTempDataTable.Select("Series_Axsis='P2'").Count > 0 Or MyTempDataTable.Select("Series_Axsis='P3'").Count > 0) Then
                        If MyTempDataTable.Rows(0)("Series_Axsis").ToString() = "P2" Then
                            .AxisY.Maximum = CType(MyControlDataRow("Axis_Y_P2_Upper_Limt").ToString(), Double)
                            .AxisY.Minimum = CType(MyControlDataRow("Axis_Y_P2_Lower_Limt").ToString(), Double)
                        ElseIf MyTempDataTable.Rows(0)("Series_Axsis").ToString() = "P3" Then
                            .AxisY.Maximum = CType(MyControlDataRow("Axis_Y_P3_Upper_Limt").ToString(), Double)
                            .AxisY.Minimum = CType(MyControlDataRow("Axis_Y_P3_Lower_Limt").ToString(), Double)
                        End If
                    Else
                        .AxisY.Maximum = CType(MyControlDataRow("Axis_Y_P_Upper_Limt").ToString(), Double)
                        .AxisY.Minimum = CType(MyControlDataRow("Axis_Y_P_Lower_Limt").ToString(), Double)
                    End If

                End If

                ' The secondary side checks row counts instead of Rows(0), so S2 limits are
                ' preferred over S3 when both exist.
                If MyControlDataRow("Axis_Y_S_Limit_Display") = "1" Then
                    If MyTempDataTable.Select("Series_Axsis='S'").Count = 0 AndAlso (MyTempDataTable.Select("Series_Axsis='S2'").Count > 0 Or MyTempDataTable.Select("Series_Axsis='S3'").Count > 0) Then
                        If MyTempDataTable.Select("Series_Axsis='S2'").Count > 0 Then
                            .AxisY2.Maximum = CType(MyControlDataRow("Axis_Y_S2_Upper_Limt").ToString(), Double)
                            .AxisY2.Minimum = CType(MyControlDataRow("Axis_Y_S2_Lower_Limt").ToString(), Double)
                        ElseIf MyTempDataTable.Select("Series_Axsis='S3'").Count > 0 Then
                            .AxisY2.Maximum = CType(MyControlDataRow("Axis_Y_S3_Upper_Limt").ToString(), Double)
                            .AxisY2.Minimum = CType(MyControlDataRow("Axis_Y_S3_Lower_Limt").ToString(), Double)
                        End If
                    Else
                        .AxisY2.Maximum = CType(MyControlDataRow("Axis_Y_S_Upper_Limt").ToString(), Double)
                        .AxisY2.Minimum = CType(MyControlDataRow("Axis_Y_S_Lower_Limt").ToString(), Double)
                    End If

                End If

                .AxisX.Title = MyControlDataRow("Axis_X_Title").ToString()

                ' Primary and secondary titles follow the same P and S choices as the limits
                ' above.
                If MyTempDataTable.Select("Series_Axsis='P'").Count = 0 AndAlso (MyTempDataTable.Select("Series_Axsis='P2'").Count > 0 Or MyTempDataTable.Select("Series_Axsis='P3'").Count > 0) Then
                    If MyTempDataTable.Rows(0)("Series_Axsis").ToString() = "P2" Then
                        .AxisY.Title = MyControlDataRow("Axis_Y_P2_Title").ToString()
                    ElseIf MyTempDataTable.Rows(0)("Series_Axsis").ToString() = "P3" Then
                        .AxisY.Title = MyControlDataRow("Axis_Y_P3_Title").ToString()
                    End If
                Else
                    .AxisY.Title = MyControlDataRow("Axis_Y_P_Title").ToString()
                End If

                If MyTempDataTable.Select("Series_Axsis='S'").Count = 0 AndAlso (MyTempDataTable.Select("Series_Axsis='S2'").Count > 0 Or MyTempDataTable.Select("Series_Axsis='S3'").Count > 0) Then
                    If MyTempDataTable.Select("Series_Axsis='S2'").Count > 0 Then
                        .AxisY2.Title = MyControlDataRow("Axis_Y_S2_Title").ToString()
                    ElseIf MyTempDataTable.Select("Series_Axsis='S3'").Count > 0 Then
                        .AxisY2.Title = MyControlDataRow("Axis_Y_S3_Title").ToString()
                    End If
                Else
                    .AxisY2.Title = MyControlDataRow("Axis_Y_S_Title").ToString()
                End If

                ' A zero line width hides the major grid on X and on the primary Y axis.
                .AxisX.MajorGrid.LineWidth = 0
                .AxisY.MajorGrid.LineWidth = 0

                .AxisX.LabelStyle.Font = GetFonts((CType(MyControlDataRow("Axis_X_Label_Font"), String)), String.Empty)
                .AxisY.LabelStyle.Font = GetFonts((CType(MyControlDataRow("Axis_Y_P_Label_Font"), String)), String.Empty)
                .AxisY2.LabelStyle.Font = GetFonts((CType(MyControlDataRow("Axis_Y_S_Label_Font"), String)), String.Empty)

                .AxisX.TitleFont = GetFonts((CType(MyControlDataRow("Axis_X_Title_Font"), String)), String.Empty)
                .AxisY.TitleFont = GetFonts((CType(MyControlDataRow("Axis_Y_P_Title_Font"), String)), String.Empty)
                .AxisY2.TitleFont = GetFonts((CType(MyControlDataRow("Axis_Y_S_Title_Font"), String)), String.Empty)

            End With ' objChart.ChartAreas(0)

            ' Each config row adds one series, and the series index is expected to equal the row
            ' index. Both the bindings here and the CreateYAxis call later address series by that
            ' row index.
            For iCounter As Integer = 0 To MyTempDataTable.Rows.Count - 1
                Try
                    objChart.Series.Add(New DataVisualization.Charting.Series(CType(MyTempDataTable.Rows(iCounter)("Series_Title"), String)))

                    ' GraphType "L" draws a one-pixel line and "B" draws bars. Any other value
                    ' keeps the library's default chart type.
                    If MyControlDataRow("GraphType") = "L" Then
                        objChart.Series(iCounter).ChartType = DataVisualization.Charting.SeriesChartType.Line
                        objChart.Series(iCounter).BorderWidth = 1
                    ElseIf MyControlDataRow("GraphType") = "B" Then
                        objChart.Series(iCounter).ChartType = DataVisualization.Charting.SeriesChartType.Bar
                    End If

                    If (MyControlDataRow("Display_Legends") = "1") Then
                        objChart.Series(iCounter).IsVisibleInLegend = True
                        objChart.Series(iCounter).LegendText = CType(MyTempDataTable.Rows(iCounter)("Series_Title"), String)
                    Else
                        objChart.Series(iCounter).IsVisibleInLegend = False
                    End If
                    ' The first letter of the stored code decides the axis, so P2 and P3 series go
                    ' on the primary axis and S2 and S3 go on the secondary axis until CreateYAxis
                    ' moves them. An empty code throws, and that series is only logged and
                    ' skipped.
                    If (MyTempDataTable.Rows(iCounter)("Series_Axsis").ToString().Substring(0, 1) = "P") Then
                        objChart.Series(iCounter).YAxisType = DataVisualization.Charting.AxisType.Primary
                    Else
                        objChart.Series(iCounter).YAxisType = DataVisualization.Charting.AxisType.Secondary
                    End If

                    objChart.Series(iCounter).Color = ColorTranslator.FromHtml(CType(MyTempDataTable.Rows(iCounter)("Series_Color"), String))
                    ' In "P" display mode each series binds its own table from GraphDataTable,
                    ' using column 0 for X and column 1 for Y, rather than the shared cell table.
                    If ReportDisplayFormat = "P" Then
                        'Optimize Tags performance
                        MyDataTable_1 = GraphDataTable(CType(MyTempDataTable.Rows(iCounter)("TagConfigId").ToString(), Int64))

                        objChart.Series(iCounter).Points.DataBindXY(MyDataTable_1.Rows,
                                                                MyDataTable_1.Columns(0).ColumnName, MyDataTable_1.Rows,
                                                                MyDataTable_1.Columns(1).ColumnName)

                        'Optimize Tags performance
                        If iCounter = 0 Then
                            ' Only the first series recomputes the date range and format. With
                            ' iCounter at 0, Rows(iCounter) is the first row of that series' own
                            ' data.
                            dtFirsDateTime = CType(MyDataTable_1.Rows(iCounter)(0), Date)
                            dtLastDateTime = CType(MyDataTable_1.Rows(MyDataTable_1.Rows.Count - 1)(0), Date)
                            strDateTimeFormat = GetGraphXAxsisDateFromat(dtFirsDateTime, dtLastDateTime)
                            objChart.Series(0).XValueType = GraphChartValueType
                        End If

                    Else
                        ' In other modes every series shares the preformatted xData labels. The Y
                        ' column is whichever cell-table column GetDataTableColumnName maps to
                        ' this config row.
                        strColName = modGeneralFunctions.GetDataTableColumnName(MyTempDataTable.Rows(iCounter), TableDataTable, String.Empty, "")
                        objChart.Series(iCounter).XValueType = GraphChartValueType
                        objChart.Series(iCounter).Points.DataBindXY(xData, TableDataTable.Columns(0).ColumnName, TableDataTable.Rows,
                                                            TableDataTable.Columns(strColName).ColumnName)
                    End If

                Catch ex As Exception
                    WriteErrorLogFile("Graph_Create_Line_Chart:-" & ex.Message)
                End Try
            Next

            ' Extra axes are needed whenever a mapped axis is anything other than P or S. The plot
            ' area then moves right to leave room, with more room (13 instead of 9) when a P3 axis
            ' survived the remapping.
            If MyTempDataTable.Select("Plot_Axis <> 'P' AND Plot_Axis <> 'S'").Count > 0 Then
                Dim HScale As Long = 0
                Dim HOffSet As Long = 0
                Dim YAxsispMax As Double = 0.0
                Dim YAxsispMin As Double = 0.0
                Dim YAxsisDisplayLimt As String = "N"
                Dim YAxisUseAxsis As String = String.Empty

                If MyTempDataTable.Select("Plot_Axis='P3'").Count > 0 Then
                    objChart.ChartAreas(0).Position = New DataVisualization.Charting.ElementPosition(13, 25, 120, 70)
                    objChart.ChartAreas(0).InnerPlotPosition = New DataVisualization.Charting.ElementPosition(13, 5, 60, 70)
                Else
                    objChart.ChartAreas(0).Position = New DataVisualization.Charting.ElementPosition(9, 25, 120, 70)
                    objChart.ChartAreas(0).InnerPlotPosition = New DataVisualization.Charting.ElementPosition(9, 5, 60, 70)
                End If

                ' The loop starts at 1 because the sort puts the main-axis row first.
                ' Single-letter codes (P and S) are skipped, and YAxisUseAxsis records each code
                ' already drawn so that every code gets one axis, built from its first series.
                For LoopCounter As Integer = 1 To MyTempDataTable.Rows.Count - 1

                    If MyTempDataTable.Rows(LoopCounter)("Series_Axsis").ToString().Length <= 1 Then
                        Continue For
                    End If

                    If YAxisUseAxsis <> String.Empty Then
                        If YAxisUseAxsis.Contains(MyTempDataTable.Rows(LoopCounter)("Series_Axsis").ToString()) = True Then
                            Continue For
                        End If
                    End If

                    ' The first extra axis gets scale 5 and offset -3, and each later one adds 6
                    ' and moves the offset by -2.5. CType to Long rounds halves to even, so the
                    ' offsets run -3, -6 (from -5.5), -8 (from -8.5), -10.
                    If HScale = 0 Then
                        HScale = 5
                        HOffSet = -3
                        YAxisUseAxsis = MyTempDataTable.Rows(LoopCounter)("Series_Axsis").ToString()
                    Else
                        HScale = HScale + 6
                        HOffSet = CType((HOffSet - 2.5), Long)
                        YAxisUseAxsis = YAxisUseAxsis & "," & MyTempDataTable.Rows(LoopCounter)("Series_Axsis").ToString()
                    End If

                    ' The P limit flag governs every extra axis, including S2 and S3. The limit
                    ' columns are named from the stored code, such as Axis_Y_S2_Upper_Limt. Once
                    ' set to "Y", the flag stays set for the axes that follow.
                    If MyControlDataRow("Axis_Y_P_Limit_Display") = "1" Then
                        YAxsisDisplayLimt = "Y"
                        YAxsispMax = CType(MyControlDataRow("Axis_Y_" & MyTempDataTable.Rows(LoopCounter)("Series_Axsis").ToString() & "_Upper_Limt").ToString(), Double)
                        YAxsispMin = CType(MyControlDataRow("Axis_Y_" & MyTempDataTable.Rows(LoopCounter)("Series_Axsis").ToString() & "_Lower_Limt").ToString(), Double)
                    End If

                    CreateYAxis(objChart, objChart.ChartAreas(0), objChart.Series(LoopCounter), MyControlDataRow("Axis_Y_" & MyTempDataTable.Rows(LoopCounter)("Series_Axsis").ToString() & "_Title").ToString(),
                                    YAxsisDisplayLimt, YAxsispMax, YAxsispMin, HScale, HOffSet)
                Next
            End If

            ' Recalculating here makes AxisY.Maximum and Minimum hold the actual scale, so the
            ' safety-limit comparisons below compare real numbers.
            objChart.ChartAreas(0).RecalculateAxesScale()

            'Upper title
            If (MyControlDataRow("Upper_Safety_Limit_Title") & "") <> String.Empty Then
                ' If the limit lies above the axis, the axis is widened to fit it. For a maximum
                ' of 100 and a limit of 120 the new maximum is 130. Val reads non-numeric text as
                ' 0.
                If (Val(objChart.ChartAreas(0).AxisY.Maximum) < Val(MyControlDataRow("Upper_Safety_Limit"))) Then

                    objChart.ChartAreas(0).AxisY.Maximum = Val(MyControlDataRow("Upper_Safety_Limit")) + 10
                    objChart.Update()
                End If
                GenerateSafetyLine(objChart.ChartAreas(0), CType(MyControlDataRow("Upper_Safety_Limit_Title"), String),
                                       CType(MyControlDataRow("Upper_Safety_Limit"), String))
            End If

            'Lower safety line
            If (MyControlDataRow("Lower_Safety_Limit_Title") & "") <> String.Empty Then
                ' This mirrors the upper case. For a minimum of 0 and a limit of -5 the new
                ' minimum is -15.
                If (Val(objChart.ChartAreas(0).AxisY.Minimum) > Val(MyControlDataRow("Lower_Safety_Limit"))) Then
                    objChart.ChartAreas(0).AxisY.Minimum = Val(MyControlDataRow("Lower_Safety_Limit")) - 10
                    objChart.Update()
                End If
                GenerateSafetyLine(objChart.ChartAreas(0), CType(MyControlDataRow("Lower_Safety_Limit_Title"), String),
                                            CType(MyControlDataRow("Lower_Safety_Limit"), String))
            End If

            objChart.BorderlineColor = Color.White
            ' The width is the page's printable width less 50, scaled by the CellWidth percentage.
            ' For example, (595 - 36 - 36 - 50) × 50/100 = 236.5, which CType rounds to the even
            ' value 236.
            objChart.Width = CType(((objdocument.PageSize.Width - objdocument.LeftMargin - objdocument.RightMargin) - 50) * (MyCellDataRow("CellWidth") / 100), Integer)

            If CType(FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location).FileVersion.ToString().Replace(".", ""), Integer) > 2207 Then
                objChart.Height = CType(MyCellDataRow("CellHeight") - ((MyCellDataRow("CellHeight") * 12) / 100), Integer)
            Else
                objChart.Height = CType(MyCellDataRow("CellHeight"), Integer)
            End If

            Dim oMemoryStream As New MemoryStream()
            ' The chart is rendered to PNG in memory, and iTextSharp builds its Image from those
            ' bytes before the stream and the chart are disposed.
            objChart.SaveImage(oMemoryStream, DataVisualization.Charting.ChartImageFormat.Png)
            Dim myImage As Image = Image.GetInstance(oMemoryStream.GetBuffer())
            oMemoryStream.Dispose()
            ' objChart still refers to this disposed chart until the next call replaces it.
            objChart.Dispose()

            ' At 100 percent, one chart pixel maps to one PDF point.
            myImage.ScalePercent(100.0F)
            Return myImage
        Catch ex As Exception
            WriteErrorLogFile("Graph_Create_Line_Chart:-" & ex.Message)
            Return Nothing
        End Try
    End Function
#End Region


End Class
