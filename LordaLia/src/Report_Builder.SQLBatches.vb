Imports ZalnoLix
Imports ZalnoLix.clsCryptography
Imports AldeBex_Functions
Partial Public Class Report_Builder
    Inherits Form

    ''' <summary>
    ''' Builds a query that lists batches for one configured source, runs it against that source's
    ''' SQL database, and fills cmbBHN with a placeholder followed by one item per returned batch.
    ''' Which query shape is used depends on the row's CustomQuery and TableType columns. The date
    ''' pickers and the unit, sub unit and product combos narrow the results.
    ''' </summary>
    Private Sub Batch_No_Populate_SQLDB(ByVal MySourceDataRow As  _
                                        System.Data.DataRow)
        Dim strTempString As String

        Try
            ' The connection string is looked up by SourceId. The attempt is logged whether or not
            ' OutEx comes back set, with the connection string encrypted before it is written to
            ' the log.
            strSQlConnectionString = GetSqlconnectionString(MySourceDataRow("SourceId"), True, OutEx)
            If OutEx IsNot Nothing Then
                WriteErrorLogFileXml("Batch", MySourceDataRow("SourceAlias").ToString, "BatchNo", _
                                     Encrypt(strSQlConnectionString), String.Empty, MySourceDataRow("SourceId"), OutEx.Message)
                ' OutEx is cleared once it has been logged, so a later check in this method does
                ' not see this stale error.
                OutEx = Nothing
            Else
                WriteErrorLogFileXml("Batch", MySourceDataRow("SourceAlias").ToString, "BatchNo", _
                                     Encrypt(strSQlConnectionString), String.Empty, MySourceDataRow("SourceId"), String.Empty)
            End If
            If MyTempDataTable IsNot Nothing Then MyTempDataTable.Dispose()
            'check if custom query is defined and validate
            If MySourceDataRow("CustomQuery") & "" = String.Empty Then
                ' Without a custom query, both DataTable and TagValueCol are required. If either
                ' is missing, the batch list is unbound, the wait form is hidden and the method
                ' returns before any query is built.
                If MySourceDataRow("DataTable") & "" = String.Empty Then
                    cmbBHN.DataSource = Nothing
                    DisplayPleaseWaitControl(frmWait, False)
                    MsgBox("BATCH SOURCE TABLE In SOURCE CONFIG IS NOT DEFINED", vbInformation + vbOKOnly)
                    Exit Sub
                ElseIf MySourceDataRow("TagValueCol") & "" = String.Empty Then
                    'check so Tag column is defined. YES
                    cmbBHN.DataSource = Nothing
                    DisplayPleaseWaitControl(frmWait, False)
                    MsgBox("BATCH NO COLUNM In SOURCE CONFIG Is Not DEFINED", vbInformation + vbOKOnly)
                    Exit Sub
                End If
            End If
            'build SQL
            If MySourceDataRow("CustomQuery") & "" <> String.Empty Then
                ' When the custom query holds semicolons, only the text before the first one is
                ' passed to ReportCustomQuery. For example "Q1;Q2" passes just "Q1".
                If MySourceDataRow("CustomQuery").ToString.Contains(";") = True Then
                    'Custom Query
                    strQuery = ReportCustomQuery(MySourceDataRow("CustomQuery").ToString.Split(";")(0))
                Else
                    strQuery = ReportCustomQuery(MySourceDataRow("CustomQuery"))
                End If

            ElseIf MySourceDataRow("TableType") & "" = "B" Then
                ' Table type "B". When CheckApplicationVersion returns a non-empty result and
                ' StringDataTable names the same value as DigitalDataTable, start and end times
                ' come from window functions over each batch number. Otherwise the start time
                ' comes from the OUTER APPLY added below. When CheckApplicationVersion returns
                ' empty, the StringDataTable column is used directly with no offset.
                If CheckApplicationVersion("1.1.0.0") <> String.Empty Then
                    If MySourceDataRow("StringDataTable").ToString = MySourceDataRow("DigitalDataTable").ToString Then
                        'Check if same string table
                        'Build SQL Query
                        strQuery = "Select DISTINCT "
                        ' BatchId is TagIdValueCol when that column is configured. Otherwise it is
                        ' the batch number column itself, so the combo's Value and Text are then
                        ' the same.
                        If MySourceDataRow("TagIdValueCol") & "" <> String.Empty Then
                            strQuery = strQuery & MySourceDataRow("TagIdValueCol") & " As BatchId"
                        Else
                            strQuery = strQuery & MySourceDataRow("TagValueCol") & " As BatchId"
                        End If
                        strQuery = strQuery & "," & MySourceDataRow("TagValueCol") & " As BatchNo"
                        'FROM AND GROUP TIME START
                        strQuery = strQuery & ",FIRST_VALUE(DATEADD(MINUTE," & MySourceDataRow("TimeOffSet") & "," _
                             & MySourceDataRow("StringDataTable") & ")) OVER (PARTITION BY " _
                             & MySourceDataRow("TagValueCol") & " ORDER BY " _
                             & MySourceDataRow("DateTimeCol") & ") As BatchStartTime"

                        ' This is the same expression as the start time but ordered by DateTimeCol
                        ' descending, so it returns the value from the latest row of the batch.
                        ' Because each batch number's rows share these window values, DISTINCT
                        ' collapses them to one row per batch, as long as BatchId does not vary
                        ' inside the batch.
                        strQuery = strQuery & ",FIRST_VALUE(DATEADD(MINUTE," & MySourceDataRow("TimeOffSet") & "," _
                             & MySourceDataRow("StringDataTable") & ")) OVER (PARTITION BY " _
                             & MySourceDataRow("TagValueCol") & " ORDER BY " _
                             & MySourceDataRow("DateTimeCol") & " DESC) As BatchEndTime"
                    Else
                        'Build SQL Query
                        strQuery = "Select DISTINCT "
                        If MySourceDataRow("TagIdValueCol") & "" <> String.Empty Then
                            strQuery = strQuery & MySourceDataRow("TagIdValueCol") & " As BatchId"
                        Else
                            strQuery = strQuery & MySourceDataRow("TagValueCol") & " As BatchId"
                        End If
                        strQuery = strQuery & "," & MySourceDataRow("TagValueCol") & " As BatchNo"
                        'FROM AND GROUP TIME START
                        strQuery = strQuery & ",DATEADD(MINUTE," & MySourceDataRow("TimeOffSet") & "," _
                                             & "BTS.BATCHSTARTTIME) As BatchStartTime"

                    End If
                Else
                    'Build SQL Query
                    strQuery = "Select DISTINCT "
                    If MySourceDataRow("TagIdValueCol") & "" <> String.Empty Then
                        strQuery = strQuery & MySourceDataRow("TagIdValueCol") & " As BatchId"
                    Else
                        strQuery = strQuery & MySourceDataRow("TagValueCol") & " As BatchId"
                    End If
                    strQuery = strQuery & "," & MySourceDataRow("TagValueCol") & " As BatchNo"
                    'FROM AND GROUP TIME START
                    strQuery = strQuery & "," & MySourceDataRow("StringDataTable") & " As BatchStartTime"

                End If
                ' The "(NoLock)" table hint reads the source table without taking shared locks.
                strQuery = strQuery & " FROM " & MySourceDataRow("DataTable") & " (NoLock)"
                If MySourceDataRow("StringDataTable").ToString <> MySourceDataRow("DigitalDataTable").ToString Then
                    ' For each row, the OUTER APPLY picks the smallest non-empty StringDataTable
                    ' value among rows with the same batch id, or the same batch number when no id
                    ' column is set. That value becomes BTS.BATCHSTARTTIME. OUTER APPLY keeps rows
                    ' with no match, giving them a NULL start time.
                    strQuery = strQuery & " OUTER APPLY
                                            (
	                                            SELECT TOP 1 " & MySourceDataRow("StringDataTable") & " AS BATCHSTARTTIME FROM " & MySourceDataRow("DataTable") & " (NoLock) BTS
	                                            WHERE "
                    If MySourceDataRow("TagIdValueCol") & "" <> String.Empty Then
                        strQuery = strQuery & MySourceDataRow("DataTable") & "." & MySourceDataRow("TagIdValueCol") & " = BTS." & MySourceDataRow("TagIdValueCol")
                    Else
                        strQuery = strQuery & MySourceDataRow("DataTable") & "." & MySourceDataRow("TagValueCol") & " = BTS." & MySourceDataRow("TagValueCol")
                    End If
                    strQuery = strQuery & " And " & MySourceDataRow("StringDataTable") & " <> ''
	                                           ORDER BY " & MySourceDataRow("StringDataTable") & "
                                            )BTS"
                End If

                ' Rows with an empty batch number are always excluded. The optional StartTime
                ' conditions from SQLWhereCaluse follow.
                strQuery = strQuery & " WHERE " & MySourceDataRow("TagValueCol") & " <> ''"
                If MySourceDataRow("StartTimeWhereField1") & "" <> String.Empty Then
                    strQuery = strQuery & SQLWhereCaluse(MySourceDataRow, "StartTime")
                End If
                'FROM AND GROUP WHERE TIME
                If MySourceDataRow("DateTimeCol") & "" <> String.Empty Then
                    strQuery = strQuery & " AND (" & MySourceDataRow("DateTimeCol")
                    ' Both date bounds are shifted by TimeOffSet minutes inside SQL before the
                    ' comparison. For example, an offset of 60 with a from date of 08:00 compares
                    ' DateTimeCol against 09:00. The "BR" and default branches compare the raw
                    ' picker values instead.
                    strQuery = strQuery & " BETWEEN DATEADD(MINUTE," & MySourceDataRow("TimeOffSet") & ",'" &
                              TranslateDateTime(dtpFD.Value) & "') AND DATEADD(MINUTE," & MySourceDataRow("TimeOffSet") & ",'" &
                              TranslateDateTime(dtpTD.Value) & "'))"
                End If
                'Get Product Unit
                If pnlU.Visible = True Then
                    If MySourceDataRow("UnitFilterCol") & "" <> String.Empty Then
                        If pnlSU.Visible = True Then
                            ' When the sub unit panel is shown, the sub unit's text filters the
                            ' unit column in place of the unit's text. Single quotes are doubled
                            ' so the value stays one SQL literal, for example A'1 becomes A''1.
                            strQuery = strQuery & " AND (" & MySourceDataRow("UnitFilterCol") & "='" & Replace(cmbSU.Text, "'", "''") & "')"
                        Else
                            strQuery = strQuery & " AND (" & MySourceDataRow("UnitFilterCol") & "='" & Replace(cmbU.Text, "'", "''") & "')"
                        End If
                    End If
                End If
                'Get Product 
                If pnlPR.Visible = True Then
                    If MySourceDataRow("ProductFilterCol") & "" <> String.Empty Then
                        ' The product filter applies only when the product panel is shown and the
                        ' source defines a product column.
                        strQuery = strQuery & " AND (" & MySourceDataRow("ProductFilterCol") & "='" & Replace(cmbPR.Text, "'", "''") & "')"
                    End If
                End If

                ' The ORDER BY is added only in the shape that selects BatchEndTime. The other "B"
                ' shapes have no such column to sort on.
                If CheckApplicationVersion("1.1.0.0") <> String.Empty Then
                    If MySourceDataRow("StringDataTable").ToString = MySourceDataRow("DigitalDataTable").ToString Then
                        'Add order
                        strQuery = strQuery & " ORDER BY BatchEndTime DESC"
                    End If
                End If
            ElseIf MySourceDataRow("TableType") & "" = "BR" Then
                'Build SQL Query
                strQuery = "Select DISTINCT "
                ' Table type "BR" takes start and end times from the earliest and latest rows by
                ' DateTimeCol, with no time offset. It limits rows to the source's own TagId,
                ' matched on the id column when one is set, otherwise on the batch number column.
                ' Results are always newest end time first.
                If MySourceDataRow("TagIdValueCol") & "" <> String.Empty Then
                    strQuery = strQuery & MySourceDataRow("TagIdValueCol") & " As BatchId"
                Else
                    strQuery = strQuery & MySourceDataRow("TagValueCol") & " As BatchId"
                End If
                strQuery = strQuery & "," & MySourceDataRow("TagValueCol") & " As BatchNo"
                'FROM AND GROUP TIME START
                strQuery = strQuery & ",FIRST_VALUE(" & MySourceDataRow("StringDataTable") & ") OVER (PARTITION BY " _
                                    & MySourceDataRow("TagValueCol") & " ORDER BY " _
                                    & MySourceDataRow("DateTimeCol") & ") As BatchStartTime"
                strQuery = strQuery & ",FIRST_VALUE(" & MySourceDataRow("StringDataTable") & ") OVER (PARTITION BY " _
                                    & MySourceDataRow("TagValueCol") & " ORDER BY " _
                                    & MySourceDataRow("DateTimeCol") & " DESC) As BatchEndTime"

                strQuery = strQuery & " FROM " & MySourceDataRow("DataTable") & " (NoLock)"
                strQuery = strQuery & " WHERE " & MySourceDataRow("TagValueCol") & " <> ''"
                If MySourceDataRow("TagIdValueCol") & "" <> String.Empty Then
                    ' TagId is appended without quotes, so it is compared as the value stored in
                    ' the source row.
                    strQuery = strQuery & " AND " & MySourceDataRow("TagIdValueCol") & " = " & MySourceDataRow("TagId")
                Else
                    strQuery = strQuery & " AND " & MySourceDataRow("TagValueCol") & "  = " & MySourceDataRow("TagId")
                End If
                If MySourceDataRow("StartTimeWhereField1") & "" <> String.Empty Then
                    strQuery = strQuery & SQLWhereCaluse(MySourceDataRow, "StartTime")
                End If
                'FROM AND GROUP WHERE TIME
                If MySourceDataRow("DateTimeCol") & "" <> String.Empty Then
                    strQuery = strQuery & " AND (" & MySourceDataRow("DateTimeCol")
                    strQuery = strQuery & " BETWEEN '" & TranslateDateTime(dtpFD.Value) & "' AND '" &
                     TranslateDateTime(dtpTD.Value) & "')"
                End If
                'Get Product Unit
                If pnlU.Visible = True Then
                    If MySourceDataRow("UnitFilterCol") & "" <> String.Empty Then
                        If pnlSU.Visible = True Then
                            strQuery = strQuery & " AND (" & MySourceDataRow("UnitFilterCol") & "='" & Replace(cmbSU.Text, "'", "''") & "')"
                        Else
                            strQuery = strQuery & " AND (" & MySourceDataRow("UnitFilterCol") & "='" & Replace(cmbU.Text, "'", "''") & "')"
                        End If
                    End If
                End If
                'Get Product 
                If pnlPR.Visible = True Then
                    If MySourceDataRow("ProductFilterCol") & "" <> String.Empty Then
                        strQuery = strQuery & " AND (" & MySourceDataRow("ProductFilterCol") & "='" & Replace(cmbPR.Text, "'", "''") & "')"
                    End If
                End If
                'add order 
                strQuery = strQuery & " ORDER BY BatchEndTime DESC"
            Else
                'Build SQL Query
                strQuery = "Select DISTINCT "
                ' Any other table type selects the StringDataTable column as the start time, with
                ' no offset, no extra StartTime conditions and no ordering.
                If MySourceDataRow("TagIdValueCol") & "" <> String.Empty Then
                    strQuery = strQuery & MySourceDataRow("TagIdValueCol") & " As BatchId"
                Else
                    strQuery = strQuery & MySourceDataRow("TagValueCol") & " As BatchId"
                End If
                strQuery = strQuery & "," & MySourceDataRow("TagValueCol") & " As BatchNo"
                'FROM AND GROUP TIME START
                strQuery = strQuery & "," & MySourceDataRow("StringDataTable") & " As BatchStartTime"
                strQuery = strQuery & " FROM " & MySourceDataRow("DataTable") & " (NoLock)"
                strQuery = strQuery & " WHERE " & MySourceDataRow("TagValueCol") & " <> ''"
                'FROM AND GROUP WHERE TIME
                If MySourceDataRow("DateTimeCol") & "" <> String.Empty Then
                    strQuery = strQuery & " AND (" & MySourceDataRow("DateTimeCol")
                    strQuery = strQuery & " BETWEEN '" & TranslateDateTime(dtpFD.Value) & "' AND '" &
                     TranslateDateTime(dtpTD.Value) & "')"
                End If
                'Get Product Unit
                If pnlU.Visible = True Then
                    If MySourceDataRow("UnitFilterCol") & "" <> String.Empty Then
                        If pnlSU.Visible = True Then
                            strQuery = strQuery & " AND (" & MySourceDataRow("UnitFilterCol") & "='" & Replace(cmbSU.Text, "'", "''") & "')"
                        Else
                            strQuery = strQuery & " AND (" & MySourceDataRow("UnitFilterCol") & "='" & Replace(cmbU.Text, "'", "''") & "')"
                        End If
                    End If
                End If
                'Get Product 
                If pnlPR.Visible = True Then
                    If MySourceDataRow("ProductFilterCol") & "" <> String.Empty Then
                        strQuery = strQuery & " AND (" & MySourceDataRow("ProductFilterCol") & "='" & Replace(cmbPR.Text, "'", "''") & "')"
                    End If
                End If
            End If
            strTempString = String.Empty
            ' The ORDER BY is taken off before MultipleDBQuery copies strQuery, and put back after
            ' the UNION ALL so that it sorts the combined rows.
            Dim strOrderBy As String = If(strQuery.EndsWith(" ORDER BY BatchEndTime DESC"), " ORDER BY BatchEndTime DESC", String.Empty)
            ' When no ORDER BY was added, strOrderBy is empty and this Substring leaves the query
            ' unchanged.
            strQuery = strQuery.Substring(0, strQuery.Length - strOrderBy.Length)
            'Check If DB is part of Similar DB Source
            If MySourceDataRow("PollSimilarDB") = 0 Then
                ' Only a source with PollSimilarDB equal to 0 asks MultipleDBQuery for matching
                ' queries on other databases. Those are appended with UNION ALL, so duplicate
                ' batches across databases are kept.
                strTempString = MultipleDBQuery(MySourceDataRow)
            End If
            If strTempString <> String.Empty Then
                strQuery = (strQuery + ControlChars.NewLine + " UNION ALL " + strTempString)
            End If
            ' The ORDER BY goes back on after the union, so it sorts the combined rows rather than
            ' the first query alone.
            strQuery &= strOrderBy
            'Get Batch Information
            MyBatchDataTable = GetSQLDataTable(strQuery, strSQlConnectionString, True, OutEx)
            ' This log entry records the encrypted final query along with the connection string,
            ' with an empty SourceId field.
            If OutEx IsNot Nothing Then
                WriteErrorLogFileXml("Batch", MySourceDataRow("SourceAlias").ToString, "BatchNo", _
                                     Encrypt(strSQlConnectionString), Encrypt(strQuery), String.Empty, OutEx.Message)
                OutEx = Nothing
            Else
                WriteErrorLogFileXml("Batch", MySourceDataRow("SourceAlias").ToString, "BatchNo", _
                                     Encrypt(strSQlConnectionString), Encrypt(strQuery), String.Empty, String.Empty)
            End If
            If cmbBHN.Items.Count > 0 Then cmbBHN.Items.Clear()
            ' Index 0 is always a placeholder with Value 0, labelled from the batch label. For
            ' example "Batch No" becomes "SELECT BATCH NO". It is added even when the query failed
            ' or returned nothing.
            cmbBHN.Items.Add(New With {.Text = "SELECT " & lblBHN.Text.ToUpper, .Value = 0, .Tag = String.Empty})
            If MyBatchDataTable IsNot Nothing Then
                If MyBatchDataTable.Rows.Count > 0 Then
                    For i As Integer = 0 To MyBatchDataTable.Rows.Count - 1 Step 1
                        ' Each batch becomes an item with Text set to the batch number and Value
                        ' set to the batch id. The start time goes in Tag, and appending "" turns
                        ' a NULL start time into an empty string.
                        cmbBHN.Items.Add(New With {
                                         .Text = MyBatchDataTable.Rows(i)("BatchNo"),
                                         .Value = MyBatchDataTable.Rows(i)("BatchId"),
                                         .Tag = MyBatchDataTable.Rows(i)("BatchStartTime") & ""})
                    Next
                End If
            End If
            cmbBHN.DisplayMember = "Text"
            cmbBHN.ValueMember = "Value"
            ' Selecting index 0 is always valid because the placeholder was added above. It leaves
            ' no batch chosen after a refresh.
            cmbBHN.SelectedIndex = 0
            SetDropDownWidth(cmbBHN)
        Catch ex As Exception
            ' On any exception the wait form is hidden and the message is shown. cmbBHN keeps
            ' whatever items it had when the failure happened.
            DisplayPleaseWaitControl(frmWait, False)
            MsgBox(ex.Message, vbInformation + vbOKOnly)
        Finally
        End Try


    End Sub


End Class
