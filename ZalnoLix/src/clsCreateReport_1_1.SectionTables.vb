' Renders the tables of one report section into the PDF held in pdfDoc. ReportSectionTables walks
' the class-level MyReports_Tables list and drops tables through a chain of skip filters. It loads
' each remaining table's data and formula tables, reshapes them with custom business logic and
' change-value filtering, and hands them to clsiTextSharpClass for drawing. HorizontalTable
' narrows MyReports_Tables to a chosen set of tables and builds a PdfPTable with one column per
' table. It then calls ReportSectionTables, which fills that container and adds it to the document
' once at the end. MyReports_Tables, MyTableDataTable, MyFormulaDataTable, drSkipTable and
' strTempString are shared fields that each step overwrites in turn.
Imports TorreNia.TorreNia
Imports System.ComponentModel
Imports System.Data.[Default]
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Math
Imports IHCPTImports
Imports IHU_IMS_Functions
Imports IHUAPI_Class
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports Newtonsoft.Json
Imports Opc.Ua
Imports Opc.Ua.Client
Imports Opc.Ua.Configuration
Imports OpcNet
Imports Peltetra.User_Functions.Data_Auditing_Functions
Imports AldeBex_Functions
Imports AldeBex_Functions.modGeneralFunctions
Imports ZalleBex

