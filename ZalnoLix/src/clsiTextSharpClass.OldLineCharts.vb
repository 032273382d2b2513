' Builds line or bar chart images for a PDF report from graph settings held in data rows. Each
' method reads the series rows for a control tag from the SQLite config database and adds one
' series per row. It binds X/Y data either from a per-tag table (when ReportDisplayFormat is "P")
' or from a column of the supplied table, then applies axis limits, titles and safety lines. The
' chart is sized from the document page and the cell, saved as PNG in memory and wrapped as an
' iTextSharp image. Both methods write shared state declared outside them (objChart,
' MyTempDataTable, the date range and format variables), so each call leaves its values there.
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports System.Web.Mail
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Management
Imports System.Windows.Forms.DataVisualization.Charting

Imports ZalnoLix.modReportGraphFunctions
Imports ZalnoLix.modSQLite
Imports ZalnoLix.modDeclaration
Imports ZalnoLix.modReportFunctions
Imports AldeBex_Functions.modGeneralFunctions
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html


Imports System.Web

Imports ClosedXML
Imports ClosedXML.Excel


Partial Public Class clsiTextSharpClass

    ''' <summary>
    ''' In the table branch, X values are precomputed once as formatted date strings from the first
    ''' column and reused for every series, while Y values come from each series' tag column.
    ''' </summary>
    Private Function Graph_Create_Line_Chart_bak(ByVal MyControlDataRow As DataRow, ByVal MyCellDataRow As DataRow, ByVal TableDataTable As DataTable) As iTextSharp.text.Image
        Try
            ' The chart object is reused across calls, so the previous one is disposed before it
            ' is replaced.
            If objChart IsNot Nothing Then
                objChart.Dispose()
            End If
            objChart = New System.Windows.Forms.DataVisualization.Charting.Chart()
            ' The area is named after ControlId, but later code reaches it only through
            ' ChartAreas(0).
            objChart.ChartAreas.Add(New ChartArea("ChartArea" & MyControlDataRow("ControlId").ToString()))
            objChart.BorderlineDashStyle = ChartDashStyle.Solid
            objChart.Titles.Add(New Title(CStr(MyControlDataRow("GraphTitle"))))
            Dim strSeriesName As String = String.Empty

            ' Each returned row describes one series: title, axis, colour and the TagConfigId that
            ' selects its data.
            Me.MyTempDataTable = GetSQLiteDataTable("Select * From Reports_Tables_Cells_Controls_Tags_Graph WHERE ControlTagId=" & MyControlDataRow("ControlTagId"), strConfigDBName, True, Nothing)
            If MyTempDataTable Is Nothing Then
                Return Nothing
            End If

            For i As Integer = 0 To MyTempDataTable.Rows.Count - 1
                ' The series is found again by this title, so titles must be unique; adding a
                ' second series with the same name throws, and the outer Catch then returns
                ' Nothing.
                objChart.Series.Add(New Series(CStr(MyTempDataTable.Rows(i)("Series_Title"))))
                strSeriesName = CStr(MyTempDataTable.Rows(i)("Series_Title"))

                ' "L" gives a line one pixel wide and "B" a bar; any other GraphType keeps the
                ' chart's default series type.
                If MyControlDataRow("GraphType") = "L" Then
                    objChart.Series(strSeriesName).ChartType = SeriesChartType.Line
                    objChart.Series(strSeriesName).BorderWidth = 1
                ElseIf MyControlDataRow("GraphType") = "B" Then
                    objChart.Series(strSeriesName).ChartType = SeriesChartType.Bar
                End If

                If MyControlDataRow("Display_Legends") = "1" Then
                    objChart.Series(strSeriesName).IsVisibleInLegend = True
                    objChart.Series(strSeriesName).LegendText = CStr(MyTempDataTable.Rows(i)("Series_Title"))
                Else
                    objChart.Series(strSeriesName).IsVisibleInLegend = False
                End If

                ' Only "P" selects the primary Y axis; every other value, including empty, puts
                ' the series on AxisY2.
                If MyTempDataTable.Rows(i)("Series_Axsis") = "P" Then
                    objChart.Series(strSeriesName).YAxisType = AxisType.Primary
                Else
                    objChart.Series(strSeriesName).YAxisType = AxisType.Secondary
                End If

                ' Series_Color is read as an HTML colour, so "#FF0000" gives red and an unparsable
                ' value throws.
                objChart.Series(strSeriesName).Color = ColorTranslator.FromHtml(CStr(MyTempDataTable.Rows(i)("Series_Color")))

                If ReportDisplayFormat = "P" Then
                    ' In "P" mode each series gets its own table from GraphDataTable, with column
                    ' 0 bound as X and column 1 as Y by column name.
                    MyDataTable_1 = GraphDataTable(CLng(MyTempDataTable.Rows(i)("TagConfigId").ToString()))
                    objChart.Series(strSeriesName).Points.DataBindXY(MyDataTable_1.Rows, MyDataTable_1.Columns(0).ColumnName, MyDataTable_1.Rows, MyDataTable_1.Columns(1).ColumnName)
                    ' Only the first series sets the date range and axis format; with i = 0,
                    ' Rows(i) is the first row.
                    If i = 0 Then
                        dtFirsDateTime = CDate(MyDataTable_1.Rows(i)(0))
                        dtLastDateTime = CDate(MyDataTable_1.Rows(MyDataTable_1.Rows.Count - 1)(0))
                        strDateTimeFormat = GetGraphXAxsisDateFromat(dtFirsDateTime, dtLastDateTime)
                        objChart.Series(0).XValueType = GraphChartValueType
                    End If
                Else
                    ' The tag column is looked up first with brackets (e.g. "[12]") and then as
                    ' plain "12"; if neither exists the second lookup throws into the outer
                    ' handler.
                    Try
                        strColName = TableDataTable.Columns("[" & MyTempDataTable.Rows(i)("TagConfigId").ToString() & "]").ColumnName
                    Catch exColumn As Exception
                        strColName = TableDataTable.Columns(MyTempDataTable.Rows(i)("TagConfigId").ToString()).ColumnName
                    End Try

                    ' The X labels are built from the first series only, and later series reuse
                    ' the same xData array.
                    If i = 0 Then
                        dtFirsDateTime = CDate(TableDataTable.Rows(i)(0))
                        dtLastDateTime = CDate(TableDataTable.Rows(TableDataTable.Rows.Count - 1)(0))
                        ' A non-empty ControlFormat overrides the format derived from the date
                        ' range.
                        If MyControlDataRow("ControlFormat").ToString() <> String.Empty Then
                            strDateTimeFormat = MyControlDataRow("ControlFormat").ToString()
                        Else
                            strDateTimeFormat = GetGraphXAxsisDateFromat(dtFirsDateTime, dtLastDateTime)
                        End If
                        WriteErrorLogFile("Grpah Format:- " & strDateTimeFormat)
                        objChart.Series(0).XValueType = GraphChartValueType

                        ' The array has one slot per table row; rows whose first cell is not a
                        ' date leave their slot as Nothing.
                        xData = New String(TableDataTable.Rows.Count - 1) {}
                        dtFirsDateTime = CDate(TranslateDateTime(Convert.ToDateTime(dtFirsDateTime).ToString(strDateTimeFormat)))
                        dtLastDateTime = CDate(TranslateDateTime(Convert.ToDateTime(dtLastDateTime).ToString(strDateTimeFormat)))

                        For j As Integer = 0 To TableDataTable.Rows.Count - 1
                            If IsDate(TableDataTable.Rows(j)(0)) Then
                                Try
                                    xData(j) = TranslateDateTime(Convert.ToDateTime(TableDataTable.Rows(j)(0)).ToString(strDateTimeFormat))
                                Catch exFormat As Exception
                                    ' If formatting a row fails, the format is recomputed and this
                                    ' value is formatted without TranslateDateTime; the new format
                                    ' stays in effect for later rows and the axis label.
                                    strDateTimeFormat = GetGraphXAxsisDateFromat(dtFirsDateTime, dtLastDateTime)
                                    xData(j) = Convert.ToDateTime(TableDataTable.Rows(j)(0)).ToString(strDateTimeFormat)
                                    WriteErrorLogFile("Formating Date:- " & exFormat.Message)
                                End Try
                            End If
                        Next
                    End If

                    ' The Y column is read by ordinal as strings and converted with
                    ' DoubleConverter, then bound against the shared string X labels.
                    yDataString = ColumnToNumberArray(TableDataTable, TableDataTable.Columns(strColName).Ordinal)
                    yData = Array.ConvertAll(Of String, Double)(yDataString, New Converter(Of String, Double)(AddressOf DoubleConverter))
                    objChart.Series(strSeriesName).Points.DataBindXY(xData, yData)
                End If
            Next

            ' The legend is added after all series and docked above the plot.
            objChart.Legends.Add(New Legend("Legend" & MyControlDataRow("ControlId").ToString()))
            objChart.Legends(0).Docking = Docking.Top

            With objChart.ChartAreas(0)
                .AxisX.MajorGrid.LineDashStyle = ChartDashStyle.NotSet
                .AxisY2.MajorGrid.LineDashStyle = ChartDashStyle.NotSet
                ' The X label format is the one settled while building the first series.
                .AxisX.LabelStyle.Format = strDateTimeFormat
                .AxisX.Interval = GraphInterval
                .AxisX.IntervalType = GraphIntervalType
                .AxisX.IntervalOffset = 1
                .AxisX.LabelStyle.Angle = -90
                .AxisX.IsStartedFromZero = True

                ' Fixed Y limits apply only when the flag is "1"; the stored limits go through
                ' CDbl, so non-numeric text throws.
                If MyControlDataRow("Axis_Y_P_Limit_Display") = "1" Then
                    .AxisY.Maximum = CDbl(MyControlDataRow("Axis_Y_P_Upper_Limt").ToString())
                    .AxisY.Minimum = CDbl(MyControlDataRow("Axis_Y_P_Lower_Limt").ToString())
                End If

                If MyControlDataRow("Axis_Y_S_Limit_Display") = "1" Then
                    .AxisY2.Maximum = CDbl(MyControlDataRow("Axis_Y_S_Upper_Limt").ToString())
                    .AxisY2.Minimum = CDbl(MyControlDataRow("Axis_Y_S_Lower_Limt").ToString())
                End If

                ' With title "Time" and format "HH:mm" the axis reads "Time ( HH:mm)".
                .AxisX.Title = MyControlDataRow("Axis_X_Title").ToString() & " ( " & strDateTimeFormat & ")"
                .AxisY.Title = MyControlDataRow("Axis_Y_P_Title").ToString()
                .AxisY2.Title = MyControlDataRow("Axis_Y_S_Title").ToString()
                .AxisX.MajorGrid.LineWidth = 0
                .AxisY.MajorGrid.LineWidth = 0
                ' In "P" mode the X axis is clamped to the first series' date range, expressed as
                ' OLE automation dates.
                If ReportDisplayFormat = "P" Then
                    .AxisX.Minimum = dtFirsDateTime.ToOADate()
                    .AxisX.Maximum = dtLastDateTime.ToOADate()
                End If
            End With

            ' A safety line is drawn only when its title is non-empty; the limit is passed on as
            ' text.
            If MyControlDataRow("Upper_Safety_Limit_Title") <> String.Empty Then
                GenerateSafetyLine(objChart.ChartAreas(0), CStr(MyControlDataRow("Upper_Safety_Limit_Title")), CStr(MyControlDataRow("Upper_Safety_Limit")))
            End If
            If MyControlDataRow("Lower_Safety_Limit_Title") <> String.Empty Then
                GenerateSafetyLine(objChart.ChartAreas(0), CStr(MyControlDataRow("Lower_Safety_Limit_Title")), CStr(MyControlDataRow("Lower_Safety_Limit")))
            End If

            objChart.BorderlineColor = Color.White
            ' Width is a share of the usable page width less 50: a 595-wide page with 36 margins
            ' gives 473, and CellWidth 50 gives 236.5, which CInt rounds to 236. CellHeight 200
            ' gives a height of 160.
            objChart.Width = CInt((objdocument.PageSize.Width - objdocument.LeftMargin - objdocument.RightMargin - 50) * (MyCellDataRow("CellWidth") / 100))
            objChart.Height = CInt(MyCellDataRow("CellHeight") * 0.8)

            Dim msChart As New MemoryStream()
            ' The chart is rendered as PNG into memory and the buffer handed to iTextSharp, scaled
            ' at 100% so it keeps the size set above.
            objChart.SaveImage(msChart, ChartImageFormat.Png)
            Dim imgChart As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(msChart.GetBuffer())
            imgChart.ScalePercent(100)
            Return imgChart
        Catch ex As Exception
            ' Any failure in building or rendering is logged and the caller gets Nothing instead
            ' of an image.
            WriteErrorLogFile("Graph_Create_Line_Chart: -" & ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Like the function above, but the data is bound directly and X labels are formatted through
    ''' the FormatNumber event. Failures are logged and return Nothing.
    ''' </summary>
    Private Function Graph_Create_Line_Chart_RND(ByVal MyControlDataRow As DataRow, ByVal MyCellDataRow As DataRow, ByVal TableDataTable As DataTable) As iTextSharp.text.Image
        Try
            objChart = New System.Windows.Forms.DataVisualization.Charting.Chart()
            ' The FormatNumber event receives the format string set on the axis labels below, so
            ' the handler decides how X labels appear.
            AddHandler objChart.FormatNumber, AddressOf objChart_FormatNumber
            objChart.ChartAreas.Add(New ChartArea("ChartArea" & MyControlDataRow("ControlId").ToString()))
            objChart.BorderlineDashStyle = ChartDashStyle.Solid
            objChart.Titles.Add(New Title(CStr(MyControlDataRow("GraphTitle"))))

            Me.MyTempDataTable = GetSQLiteDataTable("Select * From Reports_Tables_Cells_Controls_Tags_Graph WHERE ControlTagId=" & MyControlDataRow("ControlTagId"), strConfigDBName, True, Nothing)
            If MyTempDataTable Is Nothing Then
                Return Nothing
            End If

            For i As Integer = 0 To MyTempDataTable.Rows.Count - 1
                objChart.Series.Add(New Series(CStr(MyTempDataTable.Rows(i)("Series_Title"))))

                ' The first series sets the date range from the supplied table in both modes; a
                ' format without "dd" (e.g. "HH:mm") treats X as time of day, otherwise as full
                ' dates.
                If i = 0 Then
                    dtFirsDateTime = CDate(TableDataTable.Rows(0)(0))
                    dtLastDateTime = CDate(TableDataTable.Rows(TableDataTable.Rows.Count - 1)(0))
                    strDateTimeFormat = GetGraphXAxsisDateFromat(dtFirsDateTime, dtLastDateTime)

                    If Not strDateTimeFormat.Contains("dd") Then
                        objChart.Series(0).XValueType = ChartValueType.Time
                        objChart.ChartAreas(0).AxisX.IntervalType = DateTimeIntervalType.Hours
                    Else
                        objChart.Series(0).XValueType = ChartValueType.DateTime
                        objChart.ChartAreas(0).AxisX.IntervalType = DateTimeIntervalType.Days
                    End If

                    ' Indexed X values place points at equal spacing by position, so gaps in the
                    ' timestamps do not widen the plot.
                    objChart.Series(0).IsXValueIndexed = True
                    objChart.ChartAreas(0).AxisX.MinorGrid.Enabled = False
                    objChart.ChartAreas(0).AxisX.MajorGrid.Enabled = True
                    objChart.ChartAreas(0).AxisX.MinorTickMark.Enabled = True
                    ' This text is not a real .NET format; it only reaches objChart_FormatNumber
                    ' through the event.
                    objChart.ChartAreas(0).AxisX.LabelStyle.Format = "MyAxisXCustomFormat"
                    objChart.ChartAreas(0).AxisX.LabelStyle.Interval = 0
                    objChart.ChartAreas(0).AxisX.LabelStyle.IntervalType = DateTimeIntervalType.Hours
                    objChart.ChartAreas(0).AxisX.Interval = 1
                    ' This overwrites the Days/Hours choice made above, so the axis interval type
                    ' ends as Hours in both branches; only XValueType keeps that choice.
                    objChart.ChartAreas(0).AxisX.IntervalType = DateTimeIntervalType.Hours
                    objChart.ChartAreas(0).AxisX.IntervalOffsetType = DateTimeIntervalType.Minutes
                End If

                If MyControlDataRow("GraphType") = "L" Then
                    ' Series are addressed by index i, which matches because each series is added
                    ' in the same loop iteration.
                    objChart.Series(i).ChartType = SeriesChartType.Line
                    objChart.Series(i).BorderWidth = 1
                ElseIf MyControlDataRow("GraphType") = "B" Then
                    objChart.Series(i).ChartType = SeriesChartType.Bar
                End If

                If MyControlDataRow("Display_Legends") = "1" Then
                    objChart.Series(i).IsVisibleInLegend = True
                    objChart.Series(i).LegendText = CStr(MyTempDataTable.Rows(i)("Series_Title"))
                Else
                    objChart.Series(i).IsVisibleInLegend = False
                End If

                If MyTempDataTable.Rows(i)("Series_Axsis") = "P" Then
                    objChart.Series(i).YAxisType = AxisType.Primary
                Else
                    objChart.Series(i).YAxisType = AxisType.Secondary
                End If

                objChart.Series(i).Color = ColorTranslator.FromHtml(CStr(MyTempDataTable.Rows(i)("Series_Color")))

                ' In "P" mode the date range is refreshed from the per-tag table, but
                ' strDateTimeFormat keeps the value derived from the supplied table.
                If ReportDisplayFormat = "P" Then
                    MyDataTable_1 = GraphDataTable(CLng(MyTempDataTable.Rows(i)("TagConfigId").ToString()))
                    objChart.Series(i).Points.DataBindXY(MyDataTable_1.Rows, MyDataTable_1.Columns(0).ColumnName, MyDataTable_1.Rows, MyDataTable_1.Columns(1).ColumnName)
                    If i = 0 Then
                        dtFirsDateTime = CDate(MyDataTable_1.Rows(i)(0))
                        dtLastDateTime = CDate(MyDataTable_1.Rows(MyDataTable_1.Rows.Count - 1)(0))
                    End If
                Else
                    Try
                        strColName = TableDataTable.Columns("[" & MyTempDataTable.Rows(i)("TagConfigId").ToString() & "]").ColumnName
                    Catch exColumn As Exception
                        strColName = TableDataTable.Columns(MyTempDataTable.Rows(i)("TagConfigId").ToString()).ColumnName
                    End Try
                    ' Rows are bound directly: column 0 supplies X and the tag column supplies Y,
                    ' with no string conversion.
                    objChart.Series(i).Points.DataBindXY(TableDataTable.Rows, TableDataTable.Columns(0).ColumnName, TableDataTable.Rows, TableDataTable.Columns(strColName).ColumnName)
                End If
            Next

            objChart.Legends.Add(New Legend("Legend" & MyControlDataRow("ControlId").ToString()))
            objChart.Legends(0).Docking = Docking.Top

            With objChart.ChartAreas(0)
                .AxisX.MajorGrid.LineDashStyle = ChartDashStyle.NotSet
                .AxisY2.MajorGrid.LineDashStyle = ChartDashStyle.NotSet
                .AxisX.LabelStyle.Angle = -90
                .AxisX.IntervalOffset = 0
                ' The X axis does not start at zero, so the range follows the data.
                .AxisX.IsStartedFromZero = False

                If MyControlDataRow("Axis_Y_P_Limit_Display") = "1" Then
                    .AxisY.Maximum = CDbl(MyControlDataRow("Axis_Y_P_Upper_Limt").ToString())
                    .AxisY.Minimum = CDbl(MyControlDataRow("Axis_Y_P_Lower_Limt").ToString())
                End If

                If MyControlDataRow("Axis_Y_S_Limit_Display") = "1" Then
                    .AxisY2.Maximum = CDbl(MyControlDataRow("Axis_Y_S_Upper_Limt").ToString())
                    .AxisY2.Minimum = CDbl(MyControlDataRow("Axis_Y_S_Lower_Limt").ToString())
                End If

                ' The axis title shows the derived format, not the marker text used for the
                ' labels.
                .AxisX.Title = MyControlDataRow("Axis_X_Title").ToString() & " ( " & strDateTimeFormat & ")"
                .AxisY.Title = MyControlDataRow("Axis_Y_P_Title").ToString()
                .AxisY2.Title = MyControlDataRow("Axis_Y_S_Title").ToString()
                .AxisX.MajorGrid.LineWidth = 0
                .AxisY.MajorGrid.LineWidth = 0
            End With

            If MyControlDataRow("Upper_Safety_Limit_Title") <> String.Empty Then
                GenerateSafetyLine(objChart.ChartAreas(0), CStr(MyControlDataRow("Upper_Safety_Limit_Title")), CStr(MyControlDataRow("Upper_Safety_Limit")))
            End If
            If MyControlDataRow("Lower_Safety_Limit_Title") <> String.Empty Then
                GenerateSafetyLine(objChart.ChartAreas(0), CStr(MyControlDataRow("Lower_Safety_Limit_Title")), CStr(MyControlDataRow("Lower_Safety_Limit")))
            End If

            objChart.BorderlineColor = Color.White
            ' Sizing matches the method above: usable page width less 50, times the CellWidth
            ' percentage, and 80% of CellHeight.
            objChart.Width = CInt((objdocument.PageSize.Width - objdocument.LeftMargin - objdocument.RightMargin - 50) * (MyCellDataRow("CellWidth") / 100))
            objChart.Height = CInt(MyCellDataRow("CellHeight") * 0.8)

            Dim msChart As New MemoryStream()
            objChart.SaveImage(msChart, ChartImageFormat.Png)
            Dim imgChart As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(msChart.GetBuffer())
            imgChart.ScalePercent(100)
            Return imgChart
        Catch ex As Exception
            ' Failures are logged under this method's name and Nothing is returned.
            WriteErrorLogFile("Graph_Create_Line_Chart_RND: -" & ex.Message)
            Return Nothing
        End Try
    End Function
End Class
