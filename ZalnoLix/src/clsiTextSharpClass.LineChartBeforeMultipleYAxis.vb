' Builds a line or bar chart with a primary and a secondary Y axis for one report cell, and
' returns it as an iTextSharp image for the PDF. Settings come from the control row, X labels from
' the first column of the table data, and the series list from a SQLite query on the graph tag
' configuration, optionally narrowed by the report's TagConfigIds. Each series takes its points
' either from GraphDataTable or from a matching column of the table data. Safety-limit lines are
' then added, and the chart is sized to a share of the printable page width and rendered to PNG.
' The class-level fields objChart, xData, strDateTimeFormat, GraphChartValueType and strQuery are
' overwritten on every call.
Imports System.Data.SQLite
Imports ZalnoLix.clsSysDiagClassnew
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Drawing

Partial Public Class clsiTextSharpClass

#Region "Draw Line Chart"

    ''' <summary>
    ''' Returns Nothing when the series query yields no table or when any step outside the
    ''' per-series loop throws; errors inside a single series are logged and that series is skipped.
    ''' </summary>
    Private Function Graph_Create_Line_Chart_Before_Multiple_YAxis(ByVal MyControlDataRow As DataRow, ByVal MyCellDataRow As DataRow, ByVal TableDataTable As DataTable) As iTextSharp.text.Image
        Try
            objChart = New System.Windows.Forms.DataVisualization.Charting.Chart
            ' The area is named with ControlId, but everything below reaches it through index 0,
            ' the only area added.
            objChart.ChartAreas.Add(New System.Windows.Forms.DataVisualization.Charting.ChartArea("ChartArea" + MyControlDataRow("ControlId").ToString))
            objChart.BorderlineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Solid
            objChart.Titles.Add(New System.Windows.Forms.DataVisualization.Charting.Title(MyControlDataRow("GraphTitle")))
            objChart.Legends.Add(New System.Windows.Forms.DataVisualization.Charting.Legend("Legend" + MyControlDataRow("ControlId").ToString))
            ' The stored integers are cast straight to the chart's Docking and alignment enums, so
            ' the column values must match those enum numbers.
            objChart.Legends(0).Docking = CInt(MyControlDataRow("Legend_Display_Position"))
            objChart.Legends(0).Font = modReportFunctions.GetFonts(MyControlDataRow("LegendFont"), String.Empty)
            objChart.Legends(0).TitleForeColor = System.Drawing.ColorTranslator.FromHtml(MyControlDataRow("LegendTextColor"))
            objChart.Legends(0).Alignment = CInt(MyControlDataRow("Legend_Alignment"))
            objChart.Legends(0).BorderWidth = CInt(MyControlDataRow("Legend_Border_Width"))
            objChart.Legends(0).BorderColor = System.Drawing.ColorTranslator.FromHtml(MyControlDataRow("Ledgend_Border_Color"))
            ' Column 0 of the first and last rows is taken as the time range; an empty table
            ' throws here and the outer handler returns Nothing.
            dtFirsDateTime = TableDataTable.Rows(0).Item(0)
            dtLastDateTime = TableDataTable.Rows(TableDataTable.Rows.Count - 1).Item(0)
            Dim CF As String
            ' CF records whether the X format is automatic ("A") or custom ("C"); later, for the
            ' first bound series, only an automatic format is replaced.
            If MyControlDataRow("ControlFormat").ToString() = String.Empty Then
                CF = "A"
                strDateTimeFormat = GetGraphXAxsisDateFromat(dtFirsDateTime, dtLastDateTime)
            Else
                strDateTimeFormat = (MyControlDataRow("ControlFormat").ToString())
                CF = "C"
                ' A custom format counts as a date when it has "dd", or has "mm" that is not part
                ' of ":mm". For example, "dd/MM/yyyy" gives 8 and "HH:mm" gives 10. The test is
                ' case-sensitive, so "MM" alone does not count.
                If (strDateTimeFormat.Contains("dd") Or (strDateTimeFormat.Contains("mm") And Not strDateTimeFormat.Contains(":mm"))) Then
                    GraphChartValueType = 8 'Date DateType.DATE
                Else
                    GraphChartValueType = 10 'Date and Time DateType.DATE_TIME
                End If
            End If

            ' There is one X slot per table row; a slot whose column 0 is not a date stays
            ' Nothing.
            ReDim xData(TableDataTable.Rows.Count - 1)
            For i = 0 To TableDataTable.Rows.Count - 1
                If IsDate(TableDataTable.Rows(i).Item(0)) Then
                    ' If formatting fails, the raw cell value is kept as the label and the failure
                    ' is logged with the CF mode.
                    Try
                        xData(i) = modReportFunctions.FormatDateTime(TableDataTable.Rows(i).Item(0).ToString, strDateTimeFormat, "DTT")
                    Catch ex As Exception
                        WriteErrorLogFile("Graph_Create_Line_Chart " + CF + ":-" + TableDataTable.Rows(i).Item(0).ToString + ex.Message)
                        xData(i) = TableDataTable.Rows(i).Item(0)
                    End Try
                End If
            Next

            With objChart.ChartAreas(0)
                .AxisX.MajorGrid.LineDashStyle = ChartDashStyle.NotSet
                .AxisY2.MajorGrid.LineDashStyle = ChartDashStyle.NotSet
                .AxisX.LabelStyle.Format = strDateTimeFormat
                .AxisX.IntervalOffset = 1
                .AxisX.LabelStyle.Angle = CInt(MyControlDataRow("Axis_X_Label_Angle"))
                .AxisX.IsStartedFromZero = True
                .AxisX.MajorGrid.Interval = CDbl(MyControlDataRow("Axis_X_MajorGrid_Interval"))
                .AxisX.MinorGrid.Interval = CDbl(MyControlDataRow("Axis_X_MinorGrid_Interval"))
                .AxisX.IntervalAutoMode = IntervalAutoMode.VariableCount
                ' Fixed Y ranges are applied only when the flag is "1"; the string values are
                ' converted implicitly to the Double axis properties.
                If (MyControlDataRow("Axis_Y_P_Limit_Display") = "1") Then
                    .AxisY.Maximum = MyControlDataRow("Axis_Y_P_Upper_Limt").ToString
                    .AxisY.Minimum = MyControlDataRow("Axis_Y_P_Lower_Limt").ToString
                End If
                If (MyControlDataRow("Axis_Y_S_Limit_Display") = "1") Then
                    .AxisY2.Maximum = MyControlDataRow("Axis_Y_S_Upper_Limt").ToString
                    .AxisY2.Minimum = MyControlDataRow("Axis_Y_S_Lower_Limt").ToString
                End If
                .AxisX.Title = MyControlDataRow("Axis_X_Title").ToString
                .AxisY.Title = MyControlDataRow("Axis_Y_P_Title").ToString
                .AxisY2.Title = MyControlDataRow("Axis_Y_S_Title").ToString
                ' A zero line width hides the major grid on X and on the primary Y axis.
                .AxisX.MajorGrid.LineWidth = 0
                .AxisY.MajorGrid.LineWidth = 0
                .AxisX.LabelStyle.Font = modReportFunctions.GetFonts(MyControlDataRow("Axis_X_Label_Font"), String.Empty)
                .AxisY.LabelStyle.Font = modReportFunctions.GetFonts(MyControlDataRow("Axis_Y_P_Label_Font"), String.Empty)
                .AxisY2.LabelStyle.Font = modReportFunctions.GetFonts(MyControlDataRow("Axis_Y_S_Label_Font"), String.Empty)
                .AxisX.TitleFont = modReportFunctions.GetFonts(MyControlDataRow("Axis_X_Title_Font"), String.Empty)
                .AxisY.TitleFont = modReportFunctions.GetFonts(MyControlDataRow("Axis_Y_P_Title_Font"), String.Empty)
                .AxisY2.TitleFont = modReportFunctions.GetFonts(MyControlDataRow("Axis_Y_S_Title_Font"), String.Empty)
            End With
            ' The join adds TagId to each graph tag row, so the column lookup further down can
            ' fall back to it.
            strQuery = "Select RTCCTG.*,TC.TagId From Reports_Tables_Cells_Controls_Tags_Graph RTCCTG
            Inner Join Tag_Configuration TC on TC.TagConfigId= RTCCTG.TagConfigId
            WHERE ControlTagId =" & MyControlDataRow("ControlTagId")
            ' TagConfigIds holds comma-separated entries, each with at least four pipe-separated
            ' fields. Field 2 is matched against the cell's TableId, and field 3 of each match
            ' goes into the GraphTagId filter. For example, "5|a|12|7,6|b|12|9" with TableId 12
            ' appends " AND GraphTagId IN (7,9)".
            If Not ReportFormDataTable.Rows(0).Item("TagConfigIds").ToString = String.Empty Then
                strTemp = ReportFormDataTable.Rows(0).Item("TagConfigIds").ToString.Split(",")
                strTempString = String.Empty : strTempString1 = String.Empty
                For LoopIndex4 = 0 To strTemp.Length - 1
                    strFormulaArray = strTemp(LoopIndex4).Split("|")
                    If strFormulaArray(2) = MyCellDataRow("TableId") Then
                        If strTempString <> String.Empty Then strTempString += ","
                        If strTempString1 <> String.Empty Then strTempString1 += ","
                        strTempString += strFormulaArray(0)
                        strTempString1 += strFormulaArray(3)
                    End If
                Next
                If strTempString1 <> String.Empty Then strQuery += " AND GraphTagId IN (" & strTempString1 & ")"
            End If
            ' A Nothing result abandons the whole chart rather than drawing it without series.
            MyTempDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
            If MyTempDataTable Is Nothing Then Return Nothing
            ' Each query row adds one series in row order, and the series is then addressed by the
            ' same index lindex.
            For lindex = 0 To MyTempDataTable.Rows.Count - 1
                Try
                    objChart.Series.Add(New System.Windows.Forms.DataVisualization.Charting.Series(MyTempDataTable.Rows(lindex).Item("Series_Title")))
                    ' "L" gives a line of width 1 and "B" gives a bar; any other value leaves the
                    ' default chart type.
                    If MyControlDataRow("GraphType") = "L" Then
                        objChart.Series(lindex).ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
                        objChart.Series(lindex).BorderWidth = 1
                    ElseIf MyControlDataRow("GraphType") = "B" Then
                        objChart.Series(lindex).ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Bar
                    End If
                    If MyControlDataRow("Display_Legends") = "1" Then   '' FOr marking the areas we have to use legends , so we hide them too
                        objChart.Series(lindex).IsVisibleInLegend = True
                        objChart.Series(lindex).LegendText = MyTempDataTable.Rows(lindex).Item("Series_Title")
                    Else
                        objChart.Series(lindex).IsVisibleInLegend = False
                    End If
                    ' Only "P" selects the primary Y axis; every other value puts the series on
                    ' the secondary axis.
                    If MyTempDataTable.Rows(lindex).Item("Series_Axsis") = "P" Then
                        objChart.Series(lindex).YAxisType = AxisType.Primary
                    Else
                        objChart.Series(lindex).YAxisType = AxisType.Secondary
                    End If
                    objChart.Series(lindex).Color = System.Drawing.ColorTranslator.FromHtml(MyTempDataTable.Rows(lindex).Item("Series_Color"))

                    ' In display format "P", each series reads its own table from GraphDataTable
                    ' by TagConfigId, with column 0 as X and column 1 as Y.
                    If ReportDisplayFormat = "P" Then
                        MyDataTable_1 = GraphDataTable(MyTempDataTable.Rows(lindex).Item("TagConfigId").ToString)
                        objChart.Series(lindex).Points.DataBindXY(MyDataTable_1.Rows, MyDataTable_1.Columns(0).ColumnName, _
                                                                  MyDataTable_1.Rows, MyDataTable_1.Columns(1).ColumnName)
                        ' The first series also resets the time range and the automatic X label
                        ' format from its own data, since that data can span a different range
                        ' than the cell table.
                        If lindex = 0 Then
                            dtFirsDateTime = MyDataTable_1.Rows(0).Item(0)
                            dtLastDateTime = MyDataTable_1.Rows(MyDataTable_1.Rows.Count - 1).Item(0)
                            strDateTimeFormat = GetGraphXAxsisDateFromat(dtFirsDateTime, dtLastDateTime)
                            If CF = "A" Then objChart.ChartAreas(0).AxisX.LabelStyle.Format = strDateTimeFormat
                            objChart.Series(0).XValueType = GraphChartValueType
                        End If
                    Else
                        ' The column is looked up by four names in turn: "[TagConfigId]", the
                        ' plain TagConfigId, "[TagId]", then the plain TagId. If all four fail,
                        ' the exception reaches the per-series handler.
                        Try
                            strColName = TableDataTable.Columns("[" & MyTempDataTable.Rows(lindex).Item("TagConfigId").ToString & "]").ColumnName
                        Catch ex As Exception
                            Try
                                strColName = TableDataTable.Columns(MyTempDataTable.Rows(lindex).Item("TagConfigId").ToString).ColumnName
                            Catch ex1 As Exception
                                Try
                                    strColName = TableDataTable.Columns("[" & MyTempDataTable.Rows(lindex).Item("TagId").ToString & "]").ColumnName
                                Catch ex3 As Exception
                                    strColName = TableDataTable.Columns(MyTempDataTable.Rows(lindex).Item("TagId").ToString).ColumnName
                                End Try
                            End Try
                        End Try
                        objChart.Series(lindex).XValueType = GraphChartValueType
                        ' X values come from the preformatted xData labels, and Y values come from
                        ' the matched column of the same rows.
                        objChart.Series(lindex).Points.DataBindXY(xData, TableDataTable.Columns(0).ColumnName, _
                                          TableDataTable.Rows, TableDataTable.Columns(strColName).ColumnName)
                    End If
                Catch ex As Exception
                    WriteErrorLogFile("Graph_Create_Line_Chart:-" + ex.Message)
                End Try
            Next
            ' Recalculating first makes AxisY.Maximum and Minimum reflect the bound data before
            ' they are compared with the safety limits.
            objChart.ChartAreas(0).RecalculateAxesScale()
            '********************* UCL LIne
            If (MyControlDataRow("Upper_Safety_Limit_Title") & "") <> String.Empty Then
                ' A line is drawn only when its title is non-empty, because appending "" turns a
                ' DBNull title into an empty string. If the axis does not reach the limit, it is
                ' stretched by 10 beyond it; for example, a maximum of 80 with a limit of 95
                ' becomes 105.
                If Val(objChart.ChartAreas(0).AxisY.Maximum) < Val(MyControlDataRow("Upper_Safety_Limit")) Then
                    objChart.ChartAreas(0).AxisY.Maximum = Val(MyControlDataRow("Upper_Safety_Limit")) + 10
                    objChart.Update()
                End If
                GenerateSafetyLine(objChart.ChartAreas(0), MyControlDataRow("Upper_Safety_Limit_Title"), MyControlDataRow("Upper_Safety_Limit"))
            End If
            ' The lower limit mirrors the upper one: a minimum of 20 with a limit of 15 becomes 5.
            If (MyControlDataRow("Lower_Safety_Limit_Title") & "") <> String.Empty Then
                If Val(objChart.ChartAreas(0).AxisY.Minimum) > Val(MyControlDataRow("Lower_Safety_Limit")) Then
                    objChart.ChartAreas(0).AxisY.Minimum = Val(MyControlDataRow("Lower_Safety_Limit")) - 10
                    objChart.Update()
                End If
                GenerateSafetyLine(objChart.ChartAreas(0), MyControlDataRow("Lower_Safety_Limit_Title"), MyControlDataRow("Lower_Safety_Limit"))
            End If
            objChart.BorderlineColor = System.Drawing.Color.White
            ' The width is the printable width less 50, scaled by CellWidth as a percentage. For
            ' example, page width 595 with margins of 36 each gives 473, and at 50% the width is
            ' 236.5.
            objChart.Width = ((objdocument.PageSize.Width) - (objdocument.LeftMargin) - (objdocument.RightMargin) - 50) * (MyCellDataRow("CellWidth") / 100)
            objChart.Height = (MyCellDataRow("CellHeight"))
            ' The chart is rendered to PNG in memory, and that buffer is loaded as the iTextSharp
            ' image at its natural size.
            Dim s As New System.IO.MemoryStream
            objChart.SaveImage(s, System.Windows.Forms.DataVisualization.Charting.ChartImageFormat.Png)
            Dim g As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(s.GetBuffer)
            g.ScalePercent(100)
            Return g
        Catch ex As Exception
            ' Failures here return Nothing without being written to the error log.
            Return Nothing
        End Try
    End Function


#End Region

End Class 'clsiTextSharpClass
