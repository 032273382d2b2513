Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Windows.Forms.ComboBox
Imports AldeBex_Functions.modGeneralFunctions

Imports AldeBex_Class.modDeclaration

Partial Public Class SQL_Config
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when the toolbar's Save button is clicked, wired in the form's Load handler. It
    ''' validates the form and rejects duplicates found in Source_Config in the configuration SQLite
    ''' database. It then inserts a new row when txtRecordId is empty, or otherwise updates the row
    ''' whose SourceId it holds. After a successful update, each changed field is compared and
    ''' written to the user audit trail.
    ''' </summary>
    Private Sub cmdSave_Click(sender As Object, e As EventArgs)

        Try

            ' A False result from ValidateSQL stops the save before any query runs, so nothing is
            ' read or written.
            If ValidateSQL() = False Then Exit Sub

            ' Alias uniqueness is checked only among rows whose SourceType is 'SQL', so a source
            ' of another type may already use the same alias without blocking this save.
            strQuery = "Select SourceId From Source_Config Where SourceAlias= '" & ReplaceStr1(txtSQLAlias.Text) & "' and SourceType =" & "'" & "SQL" & "'"
            ' When editing, the record's own row is excluded, so re-saving an unchanged alias does
            ' not match itself; for example, txtRecordId "12" adds "And SourceId <> 12".
            If txtRecordId.Text <> String.Empty Then strQuery = strQuery & " And SourceId <> " & Val(txtRecordId.Text)

            Dim dtCheck As DataTable = AldeBex_Class.modSQLite.GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)

            ' Any matching row stops the save with nothing written, and focus returns to the alias
            ' box so it can be changed.
            If dtCheck.Rows.Count > 0 Then
                MsgBox("SERVER ALIAS NAME ALREADY EXIST", MsgBoxStyle.Information)
                txtSQLAlias.Focus()
                dtCheck.Dispose()
                Exit Sub
            End If

            ' Disposed here because the same variable is reused for the second check below.
            dtCheck.Dispose()

            ' SQL rows with this alias were already rejected above. So this check can only find
            ' rows of another source type that share the alias, database, tag table and table type
            ' and have a non-empty CustomQuery.
            strQuery = "SELECT SourceId FROM Source_Config WHERE SourceDataBase = '" & ReplaceStr1(cmbDatabase.Text) & "' AND TagTable='" & ReplaceStr1(cmbTagTable.Text) & "' AND TableType='" & cmbTableType.SelectedValue & "' AND CustomQuery<>'' and SourceAlias = '" & ReplaceStr1(txtSQLAlias.Text) & "'"
            If txtRecordId.Text <> String.Empty Then strQuery = strQuery & " AND SourceId <> " & Val(txtRecordId.Text)

            dtCheck = AldeBex_Class.modSQLite.GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)

            ' As with the alias check, a match ends the save before any insert or update. Focus
            ' moves to the database combo instead.
            If dtCheck.Rows.Count > 0 Then
                MsgBox("DATABASE NAME,TAGTABLE & TABLE TYPE ALREADY EXIST", MsgBoxStyle.Information)
                cmbDatabase.Focus()
                dtCheck.Dispose()
                Exit Sub
            End If

            dtCheck.Dispose()

            ' END Of NEW VALIDATION================================================================
            If txtRecordId.Text = String.Empty Then
                ' Values are matched to the column list purely by position, so a new column must
                ' be added at the same place in both lists. Source type is the literal 'SQL' and
                ' authentication is 'W' for combo index 0, else 'S'. CreatedBy and ModifedBy both
                ' get the login name. Text passed through Replace has each single quote doubled so
                ' it stays inside its SQL string literal.
                strQuery = "Insert Into Source_Config " &
                                    "(SourceType,SourceAlias,SourceAuthentication,SourceServer,SourceDataBase,SourceDataBase_Suffix,SourceUserName,SourcePassword,SourcePort,CreatedBy,ModifedBy,TagTable,TableType,TagIdCol,TagPathCol,DataTable,StringDataTable,DigitalDataTable,DateTimeCol,TagValueCol,TagIdValueCol,CustomQuery,UnitFilterCol,ProductFilterCol,TimeOffset,PollSimilarDB,LogInterval,SourceFilter) " &
                                    "Values ('SQL','" & txtSQLAlias.Text.Trim().Replace("'", "''") & "','" & IIf(cmbAuthentication.SelectedIndex = 0, "W", "S") & "','" & cmbSQLServer.Text.Trim().Replace("'", "''") & "'," &
                                    "'" & cmbDatabase.Text.Replace("'", "''") & "','" & ReplaceStr1(txtDatabase_Suffix.Text.Trim()) & "','" & txtSQLUserName.Text.Replace("'", "''") & "','" & txtSQLPassword.Text.Replace("'", "''") & "'," &
                                    "'" & txtPort.Text.Trim().Replace("'", "''") & "','" & ReplaceStr1(strLoginName) & "','" & ReplaceStr1(strLoginName) & "','" & ReplaceStr1(cmbTagTable.Text) & "','" & cmbTableType.SelectedValue & "'," &
                                    "'" & ReplaceStr1(cmbTagIdCol.Text) & "','" & cmbTagPathCol.Text.Replace("'", "''") & "','" & ReplaceStr1(cmbDataTable.Text) & "','" & ReplaceStr1(cmbSDataTable.Text) & "','" & ReplaceStr1(cmbDDataTable.Text) & "','" & ReplaceStr1(cmbDateTimeCol.Text) & "','" & ReplaceStr1(cmbTagValueCol.Text) & "'," &
                                    "'" & ReplaceStr1(cmbTagIdValueCol.Text) & "','" & ReplaceStr1(txtCustomQuery.Text) & "','" & cmbUnitFilterCol.Text.Replace("'", "''") & "','" & cmbProductFilterCol.Text.Replace("'", "''") & "',"
                ' TimeOffset and PollSimilarDB are written unquoted as numbers. Val gives 0 for
                ' empty or non-numeric text, so "abc" saves 0 and "5.5" saves 5.5. PollSimilarDB
                ' stores the combo's index itself. LogInterval is 'M' for index 0, else 'S'.
                strQuery = strQuery & Val(txtTimeOffSet.Text) & "," & cmbPollSimilarDB.SelectedIndex & ",'" & IIf(cmbLogInterval.SelectedIndex = 0, "M", "S") & "','" & ReplaceStr1(txtSourceFilter.Text) & "')"

                ' The insert helper's return value is put into txtRecordId. Once it is non-empty,
                ' a second Save on the same form takes the update branch instead of inserting
                ' again.
                txtRecordId.Text = AldeBex_Class.modSQLite.InsertSQLLiteRecordQuery(strQuery, strConfigDBName, True)

                ' A result that is not a positive number is treated as a failed insert. No audit
                ' entry or message follows, but the code still goes on to SaveValidate below.
                If Val(txtRecordId.Text) > 0 Then

                    Call AldeBex_Class.modProjectFuntion.UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "SQL Configuration", "", txtSQLAlias.Text, strRecordInsert)

                    ' For table types PCSA and PCSE the extra save runs only after the row exists.
                    ' This way txtRecordId already holds the new id.
                    If cmbTableType.SelectedValue = "PCSA" Or cmbTableType.SelectedValue = "PCSE" Then
                        SavePCSSourceProjectId()
                    End If
                    MsgBox("NEW RECORD SAVED SUCESSFULLY", vbInformation)
                End If
            Else
                ' The update is one multi-line string literal, so its line breaks and indentation
                ' become whitespace inside the SQL text. SourceType and CreatedBy are left
                ' unchanged. ModifedDate is set from the current time through TranslateDateTime.
                strQuery = "Update Source_Config Set 
                SourceAuthentication='" & IIf(cmbAuthentication.SelectedIndex = 0, "W", "S") & "',
                SourceServer='" & cmbSQLServer.Text.Trim().Replace("'", "''") & "',
                SourceDataBase='" & cmbDatabase.Text.Replace("'", "''") & "',
                SourceDataBase_Suffix='" & ReplaceStr1(txtDatabase_Suffix.Text) & "',
                SourceUserName='" & txtSQLUserName.Text.Replace("'", "''") & "',
                SourcePassword ='" & txtSQLPassword.Text.Replace("'", "''") & "',
                SourceAlias= '" & ReplaceStr1(txtSQLAlias.Text.Trim()) & "', 
                SourcePort = '" & txtPort.Text.Trim().Replace("'", "''") & "',
                TagTable='" & ReplaceStr1(cmbTagTable.Text) & "',
                TableType='" & cmbTableType.SelectedValue & "',
                TagIdCol='" & cmbTagIdCol.Text.Replace("'", "''") & "',
                TagPathCol='" & cmbTagPathCol.Text.Replace("'", "''") & "',
                DataTable='" & ReplaceStr1(cmbDataTable.Text) & "',
                StringDataTable='" & ReplaceStr1(cmbSDataTable.Text) & "',
                DigitalDataTable='" & ReplaceStr1(cmbDDataTable.Text) & "',
                DateTimeCol ='" & ReplaceStr1(cmbDateTimeCol.Text) & "',
                TagValueCol='" & ReplaceStr1(cmbTagValueCol.Text) & "',
                CustomQuery='" & ReplaceStr1(txtCustomQuery.Text) & "'
                ,TagIdValueCol='" & ReplaceStr1(cmbTagIdValueCol.Text) & "',
                UnitFilterCol ='" & ReplaceStr1(cmbUnitFilterCol.Text) & "',
                ProductFilterCol='" & ReplaceStr1(cmbProductFilterCol.Text) & "',
                TimeOffset=" & Val(txtTimeOffSet.Text) & ",
                PollSimilarDB=" & Val(cmbPollSimilarDB.SelectedIndex) & ",
                ModifedDate = '" & TranslateDateTime(Now.ToString) & "',
                ModifedBy = '" & ReplaceStr1(strLoginName) & "',
                LogInterval='" & IIf(cmbLogInterval.SelectedIndex = 0, "M", "S") & "',
                SourceFilter='" & ReplaceStr1(txtSourceFilter.Text) & "'
                Where SourceId = " & Val(txtRecordId.Text.Trim())


                ' Audit entries and the success message are produced only when the update helper
                ' returns exactly 1. Any other result ends the branch silently.
                If AldeBex_Class.modSQLite.UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True) = 1 Then
                    If cmbTableType.SelectedValue = "PCSA" Or cmbTableType.SelectedValue = "PCSE" Then
                        SavePCSSourceProjectId()
                    End If

                    ' Each comparison below treats myDataTable.Rows(0) as the previous values of
                    ' the record. Authentication is logged as readable words. For example, stored
                    ' "W" with combo index 1 gives "S", which is logged as Window to SQL.
                    If IIf(cmbAuthentication.SelectedIndex = 0, "W", "S").ToString.Trim <> myDataTable.Rows(0)("SourceAuthentication") Then
                        Dim strOld As String = String.Empty
                        Dim strNew As String = String.Empty
                        If myDataTable.Rows(0)("SourceAuthentication").ToString = "W" Then
                            strOld = "Window"
                        Else
                            strOld = "SQL"
                        End If
                        If IIf(cmbAuthentication.SelectedIndex = 0, "W", "S").ToString.Trim = "W" Then
                            strNew = "Window"
                        Else
                            strNew = "SQL"
                        End If
                        Call AldeBex_Class.modProjectFuntion.UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Authentication", strOld & "", strNew, "")
                    End If
                    ' The alias is compared after the same ReplaceStr1 and Trim used in the
                    ' update, so the audit reflects what was written.
                    If ReplaceStr1(txtSQLAlias.Text.Trim()) <> myDataTable.Rows(0)("SourceAlias") Then
                        Call AldeBex_Class.modProjectFuntion.UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Sql Alias", myDataTable.Rows(0)("SourceAlias") & "", ReplaceStr1(txtSQLAlias.Text.Trim()), "")
                    End If
                    If cmbSQLServer.Text.Trim() <> myDataTable.Rows(0)("SourceServer") Then
                        Call AldeBex_Class.modProjectFuntion.UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Sql Server", myDataTable.Rows(0)("SourceServer") & "", cmbSQLServer.Text.Trim(), "")
                    End If
                    If txtSQLUserName.Text.Trim() <> myDataTable.Rows(0)("SourceUserName") Then
                        Call AldeBex_Class.modProjectFuntion.UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "User Name", myDataTable.Rows(0)("SourceUserName") & "", txtSQLUserName.Text.Trim(), "")
                    End If
                    ' A password change is recorded with masked old and new values, so neither
                    ' password reaches the audit trail.
                    If txtSQLPassword.Text.Trim() <> myDataTable.Rows(0)("SourcePassword") Then
                        Call AldeBex_Class.modProjectFuntion.UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Password", "********", "********", "")
                    End If
                    If txtPort.Text.Trim() <> myDataTable.Rows(0)("SourcePort") Then
                        Call AldeBex_Class.modProjectFuntion.UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Port", myDataTable.Rows(0)("SourcePort") & "", txtPort.Text.Trim(), "")
                    End If
                    If cmbDatabase.Text.Trim() <> myDataTable.Rows(0)("SourceDataBase") Then
                        Call AldeBex_Class.modProjectFuntion.UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Database", myDataTable.Rows(0)("SourceDataBase") & "", cmbDatabase.Text.Trim(), "")
                    End If
                    ' The stored suffix is converted with ToString before comparing, so a DBNull
                    ' value compares as an empty string instead of as a null object.
                    If txtDatabase_Suffix.Text.Trim() <> (myDataTable.Rows(0)("SourceDataBase_Suffix").ToString() & "") Then
                        Call AldeBex_Class.modProjectFuntion.UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Database Suffix", myDataTable.Rows(0)("SourceDataBase_Suffix") & "", txtDatabase_Suffix.Text.Trim(), "")
                    End If
                    ' The table type comes from SelectedValue, the bound value, not from the
                    ' displayed text, matching what the update stored in TableType.
                    If cmbTableType.SelectedValue.Trim <> myDataTable.Rows(0)("TableType") Then
                        Call AldeBex_Class.modProjectFuntion.UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Table Type", myDataTable.Rows(0)("TableType") & "", cmbTableType.SelectedValue.Trim(), "")
                    End If
                    ' The offset is compared as the raw trimmed text, while the update stored Val
                    ' of that text.
                    If txtTimeOffSet.Text.Trim() <> myDataTable.Rows(0)("TimeOffset") Then
                        Call AldeBex_Class.modProjectFuntion.UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Time OffSet", myDataTable.Rows(0)("TimeOffset") & "", txtTimeOffSet.Text.Trim(), "")
                    End If

                    ' These optional table and column fields are audited only when the combo has
                    ' text. Clearing one of them to empty updates the row but adds no audit entry.
                    If cmbDataTable.Text <> "" Then
                        If ReplaceStr1(cmbDataTable.Text & "").Trim <> myDataTable.Rows(0)("DataTable") & "" Then
                            Call AldeBex_Class.modProjectFuntion.UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Numerica Data Table", myDataTable.Rows(0)("DataTable") & "", ReplaceStr1(cmbDataTable.Text).Trim, "")
                        End If
                    End If

                    If cmbDateTimeCol.Text <> "" Then
                        If ReplaceStr1(cmbDateTimeCol.Text & "").Trim <> myDataTable.Rows(0)("DateTimeCol") & "" Then
                            Call AldeBex_Class.modProjectFuntion.UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "DateTime Col", myDataTable.Rows(0)("DateTimeCol") & "", ReplaceStr1(cmbDateTimeCol.Text).Trim, "")
                        End If
                    End If

                    If cmbSDataTable.Text <> "" Then
                        If ReplaceStr1(cmbSDataTable.Text.ToString.Trim & "") <> myDataTable.Rows(0)("StringDataTable") & "" Then
                            Call AldeBex_Class.modProjectFuntion.UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "String Data Table", myDataTable.Rows(0)("StringDataTable") & "", ReplaceStr1(cmbSDataTable.Text).Trim, "")
                        End If
                    End If

                    If cmbTagValueCol.Text <> "" Then
                        If ReplaceStr1(cmbTagValueCol.Text.ToString.Trim & "") <> myDataTable.Rows(0)("TagValueCol") & "" Then
                            Call AldeBex_Class.modProjectFuntion.UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "TagValue Col", myDataTable.Rows(0)("TagValueCol") & "", ReplaceStr1(cmbTagValueCol.Text).Trim, "")
                        End If
                    End If

                    If cmbDDataTable.Text <> "" Then
                        If ReplaceStr1(cmbDDataTable.Text.Trim & "") <> myDataTable.Rows(0)("DigitalDataTable") & "" Then
                            Call AldeBex_Class.modProjectFuntion.UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Digital Data Table", myDataTable.Rows(0)("DigitalDataTable") & "", ReplaceStr1(cmbDDataTable.Text).Trim, "")
                        End If
                    End If

                    If cmbTagIdValueCol.Text <> "" Then
                        If ReplaceStr1(cmbTagIdValueCol.Text.Trim & "") <> myDataTable.Rows(0)("TagIdValueCol") & "" Then
                            Call AldeBex_Class.modProjectFuntion.UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Data TagId Col", myDataTable.Rows(0)("TagIdValueCol") & "", ReplaceStr1(cmbTagIdValueCol.Text).Trim, "")
                        End If
                    End If

                    If cmbTagTable.Text <> "" Then
                        If ReplaceStr1(cmbTagTable.Text.Trim & "") <> myDataTable.Rows(0)("TagTable") & "" Then
                            Call AldeBex_Class.modProjectFuntion.UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Tag Table", myDataTable.Rows(0)("TagTable") & "", ReplaceStr1(cmbTagTable.Text).Trim, "")
                        End If
                    End If

                    If cmbTagPathCol.Text <> "" Then
                        If ReplaceStr1(cmbTagPathCol.Text.Trim & "") <> myDataTable.Rows(0)("TagPathCol") & "" Then
                            Call AldeBex_Class.modProjectFuntion.UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "TagPath Col", myDataTable.Rows(0)("TagPathCol") & "", ReplaceStr1(cmbTagPathCol.Text).Trim, "")
                        End If
                    End If

                    If cmbTagIdCol.Text <> "" Then
                        ' Unlike the neighbouring checks, TagIdCol is compared without
                        ' ReplaceStr1, matching the update, which wrote it with a plain quote
                        ' Replace.
                        If cmbTagIdCol.Text.Trim & "" <> myDataTable.Rows(0)("TagIdCol") & "" Then
                            Call AldeBex_Class.modProjectFuntion.UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "TagId Col", myDataTable.Rows(0)("TagIdCol") & "", cmbTagIdCol.Text.Trim, "")
                        End If
                    End If


                    If cmbUnitFilterCol.Text <> "" Then
                        If ReplaceStr1(cmbUnitFilterCol.Text.Trim & "") <> myDataTable.Rows(0)("UnitFilterCol") & "" Then
                            Call AldeBex_Class.modProjectFuntion.UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Unit Filter Col", myDataTable.Rows(0)("UnitFilterCol") & "", ReplaceStr1(cmbUnitFilterCol.Text).Trim, "")
                        End If
                    End If

                    ' ProductFilterCol, CustomQuery and SourceFilter have no empty-text guard, so
                    ' clearing any of them is logged with an empty new value.
                    If ReplaceStr1(cmbProductFilterCol.Text.Trim & "") <> myDataTable.Rows(0)("ProductFilterCol") & "" Then
                        Call AldeBex_Class.modProjectFuntion.UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Product Filter Col", myDataTable.Rows(0)("ProductFilterCol") & "", ReplaceStr1(cmbProductFilterCol.Text).Trim, "")
                    End If

                    If ReplaceStr1(txtCustomQuery.Text.Trim & "") <> myDataTable.Rows(0)("CustomQuery") & "" Then
                        Call AldeBex_Class.modProjectFuntion.UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Custom Query", myDataTable.Rows(0)("CustomQuery") & "", ReplaceStr1(txtCustomQuery.Text).Trim, "")
                    End If
                    ' Index 0 is shown as "Yes" and any other index as "No". For example, stored 1
                    ' with index 0 now selected is logged as No to Yes.
                    If cmbPollSimilarDB.SelectedIndex <> myDataTable.Rows(0)("PollSimilarDB") Then
                        Call AldeBex_Class.modProjectFuntion.UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Query Similar DB", IIf(myDataTable.Rows(0)("PollSimilarDB") = 0, "Yes", "No"), IIf(cmbPollSimilarDB.SelectedIndex = 0, "Yes", "No"), "")
                    End If

                    ' The stored "M" is shown as Minute and anything else as Second, mirroring how
                    ' the save encoded the combo index.
                    If IIf(cmbLogInterval.SelectedIndex = 0, "M", "S").ToString <> myDataTable.Rows(0)("LogInterval") & "" Then
                        Call AldeBex_Class.modProjectFuntion.UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "LogInterval", IIf(myDataTable.Rows(0)("LogInterval") = "M", "Minute", "Second"), IIf(cmbLogInterval.SelectedIndex = 0, "Minute", "Second"), "")
                    End If

                    If ReplaceStr1(txtSourceFilter.Text.Trim & "") <> myDataTable.Rows(0)("SourceFilter") & "" Then
                        Call AldeBex_Class.modProjectFuntion.UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Source Filter", myDataTable.Rows(0)("SourceFilter") & "", ReplaceStr1(txtSourceFilter.Text).Trim, "")
                    End If
                    MsgBox("RECORD UPDATED SUCESSFULLY", vbInformation)
                End If
            End If
            ' SaveValidate runs after both branches, even when the insert or update reported no
            ' success.
            frmtoolBar.SaveValidate()
            ' Mode "A" is set by cmdAdd_Click. If the toolbar still reports it after SaveValidate,
            ' the form is cleared and focus returns to the alias box for the next entry.
            If frmtoolBar.strMode = "A" Then
                ClearControls(Me)
                txtSQLAlias.Focus()
            End If

        Catch ex As Exception
            ' Exceptions from validation, queries or audit calls all end here as a message.
            ' Statements that already ran, such as a completed insert, are not undone.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
End Class
