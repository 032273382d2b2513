Imports AldeBex_Functions
Imports AldeBex_Class

''' <summary>
''' User control that loads, edits and saves up to five where-condition rows. Each row has an open
''' bracket, a field type, a field, a condition, a filter value and a close bracket, and the rows
''' live in the SQLite config database. The control's Name chooses the storage. "RC" uses
''' Reports_Tables with plain column names. "SC" uses Source_Config with column names prefixed by
''' Tag. "Event_Start_Time" and "Event_End_Time" use Reports_Tables with Tag-prefixed names. Loading
''' runs on Timer1's tick, keyed by txtTableId, and saving runs from btnSave.
''' </summary>
Public Class uc_WhereClause
    ''' <summary>
    ''' Scratch SQL text shared by Timer1_Tick and btnSave_Click. Each of them overwrites it before
    ''' use, so no query survives from one call to the next.
    ''' </summary>
    Dim strQuery As String
    ''' <summary>
    ''' Holds the single stored condition row read on load. Only row 0 is ever read, and the load
    ''' routine disposes it once the controls are filled.
    ''' </summary>
    Private MyDataTable As DataTable
    ''' <summary>
    ''' Tag list with a blank entry inserted at index 0. It is the DataSource for all five field
    ''' combos, so each combo offers the same tags.
    ''' </summary>
    Private MyTableTagDataTable As DataTable
    ''' <summary>
    ''' Snapshot read by MaintainUserAuditTrail for the values as they were at load. It is assigned
    ''' the same DataTable object as MyDataTable, not a copy, and is replaced only when a load
    ''' returns at least one row.
    ''' </summary>
    Private MyOld_DataTable As DataTable
    Public strReportType As String = String.Empty
    ''' <summary>
    ''' Passed to AddInClauseConditionControl on every tick, so it must be set before Timer1 is
    ''' enabled.
    ''' </summary>
    Public frmActiveForm As Form
    ''' <summary>
    ''' In-clause editor created on each Timer1 tick. AddWhereCondition uses it, so the row buttons
    ''' need a tick to have run first.
    ''' </summary>
    Private ucInCaluseCondition As ucInClause

    Private Sub uc_WhereClause_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Only hides the control. Nothing is saved, and the field values stay in the controls until
    ''' the next load or a successful save clears them.
    ''' </summary>
    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Visible = False
    End Sub

    ''' <summary>
    ''' Deferred load. The timer disables itself first, so each enable gives exactly one load. The
    ''' in-clause editor is created before the id check, so it exists even when there is nothing to
    ''' load. Every value shown comes from the first row returned. Any exception shows a message and
    ''' hides the control.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        ucInCaluseCondition = AddInClauseConditionControl(frmActiveForm)
        Try
            ' A blank table id means there is nothing to load. The control stays visible with
            ' whatever it already holds.
            If txtTableId.Text = "" Or txtTableId.Text = String.Empty Then Exit Sub

            ' The "RC" branch reads unprefixed columns. ReportName comes through the left join to
            ' Reports and later labels the audit entries.
            If Name = "RC" Then
                strQuery = "Select RT.ReportId, WhereOpenBracket1,WhereFieldType1,WhereField1,WhereCondition1,WhereFilter1,WhereCloseBracket1,WhereOpenBracket2,WhereFieldType2,WhereField2,WhereCondition2,WhereFilter2,WhereCloseBracket2,WhereOpenBracket3,WhereFieldType3,WhereField3,WhereCondition3,WhereFilter3,WhereCloseBracket3,WhereOpenBracket4,WhereFieldType4,WhereField4,WhereCondition4,WhereFilter4,WhereCloseBracket4,WhereOpenBracket5,WhereFieldType5,WhereField5,WhereCondition5,WhereFilter5,WhereCloseBracket5,R.ReportName FROM Reports_Tables RT Left Outer JOIN Reports R ON R.ReportId = RT.ReportId   Where TableId=" & txtTableId.Text.Trim()
            ElseIf Name = "SC" Then
                ' Every column name is built as Tag text plus the base name, then aliased back to
                ' the base name, so the rest of the code reads the same column names in every
                ' mode. For example, a Tag of "Start" reads StartWhereField1 AS WhereField1.
                ' SourceDatabase is aliased to ReportName so the audit label code can stay
                ' unchanged.
                strQuery = "Select SourceId," & Tag & "WhereOpenBracket1 AS WhereOpenBracket1," & Tag & "WhereFieldType1 AS WhereFieldType1," & Tag & "WhereField1 AS WhereField1," & Tag & "WhereCondition1 AS WhereCondition1," & Tag & "WhereFilter1 AS WhereFilter1," & Tag & "WhereCloseBracket1 AS WhereCloseBracket1," & Tag & "WhereOpenBracket2 AS WhereOpenBracket2," & Tag & "WhereFieldType2 AS WhereFieldType2," & Tag & "WhereField2 AS WhereField2," & Tag & "WhereCondition2 AS WhereCondition2," & Tag & "WhereFilter2 AS WhereFilter2," & Tag & "WhereCloseBracket2 AS WhereCloseBracket2," & Tag & "WhereOpenBracket3 AS WhereOpenBracket3," & Tag & "WhereFieldType3 AS WhereFieldType3," & Tag & "WhereField3 AS WhereField3," & Tag & "WhereCondition3 AS WhereCondition3," & Tag & "WhereFilter3 AS WhereFilter3," & Tag & "WhereCloseBracket3 AS WhereCloseBracket3," & Tag & "WhereOpenBracket4 AS WhereOpenBracket4," & Tag & "WhereFieldType4 AS WhereFieldType4," & Tag & "WhereField4 AS WhereField4," & Tag & "WhereCondition4 AS WhereCondition4," & Tag & "WhereFilter4 AS WhereFilter4," & Tag & "WhereCloseBracket4 AS WhereCloseBracket4," & Tag & "WhereOpenBracket5 AS WhereOpenBracket5," & Tag & "WhereFieldType5 AS WhereFieldType5," & Tag & "WhereField5 AS WhereField5," & Tag & "WhereCondition5 AS WhereCondition5," & Tag & "WhereFilter5 AS WhereFilter5," & Tag & "WhereCloseBracket5 AS WhereCloseBracket5,SourceDatabase AS ReportName FROM Source_Config  Where SourceId=" & txtTableId.Text.Trim()
            ElseIf Name = "Event_Start_Time" Or Name = "Event_End_Time" Then
                ' Uses the same Reports_Tables and Reports join as "RC", but with the Tag-prefixed
                ' columns aliased back to base names, as in the "SC" query.
                strQuery = "Select RT.ReportId," & Tag & "WhereOpenBracket1 AS WhereOpenBracket1," & Tag & "WhereFieldType1 AS WhereFieldType1," & Tag & "WhereField1 AS WhereField1," & Tag & "WhereCondition1 AS WhereCondition1," & Tag & "WhereFilter1 AS WhereFilter1," & Tag & "WhereCloseBracket1 AS WhereCloseBracket1," & Tag & "WhereOpenBracket2 AS WhereOpenBracket2," & Tag & "WhereFieldType2 AS WhereFieldType2," & Tag & "WhereField2 AS WhereField2," & Tag & "WhereCondition2 AS WhereCondition2," & Tag & "WhereFilter2 AS WhereFilter2," & Tag & "WhereCloseBracket2 AS WhereCloseBracket2," & Tag & "WhereOpenBracket3 AS WhereOpenBracket3," & Tag & "WhereFieldType3 AS WhereFieldType3," & Tag & "WhereField3 AS WhereField3," & Tag & "WhereCondition3 AS WhereCondition3," & Tag & "WhereFilter3 AS WhereFilter3," & Tag & "WhereCloseBracket3 AS WhereCloseBracket3," & Tag & "WhereOpenBracket4 AS WhereOpenBracket4," & Tag & "WhereFieldType4 AS WhereFieldType4," & Tag & "WhereField4 AS WhereField4," & Tag & "WhereCondition4 AS WhereCondition4," & Tag & "WhereFilter4 AS WhereFilter4," & Tag & "WhereCloseBracket4 AS WhereCloseBracket4," & Tag & "WhereOpenBracket5 AS WhereOpenBracket5," & Tag & "WhereFieldType5 AS WhereFieldType5," & Tag & "WhereField5 AS WhereField5," & Tag & "WhereCondition5 AS WhereCondition5," & Tag & "WhereFilter5 AS WhereFilter5," & Tag & "WhereCloseBracket5 AS WhereCloseBracket5,R.ReportName FROM Reports_Tables RT Left Outer JOIN Reports R ON R.ReportId = RT.ReportId  Where TableId=" & txtTableId.Text.Trim
            End If
            ' A Nothing result is treated as a load failure, and the control hides itself without
            ' touching the combos.
            MyDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
            If IsNothing(MyDataTable) Then
                Visible = False
                Exit Sub
            End If
            ' Zero rows leaves the combos and the MyOld_DataTable snapshot as they were, so a
            ' later save audits against the previous snapshot.
            If MyDataTable.Rows.Count > 0 Then
                MyOld_DataTable = MyDataTable
                If Name = "RC" Or Name = "Event_Start_Time" Or Name = "Event_End_Time" Then
                    ' For report modes, the tag list holds every tag whose SourceId appears among
                    ' the tags linked to this report's cells. The ReportId is taken from the
                    ' loaded row.
                    strQuery = " Select TagConfigId,TagName FROM Tag_Configuration TC Where TC.SourceId In (Select SourceId From Reports_Tables_Cells_Controls_Tags RTCC Inner Join Tag_Configuration TC ON TC.TagConfigId=RTCC.TagConfigId Where RTCC.ReportId=" & MyDataTable.Rows(0).Item("ReportId") & ")"
                ElseIf Name = "SC" Then
                    ' For "SC", the tag list is just the tags belonging to this source id.
                    strQuery = "Select TagConfigId,TagName FROM Tag_Configuration TC  Where SourceId=" & txtTableId.Text.Trim()
                End If
                MyTableTagDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
                Dim row As DataRow
                ' Builds the blank choice. Column 0 is TagConfigId and column 1 is TagName,
                ' following the SELECT order above. Putting it at index 0 makes SelectedIndex 0
                ' mean "no field", which is the meaning ValidateWhereCluase relies on.
                row = MyTableTagDataTable.NewRow()
                row(0) = 0
                row(1) = ""
                MyTableTagDataTable.Rows.InsertAt(row, 0)
                ' Each combo gets its own BindingContext. All five bind to the same DataTable, and
                ' with one shared context WinForms would keep a single current position, so
                ' picking a tag in one combo would move the other four.
                cmbField1.BindingContext = New BindingContext
                cmbField1.DataSource = MyTableTagDataTable
                cmbField1.DisplayMember = "TagName"
                cmbField1.ValueMember = "TagConfigId"

                cmbField2.BindingContext = New BindingContext
                cmbField2.DataSource = MyTableTagDataTable
                cmbField2.DisplayMember = "TagName"
                cmbField2.ValueMember = "TagConfigId"

                cmbField3.BindingContext = New BindingContext
                cmbField3.DataSource = MyTableTagDataTable
                cmbField3.DisplayMember = "TagName"
                cmbField3.ValueMember = "TagConfigId"

                cmbField4.BindingContext = New BindingContext
                cmbField4.DataSource = MyTableTagDataTable
                cmbField4.DisplayMember = "TagName"
                cmbField4.ValueMember = "TagConfigId"

                cmbField5.BindingContext = New BindingContext
                cmbField5.DataSource = MyTableTagDataTable
                cmbField5.DisplayMember = "TagName"
                cmbField5.ValueMember = "TagConfigId"

                ' FindStringExact returns -1 when the stored text is not in the list, which leaves
                ' the combo with no selection. Appending "" turns a DBNull column into an empty
                ' string before the lookup.
                cmbBarcketO1.SelectedIndex = cmbBarcketO1.FindStringExact(MyDataTable.Rows(0).Item("WhereOpenBracket1") & "")
                cmbFieldType1.SelectedIndex = cmbFieldType1.FindStringExact(MyDataTable.Rows(0).Item("WhereFieldType1") & "")
                ' Only row 1's field type falls back to the first item when the stored value is
                ' missing. Rows 2 to 5 stay at -1. ValidateWhereCluase also treats row 1's field
                ' type differently.
                If cmbFieldType1.SelectedIndex = -1 Then
                    cmbFieldType1.SelectedIndex = 0
                End If
                ' The field combo is set by display text, the tag name, rather than by
                ' TagConfigId, because the tag name is what gets stored in WhereField.
                cmbField1.Text = MyDataTable.Rows(0).Item("WhereField1") & ""
                cmbCondition1.SelectedIndex = cmbCondition1.FindStringExact(MyDataTable.Rows(0).Item("WhereCondition1") & "")
                txtWhereFieldValue1.Text = MyDataTable.Rows(0).Item("WhereFilter1") & ""
                cmbBarcketC1.SelectedIndex = cmbBarcketC1.FindStringExact(MyDataTable.Rows(0).Item("WhereCloseBracket1") & "")

                ' Rows 2 to 5 repeat row 1's mapping column for column, without the field-type
                ' fallback.
                cmbBarcketO2.SelectedIndex = cmbBarcketO2.FindStringExact(MyDataTable.Rows(0).Item("WhereOpenBracket2") & "")
                cmbFieldType2.SelectedIndex = cmbFieldType2.FindStringExact(MyDataTable.Rows(0).Item("WhereFieldType2") & "")
                cmbField2.Text = MyDataTable.Rows(0).Item("WhereField2") & ""
                cmbCondition2.SelectedIndex = cmbCondition2.FindStringExact(MyDataTable.Rows(0).Item("WhereCondition2") & "")
                txtWhereFieldValue2.Text = MyDataTable.Rows(0).Item("WhereFilter2") & ""
                cmbBarcketC2.SelectedIndex = cmbBarcketC2.FindStringExact(MyDataTable.Rows(0).Item("WhereCloseBracket2") & "")

                cmbBarcketO3.SelectedIndex = cmbBarcketO3.FindStringExact(MyDataTable.Rows(0).Item("WhereOpenBracket3") & "")
                cmbFieldType3.SelectedIndex = cmbFieldType3.FindStringExact(MyDataTable.Rows(0).Item("WhereFieldType3") & "")
                cmbField3.Text = MyDataTable.Rows(0).Item("WhereField3") & ""
                cmbCondition3.SelectedIndex = cmbCondition3.FindStringExact(MyDataTable.Rows(0).Item("WhereCondition3") & "")
                txtWhereFieldValue3.Text = MyDataTable.Rows(0).Item("WhereFilter3") & ""
                cmbBarcketC3.SelectedIndex = cmbBarcketC3.FindStringExact(MyDataTable.Rows(0).Item("WhereCloseBracket3") & "")

                cmbBarcketO4.SelectedIndex = cmbBarcketO4.FindStringExact(MyDataTable.Rows(0).Item("WhereOpenBracket4") & "")
                cmbFieldType4.SelectedIndex = cmbFieldType4.FindStringExact(MyDataTable.Rows(0).Item("WhereFieldType4") & "")
                cmbField4.Text = MyDataTable.Rows(0).Item("WhereField4") & ""
                cmbCondition4.SelectedIndex = cmbCondition4.FindStringExact(MyDataTable.Rows(0).Item("WhereCondition4") & "")
                txtWhereFieldValue4.Text = MyDataTable.Rows(0).Item("WhereFilter4") & ""
                cmbBarcketC4.SelectedIndex = cmbBarcketC4.FindStringExact(MyDataTable.Rows(0).Item("WhereCloseBracket4") & "")

                cmbBarcketO5.SelectedIndex = cmbBarcketO5.FindStringExact(MyDataTable.Rows(0).Item("WhereOpenBracket5") & "")
                cmbFieldType5.SelectedIndex = cmbFieldType5.FindStringExact(MyDataTable.Rows(0).Item("WhereFieldType5") & "")
                cmbField5.Text = MyDataTable.Rows(0).Item("WhereField5") & ""
                cmbCondition5.SelectedIndex = cmbCondition5.FindStringExact(MyDataTable.Rows(0).Item("WhereCondition5") & "")
                txtWhereFieldValue5.Text = MyDataTable.Rows(0).Item("WhereFilter5") & ""
                cmbBarcketC5.SelectedIndex = cmbBarcketC5.FindStringExact(MyDataTable.Rows(0).Item("WhereCloseBracket5") & "")

                ' MyOld_DataTable still refers to this same object and is read later by
                ' MaintainUserAuditTrail during save.
                If MyDataTable IsNot Nothing Then
                    MyDataTable.Dispose()
                End If
            End If
        Catch ex As Exception
            ' Any failure in building the queries or binding ends the load with a message and a
            ' hidden control. Combos already filled keep their values.
            MsgBox("ERROR IN LOADING WHERE CONDITION", MsgBoxStyle.Critical)
            Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' Validates the rows in order 1 to 5 and stops at the first one that fails, after its message
    ''' has been shown. Each call also re-checks bracket balance across all five rows, so an
    ''' imbalance is reported during the row 1 call unless row 1 already failed its own checks. An
    ''' exception also yields False.
    ''' </summary>
    Private Function ValidateMe() As Boolean
        ValidateMe = False

        Try
            If ValidateWhereCluase(cmbFieldType1, cmbField1, cmbCondition1, txtWhereFieldValue1) = False Then Exit Function
            If ValidateWhereCluase(cmbFieldType2, cmbField2, cmbCondition2, txtWhereFieldValue2) = False Then Exit Function
            If ValidateWhereCluase(cmbFieldType3, cmbField3, cmbCondition3, txtWhereFieldValue3) = False Then Exit Function
            If ValidateWhereCluase(cmbFieldType4, cmbField4, cmbCondition4, txtWhereFieldValue4) = False Then Exit Function
            If ValidateWhereCluase(cmbFieldType5, cmbField5, cmbCondition5, txtWhereFieldValue5) = False Then Exit Function

            ValidateMe = True
        Catch ex As Exception
            MsgBox("ERROR IN VALIDATING DATA", MsgBoxStyle.Information, "VALIDATE DATA")
        End Try
    End Function

    ''' <summary>
    ''' Each row button opens the in-clause editor on that row's condition combo and filter text
    ''' box. The five handlers differ only in which pair they pass.
    ''' </summary>
    Private Sub cmdWhereCondition1_Click(sender As Object, e As EventArgs) Handles cmdWhereCondition1.Click
        AddWhereCondition(cmbCondition1, txtWhereFieldValue1)
    End Sub

    Private Sub cmdWhereCondition2_Click(sender As Object, e As EventArgs) Handles cmdWhereCondition2.Click
        AddWhereCondition(cmbCondition2, txtWhereFieldValue2)
    End Sub

    Private Sub cmdWhereCondition3_Click(sender As Object, e As EventArgs) Handles cmdWhereCondition3.Click
        AddWhereCondition(cmbCondition3, txtWhereFieldValue3)
    End Sub

    Private Sub cmdWhereCondition4_Click(sender As Object, e As EventArgs) Handles cmdWhereCondition4.Click
        AddWhereCondition(cmbCondition4, txtWhereFieldValue4)
    End Sub

    Private Sub cmdWhereCondition5_Click(sender As Object, e As EventArgs) Handles cmdWhereCondition5.Click
        AddWhereCondition(cmbCondition5, txtWhereFieldValue5)
    End Sub

    ''' <summary>
    ''' Opens the editor only when the condition text is exactly "in" or "not in". It hands the
    ''' editor the row's text box itself, not its text, so the editor works on that box directly.
    ''' The editor is shown and brought in front of other controls.
    ''' </summary>
    Private Sub AddWhereCondition(objCondition As ComboBox, objWhereFieldValue As TextBox)
        If objCondition.Text <> "in" And objCondition.Text <> "not in" Then
            MsgBox("ACCESS IS ONLY APPLICBALE FOR IN AND NOT IN CLAUSE", MsgBoxStyle.Information)
        Else
            ucInCaluseCondition.txtReplaceText = objWhereFieldValue
            ucInCaluseCondition.DisplayReplaceCondition()
            ucInCaluseCondition.Visible = True
            ucInCaluseCondition.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Validates, shows the wait control, then builds one UPDATE whose table and column names
    ''' depend on Name. A row counts as used when its field combo text is not empty. A used row
    ''' writes all six of its columns. An empty row writes empty strings to all six, so clearing a
    ''' field in the UI wipes that stored row. On success the control is cleared and hidden. On an
    ''' exception it stays visible with its values.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try
            If ValidateMe() = False Then
                Exit Sub
            End If
            DisplayPleaseWaitControl(frmWait, True)
            Delay(1)

            If Name = "RC" Then
                strQuery = "Update Reports_Tables Set "
                ' The field name has its single quotes doubled so it stays inside the SQL literal.
                ' The filter value goes through ReplaceStr1, the same call MaintainUserAuditTrail
                ' uses, so the audit compares against exactly what was written.
                If cmbField1.Text <> String.Empty Then
                    strQuery += "WhereOpenBracket1='" & cmbBarcketO1.Text & "',WhereFieldType1='" & cmbFieldType1.Text & "',WhereField1='" & cmbField1.Text.Replace("'", "''") & "', WhereCondition1='" & cmbCondition1.Text & "', WhereFilter1='" & ReplaceStr1(txtWhereFieldValue1.Text.ToString().Trim()) & "',WhereCloseBracket1='" & cmbBarcketC1.Text & "'"
                Else
                    strQuery += "WhereOpenBracket1='',WhereField1='',WhereCondition1='',WhereFieldType1='',WhereFilter1='',WhereCloseBracket1=''"
                End If
                ' Rows 2 to 5 start with a comma and row 1 does not. This keeps the SET list well
                ' formed whether each row writes values or blanks.
                If cmbField2.Text <> String.Empty Then
                    strQuery += ",WhereOpenBracket2='" & cmbBarcketO2.Text & "',WhereFieldType2='" & cmbFieldType2.Text & "',WhereField2='" & cmbField2.Text.Replace("'", "''") & "', WhereCondition2='" & cmbCondition2.Text & "', WhereFilter2='" & ReplaceStr1(txtWhereFieldValue2.Text.ToString().Trim()) & "',WhereCloseBracket2='" & cmbBarcketC2.Text & "'"
                Else
                    strQuery += ", WhereOpenBracket2='',WhereField2='',WhereCondition2='',WhereFieldType2='',WhereFilter2='',WhereCloseBracket2=''"
                End If
                If cmbField3.Text <> String.Empty Then
                    strQuery += ",WhereOpenBracket3='" & cmbBarcketO3.Text & "',WhereFieldType3='" & cmbFieldType3.Text & "',WhereField3='" & cmbField3.Text.Replace("'", "''") & "', WhereCondition3='" & cmbCondition3.Text & "', WhereFilter3='" & ReplaceStr1(txtWhereFieldValue3.Text.ToString().Trim()) & "',WhereCloseBracket3='" & cmbBarcketC3.Text & "'"
                Else
                    strQuery += ", WhereOpenBracket3='',WhereField3='',WhereCondition3='',WhereFieldType3='',WhereFilter3='',WhereCloseBracket3=''"
                End If
                If cmbField4.Text <> String.Empty Then
                    strQuery += ",WhereOpenBracket4='" & cmbBarcketO4.Text & "',WhereFieldType4='" & cmbFieldType4.Text & "',WhereField4='" & cmbField4.Text.Replace("'", "''") & "', WhereCondition4='" & cmbCondition4.Text & "', WhereFilter4='" & ReplaceStr1(txtWhereFieldValue4.Text.ToString().Trim()) & "',WhereCloseBracket4='" & cmbBarcketC4.Text & "'"
                Else
                    strQuery += ", WhereOpenBracket4='',WhereField4='',WhereCondition4='',WhereFieldType4='',WhereFilter4='',WhereCloseBracket4=''"
                End If
                If cmbField5.Text <> String.Empty Then
                    strQuery += ",WhereOpenBracket5='" & cmbBarcketO5.Text & "',WhereFieldType5='" & cmbFieldType5.Text & "',WhereField5='" & cmbField5.Text.Replace("'", "''") & "', WhereCondition5='" & cmbCondition5.Text & "', WhereFilter5='" & ReplaceStr1(txtWhereFieldValue5.Text.ToString().Trim()) & "',WhereCloseBracket5='" & cmbBarcketC5.Text & "'"
                Else
                    strQuery += ", WhereOpenBracket5='',WhereField5='',WhereCondition5='',WhereFieldType5='',WhereFilter5='',WhereCloseBracket5=''"
                End If
                ' The key is matched against TableId. This is the same id the load query used,
                ' here written as a quoted literal.
                strQuery += " Where TableId='" & txtTableId.Text.Trim() & "'"
                ' The audit entries and the success message both depend on the update helper
                ' returning 1. Any other result skips them silently, but the control is still
                ' cleared and hidden below.
                If UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True) = 1 Then
                    Call MaintainUserAuditTrail()
                    MsgBox("WHERE CONDITION UPDATED SUCESSFULLY", MsgBoxStyle.Information)
                End If
            ElseIf Name = "SC" Then
                ' Source mode writes Tag-prefixed columns. These are the same names the "SC" load
                ' query aliased, so a stored value reloads into the same row it came from.
                strQuery = "Update Source_Config Set "
                If cmbField1.Text <> String.Empty Then
                    strQuery += "" & Tag & "WhereOpenBracket1='" & cmbBarcketO1.Text & "'," & Tag & "WhereFieldType1='" & cmbFieldType1.Text & "'," & Tag & "WhereField1='" & cmbField1.Text.Replace("'", "''") & "', " & Tag & "WhereCondition1='" & cmbCondition1.Text & "', " & Tag & "WhereFilter1='" & ReplaceStr1(txtWhereFieldValue1.Text.ToString().Trim()) & "'," & Tag & "WhereCloseBracket1='" & cmbBarcketC1.Text & "'"
                Else
                    ' The blank form of row 1 writes the six columns one by one. The first carries
                    ' no leading comma, matching the filled form.
                    strQuery += "" & Tag & "WhereOpenBracket1='',"
                    strQuery += "" & Tag & "WhereField1='',"
                    strQuery += "" & Tag & "WhereCondition1='',"
                    strQuery += "" & Tag & "WhereFieldType1='',"
                    strQuery += "" & Tag & "WhereFilter1='',"
                    strQuery += "" & Tag & "WhereCloseBracket1=''"
                End If
                If cmbField2.Text <> String.Empty Then
                    strQuery += "," & Tag & "WhereOpenBracket2='" & cmbBarcketO2.Text & "'," & Tag & "WhereFieldType2='" & cmbFieldType2.Text & "'," & Tag & "WhereField2='" & cmbField2.Text.Replace("'", "''") & "', " & Tag & "WhereCondition2='" & cmbCondition2.Text & "', " & Tag & "WhereFilter2='" & ReplaceStr1(txtWhereFieldValue2.Text.ToString().Trim()) & "'," & Tag & "WhereCloseBracket2='" & cmbBarcketC2.Text & "'"
                Else
                    ' From row 2 on, the blank form opens with ", " so it joins onto whichever
                    ' form row 1 produced.
                    strQuery += ", " & Tag & "WhereOpenBracket2='',"
                    strQuery += "" & Tag & "WhereField2='',"
                    strQuery += "" & Tag & "WhereCondition2='',"
                    strQuery += "" & Tag & "WhereFieldType2='',"
                    strQuery += "" & Tag & "WhereFilter2='',"
                    strQuery += "" & Tag & "WhereCloseBracket2=''"
                End If
                If cmbField3.Text <> String.Empty Then
                    strQuery += "," & Tag & "WhereOpenBracket3='" & cmbBarcketO3.Text & "'," & Tag & "WhereFieldType3='" & cmbFieldType3.Text & "'," & Tag & "WhereField3='" & cmbField3.Text.Replace("'", "''") & "', " & Tag & "WhereCondition3='" & cmbCondition3.Text & "', " & Tag & "WhereFilter3='" & ReplaceStr1(txtWhereFieldValue3.Text.ToString().Trim()) & "'," & Tag & "WhereCloseBracket3='" & cmbBarcketC3.Text & "'"
                Else
                    strQuery += ", " & Tag & "WhereOpenBracket3='',"
                    strQuery += "" & Tag & "WhereField3='',"
                    strQuery += "" & Tag & "WhereCondition3='',"
                    strQuery += "" & Tag & "WhereFieldType3='',"
                    strQuery += "" & Tag & "WhereFilter3='',"
                    strQuery += "" & Tag & "WhereCloseBracket3=''"
                End If
                If cmbField4.Text <> String.Empty Then
                    strQuery += "," & Tag & "WhereOpenBracket4='" & cmbBarcketO4.Text & "'," & Tag & "WhereFieldType4='" & cmbFieldType4.Text & "'," & Tag & "WhereField4='" & cmbField4.Text.Replace("'", "''") & "', " & Tag & "WhereCondition4='" & cmbCondition4.Text & "', " & Tag & "WhereFilter4='" & ReplaceStr1(txtWhereFieldValue4.Text.ToString().Trim()) & "'," & Tag & "WhereCloseBracket4='" & cmbBarcketC4.Text & "'"
                Else
                    strQuery += ", " & Tag & "WhereOpenBracket4='',"
                    strQuery += "" & Tag & "WhereField4='',"
                    strQuery += "" & Tag & "WhereCondition4='',"
                    strQuery += "" & Tag & "WhereFieldType4='',"
                    strQuery += "" & Tag & "WhereFilter4='',"
                    strQuery += "" & Tag & "WhereCloseBracket4=''"
                End If
                If cmbField5.Text <> String.Empty Then
                    strQuery += "," & Tag & "WhereOpenBracket5='" & cmbBarcketO5.Text & "'," & Tag & "WhereFieldType5='" & cmbFieldType5.Text & "'," & Tag & "WhereField5='" & cmbField5.Text.Replace("'", "''") & "', " & Tag & "WhereCondition5='" & cmbCondition5.Text & "', " & Tag & "WhereFilter5='" & ReplaceStr1(txtWhereFieldValue5.Text.ToString().Trim()) & "'," & Tag & "WhereCloseBracket5='" & cmbBarcketC5.Text & "'"
                Else
                    strQuery += ", " & Tag & "WhereOpenBracket5='',"
                    strQuery += "" & Tag & "WhereField5='',"
                    strQuery += "" & Tag & "WhereCondition5='',"
                    strQuery += "" & Tag & "WhereFieldType5='',"
                    strQuery += "" & Tag & "WhereFilter5='',"
                    strQuery += "" & Tag & "WhereCloseBracket5=''"
                End If
                ' The source row is matched on SourceId, the id the "SC" load query filtered on.
                strQuery += " Where SourceId='" & txtTableId.Text.Trim() & "'"
                If UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True) = 1 Then
                    Call MaintainUserAuditTrail()
                    MsgBox("WHERE CONDITION UPDATED SUCESSFULLY", MsgBoxStyle.Information)
                End If
            ElseIf Name = "Event_Start_Time" Or Name = "Event_End_Time" Then
                ' Event modes write back into Reports_Tables, but with the Tag-prefixed columns,
                ' so start-time and end-time conditions occupy separate column sets of the same
                ' row.
                strQuery = "Update Reports_Tables Set "
                If cmbField1.Text <> String.Empty Then
                    strQuery += "" & Tag & "WhereOpenBracket1='" & cmbBarcketO1.Text & "'," & Tag & "WhereFieldType1='" & cmbFieldType1.Text & "'," & Tag & "WhereField1='" & cmbField1.Text.Replace("'", "''") & "', " & Tag & "WhereCondition1='" & cmbCondition1.Text & "', " & Tag & "WhereFilter1='" & ReplaceStr1(txtWhereFieldValue1.Text.ToString().Trim()) & "'," & Tag & "WhereCloseBracket1='" & cmbBarcketC1.Text & "'"
                Else
                    strQuery += "" & Tag & "WhereOpenBracket1='',"
                    strQuery += "" & Tag & "WhereField1='',"
                    strQuery += "" & Tag & "WhereCondition1='',"
                    strQuery += "" & Tag & "WhereFieldType1='',"
                    strQuery += "" & Tag & "WhereFilter1='',"
                    strQuery += "" & Tag & "WhereCloseBracket1=''"
                End If
                If cmbField2.Text <> String.Empty Then
                    strQuery += "," & Tag & "WhereOpenBracket2='" & cmbBarcketO2.Text & "'," & Tag & "WhereFieldType2='" & cmbFieldType2.Text & "'," & Tag & "WhereField2='" & cmbField2.Text.Replace("'", "''") & "', " & Tag & "WhereCondition2='" & cmbCondition2.Text & "', " & Tag & "WhereFilter2='" & ReplaceStr1(txtWhereFieldValue2.Text.ToString().Trim()) & "'," & Tag & "WhereCloseBracket2='" & cmbBarcketC2.Text & "'"
                Else
                    strQuery += ", " & Tag & "WhereOpenBracket2='',"
                    strQuery += "" & Tag & "WhereField2='',"
                    strQuery += "" & Tag & "WhereCondition2='',"
                    strQuery += "" & Tag & "WhereFieldType2='',"
                    strQuery += "" & Tag & "WhereFilter2='',"
                    strQuery += "" & Tag & "WhereCloseBracket2=''"
                End If
                If cmbField3.Text <> String.Empty Then
                    strQuery += "," & Tag & "WhereOpenBracket3='" & cmbBarcketO3.Text & "'," & Tag & "WhereFieldType3='" & cmbFieldType3.Text & "'," & Tag & "WhereField3='" & cmbField3.Text.Replace("'", "''") & "', " & Tag & "WhereCondition3='" & cmbCondition3.Text & "', " & Tag & "WhereFilter3='" & ReplaceStr1(txtWhereFieldValue3.Text.ToString().Trim()) & "'," & Tag & "WhereCloseBracket3='" & cmbBarcketC3.Text & "'"
                Else
                    strQuery += ", " & Tag & "WhereOpenBracket3='',"
                    strQuery += "" & Tag & "WhereField3='',"
                    strQuery += "" & Tag & "WhereCondition3='',"
                    strQuery += "" & Tag & "WhereFieldType3='',"
                    strQuery += "" & Tag & "WhereFilter3='',"
                    strQuery += "" & Tag & "WhereCloseBracket3=''"
                End If
                If cmbField4.Text <> String.Empty Then
                    strQuery += "," & Tag & "WhereOpenBracket4='" & cmbBarcketO4.Text & "'," & Tag & "WhereFieldType4='" & cmbFieldType4.Text & "'," & Tag & "WhereField4='" & cmbField4.Text.Replace("'", "''") & "', " & Tag & "WhereCondition4='" & cmbCondition4.Text & "', " & Tag & "WhereFilter4='" & ReplaceStr1(txtWhereFieldValue4.Text.ToString().Trim()) & "'," & Tag & "WhereCloseBracket4='" & cmbBarcketC4.Text & "'"
                Else
                    strQuery += ", " & Tag & "WhereOpenBracket4='',"
                    strQuery += "" & Tag & "WhereField4='',"
                    strQuery += "" & Tag & "WhereCondition4='',"
                    strQuery += "" & Tag & "WhereFieldType4='',"
                    strQuery += "" & Tag & "WhereFilter4='',"
                    strQuery += "" & Tag & "WhereCloseBracket4=''"
                End If
                If cmbField5.Text <> String.Empty Then
                    strQuery += "," & Tag & "WhereOpenBracket5='" & cmbBarcketO5.Text & "'," & Tag & "WhereFieldType5='" & cmbFieldType5.Text & "'," & Tag & "WhereField5='" & cmbField5.Text.Replace("'", "''") & "', " & Tag & "WhereCondition5='" & cmbCondition5.Text & "', " & Tag & "WhereFilter5='" & ReplaceStr1(txtWhereFieldValue5.Text.ToString().Trim()) & "'," & Tag & "WhereCloseBracket5='" & cmbBarcketC5.Text & "'"
                Else
                    strQuery += ", " & Tag & "WhereOpenBracket5='',"
                    strQuery += "" & Tag & "WhereField5='',"
                    strQuery += "" & Tag & "WhereCondition5='',"
                    strQuery += "" & Tag & "WhereFieldType5='',"
                    strQuery += "" & Tag & "WhereFilter5='',"
                    strQuery += "" & Tag & "WhereCloseBracket5=''"
                End If
                ' Keyed by TableId, the same as the event-mode load query.
                strQuery += " Where TableId='" & txtTableId.Text.Trim() & "'"
                If UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True) = 1 Then
                    Call MaintainUserAuditTrail()
                    MsgBox("WHERE CONDITION UPDATED SUCESSFULLY", MsgBoxStyle.Information)
                End If
            End If


            ' Reached after any branch finishes, including the case where no branch matched Name
            ' and nothing was written. ClearControls empties the form before it is hidden and sent
            ' to the back.
            DisplayPleaseWaitControl(frmWait, False)
            ClearControls(Me)
            Visible = False
            SendToBack()
        Catch ex As Exception
            ' On failure the wait control is removed but the form is neither cleared nor hidden,
            ' so the user can retry with the same entries.
            DisplayPleaseWaitControl(frmWait, False)
            MsgBox("SAVE OPERATION FAILED", MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub cmbField1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbField1.SelectedIndexChanged

    End Sub

    Private Sub txtWhereFieldValue1_TextChanged(sender As Object, e As EventArgs) Handles txtWhereFieldValue1.TextChanged

    End Sub

    ''' <summary>
    ''' Lets Enter (13), Backspace (8) and digit characters through. Every other key is marked
    ''' handled, so it is not inserted. There is no Handles clause, so it runs only when attached
    ''' with AddHandler.
    ''' </summary>
    Private Sub txtPageMarginLeft_KeyPress(sender As Object, e As KeyPressEventArgs)
        If Asc(e.KeyChar) = 13 Or Asc(e.KeyChar) = 8 Or IsNumeric(e.KeyChar) Then Return
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Checks one row, then checks bracket balance across all five rows. A row is in use when any
    ''' of these holds: the field type index is above 0, the field index is above 0, the condition
    ''' index is above 0, or the filter text is not empty. For a row in use, the checks run in this
    ''' order: field type, field, condition, value. The first failure shows a message and returns
    ''' False.
    ''' </summary>
    Private Function ValidateWhereCluase(cmbFieldType As ComboBox,
    cmbField As ComboBox, cmbCondition As ComboBox,
    txtWhereFieldValue As TextBox) As Boolean
        ValidateWhereCluase = False
        If (cmbFieldType.SelectedIndex > 0 AndAlso cmbFieldType IsNot Nothing) OrElse cmbField.SelectedIndex > 0 OrElse cmbCondition.SelectedIndex > 0 OrElse
             txtWhereFieldValue.Text <> String.Empty Then
            ' The field-type requirement is skipped for row 1 by looking for "1" in the combo's
            ' Name. Of the five field-type combos, only cmbFieldType1 has a "1" in its name. For
            ' example, row 2 with a field chosen but a field type at index 0 fails here.
            If cmbFieldType.SelectedIndex <= 0 And cmbFieldType.Name.Contains("1") = False Then
                MsgBox("PLEASE SELECT WHERE FIELD TYPE", MsgBoxStyle.Information)
                cmbField.Focus()
                Exit Function
            ElseIf cmbField.Text.Trim = String.Empty Then
                MsgBox("PLEASE SELECT WHERE FIELD", MsgBoxStyle.Information)
                cmbField.Focus()
                Exit Function
            ElseIf cmbCondition.SelectedIndex <= 0 Then
                MsgBox("PLEASE SELECT WHERE CONDITION", MsgBoxStyle.Information)
                cmbCondition.Focus()
                Exit Function
            ElseIf txtWhereFieldValue.Text = String.Empty Then
                MsgBox("PLEASE ENTER FIELD VALUE", MsgBoxStyle.Information)
                txtWhereFieldValue.Focus()
                Exit Function
            End If
        End If

        ' Counts every non-empty opening and closing bracket combo, whichever row this call is
        ' for. Each filled combo counts as one, whatever its text. Only the totals are compared,
        ' not order or nesting. For example, "(" on row 1 and ")" on row 3 gives 1 = 1 and passes.
        ' "(" on rows 1 and 2 with one ")" gives 2 against 1 and fails.
        Dim intCountOpenBrackets As Integer = 0
        Dim intCountCloseBrackets As Integer = 0

        If cmbBarcketO1.Text <> String.Empty Then
            intCountOpenBrackets = intCountOpenBrackets + 1
        End If
        If cmbBarcketO2.Text <> String.Empty Then
            intCountOpenBrackets = intCountOpenBrackets + 1
        End If
        If cmbBarcketO3.Text <> String.Empty Then
            intCountOpenBrackets = intCountOpenBrackets + 1
        End If
        If cmbBarcketO4.Text <> String.Empty Then
            intCountOpenBrackets = intCountOpenBrackets + 1
        End If
        If cmbBarcketO5.Text <> String.Empty Then
            intCountOpenBrackets = intCountOpenBrackets + 1
        End If
        If cmbBarcketC1.Text <> String.Empty Then
            intCountCloseBrackets = intCountCloseBrackets + 1
        End If
        If cmbBarcketC2.Text <> String.Empty Then
            intCountCloseBrackets = intCountCloseBrackets + 1
        End If
        If cmbBarcketC3.Text <> String.Empty Then
            intCountCloseBrackets = intCountCloseBrackets + 1
        End If
        If cmbBarcketC4.Text <> String.Empty Then
            intCountCloseBrackets = intCountCloseBrackets + 1
        End If
        If cmbBarcketC5.Text <> String.Empty Then
            intCountCloseBrackets = intCountCloseBrackets + 1
        End If
        ' On a mismatch, focus always goes to row 1's opening bracket, whichever row was being
        ' validated.
        If intCountOpenBrackets <> intCountCloseBrackets Then
            MsgBox("PLEASE SELECT PROPER BRACKET AS OPENING AND CLOSING DOES NOT MATCH", MsgBoxStyle.Information)
            cmbBarcketO1.Focus()
            Exit Function
        End If

        ValidateWhereCluase = True
    End Function
    ''' <summary>
    ''' Writes one audit entry per column whose value changed since load, comparing MyOld_DataTable
    ''' row 0 with the current control values. Each entry carries the user globals, the label "Where
    ''' Condition -" plus ReportName, the old value and the new value. It needs a snapshot from a
    ''' load that returned rows, and it runs before ClearControls, so the controls still hold the
    ''' values just saved.
    ''' </summary>
    Private Sub MaintainUserAuditTrail()
        ' Per row, the columns are checked in this order: open bracket, field type, field, filter,
        ' close bracket, condition. Old values come from ToString, so a DBNull old value compares
        ' as an empty string.
        If MyOld_DataTable.Rows(0).Item("WhereOpenBracket1").ToString() <> cmbBarcketO1.Text.Trim() Then
            Call UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Where Condition -" & MyOld_DataTable.Rows(0).Item("ReportName").ToString(), MyOld_DataTable.Rows(0).Item("WhereOpenBracket1").ToString(), cmbBarcketO1.Text.Trim(), "")
        End If
        If MyOld_DataTable.Rows(0).Item("WhereFieldType1").ToString() <> cmbFieldType1.Text.Trim() Then
            Call UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Where Condition -" & MyOld_DataTable.Rows(0).Item("ReportName").ToString(), MyOld_DataTable.Rows(0).Item("WhereFieldType1").ToString(), cmbFieldType1.Text.Trim(), "")
        End If
        If MyOld_DataTable.Rows(0).Item("WhereField1").ToString() <> cmbField1.Text.Trim() Then
            Call UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Where Condition -" & MyOld_DataTable.Rows(0).Item("ReportName").ToString(), MyOld_DataTable.Rows(0).Item("WhereField1").ToString(), cmbField1.Text.Trim(), "")
        End If
        ' The filter is compared after the same ReplaceStr1 call used in the UPDATE, so an
        ' unchanged value does not produce an entry just because of that call.
        If MyOld_DataTable.Rows(0).Item("WhereFilter1").ToString() <> ReplaceStr1(txtWhereFieldValue1.Text.ToString().Trim()) Then
            Call UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Where Condition -" & MyOld_DataTable.Rows(0).Item("ReportName").ToString(), MyOld_DataTable.Rows(0).Item("WhereFilter1").ToString(), ReplaceStr1(txtWhereFieldValue1.Text.ToString().Trim()), "")
        End If
        ' The close bracket also goes through ReplaceStr1 before the comparison and the logging,
        ' unlike the open bracket.
        If MyOld_DataTable.Rows(0).Item("WhereCloseBracket1").ToString() <> ReplaceStr1(cmbBarcketC1.Text.Trim()) Then
            Call UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Where Condition -" & MyOld_DataTable.Rows(0).Item("ReportName").ToString(), MyOld_DataTable.Rows(0).Item("WhereCloseBracket1").ToString(), ReplaceStr1(cmbBarcketC1.Text.Trim()), "")
        End If
        If MyOld_DataTable.Rows(0).Item("WhereCondition1").ToString() <> cmbCondition1.Text.Trim() Then
            Call UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Where Condition -" & MyOld_DataTable.Rows(0).Item("ReportName").ToString(), MyOld_DataTable.Rows(0).Item("WhereCondition1").ToString(), cmbCondition1.Text.Trim(), "")
        End If
        ' Rows 2 to 5 repeat row 1's six comparisons against their own columns and controls.
        If MyOld_DataTable.Rows(0).Item("WhereOpenBracket2").ToString() <> cmbBarcketO2.Text.Trim() Then
            Call UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Where Condition -" & MyOld_DataTable.Rows(0).Item("ReportName").ToString(), MyOld_DataTable.Rows(0).Item("WhereOpenBracket2").ToString(), cmbBarcketO2.Text.Trim(), "")
        End If
        If MyOld_DataTable.Rows(0).Item("WhereFieldType2").ToString() <> cmbFieldType2.Text.Trim() Then
            Call UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Where Condition -" & MyOld_DataTable.Rows(0).Item("ReportName").ToString(), MyOld_DataTable.Rows(0).Item("WhereFieldType2").ToString(), cmbFieldType2.Text.Trim(), "")
        End If
        If MyOld_DataTable.Rows(0).Item("WhereField2").ToString() <> cmbField2.Text.Trim() Then
            Call UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Where Condition -" & MyOld_DataTable.Rows(0).Item("ReportName").ToString(), MyOld_DataTable.Rows(0).Item("WhereField2").ToString(), cmbField2.Text.Trim(), "")
        End If
        If MyOld_DataTable.Rows(0).Item("WhereFilter2").ToString() <> ReplaceStr1(txtWhereFieldValue2.Text.ToString().Trim()) Then
            Call UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Where Condition -" & MyOld_DataTable.Rows(0).Item("ReportName").ToString(), MyOld_DataTable.Rows(0).Item("WhereFilter2").ToString(), ReplaceStr1(txtWhereFieldValue2.Text.ToString().Trim()), "")
        End If
        If MyOld_DataTable.Rows(0).Item("WhereCloseBracket2").ToString() <> ReplaceStr1(cmbBarcketC2.Text.Trim()) Then
            Call UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Where Condition -" & MyOld_DataTable.Rows(0).Item("ReportName").ToString(), MyOld_DataTable.Rows(0).Item("WhereCloseBracket2").ToString(), ReplaceStr1(cmbBarcketC2.Text.Trim()), "")
        End If
        If MyOld_DataTable.Rows(0).Item("WhereCondition2").ToString() <> cmbCondition2.Text.Trim() Then
            Call UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Where Condition -" & MyOld_DataTable.Rows(0).Item("ReportName").ToString(), MyOld_DataTable.Rows(0).Item("WhereCondition2").ToString(), cmbCondition2.Text.Trim(), "")
        End If
        If MyOld_DataTable.Rows(0).Item("WhereOpenBracket3").ToString() <> cmbBarcketO3.Text.Trim() Then
            Call UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Where Condition -" & MyOld_DataTable.Rows(0).Item("ReportName").ToString(), MyOld_DataTable.Rows(0).Item("WhereOpenBracket3").ToString(), cmbBarcketO3.Text.Trim(), "")
        End If
        If MyOld_DataTable.Rows(0).Item("WhereFieldType3").ToString() <> cmbFieldType3.Text.Trim() Then
            Call UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Where Condition -" & MyOld_DataTable.Rows(0).Item("ReportName").ToString(), MyOld_DataTable.Rows(0).Item("WhereFieldType3").ToString(), cmbFieldType3.Text.Trim(), "")
        End If
        If MyOld_DataTable.Rows(0).Item("WhereField3").ToString() <> cmbField3.Text.Trim() Then
            Call UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Where Condition -" & MyOld_DataTable.Rows(0).Item("ReportName").ToString(), MyOld_DataTable.Rows(0).Item("WhereField3").ToString(), cmbField3.Text.Trim(), "")
        End If
        If MyOld_DataTable.Rows(0).Item("WhereFilter3").ToString() <> ReplaceStr1(txtWhereFieldValue3.Text.ToString().Trim()) Then
            Call UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Where Condition -" & MyOld_DataTable.Rows(0).Item("ReportName").ToString(), MyOld_DataTable.Rows(0).Item("WhereFilter3").ToString(), ReplaceStr1(txtWhereFieldValue3.Text.ToString().Trim()), "")
        End If
        If MyOld_DataTable.Rows(0).Item("WhereCloseBracket3").ToString() <> ReplaceStr1(cmbBarcketC3.Text.Trim()) Then
            Call UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Where Condition -" & MyOld_DataTable.Rows(0).Item("ReportName").ToString(), MyOld_DataTable.Rows(0).Item("WhereCloseBracket3").ToString(), ReplaceStr1(cmbBarcketC3.Text.Trim()), "")
        End If
        If MyOld_DataTable.Rows(0).Item("WhereCondition3").ToString() <> cmbCondition3.Text.Trim() Then
            Call UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Where Condition -" & MyOld_DataTable.Rows(0).Item("ReportName").ToString(), MyOld_DataTable.Rows(0).Item("WhereCondition3").ToString(), cmbCondition3.Text.Trim(), "")
        End If
        ' Row 4 uses the same comparisons, with WhereFilter4 and WhereCloseBracket4 passed through
        ' ReplaceStr1.
        If MyOld_DataTable.Rows(0).Item("WhereOpenBracket4").ToString() <> cmbBarcketO4.Text.Trim() Then
            Call UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Where Condition -" & MyOld_DataTable.Rows(0).Item("ReportName").ToString(), MyOld_DataTable.Rows(0).Item("WhereOpenBracket4").ToString(), cmbBarcketO4.Text.Trim(), "")
        End If
        If MyOld_DataTable.Rows(0).Item("WhereFieldType4").ToString() <> cmbFieldType4.Text.Trim() Then
            Call UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Where Condition -" & MyOld_DataTable.Rows(0).Item("ReportName").ToString(), MyOld_DataTable.Rows(0).Item("WhereFieldType4").ToString(), cmbFieldType4.Text.Trim(), "")
        End If
        If MyOld_DataTable.Rows(0).Item("WhereField4").ToString() <> cmbField4.Text.Trim() Then
            Call UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Where Condition -" & MyOld_DataTable.Rows(0).Item("ReportName").ToString(), MyOld_DataTable.Rows(0).Item("WhereField4").ToString(), cmbField4.Text.Trim(), "")
        End If
        If MyOld_DataTable.Rows(0).Item("WhereFilter4").ToString() <> ReplaceStr1(txtWhereFieldValue4.Text.ToString().Trim()) Then
            Call UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Where Condition -" & MyOld_DataTable.Rows(0).Item("ReportName").ToString(), MyOld_DataTable.Rows(0).Item("WhereFilter4").ToString(), ReplaceStr1(txtWhereFieldValue4.Text.ToString().Trim()), "")
        End If
        If MyOld_DataTable.Rows(0).Item("WhereCloseBracket4").ToString() <> ReplaceStr1(cmbBarcketC4.Text.Trim()) Then
            Call UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Where Condition -" & MyOld_DataTable.Rows(0).Item("ReportName").ToString(), MyOld_DataTable.Rows(0).Item("WhereCloseBracket4").ToString(), ReplaceStr1(cmbBarcketC4.Text.Trim()), "")
        End If
        If MyOld_DataTable.Rows(0).Item("WhereCondition4").ToString() <> cmbCondition4.Text.Trim() Then
            Call UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Where Condition -" & MyOld_DataTable.Rows(0).Item("ReportName").ToString(), MyOld_DataTable.Rows(0).Item("WhereCondition4").ToString(), cmbCondition4.Text.Trim(), "")
        End If
        If MyOld_DataTable.Rows(0).Item("WhereOpenBracket5").ToString() <> cmbBarcketO5.Text.Trim() Then
            Call UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Where Condition -" & MyOld_DataTable.Rows(0).Item("ReportName").ToString(), MyOld_DataTable.Rows(0).Item("WhereOpenBracket5").ToString(), cmbBarcketO5.Text.Trim(), "")
        End If
        If MyOld_DataTable.Rows(0).Item("WhereFieldType5").ToString() <> cmbFieldType5.Text.Trim() Then
            Call UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Where Condition -" & MyOld_DataTable.Rows(0).Item("ReportName").ToString(), MyOld_DataTable.Rows(0).Item("WhereFieldType5").ToString(), cmbFieldType5.Text.Trim(), "")
        End If
        If MyOld_DataTable.Rows(0).Item("WhereField5").ToString() <> cmbField5.Text.Trim() Then
            Call UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Where Condition -" & MyOld_DataTable.Rows(0).Item("ReportName").ToString(), MyOld_DataTable.Rows(0).Item("WhereField5").ToString(), cmbField5.Text.Trim(), "")
        End If
        If MyOld_DataTable.Rows(0).Item("WhereFilter5").ToString() <> ReplaceStr1(txtWhereFieldValue5.Text.ToString().Trim()) Then
            Call UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Where Condition -" & MyOld_DataTable.Rows(0).Item("ReportName").ToString(), MyOld_DataTable.Rows(0).Item("WhereFilter5").ToString(), ReplaceStr1(txtWhereFieldValue5.Text.ToString().Trim()), "")
        End If
        If MyOld_DataTable.Rows(0).Item("WhereCloseBracket5").ToString() <> ReplaceStr1(cmbBarcketC5.Text.Trim()) Then
            Call UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Where Condition -" & MyOld_DataTable.Rows(0).Item("ReportName").ToString(), MyOld_DataTable.Rows(0).Item("WhereCloseBracket5").ToString(), ReplaceStr1(cmbBarcketC5.Text.Trim()), "")
        End If
        ' The last check covers row 5's condition. Columns that are unchanged produce no entry, so
        ' a save with no edits writes nothing to the audit trail.
        If MyOld_DataTable.Rows(0).Item("WhereCondition5").ToString() <> cmbCondition5.Text.Trim() Then
            Call UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Where Condition -" & MyOld_DataTable.Rows(0).Item("ReportName").ToString(), MyOld_DataTable.Rows(0).Item("WhereCondition5").ToString(), cmbCondition5.Text.Trim(), "")
        End If
    End Sub
End Class
