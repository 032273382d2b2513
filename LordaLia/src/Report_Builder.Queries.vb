Imports System.Data.SqlClient
Imports System.Net.Mail
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Xml
Imports ZalnoLix.modGeneralFunctions
Imports ZalnoLix.modDeclaration
Imports ZalnoLix.modStructures
Imports AldeBex_Functions.modGeneralFunctions
Partial Public Class Report_Builder
    Inherits System.Windows.Forms.Form

    'SET PRIVATE VARIABLE "Report_Builder'

    Private Function MultipleDBQuery(ByVal MySourceDataRow As DataRow) As String
        ' Builds one query that runs the current strQuery against several databases on the same
        ' server. It first finds every online database that holds a dbo table named in the row's
        ' DataTable column. It then joins one copy of strQuery per database with UNION ALL,
        ' leaving out the row's own SourceDataBase. strQuery is shared form state, so
        ' ReportCustomQuery must have filled it before this runs.
        Try
            '-CREATE SQL CONNECTION
            strTempString = "SELECT name FROM   sys.databases WHERE  CASE WHEN state_desc = 'ONLINE' 
                        THEN OBJECT_ID(QUOTENAME(name) + '.[dbo].[" & MySourceDataRow("DataTable") & "]', 'U') END IS NOT NULL"

            ' The CASE lets OBJECT_ID run only when state_desc is ONLINE. Any other database
            ' yields NULL and drops out of the result, which has a single "name" column. OutEx is
            ' set by the call when it fails.
            MyTempDataTable = ZalnoLix.modSQL.GetSQLDataTable(strTempString, strSQlConnectionString, True, OutEx)
            ' A log entry is written whether or not the lookup failed, with the connection string
            ' and query encrypted. Only the last argument differs: the exception message on
            ' failure, an empty string on success.
            If OutEx IsNot Nothing Then
                'CREATE ERROR LOG FILE
                WriteErrorLogFileXml("Batch", MySourceDataRow("SourceAlias").ToString, "BatchNo MultipleDB", ZalnoLix.clsCryptography.Encrypt(strSQlConnectionString), ZalnoLix.clsCryptography.Encrypt(strTempString), String.Empty, OutEx.Message)
                ' OutEx is a shared field, so it is cleared here to keep a later check from seeing
                ' this same error again.
                OutEx = Nothing
            Else
                'CREATE ERROR LOG FILE
                WriteErrorLogFileXml("Batch", MySourceDataRow("SourceAlias").ToString, "BatchNo MultipleDB", ZalnoLix.clsCryptography.Encrypt(strSQlConnectionString), ZalnoLix.clsCryptography.Encrypt(strTempString), String.Empty, String.Empty)
            End If

            ' strTempString is reused from here on to collect the union text. If the lookup
            ' returned nothing, or only the source database, it stays empty and an empty string is
            ' returned.
            strTempString = String.Empty
            If MyTempDataTable IsNot Nothing Then
                If MyTempDataTable.Rows.Count > 0 Then
                    For intRowIndex As Integer = 0 To MyTempDataTable.Rows.Count - 1
                        ' The row's own SourceDataBase is skipped, so the union covers only the
                        ' other databases that hold the table.
                        If MyTempDataTable.Rows(intRowIndex)("name") = MySourceDataRow("SourceDataBase") Then
                            Continue For
                        End If
                        ' Builds a three-part name from the database and table. Example: database
                        ' Db2 and DataTable Sales give [Db2].dbo.[Sales].
                        strTempString1 = "[" & MyTempDataTable.Rows(intRowIndex)("name") & "].dbo.[" & MySourceDataRow("DataTable") & "]"
                        ' A UNION ALL and a line break go only between parts, never before the
                        ' first one.
                        If strTempString <> String.Empty Then
                            strTempString += " UNION ALL 
