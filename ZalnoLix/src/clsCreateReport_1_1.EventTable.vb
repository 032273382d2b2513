' Builds report tables from tag data, using layout rows read from the SQLite configuration
' database and source rows held in DataTables. CreateEventTable reads a table's cell, control and
' tag layout and names columns from the row-1 controls. It then turns each filtered source event
' into one output row and stores the span from first start to last end in ReportFormDataTable.
' FormulaTagIds gathers the tag ids that formulas and brace placeholders refer to into a
' comma-separated string. GetAggregateValue reduces one tag column to a single formatted value.
' The methods share class-level members such as strQuery, MyTempDataTable, MyReports_Tables and
' ReportFormDataTable.
Imports AldeBex_Functions
Imports System.Data.SQLite

Partial Public Class clsCreateReport_1_1
    ''' <summary>
    ''' Returns an event grid with one column per table column and one row per selected event; if
    ''' the input is Nothing or empty, the result has no columns or rows, and on an error the partly
    ''' filled table is returned after logging.
    ''' </summary>
    Private Function CreateEventTable(ByVal lngTableId As Long, ByVal TableDataTable As DataTable) As DataTable
        Dim tempDataTable As New DataTable
        Dim MyDataTable1 As DataTable = Nothing, FilterSourceEvents As DataTable = Nothing
        Dim MyDataTable2 As DataTable = Nothing
        Dim MyDataTable3 As DataTable = Nothing, MyDataTable4 As DataTable = Nothing
        Dim EventsIndexLoop1 As Integer, EventsIndexLoop2 As Integer, ColHeaderStr As String, wherestring As String, EndTimeWhereClause As String
        Dim TableDataRows As DataRow = Nothing
        ' Holds the index of this table's row in MyReports_Tables, not a column; that row supplies
        ' TableCols, StartSourceId and the where-field settings used below.
        Dim lngStartTimeHeaderCol As Integer = MyReports_Tables.Rows.IndexOf(MyReports_Tables.Select("TableId=" & lngTableId).FirstOrDefault), TempArray() As String
        Dim ColumnNoStartTime As Integer = 0, ColumnNoEndTime As Integer = 0
        Try
            If Not IsNothing(TableDataTable) Then
                If TableDataTable.Rows.Count > 0 Then
                    ' The LEFT JOIN keeps tag bindings that have no Tag_Configuration row, and for
                    ' those TagName and SourceId come back null.
                    strQuery = "SELECT RTC.ColumnNo,RTC.RowNo,RTCC.ControlId,RTCC.ControlType,RCCT.TagConfigId,RCCT.TagValueSeparator,RCCT.TagValuePosition,TC.TagName,TC.SourceId FROM Reports_Tables_Cells_Controls_Tags RCCT 
                            INNER JOIN Reports_Tables_Cells_Controls RTCC ON RCCT.ControlId=RTCC.ControlId
                            INNER JOIN Reports_Tables_Cells RTC ON RTC.CellId=RTCC.CellId
                            LEFT JOIN Tag_Configuration TC ON TC.TagConfigId=RCCT.TagConfigId
                            WHERE RTC.TableId=" & lngTableId
                    MyDataTable1 = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
                    If Not IsNothing(MyDataTable1) Then
                        If MyDataTable1.Rows.Count > 0 Then
                            ' Each header is taken from the first row-1 control in the column,
                            ' named as control type and control id joined by an underscore. For
                            ' example, type text "T" and id 15 give "T_15". A column with no row-1
                            ' cell makes Rows(0) throw, which ends the method through the outer
                            ' catch.
                            For EventsIndexLoop1 = 0 To MyReports_Tables.Rows(lngStartTimeHeaderCol)("TableCols") - 1
                                MyDataTable2 = CopyToDataTable(MyDataTable1.Select("RowNo=1 And ColumnNo=" & EventsIndexLoop1))
                                ColHeaderStr = GetControlType(MyDataTable2.Rows(0)("ControlType")) & "_" & MyDataTable2.Rows(0)("ControlId")
                                If tempDataTable.Columns.Contains(ColHeaderStr) = False Then tempDataTable.Columns.Add(ColHeaderStr)
                                tempDataTable.AcceptChanges()
                                ' The EventStartDateTime and EventEndDateTime control types mark
                                ' the start-time and end-time columns; if either is absent its
                                ' index stays 0.
                                If tempDataTable.Columns(EventsIndexLoop1).ToString.Split("_")(0) = GetControlType(Control_Type.EventStartDateTime) Then
                                    ColumnNoStartTime = EventsIndexLoop1
                                ElseIf tempDataTable.Columns(EventsIndexLoop1).ToString.Split("_")(0) = GetControlType(Control_Type.EventEndDateTime) Then
                                    ColumnNoEndTime = EventsIndexLoop1
                                End If
                            Next
                            ' The "& """ turns DBNull into an empty string. When a start-time
                            ' where field is configured, SQLWhereCaluse builds the filter from the
                            ' table settings and the first source row; otherwise every source row
                            ' counts as an event.
                            If (MyReports_Tables.Rows(lngStartTimeHeaderCol)("EventStartTimeWhereField1") & "") <> String.Empty Then
                                wherestring = SQLWhereCaluse(MyReports_Tables.Rows(lngStartTimeHeaderCol), "EventStartTime", TableDataTable.Rows(0))
                                FilterSourceEvents = CopyToDataTable(TableDataTable.Select(wherestring))
                            Else
                                FilterSourceEvents = TableDataTable.Copy
                            End If
                            If Not IsNothing(FilterSourceEvents) Then
                                If FilterSourceEvents.Rows.Count > 0 Then
                                    ' One output row is built for each filtered event, and each
                                    ' column is filled from the tag bound in that column.
                                    For EventsIndexLoop1 = 0 To FilterSourceEvents.Rows.Count - 1
                                        TableDataRows = tempDataTable.NewRow
                                        For EventsIndexLoop2 = 0 To MyReports_Tables.Rows(lngStartTimeHeaderCol)("TableCols") - 1
                                            Try
                                                MyDataTable3 = Nothing
                                                ' Keeps only bindings in this column that have a tag
                                                ' name and belong to the table's start source; if
                                                ' Select or the copy fails, MyDataTable3 stays
                                                ' Nothing and the cell is left empty.
                                                strQuery = "TagName<>'' AND SourceId=" & MyReports_Tables.Rows(lngStartTimeHeaderCol)("StartSourceId") & " AND ColumnNo=" & EventsIndexLoop2
                                                MyDataTable3 = CopyToDataTable(MyDataTable1.Select(strQuery))
                                            Catch ex As Exception
                                            End Try
                                            If Not IsNothing(MyDataTable3) Then
                                                If MyDataTable3.Rows.Count > 0 Then
                                                    ' An end-time cell does not come from the event row.
                                                    ' It searches all source rows with a where clause
                                                    ' built against the current event, sorts them on the
                                                    ' tag column in descending order, and takes the
                                                    ' first, so the cell gets the largest matching
                                                    ' value.
                                                    If tempDataTable.Columns(EventsIndexLoop2).ColumnName.ToString.Split("_")(0) = GetControlType(Control_Type.EventEndDateTime) Then
                                                        If (MyReports_Tables.Rows(lngStartTimeHeaderCol)("EventEndTimeWhereField1") & "") <> String.Empty Then
                                                            EndTimeWhereClause = SQLWhereCaluse(MyReports_Tables.Rows(lngStartTimeHeaderCol), "EventEndTime", FilterSourceEvents.Rows(EventsIndexLoop1))
                                                            MyDataTable4 = CopyToDataTable(TableDataTable.Select(EndTimeWhereClause, MyDataTable3.Rows(0).Item("TagName").ToString & " DESC"))
                                                            TableDataRows(EventsIndexLoop2) = MyDataTable4.Rows(0).Item(MyDataTable3.Rows(0).Item("TagName"))
                                                        Else
                                                            TableDataRows(EventsIndexLoop2) = "Where Condition Missing"
                                                        End If
                                                    Else
                                                        ' With no separator the tag's own column is copied.
                                                        ' Otherwise Tag2Value is split and the 1-based
                                                        ' position is picked: for example "A;B;C" with
                                                        ' separator ";" and position 2 gives "B".
                                                        If MyDataTable3.Rows(0)("TagValueSeparator").ToString.Trim = String.Empty Then
                                                            TableDataRows(EventsIndexLoop2) = FilterSourceEvents.Rows(EventsIndexLoop1).Item(MyDataTable3.Rows(0).Item("TagName"))
                                                        Else
                                                            TempArray = FilterSourceEvents.Rows(EventsIndexLoop1).Item("Tag2Value").ToString.Split(MyDataTable3.Rows(0).Item("TagValueSeparator").ToString.Trim)
                                                            TableDataRows(EventsIndexLoop2) = TempArray(MyDataTable3.Rows(0).Item("TagValuePosition") - 1)
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        Next
                                        ' AcceptChanges after each added row keeps the grid with
                                        ' no pending changes.
                                        tempDataTable.Rows.Add(TableDataRows)
                                        tempDataTable.AcceptChanges()
                                    Next
                                    If Not IsNothing(tempDataTable) Then
                                        If tempDataTable.Rows.Count > 0 Then
                                            Try
                                                ' The duration runs from the start time in the first
                                                ' row to the end time in the last row, so it relies
                                                ' on rows being in event order. A time column that
                                                ' was not found uses index 0. A failure to parse is
                                                ' swallowed and leaves TotalEventDuration unchanged.
                                                DateDuration = CDate(TranslateDateTime(tempDataTable.Rows(tempDataTable.Rows.Count - 1)(ColumnNoEndTime).ToString)).Subtract(CDate(TranslateDateTime(tempDataTable.Rows(0)(ColumnNoStartTime).ToString)))
                                                ReportFormDataTable.Rows(0)("TotalEventDuration") = DateDuration
                                                ReportFormDataTable.AcceptChanges()
                                            Catch ex As Exception
                                            End Try
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            WriteErrorLogFile("CreateEventTable:- " & ex.Message)
        Finally
            ' Only the intermediate tables are disposed, and MyDataTable2, 3 and 4 hold only the
            ' last iteration's table; tempDataTable is returned to the caller undisposed.
            If Not IsNothing(MyDataTable1) Then MyDataTable1.Dispose()
            If Not IsNothing(MyDataTable2) Then MyDataTable2.Dispose()
            If Not IsNothing(FilterSourceEvents) Then FilterSourceEvents.Dispose()
            If Not IsNothing(MyDataTable3) Then MyDataTable3.Dispose()
            If Not IsNothing(MyDataTable4) Then MyDataTable4.Dispose()

            If Not IsNothing(TableDataRows) Then TableDataRows = Nothing
        End Try
        Return tempDataTable
    End Function
    ''' <summary>
    ''' Returns a comma-separated list of tag ids built in the class-level strFloatTagIds, in two
    ''' passes. The first pass reads the colour, font and text replacement conditions. The second
    ''' reads brace placeholders in control text.
    ''' </summary>
    Private Function FormulaTagIds(ByVal lngTableId As Long) As String
        Dim IndexLoop2 As Integer
        strQuery = "Select ReplaceColorCondition,ReplaceFontCondition,ReplaceTextCondition From            
            Reports_Tables_Cells_Controls_Tags RTCCT 
            Inner Join Reports_Tables_Cells_Controls RTCC On RTCC.ControlId=RTCCT.ControlId
            Inner Join Reports_Tables_Cells RTC On RTC.CellId=RTCC.CellId
            Where RTC.TableId=" & lngTableId & "
            And ((ReplaceColorCondition IS NOT NULL Or trim(ReplaceColorCondition) <> '')
            Or (ReplaceFontCondition IS NOT NULL Or trim(ReplaceFontCondition) <> '')
            Or (ReplaceTextCondition IS NOT NULL Or trim(ReplaceTextCondition) <> ''))"
        ' A non-empty Sub_UnitId takes priority over UnitId. Bindings with a null UnitId always
        ' match, and single quotes are doubled before being placed in the SQL text.
        If (ReportFormDataTable.Rows(0)("UnitId") & "" <> String.Empty) And (ReportFormDataTable.Rows(0)("Sub_UnitId") & "" = String.Empty) Then
            strQuery &= " AND (UnitId='" & (ReportFormDataTable.Rows(0)("UnitId") & "").ToString.Replace("'", "''") & "' Or UnitId is null)"
        ElseIf (ReportFormDataTable.Rows(0)("Sub_UnitId") & "" <> String.Empty) Then
            strQuery &= " And (UnitId='" & (ReportFormDataTable.Rows(0)("Sub_UnitId") & "").ToString.Replace("'", "''") & "' Or UnitId is null)"
        End If
        MyTempDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
        strFloatTagIds = String.Empty
        If Not MyTempDataTable Is Nothing Then
            If MyTempDataTable.Rows.Count Then
                For indexLoop1 = 0 To MyTempDataTable.Rows.Count - 1
                    Try
                        If (MyTempDataTable.Rows(indexLoop1)("ReplaceColorCondition") & "" <> String.Empty _
                        Or MyTempDataTable.Rows(indexLoop1)("ReplaceFontCondition") & "" <> String.Empty _
                        Or MyTempDataTable.Rows(indexLoop1)("ReplaceTextCondition") & "" <> String.Empty) Then
                            strStringArray = Nothing
                            ' Only the first condition that contains "~" is parsed, checked in the
                            ' order colour, font, text; a row with none of them is skipped.
                            If (MyTempDataTable.Rows(indexLoop1)("ReplaceColorCondition") & "").ToString.Contains("~") Then
                                strStringArray = MyTempDataTable.Rows(indexLoop1)("ReplaceColorCondition").Split("|")
                            ElseIf (MyTempDataTable.Rows(indexLoop1)("ReplaceFontCondition") & "").ToString.Contains("~") Then
                                strStringArray = MyTempDataTable.Rows(indexLoop1)("ReplaceFontCondition").Split("|")
                            ElseIf (MyTempDataTable.Rows(indexLoop1)("ReplaceTextCondition") & "").ToString.Contains("~") Then
                                strStringArray = MyTempDataTable.Rows(indexLoop1)("ReplaceTextCondition").Split("|")
                            End If
                            If strStringArray Is Nothing Then Continue For
                            For IndexLoop2 = 0 To strStringArray.Length - 1
                                ' An empty first segment means the condition holds no formulas, so
                                ' the whole row is abandoned.
                                If strStringArray(0) = String.Empty Or strStringArray(0) = Nothing Then Exit For
                                ' Each "|" segment must split on "^" into at least seven non-empty
                                ' parts. The seventh is split on "~" and its second piece is the
                                ' tag id: "a^b^c^d^e^f^g~12" gives "12".
                                strFormulaArray = strStringArray(IndexLoop2).Split({"^"}, StringSplitOptions.RemoveEmptyEntries)
                                If strFormulaArray.Length < 7 Then Continue For
                                strFormulaArray = strFormulaArray(6).Split("~")
                                ' Wrapping both sides in commas makes the duplicate test match
                                ' whole ids, so with ",12,5," the id "1" is not taken as present
                                ' but "12" is.
                                If ("," & strFloatTagIds & ",").Contains("," & strFormulaArray(1) & ",") = False Then
                                    If Not strFloatTagIds = String.Empty Then strFloatTagIds &= ","
                                    strFloatTagIds &= strFormulaArray(1)
                                End If
                            Next
                        End If
                    Catch ex As Exception
                    End Try
                Next
            End If
        End If

        strQuery = "Select ControlText From Reports_Tables_Cells_Controls_Tags RTCCT
                    Inner Join Reports_Tables_Cells_Controls RTCC On RTCCT.ControlId=RTCC.ControlId
                    Inner Join Reports_Tables_Cells RTC On RTC.CellId=RTCC.CellId
                    Where RTC.TableId=" & lngTableId & " AND ControlText <> '' "
        If (ReportFormDataTable.Rows(0)("UnitId") & "" <> String.Empty) And (ReportFormDataTable.Rows(0)("Sub_UnitId") & "" = String.Empty) Then
            strQuery &= " AND (UnitId='" & (ReportFormDataTable.Rows(0)("UnitId") & "").ToString.Replace("'", "''") & "' OR UnitId IS NULL )"
        ElseIf (ReportFormDataTable.Rows(0)("Sub_UnitId") & "" <> String.Empty) Then
            strQuery &= " And (UnitId='" & (ReportFormDataTable.Rows(0)("Sub_UnitId") & "").ToString.Replace("'", "''") & "' OR UnitId IS NULL)"
        End If
        MyTempDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
        ' When this query fails or finds no rows, only the ids gathered from the conditions above
        ' are returned.
        If MyTempDataTable Is Nothing Then Return strFloatTagIds
        If MyTempDataTable.Rows.Count = 0 Then Return strFloatTagIds
        For indexLoop1 = 0 To MyTempDataTable.Rows.Count - 1
            Try
                ' Every "{...}" placeholder adds the text before its "}". For example "Sum
                ' {12}+{7}" splits into "Sum ", "12}+" and "7}", which yields 12 and 7. This pass
                ' appends with no duplicate check, so an id can appear twice.
                If MyTempDataTable.Rows(indexLoop1)("ControlText").ToString.Contains("{") Then
                    strFormulaArray = MyTempDataTable.Rows(indexLoop1)("ControlText").Split({"{"}, StringSplitOptions.RemoveEmptyEntries)
                    For IndexLoop2 = 0 To strFormulaArray.Length - 1
                        If strFormulaArray(IndexLoop2).Contains("}") Then
                            strStringArray = strFormulaArray(IndexLoop2).Split({"}"}, StringSplitOptions.RemoveEmptyEntries)
                            If Not strFloatTagIds = String.Empty Then strFloatTagIds &= ","
                            strFloatTagIds &= strStringArray(0)
                        End If
                    Next
                End If
            Catch ex As Exception
            End Try
        Next

        ' Only the table from the second query is disposed here, since MyTempDataTable was
        ' reassigned.
        If Not MyTempDataTable Is Nothing Then
            MyTempDataTable.Dispose()
        End If

        Return strFloatTagIds
    End Function
    ''' <summary>
    ''' Columns are addressed by the tag config id as text. Min, Max, Avg and Sum read each value as
    ''' Double, and Count counts rows whose value is greater than 0. AggregateType 8 takes the last
    ''' row, and any other unmatched type takes the first row.
    ''' </summary>
    Private Function GetAggregateValue(ByVal AggregateType As Integer, ByVal MyDataTable As DataTable, ByVal TagConfigId As Integer, ByVal TagType As String, ByVal TagValueFormat As String) As String
        Dim TempStr As String = String.Empty
        Try
            If AggregateType = ControlDataPosition.Min_Value Then ''Min
                TempStr = MyDataTable.AsEnumerable.Min(Function(u) u.Field(Of Double)(TagConfigId.ToString)).ToString
            ElseIf AggregateType = ControlDataPosition.Max_Value Then ''Max
                TempStr = MyDataTable.AsEnumerable.Max(Function(u) u.Field(Of Double)(TagConfigId.ToString)).ToString
            ElseIf AggregateType = ControlDataPosition.Avg_Value Then ''Avg
                TempStr = MyDataTable.AsEnumerable.Average(Function(tc) tc.Field(Of Double)(TagConfigId.ToString)).ToString
            ElseIf AggregateType = ControlDataPosition.Count_Value Then ''Cnt
                TempStr = MyDataTable.AsEnumerable.Count(Function(u) u(TagConfigId.ToString) > 0).ToString
            ElseIf AggregateType = ControlDataPosition.Sum_Value Then ''Sum
                TempStr = MyDataTable.AsEnumerable.Sum(Function(tc) tc.Field(Of Double)(TagConfigId.ToString)).ToString
            ElseIf AggregateType = 8 Then ''Last
                TempStr = MyDataTable.Rows(MyDataTable.Rows.Count - 1)(TagConfigId.ToString).ToString
            Else ''First
                TempStr = MyDataTable.Rows(0)(TagConfigId.ToString).ToString
            End If
            ' A numeric value of type "N" is rounded to TagValueFormat decimals and formatted
            ' without digit grouping: 3.14159 with format "2" becomes "3.14". A date of type "S"
            ' goes through the class's three-argument FormatDateTime.
            If IsNumeric(TempStr) And TagType = "N" Then
                If TagValueFormat > 0 Then TempStr = Math.Round(CDbl(TempStr), CInt(TagValueFormat))
                TempStr = FormatNumber(TempStr, CInt(TagValueFormat), TriState.UseDefault, TriState.UseDefault, TriState.False)
            ElseIf IsDate(TempStr) And TagType = "S" Then
                TempStr = FormatDateTime(TempStr, TagValueFormat, "DTT")
            End If
        Catch ex As Exception
            ' Any failure, such as a null or non-Double cell, is logged and the value built so
            ' far, often empty, is returned.
            WriteErrorLogFile("GetAggregateValue" & vbNewLine & ex.Message)
        Finally
            ' The caller's table is disposed here, so it must not be used after this call.
            If Not IsNothing(MyDataTable) Then MyDataTable.Dispose()
        End Try
        Return TempStr
    End Function
End Class
