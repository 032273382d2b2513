' Renders report elements into iTextSharp objects: column charts drawn with the Windows Forms
' charting control and turned into PNG images, dashed limit lines with labels on a chart area,
' shortened axis labels, and PDF table cells built from control rows. Graph_Create_Bar_Chart reads
' the series definitions from the SQLite configuration database and fills each series either from
' fixed sample rows (preview mode "P") or from columns of the supplied data table. Most methods
' work through class-level fields such as objChart, MyTempDataTable, objPdfCell, objTable and
' dtLastDateTime, so each call overwrites what the previous call left there.
' GetGraphXAxsisDateFromat returns a date format and also sets the GraphIntervalType,
' GraphInterval and GraphChartValueType fields. CreatePDFCell puts the controls of one cell
' straight into the cell, or into a nested one-column table when the cell has several.
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Data.OleDb
Imports AldeBex_Functions
Imports System.Windows.Forms.DataVisualization.Charting
Partial Public Class clsiTextSharpClass

    ''' <summary>
    ''' Handler for the chart's FormatNumber event that rewrites axis label text. The custom X
    ''' format shows an OLE Automation date as hours and minutes. Other labels above 999 are
    ''' shortened and rounded up: 1500 gives Math.Ceiling(1.5) = "2k", 2,500,000 gives "3M", and
    ''' exactly 1,000,000 takes the first branch and gives "1000k".
    ''' </summary>
    Private Sub objChart_FormatNumber(ByVal sender As Object, ByVal e As FormatNumberEventArgs)
        If e.ElementType = ChartElementType.AxisLabels Then
            'Try to convert the chart axis text to desired format
            Select Case e.Format
                ' Only labels whose format string is exactly this name are read as dates; the Exit
                ' Sub keeps them from also going through the number shortening below.
                Case "MyAxisXCustomFormat"
                    e.LocalizedValue = DateTime.FromOADate(e.Value).ToString("HH:mm")
                    Exit Sub
            End Select
        End If
        ' Reached by every axis label that does not use the custom date format.
        If e.ElementType = ChartElementType.AxisLabels Then
            If e.Value > 0 AndAlso e.Value > 999 Then
                If e.Value <= 1000000 Then
                    ' Values from 1000 to 1,000,000 inclusive are shown in thousands with no
                    ' decimals and no grouping, e.g. 12,001 becomes Math.Ceiling(12.001) = "13k".
                    e.LocalizedValue = FormatNumber(Math.Ceiling(e.Value / 1000), 0, , , TriState.False) + "k"
                ElseIf e.Value >= 1000000 Then
                    e.LocalizedValue = FormatNumber(Math.Ceiling(e.Value / 1000000), 0, , , TriState.False) + "M"
                End If
            Else
                ' For values up to 999, a decimal point at index 3 or later means at least three
                ' characters come before it, e.g. 123.45 gives index 3 and is shown as "123"; 12.5
                ' has the point at index 2 and keeps its default text.
                If e.Value.ToString.IndexOf(".") > 2 Then
                    ' CInt rounds half to even, so 124.5 becomes "124" and 123.5 becomes "124".
                    e.LocalizedValue = CStr(CInt(e.Value))
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a column chart for one report control, renders it to PNG and returns it as an
    ''' iTextSharp image sized from the cell row. Failures while finding X values are logged as
    ''' "(0)", failures for Y values as "(1)", and any other exception without a suffix; all of
    ''' these return Nothing.
    ''' </summary>
    Private Function Graph_Create_Bar_Chart(MyControlDataRow As DataRow, MyCellDataRow As DataRow, TableDataTable As DataTable) As iTextSharp.text.Image
        Try
            'Create Chart Object
            objChart = New Chart

            ' The area is named after ControlId; the chart has only this one area, which is why
            ' ChartAreas.Item(0) further down refers to it.
            objChart.ChartAreas.Add(New ChartArea("ChartArea" & MyControlDataRow("ControlId").ToString()))
            objChart.BorderlineDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
            ' The title text comes straight from the GraphTitle column of the control row.
            objChart.Titles.Add(New Title(MyControlDataRow("GraphTitle")))

            'Loop for each Y axsis data series add
            MyTempDataTable = modSQLite.GetSQLiteDataTable("Select * From Reports_Tables_Cells_Controls_Tags_Graph WHERE ControlTagId=" & MyControlDataRow("ControlTagId"),
                                                           strConfigDBName, True, Nothing)
            ' If the series query yields no table the function leaves at once and returns Nothing,
            ' without writing to the error log.
            If MyTempDataTable Is Nothing Then Exit Function
            For I As Integer = 0 To MyTempDataTable.Rows.Count - 1
                objChart.Series.Add(New DataVisualization.Charting.Series(MyTempDataTable.Rows(I)("Series_Title")))

                ' Every series is drawn as vertical columns, whatever its axis.
                objChart.Series.Item(I).ChartType = DataVisualization.Charting.SeriesChartType.Column

                'Add Legends if required
                If MyControlDataRow("Display_Legends") = "1" Then
                    ' The legend entry text is the same Series_Title that named the series.
                    objChart.Series.Item(I).IsVisibleInLegend = True
                    objChart.Series.Item(I).LegendText = MyTempDataTable.Rows(I)("Series_Title")
                Else
                    objChart.Series.Item(I).IsVisibleInLegend = False
                End If

                'Set series primery or secondery axsis
                If MyTempDataTable.Rows(I)("Series_Axsis") = "P" Then
                    ' Any Series_Axsis value other than "P", including an empty one, places the
                    ' series on the secondary Y axis.
                    objChart.Series.Item(I).YAxisType = DataVisualization.Charting.AxisType.Primary
                Else
                    objChart.Series.Item(I).YAxisType = DataVisualization.Charting.AxisType.Secondary
                End If

                ' Series_Color is parsed by ColorTranslator.FromHtml, so it can be an HTML hex
                ' code such as "#FF0000" or a known color name.
                objChart.Series.Item(I).Color = System.Drawing.ColorTranslator.FromHtml(MyTempDataTable.Rows(I)("Series_Color"))

                'create dummy bar data if report is generated in preview mode or selected data
                If ReportDisplayFormat = "P" Then
                    ' In preview mode every series gets the same three sample rows, with column 0
                    ' used as the category labels and column 1 as the values.
                    MyDataTable_1 = GraphBarDataTable(I)
                    xDataString = ColumnToStringArray(MyDataTable_1, 0)
                    yDataString = ColumnToNumberArray(MyDataTable_1, 1)
                    ' The value strings are turned into Doubles one by one through DoubleConverter
                    ' before binding.
                    yData = Array.ConvertAll(Of String, Double)(yDataString, New Converter(Of String, Double)(AddressOf DoubleConverter))
                Else
                    'Get Value Data according to the column name Tag Path
                    ColCollection = TableDataTable.Columns
                    'To Get X Axsis Date Time value
                    Try
                        ' The X column is looked up by the control's TagConfigId as the column
                        ' name; when no such column exists, its TagPath from Tag_Configuration is
                        ' tried instead.
                        intColIndex = ColCollection.IndexOf(MyControlDataRow("TagConfigId").ToString())
                        If intColIndex < 0 Then
                            'If Tag path is not present in the table column, get it from the tag configuration table
                            strQuery = "Select TagPath From Tag_Configuration Where TagConfigId=" & MyControlDataRow("TagConfigId")
                            MyDataTable_2 = modSQLite.GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
                            ' If Tag_Configuration has no row for the id, Rows(0) throws and the
                            ' catch below abandons the whole chart.
                            intColIndex = ColCollection.IndexOf(MyDataTable_2.Rows(0)("TagPath").ToString())
                        End If
                        ' The X labels come from the control row rather than the series row, so
                        ' every series shares the same X column.
                        xDataString = ColumnToStringArray(TableDataTable, intColIndex)
                    Catch ex As Exception
                        ' A failure while finding the X values is written to the error log.
                        ' The chart is then abandoned and Nothing is returned.
                        WriteErrorLogFile("Graph_Create_Bar_Chart(0)" & vbNewLine & ex.Message)
                        Graph_Create_Bar_Chart = Nothing
                        Exit Function
                    End Try
                    'To Get Y Axsis Tag value
                    Try
                        ' The Y column is resolved the same way as X, but from the TagConfigId of
                        ' the current series row.
                        intColIndex = ColCollection.IndexOf(MyTempDataTable.Rows(I)("TagConfigId").ToString())
                        If intColIndex < 0 Then
                            'If Tag path is not present in the table column, get it from the tag configuration table
                            strQuery = "Select TagPath From Tag_Configuration Where TagConfigId=" & MyTempDataTable.Rows(I)("TagConfigId")
                            MyDataTable_2 = modSQLite.GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
                            intColIndex = ColCollection.IndexOf(MyDataTable_2.Rows(0)("TagPath").ToString())
                        End If
                        yDataString = ColumnToNumberArray(TableDataTable, intColIndex)
                        yData = Array.ConvertAll(Of String, Double)(yDataString, New Converter(Of String, Double)(AddressOf DoubleConverter))
                    Catch ex As Exception
                        WriteErrorLogFile("Graph_Create_Bar_Chart(1)" & vbNewLine & ex.Message)
                        Graph_Create_Bar_Chart = Nothing
                        Exit Function
                    End Try
                End If
                ' DataBindXY pairs the X strings and Y values by position, so the Nth value is
                ' plotted against the Nth label.
                objChart.Series.Item(I).Points.DataBindXY(xDataString, yData)
            Next
            'Add Legends if required
            objChart.Legends.Add(New DataVisualization.Charting.Legend("Legend" & MyControlDataRow("ControlId").ToString()))
            ' Item(0) is the legend just added; it is created even when Display_Legends is off, in
            ' which case the series simply hide themselves from it.
            objChart.Legends.Item(0).Docking = DataVisualization.Charting.Docking.Top
            With objChart.ChartAreas.Item(0)
                'X Grid line Style
                .AxisX.MajorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.NotSet
                ' Only the secondary Y axis gets this dash style here; the primary Y grid is
                ' handled by the line width below.
                .AxisY2.MajorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.NotSet
                'X Axsis Label Angle 
                .AxisX.LabelStyle.Angle = -90
                'X Axsis Interval Offset
                .AxisX.IntervalOffset = 0
                ' With this off the X axis does not force zero into its range.
                .AxisX.IsStartedFromZero = False

                'Set Graph Y Axsis Primery zoom level if required
                If MyControlDataRow("Axis_Y_P_Limit_Display") = "1" Then
                    ' The limit strings are converted implicitly to Double; a non-numeric value
                    ' throws and the outer catch returns Nothing. Column names are used as they
                    ' stand.
                    .AxisY.Maximum = MyControlDataRow("Axis_Y_P_Upper_Limt").ToString()
                    .AxisY.Minimum = MyControlDataRow("Axis_Y_P_Lower_Limt").ToString()
                End If

                'Set Graph Y Axsis Secondery zoom level if required
                If MyControlDataRow("Axis_Y_S_Limit_Display") = "1" Then
                    ' The secondary Y range is set only when Axis_Y_S_Limit_Display is "1";
                    ' otherwise the chart picks it.
                    .AxisY2.Maximum = MyControlDataRow("Axis_Y_S_Upper_Limt").ToString()
                    .AxisY2.Minimum = MyControlDataRow("Axis_Y_S_Lower_Limt").ToString()
                End If
                'Add Graph Title Name
                .AxisX.Title = MyControlDataRow("Axis_X_Title").ToString()
                .AxisY.Title = MyControlDataRow("Axis_Y_P_Title").ToString()
                .AxisY2.Title = MyControlDataRow("Axis_Y_S_Title").ToString()

                ' A width of 0 stops the major grid lines of the X and primary Y axes from being
                ' drawn.
                .AxisX.MajorGrid.LineWidth = 0
                .AxisY.MajorGrid.LineWidth = 0
            End With

            ' The outer border stays solid but is drawn white.
            objChart.BorderlineColor = Color.White

            ' Width is the printable page width minus a further 50 points, scaled by CellWidth as
            ' a percentage. Example: page 595, margins 36 and 36, CellWidth 60 gives (595 - 72 -
            ' 50) * 0.6 = 283.8, stored as 284. Height is 80% of CellHeight, so 200 gives 160.
            objChart.Width = (objdocument.PageSize.Width - objdocument.LeftMargin - objdocument.RightMargin - 50) * (MyCellDataRow("CellWidth") / 100)
            objChart.Height = MyCellDataRow("CellHeight") * 0.8

            'Convert image to the stream
            Dim streamChart As New MemoryStream
            ' The chart is rendered at its pixel size into memory; the bytes are read from the
            ' stream before either object is disposed.
            objChart.SaveImage(streamChart, DataVisualization.Charting.ChartImageFormat.Png)
            Dim imgChart As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(streamChart.GetBuffer())
            streamChart.Dispose()
            objChart.Dispose()
            ' Keeps the image at its natural size; the size is decided by the Width and Height set
            ' above.
            imgChart.ScalePercent(100)
            Graph_Create_Bar_Chart = imgChart
        Catch ex As Exception
            WriteErrorLogFile("Graph_Create_Bar_Chart" & vbNewLine & ex.Message)
            Graph_Create_Bar_Chart = Nothing
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Draws a red dashed horizontal line at the given Y value across the given chart area, with
    ''' the title as red text sitting just above it. Both are tied to that area's axes and clipped
    ''' to the area by name. It reads the first point of series 0 in objChart, so that series must
    ''' exist and have at least one point, or First throws.
    ''' </summary>
    Private Sub GenerateSafetyLine(objChartObject As ChartArea, strSafety_Limit_Title As String, strSafety_Limit As String)
        ' Create horizontal line
        Dim hla As New HorizontalLineAnnotation()
        hla.AxisX = objChartObject.AxisX
        hla.AxisY = objChartObject.AxisY
        ' With relative sizing off, the anchor is in axis coordinates, so the limit string is read
        ' as a Y value; IsInfinitive then stretches the line across the whole area.
        hla.IsSizeAlwaysRelative = False
        hla.AnchorY = strSafety_Limit
        hla.IsInfinitive = True
        hla.ClipToChartArea = objChartObject.Name
        hla.LineColor = Color.Red
        hla.LineDashStyle = ChartDashStyle.Dash
        objChart.Annotations.Add(hla)
        ' Add text annotation
        Dim txa As New TextAnnotation()
        txa.AxisX = objChartObject.AxisX
        txa.AxisY = objChartObject.AxisY
        txa.IsSizeAlwaysRelative = True
        txa.AnchorY = strSafety_Limit
        ' The label starts at the X value of the first point, which puts it at the left end of the
        ' plotted data.
        txa.AnchorX = objChart.Series(0).Points.First.XValue
        ' BottomLeft anchoring places the bottom left corner of the text on the line, so the text
        ' sits above it.
        txa.AnchorAlignment = ContentAlignment.BottomLeft
        txa.Text = strSafety_Limit_Title
        txa.ClipToChartArea = objChartObject.Name
        txa.ForeColor = Color.Red
        objChart.Annotations.Add(txa)

    End Sub

    ''' <summary>
    ''' Picks an X axis date format from the span between the two times. The largest non-zero part
    ''' placed by TimeSpanToDateParts wins: years, then months, days, hours, minutes. Examples: 1
    ''' year 3 months gives "yyyy MMMM" by month; 2 days 4 hours gives "dd/MM/yyyy HH:mm" with
    ''' interval 1; 10 days gives interval 5; 40 minutes gives "HH:mm" every 5 minutes.
    ''' </summary>
    Private Function GetGraphXAxsisDateFromat(dtFromDateTime As DateTime, dtToDateTime As DateTime) As String
        'Convert difficence in Date and time to indivisual parts of year,month,days,hours and minuites
        TimeSpanToDateParts(dtFromDateTime, dtToDateTime, intYears, intMonths, intDays, intHours, intMins)
        'Select Graph X Axsis date format 
        If intYears > 0 Then
            ' Exactly one year is labelled by month; two or more years by year.
            If intYears < 2 Then
                GraphIntervalType = DateTimeIntervalType.Months
                GetGraphXAxsisDateFromat = "yyyy MMMM"
            Else
                GraphIntervalType = DateTimeIntervalType.Years
                GetGraphXAxsisDateFromat = "yyyy"
            End If
            GraphChartValueType = ChartValueType.DateTime
            GraphInterval = 1
        ElseIf intMonths > 0 Then
            ' A span of one month (plus any days) is labelled per day with time; longer spans are
            ' labelled by month and day.
            If intMonths = 1 Then
                GraphIntervalType = DateTimeIntervalType.Days
                GetGraphXAxsisDateFromat = "dd/MM/yyyy HH:mm"
            Else
                GraphIntervalType = DateTimeIntervalType.Months
                GetGraphXAxsisDateFromat = "MMMM dd"
            End If
            GraphChartValueType = ChartValueType.DateTime
            GraphInterval = 1
        ElseIf intDays > 0 Then
            If intDays = 1 Then
                ' A single day sets GraphInterval to 0, while 2 to 5 days use 1 and more than 5
                ' days use 5, all with the day as interval type.
                GraphInterval = 0
                GetGraphXAxsisDateFromat = "dd/MM/yyyy HH:mm"
            ElseIf intDays = 2 Then
                GraphInterval = 1
                GetGraphXAxsisDateFromat = "dd/MM/yyyy HH:mm"
            ElseIf intDays <= 5 Then
                GraphInterval = 1
                GetGraphXAxsisDateFromat = "dd/MM/yyyy"
            Else
                GraphInterval = 5
                GetGraphXAxsisDateFromat = "dd/MM/yyyy"
            End If
            GraphIntervalType = DateTimeIntervalType.Days
            GraphChartValueType = ChartValueType.DateTime
        ElseIf intHours > 0 Then
            ' Spans under a day are marked as Time values rather than DateTime, with hourly labels
            ' when at least one hour is covered.
            GraphIntervalType = DateTimeIntervalType.Hours
            GetGraphXAxsisDateFromat = "HH:mm"
            GraphChartValueType = ChartValueType.Time
            GraphInterval = 1
        Else
            GraphIntervalType = DateTimeIntervalType.Minutes
            GetGraphXAxsisDateFromat = "HH:mm"
            GraphChartValueType = ChartValueType.Time
            GraphInterval = 5
        End If
    End Function

    ''' <summary>
    ''' In preview mode returns 51 sample rows (indexes 0 to 50) spaced one minute apart from now.
    ''' TagValue holds the minute of each untranslated time, so a start at 10:58 yields 58, 59, 0, 1
    ''' and so on. The timestamps are passed through TranslateDateTime before being stored.
    ''' </summary>
    Private Function GraphDataTable(TagConfigId As Long) As DataTable
        If ReportDisplayFormat = "P" Then
            GraphDataTable = New DataTable
            GraphDataTable.Columns.Add("LogDateTime", GetType(System.DateTime))
            GraphDataTable.Columns.Add("TagValue", GetType(System.String))
            dtLastDateTime = Now()
            For LoopIndex2 = 0 To 50
                GraphDataTable.Rows.Add()
                GraphDataTable.Rows(GraphDataTable.Rows.Count - 1)("LogDateTime") = AldeBex_Functions.modGeneralFunctions.TranslateDateTime(dtLastDateTime)
                GraphDataTable.Rows(GraphDataTable.Rows.Count - 1)("TagValue") = dtLastDateTime.Minute
                ' dtLastDateTime and LoopIndex2 are not locals, so this loop changes shared state
                ' that other methods may read.
                dtLastDateTime = DateAdd(DateInterval.Minute, 1, dtLastDateTime)
            Next
            GraphDataTable.AcceptChanges()
        End If
        ' Outside preview mode nothing is assigned, so the function returns Nothing.
        Return GraphDataTable
    End Function

    ''' <summary>
    ''' Gives the fixed preview bar data: three categories with their values stored as strings.
    ''' These are turned into numbers later by ColumnToNumberArray and DoubleConverter. Outside
    ''' preview mode it returns Nothing.
    ''' </summary>
    Private Function GraphBarDataTable(TagConfigId As Long) As DataTable
        If ReportDisplayFormat = "P" Then
            GraphBarDataTable = New DataTable
            GraphBarDataTable.Columns.Add("Area", GetType(System.String))
            GraphBarDataTable.Columns.Add("TagValue", GetType(System.String))
            dtLastDateTime = Now()
            For LoopIndex2 = 0 To 2
                GraphBarDataTable.Rows.Add()
                If LoopIndex2 = 0 Then
                    GraphBarDataTable.Rows(GraphBarDataTable.Rows.Count - 1)("Area") = "Compounding"
                    GraphBarDataTable.Rows(GraphBarDataTable.Rows.Count - 1)("TagValue") = "996"
                ElseIf LoopIndex2 = 1 Then
                    GraphBarDataTable.Rows(GraphBarDataTable.Rows.Count - 1)("Area") = "Filling Area"
                    GraphBarDataTable.Rows(GraphBarDataTable.Rows.Count - 1)("TagValue") = "661"
                ElseIf LoopIndex2 = 2 Then
                    GraphBarDataTable.Rows(GraphBarDataTable.Rows.Count - 1)("Area") = "Inspection Area"
                    GraphBarDataTable.Rows(GraphBarDataTable.Rows.Count - 1)("TagValue") = "996"
                End If
            Next
            GraphBarDataTable.AcceptChanges()
        End If
        Return GraphBarDataTable
    End Function

    ''' <summary>
    ''' Builds one PDF table cell from a cell row and the control rows that share its CellId. Logos,
    ''' text and page-number controls are added in row order. Any exception makes it return Nothing
    ''' without logging. Because CopyToDataTable throws on an empty selection, a cell with no
    ''' controls also returns Nothing.
    ''' </summary>
    Private Function CreatePDFCell(MyDataRow As DataRow, clsReports_Tables_Cells_Controls As DataTable,
                                   objWriter As PdfWriter, objTemplate As PdfTemplate) As PdfPCell
        'Create PDF table cell
        Try
            objPdfCell = New PdfPCell
            objTable = Nothing
            Dim objLastPageNumberTable As PdfPTable = Nothing
            'get all the control data of that particular cell
            MyTempDataTable = clsReports_Tables_Cells_Controls.Select("CellId=" & MyDataRow("CellId")).CopyToDataTable
            'if more than one controls are placed in the cell i.e. more than one row is found, then create new table and add all controls to that particular table
            If MyTempDataTable.Rows.Count > 1 Then
                ' Several controls go into a borderless, full-width, one-column table so that each
                ' one sits on its own row, and that table is added to the cell after the loop.
                objTable = New PdfPTable(1)
                objTable.DefaultCell.Border = iTextSharp.text.Rectangle.NO_BORDER
                objTable.WidthPercentage = 100
            End If

            For LoopIndex As Integer = 0 To MyTempDataTable.Rows.Count - 1
                'For controls with more than one row (multiple controls) - create another table and place controls there and at end add that table to objPdfCell cell
                'else for controls with single row (single control) - place the control directly in the objPdfCell

                'Check The control types
                Select Case MyTempDataTable.Rows(LoopIndex)("ControlType")
                    ' The left logo follows the nested table when there is one; it is skipped
                    ' silently if no image was loaded.
                    Case modStructures.Control_Type.LeftLogo
                        If Not imgLogoLeft Is Nothing Then
                            If Not objTable Is Nothing Then
                                objTable.AddCell(imgLogoLeft)
                            Else
                                objPdfCell.AddElement(imgLogoLeft)
                            End If
                        End If
                    ' The right logo is always added straight to the cell, even when a nested
                    ' table exists. Because the table is only added after the loop, the right logo
                    ' then comes before the table in the cell.
                    Case modStructures.Control_Type.RightLogo
                        If Not imgLogoRight Is Nothing Then
                            objPdfCell.AddElement(imgLogoRight)
                        End If
                    Case Else
                        Select Case MyTempDataTable.Rows(LoopIndex)("ControlType")
                            Case modStructures.Control_Type.CompanyName
                                ' The company and application names come from the first row of
                                ' ApplicationSetup_DT, styled with the control's own font and
                                ' color.
                                objPhrase = New Phrase(ApplicationSetup_DT.Rows(0)("CompanyName"),
                                                       GetPdfFonts(MyTempDataTable.Rows(LoopIndex)("ControlFonts"),
                                                                   MyTempDataTable.Rows(LoopIndex)("ControlColor")))
                            Case modStructures.Control_Type.ApplicationName
                                objPhrase = New Phrase(ApplicationSetup_DT.Rows(0)("ApplicationName"),
                                                       GetPdfFonts(MyTempDataTable.Rows(LoopIndex)("ControlFonts"),
                                                                   MyTempDataTable.Rows(LoopIndex)("ControlColor")))
                            Case modStructures.Control_Type.TextLabel
                                objPhrase = New Phrase(MyTempDataTable.Rows(LoopIndex)("ControlText"),
                                                       GetPdfFonts(MyTempDataTable.Rows(LoopIndex)("ControlFonts"),
                                                                   MyTempDataTable.Rows(LoopIndex)("ControlColor")))
                            ' The page number is a borderless two-column row: "Page N of " as
                            ' text, then objTemplate turned into an image and shrunk to fit 15 by
                            ' 15. Whatever is written into that template shows up as the total.
                            ' The font is also kept in PageNumberFonts.
                            Case modStructures.Control_Type.PageNumber
                                PageNumberFonts = GetPdfFonts(MyTempDataTable.Rows(LoopIndex)("ControlFonts"),
                                                                   MyTempDataTable.Rows(LoopIndex)("ControlColor"))
                                objPhrase = New Phrase("Page " + CStr(objWriter.PageNumber) + " of ",
                                                        GetPdfFonts(MyTempDataTable.Rows(LoopIndex)("ControlFonts"),
                                                                   MyTempDataTable.Rows(LoopIndex)("ControlColor")))
                                objLastPageNumberTable = New PdfPTable(2)
                                objLastPageNumberTable.DefaultCell.Border = iTextSharp.text.Rectangle.NO_BORDER
                                objLastPageNumberTable.WidthPercentage = 100
                                'Write Page number
                                objLastPageNumberTable.AddCell(objPhrase)
                                'Write Last Page Number
                                Dim imgPageNumber As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(objTemplate)
                                imgPageNumber.Border = iTextSharp.text.Rectangle.NO_BORDER
                                imgPageNumber.ScaleToFit(15, 15)
                                Dim TempPdfCell As New PdfPCell
                                TempPdfCell.Border = iTextSharp.text.Rectangle.NO_BORDER
                                TempPdfCell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_LEFT
                                TempPdfCell.AddElement(imgPageNumber)
                                objLastPageNumberTable.AddCell(TempPdfCell)
                                ' Stores the writer's current vertical position in
                                ' intPageNumberYPosition.
                                intPageNumberYPosition = objWriter.GetVerticalPosition(False)
                        End Select
                        'Instead of centering each and every control inside the cell, assign the paragraph to new cell and center the new cell
                        'Also No need to set the control height as the in a table the row height is automatically justified with the highest cell
                        If Not objLastPageNumberTable Is Nothing Then
                            ' This branch is taken only for the page number control itself; later
                            ' controls in the same loop use the paragraph path below.
                            objPdfCell.AddElement(objLastPageNumberTable)
                            objLastPageNumberTable = Nothing
                        Else
                            objParagraph = New Paragraph
                            objParagraph.Add(objPhrase)
                            ' The paragraph takes the cell's alignment. In the nested-table case a
                            ' borderless inner cell is aligned the same way, so each control is
                            ' aligned inside its own row.
                            objParagraph = ParagraphAlignment(objParagraph, MyDataRow("CellAlignment"))
                            If Not objTable Is Nothing Then
                                TempPdfCell = New PdfPCell
                                TempPdfCell.AddElement(objParagraph)
                                TempPdfCell = CellAlignment(TempPdfCell, MyDataRow("CellAlignment"))
                                TempPdfCell.Border = iTextSharp.text.Rectangle.NO_BORDER
                                objTable.AddCell(TempPdfCell)
                            Else
                                objPdfCell.AddElement(objParagraph)
                            End If
                        End If
                End Select
            Next
            'If Cell contains more than one control in the table then place the table in cell
            If Not objTable Is Nothing Then objPdfCell.AddElement(objTable)

            ' Alignment is applied to the outer cell after all its content is added.
            objPdfCell = CellAlignment(objPdfCell, MyDataRow("CellAlignment"))

            ' CellBorder is used as the iTextSharp border bit mask, where 0 means no border and 15
            ' means all four sides.
            objPdfCell.Border = MyDataRow("CellBorder")
            If Not objTable Is Nothing Then
                ' With a nested table, the fixed height follows the table's total height.
                ' Otherwise CellHeight is used, and "0" leaves the row to size itself to its
                ' content.
                objPdfCell.FixedHeight = objTable.TotalHeight
            Else
                If Not MyDataRow("CellHeight").ToString = "0" Then
                    objPdfCell.FixedHeight = MyDataRow("CellHeight")
                End If
            End If
            'Assign Background Color of the cell
            objPdfCell.BackgroundColor = New iTextSharp.text.BaseColor(System.Drawing.Color.FromName(MyDataRow("CellBgColor")))
            'Check for the Column and Row Span value if exist then set 
            If MyDataRow("ColSpan") > 0 Then
                ' Spans are set only when greater than zero; Val turns the stored value into a
                ' number.
                objPdfCell.Colspan() = Val(MyDataRow("ColSpan"))
            End If
            If MyDataRow("RowSpan") > 0 Then
                objPdfCell.Rowspan() = Val(MyDataRow("RowSpan"))
            End If
        Catch ex As Exception
            ' The exception is dropped here, so a failure only shows as a Nothing cell for the
            ' caller.
            objPdfCell = Nothing
        End Try
        Return objPdfCell
    End Function

    ''' <summary>
    ''' Applies padding only when the Padding built from the string has a non-zero All value, so a
    ''' zero leaves the cell's padding as it was. The string must then hold four comma-separated
    ''' numbers, taken as left, top, right and bottom in that order.
    ''' </summary>
    Private Function CellPadding(CellPaddingCell As PdfPCell, strCellPadding As String) As PdfPCell
        'Set the Cell Padding
        objPadding = New Windows.Forms.Padding(strCellPadding)
        If objPadding.All <> 0 Then
            CellPaddingCell.PaddingLeft = strCellPadding.ToString.Split(",")(0)
            CellPaddingCell.PaddingTop = strCellPadding.ToString.Split(",")(1)
            CellPaddingCell.PaddingRight = strCellPadding.ToString.Split(",")(2)
            CellPaddingCell.PaddingBottom = strCellPadding.ToString.Split(",")(3)
        End If
        Return CellPaddingCell
    End Function
End Class
