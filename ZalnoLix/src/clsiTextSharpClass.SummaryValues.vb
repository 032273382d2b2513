' Computes a min, max, average, sum or mean kinetic temperature (MKT) summary over one numeric
' column of a report data table and returns it as display text. In "P" display format it returns
' only a label naming the summary. Otherwise it finds the tag row that names the column, filters
' the table down to usable numeric rows, tries several spellings of the column name until an
' aggregate succeeds, then rounds and formats the result. Failures are written to the error log
' and returned as short error strings rather than thrown. The work is carried in class-level
' fields such as MyDataTable_1, MyDataTable_2, MyDataTable_4 and strQuery, which each step
' overwrites in turn.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports ZalnoLix.modStructures

Partial Public Class clsiTextSharpClass

    ''' <summary>
    ''' Returns the formatted number, a label, an error string, or "DNA". SummaryType is compared
    ''' against the Control_Type members.
    ''' </summary>
    Private Function GetMinMaxAvgSumMKTValue(ByVal MyCellDataRow As DataRow, ByVal MyControlDataRow As DataRow, ByVal TableDataTable As DataTable, ByVal SummaryType As Integer) As String
        ' "DNA" survives when SummaryType matches none of the five types: no branch assigns a
        ' value, and IsNumeric fails on it, so formatting is skipped.
        GetMinMaxAvgSumMKTValue = "DNA"

        If ReportDisplayFormat = "P" Then
            If SummaryType = Control_Type.MinValue Then 'Min Value
                GetMinMaxAvgSumMKTValue = "Min Value"
            ElseIf SummaryType = Control_Type.MaxValue Then 'Max Value
                GetMinMaxAvgSumMKTValue = "Max Value"
            ElseIf SummaryType = Control_Type.AvgValue Then
                GetMinMaxAvgSumMKTValue = "Avg Value"
            ElseIf SummaryType = Control_Type.SumValue Then
                GetMinMaxAvgSumMKTValue = "Sum Value"
            ElseIf SummaryType = Control_Type.MKTValue Then
                GetMinMaxAvgSumMKTValue = "MKT Value"
            End If
        Else
            ' In the "DS" section the summary cell has no tag of its own. The tag is taken from
            ' the data cell in the same column on the table's last data row.
            If strReportSection = "DS" Then
                'get column no of the current summary control
                Try
                    ' CopyToDataTable throws when Select matches no rows, so an unknown CellId
                    ' ends here as "SC Error".
                    MyDataTable_1 = clsReports_Tables_Cells.Select("CellId=" & MyCellDataRow.Item("CellId")).CopyToDataTable
                Catch ex As Exception
                    WriteErrorLogFile("SC Error" & vbCrLf & ex.Message)
                    GetMinMaxAvgSumMKTValue = "SC Error"
                    Exit Function
                End Try
                intColNo = MyDataTable_1.Rows(0).Item("ColumnNo").ToString

                'get the last data row number of the table
                Try
                    MyDataTable_2 = clsReports_Tables.Select("TableId=" & MyCellDataRow.Item("TableId")).CopyToDataTable
                Catch ex As Exception
                    WriteErrorLogFile("SC Error" & vbCrLf & ex.Message)
                    GetMinMaxAvgSumMKTValue = "SC Error"
                    Exit Function
                End Try

                ' With "B" or "BS" display, the summary rows are counted inside TableRows and are
                ' skipped. For example, TableRows 20 and SummaryTableRows 2 give intRowNo 17.
                ' Otherwise the result is 19, the zero-based last row.
                If (MyDataTable_2.Rows(0).Item("SummarySectionDisplay") = "B") Or (MyDataTable_2.Rows(0).Item("SummarySectionDisplay") = "BS") Then
                    intRowNo = Convert.ToInt32(MyDataTable_2.Rows(MyDataTable_2.Rows.Count - 1).Item("TableRows") - 1 - MyDataTable_2.Rows(0).Item("SummaryTableRows"))
                Else
                    intRowNo = MyDataTable_2.Rows(0).Item("TableRows") - 1
                End If

                Try
                    ' MyDataTable_2 now holds the cell at that column and row of the same table,
                    ' replacing the table row read above.
                    MyDataTable_2 = clsReports_Tables_Cells.Select("ColumnNo=" & MyDataTable_1.Rows(0).Item("ColumnNo") & " And RowNo=" & intRowNo & " And TableId=" & MyDataTable_1.Rows(0).Item("TableId")).CopyToDataTable
                Catch ex As Exception
                    WriteErrorLogFile("SC TC Error" & vbCrLf & ex.Message)
                    GetMinMaxAvgSumMKTValue = "SC TC Error"
                    Exit Function
                End Try

                Try
                    ' Only the first control in that cell is used further on.
                    MyDataTable_1 = clsReports_Tables_Cells_Controls.Select("CellId=" & MyDataTable_2.Rows(0).Item("CellId")).CopyToDataTable
                Catch ex As Exception
                    WriteErrorLogFile("SC TCC Error" & vbCrLf & ex.Message)
                    GetMinMaxAvgSumMKTValue = "SC TCC Error"
                    Exit Function
                End Try

                Try
                    ' The filter keeps tags with no unit, or those matching Sub_UnitId first, else
                    ' UnitId. A ProductId further requires an exact product match. The descending
                    ' sort puts the highest ControlTagId in Rows(0).
                    strQuery = "ControlId=" & MyDataTable_1.Rows(0).Item("ControlId")
                    If ReportFormDataTable.Rows(0).Item("UnitId") & "" = String.Empty Then
                        strQuery = strQuery & " And (UnitId Is NULL Or UnitId=0)"
                    ElseIf (ReportFormDataTable.Rows(0).Item("Sub_UnitId") & "" <> String.Empty) Then
                        strQuery = strQuery & " And (UnitId='" & ReportFormDataTable.Rows(0).Item("Sub_UnitId") & "' Or (UnitId IS NULL or UnitId=0)) "
                    ElseIf (ReportFormDataTable.Rows(0).Item("Sub_UnitId") & "" = String.Empty) And (ReportFormDataTable.Rows(0).Item("UnitId") <> String.Empty) Then
                        strQuery = strQuery & " AND (UnitId='" & ReportFormDataTable.Rows(0).Item("UnitId") & "' Or (UnitId IS NULL or UnitId=0)) "
                    End If
                    If ReportFormDataTable.Rows(0).Item("ProductId") & "" <> String.Empty Then
                        strQuery = strQuery & " AND ProductId='" & ReportFormDataTable.Rows(0).Item("ProductId") & "'"
                    End If
                    MyDataTable_2 = clsReports_Tables_Cells_Controls_Tags.Select(strQuery, " ControlTagId Desc,TagConfigId DESC").CopyToDataTable
                Catch ex As Exception
                    ' When the unit/product filter matches nothing, the search falls back to tags
                    ' that have neither a unit nor a product.
                    Try
                        strQuery = "ControlId=" & MyDataTable_1.Rows(0).Item("ControlId")
                        strQuery = strQuery & " AND (UnitId IS NULL or UnitId=0)"
                        strQuery = strQuery & " AND (ProductId IS NULL or ProductId=0)"
                        MyDataTable_2 = clsReports_Tables_Cells_Controls_Tags.Select(strQuery, " ControlTagId Desc,TagConfigId DESC").CopyToDataTable
                    Catch ex1 As Exception
                        WriteErrorLogFile("SC TC Error" & vbCrLf & ex1.Message)
                        GetMinMaxAvgSumMKTValue = "SC TC Error"
                        Exit Function
                    End Try
                End Try
            Else
                'get the control
                strQuery = "ControlTagId=" & MyControlDataRow.Item("ControlTagId")
                ' Outside "DS", the tag comes straight from the control's own ControlTagId.
                MyDataTable_2 = clsReports_Tables_Cells_Controls_Tags.Select(strQuery, " ControlTagId Desc,TagConfigId DESC").CopyToDataTable
            End If

            ' strTempString serves as the error holder here, and empty means no error so far.
            strTempString = String.Empty
            strColName = GetDataTableColumnName(MyDataTable_2.Rows(0), TableDataTable, "S", "")
            ' An empty column name skips all row filtering, and the aggregates then run over the
            ' table as passed in.
            If strColName <> String.Empty Then
                Try
                    ' For a custom function containing SARLA_PROCESS, the parameter is split on
                    ' "|". The first segment containing "CF" gives, before its first comma, a flag
                    ' column, and rows whose flag is "1" are dropped. For example, "P1|CFlag,3"
                    ' gives the column "CFlag".
                    If MyDataTable_4 IsNot Nothing AndAlso MyDataTable_4.Rows.Count > 0 Then
                        If (MyDataTable_4.Rows(0).Item("CustomFunction") & "" <> String.Empty) AndAlso (TableDataTable IsNot Nothing) Then
                            If MyDataTable_4.Rows(0).Item("CustomFunction").ToString().ToUpper().Contains("SARLA_PROCESS") Then
                                strTempString2 = MyDataTable_4.Rows(0).Item("CustomFunction_Parameter").ToString()
                                For i = 0 To strTempString2.Split("|").Length - 1
                                    If strTempString2.Split("|")(i).ToUpper().Contains("CF") Then
                                        strTempString2 = strTempString2.Split("|")(i).Split(",")(0)
                                        Exit For
                                    End If
                                Next
                                TableDataTable = (From row In TableDataTable
                                                  Where row("[" + strTempString2 + "]").ToString().Trim.Equals("1") <> True
                                                  Select row).CopyToDataTable
                                ' Cleared so the extracted column name does not linger in the
                                ' shared field.
                                strTempString2 = Nothing
                            End If
                        End If
                    End If
                Catch ex As Exception
                    strTempString2 = Nothing
                    ' A failure here makes the method return "Summary Error" below.
                    strTempString = ex.Message
                End Try

                Try
                    TableDataTable = TableDataTable.Select(strColName & " IS NOT NULL").CopyToDataTable
                    TableDataTable = (From row In TableDataTable
                                      Where IsNumeric(row.Item(strColName).ToString.Trim)
                                      Select row).CopyToDataTable
                Catch ex As Exception
                    Try
                        ' The retry uses the bracketed name for column names that need escaping.
                        ' If it also fails, strTempString holds the message.
                        TableDataTable = (From row In TableDataTable
                                          Where IsNumeric(row.Item("[" & strColName & "]").ToString.Trim)
                                          Select row).CopyToDataTable
                    Catch ex1 As Exception
                        strTempString = ex1.Message
                    End Try
                End Try
            End If

            If strTempString <> String.Empty Then
                WriteErrorLogFile("Removing Null Value" & vbCrLf & strTempString)
                GetMinMaxAvgSumMKTValue = "Summary Error"
                Exit Function
            Else
                'Try the column name as TagPath, TagConfigId and TagId, with and without square brackets

                For LoopIndex6 = 1 To 6
                    ' The six name forms are tried in order. The first one whose aggregate
                    ' completes ends the loop, and a failing one records its message and moves on.
                    ' If all six fail, only the last message remains.
                    Try
                        ' Cleared on each attempt, so a success leaves it empty for the check
                        ' after the loop.
                        strTempString = String.Empty
                        If LoopIndex6 = 1 Then strColName = MyDataTable_2.Rows(0).Item("TagPath").ToString
                        If LoopIndex6 = 2 Then strColName = "[" & MyDataTable_2.Rows(0).Item("TagPath").ToString & "]"
                        If LoopIndex6 = 3 Then strColName = MyDataTable_2.Rows(0).Item("TagConfigId").ToString
                        If LoopIndex6 = 4 Then strColName = "[" & MyDataTable_2.Rows(0).Item("TagConfigId").ToString & "]"
                        If LoopIndex6 = 5 Then strColName = "[" & MyDataTable_2.Rows(0).Item("TagId").ToString & "]"
                        If LoopIndex6 = 6 Then strColName = MyDataTable_2.Rows(0).Item("TagId").ToString
                        If SummaryType = Control_Type.MinValue Then
                            ' strTempString1 names the aggregate being tried, so it can be logged
                            ' and returned if every name form fails.
                            strTempString1 = "Min Error"
                            GetMinMaxAvgSumMKTValue = TableDataTable.AsEnumerable().Min(Function(x) Convert.ToDouble(x(strColName).ToString().Trim)).ToString()
                        ElseIf SummaryType = Control_Type.MaxValue Then
                            strTempString1 = "Max Error"
                            GetMinMaxAvgSumMKTValue = TableDataTable.AsEnumerable().Max(Function(x) Convert.ToDouble(x(strColName).ToString().Trim)).ToString()
                        ElseIf SummaryType = Control_Type.AvgValue Then
                            strTempString1 = "Avg Error"
                            GetMinMaxAvgSumMKTValue = TableDataTable.AsEnumerable().Average(Function(x) Convert.ToDouble(x(strColName).ToString().Trim)).ToString()
                        ElseIf SummaryType = Control_Type.SumValue Then
                            strTempString1 = "Sum Error"
                            GetMinMaxAvgSumMKTValue = TableDataTable.AsEnumerable().Sum(Function(x) Convert.ToDouble(x(strColName).ToString().Trim)).ToString()
                        ElseIf SummaryType = Control_Type.MKTValue Then 'mkt
                            strTempString1 = "MKT Error"
                            ' Each reading T gives exp(-1000/(T+273.15)), and these are summed.
                            ' With readings 20 and 30, the sum is about 0.03300 + 0.03693 =
                            ' 0.06993. Divided by 2 rows, that is 0.03497, and -ln gives 3.3534.
                            ' 1000/3.3534 − 273.15 ≈ 25.06.
                            GetMinMaxAvgSumMKTValue = TableDataTable.AsEnumerable().Sum(Function(x) Math.Exp(-1000 / (Convert.ToDouble(x(strColName).ToString().Trim) + 273.15))).ToString()

                            ' The log step runs only for a positive sum. Any other sum gives 0.
                            If CDbl(GetMinMaxAvgSumMKTValue) > 0 Then
                                Try
                                    dblTempValue = -Math.Log(CDbl(GetMinMaxAvgSumMKTValue) / TableDataTable.Rows.Count)
                                    dblTempValue = 1000 / dblTempValue
                                    dblTempValue = dblTempValue - 273.15
                                    GetMinMaxAvgSumMKTValue = dblTempValue.ToString
                                Catch ex1 As Exception
                                    ' An exception while inverting the sum returns 0 and is
                                    ' logged, not reported as "MKT Error".
                                    GetMinMaxAvgSumMKTValue = 0
                                    WriteErrorLogFile("CACLULATING MKT VALUE" & vbCrLf & ex1.Message)
                                End Try
                            Else
                                GetMinMaxAvgSumMKTValue = 0
                            End If
                        End If
                    Catch ex As Exception
                        strTempString = ex.Message
                        Continue For
                    End Try
                    ' Reached only when the attempt raised no exception.
                    Exit For
                Next

                If strTempString <> String.Empty Then
                    WriteErrorLogFile(strTempString1 & vbCrLf & strTempString)
                    ' The caller receives the aggregate's label, such as "Avg Error", rather than
                    ' a number.
                    GetMinMaxAvgSumMKTValue = strTempString1
                    Exit Function
                Else
                    ' Numeric results, including the 0 from the MKT branch, are rounded to
                    ' ControlFormat decimals when that is positive. FormatNumber then pads to the
                    ' same number of decimals without digit grouping, so 1234.5 with ControlFormat
                    ' 2 becomes "1234.50".
                    If IsNumeric(GetMinMaxAvgSumMKTValue) Then
                        If MyDataTable_2.Rows(0).Item("ControlFormat") > 0 Then
                            GetMinMaxAvgSumMKTValue = Math.Round(CDbl(GetMinMaxAvgSumMKTValue), CInt(MyDataTable_2.Rows(0).Item("ControlFormat")))
                        End If
                        GetMinMaxAvgSumMKTValue = FormatNumber(GetMinMaxAvgSumMKTValue, MyDataTable_2.Rows(0).Item("ControlFormat"), TriState.UseDefault, TriState.UseDefault, TriState.False)
                    End If
                    GetMinMaxAvgSumMKTValue = GetMinMaxAvgSumMKTValue
                End If
            End If
        End If
    End Function

End Class
