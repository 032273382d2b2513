Imports Microsoft.VisualBasic
Imports System.IO
Imports OpcRcw.Comn
Imports OpcRcw.Da
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports System.Math
Imports System.Security.Permissions
Imports System.Threading.Thread
Imports AldeBex_Functions
Imports System.Web.Script.Serialization
Imports Newtonsoft.Json
Imports Opc.Ua
Imports Siemens.UAClientUA
Imports System.Data.SQLite



Partial Public Class clsCreateReport_1_1

    ''' <summary>
    ''' Builds one batch of EXEC calls to [IS].[udsp_getTagTable], one per row of MyTempDataTable.
    ''' Each call uses the same report window, shifted back by TimeOffSet minutes. The result is
    ''' also left in the class field strQuery. The raw-data path runs the batch as a DataSet and
    ''' merges the separate result sets.
    ''' </summary>
    Private Function PCS7TableSQlQuery() As String
        Dim strTmp, strFromDateTime, strToDateTime As String

        strTmp = String.Empty
        strQuery = String.Empty

        'Get the filter
        If ReportFormDataTable.Rows(0)("ReportType") = "BH" Then
            ' The window is chosen as follows: ReportType BH takes the batch times, a non-empty
            ' ShiftId (the & "" turns DBNull into an empty string) takes the shift times, and
            ' anything else takes FromDateTime and ToDateTime. Val reads a non-numeric offset as
            ' 0. For example, offset 330 turns a 15:30 start into 10:00. The raw-data path later
            ' adds the offset back to the PCS rows.
            strFromDateTime = DateAdd("n", -Val(MyTempDataTable.Rows(0)("TimeOffSet").ToString), TranslateDateTime(ReportFormDataTable.Rows(0)("BatchStartTime")))
            strToDateTime = DateAdd("n", -Val(MyTempDataTable.Rows(0)("TimeOffSet").ToString), TranslateDateTime(ReportFormDataTable.Rows(0)("BatchEndTime")))
        ElseIf ReportFormDataTable.Rows(0)("ShiftId") & "" <> String.Empty Then
            strFromDateTime = DateAdd("n", -Val(MyTempDataTable.Rows(0)("TimeOffSet").ToString), TranslateDateTime(ReportFormDataTable.Rows(0)("ShiftStartTime")))
            strToDateTime = DateAdd("n", -Val(MyTempDataTable.Rows(0)("TimeOffSet").ToString), TranslateDateTime(ReportFormDataTable.Rows(0)("ShiftEndTime")))
        Else
            strFromDateTime = DateAdd("n", -Val(MyTempDataTable.Rows(0)("TimeOffSet").ToString), TranslateDateTime(ReportFormDataTable.Rows(0)("FromDateTime")))
            strToDateTime = DateAdd("n", -Val(MyTempDataTable.Rows(0)("TimeOffSet").ToString), TranslateDateTime(ReportFormDataTable.Rows(0)("ToDateTime")))
        End If

        ' DateAdd returns a Date that is implicitly converted into this String variable, so both
        ' ends are passed through TranslateDateTime again before they go into the SQL text.
        strFromDateTime = TranslateDateTime(strFromDateTime)
        ' The end is moved one second later, so 10:00:00 becomes 10:00:01. The alarm/event query
        ' below keeps its end unchanged.
        strToDateTime = TranslateDateTime(DateAdd("S", 1, TranslateDateTime(strToDateTime)))

        ' Every tag uses the offset from row 0 and the same window. Only the tag id changes from
        ' one EXEC to the next.
        For indexLoop = 0 To MyTempDataTable.Rows.Count - 1
            strTmp = MyTempDataTable.Rows(indexLoop)("TagId")
            ' Single quotes in TagId are doubled so that the N'' literal stays closed. The
            ' statements are joined with ";" and no separator line.
            strQuery = strQuery & "EXEC [IS].[udsp_getTagTable]
		                           @tagIds =  N'" & Replace(strTmp, "'", "''") & "',
		                           @TimeBegin = N'" & strFromDateTime & "',
                                   @TimeEnd = N'" & strToDateTime & "';"

        Next

        Return strQuery

    End Function

    ''' <summary>
    ''' Builds a single EXEC of [IS].[udsp_getMessageTable] over the same offset window as the tag
    ''' query. The BadQualityValue column is passed as the project UID and locale 1033 is used. The
    ''' condition is taken from SourceFilter and the result is capped at 5000 rows.
    ''' </summary>
    Private Function PCS7_AlarmEvent_TableSQlQuery() As String
        Dim strFromDateTime, strToDateTime As String

        strQuery = String.Empty

        'Get the filter
        If ReportFormDataTable.Rows(0)("ReportType") = "BH" Then
            strFromDateTime = DateAdd("n", -Val(MyTempDataTable.Rows(0)("TimeOffSet").ToString), TranslateDateTime(ReportFormDataTable.Rows(0)("BatchStartTime")))
            strToDateTime = DateAdd("n", -Val(MyTempDataTable.Rows(0)("TimeOffSet").ToString), TranslateDateTime(ReportFormDataTable.Rows(0)("BatchEndTime")))
        ElseIf ReportFormDataTable.Rows(0)("ShiftId") & "" <> String.Empty Then
            strFromDateTime = DateAdd("n", -Val(MyTempDataTable.Rows(0)("TimeOffSet").ToString), TranslateDateTime(ReportFormDataTable.Rows(0)("ShiftStartTime")))
            strToDateTime = DateAdd("n", -Val(MyTempDataTable.Rows(0)("TimeOffSet").ToString), TranslateDateTime(ReportFormDataTable.Rows(0)("ShiftEndTime")))
        Else
            strFromDateTime = DateAdd("n", -Val(MyTempDataTable.Rows(0)("TimeOffSet").ToString), TranslateDateTime(ReportFormDataTable.Rows(0)("FromDateTime")))
            strToDateTime = DateAdd("n", -Val(MyTempDataTable.Rows(0)("TimeOffSet").ToString), TranslateDateTime(ReportFormDataTable.Rows(0)("ToDateTime")))
        End If

        strFromDateTime = TranslateDateTime(strFromDateTime)
        strToDateTime = TranslateDateTime(strToDateTime)

        ' Every {BatchId} placeholder in SourceFilter is replaced with the form's BatchId, with
        ' its quotes doubled. For example, "Batch='{BatchId}'" with BatchId 42 becomes
        ' "Batch='42'".
        Dim strCondition As String = MyTempDataTable.Rows(0)("SourceFilter").ToString.Replace("{BatchId}", Replace(ReportFormDataTable.Rows(0)("BatchId").ToString, "'", "''"))

        strQuery = strQuery & "EXEC [IS].[udsp_getMessageTable]
		                           @projectUID =  '" & Replace(MyTempDataTable.Rows(0)("BadQualityValue").ToString, "'", "''") & "',
                                   @lcid = 1033,
		                           @timeBegin = N'" & strFromDateTime & "',
                                   @timeEnd = N'" & strToDateTime & "',
		                           @ExpressionCondition='" & strCondition & "',
                                   @maxcount = 5000;"

        Return strQuery

    End Function

    ''' <summary>
    ''' Builds T-SQL that turns a long table with one row per tag value into one column per tag. The
    ''' innermost layer reads the float table, plus the string and digital tables through UNION ALL,
    ''' filtered to the tag list. The middle layer applies the time offset and the report window.
    ''' The outer layer runs PIVOT with Max. SourceFilter is split on ";": part 0 extends the inner
    ''' WHERE, and part 1 filters around the finished pivot.
    ''' </summary>
    Private Function PivotTableSQlQuery()
        strFloatTagIds = String.Empty
        strPivotQuery = String.Empty
        strQuery = String.Empty
        strSelect = String.Empty
        If Not IsNothing(MyTempDataTable) Then
            If MyTempDataTable.Rows.Count > 0 Then
                If Not IsNothing(MyTemp3DataTable) Then MyTemp3DataTable = Nothing
                ' ToTable(True, "TableId") keeps only the distinct TableIds. SQLWhereCaluse is
                ' used only when all tags come from one table. TableIds 3 and 3 give one row, so
                ' the clause applies. TableIds 3 and 4 give two rows, so the clause stays empty.
                MyTemp3DataTable = MyTempDataTable.DefaultView.ToTable(True, "TableId")

                If MyTemp3DataTable.Rows.Count = 1 Then strWhereClause = SQLWhereCaluse() Else strWhereClause = String.Empty
                If Not IsNothing(MyTemp3DataTable) Then MyTemp3DataTable = Nothing

                ' Any exception from the filter part, including one from CustomQuery, is
                ' swallowed, and strWhereClause keeps its earlier value.
                Try
                    If MyTempDataTable.Rows(0)("SourceFilter").ToString & "" <> String.Empty Then
                        If MyTempDataTable.Rows(0)("SourceFilter").ToString.Split(";")(0) <> String.Empty Then
                            strWhereClause = strWhereClause & " " & CustomQuery(MyTempDataTable.Rows(0)("SourceFilter").ToString.Split(";")(0).ToString)
                        End If
                    End If
                Catch
                End Try

            End If
        End If

        ' Duplicate tags are skipped. Wrapping the list in commas makes Contains match whole
        ' entries only, so 'A' is not found inside 'AB'. Tags A, B, A give "'A','B'" and "[A] As
        ' [c1],[B] As [c2]". The first occurrence's TagConfigId names the column.
        For indexLoop = 0 To MyTempDataTable.Rows.Count - 1

            If Not ("," & strFloatTagIds & ",").Contains(",'" + Replace(MyTempDataTable.Rows(indexLoop)("TagId").ToString, "'", "''") + "',") Then

                If strFloatTagIds <> String.Empty Then strFloatTagIds = strFloatTagIds & ","
                strFloatTagIds = strFloatTagIds & "'" & Replace(MyTempDataTable.Rows(indexLoop)("TagId").ToString, "'", "''") & "'"

                If strSelect <> String.Empty Then strSelect = strSelect & ","
                strSelect = strSelect & "[" & MyTempDataTable.Rows(indexLoop)("TagId").ToString.Replace("]", "]]") & "] As [" & MyTempDataTable.Rows(indexLoop)("TagConfigId") & "]"

            End If

            ' The PIVOT IN list is deduplicated separately, in bracketed form, because PIVOT needs
            ' each column once.
            If Not ("," & strPivotQuery & ",").Contains(",[" + MyTempDataTable.Rows(indexLoop)("TagId") + "],") Then
                If strPivotQuery <> String.Empty Then strPivotQuery = strPivotQuery & ","
                strPivotQuery = strPivotQuery & "[" & MyTempDataTable.Rows(indexLoop)("TagId").ToString.Replace("]", "]]") & "]"
            End If

        Next

        ' When ContainsSpecialChars is true, DateTimeCol is used as an expression without
        ' brackets. Otherwise it is bracketed as a plain column name.
        If ContainsSpecialChars(MyTempDataTable.Rows(0)("DateTimeCol").ToString) Then
            strQuery = strQuery & "Select " & MyTempDataTable.Rows(0)("DateTimeCol") & " As LogDateTime"
        Else
            strQuery = strQuery & "Select [" & MyTempDataTable.Rows(0)("DateTimeCol") & "] As LogDateTime"
        End If

        strQuery = strQuery & ",[" & MyTempDataTable.Rows(0)("TagIdValueCol") & "]"

        ' When a string table is configured, the value is cast to nvarchar(MAX). strQuery is
        ' reused for every branch of the UNION, so the float, string and digital selects all
        ' return the same column types.
        If MyTempDataTable.Rows(0)("StringDataTable") & "" <> String.Empty Then
            strQuery = strQuery & ",Cast([" & MyTempDataTable.Rows(0)("TagValueCol") & "] As nvarchar(MAX)) As [" & MyTempDataTable.Rows(0)("TagValueCol") & "]"
        Else
            strQuery = strQuery & ",[" & MyTempDataTable.Rows(0)("TagValueCol") & "]"
        End If

        ' strDataTableQuery, strStringDataTableQuery and strDigitalDataTableQuery are class
        ' fields. Each one gets the same tag list and the same WHERE clause.
        strDataTableQuery = strQuery & " FROM [" & MyTempDataTable.Rows(0)("DataTable") & "](nolock) "
        strDataTableQuery = strDataTableQuery & " WHERE [" & MyTempDataTable.Rows(0)("TagIdValueCol") & "] In (" & strFloatTagIds & ")"
        strDataTableQuery = strDataTableQuery & " " & strWhereClause

        strStringDataTableQuery = String.Empty
        'If the string Table is different from the float table, then pick the values from that file
        If MyTempDataTable.Rows(0)("StringDataTable") & "" <> String.Empty Then
            strStringDataTableQuery = vbCrLf & "UNION  ALL" & vbCrLf & strQuery & " FROM [" & MyTempDataTable.Rows(0)("StringDataTable") & "](nolock) "
            strStringDataTableQuery = strStringDataTableQuery & " WHERE [" & MyTempDataTable.Rows(0)("TagIdValueCol") & "] In (" & strFloatTagIds & ")"
            strStringDataTableQuery = strStringDataTableQuery & " " & strWhereClause
        End If

        strDigitalDataTableQuery = String.Empty
        'If the Digital Table is different from the float table, then pick the values from that file
        If MyTempDataTable.Rows(0)("DigitalDataTable") & "" <> String.Empty Then
            strDigitalDataTableQuery = vbCrLf & "UNION  ALL" & vbCrLf & strQuery & " FROM [" & MyTempDataTable.Rows(0)("DigitalDataTable") & "](nolock) "
            strDigitalDataTableQuery = strDigitalDataTableQuery & " WHERE [" & MyTempDataTable.Rows(0)("TagIdValueCol") & "] In (" & strFloatTagIds & ")"
            strDigitalDataTableQuery = strDigitalDataTableQuery & " " & strWhereClause
        End If

        strQuery = strDataTableQuery & strStringDataTableQuery & strDigitalDataTableQuery

        ' The middle layer adds TimeOffSet minutes to LogDateTime and renames the columns to TagId
        ' and TagValue for the pivot. With offset 330, a stored time of 04:30 becomes 10:00.
        strQuery = " Select DateAdd(n, " & MyTempDataTable.Rows(0)("TimeOffSet").ToString & ",LogDateTime) As LogDateTime
                            ,[" & MyTempDataTable.Rows(0)("TagIdValueCol") & "] as [TagId]
                            ,[" & MyTempDataTable.Rows(0)("TagValueCol") & "] as TagValue FROM (" & strQuery & ") MT"

        ' The window is compared in offset time, and BETWEEN includes both ends, so a row exactly
        ' at the end time is kept.
        If ReportFormDataTable.Rows(0)("ReportType") = "BH" Then
            strQuery = strQuery & " WHERE (DateAdd(n, " & MyTempDataTable.Rows(0)("TimeOffSet").ToString & ",[LogDateTime])  BETWEEN '" & TranslateDateTime(ReportFormDataTable.Rows(0)("BatchStartTime")) & "' AND '" & TranslateDateTime(ReportFormDataTable.Rows(0)("BatchEndTime")) & "')"
        ElseIf ReportFormDataTable.Rows(0)("ShiftId") & "" <> String.Empty Then
            strQuery = strQuery & " WHERE (DateAdd(n, " & MyTempDataTable.Rows(0)("TimeOffSet").ToString & ",[LogDateTime])  BETWEEN '" & TranslateDateTime(ReportFormDataTable.Rows(0)("ShiftStartTime")) & "' AND '" & TranslateDateTime(ReportFormDataTable.Rows(0)("ShiftEndTime")) & "')"
        Else
            strQuery = strQuery & " WHERE (DateAdd(n, " & MyTempDataTable.Rows(0)("TimeOffSet").ToString & ",[LogDateTime])  BETWEEN '" & TranslateDateTime(ReportFormDataTable.Rows(0)("FromDateTime")) & "' AND '" & TranslateDateTime(ReportFormDataTable.Rows(0)("ToDateTime")) & "')"
        End If

        ' PIVOT produces one row per LogDateTime. When a tag has several values at the same
        ' instant, Max keeps the largest. A tag with no value at that time gives NULL. The columns
        ' are named by TagId and renamed to TagConfigId through strSelect.
        strQuery = " SELECT LogDateTime," & strSelect & " FROM (" & strQuery & vbCrLf &
            ") FT  PIVOT (Max(TagValue) For [TagId] In (" & strPivotQuery & "))  As PVT"

        ' SourceFilter part 1 wraps the whole pivot as MQ. When SourceFilter has no ";",
        ' Split(";")(1) throws, and the empty Catch leaves the query unwrapped.
        If Not IsNothing(MyTempDataTable) Then
            If MyTempDataTable.Rows.Count > 0 Then
                Try
                    If MyTempDataTable.Rows(0)("SourceFilter").ToString & "" <> String.Empty Then
                        If MyTempDataTable.Rows(0)("SourceFilter").ToString.Split(";")(1) <> String.Empty Then
                            strQuery = " SELECT * FROM ( " & strQuery & "  ) MQ " & CustomQuery(MyTempDataTable.Rows(0)("SourceFilter").ToString.Split(";")(1).ToString)
                        End If
                    End If
                Catch
                End Try
            End If
        End If

        Return strQuery

    End Function

    ''' <summary>
    ''' Builds a SELECT on a wide batch table in which each row of MyTempDataTable names one column.
    ''' The rows are limited to the report's batch. The text ends in ")DT", and the raw-data path
    ''' then adds RefDate filtering or ORDER BY around it.
    ''' </summary>
    Private Function BatchDataTableSQlQuery() As String
        Dim strTmp, strInner As String
        strTmp = String.Empty
        strInner = String.Empty
        strQuery = String.Empty
        For indexLoop = 0 To MyTempDataTable.Rows.Count - 1
            If strTmp <> String.Empty Then strTmp = strTmp & ","
            If strInner <> String.Empty Then strInner = strInner & ","

            ' The row whose TagPath equals DateTimeCol is the timestamp column itself and gets the
            ' offset. Otherwise TagValueCol, if set, is used before TagPath. Both are inserted as
            ' raw expressions without brackets.
            If MyTempDataTable.Rows(indexLoop)("TagPath") = MyTempDataTable.Rows(0)("DateTimeCol") Then
                strTmp = strTmp & " DateAdd(n, " & MyTempDataTable.Rows(indexLoop)("TimeOffSet").ToString & ",[" & MyTempDataTable.Rows(indexLoop)("TagPath") & "]) as [" & MyTempDataTable.Rows(indexLoop)("TagPath") & "]"
                strInner = strInner & "[" & MyTempDataTable.Rows(indexLoop)("TagPath") & "]"
            ElseIf MyTempDataTable.Rows(indexLoop)("TagValueCol") & "" <> String.Empty Then
                strTmp = strTmp & MyTempDataTable.Rows(indexLoop)("TagValueCol")
                strInner = strInner & MyTempDataTable.Rows(indexLoop)("TagValueCol")
            Else
                strTmp = strTmp & MyTempDataTable.Rows(indexLoop)("TagPath")
                strInner = strInner & MyTempDataTable.Rows(indexLoop)("TagPath")
            End If
        Next

        ' The outer select shifts LogDateTime by TimeOffSet minutes. The inner select exposes
        ' DateTimeCol as LogDateTime next to the listed columns.
        strQuery = "Select DateAdd(n, " & MyTempDataTable.Rows(0)("TimeOffSet").ToString & ",[LogDateTime]) As LogDateTime, " & strTmp & " FROM ("

        If ContainsSpecialChars(MyTempDataTable.Rows(0)("DateTimeCol")) Then
            strQuery = strQuery & "Select " & MyTempDataTable.Rows(0)("DateTimeCol") & " As LogDateTime," & strInner
        Else
            strQuery = strQuery & "Select [" & MyTempDataTable.Rows(0)("DateTimeCol") & "] As LogDateTime," & strInner
        End If

        strQuery = strQuery & " FROM [" & MyTempDataTable.Rows(0)("DataTable") & "](NoLock)"

        ' A non-empty TagIdValueCol matches the form's BatchId. Otherwise TagValueCol is compared
        ' with BatchNo, with quotes doubled in both cases.
        If MyTempDataTable.Rows(0)("TagIdValueCol") & "" <> String.Empty Then
            strQuery = strQuery & " WHERE [" & MyTempDataTable.Rows(0)("TagIdValueCol") & "] = '" & Replace(ReportFormDataTable.Rows(0)("BatchId").ToString, "'", "''") & "'"
        Else
            strQuery = strQuery & " WHERE [" & MyTempDataTable.Rows(0)("TagValueCol") & "] = '" & Replace(ReportFormDataTable.Rows(0)("BatchNo").ToString, "'", "''") & "'"
        End If

        If Not IsNothing(MyTempDataTable) Then
            If MyTempDataTable.Rows.Count > 0 Then
                If Not IsNothing(MyTemp3DataTable) Then MyTemp3DataTable = Nothing
                MyTemp3DataTable = MyTempDataTable.DefaultView.ToTable(True, "TableId")

                ' The same single-TableId rule as in the pivot query applies here. SourceFilter is
                ' then appended whole, not split on ";", inside the inner select.
                If MyTemp3DataTable.Rows.Count = 1 Then strQuery = strQuery & " " & SQLWhereCaluse()
                If Not IsNothing(MyTemp3DataTable) Then MyTemp3DataTable = Nothing

                If MyTempDataTable.Rows(0)("SourceFilter").ToString & "" <> String.Empty Then strQuery = strQuery & " " & MyTempDataTable.Rows(0)("SourceFilter").ToString
            End If
        End If

        ' This closes the "FROM (" opened in the outer select, so every clause appended above
        ' stays inside the inner query.
        strQuery = strQuery & " )DT"

        Return strQuery
    End Function

End Class
