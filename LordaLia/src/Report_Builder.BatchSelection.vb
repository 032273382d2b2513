' Sets the report's start and end time pickers (dtpST, dtpET) when the selection changes in cmbBHN
' or cmbLN. A single handler reads row 0 of MySourceTypeDataTable to decide how to find the times.
' For OPC HDA and Proficy Historian it filters the cached MyTagDataTable. For the B and BR SQL
' table types it may look the entry up in the cached MyBatchDataTable. Otherwise it builds and
' runs a SQL or Access query, where the first returned row gives the end time and the item's Tag
' often gives the start. A please-wait control brackets the work, and the e-signature state is
' reset once the handler reaches its end.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports ZalnoLix.clsCryptography
Imports ZalnoLix.modDeclaration
Imports ZalnoLix.modAccess
Imports ZalnoLix.modExcel
Imports ZalnoLix.modFileSetting
Imports ZalnoLix.modProjectFuntion
Imports ZalnoLix.modSQL
Imports ZalnoLix.modSqlIO
Imports ZalnoLix.modSQLite
Imports ZalnoLix.modGeneralFunctions
Imports ZalnoLix.modConnection
Imports ZalnoLix.modGPSql
Imports AldeBex_Functions.modGeneralFunctions

Partial Public Class Report_Builder
    Inherits System.Windows.Forms.Form

    'Batch/ Lot Selected Change
    Private Sub cmbBatch_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbBHN.SelectedIndexChanged, cmbLN.SelectedIndexChanged
        ' OutEx is handed to GetSQLDataTable, and on the B-table paths a non-Nothing value after
        ' the call is treated as failure.
        Dim OutEx As Exception = Nothing
        Dim strQuery As String = String.Empty
        'Lets avoid clear multiple times and disable E-Signature (Delete When Change)

        If sender.name.ToString.ToUpper.Contains("BHN") Then
            ' While pnlLN is shown, a cmbBHN change only empties cmbLN and returns, so the times
            ' and the e-signature state stay as they were.
            If pnlLN.Visible Then
                If cmbLN.Items.Count > 0 Then cmbLN.Items.Clear()
                Exit Sub
            Else
                ' Index 0 as well as no selection (-1) ends the handler before any lookup.
                If cmbBHN.SelectedIndex <= 0 Then
                    Exit Sub
                End If
            End If
        End If

        DisplayPleaseWaitControl(frmWait, True)
        Delay(1)
        ' Every decision below reads only row 0 of MySourceTypeDataTable, so that row must exist
        ' before any selection can change.
        If MySourceTypeDataTable.Rows(0).Item("SourceType") = "OPC HDA" Then

            Try
                ' The selected item is not used here: all rows with a non-empty TagValue are
                ' taken, and the first and last rows give the start and end. CopyToDataTable
                ' throws when nothing matches, and the catch then leaves both times unchanged.
                ' Sorted by time: Mono's Select does not keep the rows in the order they were added.
                MyDataTable = (From row In MyTagDataTable.Select("TagValue<>''", "LogDateTime") Select row).CopyToDataTable
                dtpST.Text = TranslateDateTime(MyDataTable.Rows(0).Item("LogDateTime"))
                dtpET.Text = TranslateDateTime(MyDataTable.Rows(MyDataTable.Rows.Count - 1).Item("LogDateTime"))
            Catch ex As Exception

            End Try

        ElseIf ((MySourceTypeDataTable.Rows(0).Item("SourceType") = "SQL" Or MySourceTypeDataTable.Rows(0).Item("SourceType") = "SQL_CSV") And (MySourceTypeDataTable.Rows(0).Item("TableType") & "" = "B") And (MySourceTypeDataTable.Rows(0).Item("CustomQuery") & "" = String.Empty)) Then
            ' When StringDataTable and DigitalDataTable hold the same non-empty text, that text is
            ' used as the end-time column; otherwise the Else branch below selects the
            ' DigitalDataTable column instead.
            If ((MySourceTypeDataTable.Rows(0).Item("StringDataTable") & "" = MySourceTypeDataTable.Rows(0).Item("DigitalDataTable") & "") And MySourceTypeDataTable.Rows(0).Item("StringDataTable").ToString <> String.Empty) Then
                ' A non-empty result from CheckApplicationVersion means no query is run, and the
                ' times come from the rows already held in MyBatchDataTable.
                If Not CheckApplicationVersion("1.1.0.0") = String.Empty Then
                    Dim drBatch As DataRow
                    If Not MyBatchDataTable Is Nothing Then
                        If MyBatchDataTable.Rows.Count > 0 Then
                            ' The filter doubles single quotes for the DataTable.Select
                            ' expression: a trimmed text of A'1 becomes BatchNo='A''1'. Only the
                            ' first matching row is used.
                            drBatch = MyBatchDataTable.Select("BatchNo='" & Replace(cmbBHN.Text.ToString.Trim, "'", "''") & "'").FirstOrDefault
                            If Not IsNothing(drBatch) Then
                                ' BatchIndex is a form-level field and keeps its previous value
                                ' when no row matches.
                                BatchIndex = MyBatchDataTable.Rows.IndexOf(drBatch)
                                dtpST.Text = TranslateDateTime(MyBatchDataTable.Rows.Item(BatchIndex).Item("BatchStartTime") & "")
                                dtpET.Text = TranslateDateTime(MyBatchDataTable.Rows.Item(BatchIndex).Item("BatchEndTime") & "")
                            End If
                            If Not IsNothing(drBatch) Then drBatch = Nothing
                        End If
                    End If
                Else
                    ' Standard Query...
                    If (MySourceTypeDataTable.Rows(0).Item("StringDataTable") & "" = MySourceTypeDataTable.Rows(0).Item("DigitalDataTable") & "") And MySourceTypeDataTable.Rows(0).Item("StringDataTable").ToString <> String.Empty Then
                        ' The configured values are spliced in as SQL text: StringDataTable as the
                        ' selected column expression, aliased BatchEndDateTime, and DataTable as
                        ' the source table.
                        strQuery = " SELECT " & MySourceTypeDataTable.Rows(0).Item("StringDataTable") & " As BatchEndDateTime  FROM " & MySourceTypeDataTable.Rows(0).Item("DataTable")
                        ' With TagIdValueCol set, a row must match both the item's Value in that
                        ' column and its Text in TagValueCol. Without it, TagValueCol may match
                        ' either one: Value 17 and Text B-17 give WHERE (col='17' OR col='B-17').
                        If MySourceTypeDataTable.Rows(0).Item("TagIdValueCol") & "" <> String.Empty Then
                            strQuery &= " WHERE " & MySourceTypeDataTable.Rows(0).Item("TagIdValueCol") & " ='" & Replace(cmbBHN.SelectedItem.Value & "", "'", "''") & "'"
                            strQuery &= " AND (" & MySourceTypeDataTable.Rows(0).Item("TagValueCol") & " ='" & Replace(cmbBHN.SelectedItem.Text.ToString, "'", "''") & "')"
                        Else
                            strQuery &= " WHERE (" & MySourceTypeDataTable.Rows(0).Item("TagValueCol") & " ='" & Replace(cmbBHN.SelectedItem.Value & "", "'", "''") & "'"
                            strQuery &= " OR " & MySourceTypeDataTable.Rows(0).Item("TagValueCol") & " ='" & Replace(cmbBHN.SelectedItem.Text.ToString, "'", "''") & "')"
                        End If

                        ' The end-time condition from SQLWhereCaluse is added only when
                        ' EndTimeWhereField1 is configured, and it goes after the tag filter and
                        ' before any UNION part.
                        If MySourceTypeDataTable.Rows(0).Item("EndTimeWhereField1") & "" <> String.Empty Then
                            strQuery &= SQLWhereCaluse(MySourceTypeDataTable.Rows(0), "EndTime")
                        End If

                        Dim strTempString As String = String.Empty

                        ' A non-zero PollSimilarDB adds the SELECT built by MultipleDBQuery as a
                        ' UNION ALL part. The ORDER BY is appended after it, so the sort applies
                        ' to the combined rows.
                        If Not MySourceTypeDataTable.Rows(0).Item("PollSimilarDB") = 0 Then 'poll all similar db
                            strTempString = MultipleDBQuery(MySourceTypeDataTable.Rows(0))
                        End If

                        If Not strTempString = String.Empty Then strQuery &= vbCrLf & " UNION ALL " & strTempString

                        ' DESC puts the greatest end value in row 0.
                        strQuery &= " ORDER BY BatchEndDateTime DESC"

                        ' The query result goes into the shared MyTempDataTable, which is disposed
                        ' once the pickers are set.
                        MyTempDataTable = GetSQLDataTable(strQuery, strSQlConnectionString, True, OutEx)

                        ' The query and connection string are logged encrypted whether or not the
                        ' call failed, with the error message only on failure. The first argument
                        ' is Batch or Lot, from the sender's name.
                        If Not OutEx Is Nothing Then
                            If sender.name.ToString.ToUpper.Contains("BHN") Then
                                WriteErrorLogFileXml("Batch", MySourceTypeDataTable.Rows(0).Item("SourceAlias").ToString, "BatchNo Change", Encrypt(strSQlConnectionString), Encrypt(strQuery), String.Empty, OutEx.Message)
                            ElseIf sender.name.ToString.ToUpper.Contains("LN") Then
                                WriteErrorLogFileXml("Lot", MySourceTypeDataTable.Rows(0).Item("SourceAlias").ToString, "LotNo Change", Encrypt(strSQlConnectionString), Encrypt(strQuery), String.Empty, OutEx.Message)
                            End If
                            ' OutEx is cleared after it is logged.
                            OutEx = Nothing
                        Else
                            If sender.name.ToString.ToUpper.Contains("BHN") Then
                                WriteErrorLogFileXml("Batch", MySourceTypeDataTable.Rows(0).Item("SourceAlias").ToString, "BatchNo Change", Encrypt(strSQlConnectionString), Encrypt(strQuery), String.Empty, String.Empty)
                            ElseIf sender.name.ToString.ToUpper.Contains("LN") Then
                                WriteErrorLogFileXml("Lot", MySourceTypeDataTable.Rows(0).Item("SourceAlias").ToString, "LotNo Change", Encrypt(strSQlConnectionString), Encrypt(strQuery), String.Empty, String.Empty)
                            End If
                        End If

                        If Not MyTempDataTable Is Nothing Then
                            If MyTempDataTable.Rows.Count > 0 Then
                                ' The start comes from the item's Tag and the end from the first
                                ' row returned, which holds the greatest end value.
                                dtpST.Text = TranslateDateTime(cmbBHN.SelectedItem.Tag.ToString & "")
                                dtpET.Text = TranslateDateTime(MyTempDataTable.Rows(0).Item("BatchEndDateTime") & "")
                            End If
                        End If
                        ' Disposal happens whether or not any rows came back.
                        If Not MyTempDataTable Is Nothing Then MyTempDataTable.Dispose()
                    End If
                End If
            Else

                strQuery = " SELECT " & MySourceTypeDataTable.Rows(0).Item("DigitalDataTable") & " As BatchEndDateTime  FROM " & MySourceTypeDataTable.Rows(0).Item("DataTable")

                If MySourceTypeDataTable.Rows(0).Item("TagIdValueCol") & "" <> String.Empty Then
                    strQuery &= " WHERE " & MySourceTypeDataTable.Rows(0).Item("TagIdValueCol") & " ='" & Replace(cmbBHN.SelectedItem.Value & "", "'", "''") & "'"
                    strQuery &= " AND (" & MySourceTypeDataTable.Rows(0).Item("TagValueCol") & " ='" & Replace(cmbBHN.SelectedItem.Text.ToString, "'", "''") & "')"
                Else
                    strQuery &= " WHERE (" & MySourceTypeDataTable.Rows(0).Item("TagValueCol") & " ='" & Replace(cmbBHN.SelectedItem.Value & "", "'", "''") & "'"
                    strQuery &= " OR " & MySourceTypeDataTable.Rows(0).Item("TagValueCol") & " ='" & Replace(cmbBHN.SelectedItem.Text.ToString, "'", "''") & "')"
                End If

                strQuery &= " AND " & MySourceTypeDataTable.Rows(0).Item("DigitalDataTable") & " <> ''"

                If MySourceTypeDataTable.Rows(0).Item("EndTimeWhereField1") & "" <> String.Empty Then
                    strQuery &= SQLWhereCaluse(MySourceTypeDataTable.Rows(0), "EndTime")
                End If

                Dim strTempString As String = String.Empty

                If Not MySourceTypeDataTable.Rows(0).Item("PollSimilarDB") = 0 Then 'poll all similar db
                    strTempString = MultipleDBQuery(MySourceTypeDataTable.Rows(0))
                End If

                If Not strTempString = String.Empty Then strQuery &= vbCrLf & " UNION ALL " & strTempString

                ' This branch sorts on the column expression itself rather than the alias, again
                ' descending so row 0 holds the greatest value.
                strQuery &= " ORDER BY " & MySourceTypeDataTable.Rows(0).Item("DigitalDataTable") & " DESC"
                MyTempDataTable = GetSQLDataTable(strQuery, strSQlConnectionString, True, OutEx)

                If Not OutEx Is Nothing Then
                    ' Unlike the branch above, this log entry is always labelled Batch and also
                    ' records the start and end text joined by a comma. The end part is empty when
                    ' no rows came back.
                    WriteErrorLogFileXml("Batch", MySourceTypeDataTable.Rows(0).Item("SourceAlias").ToString, "Batch Selection Change", Encrypt(strSQlConnectionString), Encrypt(strQuery), TranslateDateTime(cmbBHN.SelectedItem.Tag.ToString & "") & "," & If(Not MyTempDataTable Is Nothing AndAlso MyTempDataTable.Rows.Count > 0, TranslateDateTime(MyTempDataTable.Rows(0).Item("BatchEndDateTime") & ""), String.Empty), OutEx.Message)

                    OutEx = Nothing
                Else
                    WriteErrorLogFileXml("Batch", MySourceTypeDataTable.Rows(0).Item("SourceAlias").ToString, "Batch Selection Change", Encrypt(strSQlConnectionString), Encrypt(strQuery), TranslateDateTime(cmbBHN.SelectedItem.Tag.ToString & "") & "," & If(Not MyTempDataTable Is Nothing AndAlso MyTempDataTable.Rows.Count > 0, TranslateDateTime(MyTempDataTable.Rows(0).Item("BatchEndDateTime") & ""), String.Empty), String.Empty)
                End If


                ' The pickers change only when at least one row came back; an empty result leaves
                ' the previous times in place.
                If Not MyTempDataTable Is Nothing Then
                    If MyTempDataTable.Rows.Count > 0 Then
                        dtpST.Text = TranslateDateTime(cmbBHN.SelectedItem.Tag.ToString & "")
                        dtpET.Text = TranslateDateTime(MyTempDataTable.Rows(0).Item("BatchEndDateTime") & "")
                    End If
                End If
                If Not MyTempDataTable Is Nothing Then MyTempDataTable.Dispose()
            End If
        ElseIf ((MySourceTypeDataTable.Rows(0).Item("SourceType") = "SQL" Or MySourceTypeDataTable.Rows(0).Item("SourceType") = "SQL_CSV") And (MySourceTypeDataTable.Rows(0).Item("TableType") & "" = "BR") And (MySourceTypeDataTable.Rows(0).Item("CustomQuery") & "" = String.Empty)) Then

            ' For the BR table type the times always come from the cached MyBatchDataTable,
            ' matched by cmbBHN's trimmed text in the same way as above.
            If Not MyBatchDataTable Is Nothing Then
                If MyBatchDataTable.Rows.Count > 0 Then

                    Dim drBatch As DataRow

                    drBatch = MyBatchDataTable.Select("BatchNo='" & Replace(cmbBHN.Text.ToString.Trim, "'", "''") & "'").FirstOrDefault
                    If Not IsNothing(drBatch) Then
                        BatchIndex = MyBatchDataTable.Rows.IndexOf(drBatch)
                        dtpST.Text = TranslateDateTime(MyBatchDataTable.Rows.Item(BatchIndex).Item("BatchStartTime") & "")
                        dtpET.Text = TranslateDateTime(MyBatchDataTable.Rows.Item(BatchIndex).Item("BatchEndTime") & "")
                    End If
                    If Not IsNothing(drBatch) Then drBatch = Nothing
                End If
            End If
        ElseIf (MySourceTypeDataTable.Rows(0).Item("SourceType") = "SQL" Or MySourceTypeDataTable.Rows(0).Item("SourceType") = "SQL_CSV") Then
            ' This path uses sender instead of cmbBHN, so it serves both combo boxes.
            ' SelectedIndex >= 0 is required because SelectedItem is read next.
            If ((MySourceTypeDataTable.Rows(0).Item("StringDataTable") & "" = MySourceTypeDataTable.Rows(0).Item("DigitalDataTable") & "") And MySourceTypeDataTable.Rows(0).Item("StringDataTable").ToString <> String.Empty) AndAlso (MySourceTypeDataTable.Rows(0).Item("CustomQuery") & "" = String.Empty) AndAlso sender.SelectedIndex >= 0 Then
                ' One aggregate query returns both times: Min of the column as the start and Max
                ' as the end.
                strQuery = " SELECT Min(" & MySourceTypeDataTable.Rows(0).Item("StringDataTable") & ") As BatchStartDateTime, Max(" & MySourceTypeDataTable.Rows(0).Item("StringDataTable") & ") As BatchEndDateTime  FROM " & MySourceTypeDataTable.Rows(0).Item("DataTable")
                ' Only the item's Value is matched here, against TagIdValueCol when it is set and
                ' otherwise against TagValueCol.
                If MySourceTypeDataTable.Rows(0).Item("TagIdValueCol") & "" <> String.Empty Then
                    strQuery &= " WHERE " & MySourceTypeDataTable.Rows(0).Item("TagIdValueCol") & " ='" & Replace(sender.SelectedItem.Value & "", "'", "''") & "'"
                Else
                    strQuery &= " WHERE " & MySourceTypeDataTable.Rows(0).Item("TagValueCol") & " ='" & Replace(sender.SelectedItem.Value & "", "'", "''") & "'"
                End If
                Dim strTempString As String = String.Empty
                If Not MySourceTypeDataTable.Rows(0).Item("PollSimilarDB") = 0 Then 'poll all similar db
                    strTempString = MultipleDBQuery(MySourceTypeDataTable.Rows(0))
                End If
                If Not strTempString = String.Empty Then strQuery &= vbCrLf & " UNION ALL " & strTempString

                ' Nothing is passed for the error argument, so a failure on this path is not
                ' logged and simply leaves the pickers unchanged.
                MyTempDataTable = GetSQLDataTable(strQuery, strSQlConnectionString, True, Nothing)
                If Not MyTempDataTable Is Nothing Then
                    If MyTempDataTable.Rows.Count > 0 Then
                        dtpST.Text = TranslateDateTime(MyTempDataTable.Rows(0).Item("BatchStartDateTime") & "")
                        dtpET.Text = TranslateDateTime(MyTempDataTable.Rows(0).Item("BatchEndDateTime") & "")
                    End If
                End If
                If Not MyTempDataTable Is Nothing Then MyTempDataTable.Dispose()
            ElseIf Not MySourceTypeDataTable.Rows(0).Item("CustomQuery") = String.Empty Then

                ' The form-level strSQlConnectionString is rebuilt from the source's SourceId, and
                ' later queries that use this field see the new value.
                strSQlConnectionString = GetSqlconnectionString(MySourceTypeDataTable.Rows(0).Item("SourceId"), True, Nothing)

                ' When the custom query contains a semicolon, only the second segment goes to
                ' ReportCustomQuery: A;B;C passes B.
                If MySourceTypeDataTable.Rows(0).Item("CustomQuery").ToString.Contains(";") Then
                    strQuery = ReportCustomQuery(MySourceTypeDataTable.Rows(0).Item("CustomQuery").ToString.Split(";")(1))
                Else
                    strQuery = ReportCustomQuery(MySourceTypeDataTable.Rows(0).Item("CustomQuery"))
                End If


                Dim strTempString As String = String.Empty

                If Not MySourceTypeDataTable.Rows(0).Item("PollSimilarDB") = 0 Then 'poll all similar db
                    strTempString = MultipleDBQuery(MySourceTypeDataTable.Rows(0))
                End If

                If Not strTempString = String.Empty Then strQuery &= vbCrLf & " UNION ALL " & strTempString

                ' Unlike the B-table paths, no ORDER BY is added, so the end time is taken from
                ' whichever row comes back first.
                MyTempDataTable = GetSQLDataTable(strQuery, strSQlConnectionString, True, Nothing)

                ' The start time falls back to the current time when nothing is selected or the
                ' selected item has no Tag.
                If sender.SelectedIndex >= 0 AndAlso Not sender.Items(sender.SelectedIndex).Tag Is Nothing Then
                    dtpST.Text = TranslateDateTime(sender.Items(sender.SelectedIndex).Tag.ToString)
                Else
                    dtpST.Text = TranslateDateTime(Now)
                End If

                If Not MyTempDataTable Is Nothing AndAlso MyTempDataTable.Rows.Count > 0 Then
                    ' Custom queries must return a column named BatchEndTime. With no rows, the
                    ' end time also falls back to the current time.
                    dtpET.Text = TranslateDateTime(MyTempDataTable.Rows(0).Item("BatchEndTime") & "")
                Else
                    dtpET.Text = TranslateDateTime(Now)
                End If
                ' While cmdBatchDateChange is visible, dtpSD and dtpED are given the same times.
                If Me.cmdBatchDateChange.Visible = True Then
                    dtpSD.Text = dtpST.Text
                    dtpED.Text = dtpET.Text
                End If
            End If
        ElseIf MySourceTypeDataTable.Rows(0).Item("SourceType") = "PROFICY HISTORIAN" Then

            Try
                ' Rows are matched on the selected text in the Value column. No sort is given, so
                ' the first and last rows follow the table's own order. When nothing matches,
                ' CopyToDataTable throws and the times are left unchanged.
                MyDataTable = MyTagDataTable.Select("Value='" & Replace(sender.Text & "", "'", "''") & "'").CopyToDataTable
                dtpST.Text = TranslateDateTime(MyDataTable.Rows(0).Item("LogDateTime"))
                dtpET.Text = TranslateDateTime(MyDataTable.Rows(MyDataTable.Rows.Count - 1).Item("LogDateTime"))
            Catch ex As Exception

            End Try

        ElseIf MySourceTypeDataTable.Rows(0).Item("SourceType") = "MS ACCESS" Then

            ' Any exception in this branch is caught and ignored, which leaves the pickers as they
            ' were.
            Try

                ' Access sources change the times only when a custom query is configured. The
                ' semicolon split works the same way as in the SQL branch.
                If Not MySourceTypeDataTable.Rows(0).Item("CustomQuery") = String.Empty Then

                    ' The Access connection string is stored in the same strSQlConnectionString
                    ' field that the SQL paths use.
                    strSQlConnectionString = GetAccessConnectionString(MySourceTypeDataTable.Rows(0).Item("SourceId"), OutEx)
                    If MySourceTypeDataTable.Rows(0).Item("CustomQuery").ToString.Contains(";") Then
                        strQuery = ReportCustomQuery(MySourceTypeDataTable.Rows(0).Item("CustomQuery").ToString.Split(";")(1))
                    Else
                        strQuery = ReportCustomQuery(MySourceTypeDataTable.Rows(0).Item("CustomQuery"))
                    End If
                    MyTempDataTable = GetAccessDataTable(strQuery, strSQlConnectionString, True, Nothing)
                    If Not sender.Items(sender.SelectedIndex).Tag Is Nothing Then
                        dtpST.Text = TranslateDateTime(sender.Items(sender.SelectedIndex).Tag.ToString)
                    Else
                        dtpST.Text = TranslateDateTime(Now)
                    End If
                    If Not MyTempDataTable Is Nothing AndAlso MyTempDataTable.Rows.Count > 0 Then
                        dtpET.Text = TranslateDateTime(MyTempDataTable.Rows(0).Item("BatchEndTime") & "")
                    Else
                        dtpET.Text = TranslateDateTime(Now)
                    End If
                End If
            Catch ex As Exception

            End Try
        End If
        ' This point is reached from every branch; only the two early Exit Sub returns at the top
        ' skip it.
        DisplayPleaseWaitControl(frmWait, False)

        ' Clearing Reports_ESignature_Log on each completed change means the e-signature controls
        ' start fresh for the newly chosen entry.
        Reports_ESignature_Log = Nothing
        EnableESignatureControls(True)  'delete when change
    End Sub

End Class
