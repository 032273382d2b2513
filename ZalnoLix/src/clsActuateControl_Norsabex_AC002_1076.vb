Imports AldeBex_Functions

Public Class clsActuateControl_Norsabex_AC002_1076
    ''' <summary>
    ''' Rows, tables and loop counters are class fields, not locals. A call therefore starts with
    ''' whatever a previous call on the same instance left in them.
    ''' </summary>
    Dim dr, dr1, dr2 As DataRow
    Dim TempDataTable, TempDataTable1, TempDataTable2 As DataTable
    Dim strMergeTableIds() As String
    Dim strQuery As String
    Dim LoopIndex, LoopIndex1 As Integer

    ''' <summary>
    ''' For each comma-separated id, the function looks up the source table name in
    ''' Reports_Tag_DataTable and copies that table from DS. It keeps only rows inside the date
    ''' range and tags them with the id. It appends them to one combined table and re-sorts by the
    ''' first column. It returns Nothing when DS is Nothing, its first table is empty, or no id
    ''' yields rows.
    ''' </summary>
    Public Function GetAlarmEventData(ByVal strTableIds As String, ByVal DS As DataSet, ByVal strFromDate As String, ByVal strToDate As String) As DataTable
        Dim combinedtable As DataTable = Nothing
        Try
            If DS IsNot Nothing Then
                If DS.Tables(0).Rows.Count > 0 Then
                    ' Input "4,7" gives two ids. An empty string gives one empty id, whose lookup
                    ' fails inside the inner Try and is skipped.
                    strMergeTableIds = strTableIds.Split(",")
                    If strMergeTableIds.Length > 0 Then
                        For LoopIndex = 0 To strMergeTableIds.Length - 1
                            ' The two tables are cleared so a failed iteration cannot reuse the
                            ' previous id's rows; a failure leaves TempDataTable1 as Nothing and
                            ' the id is passed over.
                            If TempDataTable IsNot Nothing Then TempDataTable = Nothing
                            If TempDataTable1 IsNot Nothing Then TempDataTable1 = Nothing
                            Try
                                ' If no row matches, dr is Nothing and dr("SourceId") throws into
                                ' the empty inner Catch, which skips this id.
                                dr = Reports_Tag_DataTable.Select("TableId=" & strMergeTableIds(LoopIndex)).FirstOrDefault

                                TempDataTable = DS.Tables(dr("SourceId").ToString).Copy

                                ' The filter column is Date_Time when the table has one, otherwise
                                ' DateTime.
                                If TempDataTable.Columns.Contains("Date_Time") = True Then
                                    strQuery = "(Date_Time >= '" & TranslateDateTime(strFromDate) & "' AND Date_Time <= '" & TranslateDateTime(strToDate) & "')"
                                Else
                                    strQuery = "(DateTime >= '" & TranslateDateTime(strFromDate) & "' AND DateTime <= '" & TranslateDateTime(strToDate) & "')"
                                End If

                                ' CopyToDataTable throws when no row is in range, so ids with no
                                ' matching rows are also skipped.
                                TempDataTable1 = TempDataTable.Select(strQuery).CopyToDataTable
                            Catch ex As Exception
                            End Try

                            If TempDataTable1 IsNot Nothing Then
                                If TempDataTable1.Rows.Count > 0 Then
                                    ' This is a constant expression column, so every row of id 7
                                    ' reads TableId 7. Being added last, it becomes the final
                                    ' column.
                                    TempDataTable1.Columns.Add("TableId", GetType(Int16), strMergeTableIds(LoopIndex))

                                    ' The schema comes from the first table that has rows. Columns
                                    ' are renamed positionally to Col1, Col2 and so on, and only
                                    ' the last keeps its name TableId. Later tables are copied by
                                    ' position, so they need the same order and compatible types;
                                    ' a wider table throws into the outer Catch.
                                    If combinedtable Is Nothing Then
                                        combinedtable = New DataTable
                                        For LoopIndex1 = 0 To TempDataTable1.Columns.Count - 1
                                            If LoopIndex1 = TempDataTable1.Columns.Count - 1 Then
                                                combinedtable.Columns.Add(TempDataTable1.Columns(LoopIndex1).ColumnName, TempDataTable1.Columns(LoopIndex1).DataType)
                                            Else
                                                combinedtable.Columns.Add("Col" & CStr(LoopIndex1 + 1), TempDataTable1.Columns(LoopIndex1).DataType)
                                            End If
                                        Next
                                        combinedtable.AcceptChanges()
                                    End If
                                    dr = Nothing
                                    For LoopIndex1 = 0 To TempDataTable1.Rows.Count - 1
                                        dr = combinedtable.NewRow()
                                        For Count As Integer = 0 To TempDataTable1.Columns.Count - 1
                                            dr(Count) = TempDataTable1.Rows(LoopIndex1)(Count)
                                        Next
                                        combinedtable.Rows.Add(dr)
                                    Next
                                    ' Sorting after each merge interleaves rows from all ids by
                                    ' Col1 ascending. CopyToDataTable builds a new table each
                                    ' time.
                                    combinedtable = combinedtable.Select(String.Empty, combinedtable.Columns(0).ColumnName & " ASC").CopyToDataTable
                                    combinedtable.AcceptChanges()
                                End If
                            End If
                        Next
                    End If
                End If
            End If
        Catch ex As Exception
            ' Rows merged before the failure are still returned.
            WriteErrorLogFile("GetAlarmEventData:- " & ex.Message)
        Finally
            If TempDataTable IsNot Nothing Then TempDataTable.Dispose()
            If TempDataTable1 IsNot Nothing Then TempDataTable1.Dispose()
            If TempDataTable2 IsNot Nothing Then TempDataTable2.Dispose()

            If dr IsNot Nothing Then dr = Nothing
        End Try
        Return combinedtable
    End Function

End Class
