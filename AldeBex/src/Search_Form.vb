Imports System.Data.SQLite
Imports AldeBex_Functions.modGeneralFunctions
Imports AldeBex_Class

''' <summary>
''' Lists rows from the config database using a query that the calling form supplies through the
''' public fields below. The user can filter those rows, delete the selected ones, or double-click a
''' row to send it back to the caller.
''' </summary>
Public Class Search_Form
    '*****************************************************************************************
    'THIS FORM WILL DEAL WITH ALL SEARCH RESULTS FROM BOTH MASTER AND TRANSACTINAL TABLE
    '*****************************************************************************************
    Public blnDateFilter As Boolean     'USED TO SEE IF THE SEARCH FUNCTION REQUIRES FILTER OR NOT
    ''' <summary>
    ''' These are the display labels for the filter combo and are paired by index with
    ''' strFilterParameterColumn. Load loops over the column array's length, so this array needs at
    ''' least as many entries.
    ''' </summary>
    Public strFilterParameter() As String     'NAME OF FIELD ON YOUR SEARCH RESULT
    ''' <summary>
    ''' These column expressions are pasted as they stand in front of the LIKE clause in BindGrid.
    ''' Their count sets how many filter entries the combo gets.
    ''' </summary>
    Public strFilterParameterColumn() As String     'NAME OF FIELD FROM TABLE
    ''' <summary>
    ''' BindGrid parses these as numbers, and entry i applies to grid column i. A value of 0 hides
    ''' the column, so "0","120" hides column 0 and makes column 1 120 pixels wide.
    ''' </summary>
    Public strColWidth() As String    'WIDTH TO BE USED FOR THE COLUMN. SO IF 10 FIELD YOU WOULD HAVE TO MENTION 10 COLUMNS WIDTH
    ''' <summary>
    ''' Column 0 of this query's result must hold the record id, because the delete and double-click
    ''' handlers read Cells(0).
    ''' </summary>
    Public strSearchQuery As String     'MAIN QUERY TO FETCH RECORDS
    ''' <summary>
    ''' It is appended after " Order By " only when it is not empty.
    ''' </summary>
    Public strSearchOrderBy As String     'THIS IS JOINING PART OF THE sql QUERY.
    Public strDateField As String   'FIELD NAME TO FILTER BASED ON THE DATES
    ''' <summary>
    ''' The delete handler picks its branch by searching this text for table names. In the plain
    ''' branches the row id is appended straight onto its end, e.g. "DELETE FROM X WHERE Id="
    ''' followed by 7.
    ''' </summary>
    Public strDeleteQuery As String   'QUERY TO DELETE SELECTED RECORDS
    ''' <summary>
    ''' Load and the double-click handler read its Name, so the caller must set it before the form
    ''' loads.
    ''' </summary>
    Public frmActiveForm As Form 'NAME OF THE FORM WHICH CALLED THIS
    ''' <summary>
    ''' The delete handler and BindGrid each rebuild this buffer from scratch.
    ''' </summary>
    Private strQuery As String
    ''' <summary>
    ''' This table is reused for each reference-count lookup in the delete handler.
    ''' </summary>
    Private myDataTable As DataTable
    ''' <summary>
    ''' This holds the last loaded result, which is passed to the caller along with the row index on
    ''' double-click.
    ''' </summary>
    Private myDataSet As DataSet

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        'DELETE FUNCTIONALITY

        If grdSearch.SelectedRows.Count = 0 Then
            ' With nothing selected there is nothing to delete, so the handler returns before the
            ' grid is refreshed.
            MsgBox("PLEASE SELECT RECORDS TO DELETE", vbInformation) : Exit Sub
        Else
            If MsgBox("ARE YOU SURE YOU WANT TO DELETE RECORD", vbYesNo) = vbNo Then Exit Sub
        End If

        With grdSearch

            ' Every grid row is visited but only selected ones are acted on. Each delete runs as
            ' its own call, so a failed call stops the loop while the deletes already done stay in
            ' place.
            For intCount As Integer = 0 To .RowCount - 1
                If .Rows(intCount).Selected = True Then
                    If strDeleteQuery.Contains("Reports_Table") Then
                        ' A report is removed together with its query, tag and graph rows in one
                        ' batch of four statements that share the same ReportId.
                        strQuery = "DELETE FROM Reports WHERE ReportId=" & .Rows(intCount).Cells(0).Value.ToString
                        strQuery = strQuery & ";DELETE FROM Reports_Query WHERE ReportId=" & .Rows(intCount).Cells(0).Value.ToString
                        strQuery = strQuery & ";DELETE FROM Reports_Tags WHERE ReportId=" & .Rows(intCount).Cells(0).Value.ToString
                        strQuery = strQuery & ";DELETE FROM Reports_Graph WHERE ReportId=" & .Rows(intCount).Cells(0).Value.ToString
                        If UpdateSQLLiteTabelQuery(strQuery, strConfigDBName) = False Then Exit For
                    ElseIf strDeleteQuery.Contains("Reports_Schedule") Then
                        ' This exits the whole handler, so the grid is not reloaded.
                        MsgBox("SCHEDULE CONFIG CANNOT BE DELETED FROM THIS SECTION, PLEASE DOUBLE CLICK RECORD AND THEN DELETE", vbInformation) : Exit Sub
                    ElseIf strDeleteQuery.Contains("Tag_Configuration") Then
                        'TAG COFIG DELETE
                        myDataTable = GetSQLiteDataTable("Select Count(TagConfigId) as TagCount FROM Reports_Tables_Cells_Controls_Tags Where TagConfigId=" & .Rows(intCount).Cells(0).Value.ToString, strConfigDBName)

                        ' The tag config is deleted only when the count of controls that reference
                        ' it is 0. If the lookup returns no table or no row, the record is kept
                        ' without any message.
                        If Not myDataTable Is Nothing Then
                            If myDataTable.Rows.Count > 0 Then
                                If myDataTable.Rows(0).Item("TagCount") = 0 Then
                                    If UpdateSQLLiteTabelQuery(strDeleteQuery & .Rows(intCount).Cells(0).Value & "", strConfigDBName) = False Then Exit For
                                End If
                            End If
                        End If

                        If Not myDataTable Is Nothing Then myDataTable.Dispose()

                    ElseIf strDeleteQuery.Contains("SQL_Master") Then
                        'SQL CONFIG DELETE
                        myDataTable = GetSQLiteDataTable("Select Count(SourceID) as SQLCount from Tag_Configuration where SourceType ='SQL' and SourceID = " & .Rows(intCount).Cells(0).Value.ToString, strConfigDBName)

                        ' The SQL config is kept while any Tag_Configuration row of SourceType
                        ' 'SQL' points to its id.
                        If Not myDataTable Is Nothing Then
                            If myDataTable.Rows.Count > 0 Then
                                If myDataTable.Rows(0).Item("SQLCount") = 0 Then
                                    If UpdateSQLLiteTabelQuery(strDeleteQuery & .Rows(intCount).Cells(0).Value & "", strConfigDBName) = False Then Exit For
                                End If
                            End If
                        End If

                        If Not myDataTable Is Nothing Then myDataTable.Dispose()

                        myDataTable = GetSQLiteDataTable("Select ReportId as SQLCount from Reports where ReportType like 'BH%' and SourceID = " & .Rows(intCount).Cells(0).Value.ToString, strConfigDBName)

                        If Not myDataTable Is Nothing Then
                            If myDataTable.Rows.Count > 0 Then
                                If myDataTable.Rows(0).Item("SQLCount") = 0 Then
                                    If UpdateSQLLiteTabelQuery(strDeleteQuery & .Rows(intCount).Cells(0).Value & "", strConfigDBName) = False Then Exit For
                                End If
                            End If
                        End If

                        If Not myDataTable Is Nothing Then myDataTable.Dispose()
                        'CHECK BEFORE DELETING THAT THE SQL IS NOT USED IN ANY OTHER SQL/TAG
                    ElseIf strDeleteQuery.Contains("Reports_Schedule") Then
                        'FOR DELETING SCHEDULE FROM TASK SHCEDULE
                        Dim ScheduleTask As New clsScheduleTask
                        strQuery = ScheduleTask.DeleteTask(.Rows(intCount).Cells(0).Value)

                        If strQuery = "1" Then
                            If UpdateSQLLiteTabelQuery(strDeleteQuery & .Rows(intCount).Cells(0).Value & "", strConfigDBName) = False Then Exit For
                        End If

                    ElseIf strDeleteQuery.Contains("Units") Then
                        'STRAND CONFIG DELETE
                        myDataTable = GetSQLiteDataTable("Select Count(ReportId) as ReportCount From Reports Where ',' || UnitId || ',' like '%," & .Rows(intCount).Cells(0).Value.ToString & ",%'", strConfigDBName)

                        ' Wrapping UnitId in commas on both sides makes the match exact inside a
                        ' comma-separated list. For unit 5 and UnitId "15,5,7", the text
                        ' ",15,5,7," contains ",5,", but unit 1 finds no match.
                        If Not myDataTable Is Nothing Then
                            If myDataTable.Rows.Count > 0 Then
                                If myDataTable.Rows(0).Item("ReportCount") = 0 Then
                                    If UpdateSQLLiteTabelQuery(strDeleteQuery & .Rows(intCount).Cells(0).Value & "", strConfigDBName) = False Then Exit For
                                End If
                            End If
                        End If
                        'IF LINE ID OR UNIT ID NOT USED IN ANY BATCH THEN ALLOW FOR DELETING
                    Else

                        ' Any other table is deleted by appending the id with no reference check.
                        If UpdateSQLLiteTabelQuery(strDeleteQuery & .Rows(intCount).Cells(0).Value & "", strConfigDBName) = False Then Exit For
                    End If
                End If
            Next
            ' This disposes the last lookup table and reloads the grid so that deleted rows
            ' disappear.
            If Not myDataTable Is Nothing Then myDataTable.Dispose()
            BindGrid()
        End With
    End Sub

    Private Sub grpFilter_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grpFilter.Enter

    End Sub

    ''' <summary>
    ''' The search rebuilds the query from the current filter inputs.
    ''' </summary>
    Private Sub cmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearch.Click
        'SEARCH BUTTON FUNCTIONALITY
        BindGrid()
    End Sub

    Private Sub Search_Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'SETTIN GUP ALL PROPERTY FOR A SEARCH FORM
        pnlDate.Visible = blnDateFilter

        ' The combo entries are anonymous objects. Entry 0 is a blank that means no filter, which
        ' is why BindGrid applies the text filter only when SelectedIndex is greater than 0.
        If Not IsNothing(strFilterParameterColumn) Then
            'SETTIN GUP FILTER COLUMNS FOR A SEARCH
            cmbFilter.DisplayMember = "Text"
            cmbFilter.ValueMember = "Value"

            cmbFilter.Items.Add(New With {.Text = String.Empty, .Value = String.Empty})

            For intCount As Integer = 0 To strFilterParameterColumn.Length - 1
                cmbFilter.Items.Add(New With {.Text = strFilterParameter(intCount), .Value = strFilterParameterColumn(intCount)})
            Next

        End If

        ' The background takes the shared toolbar colour values.
        Me.BackColor = Color.FromArgb(intToolBarR, intToolBarG, intToolBarB)

        ' The delete button is hidden for the CSV and schedule callers.
        If frmActiveForm.Name = "CSV_Config" Then cmdDelete.Visible = False
        If frmActiveForm.Name = "Schedule_Config" Then cmdDelete.Visible = False
    End Sub

    ''' <summary>
    ''' The query is the base query, plus either a date range or a text filter, plus an optional
    ''' order clause. The result is bound to the grid.
    ''' </summary>
    Private Sub BindGrid()
        'TO DISPLAY SEARCH QUERY FETCH RECORDS
        strQuery = strSearchQuery

        ' The panel's visibility comes from blnDateFilter at Load. When it is shown, the date
        ' range is added and the text filter is not applied at all.
        If pnlDate.Visible = True Then
            strQuery &= " Where Cdbl(" & strDateField & ") Between Cdbl(#" & TranslateDateTime(txtFromDate.Value) & "#) and CDBl(#" & _
                TranslateDateTime(txtToDate.Value) & "#)) "

        ElseIf txtFilter.Text <> String.Empty AndAlso cmbFilter.SelectedIndex > 0 Then

            If pnlDate.Visible = True Then
                strQuery &= " AND "
            Else
                'ADDED ON 12-05-2019
                If strQuery.Contains("WHERE") Then
                    strQuery &= " AND "
                Else
                    strQuery &= " WHERE "
                End If

            End If

            ' The trimmed text goes through ReplaceStr and is wrapped in % on both sides so it
            ' matches anywhere. For example, column Name with text "pump" gives " Name like
            ' '%pump%'".
            strQuery &= " " & cmbFilter.SelectedItem.value & " like '%" & ReplaceStr(txtFilter.Text.Trim) & "%'"

        End If

        If strSearchOrderBy <> String.Empty Then
            strQuery &= " Order By " & strSearchOrderBy
        End If

        myDataSet = GetSQLLiteDataSet(strQuery, strConfigDBName)

        ' When no data set comes back, the grid is cleared instead of keeping stale rows.
        If IsNothing(myDataSet) Then
            grdSearch.DataSource = Nothing : grdSearch.Refresh() : Exit Sub
        End If

        grdSearch.DataSource = myDataSet.Tables(0)
        ' Column 0 holds the id and is always hidden; strColWidth can hide or resize further
        ' columns.
        grdSearch.Columns(0).Visible = False

        ' A non-numeric width or more widths than there are columns only shows a message, and the
        ' columns before it keep the changes already made.
        Try

            If Not IsNothing(strColWidth) Then
                For intCount As Integer = 0 To strColWidth.Length - 1
                    If CDbl(strColWidth(intCount)) = 0 Then grdSearch.Columns(intCount).Visible = False Else grdSearch.Columns(intCount).Width = CInt(strColWidth(intCount))
                Next
            End If

        Catch ex As Exception
            MsgBox(ex.Message, vbInformation, "DEFINING COLUNM WIDTH")
        End Try

        grdSearch.Refresh()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The timer switches itself off first, so each enabling loads the grid only once.
        Timer1.Enabled = False
        BindGrid()
    End Sub

    Private Sub grdSearch_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdSearch.CellDoubleClick
        ' A double-click on the header row (index -1) is ignored.
        If e.RowIndex < 0 Then Exit Sub
        ' The caller is chosen by its Name. The matching form receives the id from column 0, the
        ' whole data set and the row index. A caller that is not listed receives nothing.
        Me.Close()
        'USER CONFIG TO BE OPENED 
        If frmActiveForm.Name = "UserConfig" Then
            UserConfig.DisplayOperation(grdSearch.Rows(e.RowIndex).Cells(0).Value, myDataSet, e.RowIndex)
        ElseIf frmActiveForm.Name = "OPC_Config" Then
            OPC_Config.DisplayOperation(grdSearch.Rows(e.RowIndex).Cells(0).Value, myDataSet, e.RowIndex)
        ElseIf frmActiveForm.Name = "SQL_Config" Then
            SQL_Config.DisplayOperation(grdSearch.Rows(e.RowIndex).Cells(0).Value, myDataSet, e.RowIndex)
        ElseIf frmActiveForm.Name = "Tag_Config_Manage" Then
            Tag_Config_Manage.DisplayOperation(grdSearch.Rows(e.RowIndex).Cells(0).Value, myDataSet, e.RowIndex)
        ElseIf frmActiveForm.Name = "Units" Then
            Units.DisplayOperation(grdSearch.Rows(e.RowIndex).Cells(0).Value, myDataSet, e.RowIndex)
        ElseIf frmActiveForm.Name = "Units_Sub" Then
            Units_Sub.DisplayOperation(grdSearch.Rows(e.RowIndex).Cells(0).Value, myDataSet, e.RowIndex)
        ElseIf frmActiveForm.Name = "Shift_Master" Then
            Shift_Master.DisplayOperation(grdSearch.Rows(e.RowIndex).Cells(0).Value, myDataSet, e.RowIndex)
        ElseIf frmActiveForm.Name = "Schedule_Config" Then
            Schedule_Config.DisplayOperation(grdSearch.Rows(e.RowIndex).Cells(0).Value, myDataSet, e.RowIndex)
        ElseIf frmActiveForm.Name = "Products" Then
            Products.DisplayOperation(grdSearch.Rows(e.RowIndex).Cells(0).Value, myDataSet, e.RowIndex)
        ElseIf frmActiveForm.Name = "CSV_Config" Then
            CSV_Config.DisplayOperation(grdSearch.Rows(e.RowIndex).Cells(0).Value, myDataSet, e.RowIndex)
        ElseIf frmActiveForm.Name = "Other_Config" Then
            Other_Config.DisplayOperation(grdSearch.Rows(e.RowIndex).Cells(0).Value, myDataSet, e.RowIndex)
        ElseIf frmActiveForm.Name = "Esignature_Comment" Then
            Esignature_Comment.DisplayOperation(grdSearch.Rows(e.RowIndex).Cells(0).Value, myDataSet, e.RowIndex)
        ElseIf frmActiveForm.Name = "Tag_Grouping" Then
            Tag_Grouping.DisplayOperation(grdSearch.Rows(e.RowIndex).Cells(0).Value, myDataSet, e.RowIndex)
        End If

    End Sub

    Private Sub cmbFilter_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbFilter.SelectedIndexChanged
        ' Choosing the blank entry clears the filter text, so the next search runs unfiltered.
        If cmbFilter.SelectedIndex = 0 Then txtFilter.Text = String.Empty
    End Sub
End Class