Partial Public Class clsCreateReport_1_1

    'EL_21


    Private Sub ReportSectionTables(ReportId As Integer, PdfWriter As PdfWriter, objHorizontalTable As PdfPTable)

        ' Iterates whatever MyReports_Tables holds when called, so HorizontalTable can restrict
        ' the loop by replacing that list first. Any filter below can end an iteration early with
        ' Continue For.
        For indexLoop1 As Integer = 0 To MyReports_Tables.Rows.Count - 1
            ' The section label is refreshed before each progress update so the display names the
            ' section being processed.
            strProgressSection = "PROCESSING DATA FOR:  - " & strReportSection
            UpdateProgressBar(-1, 100, objBackGroundWorker)
            Try
                'Skip merged tables
                drSkipTable = MyReports_Tables.[Select]("CustomFunction='ActuateControl_Norsabex_AC002_1076_MERGETABLE'").FirstOrDefault
                ' Only the first merge row is used, and the 1080 merge row is looked up only when
                ' no 1076 merge row exists. Membership is a whole-number match in the parameter
                ' text, whatever separates the ids. Any error here is swallowed and the table is then
                ' processed normally.
                If drSkipTable IsNot Nothing Then
                    ' The lookarounds stop a digit from sitting on either side of the id. For
                    ' TableId 12, "12,15" and "5;12" match, but "112" and "120" do not.
                    If System.Text.RegularExpressions.Regex.IsMatch(drSkipTable.Item("CustomFunction_Parameter").ToString, "(?<!\d)" & MyReports_Tables.Rows(indexLoop1).Item("TableId").ToString & "(?!\d)") Then
                        Continue For
                    End If
                Else
                    drSkipTable = MyReports_Tables.[Select]("CustomFunction='ActuateControl_Norsabex_AC002_1080_MERGETABLE'").FirstOrDefault
                    If drSkipTable IsNot Nothing Then
                        If System.Text.RegularExpressions.Regex.IsMatch(drSkipTable.Item("CustomFunction_Parameter").ToString, "(?<!\d)" & MyReports_Tables.Rows(indexLoop1).Item("TableId").ToString & "(?!\d)") Then
                            Continue For
                        End If
                    End If
                End If
            Catch

            End Try

            Try
                ' For graph tables the parameter is read as "table,column,text". The graph is
                ' skipped only when the named source table has rows and none of them has that text
                ' in that column.
                If MyReports_Tables.Rows(indexLoop1).Item("CustomFunction").ToString() = "ActuateControl_Norsabex_AC002_1076_GRAPH" _
                   Or MyReports_Tables.Rows(indexLoop1).Item("CustomFunction").ToString() = "ActuateControl_Norsabex_AC002_1080_GRAPH" Then
                    If MyReports_Tables.Rows(indexLoop1).Item("CustomFunction_Parameter").ToString() <> String.Empty Then
                        If MyTemp1DataTable IsNot Nothing Then MyTemp1DataTable = Nothing
                        ' drSkipTable is reused here as a scratch row, so it is cleared first and
                        ' the merge lookup above cannot be mistaken for a match.
                        If drSkipTable IsNot Nothing Then drSkipTable = Nothing
                        ' DataTableCollection returns Nothing for an unknown name, so .Copy then
                        ' throws and the catch keeps the graph. Copy lets the Select below work
                        ' without touching the source dataset.
                        MyTemp1DataTable = MySourceDataSet.Tables(MyReports_Tables.Rows(indexLoop1).Item("CustomFunction_Parameter").ToString.Split(",")(0)).Copy
                        If MyTemp1DataTable IsNot Nothing Then
                            If MyTemp1DataTable.Rows.Count > 0 Then
                                ' The % wildcards make LIKE a substring test. A parameter
                                ' "Batch,Phase,Dry" keeps the graph only if some row's Phase
                                ' contains "Dry". With fewer than three comma parts, the index
                                ' throws and the graph is kept.
                                drSkipTable = MyTemp1DataTable.Select(MyReports_Tables.Rows(indexLoop1).Item("CustomFunction_Parameter").ToString.Split(",")(1) & " LIKE " & "'%" & MyReports_Tables.Rows(indexLoop1).Item("CustomFunction_Parameter").ToString.Split(",")(2).ToString & "%'").FirstOrDefault
                                If drSkipTable Is Nothing Then
                                    Continue For
                                End If
                            End If
                        End If
                    End If
                End If
            Catch

            End Try


            '***PHARMNXT_BIOTECH
            Try
                ' The source table name is read from the first PHARMNXT_SKIPTABLE row. If no row
                ' matches the BatchNo, CopyToDataTable throws on the empty result.
                ' The catch then leaves the table in the report.
                If (MyReports_Tables.[Select]("CustomFunction='PHARMNXT_SKIPTABLE'").Count > 0) Then
                    If MyTemp1DataTable IsNot Nothing Then MyTemp1DataTable = Nothing
                    MyTemp1DataTable = MySourceDataSet.Tables(MyReports_Tables.[Select]("CustomFunction='PHARMNXT_SKIPTABLE'")(0).Item("CustomFunction_Parameter").ToString).Select("BatchNo='" + ReportFormDataTable.Rows(0).Item("BatchNo").ToString() + "'").CopyToDataTable
                    If MyTemp1DataTable IsNot Nothing Then
                        ' Only batches whose BatchType is not AUTO (compared in upper case) can
                        ' skip a table.
                        If MyTemp1DataTable.Rows(0).Item("BatchType").ToString().ToUpper() <> "AUTO" Then
                            If drSkipTable IsNot Nothing Then drSkipTable = Nothing
                            drSkipTable = MyReports_Tables.[Select]("CustomFunction='PHARMNXT_SKIPTABLE'").FirstOrDefault
                            If drSkipTable IsNot Nothing Then
                                ' Only the table whose TableId equals that of the first
                                ' PHARMNXT_SKIPTABLE row is skipped, and the ids are compared as
                                ' text.
                                If drSkipTable.Item("TableId").ToString() = MyReports_Tables.Rows(indexLoop1).Item("TableId").ToString() Then
                                    Continue For
                                End If
                            End If
                        End If
                    End If
                End If
            Catch
            End Try

            Try
                ' Cancelling returns at once, so the final pdfDoc.Add for objHorizontalTable is
                ' also skipped.
                If objBackGroundWorker.CancellationPending Then
                    Exit Sub

                End If
            Catch ex As Exception

            End Try


            ' Applies only to the DS section, and only when the form lists BatchEvents.
            If strReportSection = "DS" And ReportFormDataTable.Rows(0).Item("BatchEvents").ToString() <> String.Empty Then
                strTempString = ReportFormDataTable.Rows(0).Item("BatchEvents").ToString()
                ' Wrapping both sides in commas turns the test into a whole-item match. With
                ' BatchEvents "3,17", TableId 17 is found as ",17," and TableId 7 is dropped.
                If Not ("," & strTempString & ",").Contains("," & MyReports_Tables.Rows(indexLoop1).Item("TableId") & ",") Then
                    Continue For
                End If
            End If

            'GraphFilterOption
            If ReportFormDataTable.Rows(0).Item("GraphFilterOption") & "" <> String.Empty And ReportDisplayFormat <> "P" Then
                If strReportSection = "DS" Then
                    If (MyReports_Tables.Rows(indexLoop1).Item("TableType") = "DAT" Or MyReports_Tables.Rows(indexLoop1).Item("TableType") = "SUT" Or MyReports_Tables.Rows(indexLoop1).Item("TableType") = "SPT" Or MyReports_Tables.Rows(indexLoop1).Item("TableType") = "DPT") And ReportFormDataTable.Rows(0).Item("GraphFilterOption").ToString().Contains("D") = False Then
                        Continue For
                    ElseIf MyReports_Tables.Rows(indexLoop1).Item("TableType") = "STD" And ReportFormDataTable.Rows(0).Item("GraphFilterOption").ToString().Contains("G") = False Then
                        Continue For
                    End If
                End If
            End If

            ' EVT tables load no formula table, so MyFormulaDataTable is cleared rather than
            ' keeping whatever the previous table left in it.
            If MyReports_Tables.Rows(indexLoop1).Item("TableType") <> "EVT" Then
                ' The formula table is fetched under the fixed type "Formula", while the data
                ' table below is fetched under the row's own TableType.
                MyFormulaDataTable = TableDataTable(MyReports_Tables.Rows(indexLoop1).Item("TableId"), "Formula")
            Else
                MyFormulaDataTable = Nothing
            End If

            ' Every later step transforms this table, and the renderer finally draws it.
            MyTableDataTable = TableDataTable(MyReports_Tables.Rows(indexLoop1).Item("TableId"), MyReports_Tables.Rows(indexLoop1).Item("TableType"))

            ' Dispatch uses case-insensitive substring tests, and the first match wins. For
            ' example, a name containing both CYDENIA and VELLEDEX runs the Cydenia logic, and within
            ' SARLA_PROCESS the FBE test comes before RMG. A SARLA_PROCESS name that matches none
            ' of the keywords falls through to SARLA_PROCESS_TABLE.
            If MyReports_Tables.Rows(indexLoop1).Item("CustomFunction") & "" <> String.Empty Then
                ' Custom logic is skipped when no data table was loaded. The two log entries
                ' bracket the step so its start and end can be matched in the log.
                If MyTableDataTable IsNot Nothing Then
                    WriteErrorLogFileXml("Report Processing", String.Empty, "Apply Customize Business Logic Started For " & MyReports_Tables.Rows(indexLoop1).Item("CustomFunction").ToString(), String.Empty, String.Empty, TranslateDateTime(Now), String.Empty)
                    If MyReports_Tables.Rows(indexLoop1).Item("CustomFunction").ToString().ToUpper().Contains("CYDENIA") Then
                        ' A fresh instance is made for every Cydenia table. Only the two exact
                        ' names below change the data, so any other Cydenia name leaves the table
                        ' as loaded.
                        objCydenia_BSF_01_GPL_01 = New clsCydenia_BSF_01_GPL_01
                        If MyReports_Tables.Rows(indexLoop1).Item("CustomFunction") & "" = "Cydenia_BSF_01_GPL_01_CustomizeCycleData" Then
                            MyTableDataTable = objCydenia_BSF_01_GPL_01.GetCustomizeCycleData(MyTableDataTable, strWinCCQuery, strWinCCSQLConnectionString, MyReports_Tables.Rows(indexLoop1).Item("CustomFunction_Parameter"))

                        ElseIf MyReports_Tables.Rows(indexLoop1).Item("CustomFunction") & "" = "Cydenia_BSF_01_GPL_01_Min_Max_FO" Then
                            MyTableDataTable = objCydenia_BSF_01_GPL_01.GetMin_Max_FO(MyTableDataTable, strWinCCQuery, strWinCCSQLConnectionString, MySourceDataSet, MyReports_Tables.Rows(indexLoop1).Item("CustomFunction_Parameter"))
                        End If
                    ElseIf MyReports_Tables.Rows(indexLoop1).Item("CustomFunction").ToString().ToUpper().Contains("VELLEDEX") Then
                        objVelledex_BMP4 = New clsVelledex_BMP4
                        MyTableDataTable = objVelledex_BMP4.GetMin_Max(MyTableDataTable, MySourceDataSet, MyReports_Tables.Rows(indexLoop1).Item("CustomFunction_Parameter"))
                    Else
                        ' The process builders all get the log interval and OutEx, except the
                        ' alarm-event builder, which gets the tag and form tables and the
                        ' background worker in place of the interval.
                        If MyReports_Tables.Rows(indexLoop1).Item("CustomFunction").ToString().ToUpper().Contains("SARLA_PROCESS") Then
                            If MyReports_Tables.Rows(indexLoop1).Item("CustomFunction").ToString().ToUpper().Contains("FBE") Then
                                MyTableDataTable = GetProcessTable(MyTableDataTable, MyReports_Tables.Rows(indexLoop1).Item("CustomFunction_Parameter"), intLogInterval, OutEx)
                            ElseIf MyReports_Tables.Rows(indexLoop1).Item("CustomFunction").ToString().ToUpper().Contains("RMG") Then
                                If drSkipTable IsNot Nothing Then drSkipTable = Nothing
                                Try
                                    ' The RMG parameter comes from the tag configuration rather
                                    ' than from this table row. The current row is the fallback
                                    ' when Select throws or finds no row.
                                    drSkipTable = Reports_Tag_DataTable.Select("CustomFunction = 'Sarla_Process_RMG'").FirstOrDefault
                                    If drSkipTable Is Nothing Then
                                        drSkipTable = Reports_Tag_DataTable.Select("CustomFunction = 'SARLA_PROCESS_RMG'").FirstOrDefault
                                    End If
                                    If drSkipTable Is Nothing Then drSkipTable = MyReports_Tables.Rows(indexLoop1)
                                Catch
                                    drSkipTable = MyReports_Tables.Rows(indexLoop1)
                                End Try
                                ' The parameter comes from whichever row was chosen above, not
                                ' necessarily from the table's own row.
                                MyTableDataTable = GetRMGProcessTable(MyTableDataTable, drSkipTable.Item("CustomFunction_Parameter"), intLogInterval, OutEx)
                            ElseIf MyReports_Tables.Rows(indexLoop1).Item("CustomFunction").ToString().ToUpper().Contains("BLENDER") Then
                                MyTableDataTable = GetBlenderProcessTable(MyTableDataTable, MyReports_Tables.Rows(indexLoop1).Item("CustomFunction_Parameter"), intLogInterval, OutEx)
                            ElseIf MyReports_Tables.Rows(indexLoop1).Item("CustomFunction").ToString().ToUpper().Contains("COMPRESSION") Then
                                MyTableDataTable = GetCompressionProcessTable(MyTableDataTable, MyReports_Tables.Rows(indexLoop1).Item("CustomFunction_Parameter"), intLogInterval, OutEx)
                            ElseIf MyReports_Tables.Rows(indexLoop1).Item("CustomFunction").ToString().ToUpper().Contains("CFM") Then
                                MyTableDataTable = GetCFMProcessTable(MyTableDataTable, MyReports_Tables.Rows(indexLoop1).Item("CustomFunction_Parameter"), intLogInterval, OutEx)
                            ElseIf MyReports_Tables.Rows(indexLoop1).Item("CustomFunction").ToString().ToUpper().Contains("ROLLCOMPACTOR") Then
                                MyTableDataTable = GetROLLCOMPACTORProcessTable(MyTableDataTable, MyReports_Tables.Rows(indexLoop1).Item("CustomFunction_Parameter"), intLogInterval, OutEx)
                            ElseIf MyReports_Tables.Rows(indexLoop1).Item("CustomFunction").ToString().ToUpper().Contains("BINWASHERCYCLE") Then
                                MyTableDataTable = GetBINWASHERCycleTable(MyTableDataTable, MyReports_Tables.Rows(indexLoop1).Item("CustomFunction_Parameter"), intLogInterval, OutEx)
                            ElseIf MyReports_Tables.Rows(indexLoop1).Item("CustomFunction").ToString().ToUpper().Contains("BINWASHERPARAMETER") Then
                                MyTableDataTable = GetBINWASHERParameterTable(MyTableDataTable, MyReports_Tables.Rows(indexLoop1).Item("CustomFunction_Parameter"), intLogInterval, OutEx)
                            ElseIf MyReports_Tables.Rows(indexLoop1).Item("CustomFunction").ToString().ToUpper().Contains("ALARM_EVENT") Then
                                ' The progress text is set before the alarm builder runs because
                                ' it is the only builder given the background worker.
                                strProgress = strProgressSection + " APPLYING CUSTOMIZE BUSINESS LOGIC... "
                                MyTableDataTable = GetAlarmEventTable(MyTableDataTable, MyReports_Tables.Rows(indexLoop1).Item("CustomFunction_Parameter"), Reports_Tables_Cells_Controls_Tags_DT, ReportFormDataTable, objBackGroundWorker, OutEx)
                            Else
                                MyTableDataTable = QUADANO_PROCESS_TABLE(MyTableDataTable, MyReports_Tables.Rows(indexLoop1).Item("CustomFunction_Parameter"), intLogInterval, OutEx)
                            End If
                            ' After any SARLA_PROCESS transform, the formula table becomes the
                            ' processed table, so formulas are evaluated over the same rows that
                            ' are drawn.
                            MyFormulaDataTable = MyTableDataTable
                        ElseIf MyReports_Tables.Rows(0).Item("CustomFunction").ToString().ToUpper().Contains("ZALLEBEX") Then
                            ' Rows(0) as in CreateReport: only then has its per-batch loop set
                            ' indexLoop1Count and narrowed the list to these tables.
                            MyTableDataTable = MyTableDataTable.Select("PhaseId='" & MyTableDataTable.Rows(indexLoop1Count).Item("PhaseId") & "'").CopyToDataTable
                            MyFormulaDataTable = MyFormulaDataTable.Select("PhaseId='" & MyFormulaDataTable.Rows(indexLoop1Count).Item("PhaseId") & "'").CopyToDataTable

                            Try
                                ' The text after the first "|" in the function name is the
                                ' argument. A name without "|" throws on Split(...)(1), and the
                                ' catch leaves both tables as filtered above.
                                If If(MyReports_Tables.Rows(indexLoop1).Item("CustomFunction").ToString().Split("|")(1), "") <> String.Empty Then
                                    'PharmNxtTable
                                    Dim pObj As New ZalleBex.ZalleBex(MyReports_Tables.Rows(indexLoop1).Item("CustomFunction").ToString().Split("|")(1), MyTableDataTable, MyTableDataTable)
                                    ' The formula table is taken as a copy of the data table after
                                    ' the ZalleBex constructor has been given it.
                                    MyFormulaDataTable = MyTableDataTable.Copy()
                                End If
                            Catch
                            End Try

                        ElseIf MyReports_Tables.Rows(indexLoop1).Item("CustomFunction").ToString().ToUpper().Contains("CALVOTRO") Then
                            objCalvoTro_SterilizationTimer = New CalvoTro_SterilizationTimer
                            MyTableDataTable = objCalvoTro_SterilizationTimer.GetCustomizeCycleData(MyTableDataTable, strWinCCQuery, strWinCCSQLConnectionString, MyReports_Tables.Rows(indexLoop1).Item("CustomFunction_Parameter"))
                        End If
                    End If
                    WriteErrorLogFileXml("Report Processing", String.Empty, "Apply Customize Business Logic Completed", String.Empty, String.Empty, TranslateDateTime(Now), String.Empty)
                End If
            End If
            ' ChangeValue_ColumnNo counts columns from 1 while tag rows use ColumnNo from 0, so a
            ' value of 3 looks up the tag with ColumnNo 2. Zero or less turns change-value
            ' filtering off.
            If CInt(MyReports_Tables.Rows(indexLoop1).Item("ChangeValue_ColumnNo")) > 0 Then
                Try
                    ' CopyToDataTable throws when no tag row matches, and the catch then leaves
                    ' the table unfiltered.
                    MyTempDataTable = (Reports_Tag_DataTable.[Select]("TableId=" & MyReports_Tables.Rows(indexLoop1).Item("TableId") & " AND ColumnNo=" & (MyReports_Tables.Rows(indexLoop1).Item("ChangeValue_ColumnNo") - 1))).CopyToDataTable
                    If MyTempDataTable IsNot Nothing Then
                        ' The column name is resolved in a fixed order: TagPath, TagId, [TagId],
                        ' TagConfigId, [TagConfigId]. The first one present is used. If none is
                        ' present, strTempString keeps whatever it held before.
                        If MyTableDataTable.Columns.Contains(MyTempDataTable.Rows(0).Item("TagPath")) Then
                            strTempString = MyTempDataTable.Rows(0).Item("TagPath").ToString()
                        ElseIf MyTableDataTable.Columns.Contains(MyTempDataTable.Rows(0).Item("TagId")) Then
                            strTempString = MyTempDataTable.Rows(0).Item("TagId").ToString()
                        ElseIf MyTableDataTable.Columns.Contains("[" & MyTempDataTable.Rows(0).Item("TagId") & "]") Then
                            strTempString = "[" & MyTempDataTable.Rows(0).Item("TagId") & "]"
                        ElseIf MyTableDataTable.Columns.Contains(MyTempDataTable.Rows(0).Item("TagConfigId")) Then
                            strTempString = MyTempDataTable.Rows(0).Item("TagConfigId").ToString()
                        ElseIf MyTableDataTable.Columns.Contains("[" & MyTempDataTable.Rows(0).Item("TagConfigId") & "]") Then
                            strTempString = "[" & MyTempDataTable.Rows(0).Item("TagConfigId") & "]"
                        End If

                        If MyReports_Tables.Rows(indexLoop1).Item("CustomFunction") & "" <> String.Empty Then
                            ' Only SARLA_RECIPE tables also refresh the formula table. After
                            ' GetColumnValueChangeRecords, the formula table still holds the
                            ' earlier rows.
                            If MyReports_Tables.Rows(indexLoop1).Item("CustomFunction").ToString().ToUpper().Contains("SARLA_RECIPE") Then
                                MyTableDataTable = GetRecipeRecords(MyTableDataTable, strTempString, MyReports_Tables.Rows(indexLoop1).Item("CustomFunction_Parameter"))
                                MyFormulaDataTable = MyTableDataTable
                            Else
                                MyTableDataTable = GetColumnValueChangeRecords(MyTableDataTable, strTempString)
                            End If
                        Else
                            MyTableDataTable = GetColumnValueChangeRecords(MyTableDataTable, strTempString)
                        End If
                    End If
                Catch

                End Try
            End If
            If MyReports_Tables.Rows(indexLoop1).Item("CustomFunction") & "" <> String.Empty Then
                If MyTableDataTable IsNot Nothing Then
                    ' Runs only when the log interval is above 1, so with an interval of 1 no
                    ' change-value rows are inserted.
                    If MyReports_Tables.Rows(indexLoop1).Item("CustomFunction").ToString().ToUpper().Contains("CHANGEVALUE_INSERT") AndAlso intLogInterval > 1 Then
                        MyTableDataTable = Insert_ChangeValue_Rows(MyReports_Tables.Rows(indexLoop1).Item("TableId"), MyTableDataTable, MyReports_Tables.Rows(indexLoop1).Item("CustomFunction_Parameter").ToString)
                        MyFormulaDataTable = MyTableDataTable
                    End If
                End If
            End If

            ' A new renderer is built for every table and given the formula table in its final
            ' state. MySourceDataSet is set after construction, before any Create call.
            objItextSharp = New clsiTextSharpClass(ReportId, strReportSection, PdfWriter, pdfDoc, ReportDisplayFormat, objBackGroundWorker, MyFormulaDataTable, Nothing)
            objItextSharp.MySourceDataSet = MySourceDataSet
            ' SPT and DPT tables are drawn straight into objHorizontalTable by their own methods.
            ' All other types return a table that is spaced and placed through IndentTable.
            If (MyReports_Tables.Rows(indexLoop1).Item("TableType") = "SPT") Then
                objItextSharp.CreateTable_Split(indexLoop1, MyTableDataTable, objHorizontalTable)
            ElseIf (MyReports_Tables.Rows(indexLoop1).Item("TableType") = "DPT") Then
                objItextSharp.CreateTable_DatePivot(indexLoop1, MyTableDataTable, objHorizontalTable)
            Else
                objTable = objItextSharp.CreateTable(indexLoop1, MyTableDataTable)
                If objTable IsNot Nothing Then
                    ' Spacing comes from the table's configuration row and is applied only when
                    ' CreateTable returned a table.
                    objTable.SpacingAfter = MyReports_Tables.Rows(indexLoop1).Item("SpacingAfter")
                    objTable.SpacingBefore = MyReports_Tables.Rows(indexLoop1).Item("SpacingBefore")

                    IndentTable(pdfDoc, objTable, objHorizontalTable)
                End If
            End If

            ' Page breaks are honoured only outside a horizontal layout, where PageBreakAfter must
            ' equal 1.
            If objHorizontalTable Is Nothing Then
                If MyReports_Tables.Rows(indexLoop1).Item("PageBreakAfter") = 1 Then
                    pdfDoc.NewPage()
                End If
            End If
            ' Set on every table that reaches rendering, so it stays False only when every table
            ' was skipped.
            blnDataLoop = True
        Next
        ' The horizontal container is added once, after every table has been placed in it.
        If objHorizontalTable IsNot Nothing Then
            'The table is complete. Now Add it to the Document.  
            pdfDoc.Add(objHorizontalTable)
        End If

    End Sub


    ''' <summary>
    ''' Lays several tables side by side. Each row of objDataTable supplies a TableId and a
    ''' CellWidth, and the shared loop then renders those tables into the container.
    ''' </summary>
    Private Sub HorizontalTable(objDataTable As DataTable, ReportId As Integer, PdfWriter As PdfWriter)

        Dim strTableIds As String = String.Empty

        ' The column count equals the number of tables listed, so each table gets one column.
        objHorizontalTable = New PdfPTable(objDataTable.Rows.Count)
        ' The container's total width is the page width less 80 units.
        objHorizontalTable.TotalWidth = pdfDoc.PageSize.Width - 80


        ' The width array is resized to match the column count before it is filled.
        ReDim dblTableWidth(objDataTable.Rows.Count - 1)
        dblTotalWidth = 0

        For indexLoop As Integer = 0 To objDataTable.Rows.Count - 1

            If strTableIds <> String.Empty Then strTableIds = strTableIds & ","

            ' Ids are quoted and comma-joined for the IN clause. Rows with TableId 4 and 9 give
            ' "'4','9'".
            strTableIds = strTableIds & "'" & objDataTable.Rows(indexLoop).Item("TableId") & "'"

            dblTableWidth(indexLoop) = objDataTable.Rows(indexLoop).Item("CellWidth")
            dblTotalWidth = dblTotalWidth + dblTableWidth(indexLoop)
        Next

        ' CellWidth values are summed into the width percentage, and SetWidths uses them as
        ' relative column widths. Widths of 30 and 50 give a table at 80 percent split 30:50.
        objHorizontalTable.WidthPercentage = dblTotalWidth
        objHorizontalTable.SetWidths(dblTableWidth)
        objHorizontalTable.HorizontalAlignment = Element.ALIGN_LEFT
        ' Cells added through the default cell carry no border.
        objHorizontalTable.DefaultCell.Border = iTextSharp.text.Rectangle.NO_BORDER


        strQuery = "ReportId=" & ReportId & " And ReportSection='" & strReportSection & "' AND TableId in (" & strTableIds & ")"
        ' MyReports_Tables is replaced with only these tables of the current report and section,
        ' ordered by TableSrNo. The loop in ReportSectionTables therefore sees only them.
        MyReports_Tables = Reports_Tables_DT.Select(strQuery, "TableSrNo").CopyToDataTable

        ' Passing the container makes ReportSectionTables place each table inside it, skip page
        ' breaks, and add it to pdfDoc at the end.
        ReportSectionTables(ReportId, PdfWriter, objHorizontalTable)


    End Sub


End Class
