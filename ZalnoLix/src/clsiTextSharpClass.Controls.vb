' Builds the text shown in one report control: StdControls takes a numeric control type, the
' control's configuration row and, optionally, the current data row, the whole data table and a
' row index, and returns the string to print. One long ElseIf chain picks the source. Header
' values come from the first row of ReportFormDataTable or ApplicationSetup_DT, sign-off values
' from the first row of Reports_ESignature_Log, and per-row values from TableDataTableRow; when
' ReportDisplayFormat is "P", most branches return a fixed label or the current time instead of
' data. The text is built in strLabelText, which is not declared in the method and is reset at the
' start of each call. Some duration branches also write their result back into ReportFormDataTable
' or TableDataTable, and any exception that is not handled ends as the text "Tag Val Error".
Imports System
Imports System.Data
Imports System.Net.Mail
Imports System.Data.SQLite
Imports AldeBex_Functions.modGeneralFunctions
Imports AldeBex_Functions.modReportsDeclaration
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports System.Web.Script.Serialization
Imports System.Drawing

Partial Public Class clsiTextSharpClass

    ''' <summary>Standard Report Controls Creation</summary>
    Private Function StdControls(ByVal intControlType As Integer, ByVal MyCellDataRow As DataRow, ByVal MyControlDataRow As DataRow,
                         Optional ByVal TableDataTableRow As DataRow = Nothing, Optional ByVal TableDataTable As DataTable = Nothing, Optional ByVal RowIndex As Integer = 0) As String
        ' strColName starts empty and stays empty in the signature-role branch when no tag column
        ' matches; the aggregate steps then pass that empty name to r.Item, which throws and is
        ' caught as "Tag Val Error".
        Dim strColName As String = String.Empty
        Try
            ' Clearing the shared field first means appending branches start from empty text. A
            ' type that no branch matches, or a branch with no Else that finds nothing, such as
            ' phase start or end, returns an empty string.
            strLabelText = String.Empty
            If intControlType = ControlTypes.Space Then '23 : Space
                strLabelText = "  " '23 : Space
            ElseIf intControlType = ControlTypes.Table_Row_S_No Then '363 : S.No.
                ' RowIndex is zero-based, so the serial number is one higher: RowIndex 0 gives "1"
                ' and RowIndex 9 gives "10".
                strLabelText = (RowIndex + 1).ToString
            ElseIf intControlType = ControlTypes.Company_Name Then
                ' Company and application names are read from the first row of ApplicationSetup_DT
                ' in every display format. An empty table makes Rows(0) throw, and the outer Catch
                ' returns "Tag Val Error".
                strLabelText = strLabelText & ApplicationSetup_DT.Rows(0)("CompanyName")
            ElseIf intControlType = ControlTypes.Application_Name Then
                strLabelText = strLabelText & ApplicationSetup_DT.Rows(0)("ApplicationName")
            ElseIf intControlType = ControlTypes.Report_Name Then
                ' Appending "" turns a DBNull column value into an empty string instead of failing
                ' on conversion; the same idiom is used for most ReportFormDataTable reads below.
                strLabelText = strLabelText & ReportFormDataTable.Rows(0)("ReportName") & ""
            ElseIf intControlType = ControlTypes.Report_ID Then
                ' IIf is an ordinary function, so both arguments are evaluated: the ReportCode
                ' column is read even when ReportDisplayFormat is "P". The table therefore needs a
                ' row 0 with that column in both modes, while "P" mode shows the literal word
                ' instead.
                strLabelText = IIf(ReportDisplayFormat = "P", "ReportCode", ReportFormDataTable.Rows(0)("ReportCode") & "")
            ElseIf intControlType = ControlTypes.AutoProcessGraph Then
                strLabelText = MyControlDataRow("ControlText") & ""
            ElseIf intControlType = ControlTypes.Report_GenerationPeriod_StartTime Then    'Report Processing From Date
                ' The period start is formatted with the control's own ControlFormat through the
                ' three-argument FormatDateTime, called with "DTT" as in every date branch of this
                ' method.
                strLabelText = strLabelText & FormatDateTime(ReportFormDataTable.Rows(0)("FromDateTime"), MyControlDataRow("ControlFormat"), "DTT")
            ElseIf intControlType = ControlTypes.Report_GenerationPeriod_EndTime Then    'Report Processing To Date
                strLabelText = strLabelText & FormatDateTime(ReportFormDataTable.Rows(0)("ToDateTime"), MyControlDataRow("ControlFormat"), "DTT")
            ElseIf intControlType = ControlTypes.Unit_Name Then
                ' In "P" mode the unit, sub-unit, product, tag, batch, shift and lot fields show a
                ' fixed label. In any other mode they show the matching column of the first
                ' ReportFormDataTable row, and as with IIf above, that column is read in both
                ' modes.
                strLabelText = strLabelText & IIf(ReportDisplayFormat = "P", "Unit_Name", ReportFormDataTable.Rows(0)("Unit_Name") & "")
            ElseIf intControlType = ControlTypes.Unit_Code Then
                strLabelText = strLabelText & IIf(ReportDisplayFormat = "P", "Unit_Code", ReportFormDataTable.Rows(0)("Unit_Code") & "")
            ElseIf intControlType = ControlTypes.Unit_Desc Then
                strLabelText = strLabelText & IIf(ReportDisplayFormat = "P", "Unit_Desc", ReportFormDataTable.Rows(0)("Unit_Desc") & "")
            ElseIf intControlType = ControlTypes.Sub_Unit_Name Then
                strLabelText = strLabelText & IIf(ReportDisplayFormat = "P", "Unit_Name", ReportFormDataTable.Rows(0)("Sub_Unit_Name") & "")
            ElseIf intControlType = ControlTypes.Sub_Unit_Code Then
                strLabelText = strLabelText & IIf(ReportDisplayFormat = "P", "Unit_Code", ReportFormDataTable.Rows(0)("Sub_Unit_Code") & "")
            ElseIf intControlType = ControlTypes.Sub_Unit_Desc Then
                strLabelText = strLabelText & IIf(ReportDisplayFormat = "P", "Sub_Unit_Desc", ReportFormDataTable.Rows(0)("Sub_Unit_Desc") & "")
            ElseIf intControlType = ControlTypes.Product_Name Then
                strLabelText = strLabelText & IIf(ReportDisplayFormat = "P", "ProductName", ReportFormDataTable.Rows(0)("ProductName") & "")
            ElseIf intControlType = ControlTypes.Product_Code Then
                strLabelText = strLabelText & IIf(ReportDisplayFormat = "P", "ProductCode", ReportFormDataTable.Rows(0)("ProductCode") & "")
            ElseIf intControlType = ControlTypes.Report_User Then 'Report Printed User
                strLabelText = strLabelText & ReportFormDataTable.Rows(0)("CurrentUser") & ""
            ElseIf intControlType = ControlTypes.Log_Interval Then 'Log Interval 
                ' The "P" label for the log interval is the fixed text "1 (min)"; other modes show
                ' the LogInterval column exactly as stored, with no formatting.
                strLabelText = IIf(ReportDisplayFormat = "P", "1 (min)", ReportFormDataTable.Rows(0)("LogInterval") & "")
            ElseIf intControlType = ControlTypes.Tag_Val Then 'Tag Val
                ' GetFormulaTagValue resolves the control text against the current data row, and
                ' objEvalProvider then evaluates the resulting string, so a control can show a
                ' computed expression rather than a single column.
                strLabelText = GetFormulaTagValue(TableDataTableRow, MyControlDataRow("ControlText"))
                strLabelText = objEvalProvider.Eval(strLabelText)
                ' And does not short-circuit, so TagType is read even for non-numeric text. Only
                ' numeric results of "N" tags and date-like results of "S" tags are reformatted;
                ' anything else is shown as evaluated. Here ControlFormat 4 to 6 round to that
                ' many decimals, unlike the signature-role branch, which truncates for those
                ' values.
                If IsNumeric(strLabelText) And MyControlDataRow("TagType") = "N" Then
                    ' Rounding comes first, then FormatNumber with the same digit count: "3.14159"
                    ' with ControlFormat 2 becomes 3.14 and then "3.14". ControlFormat 0 skips the
                    ' rounding, and FormatNumber with zero decimals gives "3".
                    If MyControlDataRow("ControlFormat") > 0 Then
                        strLabelText = Math.Round(CDbl(strLabelText), CInt(MyControlDataRow("ControlFormat")))
                    End If
                    ' TriState.False in the last position turns off digit grouping, so 12345.678
                    ' with ControlFormat 2 prints as "12345.68" with no thousands separator.
                    strLabelText = FormatNumber(strLabelText, MyControlDataRow("ControlFormat"), TriState.UseDefault, TriState.UseDefault, TriState.False)
                ElseIf IsDate(strLabelText) And MyControlDataRow("TagType") = "S" Then
                    strLabelText = FormatDateTime(strLabelText, MyControlDataRow("ControlFormat"), "DTT")
                End If
            ElseIf intControlType = ControlTypes.Report_Signature_Roles OrElse intControlType = ControlTypes.Report_Signature_Role_Name Then '342 : Report Signature Role '344 : Report Signature Role
                ' Signature-role controls produce text only when ControlVisibility is "1";
                ' otherwise strLabelText keeps the empty value set at the top.
                If MyControlDataRow("ControlVisibility") & "" = "1" Then
                    If ReportDisplayFormat = "P" Then
                        ' In "P" mode the control's own ControlText is shown, falling back to the
                        ' words "Tag Val" when ControlText is empty or DBNull.
                        strLabelText = IIf((MyControlDataRow("ControlText") & "") = String.Empty, "Tag Val", MyControlDataRow("ControlText") & "")
                    ElseIf ReportDisplayFormat = "R" And TableDataTableRow Is Nothing Then
                        strLabelText = " "
                    Else
                        ' The data column is searched in a fixed order, and the first match wins:
                        ' TagConfigId in brackets, TagConfigId plain, TagPath plain, TagPath in
                        ' brackets, TagId plain, TagId in brackets. For TagConfigId 17, "[17]" and
                        ' then "17" are tried before any TagPath.
                        If TableDataTableRow.Table.Columns.Contains("[" & MyControlDataRow("TagConfigId").ToString & "]") Then
                            strColName = "[" & MyControlDataRow("TagConfigId").ToString & "]"
                        ElseIf TableDataTableRow.Table.Columns.Contains(MyControlDataRow("TagConfigId").ToString) Then
                            strColName = MyControlDataRow("TagConfigId").ToString
                        ElseIf TableDataTableRow.Table.Columns.Contains(MyControlDataRow("TagPath")) Then
                            strColName = MyControlDataRow("TagPath")
                        ElseIf TableDataTableRow.Table.Columns.Contains("[" & MyControlDataRow("TagPath") & "]") Then
                            strColName = "[" & MyControlDataRow("TagPath") & "]"
                        ElseIf TableDataTableRow.Table.Columns.Contains(MyControlDataRow("TagId")) Then
                            strColName = MyControlDataRow("TagId")
                        ElseIf TableDataTableRow.Table.Columns.Contains("[" & MyControlDataRow("TagId") & "]") Then
                            strColName = "[" & MyControlDataRow("TagId") & "]"
                        End If
                        ' When a tag column matched, its value is shown. A DBNull value is logged
                        ' with the column name and replaced by a single space rather than raising
                        ' an error.
                        If strColName <> String.Empty Then
                            If Not IsDBNull(TableDataTableRow(strColName)) Then
                                strLabelText = TableDataTableRow(strColName)
                            Else
                                WriteErrorLogFile("For " & strColName & " Tag : - NULL VALUE FOUND")
                                strLabelText = " "
                            End If
                        ElseIf TableDataTableRow.Table.Columns.Contains(GetControlType(ControlTypes.Report_Signature_Roles) & "_" & MyControlDataRow("ControlId")) Then
                            ' With no tag column found, the row is checked for a column named from
                            ' the type name of Report_Signature_Roles, an underscore and the
                            ' ControlId, for both signature types. strColName stays empty here and
                            ' in the later fallbacks.
                            If Not IsDBNull(TableDataTableRow(GetControlType(ControlTypes.Report_Signature_Roles) & "_" & MyControlDataRow("ControlId"))) Then
                                strLabelText = TableDataTableRow(GetControlType(ControlTypes.Report_Signature_Roles) & "_" & MyControlDataRow("ControlId"))
                            Else
                                WriteErrorLogFile("For " & GetControlType(ControlTypes.Report_Signature_Roles) & "_" & MyControlDataRow("ControlId") & " Tag : - NULL VALUE FOUND")
                                strLabelText = " "
                            End If
                        ElseIf TableDataTableRow.Table.Columns.Contains("Value") Then
                            ' A generic "Value" column is the last fallback before the "TAG NOT
                            ' FOUND" log entry and a one-space result.
                            If Not IsDBNull(TableDataTableRow("Value")) Then
                                strLabelText = TableDataTableRow("Value")
                            Else
                                WriteErrorLogFile("For Value Tag : - NULL VALUE FOUND")
                                strLabelText = " "
                            End If
                        Else
                            ' Missing columns are logged but do not stop the method; the aggregate
                            ' and formatting steps below still run on the one-space text.
                            WriteErrorLogFile("Tag Error: - TAG NOT FOUND")
                            strLabelText = " "
                        End If
                        ' ControlDataPosition switches the control from the current row's value to
                        ' an aggregate over the whole TableDataTable column. DBNull cells are
                        ' filtered out before any value goes through CDbl, and a non-numeric cell
                        ' makes CDbl throw into the local Catch.
                        If MyControlDataRow("ControlDataPosition") = ControlDataPosition.Min_Value Then
                            Try
                                ' Min and Max over an empty sequence of Double throw, so a column
                                ' holding only DBNull gives "Tag Val Error". Values 5, DBNull and
                                ' 2 give "2" for Min and "5" for Max.
                                strLabelText = TableDataTable.AsEnumerable.Where(Function(r) Not IsDBNull(r.Item(strColName))).Min(Function(r) CDbl(r.Item(strColName))).ToString
                            Catch ex As Exception
                                WriteErrorLogFile("Tag Val Error:-" & intControlType.ToString & " ColName:" & strColName & " ControlId:" & MyControlDataRow("ControlId").ToString & vbNewLine & ex.Message)
                                strLabelText = "Tag Val Error"
                            End Try
                        ElseIf MyControlDataRow("ControlDataPosition") = ControlDataPosition.Max_Value Then
                            Try
                                strLabelText = TableDataTable.AsEnumerable.Where(Function(r) Not IsDBNull(r.Item(strColName))).Max(Function(r) CDbl(r.Item(strColName))).ToString
                            Catch ex As Exception
                                WriteErrorLogFile("Tag Val Error:-" & intControlType.ToString & " ColName:" & strColName & " ControlId:" & MyControlDataRow("ControlId").ToString & vbNewLine & ex.Message)
                                strLabelText = "Tag Val Error"
                            End Try
                        ElseIf MyControlDataRow("ControlDataPosition") = ControlDataPosition.Avg_Value Then
                            Try
                                ' Average also throws on an empty sequence. Its result keeps full
                                ' Double precision until the formatting step below: 1, 2 and 2
                                ' average to 5/3, printed with many decimals unless ControlFormat
                                ' rounds it.
                                strLabelText = TableDataTable.AsEnumerable.Where(Function(r) Not IsDBNull(r.Item(strColName))).Average(Function(r) CDbl(r.Item(strColName))).ToString
                            Catch ex As Exception
                                WriteErrorLogFile("Tag Val Error:-" & intControlType.ToString & " ColName:" & strColName & " ControlId:" & MyControlDataRow("ControlId").ToString & vbNewLine & ex.Message)
                                strLabelText = "Tag Val Error"
                            End Try
                        ElseIf MyControlDataRow("ControlDataPosition") = ControlDataPosition.Sum_Value Then
                            Try
                                ' Unlike Min, Max and Average, Sum of an empty sequence is 0, so a
                                ' column holding only DBNull shows "0" rather than an error.
                                strLabelText = TableDataTable.AsEnumerable.Where(Function(r) Not IsDBNull(r.Item(strColName))).Sum(Function(r) CDbl(r.Item(strColName))).ToString
                            Catch ex As Exception
                                WriteErrorLogFile("Tag Val Error:-" & intControlType.ToString & " ColName:" & strColName & " ControlId:" & MyControlDataRow("ControlId").ToString & vbNewLine & ex.Message)
                                strLabelText = "Tag Val Error"
                            End Try
                        ElseIf MyControlDataRow("ControlDataPosition") = ControlDataPosition.Count_Value Then
                            Try
                                ' Count counts rows whose cell is not DBNull, so 5, DBNull and 2
                                ' give "2". No numeric conversion happens, so cells holding text
                                ' are counted as well.
                                strLabelText = TableDataTable.AsEnumerable.Count(Function(r) Not IsDBNull(r.Item(strColName))).ToString
                            Catch ex As Exception
                                WriteErrorLogFile("Tag Val Error:-" & intControlType.ToString & " ColName:" & strColName & " ControlId:" & MyControlDataRow("ControlId").ToString & vbNewLine & ex.Message)
                                strLabelText = "Tag Val Error"
                            End Try
                        End If
                        ' ControlFormat 1 to 3 rounds with Math.Round, which sends exact midpoints
                        ' to the even digit by default, and then prints that many decimals: 0.125
                        ' with ControlFormat 2 gives "0.12".
                        If IsNumeric(strLabelText) And MyControlDataRow("TagType") = "N" Then
                            If MyControlDataRow("ControlFormat") > 0 AndAlso MyControlDataRow("ControlFormat") < 4 Then
                                strLabelText = Math.Round(CDbl(strLabelText), CInt(MyControlDataRow("ControlFormat")))
                                strLabelText = FormatNumber(strLabelText, MyControlDataRow("ControlFormat"), TriState.UseDefault, TriState.UseDefault, TriState.False)
                            ElseIf MyControlDataRow("ControlFormat") > 3 Then
                                If MyControlDataRow("ControlFormat") = 4 Then
                                    strLabelText = String.Format("{0:0.0}", Math.Truncate(CDbl(strLabelText) * 10) / 10)
                                ElseIf MyControlDataRow("ControlFormat") = 5 Then
                                    strLabelText = String.Format("{0:0.00}", Math.Truncate(CDbl(strLabelText) * 100) / 100)
                                ElseIf MyControlDataRow("ControlFormat") = 6 Then
                                    strLabelText = String.Format("{0:0.000}", Math.Truncate(CDbl(strLabelText) * 1000) / 1000)
                                End If
                            Else
                                ' ControlFormat 0 or below reaches FormatNumber directly. With 0
                                ' the value is rounded to a whole number and printed without
                                ' grouping, and -1 uses the regional default number of decimals.
                                strLabelText = FormatNumber(strLabelText, MyControlDataRow("ControlFormat"), TriState.UseDefault, TriState.UseDefault, TriState.False)
                            End If
                        ElseIf IsDate(strLabelText) And MyControlDataRow("TagType") = "S" Then
                            ' The IsNumeric test keeps plain numbers that also parse as dates from
                            ' being reformatted as dates. An empty ControlFormat leaves the date
                            ' text exactly as stored.
                            If Not IsNumeric(strLabelText) AndAlso MyControlDataRow("ControlFormat") & "" <> String.Empty Then
                                strLabelText = FormatDateTime(strLabelText, MyControlDataRow("ControlFormat"), "DTT")
                            End If
                        End If
                    End If
                End If
            ElseIf intControlType = ControlTypes.Last_24Hour_Min_Value Or intControlType = ControlTypes.Last_24Hour_Max_Value Then
                ' In "P" mode the placeholder is "Tag Val". Otherwise the value comes from a
                ' single column of the current row, not from an aggregate over the table.
                If ReportDisplayFormat = "P" Then
                    strLabelText = "Tag Val"
                ElseIf ReportDisplayFormat = "R" And TableDataTableRow Is Nothing Then
                    strLabelText = " "
                Else
                    ColCollection = TableDataTableRow.Table.Columns
                    Try
                        ' IndexOf returns -1 when TagConfigId is not a column name. In that case
                        ' the tag's TagPath is looked up in the configuration database and used as
                        ' the column name instead.
                        intColIndex = ColCollection.IndexOf(MyControlDataRow("TagConfigId").ToString)
                        If intColIndex < 0 Then
                            ' CLng means only a numeric TagConfigId reaches the query text; a
                            ' non-numeric value throws and is handled by the Catch below.
                            strQuery = "Select TagPath From Tag_Configuration Where TagConfigId=" & CLng(MyControlDataRow("TagConfigId")).ToString
                            MyDataTable_2 = GetSQLiteDataTable(strQuery, strConfigDBName, False, Nothing)
                            ' If the query returns no row, Rows(0) throws. If TagPath is not a
                            ' column either, intColIndex stays -1 and the row lookup below throws.
                            ' Both cases end in the Catch.
                            intColIndex = ColCollection.IndexOf(MyDataTable_2.Rows(0)("TagPath").ToString)
                            If MyDataTable_2 IsNot Nothing Then MyDataTable_2.Dispose()
                        End If
                        strLabelText = TableDataTableRow(intColIndex)
                        If IsNumeric(strLabelText) Then
                            ' A blank ControlFormat leaves numeric text unchanged. Otherwise
                            ' numbers are rounded and formatted exactly as in the Tag Val branch,
                            ' with no truncation for values 4 to 6.
                            If MyControlDataRow("ControlFormat") <> String.Empty Then
                                If MyControlDataRow("ControlFormat") > 0 Then
                                    strLabelText = Math.Round(CDbl(strLabelText), CInt(MyControlDataRow("ControlFormat")))
                                End If
                                strLabelText = FormatNumber(strLabelText, MyControlDataRow("ControlFormat"), TriState.UseDefault, TriState.UseDefault, TriState.False)
                            End If
                        ElseIf IsDate(strLabelText) Then
                            strLabelText = FormatDateTime(strLabelText, MyControlDataRow("ControlFormat"), "DTT")
                        End If
                    Catch ex As Exception
                        ' Errors here are logged under the "Graph_Create_Bar_Chart(0)" label, and
                        ' the method returns at once with "Tag Val Error" instead of reaching the
                        ' final Return.
                        WriteErrorLogFile("Graph_Create_Bar_Chart(0)" & vbNewLine & ex.Message)
                        strLabelText = ("Tag Val Error")
                        Return strLabelText
                    End Try
                End If
            ElseIf intControlType = ControlTypes.Min_Value Or intControlType = ControlTypes.Max_Value Or intControlType = ControlTypes.Avg_Value Or intControlType = ControlTypes.Sum_Value Or intControlType = ControlTypes.Count_Value Then
                ' The five aggregate control types go to GetMinMaxAvgSumMKTValue with the cell
                ' row, control row, whole table and type, and its text is used as returned.
                strLabelText = GetMinMaxAvgSumMKTValue(MyCellDataRow, MyControlDataRow, TableDataTable, intControlType)
            ElseIf intControlType = ControlTypes.Report_PrintDateTime Then  'Report Print Date Time
                strLabelText = strLabelText & FormatDateTime(ReportFormDataTable.Rows(0)("PrintDateTime").ToString, MyControlDataRow("ControlFormat"), "DTT").ToString
            ElseIf intControlType = ControlTypes.LogDateTime Then
                If ReportDisplayFormat = "P" Then
                    ' "P" mode shows the current clock time. "R" mode without a row shows the
                    ' label " Log Date". In every other case the current row's LogDateTime column
                    ' is formatted, so that column must exist.
                    strLabelText = FormatDateTime(Now.ToString, MyControlDataRow("ControlFormat"), "DTT")
                ElseIf ReportDisplayFormat = "R" And TableDataTableRow Is Nothing Then
                    strLabelText = " Log Date"
                Else
                    strLabelText = FormatDateTime(TableDataTableRow("LogDateTime"), MyControlDataRow("ControlFormat"), "DTT")
                End If
            ElseIf intControlType = ControlTypes.Tag_Name Then
                strLabelText = strLabelText & IIf(ReportDisplayFormat = "P", "Tag Name", ReportFormDataTable.Rows(0)("Tag_Name") & "")
            ElseIf intControlType = ControlTypes.Batch_No Then
                strLabelText = strLabelText & IIf(ReportDisplayFormat = "P", "Batch No", ReportFormDataTable.Rows(0)("BatchNo") & "")
            ElseIf intControlType = ControlTypes.Batch_Id Then
                strLabelText = strLabelText & IIf(ReportDisplayFormat = "P", "Batch Id", ReportFormDataTable.Rows(0)("BatchId") & "")
            ElseIf intControlType = ControlTypes.Batch_Size Then
                strLabelText = strLabelText & IIf(ReportDisplayFormat = "P", "Batch Size", ReportFormDataTable.Rows(0)("BatchSize") & "")
            ElseIf intControlType = ControlTypes.Batch_Running_Status Then
                strLabelText = strLabelText & IIf(ReportDisplayFormat = "P", "Batch Events Text", ReportFormDataTable.Rows(0)("BatchEvents_Text") & "")
            ElseIf intControlType = ControlTypes.Batch_Start_DateandTime Then
                If ReportDisplayFormat = "P" Then
                    strLabelText = FormatDateTime(Now, MyControlDataRow("ControlFormat"), "DTT")
                Else
                    strLabelText = FormatDateTime(ReportFormDataTable.Rows(0)("BatchStartTime"), MyControlDataRow("ControlFormat"), "DTT")
                End If
            ElseIf intControlType = ControlTypes.Batch_End_DateandTime Then
                If ReportDisplayFormat = "P" Then
                    strLabelText = FormatDateTime(Now, MyControlDataRow("ControlFormat"), "DTT")
                Else
                    strLabelText = FormatDateTime(ReportFormDataTable.Rows(0)("BatchEndTime"), MyControlDataRow("ControlFormat"), "DTT")
                End If
            ElseIf intControlType = ControlTypes.Shift_Name Then
                strLabelText = strLabelText & IIf(ReportDisplayFormat = "P", "Shift Name", ReportFormDataTable.Rows(0)("ShiftName") & "")
            ElseIf intControlType = ControlTypes.Shift_Start_DateandTime Then
                If ReportDisplayFormat = "P" Then
                    strLabelText = FormatDateTime(Now, MyControlDataRow("ControlFormat"), "DTT")
                Else
                    strLabelText = FormatDateTime(ReportFormDataTable.Rows(0)("ShiftStartTime"), MyControlDataRow("ControlFormat"), "DTT")
                End If
            ElseIf intControlType = ControlTypes.Shift_End_DateandTime Then
                If ReportDisplayFormat = "P" Then
                    strLabelText = FormatDateTime(Now, MyControlDataRow("ControlFormat"), "DTT")
                Else
                    strLabelText = FormatDateTime(ReportFormDataTable.Rows(0)("ShiftEndTime"), MyControlDataRow("ControlFormat"), "DTT")
                End If
            ElseIf intControlType = ControlTypes.Signature_L1_LogTime Then
                ' Sign-off fields read only the first row of Reports_ESignature_Log. When the log
                ' is Nothing or empty, time fields show the current time in "P" mode and two
                ' spaces otherwise, while name, comment and reason fields always show two spaces.
                If Reports_ESignature_Log IsNot Nothing AndAlso Reports_ESignature_Log.Rows.Count > 0 Then
                    ' A DBNull sign-off time gives two spaces rather than a conversion error in
                    ' FormatDateTime.
                    If Not IsDBNull(Reports_ESignature_Log.Rows(0)("LogDateTime_L1")) Then
                        strLabelText = FormatDateTime(Reports_ESignature_Log.Rows(0)("LogDateTime_L1"), MyControlDataRow("ControlFormat"), "DTT")
                    Else
                        strLabelText = "  "
                    End If
                Else
                    strLabelText = IIf(ReportDisplayFormat = "P", FormatDateTime(Now, MyControlDataRow("ControlFormat"), "DTT"), "  ")
                End If
            ElseIf intControlType = ControlTypes.Signature_L1_UserName Then
                If Reports_ESignature_Log IsNot Nothing AndAlso Reports_ESignature_Log.Rows.Count > 0 Then
                    ' Appending "" before the comparison turns DBNull into an empty string, so
                    ' both DBNull and blank names show as two spaces.
                    strLabelText = IIf((Reports_ESignature_Log.Rows(0)("LoginName_L1") & "") = String.Empty, "  ", Reports_ESignature_Log.Rows(0)("LoginName_L1") & "")
                Else
                    strLabelText = "  "
                End If
            ElseIf intControlType = ControlTypes.Signature_L1_Comments Then
                If Reports_ESignature_Log IsNot Nothing AndAlso Reports_ESignature_Log.Rows.Count > 0 Then
                    strLabelText = IIf((Reports_ESignature_Log.Rows(0)("Comments_L1") & "") = String.Empty, "  ", Reports_ESignature_Log.Rows(0)("Comments_L1") & "")
                Else
                    strLabelText = "  "
                End If
            ElseIf intControlType = ControlTypes.Signature_L2_LogTime Then
                ' Levels 2 and 3 follow the same rules as level 1 with their own _L2 and _L3
                ' columns.
                If Reports_ESignature_Log IsNot Nothing AndAlso Reports_ESignature_Log.Rows.Count > 0 Then
                    If Not IsDBNull(Reports_ESignature_Log.Rows(0)("LogDateTime_L2")) Then
                        strLabelText = FormatDateTime(Reports_ESignature_Log.Rows(0)("LogDateTime_L2"), MyControlDataRow("ControlFormat"), "DTT")
                    Else
                        strLabelText = "  "
                    End If
                Else
                    strLabelText = IIf(ReportDisplayFormat = "P", FormatDateTime(Now, MyControlDataRow("ControlFormat"), "DTT"), "  ")
                End If
            ElseIf intControlType = ControlTypes.Signature_L2_UserName Then
                If Reports_ESignature_Log IsNot Nothing AndAlso Reports_ESignature_Log.Rows.Count > 0 Then
                    strLabelText = IIf((Reports_ESignature_Log.Rows(0)("LoginName_L2") & "") = String.Empty, "  ", Reports_ESignature_Log.Rows(0)("LoginName_L2") & "")
                Else
                    strLabelText = "  "
                End If
            ElseIf intControlType = ControlTypes.Signature_L2_Comments Then
                If Reports_ESignature_Log IsNot Nothing AndAlso Reports_ESignature_Log.Rows.Count > 0 Then
                    strLabelText = IIf((Reports_ESignature_Log.Rows(0)("Comments_L2") & "") = String.Empty, "  ", Reports_ESignature_Log.Rows(0)("Comments_L2") & "")
                Else
                    strLabelText = "  "
                End If
            ElseIf intControlType = ControlTypes.Signature_L3_LogTime Then
                If Reports_ESignature_Log IsNot Nothing AndAlso Reports_ESignature_Log.Rows.Count > 0 Then
                    If Not IsDBNull(Reports_ESignature_Log.Rows(0)("LogDateTime_L3")) Then
                        strLabelText = FormatDateTime(Reports_ESignature_Log.Rows(0)("LogDateTime_L3"), MyControlDataRow("ControlFormat"), "DTT")
                    Else
                        strLabelText = "  "
                    End If
                Else
                    strLabelText = IIf(ReportDisplayFormat = "P", FormatDateTime(Now, MyControlDataRow("ControlFormat"), "DTT"), "  ")
                End If
            ElseIf intControlType = ControlTypes.Signature_L3_UserName Then
                If Reports_ESignature_Log IsNot Nothing AndAlso Reports_ESignature_Log.Rows.Count > 0 Then
                    strLabelText = IIf((Reports_ESignature_Log.Rows(0)("LoginName_L3") & "") = String.Empty, "  ", Reports_ESignature_Log.Rows(0)("LoginName_L3") & "")
                Else
                    strLabelText = "  "
                End If
            ElseIf intControlType = ControlTypes.Signature_L3_Comments Then
                If Reports_ESignature_Log IsNot Nothing AndAlso Reports_ESignature_Log.Rows.Count > 0 Then
                    strLabelText = IIf((Reports_ESignature_Log.Rows(0)("Comments_L3") & "") = String.Empty, "  ", Reports_ESignature_Log.Rows(0)("Comments_L3") & "")
                Else
                    strLabelText = "  "
                End If
            ElseIf intControlType = ControlTypes.Add_On_1 Then '3 : Add On 1
                ' Add-on fields are read from ReportFormDataTable in every display format, with no
                ' "P" placeholder, so the columns must be present even in "P" mode.
                strLabelText = strLabelText & ReportFormDataTable.Rows(0)("AddOn1") & ""
            ElseIf intControlType = ControlTypes.Add_On_2 Then '4 : Add On 2
                strLabelText = strLabelText & ReportFormDataTable.Rows(0)("AddOn2") & ""
            ElseIf intControlType = ControlTypes.Add_On_3 Then '5 : Add On 3
                strLabelText = strLabelText & ReportFormDataTable.Rows(0)("AddOn3") & ""
            ElseIf intControlType = ControlTypes.Add_On_4 Then '6 : Add On 4
                strLabelText = strLabelText & ReportFormDataTable.Rows(0)("AddOn4") & ""
            ElseIf intControlType = ControlTypes.Add_On_5 Then '7 : Add On 5
                strLabelText = strLabelText & ReportFormDataTable.Rows(0)("AddOn5") & ""
            ElseIf intControlType = ControlTypes.Event_Name Then
                If ReportDisplayFormat = "P" Then
                    strLabelText = "Event Name"
                ElseIf ReportDisplayFormat = "R" And TableDataTableRow Is Nothing Then
                    strLabelText = "Event Name"
                Else
                    ' With a data row outside "P" mode, the event name comes from the row column
                    ' named from the type name, an underscore and the ControlId. That column must
                    ' exist, or the outer Catch returns "Tag Val Error".
                    strLabelText = TableDataTableRow(GetControlType(ControlTypes.Event_Name) & "_" & MyControlDataRow("ControlId"))
                End If
            ElseIf intControlType = ControlTypes.Event_Start_DateandTime Then
                If ReportDisplayFormat = "P" Then
                    strLabelText = FormatDateTime(Now, MyControlDataRow("ControlFormat"), "DTT")
                ElseIf Not IsDBNull(ReportFormDataTable.Rows(0)("EventStartTime")) AndAlso ReportFormDataTable.Rows(0)("EventStartTime").ToString <> String.Empty Then
                    strLabelText = FormatDateTime(ReportFormDataTable.Rows(0)("EventStartTime"), MyControlDataRow("ControlFormat"), "DTT")
                Else
                    strLabelText = FormatDateTime(TableDataTableRow(GetControlType(ControlTypes.Event_Start_DateandTime) & "_" & MyControlDataRow("ControlId")), MyControlDataRow("ControlFormat"), "DTT")
                End If
            ElseIf intControlType = ControlTypes.Event_End_DateandTime Then
                If ReportDisplayFormat = "P" Then
                    strLabelText = FormatDateTime(Now, MyControlDataRow("ControlFormat"), "DTT")
                ElseIf Not IsDBNull(ReportFormDataTable.Rows(0)("EventEndTime")) AndAlso ReportFormDataTable.Rows(0)("EventEndTime").ToString <> String.Empty Then
                    strLabelText = FormatDateTime(ReportFormDataTable.Rows(0)("EventEndTime"), MyControlDataRow("ControlFormat"), "DTT")
                Else
                    strLabelText = FormatDateTime(TableDataTableRow(GetControlType(ControlTypes.Event_End_DateandTime) & "_" & MyControlDataRow("ControlId")), MyControlDataRow("ControlFormat"), "DTT")
                End If
            ElseIf intControlType = ControlTypes.Batch_Duration Or intControlType = ControlTypes.Report_GenerationPeriod_Duration Then ' 27 : Batch Duration  223 : Report Processing Duration
                If ReportDisplayFormat = "P" Then
                    strLabelText = FormatDateTime(Now, MyControlDataRow("ControlFormat"), "DTT")
                Else
                    If intControlType = ControlTypes.Batch_Duration Then
                        ' Both ends pass through TranslateDateTime and CDate, and the start is
                        ' subtracted from the end, so an end earlier than the start yields a
                        ' negative TimeSpan.
                        DateDuration = CDate(TranslateDateTime(ReportFormDataTable.Rows(0)("BatchEndTime"))).Subtract(CDate(TranslateDateTime(ReportFormDataTable.Rows(0)("BatchStartTime"))))
                    Else
                        ' The report-period duration uses ToDateTime minus FromDateTime in the
                        ' same way.
                        DateDuration = CDate(TranslateDateTime(ReportFormDataTable.Rows(0)("ToDateTime"))).Subtract(CDate(TranslateDateTime(ReportFormDataTable.Rows(0)("FromDateTime"))))
                    End If
                    ' ControlFormat is trimmed before comparison, so " hh " still selects whole
                    ' hours. Anything other than hh, mm or ss is treated as a custom pattern.
                    If MyControlDataRow("ControlFormat").ToString.Trim = "hh" Then
                        ' Convert.ToUInt64 rounds the fractional total to the nearest whole
                        ' number, sending halves to even: 90 minutes (1.5 h) shows "2", and 150
                        ' minutes (2.5 h) also shows "2". A negative total that rounds below zero
                        ' overflows and ends in the outer Catch.
                        strLabelText = Convert.ToUInt64(DateDuration.TotalHours)
                    ElseIf MyControlDataRow("ControlFormat").ToString.Trim = "mm" Then
                        strLabelText = Convert.ToUInt64(DateDuration.TotalMinutes)
                    ElseIf MyControlDataRow("ControlFormat").ToString.Trim = "ss" Then
                        strLabelText = Convert.ToUInt64(DateDuration.TotalSeconds)
                    Else
                        ' For a custom pattern, the duration's ticks become a DateTime counted
                        ' from the start of year 1 and are formatted with that pattern. In this
                        ' form "dd" is a day of the month and "hh" is a 12-hour clock, so a
                        ' one-day duration prints "02" for dd.
                        strLabelText = New DateTime(DateDuration.Ticks).ToString(MyControlDataRow("ControlFormat"))
                    End If
                    If intControlType = ControlTypes.Batch_Duration Then
                        ' The formatted duration is written back into BatchDuration or
                        ' LogDateDuration and committed with AcceptChanges, so later reads of that
                        ' row see this text. The write needs those columns to exist.
                        ReportFormDataTable.Rows(0)("BatchDuration") = strLabelText
                    Else
                        ReportFormDataTable.Rows(0)("LogDateDuration") = strLabelText
                    End If
                    ReportFormDataTable.AcceptChanges()
                    ' For custom patterns, the returned text is then rebuilt by hand: "dd" becomes
                    ' the whole day count without padding, and hours, minutes and seconds become
                    ' two-digit parts. For 1 day 2 h 3 min 4 s with "dd:hh:mm:ss", "1:02:03:04" is
                    ' returned, while the copy stored above holds "02:02:03:04".
                    If MyControlDataRow("ControlFormat").ToString.Trim <> "hh" And MyControlDataRow("ControlFormat").ToString.Trim <> "mm" And MyControlDataRow("ControlFormat").ToString.Trim <> "ss" Then
                        strLabelText = MyControlDataRow("ControlFormat").ToString.Replace("dd", DateDuration.Days).Replace("hh", DateDuration.Hours.ToString("00")).Replace("mm", DateDuration.Minutes.ToString("00")).Replace("ss", DateDuration.Seconds.ToString("00"))
                    End If
                End If
            ElseIf intControlType = ControlTypes.Batch_Phase_Duration Then ' Batch Phase Duration
                If ReportDisplayFormat = "P" Then
                    strLabelText = FormatDateTime(Now, MyControlDataRow("ControlFormat"), "DTT")
                Else
                    ' ControlText names two row columns as "{A}-{B}". It is split at "-", the
                    ' braces are removed, and the second column's time is subtracted from the
                    ' first's, so "{End}-{Start}" gives a positive duration.
                    DateDuration = CDate(TranslateDateTime(TableDataTableRow(MyControlDataRow("ControlText").ToString.Split("-")(0).Replace("{", String.Empty).Replace("}", String.Empty)))).Subtract(CDate(TranslateDateTime(TableDataTableRow(MyControlDataRow("ControlText").ToString.Split("-")(1).Replace("{", String.Empty).Replace("}", String.Empty)))))
                    If MyControlDataRow("ControlFormat").ToString.Trim = "hh" Then
                        strLabelText = Convert.ToUInt64(DateDuration.TotalHours)
                    ElseIf MyControlDataRow("ControlFormat").ToString.Trim = "mm" Then
                        strLabelText = Convert.ToUInt64(DateDuration.TotalMinutes)
                    ElseIf MyControlDataRow("ControlFormat").ToString.Trim = "ss" Then
                        strLabelText = Convert.ToUInt64(DateDuration.TotalSeconds)
                    Else
                        strLabelText = New DateTime(DateDuration.Ticks).ToString(MyControlDataRow("ControlFormat"))
                    End If
                    ' The result is also stored in TableDataTable at RowIndex, under the type
                    ' name, an underscore and the ControlId. RowIndex must therefore point at the
                    ' same row as TableDataTableRow for the stored value to match the shown one.
                    TableDataTable.Rows(RowIndex)(GetControlType(ControlTypes.Batch_Phase_Duration) & "_" & MyControlDataRow("ControlId")) = strLabelText
                    TableDataTable.AcceptChanges()
                    ' The same hand-built replacement as for batch duration applies, after the
                    ' DateTime-formatted copy has already been stored in the table.
                    If MyControlDataRow("ControlFormat").ToString.Trim <> "hh" And MyControlDataRow("ControlFormat").ToString.Trim <> "mm" And MyControlDataRow("ControlFormat").ToString.Trim <> "ss" Then
                        strLabelText = MyControlDataRow("ControlFormat").ToString.Replace("dd", DateDuration.Days).Replace("hh", DateDuration.Hours.ToString("00")).Replace("mm", DateDuration.Minutes.ToString("00")).Replace("ss", DateDuration.Seconds.ToString("00"))
                    End If
                End If
            ElseIf intControlType = ControlTypes.Total_Event_Duration Then ' Total Event Duration
                If ReportDisplayFormat = "P" Then
                    strLabelText = FormatDateTime(Now, MyControlDataRow("ControlFormat"), "DTT")
                ElseIf IsDBNull(ReportFormDataTable.Rows(0)("TotalEventDuration")) = False Then
                    ' TotalEventDuration is assigned straight to a TimeSpan, so the column must
                    ' hold one. The hh, mm, ss and custom-pattern rules match batch duration, with
                    ' no write-back, and DBNull shows "0".
                    DateDuration = ReportFormDataTable.Rows(0)("TotalEventDuration")
                    If MyControlDataRow("ControlFormat").ToString.Trim = "hh" Then
                        strLabelText = Convert.ToUInt64(DateDuration.TotalHours)
                    ElseIf MyControlDataRow("ControlFormat").ToString.Trim = "mm" Then
                        strLabelText = Convert.ToUInt64(DateDuration.TotalMinutes)
                    ElseIf MyControlDataRow("ControlFormat").ToString.Trim = "ss" Then
                        strLabelText = Convert.ToUInt64(DateDuration.TotalSeconds)
                    Else
                        strLabelText = New DateTime(DateDuration.Ticks).ToString(MyControlDataRow("ControlFormat"))
                    End If
                    If MyControlDataRow("ControlFormat").ToString.Trim <> "hh" And MyControlDataRow("ControlFormat").ToString.Trim <> "mm" And MyControlDataRow("ControlFormat").ToString.Trim <> "ss" Then
                        strLabelText = MyControlDataRow("ControlFormat").ToString.Replace("dd", DateDuration.Days).Replace("hh", DateDuration.Hours.ToString("00")).Replace("mm", DateDuration.Minutes.ToString("00")).Replace("ss", DateDuration.Seconds.ToString("00"))
                    End If
                Else
                    strLabelText = "0"
                End If
            ElseIf intControlType = ControlTypes.Lot_No Then
                strLabelText = strLabelText & IIf(ReportDisplayFormat = "P", "Lot No", ReportFormDataTable.Rows(0)("LotNo") & "")
            ElseIf intControlType = ControlTypes.Lot_Id Then
                strLabelText = strLabelText & IIf(ReportDisplayFormat = "P", "Lot Id", ReportFormDataTable.Rows(0)("LotId") & "")
            ElseIf intControlType = ControlTypes.Signature_L1_ReasonCategory_Name Then
                ' Reason-category names follow the same first-row and two-space rules as the
                ' sign-off comments for each level.
                If Reports_ESignature_Log IsNot Nothing AndAlso Reports_ESignature_Log.Rows.Count > 0 Then
                    strLabelText = IIf((Reports_ESignature_Log.Rows(0)("CommentsCategory_L1") & "") = String.Empty, "  ", Reports_ESignature_Log.Rows(0)("CommentsCategory_L1") & "")
                Else
                    strLabelText = "  "
                End If
            ElseIf intControlType = ControlTypes.Signature_L2_ReasonCategory_Name Then
                If Reports_ESignature_Log IsNot Nothing AndAlso Reports_ESignature_Log.Rows.Count > 0 Then
                    strLabelText = IIf((Reports_ESignature_Log.Rows(0)("CommentsCategory_L2") & "") = String.Empty, "  ", Reports_ESignature_Log.Rows(0)("CommentsCategory_L2") & "")
                Else
                    strLabelText = "  "
                End If
            ElseIf intControlType = ControlTypes.Signature_L3_ReasonCategory_Name Then
                If Reports_ESignature_Log IsNot Nothing AndAlso Reports_ESignature_Log.Rows.Count > 0 Then
                    strLabelText = IIf((Reports_ESignature_Log.Rows(0)("CommentsCategory_L3") & "") = String.Empty, "  ", Reports_ESignature_Log.Rows(0)("CommentsCategory_L3") & "")
                Else
                    strLabelText = "  "
                End If
            ElseIf intControlType = ControlTypes.Phase_Start_DateandTime Then '304: Phase Start DateandTime
                If ReportDisplayFormat = "P" Then
                    strLabelText = FormatDateTime(Now, MyControlDataRow("ControlFormat"), "DTT")
                ElseIf Not IsDBNull(ReportFormDataTable.Rows(0)("PhaseStartTime")) AndAlso ReportFormDataTable.Rows(0)("PhaseStartTime").ToString <> String.Empty Then
                    strLabelText = FormatDateTime(ReportFormDataTable.Rows(0)("PhaseStartTime"), MyControlDataRow("ControlFormat"), "DTT")
                End If
            ElseIf intControlType = ControlTypes.Phase_End_DateandTime Then
                If ReportDisplayFormat = "P" Then
                    strLabelText = FormatDateTime(Now, MyControlDataRow("ControlFormat"), "DTT")
                ElseIf Not IsDBNull(ReportFormDataTable.Rows(0)("PhaseEndTime")) AndAlso ReportFormDataTable.Rows(0)("PhaseEndTime").ToString <> String.Empty Then
                    strLabelText = FormatDateTime(ReportFormDataTable.Rows(0)("PhaseEndTime"), MyControlDataRow("ControlFormat"), "DTT")
                End If
            ElseIf intControlType = ControlTypes.Phase_Duration Then '306: Phase Duration
                If ReportDisplayFormat = "P" Then
                    strLabelText = FormatDateTime(Now, MyControlDataRow("ControlFormat"), "DTT")
                Else
                    If IsDBNull(ReportFormDataTable.Rows(0)("PhaseDuration")) = False Then
                        ' PhaseDuration follows the Total_Event_Duration rules: a stored TimeSpan
                        ' printed by hh, mm, ss or a custom pattern, or "0" when DBNull.
                        DateDuration = ReportFormDataTable.Rows(0)("PhaseDuration")
                        If MyControlDataRow("ControlFormat").ToString.Trim = "hh" Then
                            strLabelText = Convert.ToUInt64(DateDuration.TotalHours)
                        ElseIf MyControlDataRow("ControlFormat").ToString.Trim = "mm" Then
                            strLabelText = Convert.ToUInt64(DateDuration.TotalMinutes)
                        ElseIf MyControlDataRow("ControlFormat").ToString.Trim = "ss" Then
                            strLabelText = Convert.ToUInt64(DateDuration.TotalSeconds)
                        Else
                            strLabelText = New DateTime(DateDuration.Ticks).ToString(MyControlDataRow("ControlFormat"))
                        End If
                        If MyControlDataRow("ControlFormat").ToString.Trim <> "hh" And MyControlDataRow("ControlFormat").ToString.Trim <> "mm" And MyControlDataRow("ControlFormat").ToString.Trim <> "ss" Then
                            strLabelText = MyControlDataRow("ControlFormat").ToString.Replace("dd", DateDuration.Days).Replace("hh", DateDuration.Hours.ToString("00")).Replace("mm", DateDuration.Minutes.ToString("00")).Replace("ss", DateDuration.Seconds.ToString("00"))
                        End If
                    Else
                        strLabelText = "0"
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any exception not handled inside a branch ends here: the control type number and
            ' ControlId are logged and "Tag Val Error" is returned. Reading ControlId here relies
            ' on the control row itself being readable.
            WriteErrorLogFile("Tag Val Error:-" & intControlType.ToString & " ControlId:" & MyControlDataRow("ControlId").ToString & vbNewLine & ex.Message)
            strLabelText = "Tag Val Error"
        End Try
        ' The result is the shared strLabelText field, which keeps this text until the next call
        ' clears it.
        Return strLabelText
    End Function

End Class
