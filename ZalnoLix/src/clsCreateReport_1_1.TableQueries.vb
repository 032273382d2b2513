Option Explicit On
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Math

Imports System.Web
Imports System.DateTime
Imports System.Web.UI
Imports System.Web.HttpServerUtility
Imports System.Web.UI.Page
Imports System.Dynamic
Imports System.Web.Script.Serialization
Imports NPOI.SS.UserModel
Imports NPOI.HSSF.UserModel
Imports Newtonsoft.Json


Imports ClosedXML.Excel
Imports ClosedXML

Imports AldeBex_Functions.modGeneralFunctions
Imports AldeBex_Functions.modDBFunctions
Imports IHUAPI_Class.modDBFunctions
Imports IHUAPI_Class.modGeneralFunctions
Imports IHUAPI_Class.modReportFunctions

Partial Public Class clsCreateReport_1_1

    ''' <summary>
    ''' Resolves a filter spec to the value placed in the SQL. The text before the first "^" is
    ''' tried as a column of the first report form row. If that lookup throws, the same name with
    ''' braces removed is read from drEvent. If both fail, or the split yields nothing, the spec
    ''' itself is returned. Example: "{BatchNo}" with no such form column and a drEvent holding
    ''' BatchNo "B17" yields "B17".
    ''' </summary>
    Private Function GetWhereFilterValue(strWhereFilter As String, Optional drEvent As DataRow = Nothing) As String
        GetWhereFilterValue = strWhereFilter
        ' strWhereFilterArray is a class-level field, so this call overwrites whatever
        ' ValidateWhereFilterValue or an earlier call left in it.
        strWhereFilterArray = strWhereFilter.Split(New String() {"^"}, StringSplitOptions.RemoveEmptyEntries)
        If strWhereFilterArray.Length > 0 Then
            Try
                GetWhereFilterValue = ReportFormDataTable.Rows(0).Item(strWhereFilterArray(0))
            Catch ex As Exception
                Try
                    If Not IsNothing(drEvent) Then
                        ' Reached only when the form lookup throws. The no-argument SQLWhereCaluse
                        ' never passes drEvent, so there this fallback is skipped and the spec
                        ' text is kept.
                        GetWhereFilterValue = drEvent.Item(strWhereFilterArray(0).Replace("{", "").Replace("}", "")).ToString
                    End If
                Catch
                End Try
            End Try
        End If
    End Function

    ''' <summary>
    ''' Returns False only when the first "^" segment names a form column whose value is empty or
    ''' "0". A missing column or any other exception leaves the result True, so such filters are
    ''' still emitted.
    ''' </summary>
    Private Function ValidateWhereFilterValue(strWhereFilter As String) As Boolean
        ValidateWhereFilterValue = True
        strWhereFilterArray = strWhereFilter.Split(New String() {"^"}, StringSplitOptions.RemoveEmptyEntries)
        If strWhereFilterArray.Length > 0 Then
            Try
                If ReportFormDataTable.Rows(0).Item(strWhereFilterArray(0)) = String.Empty Or ReportFormDataTable.Rows(0).Item(strWhereFilterArray(0)) = "0" Then ValidateWhereFilterValue = False
            Catch ex As Exception
            End Try
        End If
    End Function

    ''' <summary>
    ''' Builds filter text from up to five numbered slot groups (WhereField1..5 and their sibling
    ''' columns) on the first row of MyTempDataTable, which the caller must have loaded. Slots are
    ''' read in order and the first blank WhereField ends the scan, so a gap hides every later slot.
    ''' </summary>
    Private Function SQLWhereCaluse() As String
        SQLWhereCaluse = " "
        For indexLoop = 1 To 5
            strTempString = String.Empty
            If MyTempDataTable.Rows(0).Item("WhereField" & indexLoop.ToString) & "" = String.Empty Then Exit For
            ' A slot whose form value is empty or "0" is dropped whole, including its brackets, so
            ' configured open and close brackets must balance within each slot.
            If Not ValidateWhereFilterValue(MyTempDataTable.Rows(0).Item("WhereFilter" & indexLoop.ToString & "")) Then Continue For
            ' The field type and open bracket are copied verbatim. No AND, OR or WHERE keyword is
            ' added anywhere else in this method.
            strTempString &= " " & MyTempDataTable.Rows(0).Item("WhereFieldType" & indexLoop.ToString) & ""
            strTempString &= " " & MyTempDataTable.Rows(0).Item("WhereOpenBracket" & indexLoop.ToString) & ""
            strTempString &= " [" & MyTempDataTable.Rows(0).Item("WhereField" & indexLoop.ToString) & "]"
            ' Filter Where Like values
            If MyTempDataTable.Rows(0).Item("WhereCondition" & indexLoop.ToString) & "" = "%like" Or MyTempDataTable.Rows(0).Item("WhereCondition" & indexLoop.ToString) & "" = "like%" Or MyTempDataTable.Rows(0).Item("WhereCondition" & indexLoop.ToString) & "" = "%like%" Then strTempString &= " Like '" & (MyTempDataTable.Rows(0).Item("WhereCondition" & indexLoop.ToString) & "").ToString.Replace("like", ReplaceStr1(GetWhereFilterValue(MyTempDataTable.Rows(0).Item("WhereFilter" & indexLoop.ToString)) & "")) & "'"
            ' For the like forms the condition text itself is the pattern: "like" or "not like" is
            ' replaced by the resolved value. So condition "like%" with value "ab" gives Like
            ' 'ab%', and "%not like" gives not like '%ab'.
            If MyTempDataTable.Rows(0).Item("WhereCondition" & indexLoop.ToString) & "" = "%not like" Or MyTempDataTable.Rows(0).Item("WhereCondition" & indexLoop.ToString) & "" = "not like%" Or ReplaceStr1(MyTempDataTable.Rows(0).Item("WhereCondition" & indexLoop.ToString) & "") = "%not like%" Then strTempString &= " not like '" & (MyTempDataTable.Rows(0).Item("WhereCondition" & indexLoop.ToString) & "").ToString.Replace("not like", ReplaceStr1(GetWhereFilterValue(MyTempDataTable.Rows(0).Item("WhereFilter" & indexLoop.ToString) & ""))) & "'"
            ' Filter Where '=', '<>', '>', '<' values
            If MyTempDataTable.Rows(0).Item("WhereCondition" & indexLoop.ToString) & "" = "=" Or MyTempDataTable.Rows(0).Item("WhereCondition" & indexLoop.ToString) & "" = "<>" Then
                strTempString &= " " & MyTempDataTable.Rows(0).Item("WhereCondition" & indexLoop.ToString) & ""
                strTempString &= " '" & ReplaceStr1(GetWhereFilterValue(MyTempDataTable.Rows(0).Item("WhereFilter" & indexLoop.ToString)) & "") & "'"
            End If
            If MyTempDataTable.Rows(0).Item("WhereCondition" & indexLoop.ToString) & "" = ">" Or MyTempDataTable.Rows(0).Item("WhereCondition" & indexLoop.ToString) & "" = "<" Then
                strTempString &= " " & MyTempDataTable.Rows(0).Item("WhereCondition" & indexLoop.ToString) & ""
                ' For > and < a value that parses as an invariant-culture number, such as "12.5",
                ' is left unquoted, while "abc" becomes 'abc'.
                Dim strFilterValue As String = ReplaceStr1(GetWhereFilterValue(MyTempDataTable.Rows(0).Item("WhereFilter" & indexLoop.ToString)) & "")
                ' A number stays bare and compares as a number; any other value goes in quoted.
                strTempString &= " " & If(Double.TryParse(strFilterValue, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, Nothing), strFilterValue, "'" & strFilterValue & "'")
            End If
            ' Filter Where 'in', 'not in' values
            If MyTempDataTable.Rows(0).Item("WhereCondition" & indexLoop.ToString) & "" = "in" Or MyTempDataTable.Rows(0).Item("WhereCondition" & indexLoop.ToString) & "" = "not in" Then
                strTempString &= " " & MyTempDataTable.Rows(0).Item("WhereCondition" & indexLoop.ToString) & ""
                ' The in list uses the raw filter text, not the resolved value: "A^B^C" becomes
                ' ('A','B','C').
                strTempString &= " ('" & (MyTempDataTable.Rows(0).Item("WhereFilter" & indexLoop.ToString) & "").ToString.Replace("^", "','") & "')"
            End If
            ' Every emitted slot ends with OR ''='value' and a closing parenthesis, so when the
            ' resolved value is empty the slot's predicate is always true.
            strTempString &= " OR ''='" & ReplaceStr1(GetWhereFilterValue(MyTempDataTable.Rows(0).Item("WhereFilter" & indexLoop.ToString)) & "") & "')"
            ' Inserts the matching open parenthesis before the field. Example: type AND, field
            ' Tag, condition =, value 5 and no brackets give AND ( [Tag] = '5' OR ''='5').
            strTempString = strTempString.Replace(" [" & MyTempDataTable.Rows(0).Item("WhereField" & indexLoop.ToString) & "]", "( [" & MyTempDataTable.Rows(0).Item("WhereField" & indexLoop.ToString) & "]")
            strTempString &= " " & MyTempDataTable.Rows(0).Item("WhereCloseBracket" & indexLoop.ToString) & ""
            SQLWhereCaluse &= " " & strTempString
        Next
        Return SQLWhereCaluse
    End Function

    ''' <summary>
    ''' Assembles a SELECT, nested three deep, for tags stored as columns of one source table. The
    ''' inner query renames the configured date column to LogDateTime and applies slot and custom
    ''' filters. The middle one shifts LogDateTime by TimeOffSet minutes and keeps the report
    ''' window, and the outer one reprojects the plain column list. Settings come from row 0 of
    ''' MyTempDataTable, except TagPath and the date tag's TimeOffSet, which are read per row.
    ''' </summary>
    Private Function ColumnTableSQlQuery() As String
        Dim COLTableNamesString As String = String.Empty
        Dim COLDateAddString As String = String.Empty
        strQuery = String.Empty
        ' Once the list is non-empty a comma is added before each row and trimmed again if that
        ' row's tag is a duplicate. Rows A, B, A give [A] AS [A],[B] AS [B].
        For indexLoop = 0 To MyTempDataTable.Rows.Count - 1
            ' Check to add the comma between acolumns
            If COLTableNamesString <> String.Empty Then COLTableNamesString = COLTableNamesString & ","
            ' The tag that is itself the date column is emitted shifted by that row's TimeOffSet
            ' so its value lines up with the shifted LogDateTime.
            If MyTempDataTable.Rows(indexLoop).Item("TagPath") = MyTempDataTable.Rows(0).Item("DateTimeCol") Then
                ' Add Columns with Date Time Offset and check not to add any duplicate Column
                If Not COLTableNamesString.Contains("[" & MyTempDataTable.Rows(indexLoop).Item("TagPath") & "]") Then
                    COLDateAddString = " DateAdd(n, " & MyTempDataTable.Rows(indexLoop).Item("TimeOffSet").ToString & ",[" & MyTempDataTable.Rows(indexLoop).Item("TagPath") & "]) as [" & MyTempDataTable.Rows(indexLoop).Item("TagPath") & "]"
                    COLTableNamesString = COLTableNamesString & COLDateAddString
                Else
                    COLTableNamesString = COLTableNamesString.TrimEnd(CType(",", Char))
                End If
            Else
                ' Add Columns and check not to add any duplicate Column
                If Not COLTableNamesString.Contains("[" & MyTempDataTable.Rows(indexLoop).Item("TagPath") & "]") Then
                    COLTableNamesString = COLTableNamesString & "[" & MyTempDataTable.Rows(indexLoop).Item("TagPath") & "] AS [" & MyTempDataTable.Rows(indexLoop).Item("TagPath") & "]"
                Else
                    COLTableNamesString = COLTableNamesString.TrimEnd(CType(",", Char))
                End If
            End If
        Next
        Dim COLPlainNamesString As String = COLTableNamesString
        ' The middle and outer selects read from derived tables where the shifted column already
        ' carries its alias, so there the DateAdd expression is swapped back to a plain [col] AS
        ' [col] reference.
        If COLDateAddString <> String.Empty Then COLPlainNamesString = COLTableNamesString.Replace(COLDateAddString, "[" & MyTempDataTable.Rows(0).Item("DateTimeCol") & "] AS [" & MyTempDataTable.Rows(0).Item("DateTimeCol") & "]")
        strQuery = "SELECT DateAdd(n, " & MyTempDataTable.Rows(0).Item("TimeOffSet").ToString & ",[LogDateTime]) as LogDateTime, " & COLPlainNamesString & " FROM ("
        ' A date column name flagged by ContainsSpecialChars is inserted unbracketed, so the
        ' configuration can supply an expression instead of a column name.
        If Not ContainsSpecialChars(MyTempDataTable.Rows(0).Item("DateTimeCol")) Then
            strQuery = strQuery & "SELECT [" & MyTempDataTable.Rows(0).Item("DateTimeCol") & "] as LogDateTime," & COLTableNamesString
        Else
            strQuery = strQuery & "SELECT " & MyTempDataTable.Rows(0).Item("DateTimeCol") & " as LogDateTime," & COLTableNamesString
        End If
        strQuery = strQuery & " FROM [" & MyTempDataTable.Rows(0).Item("DataTable") & "](NoLock)"

        If Not IsNothing(MyTempDataTable) AndAlso MyTempDataTable.Rows.Count > 0 Then
            If Not IsNothing(MyTemp3DataTable) Then
                MyTemp3DataTable = Nothing
            End If
            ' Distinct TableId values. Slot filters are applied only when every row shares one
            ' TableId.
            MyTemp3DataTable = MyTempDataTable.DefaultView.ToTable(True, "TableId")
            If MyTemp3DataTable.Rows.Count = 1 Then
                strQuery = strQuery & " " & SQLWhereCaluse()
            End If
            If Not IsNothing(MyTemp3DataTable) Then
                MyTemp3DataTable = Nothing
            End If
            ' Custom WHERE clause
            If Not MyTempDataTable.Rows(0).Item("SourceFilter").ToString & "" = String.Empty Then
                ' SourceFilter goes through CustomQuery and is appended after any slot filters,
                ' again with no keyword added here.
                strQuery = strQuery & " " & CustomQuery(MyTempDataTable.Rows(0).Item("SourceFilter").ToString)
            End If
        End If

        ' Closes the inner subquery as DT. The window below is tested on LogDateTime after the
        ' offset is added.
        strQuery = strQuery & " )DT"

        ' Batch times
        If ReportFormDataTable.Rows(0).Item("ReportType") = "BH" Then
            ' Window source: batch start and end for report type BH, otherwise shift start and end
            ' when a ShiftId is set, otherwise the form's From and To times.
            strQuery = strQuery & " WHERE (DateAdd(n, " & MyTempDataTable.Rows(0).Item("TimeOffSet").ToString & ",[LogDateTime])  BETWEEN '" & TranslateDateTime(ReportFormDataTable.Rows(0).Item("BatchStartTime")) & "' AND '" & TranslateDateTime(ReportFormDataTable.Rows(0).Item("BatchEndTime")) & "')"
        Else
            ' Shift times or Interval
            If ReportFormDataTable.Rows(0).Item("ShiftId") & "" <> String.Empty Then
                strQuery = strQuery & " WHERE (DateAdd(n, " & MyTempDataTable.Rows(0).Item("TimeOffSet").ToString & ",[LogDateTime])  BETWEEN '" & TranslateDateTime(ReportFormDataTable.Rows(0).Item("ShiftStartTime")) & "' AND '" & TranslateDateTime(ReportFormDataTable.Rows(0).Item("ShiftEndTime")) & "')"
            Else
                strQuery = strQuery & " WHERE (DateAdd(n, " & MyTempDataTable.Rows(0).Item("TimeOffSet").ToString & ",[LogDateTime])  BETWEEN '" & TranslateDateTime(ReportFormDataTable.Rows(0).Item("FromDateTime")) & "' AND '" & TranslateDateTime(ReportFormDataTable.Rows(0).Item("ToDateTime")) & "')"
            End If
        End If

        ' Wraps everything as A so the result has exactly LogDateTime followed by the
        ' de-duplicated tag columns.
        strQuery = "SELECT LogDateTime," & COLPlainNamesString & " FROM( " & strQuery & ") A"
        Return strQuery
    End Function

    ''' <summary>
    ''' Builds an EXEC of CC_SP_ReadTags covering every tag row. Unlike the column query, the offset
    ''' here is added to the window bounds themselves rather than to the stored timestamps.
    ''' </summary>
    Private Function WinCCTableSQlQuery() As String
        Dim IDString As String = String.Empty

        Dim query As String

        Dim fromDate As String
        Dim toDate As String

        strQuery = String.Empty
        For indexLoop = 0 To MyTempDataTable.Rows.Count - 1
            If IDString <> String.Empty Then IDString = IDString & ";"
            ' Tag ids are joined with semicolons, e.g. 12 and 15 become "12;15". No duplicate
            ' check is made.
            IDString = IDString & MyTempDataTable.Rows(indexLoop).Item("TagId")
        Next

        If ReportFormDataTable.Rows(0).Item("ReportType") = "BH" Then
            ' Same window choice as ColumnTableSQlQuery. VB DateAdd with "n" adds TimeOffSet
            ' minutes. CInt throws if the offset is blank or not numeric, and that exception
            ' leaves this method.
            fromDate = DateAdd("n", CInt(MyTempDataTable.Rows(0).Item("TimeOffSet").ToString), TranslateDateTime(ReportFormDataTable.Rows(0).Item("BatchStartTime")))
            toDate = DateAdd("n", CInt(MyTempDataTable.Rows(0).Item("TimeOffSet").ToString), TranslateDateTime(ReportFormDataTable.Rows(0).Item("BatchEndTime")))
        Else
            If ReportFormDataTable.Rows(0).Item("ShiftId") & "" <> String.Empty Then
                fromDate = DateAdd("n", CInt(MyTempDataTable.Rows(0).Item("TimeOffSet").ToString), TranslateDateTime(ReportFormDataTable.Rows(0).Item("ShiftStartTime")))
                toDate = DateAdd("n", CInt(MyTempDataTable.Rows(0).Item("TimeOffSet").ToString), TranslateDateTime(ReportFormDataTable.Rows(0).Item("ShiftEndTime")))
            Else
                fromDate = DateAdd("n", CInt(MyTempDataTable.Rows(0).Item("TimeOffSet").ToString), TranslateDateTime(ReportFormDataTable.Rows(0).Item("FromDateTime")))
                toDate = DateAdd("n", CInt(MyTempDataTable.Rows(0).Item("TimeOffSet").ToString), TranslateDateTime(ReportFormDataTable.Rows(0).Item("ToDateTime")))
            End If
        End If

        ' DateAdd yields a Date that is implicitly turned into a String, so it goes through
        ' TranslateDateTime again before being quoted into the call.
        fromDate = TranslateDateTime((fromDate))
        toDate = TranslateDateTime((toDate))
        ' This layout is what AppendBatchLastRecord parses. Splitting on commas, it expects
        ' TimeBegin and TimeEnd in the second and third pieces and the step after the second "="
        ' in the fifth. So the parameter order, the semicolon tag separator and the ",1" after the
        ' step must stay as they are. Example: intLogInterval 60 gives TIMESTEP=60,1, and that
        ' parser rewrites the 60 to 1.
        query = "EXEC  [CC_SP_ReadTags]
                    @List = N'" & IDString & "',
                    @TimeBegin = N'" & fromDate & "',
                    @TimeEnd = N'" & toDate & "',
                    @ORDERBYClause = N'TimeStamp ASC',
                    @Timestep = N'TIMESTEP=" & intLogInterval.ToString & ",1',
                    @Aggregationmode = 1;"

        ' The query and the current connection string are also kept in class fields; the PCS7
        ' variant below does not set them.
        strWinCCQuery = query
        strWinCCSQLConnectionString = strSQLConnectionString

        Return query
    End Function

    ''' <summary>
    ''' Same tag list and offset-shifted window as WinCCTableSQlQuery, but it calls
    ''' udsp_getTagAggregation with a fixed INT_SaH aggregation and a bare step number such as
    ''' N'60'. Its only class-field change is clearing strQuery.
    ''' </summary>
    Private Function PCS7TableSQlQuery_BAK() As String
        Dim IDString As String = String.Empty

        Dim query As String

        Dim fromDate As String
        Dim toDate As String
        strQuery = String.Empty
        For indexLoop = 0 To MyTempDataTable.Rows.Count - 1
            If IDString <> String.Empty Then IDString = IDString & ";"
            IDString = IDString & MyTempDataTable.Rows(indexLoop).Item("TagId")
        Next

        If ReportFormDataTable.Rows(0).Item("ReportType") = "BH" Then
            fromDate = DateAdd("n", CInt(MyTempDataTable.Rows(0).Item("TimeOffSet").ToString), TranslateDateTime(ReportFormDataTable.Rows(0).Item("BatchStartTime")))
            toDate = DateAdd("n", CInt(MyTempDataTable.Rows(0).Item("TimeOffSet").ToString), TranslateDateTime(ReportFormDataTable.Rows(0).Item("BatchEndTime")))
        Else
            If ReportFormDataTable.Rows(0).Item("ShiftId") & "" <> String.Empty Then
                fromDate = DateAdd("n", CInt(MyTempDataTable.Rows(0).Item("TimeOffSet").ToString), TranslateDateTime(ReportFormDataTable.Rows(0).Item("ShiftStartTime")))
                toDate = DateAdd("n", CInt(MyTempDataTable.Rows(0).Item("TimeOffSet").ToString), TranslateDateTime(ReportFormDataTable.Rows(0).Item("ShiftEndTime")))
            Else
                fromDate = DateAdd("n", CInt(MyTempDataTable.Rows(0).Item("TimeOffSet").ToString), TranslateDateTime(ReportFormDataTable.Rows(0).Item("FromDateTime")))
                toDate = DateAdd("n", CInt(MyTempDataTable.Rows(0).Item("TimeOffSet").ToString), TranslateDateTime(ReportFormDataTable.Rows(0).Item("ToDateTime")))
            End If
        End If

        fromDate = TranslateDateTime((fromDate))
        toDate = TranslateDateTime((toDate))
        query = "EXEC [IS].[udsp_getTagAggregation]
		@tagIds =  N'" & IDString & "',
		@TimeBegin = N'" & fromDate & "',
        @TimeEnd = N'" & toDate & "',
		@Aggregation='INT_SaH', --SUM, MIN, MAX, COUNT, NUM, INT_SaH, INT_Lin, AVG, WAV_SaH, WAV_Lin
        @Timestep = N'" & intLogInterval.ToString & "';"

        Return query
    End Function

End Class