"
                        End If
                        ' Every occurrence of the table name in strQuery is replaced, so each part
                        ' is a full copy of the query aimed at one database.
                        strTempString += strQuery.Replace(MySourceDataRow("DataTable"), strTempString1)
                        ' If strQuery already wrote the name as [Sales], the replacement gives
                        ' [[Db2].dbo.[Sales]]. These two replacements reduce that to
                        ' [Db2].dbo.[Sales]. They run over the whole accumulated text on each
                        ' pass.
                        strTempString = strTempString.Replace("[[", "[")
                        strTempString = strTempString.Replace("]]", "]")
                    Next
                End If
            End If
            'Return...
            Return strTempString
        Catch ex As Exception
            'CREATE ERROR LOG FILE
            WriteErrorLogFileXml("Batch", MySourceDataRow("SourceAlias").ToString, "BatchNo MultipleDB", ZalnoLix.clsCryptography.Encrypt(strSQlConnectionString), ZalnoLix.clsCryptography.Encrypt(strTempString), String.Empty, ex.Message)
            ' After logging, an exception gives the same empty result as finding no other
            ' databases.
            Return String.Empty
        End Try
    End Function

    Private Sub Report_Builder_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    ''' <summary>
    ''' Fills the {placeholder} tokens of a report query template with quoted values taken from the
    ''' form's controls. The result is stored in the shared strQuery, which MultipleDBQuery later
    ''' reads. Tokens whose control is hidden, or that have no replacement here, stay in the text
    ''' unchanged.
    ''' </summary>
    Private Function ReportCustomQuery(ByVal strCustomQuery) As String
        'SET QUERY
        strQuery = strCustomQuery

        'FORMAT QUERY
        strQuery = strQuery.Replace("{FromDateTime}", "'" & TranslateDateTime(dtpFD.Value) & "'")
        strQuery = strQuery.Replace("{ToDateTime}", "'" & TranslateDateTime(dtpTD.Value) & "'")
        ' strReportType is a shared field set outside this method.
        strQuery = strQuery.Replace("{ReportType}", "'" & strReportType & "'")
        strQuery = strQuery.Replace("{ReportName}", "'" & ZalnoLix.ReplaceStr1(cmbRN.Text) & "'")
        ' The report code comes from the Tag of the selected item in cmbRN, so an item must be
        ' selected before this is called.
        strQuery = strQuery.Replace("{ReportCode}", "'" & ZalnoLix.ReplaceStr1(cmbRN.Items(cmbRN.SelectedIndex).Tag) & "'")
        'UNIT NAME
        If cmbU.Visible = True Then
            ' Unit tokens are filled only while cmbU is visible; otherwise {Unit_Name},
            ' {Unit_Code} and {Unit_Desc} remain as written.
            strQuery = strQuery.Replace("{Unit_Name}", "'" & ZalnoLix.ReplaceStr1(cmbU.Text) & "'")
            ' The Tag holds "code^description", and a filled Tag needs at least one ^. Example:
            ' "U01^Main Plant" fills {Unit_Code} with 'U01' and {Unit_Desc} with 'Main Plant'.
            strTempString = cmbU.Items(cmbU.SelectedIndex).Tag.ToString
            If strTempString IsNot Nothing AndAlso strTempString <> String.Empty Then
                strTempArray = strTempString.Split("^")
                strQuery = strQuery.Replace("{Unit_Code}", "'" & ZalnoLix.ReplaceStr1(strTempArray(0)) & "'")
                strQuery = strQuery.Replace("{Unit_Desc}", "'" & ZalnoLix.ReplaceStr1(strTempArray(1)) & "'")
            Else
                ' An empty Tag fills both tokens with an empty quoted string.
                strQuery = strQuery.Replace("{Unit_Code}", "''")
                strQuery = strQuery.Replace("{Unit_Desc}", "''")
            End If
            ' Clears the shared temp string so the sub-unit block starts from nothing.
            strTempString = String.Empty
        End If
        'SUB UNIT NAME
        If cmbSU.Visible = True Then
            strQuery = strQuery.Replace("{Sub_Unit_Name}", "'" & ZalnoLix.ReplaceStr1(cmbSU.Text) & "'")
            ' Same "code^description" Tag layout and rules as the unit combo above.
            strTempString = cmbSU.Items(cmbSU.SelectedIndex).Tag.ToString
            If strTempString IsNot Nothing AndAlso strTempString <> String.Empty Then
                strTempArray = strTempString.Split("^")
                strQuery = strQuery.Replace("{Sub_Unit_Code}", "'" & ZalnoLix.ReplaceStr1(strTempArray(0)) & "'")
                strQuery = strQuery.Replace("{Sub_Unit_Desc}", "'" & ZalnoLix.ReplaceStr1(strTempArray(1)) & "'")
            Else
                strQuery = strQuery.Replace("{Sub_Unit_Code}", "''")
                strQuery = strQuery.Replace("{Sub_Unit_Desc}", "''")
            End If
            strTempString = String.Empty
        End If
        'PRODUCT
        If cmbPR.Visible = True Then
            strQuery = strQuery.Replace("{ProductName}", "'" & ZalnoLix.ReplaceStr1(cmbPR.Text) & "'")
            ' The product code is the Tag of the selected product item, which is quoted without
            ' being split.
            strQuery = strQuery.Replace("{ProductCode}", "'" & ZalnoLix.ReplaceStr1(cmbPR.Items(cmbPR.SelectedIndex).Tag.ToString) & "'")
        End If

        ' {BatchNo} is always filled from the combo text, even when that text is empty.
        strQuery = strQuery.Replace("{BatchNo}", "'" & ZalnoLix.ReplaceStr1(cmbBHN.Text.ToString) & "'")
        ' {BatchId} is filled only when the combo has more than one item. With zero or one item
        ' the token stays in the query. Value is read late-bound from the selected item.
        If cmbBHN.Items.Count > 1 Then
            strQuery = strQuery.Replace("{BatchId}", "'" & ZalnoLix.ReplaceStr1(cmbBHN.SelectedItem.Value.ToString) & "'")
        End If

        strQuery = strQuery.Replace("{LotNo}", "'" & ZalnoLix.ReplaceStr1(cmbLN.Text.ToString) & "'")
        ' Same rule as batch: {LotId} is filled only when cmbLN holds more than one item.
        If cmbLN.Items.Count > 1 Then
            strQuery = strQuery.Replace("{LotId}", "'" & ZalnoLix.ReplaceStr1(cmbLN.SelectedItem.Value.ToString) & "'")
        End If

        'RETURN
        Return strQuery
    End Function

    'VALIDATE ADD ON FILTER FIELDS
    Private Function ValidateAddon() As Boolean
        'ASSUME SUCCESS
        ValidateAddon = True
        ' The five add-on filters are checked in order 1 to 5. A field counts as required when its
        ' panel and text box are visible and its label Tag is "Y". The first empty required field
        ' shows a message, takes focus and makes the result False. Example: if AF2 and AF4 are
        ' both required and empty, only AF2 is reported.
        If pnlAF1.Visible = True Then
            If txtAF1.Visible And lblAF1.Tag = "Y" Then
                If txtAF1.Text.Trim = String.Empty Then
                    MsgBox("PLEASE ENTER " & lblAF1.Text.ToUpper, MsgBoxStyle.Information)
                    txtAF1.Focus()
                    ValidateAddon = False
                    Exit Function
                End If
            End If
        End If
        If pnlAF2.Visible = True Then
            If txtAF2.Visible And lblAF2.Tag = "Y" Then
                If txtAF2.Text.Trim = String.Empty Then
                    MsgBox("PLEASE ENTER " & lblAF2.Text.ToUpper, MsgBoxStyle.Information)
                    txtAF2.Focus()
                    ValidateAddon = False
                    Exit Function
                End If
            End If
        End If
        If pnlAF3.Visible = True Then
            If txtAF3.Visible And lblAF3.Tag = "Y" Then
                If txtAF3.Text.Trim = String.Empty Then
                    MsgBox("PLEASE ENTER " & lblAF3.Text.ToUpper, MsgBoxStyle.Information)
                    txtAF3.Focus()
                    ValidateAddon = False
                    Exit Function
                End If
            End If
        End If
        If pnlAF4.Visible = True Then
            If txtAF4.Visible And lblAF4.Tag = "Y" Then
                If txtAF4.Text.Trim = String.Empty Then
                    MsgBox("PLEASE ENTER " & lblAF4.Text.ToUpper, MsgBoxStyle.Information)
                    txtAF4.Focus()
                    ValidateAddon = False
                    Exit Function
                End If
            End If
        End If
        If pnlAF5.Visible = True Then
            If txtAF5.Visible And lblAF5.Tag = "Y" Then
                If txtAF5.Text.Trim = String.Empty Then
                    MsgBox("PLEASE ENTER " & lblAF5.Text.ToUpper, MsgBoxStyle.Information)
                    txtAF5.Focus()
                    ValidateAddon = False
                    Exit Function
                End If
            End If
        End If
    End Function

    Private Sub lblFD_DoubleClick(sender As Object, e As EventArgs) Handles lblFD.DoubleClick

    End Sub

    Private Sub lblFD_ContextMenuStripChanged(sender As Object, e As EventArgs) Handles lblFD.ContextMenuStripChanged

    End Sub

    ''' <summary>
    ''' Builds WHERE text from up to five numbered column groups in dr, each prefixed by
    ''' strConditionFor, such as WhereField1 and WhereCondition1. The result starts with a space,
    ''' and each accepted condition is appended with its WhereFieldType text and brackets.
    ''' </summary>
    Private Function SQLWhereCaluse(dr As DataRow, strConditionFor As String) As String
        'ASSUME SUCCESS
        SQLWhereCaluse = " "
        'START LOOP
        For intIndex = 1 To 5
            ' The per-condition buffer is reset on every pass, so a skipped condition leaves
            ' nothing behind.
            strTempString = String.Empty
            ' The first empty WhereField ends the loop, so any later groups are ignored even if
            ' they are filled.
            If dr(strConditionFor & "WhereField" & intIndex.ToString) & "" = String.Empty Then
                'NO MORE DEFINED WHERE CLAUSE, FLOW EXIT SUB
                Exit For
            Else
                'ADD 'WHERE FIELD' UNTO STRING
                If ValidateWhereFilterValue(dr(strConditionFor & "WhereFilter" & intIndex.ToString & "")) = False Then
                Else
                    ' A condition whose filter points at a form value that is empty or "0" is
                    ' skipped, but the loop goes on to the next group.
                    strTempString &= " " & dr(strConditionFor & "WhereFieldType" & intIndex.ToString) & ""
                    strTempString &= " " & dr(strConditionFor & "WhereOpenBracket" & intIndex.ToString) & ""
                    strTempString &= " [" & dr(strConditionFor & "WhereField" & intIndex.ToString) & "]"
                    'ADD CONDITION AND FILTER VALUE
                    If dr(strConditionFor & "WhereCondition" & intIndex.ToString) & "" = "%like" _
                    Or dr(strConditionFor & "WhereCondition" & intIndex.ToString) & "" = "like%" _
                    Or dr(strConditionFor & "WhereCondition" & intIndex.ToString) & "" = "%like%" Then
                        ' In the like forms, the word "like" is replaced by the filter value.
                        ' Example: "%like" with value ABC gives Like '%ABC'.
                        strTempString &= " Like '" & (dr(strConditionFor & "WhereCondition" & intIndex.ToString) & "").ToString.Replace("like", ZalnoLix.ReplaceStr1(GetWhereFilterValue(dr(strConditionFor & "WhereFilter" & intIndex.ToString)) & "")) & "'"
                    End If
                    If dr(strConditionFor & "WhereCondition" & intIndex.ToString) & "" = "%not like" _
                    Or dr(strConditionFor & "WhereCondition" & intIndex.ToString) & "" = "not like%" _
                    Or ZalnoLix.ReplaceStr1(dr(strConditionFor & "WhereCondition" & intIndex.ToString) & "") = "%not like%" Then
                        ' Same substitution for the negated forms. Example: "not like%" with ABC
                        ' gives not like 'ABC%'.
                        strTempString &= " not like '" & (dr(strConditionFor & "WhereCondition" & intIndex.ToString) & "").ToString.Replace("not like", ZalnoLix.ReplaceStr1(GetWhereFilterValue(dr(strConditionFor & "WhereFilter" & intIndex.ToString) & ""))) & "'"
                    End If
                    If dr(strConditionFor & "WhereCondition" & intIndex.ToString) & "" = "=" _
                    Or dr(strConditionFor & "WhereCondition" & intIndex.ToString) & "" = "<>" Then
                        strTempString &= " " & dr(strConditionFor & "WhereCondition" & intIndex.ToString) & ""
                        strTempString &= " '" & ZalnoLix.ReplaceStr1(GetWhereFilterValue(dr(strConditionFor & "WhereFilter" & intIndex.ToString)) & "") & "'"
                    End If
                    ' Greater-than and less-than values are written without quotes, unlike = and
                    ' <>.
                    If dr(strConditionFor & "WhereCondition" & intIndex.ToString) & "" = ">" _
                    Or dr(strConditionFor & "WhereCondition" & intIndex.ToString) & "" = "<" Then
                        strTempString &= " " & dr(strConditionFor & "WhereCondition" & intIndex.ToString) & ""
                        strTempString &= " " & ZalnoLix.ReplaceStr1(GetWhereFilterValue(dr(strConditionFor & "WhereFilter" & intIndex.ToString)) & "") & ""
                    End If
                    If dr(strConditionFor & "WhereCondition" & intIndex.ToString) & "" = "in" _
                    Or dr(strConditionFor & "WhereCondition" & intIndex.ToString) & "" = "not in" Then
                        strTempString &= " " & dr(strConditionFor & "WhereCondition" & intIndex.ToString) & ""
                        ' The in list uses the raw WhereFilter text split on ^, not
                        ' GetWhereFilterValue. Example: "A^B" gives in ('A','B').
                        strTempString &= " ('" & String.Join("','", Array.ConvertAll((dr(strConditionFor & "WhereFilter" & intIndex.ToString) & "").ToString.Split("^"c), Function(strInValue As String) ZalnoLix.ReplaceStr1(strInValue))) & "')"
                    End If

                    'ADD HANDLE FOR VALUE
                    strTempString &= " OR ''='" & ZalnoLix.ReplaceStr1(GetWhereFilterValue(dr(strConditionFor & "WhereFilter" & intIndex.ToString)) & "") & "')"
                    'ADD CLOSE BRACKET
                    strTempString = strTempString.Replace(" [" & dr(strConditionFor & "WhereField" & intIndex.ToString) & "]", "( [" & dr(strConditionFor & "WhereField" & intIndex.ToString) & "]")
                    ' The line above inserts "(" before the field to match the ")" closing the OR
                    ' clause. When the value is empty, ''='' makes the condition true. Example:
                    ' type AND, field Status, condition =, filter A gives "AND ( [Status] = 'A' OR
                    ' ''='A')" before any close bracket.
                    strTempString &= " " & dr(strConditionFor & "WhereCloseBracket" & intIndex.ToString) & ""
                    'ADD 'AND/OR' UNTO STRING
                    SQLWhereCaluse &= " " & strTempString
                End If
            End If
        Next
        'RETURN...
        Return SQLWhereCaluse
    End Function

    'GET WHERE FILTER VALUE
    Private Function GetWhereFilterValue(strWhereFilter As String) As String
        'ASSUME SUCCESS
        Dim strFilter As String = strWhereFilter
        ' The first ^-separated piece is treated as a column name in row 0 of ReportFormDataTable.
        ' If that lookup throws, for example because there is no such column or no row, the error
        ' is swallowed and the raw filter text is returned as a literal. strWhereFilterArray is
        ' shared with ValidateWhereFilterValue.
        strWhereFilterArray = strWhereFilter.Split(New String() {"^"}, StringSplitOptions.RemoveEmptyEntries)

        ' A filter that is empty or made only of ^ has no pieces and is returned unchanged.
        If strWhereFilterArray.Length > 0 Then
            Try
                strFilter = ReportFormDataTable.Rows(0)(strWhereFilterArray(0))
            Catch ex As Exception
            End Try
        End If
        'RETURN
        Return strFilter
    End Function

    ''' <summary>
    ''' Returns False only when the referenced column can be read and holds an empty string or "0".
    ''' A failed lookup leaves the result True, so literal filter values always pass.
    ''' </summary>
    Private Function ValidateWhereFilterValue(strWhereFilter As String) As Boolean
        'ASSUME SUCCESS
        ValidateWhereFilterValue = True
        strWhereFilterArray = strWhereFilter.Split(New String() {"^"}, StringSplitOptions.RemoveEmptyEntries)

        If strWhereFilterArray.Length > 0 Then
            Try
                If ReportFormDataTable.Rows(0)(strWhereFilterArray(0)) = String.Empty _
                    Or ReportFormDataTable.Rows(0)(strWhereFilterArray(0)) = "0" Then
                    ValidateWhereFilterValue = False
                End If
            Catch ex As Exception
            End Try
        End If
    End Function

    ''' <summary>
    ''' Picks a new PDF path under the PdfReport folder beside the executable and deletes the xml
    ''' files already in that folder. The file name is the current date and time in yyyyMMdd_HHmmss
    ''' form.
    ''' </summary>
    Private Sub ClearErrorLogFile()
        Try
            'GET FILE DATE
            Dim dtFileCreationDate As DateTime = DateTime.Now

            'SET APPLICATION PATH
            Dim strTemppath As String = Application.StartupPath & "\PdfReport\"
            'CREATE FILE PATH
            If Not System.IO.Directory.Exists(strTemppath) Then
                ' The folder is created first so the file scan below has a directory to read.
                System.IO.Directory.CreateDirectory(strTemppath)
            End If
            'SET PDF PATH
            pdfPath = strTemppath & String.Format("{0}.pdf", dtFileCreationDate.ToString("yyyyMMdd") & "_" & dtFileCreationDate.ToString("HHmmss"))
            'DELETE XML FILES WITHIN PATH IF ANY
            For Each file As String In System.IO.Directory.GetFiles(strTemppath, "*.xml*", System.IO.SearchOption.TopDirectoryOnly)
                ' Any exception ends the method without a message, leaving the remaining files in
                ' place. pdfPath has already been set by then.
                System.IO.File.Delete(file)
            Next file
            'EXIT SUB
            Exit Sub
        Catch ex As Exception
        End Try
    End Sub

End Class
