' Extends report rows with cycle changes read from WinCC and sums them up as minimum, maximum and
' FO values. GetCustomizeCycleData turns the WinCC query into a template and queries the span
' between each pair of consecutive report rows. It pivots the results and inserts a row wherever
' the cycle tag changes. GetMin_Max_FO first runs that expansion, cuts the result to a time window
' taken from a table in the source DataSet, and aggregates each column through GetAggregateValue.
' GetInputUnit_Productwise picks, from a "|"-separated tag list, the entry configured for the
' report's unit and product.
Imports System.ComponentModel

Public Class clsCydenia_BSF_01_GPL_01

    ''' <summary>
    ''' These fields are shared by every method. GetMin_Max_FO calls GetCustomizeCycleData, whose
    ''' Finally disposes the tables left in TempDataTable, TempDataTable1 and TempDataTable2, so
    ''' GetMin_Max_FO assigns fresh ones after that call. The nested call does not write strArr2, so
    ''' the parsed fields survive it.
    ''' </summary>
    Dim TempDataTable As DataTable, TempDataTable1 As DataTable, TempDataTable2 As DataTable
    Dim dr As DataRow, dr1 As DataRow, dr2 As DataRow
    Dim strArr() As String, strArr1() As String, strArr2() As String, strArr3() As String
    Dim strQuery As String, intRecordCount As Integer, strPVValue As String
    ''' <summary>
    ''' intLastCycle holds the most recent cycle-tag value during a scan, and intNextRow is the
    ''' index of the DT row whose timestamp closes the current query window.
    ''' </summary>
    Dim intLastCycle As Integer, intNextRow As Integer = 0
    Dim strSterilization_Hold_Time As String, strSPValue As String
    Dim strFOValue As String
    Dim clsPivot As Pivot
    ''' <summary>
    ''' Passed to Pivot as is, since the shown code never assigns it.
    ''' </summary>
    Dim objBackGroundWorker As BackgroundWorker
    ''' <summary>
    ''' Evaluates the FO formula text built in GetMin_Max_FO.
    ''' </summary>
    Dim objEvalProvider As New EvalProvider

    Public Function GetCustomizeCycleData(ByVal DT As DataTable, ByVal strWinccQuery As String, ByVal strWinccConnectionString As String, ByVal strTagId As String) As DataTable
        Try
            'Replace Query Parameter
            If DT IsNot Nothing AndAlso DT.Rows.Count > 0 Then
                ' Field 1 and field 2 each carry a quoted timestamp, which is replaced everywhere
                ' in the query by a placeholder so each row pair can insert its own window. In
                ' field 4, the text after the second "=" is set to "1".
                strArr = strWinccQuery.Split(",")
                If strArr.Length > 0 Then
                    strArr1 = strArr(1).Split("'")
                    strWinccQuery = strWinccQuery.Replace(strArr1(1), "@FromDateTime") 'FromTime
                    strArr1 = strArr(2).Split("'")
                    strWinccQuery = strWinccQuery.Replace(strArr1(1), "@ToDateTime") 'ToTime
                    strArr1 = strArr(4).Split("=")
                    strWinccQuery = strWinccQuery.Replace(strArr(4), strArr(4).Replace(strArr1(2), "1")) 'TimeZone
                End If

                ' A "|" list holds alternative tag entries. The first one configured for this
                ' report's unit and product is used; with none, a copy of DT is returned.
                strArr3 = strTagId.Split("|")
                If strArr3.Length > 1 Then
                    strTagId = GetInputUnit_Productwise(strArr3)
                    If strTagId = String.Empty Then Return DT.Copy()
                End If

                ' Clone copies only the schema. Rows are imported below so that each original row
                ' is followed by the cycle changes found after it.
                TempDataTable1 = New DataTable
                TempDataTable1 = DT.Clone

                'For sterilization Cycle Only
                dr2 = Reports_Tables_Cells_Controls_Tags_DT.Select("TagConfigId=" + strTagId).FirstOrDefault
                strTagId = dr2("TagId")

                intNextRow = 0
                For Each dr In DT.Rows
                    TempDataTable1.ImportRow(dr)
                    ' The last row has no following timestamp, so no query runs for it and changes
                    ' after it are not added.
                    If intNextRow <> DT.Rows.Count - 1 Then
                        intNextRow += 1
                        intLastCycle = dr("[" + strTagId + "]")

                        ' Column 0 of DT is used as the row timestamp, and the window runs from
                        ' this row's time to the next row's.
                        strQuery = (strWinccQuery.Replace("@FromDateTime", TranslateDateTime(dr.Item(0).ToString)))
                        strQuery = (strQuery.Replace("@ToDateTime", TranslateDateTime(DT.Rows(intNextRow).Item(0).ToString)))
                        TempDataTable = GetSQLDataTable(strQuery, strWinccConnectionString, False, Nothing)
                        If TempDataTable IsNot Nothing AndAlso TempDataTable.Rows.Count > 0 Then

                            TempDataTable2 = New DataView(TempDataTable, "ValueId=" + strTagId, "", DataViewRowState.CurrentRows).ToTable
                            ' The window is pivoted and scanned only when the cycle tag takes some
                            ' value other than the current one within it.
                            intRecordCount = TempDataTable2.Select("RealValue<>" & intLastCycle).Count

                            If intRecordCount > 0 Then
                                If TempDataTable IsNot Nothing Then
                                    Try
                                        ' The renames give Pivot the LogDateTime, TagValue and
                                        ' TagId columns it is called with below. A failed rename
                                        ' is logged and pivoting still runs.
                                        TempDataTable.Columns("TimeStamp").ColumnName = "LogDateTime"
                                        If TempDataTable.Columns.Contains("VariantValue") Then
                                            TempDataTable.Columns("VariantValue").ColumnName = "TagValue"
                                        ElseIf TempDataTable.Columns.Contains("RealValue") Then
                                            TempDataTable.Columns("RealValue").ColumnName = "TagValue"
                                        End If
                                        TempDataTable.Columns("ValueID").ColumnName = "TagId"
                                    Catch ex As Exception
                                        WriteErrorLogFile("Rename Col: - " & ex.Message)
                                    End Try
                                    TempDataTable.AcceptChanges()

                                    clsPivot = New Pivot(TempDataTable, objBackGroundWorker, 0, Nothing)
                                    TempDataTable = clsPivot.PivotData("LogDateTime", "TagValue", "TagId")

                                End If

                                ' Only change points are imported: a window starting at cycle 3
                                ' whose pivoted rows read 3,4,4,5 adds the rows where 4 and 5
                                ' first appear.
                                For Each dr1 In TempDataTable.Rows
                                    If intLastCycle <> Val(dr1("[" + strTagId + "]")) Then
                                        TempDataTable1.ImportRow(dr1)
                                        intLastCycle = Val(dr1("[" + strTagId + "]"))
                                    End If
                                Next

                            End If
                        End If
                    End If
                    TempDataTable1.AcceptChanges()
                Next
                ' A copy is returned because the Finally block disposes TempDataTable1 before the
                ' caller uses the result.
                Return TempDataTable1.Copy()
            End If
        Catch ex As Exception
            WriteErrorLogFile("GetCustomizeCycleData:- " & ex.Message)
        Finally
            If TempDataTable IsNot Nothing Then
                TempDataTable.Dispose()
            End If

            If TempDataTable1 IsNot Nothing Then
                TempDataTable1.Dispose()
            End If

            If TempDataTable2 IsNot Nothing Then
                TempDataTable2.Dispose()
            End If

            If dr IsNot Nothing Then
                dr = Nothing
            End If

            If dr1 IsNot Nothing Then
                dr1 = Nothing
            End If

            If dr2 IsNot Nothing Then
                dr2 = Nothing
            End If

        End Try
        ' Reached when DT is Nothing or empty, or after an error is logged.
        Return Nothing
    End Function

    Public Function GetMin_Max_FO(ByVal DT As DataTable, ByVal strWinccQuery As String, ByVal strWinccConnectionString As String, ByVal DSSource As DataSet, ByVal strTagId As String) As DataTable
        Try
            If DT IsNot Nothing AndAlso DT.Rows.Count > 0 Then


                ' The chosen entry's fields are read as follows. Field 0 is the cycle tag's
                ' TagConfigId and field 1 the DSSource table holding the window bounds. Fields 2
                ' and 3 are TagConfigIds whose TagPath names the start and end columns. Field 4 is
                ' the hold time and field 5 the set point.
                strArr3 = strTagId.Split("|")
                If strArr3.Length > 1 Then
                    strArr2 = GetInputUnit_Productwise(strArr3).Split(",")
                Else
                    strArr2 = strTagId.Split(",")
                End If

                If strArr2 IsNot Nothing AndAlso strArr2.Length > 0 Then
                    ' strArr2(0) contains no "|", so the nested call uses it directly and returns
                    ' DT with cycle-change rows inserted.
                    DT = GetCustomizeCycleData(DT, strWinccQuery, strWinccConnectionString, strArr2(0))

                    'Sterilization Time
                    dr = Reports_Tables_Cells_Controls_Tags_DT.Select("TagConfigId=" + strArr2(4)).FirstOrDefault
                    dr1 = Reports_Tables_Cells_Controls_Tags_DT.Select("TagConfigId=" + strArr2(5)).FirstOrDefault
                    ' Hold time and set point are read from the first expanded row only.
                    strSterilization_Hold_Time = DT.Rows(0)("[" & dr.Item("TagId") & "]").ToString
                    strSPValue = DT.Rows(0)("[" & dr1.Item("TagId") & "]").ToString

                    'PV
                    TempDataTable = DSSource.Tables(strArr2(1)).Copy
                    dr = Reports_Tables_Cells_Controls_Tags_DT.Select("TagConfigId=" + strArr2(2)).FirstOrDefault
                    dr1 = Reports_Tables_Cells_Controls_Tags_DT.Select("TagConfigId=" + strArr2(3)).FirstOrDefault

                    ' Both bounds come from the first row of the DSSource table and are inclusive.
                    strQuery = "LogDateTime>='" & TempDataTable.Rows(0).Item(dr.Item("TagPath")) & "' AND LogDateTime<='" & TempDataTable.Rows(0).Item(dr1.Item("TagPath")) & "'"

                    ' With no rows in the window CopyToDataTable throws, so the error is logged
                    ' and Nothing is returned.
                    TempDataTable1 = DT.Select(strQuery).CopyToDataTable
                    If TempDataTable1 IsNot Nothing AndAlso TempDataTable1.Rows.Count > 0 Then

                        TempDataTable1.Columns.Remove("LogDateTime")
                        TempDataTable2 = TempDataTable1.Clone

                        dr = TempDataTable2.NewRow
                        dr1 = TempDataTable2.NewRow
                        dr2 = TempDataTable2.NewRow

                        ' Each remaining column gets three result rows, in the order minimum,
                        ' maximum and FO.
                        For i As Integer = 0 To TempDataTable1.Columns.Count - 1
                            dr(i) = GetAggregateValue(19, TempDataTable1, TempDataTable1.Columns(i).ToString, String.Empty, String.Empty)
                            dr1(i) = GetAggregateValue(20, TempDataTable1, TempDataTable1.Columns(i).ToString, String.Empty, String.Empty)

                            strPVValue = GetAggregateValue(21, TempDataTable1, TempDataTable1.Columns(i).ToString, String.Empty, String.Empty)
                            ' FO uses the column's average as PV. For example, hold time 15,
                            ' average 123 and set point 121 give 15*10^(0.2), about 23.77.
                            strFOValue = "(" + strSterilization_Hold_Time + "*10^((" + strPVValue + "-" + strSPValue + ")/10))"

                            strFOValue = objEvalProvider.Eval(strFOValue)
                            dr2(i) = strFOValue

                        Next

                        TempDataTable2.Rows.Add(dr)
                        TempDataTable2.Rows.Add(dr1)
                        TempDataTable2.Rows.Add(dr2)
                        TempDataTable2.AcceptChanges()

                    End If

                    If TempDataTable2 IsNot Nothing AndAlso TempDataTable2.Rows.Count > 0 Then
                        Return TempDataTable2.Copy()
                    End If
                End If

            End If
        Catch ex As Exception
            WriteErrorLogFile("GetMin_Max_FO:- " & ex.Message)
        Finally
            If TempDataTable IsNot Nothing Then
                TempDataTable.Dispose()
            End If

            If TempDataTable1 IsNot Nothing Then
                TempDataTable1.Dispose()
            End If

            If TempDataTable2 IsNot Nothing Then
                TempDataTable2.Dispose()
            End If

            If dr IsNot Nothing Then
                dr = Nothing
            End If

            If dr1 IsNot Nothing Then
                dr1 = Nothing
            End If

            If dr2 IsNot Nothing Then
                dr2 = Nothing
            End If

        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Type codes: 19 is minimum, 20 maximum, 21 average, 22 count of non-zero values, 18 sum, 8
    ''' the last row's value, and any other code the first row's value. Values are parsed from their
    ''' trimmed text, and a non-numeric cell throws, is logged, and leaves an empty result. For 120,
    ''' 122 and 124, codes 19, 20 and 21 give "120", "124" and "122".
    ''' </summary>
    Private Function GetAggregateValue(ByVal AggregateType As Integer, ByVal MyDataTable As DataTable, ByVal TagConfigId As String, ByVal TagType As String, ByVal TagValueFormat As String) As String
        Dim strPValue As String = String.Empty
        strPValue = String.Empty
        Try
            If AggregateType = 19 Then
                strPValue = MyDataTable.AsEnumerable().Min(Function(x) Convert.ToDouble(x(TagConfigId.ToString).ToString.Trim)).ToString
            ElseIf AggregateType = 20 Then
                strPValue = MyDataTable.AsEnumerable().Max(Function(x) Convert.ToDouble(x(TagConfigId.ToString).ToString.Trim)).ToString
            ElseIf AggregateType = 21 Then
                strPValue = MyDataTable.AsEnumerable().Average(Function(x) Convert.ToDouble(x(TagConfigId.ToString).ToString.Trim)).ToString
            ElseIf AggregateType = 22 Then
                strPValue = MyDataTable.AsEnumerable().Count(Function(x) Convert.ToDouble(x(TagConfigId.ToString).ToString.Trim) <> 0).ToString
            ElseIf AggregateType = 18 Then
                strPValue = MyDataTable.AsEnumerable().Sum(Function(x) Convert.ToDouble(x(TagConfigId.ToString).ToString.Trim)).ToString
            ElseIf AggregateType = 8 Then
                strPValue = MyDataTable.Rows(MyDataTable.Rows.Count - 1)(TagConfigId.ToString).ToString
            Else
                strPValue = MyDataTable.Rows(0)(TagConfigId.ToString).ToString
            End If

            ' Formatting applies only when TagType is "N" or "S". GetMin_Max_FO passes empty
            ' strings, so its values come back as plain numeric text.
            If IsNumeric(strPValue) And (TagType = "N") Then
                If TagValueFormat > 0 Then
                    ' round decimal value
                    strPValue = Math.Round(CDbl(strPValue), CInt(TagValueFormat))
                End If

                strPValue = FormatNumber(strPValue, TagValueFormat, TriState.UseDefault, TriState.UseDefault, TriState.False)
            ElseIf IsDate(strPValue) And (TagType = "S") Then
                strPValue = FormatDateTime(strPValue, TagValueFormat, "DTT")
            End If
        Catch ex As Exception
            WriteErrorLogFile("GetAggregateValue" + vbNewLine + ex.Message)
        Finally
            If Not (IsNothing(MyDataTable)) Then
                MyDataTable.Dispose()
            End If
        End Try
        Return strPValue
    End Function

    ''' <summary>
    ''' Each "|" entry is a comma list used inside an SQL IN clause. The first entry with any
    ''' configuration row for the report's UnitId, ProductId and ReportId is returned, otherwise an
    ''' empty string. Val turns a non-numeric UnitId or ProductId into 0.
    ''' </summary>
    Private Function GetInputUnit_Productwise(ByVal strInputArray() As String) As String
        GetInputUnit_Productwise = String.Empty

        ' TempDataTable is a shared field. It is cleared before and after the lookups, so no table
        ' from them remains in it for the caller.
        If TempDataTable IsNot Nothing Then
            TempDataTable = Nothing
        End If

        For intCount As Integer = 0 To strInputArray.Length - 1
            strQuery = ("SELECT UnitId,ProductId,TagConfigId FROM Reports_Tables_Cells_Controls_Tags WHERE UnitId=" & Val(ReportFormDataTable.Rows(0)("UnitId")) & " AND ProductId=" & Val(ReportFormDataTable.Rows(0)("ProductId")) & " AND ReportId=" & ReportFormDataTable.Rows(0)("ReportId") & " AND TagConfigId IN (" & strInputArray(intCount) & ")")
            TempDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
            If TempDataTable.Rows.Count > 0 Then
                GetInputUnit_Productwise = strInputArray(intCount)
                Exit For
            End If
        Next

        If TempDataTable IsNot Nothing Then
            TempDataTable = Nothing
        End If

    End Function

End Class
