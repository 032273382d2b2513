' Builds a small min/max summary table from logged process data, optionally limited to a hold
' window whose start and end times are read from another table in the dataset. GetMin_Max parses
' the tag specification, which may first be resolved per unit through GetInputUnit_Productwise. It
' then filters the rows and calls GetAggregateValue once per column for the minimum and once for
' the maximum. The class-level fields act as shared scratch state between these methods, so a call
' can overwrite values another method still holds. GetJson flattens rows for the log, while
' GetJson1 and add_ build nested dictionaries from rows linked through a Parent_ column.
Imports System.Web.Script.Serialization
Imports AldeBex_Functions

Public Class clsVelledex_BMP4
    Dim dr As DataRow
    Dim dr1 As DataRow
    Dim dr2 As DataRow
    Dim TempDataTable As DataTable
    Dim TempDataTable1 As DataTable
    Dim TempDataTable2 As DataTable
    Dim intLastCycle As Integer
    Dim intNextRow As Integer = 0
    Dim intRecordCount As Integer
    ''' <summary>
    ''' strArr2 is written both by GetMin_Max and by GetInputUnit_Productwise while it scans
    ''' candidates, so its contents depend on which ran last.
    ''' </summary>
    Dim strArr(), strArr1(), strArr2(), strArr3() As String
    Dim strQuery As String
    Dim strPVValue As String
    Dim strSterilization_Hold_Time As String
    Dim strSPValue As String
    Dim strFOValue As String
    Dim clsPivot As Pivot
    Dim objBackGroundWorker As System.ComponentModel.BackgroundWorker
    Dim objEvalProvider As New EvalProvider
    Public Function GetMin_Max(ByVal DT As DataTable, ByVal DSSource As DataSet, ByVal strTagId As String) As DataTable
        Dim DataTable As DataTable = Nothing
        Try
            If DT IsNot Nothing AndAlso DT.Rows.Count > 0 Then
                ' A pipe-separated spec such as "5,Hold,101,102|7,Hold,201,202" holds one comma
                ' list per unit and is resolved to a single entry. If no entry matches, the result
                ' is an empty string, the strArr2(1) lookup throws, and the outer Catch logs the
                ' error and returns Nothing.
                strArr3 = strTagId.Split("|")
                If strArr3.Length > 1 Then
                    strArr2 = GetInputUnit_Productwise(strArr3).Split(",")
                Else
                    strArr2 = strTagId.Split(",")
                End If
                If strArr2 IsNot Nothing AndAlso strArr2.Length > 0 Then
                    ' Positions in the list are: 0 is "NA" or a marker, 1 is the DSSource table
                    ' name, and 2 and 3 are the TagConfigIds of the hold start and end tags. "NA"
                    ' skips time filtering and aggregates every row.
                    If strArr2(0).ToString <> "NA" Then
                        TempDataTable = DSSource.Tables(strArr2(1)).Copy()
                        dr = Reports_Tables_Cells_Controls_Tags_DT.Select("TagConfigId=" & strArr2(2)).FirstOrDefault()
                        dr1 = Reports_Tables_Cells_Controls_Tags_DT.Select("TagConfigId=" & strArr2(3)).FirstOrDefault()

                        ' Both bounds come from the first row of the source table, at the columns
                        ' named by each tag's TagPath, and are wrapped in # for the
                        ' DataTable.Select date syntax. CopyToDataTable throws when no row falls
                        ' in the window.
                        Me.strQuery = "LogDateTime>=#" & TranslateDateTime(TempDataTable.Rows(0).Item(dr.Item("TagPath"))) & "# AND LogDateTime<=#" & TranslateDateTime(TempDataTable.Rows(0).Item(dr1.Item("TagPath"))) & "#"
                        TempDataTable1 = DT.Select(strQuery).CopyToDataTable

                    Else
                        TempDataTable1 = DT.Copy()
                    End If
                    Try
                        ' This diagnostic logging runs inside its own empty Catch, so a failure
                        ' here never stops the aggregation below.
                        strQuery = "Array String: " & strArr2(0) & vbCrLf & "HOLD START TIME: " & TempDataTable.Rows(0).Item(dr.Item("TagPath")) & vbCrLf & "HOLD END TIME: " & TempDataTable.Rows(0).Item(dr1.Item("TagPath"))
                        modReportFunctions.WriteErrorLogFile(strQuery)
                        strQuery = GetJson(TempDataTable1)
                        modReportFunctions.WriteErrorLogFile(strQuery)
                    Catch ex As Exception
                    End Try
                    If TempDataTable1 IsNot Nothing AndAlso TempDataTable1.Rows.Count > 0 Then
                        ' LogDateTime is dropped so that every remaining column can be treated as
                        ' numeric by the min and max calls.
                        TempDataTable1.Columns.Remove("LogDateTime")
                        ' Clone copies only the schema, so the summary has the same columns as the
                        ' filtered data but no rows.
                        TempDataTable2 = TempDataTable1.Clone
                        dr2 = TempDataTable2.NewRow()
                        dr = TempDataTable2.NewRow
                        dr1 = TempDataTable2.NewRow

                        For intColumnCount As Integer = 0 To TempDataTable1.Columns.Count - 1 Step 1
                            ' 19 selects the minimum and 20 the maximum. TagType is passed empty,
                            ' so GetAggregateValue returns the unformatted Double text.
                            dr(intColumnCount) = GetAggregateValue(19, TempDataTable1, TempDataTable1.Columns(intColumnCount).ToString, String.Empty, String.Empty)
                            dr1(intColumnCount) = GetAggregateValue(20, TempDataTable1, TempDataTable1.Columns(intColumnCount).ToString, String.Empty, String.Empty)
                        Next
                        ' The blank dr2 row is added first, so the result is row 0 empty, row 1
                        ' the minimums and row 2 the maximums.
                        TempDataTable2.Rows.Add(dr2)

                        TempDataTable2.Rows.Add(dr)
                        TempDataTable2.Rows.Add(dr1)
                        TempDataTable2.AcceptChanges()
                    End If
                    ' TempDataTable2 is a field, so a summary built by an earlier call is returned
                    ' again if this call built none.
                    If TempDataTable2 IsNot Nothing AndAlso TempDataTable2.Rows.Count > 0 Then
                        DataTable = TempDataTable2.Copy()
                    End If
                End If
            End If
        Catch ex As Exception
            modReportFunctions.WriteErrorLogFile("GetMin_Max:- " & ex.Message)
        End Try
        Return DataTable
    End Function

    Private Function GetAggregateValue(ByVal AggregateType As Integer, ByVal MyDataTable As DataTable, ByVal TagConfigId As String, ByVal TagType As String, ByVal TagValueFormat As String) As String
        Dim intValue As String = String.Empty
        Try
            If AggregateType = 19 Then
                intValue = MyDataTable.AsEnumerable().Min(Function(x) Convert.ToDouble(x.Item(TagConfigId.ToString).ToString.Trim())).ToString
            ElseIf AggregateType = 20 Then
                intValue = MyDataTable.AsEnumerable().Max(Function(x) Convert.ToDouble(x.Item(TagConfigId.ToString).ToString.Trim())).ToString
            ElseIf AggregateType = 21 Then
                intValue = MyDataTable.AsEnumerable().Average(Function(x) Convert.ToDouble(x.Item(TagConfigId.ToString).ToString.Trim())).ToString
            ElseIf AggregateType = 22 Then
                intValue = MyDataTable.AsEnumerable().Count(Function(x) Convert.ToDouble(x.Item(TagConfigId.ToString).ToString.Trim()) <> 0).ToString
            ElseIf AggregateType = 18 Then
                intValue = MyDataTable.AsEnumerable().Sum(Function(x) Convert.ToDouble(x.Item(TagConfigId.ToString).ToString.Trim())).ToString
            ElseIf AggregateType = 8 Then
                intValue = MyDataTable.Rows(MyDataTable.Rows.Count - 1)(TagConfigId.ToString).ToString
            Else
                intValue = MyDataTable.Rows(0)(TagConfigId.ToString).ToString
            End If
            ' For numeric tags, the value is rounded to TagValueFormat decimals and formatted
            ' without digit grouping. For example, 1234.5 with format "2" becomes "1234.50". A
            ' format that cannot be read as a number throws here and leaves the raw text.
            If IsNumeric(intValue) And TagType = "N" Then
                If CDbl(TagValueFormat) > 0 Then
                    intValue = Math.Round(CDbl(intValue), CInt(TagValueFormat))
                End If
                intValue = FormatNumber(intValue, CInt(TagValueFormat), TriState.UseDefault, TriState.UseDefault, TriState.False)
            ElseIf IsDate(intValue) And TagType = "S" Then
                intValue = modReportFunctions.FormatDateTime(intValue, TagValueFormat, "DTT")
            End If
        Catch ex As Exception
            modReportFunctions.WriteErrorLogFile("GetAggregateValue" & vbCrLf & ex.Message)
        Finally
            If IsNothing(MyDataTable) = False Then MyDataTable.Dispose()
        End Try
        Return intValue
    End Function
    ''' <summary>
    ''' Returns the first comma list whose leading item equals UnitId or Sub_UnitId in the first row
    ''' of ReportFormDataTable. It returns an empty string when that table is empty or nothing
    ''' matches.
    ''' </summary>
    Private Function GetInputUnit_Productwise(ByVal strInputArray() As String) As String
        Dim strOutput As String = String.Empty
        ' Clears the shared TempDataTable so GetMin_Max must load it again from DSSource.
        If TempDataTable IsNot Nothing Then TempDataTable = Nothing
        If ReportFormDataTable IsNot Nothing AndAlso ReportFormDataTable.Rows.Count > 0 Then
            For intF As Integer = 0 To strInputArray.Length - 1 Step 1
                strArr2 = strInputArray(intF).ToString.Split(",")
                If (ReportFormDataTable.Rows(0).Item("UnitId") = strArr2(0) Or ReportFormDataTable.Rows(0)("Sub_UnitId") = strArr2(0)) Then
                    strOutput = strInputArray(intF)
                    Exit For
                End If
            Next
        End If
        If TempDataTable IsNot Nothing Then TempDataTable = Nothing
        Return strOutput
    End Function
    Private Function GetJson(ByVal dt As DataTable) As String
        Dim serializer As New System.Web.Script.Serialization.JavaScriptSerializer()
        ' Each row becomes a column-name-to-value dictionary, so the output is a JSON array of
        ' objects, one per row.
        Return serializer.Serialize(From dr As DataRow In dt.Rows
                                    Select dt.Columns.Cast(Of DataColumn)().ToDictionary(Function(col) col.ColumnName, Function(col) dr(col)))
    End Function
    Private Function GetJson1(ByVal dt As DataTable) As String
        Dim DCjson_String As String
        Dim serial As JavaScriptSerializer
        serial = New System.Web.Script.Serialization.JavaScriptSerializer
        Dim rows As List(Of Dictionary(Of String, Object))
        rows = New List(Of Dictionary(Of String, Object))
        Dim row As Dictionary(Of String, Object) = Nothing

        Try
            ' Root entries are rows whose Parent_ is 'main'. Column 0 supplies the key and column
            ' 2 the value, unless column 2 reads "HAS CHILD" in any case, in which case the value
            ' is the nested dictionary from add_.
            Dim Class1s() As DataRow = dt.Select("Parent_ = 'main'")
            For i As Integer = 0 To Class1s.GetUpperBound(0)
                row = New Dictionary(Of String, Object)
                If UCase(Class1s(i)(2)) <> "HAS CHILD" Then
                    row.Add(Class1s(i)(0), Class1s(i)(2))
                Else
                    row.Add(Class1s(i)(0), add_(dt, Class1s(i)(0)))
                End If
                ' Each root is serialized as its own single-key object, so the result is an array
                ' of objects rather than one merged object.
                rows.Add(row)
            Next
            DCjson_String = serial.Serialize(rows)
        Catch ex As Exception
            MsgBox(ex.ToString)
            ' After the message box, Exit Function returns Nothing because DCjson_String is never
            ' assigned.
            Exit Function
        End Try

        Return DCjson_String

    End Function
    ''' <summary>
    ''' Recursively collects the children of parent_ into one dictionary. Two children with the same
    ''' key make Add throw, and the exception is rethrown up to GetJson1.
    ''' </summary>
    Private Function add_(dt As DataTable, ByVal parent_ As String) As Dictionary(Of String, Object)
        Dim row As Dictionary(Of String, Object) = Nothing
        Try
            Dim Subs() As DataRow = dt.Select("Parent_ = '" & parent_ & "'")
            row = New Dictionary(Of String, Object)
            For j As Integer = 0 To Subs.GetUpperBound(0)
                If UCase(Subs(j)(2)) <> "HAS CHILD" Then
                    row.Add(Subs(j)(0), Subs(j)(2))
                Else
                    row.Add(Subs(j)(0), add_(dt, Subs(j)(0)))
                End If
            Next
        Catch ex As Exception
            Throw
        End Try
        Return row
    End Function
End Class
