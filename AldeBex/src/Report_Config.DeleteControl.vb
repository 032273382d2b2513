' Deletes report layout pieces from both the form and the SQLite configuration database: a whole
' table, a row or column of a table's cells, or one control inside a cell. The click handler picks
' a path from markers in the sender's name. It gathers the affected cell and control ids with
' lookup queries, then deletes child rows before parents (graph tags, tags, controls, cells,
' table) in one semicolon-joined batch. Helpers map the selected tbReport tab to its flow panel
' and find a table panel by its "tbl_" name. Form-level variables such as strQuery, MyDataTable
' and strTempString are shared, so each step overwrites what the previous one left.
Imports AldeBex_Class.modSQLite
Partial Public Class Report_Config
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Reads sender.Name and sender.Text late-bound. The three name checks ("tbl", "flp", "del_")
    ''' are independent Ifs, so a name holding more than one marker runs every matching branch
    ''' before the final redisplay.
    ''' </summary>
    Private Sub mnuDeleteControl_Click(sender As Object, e As EventArgs)
        ' Answering No returns before anything on screen or in the database is touched.
        If MsgBox("ARE YOU SURE YOU WANT TO DELETE CONTROL", vbYesNo, strApplicationName) = vbNo Then Exit Sub
        Dim cntrlPanel As TableLayoutPanel = Nothing
        Dim flpPanel As FlowLayoutPanel = Nothing
        Dim lblLabel As Label = Nothing
        Dim strTagId As String = String.Empty
        Dim intCells As Integer = 0
        Dim lngTableId As Long = 0

        ' For a table the name is "tbl_" plus the TableId; stripping the prefix leaves the id,
        ' which is implicitly converted to Long for the lookup helpers.
        If sender.name.ToString.Contains("tbl") Then
            cntrlPanel = GetTableFromId(sender.name.ToString.Replace("tbl_", String.Empty))
            If cntrlPanel Is Nothing Then
                MsgBox("UNABLE TO FETCH TABLE INFORMAITON", MsgBoxStyle.Information)
                Exit Sub
            End If
            ' The deletion batch is built before the panel leaves the form. GetTableDeletionQuery
            ' overwrites MyDataTable and strTempString.
            strQuery = GetTableDeletionQuery(sender.Name.ToString.Replace("tbl_", String.Empty))
            flpPanel = GetFlowPanel()
            ' The panel is removed from the flow panel before the database batch runs. If the
            ' removal throws, the database update is skipped and the exception is dropped without
            ' a message.
            Try
                flpPanel.Controls.Remove(cntrlPanel)
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True)
            Catch ex As Exception

            End Try
        End If
        '-----------------------------    NOW FOR CONTROL ON TABLE    -------------------------
        If sender.name.ToString.Contains("flp") Then
            ' The "flp_", "R_" and "C_" markers are stripped from the name and what remains is
            ' used as the CellId. The join adds the owning table's TableType to the cell row.
            strQuery = "Select RTC.*,RT.TableType FROM Reports_Tables_Cells RTC 
            INNER JOIN Reports_Tables RT ON RT.TableId=RTC.TableId
            WHERE CellId=" & sender.name.ToString.Replace("flp_", String.Empty).Replace("R_", String.Empty).Replace("C_", String.Empty)
            MyDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
            ' A failed lookup or an unknown cell ends the handler silently, with no redisplay.
            If MyDataTable Is Nothing Then Exit Sub
            If MyDataTable.Rows.Count = 0 Then Exit Sub
            cntrlPanel = GetTableFromId(MyDataTable.Rows(0)("TableId"))
            ' The table id is kept in a local because MyDataTable is replaced by later queries in
            ' both branches.
            lngTableId = MyDataTable.Rows(0)("TableId")
            If sender.Text = "Delete Row" Then 'Delete Single row iin case its sPTE OR DAT
                strQuery = "SELECT CellId FROM Reports_Tables_Cells WHERE TableId=" & MyDataTable.Rows(0)("TableId")
                ' The table type is copied out before MyDataTable is overwritten, because the
                ' renumbering step further down checks strTempString1.
                strTempString1 = MyDataTable.Rows(0)("TableType")

                strTableType = MyDataTable.Rows(0)("TableType")
                ' SPT and DAT tables treat rows as pairs, and only an even RowNo is accepted as
                ' the start of a pair. For RowNo 4, rows 4 and 5 are deleted; RowNo 3 is rejected
                ' with a message.
                If MyDataTable.Rows(0)("TableType") = "SPT" Or MyDataTable.Rows(0)("TableType") = "DAT" Then
                    If MyDataTable.Rows(0)("RowNo") Mod 2 <> 0 Then
                        MsgBox("PLEASE SELECT CORRECT ROW", MsgBoxStyle.Information)
                        Exit Sub
                    End If
                    strQuery = strQuery & " And (RowNo=" & MyDataTable.Rows(0)("RowNo") & " or RowNo=" & MyDataTable.Rows(0)("RowNo") + 1 & ")"
                Else
                    ' Every other table type deletes only the chosen row.
                    strQuery = strQuery & " And RowNo=" & MyDataTable.Rows(0)("RowNo")
                End If
                ' The deleted row number is kept as text so the later UPDATE can shift the rows
                ' below it.
                strTempString = MyDataTable.Rows(0)("RowNo")
                MyDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
                strCellIds = String.Empty
                ' Joins the cell ids into a comma list; cells 7, 8 and 9 give "7,8,9" for the IN
                ' clauses that follow.
                For intRow As Integer = 0 To MyDataTable.Rows.Count - 1
                    If strCellIds <> String.Empty Then strCellIds = strCellIds & ","
                    strCellIds = strCellIds & MyDataTable.Rows(intRow)("CellId")
                Next
                If MyDataTable IsNot Nothing Then MyDataTable.Dispose()

                strQuery = "SELECT ControlId FROM Reports_Tables_Cells_Controls WHERE CellId In ( " & strCellIds & ")"
                MyDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
                strControlIds = String.Empty
                For intRow As Integer = 0 To MyDataTable.Rows.Count - 1
                    If strControlIds <> String.Empty Then strControlIds = strControlIds & ","
                    strControlIds = strControlIds & MyDataTable.Rows(intRow)("ControlId")
                Next
                If MyDataTable IsNot Nothing Then MyDataTable.Dispose()
                ' Deletes run child-first: graph tags and tags of each control, then the controls,
                ' then the cells themselves.
                strQuery = "DELETE FROM Reports_Tables_Cells_Controls_Tags_Graph WHERE ControlId in (" & strControlIds & ")"
                strQuery = strQuery & ";DELETE FROM Reports_Tables_Cells_Controls_Tags WHERE ControlId in (" & strControlIds & ")"
                strQuery = strQuery & ";DELETE FROM Reports_Tables_Cells_Controls WHERE ControlId in (" & strControlIds & ")"
                strQuery = strQuery & ";DELETE FROM Reports_Tables_Cells WHERE CellId In ( " & strCellIds & ")"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True)

                ' Closes the gap left by the deleted rows. For an SPT table of 8 rows losing rows
                ' 4 and 5, TableRows becomes 6 and rows 6 and 7 are renumbered 4 and 5. Other
                ' types shift by one.
                If strTempString1 = "SPT" Or strTempString1 = "DAT" Then
                    strQuery = "UPDATE Reports_Tables SET TableRows= TableRows - 2 WHERE TableId=" & lngTableId
                    strQuery = strQuery & ";Update Reports_Tables_Cells Set RowNo=RowNo-2 Where RowNo >" & strTempString & " AND TableId=" & lngTableId
                Else
                    strQuery = "UPDATE Reports_Tables SET TableRows= TableRows - 1 WHERE TableId=" & lngTableId
                    strQuery = strQuery & ";Update Reports_Tables_Cells Set RowNo=RowNo-1 Where RowNo >" & strTempString & " AND TableId=" & lngTableId
                End If
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True)
                ' If the table has no cells left after the delete, its Reports_Tables record is
                ' removed too.
                strQuery = "SELECT CellId FROM Reports_Tables_Cells WHERE TableId=" & lngTableId
                MyDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
                If MyDataTable.Rows.Count = 0 Then
                    strQuery = "DELETE FROM Reports_Tables WHERE TableId=" & lngTableId
                    UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True)
                End If
                If MyDataTable IsNot Nothing Then MyDataTable.Dispose()
            ElseIf sender.Text = "Delete Column" Then
                ' Selects every cell of the chosen column. For SPT tables the next block narrows
                ' this to the chosen pair of rows.
                strQuery = "SELECT CellId FROM Reports_Tables_Cells WHERE TableId=" & MyDataTable.Rows(0)("TableId") & " And ColumnNo=" & MyDataTable.Rows(0)("ColumnNo")
                ' Only SPT (not DAT) limits a column delete to a row pair. As with rows, an odd
                ' RowNo is rejected, and the pair's first row is kept in strTempString1.
                If MyDataTable.Rows(0)("TableType") = "SPT" Then
                    If MyDataTable.Rows(0)("RowNo") Mod 2 <> 0 Then
                        MsgBox("PLEASE SELECT CORRECT COLUMN", MsgBoxStyle.Information)
                        Exit Sub
                    End If
                    strQuery = strQuery & " And (RowNo=" & MyDataTable.Rows(0)("RowNo") & " or RowNo=" & MyDataTable.Rows(0)("RowNo") + 1 & ")"
                    strTempString1 = MyDataTable.Rows(0)("RowNo")
                Else
                    ' An empty strTempString1 marks a full-column delete for the renumbering step
                    ' below.
                    strTempString1 = String.Empty
                End If
                ' The deleted column number is kept as text for the shift that follows.
                strTempString = MyDataTable.Rows(0)("ColumnNo")
                MyDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
                strCellIds = String.Empty
                For intRow As Integer = 0 To MyDataTable.Rows.Count - 1
                    If strCellIds <> String.Empty Then strCellIds = strCellIds & ","
                    strCellIds = strCellIds & MyDataTable.Rows(intRow)("CellId")
                Next
                If MyDataTable IsNot Nothing Then MyDataTable.Dispose()

                strQuery = "SELECT ControlId FROM Reports_Tables_Cells_Controls WHERE CellId In ( " & strCellIds & ")"
                MyDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
                strControlIds = String.Empty
                For intRow As Integer = 0 To MyDataTable.Rows.Count - 1
                    If strControlIds <> String.Empty Then strControlIds = strControlIds & ","
                    strControlIds = strControlIds & MyDataTable.Rows(intRow)("ControlId")
                Next
                If MyDataTable IsNot Nothing Then MyDataTable.Dispose()
                strQuery = "DELETE FROM Reports_Tables_Cells_Controls_Tags_Graph WHERE ControlId in (" & strControlIds & ")"
                strQuery = strQuery & ";DELETE FROM Reports_Tables_Cells_Controls_Tags WHERE ControlId in (" & strControlIds & ")"
                strQuery = strQuery & ";DELETE FROM Reports_Tables_Cells_Controls WHERE ControlId in (" & strControlIds & ")"
                strQuery = strQuery & ";DELETE FROM Reports_Tables_Cells WHERE CellId In ( " & strCellIds & ")"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True)

                ' A full-column delete lowers TableCols and shifts later columns left; removing
                ' column 2 of 5 leaves 4 columns, with columns 3 to 5 renumbered 2 to 4.
                If strTempString1 = String.Empty Then
                    strQuery = ";UPDATE Reports_Tables SET TableCols=TableCols-1 WHERE TableId=" & lngTableId
                    strQuery = strQuery & ";Update Reports_Tables_Cells Set ColumnNo=ColumnNo-1 Where ColumnNo >" & strTempString & " AND TableId=" & lngTableId
                Else
                    ' For an SPT pair, only cells in that pair shift left, and TableCols is left
                    ' unchanged. Val turns the stored row text back into a number, so row "4" also
                    ' covers row 5.
                    strQuery = "Update Reports_Tables_Cells Set ColumnNo=ColumnNo-1 Where ColumnNo >" & strTempString & " AND (RowNo=" & strTempString1 & " or RowNo=" & Val(strTempString1) + 1 & ")" & " AND TableId=" & lngTableId
                End If
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True)
            End If
        End If
        '------------------------------------   CELL CONTROL

        If sender.name.ToString.Contains("del_") Then
            ' For a single control the name is "del_" plus the ControlId.
            strTagId = sender.Name.ToString.Replace("del_", String.Empty)
            ' The join finds the cell that holds the control, so that cell's row can be deleted
            ' along with the control.
            strQuery = "Select TableId,RCC.CellId,ControlId From Reports_Tables_Cells_Controls RCC INNER JOIN Reports_Tables_Cells RTC
                    ON RCC.CellId = RTC.CellId WHERE ControlId=" & strTagId
            MyDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
            If MyDataTable Is Nothing Then
                MsgBox("UNABLE TO FETCH CONTROL INFORMAITON", MsgBoxStyle.Information)
                Exit Sub
            End If
            ' The batch removes the control's graph tags, its tags, the control row and the cell
            ' row that contained it.
            strQuery = "DELETE FROM Reports_Tables_Cells_Controls_Tags_Graph WHERE ControlId=" & strTagId

            strQuery = strQuery & ";DELETE FROM Reports_Tables_Cells_Controls_Tags WHERE ControlId=" & strTagId
            strQuery = strQuery & ";DELETE FROM Reports_Tables_Cells_Controls WHERE ControlId=" & strTagId
            strQuery = strQuery & ";DELETE FROM Reports_Tables_Cells WHERE CellId=" & MyDataTable.Rows(0)("CellId")
            ' When tblLayout is not set, neither the screen nor the database is changed.
            If Not tblLayout Is Nothing Then
                Try
                    ' Controls.Find searches all nested children. Indexing (0) throws when no
                    ' match exists; the Catch shows the message, and the database batch after it
                    ' does not run.
                    flpPanel = tblLayout.Controls.Find("flp_" & MyDataTable.Rows(0)("CellId"), True)(0)
                    lblLabel = flpPanel.Controls.Find("lbl_" & strTagId, True)(0)

                    flpPanel.Controls.Remove(lblLabel)
                    UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True)
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Information)
                End Try
            End If

        End If
        ' Rebuilds the selected tab's display whenever the handler reaches this point.
        DisplayOperation(tbReport.SelectedIndex)
    End Sub
    ''' <summary>
    ''' Builds, without executing, the batch that deletes a table with all its cells, controls and
    ''' tags. LEFT OUTER JOINs keep a row for a table with no cells or for cells with no controls.
    ''' It returns an empty string when the lookup returns nothing or no rows.
    ''' </summary>
    Private Function GetTableDeletionQuery(lngTableId As Long) As String
        GetTableDeletionQuery = String.Empty
        strQuery = " Select RT.TableId,RTC.CellId,RTCC.ControlId From Reports_Tables RT LEFT OUTER JOIN Reports_Tables_Cells RTC On RT.TableId=RTC.TableId LEFT OUTER JOIN Reports_Tables_Cells_Controls RTCC On RTCC.CellId=RTC.CellId WHERE RT.TableId=" & lngTableId
        MyDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
        If MyDataTable Is Nothing Then
            Exit Function
        End If
        If MyDataTable.Rows.Count = 0 Then
            Exit Function
        End If
        strQuery = String.Empty
        Try
            ' ToTable(True, ...) keeps only distinct ControlId values, so a control appearing on
            ' several joined rows is listed once.
            MyTempDataTable = MyDataTable.DefaultView.ToTable(True, "ControlId")
            strTempString = String.Empty
            For index1 = 0 To MyTempDataTable.Rows.Count - 1
                If strTempString <> String.Empty Then strTempString = strTempString & ","
                ' Ids are quoted as text. For controls 50 and 51, the list becomes "'50','51'".
                strTempString = strTempString & "'" & MyTempDataTable.Rows(index1)("ControlId") & "'"
            Next

            ' Each Try builds its own part of the batch; if one part fails, only that part is left
            ' out.
            strQuery = " DELETE FROM Reports_Tables_Cells_Controls_Tags_Graph WHERE ControlId in (" & strTempString & ")"
            strQuery = strQuery & ";DELETE FROM Reports_Tables_Cells_Controls_Tags WHERE ControlId in (" & strTempString & ")"
            strQuery = strQuery & ";DELETE FROM Reports_Tables_Cells_Controls WHERE ControlId in (" & strTempString & ")"
        Catch ex As Exception

        End Try
        Try
            ' Same distinct step for cell ids; cells 10 and 11 give "'10','11'" for the cell
            ' delete.
            MyTempDataTable = MyDataTable.DefaultView.ToTable(True, "CellId")
            strTempString = String.Empty
            For index1 = 0 To MyTempDataTable.Rows.Count - 1
                If strTempString <> String.Empty Then strTempString = strTempString & ","
                strTempString = strTempString & "'" & MyTempDataTable.Rows(index1)("CellId") & "'"
            Next

            strQuery = strQuery & ";DELETE FROM Reports_Tables_Cells WHERE CellId in (" & strTempString & ")"
        Catch ex As Exception

        End Try

        ' The table record delete is appended last, after the cell and control deletes, whether or
        ' not the earlier parts were built.
        strQuery = strQuery & ";DELETE FROM Reports_Tables WHERE TableId=" & lngTableId.ToString
        GetTableDeletionQuery = strQuery

    End Function
    ''' <summary>
    ''' Finds a table panel named "tbl_" plus the id on the selected tab. Web report applications
    ''' have three tabs (RH, DS, RF at indexes 0 to 2); others have seven (PH, PHL, PHR, RH, DS, RF,
    ''' PF at 0 to 6). A failed Find throws at (0), which is caught, and the function returns
    ''' Nothing.
    ''' </summary>
    Private Function GetTableFromId(lngTableId As Long) As TableLayoutPanel
        GetTableFromId = Nothing
        Try
            If intApplicationType = modDeclaration.enmApplicationType.Web_Report_Applicaiton Then
                If tbReport.SelectedIndex = 0 Then
                    GetTableFromId = flpRH.Controls.Find("tbl_" & lngTableId, True)(0)
                End If
                If tbReport.SelectedIndex = 1 Then
                    GetTableFromId = flpDS.Controls.Find("tbl_" & lngTableId, True)(0)
                End If
                If tbReport.SelectedIndex = 2 Then
                    GetTableFromId = flpRF.Controls.Find("tbl_" & lngTableId, True)(0)
                End If
            Else
                If tbReport.SelectedIndex = 0 Then
                    GetTableFromId = flpPH.Controls.Find("tbl_" & lngTableId, True)(0)
                End If
                If tbReport.SelectedIndex = 1 Then
                    GetTableFromId = flpPHL.Controls.Find("tbl_" & lngTableId, True)(0)
                End If
                If tbReport.SelectedIndex = 2 Then
                    GetTableFromId = flpPHR.Controls.Find("tbl_" & lngTableId, True)(0)
                End If
                If tbReport.SelectedIndex = 3 Then
                    GetTableFromId = flpRH.Controls.Find("tbl_" & lngTableId, True)(0)
                End If
                If tbReport.SelectedIndex = 4 Then
                    GetTableFromId = flpDS.Controls.Find("tbl_" & lngTableId, True)(0)
                End If
                If tbReport.SelectedIndex = 5 Then
                    GetTableFromId = flpRF.Controls.Find("tbl_" & lngTableId, True)(0)
                End If
                If tbReport.SelectedIndex = 6 Then
                    GetTableFromId = flpPF.Controls.Find("tbl_" & lngTableId, True)(0)
                End If
            End If
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Maps tab indexes 0 to 6 to the seven flow panels. Unlike GetTableFromId, this does not check
    ''' intApplicationType. Any other index returns Nothing.
    ''' </summary>
    Private Function GetFlowPanel() As FlowLayoutPanel
        GetFlowPanel = Nothing
        Try
            If tbReport.SelectedIndex = 0 Then
                GetFlowPanel = flpPH
            End If
            If tbReport.SelectedIndex = 1 Then
                GetFlowPanel = flpPHL
            End If
            If tbReport.SelectedIndex = 2 Then
                GetFlowPanel = flpPHR
            End If
            If tbReport.SelectedIndex = 3 Then
                GetFlowPanel = flpRH
            End If
            If tbReport.SelectedIndex = 4 Then
                GetFlowPanel = flpDS
            End If
            If tbReport.SelectedIndex = 5 Then
                GetFlowPanel = flpRF
            End If
            If tbReport.SelectedIndex = 6 Then
                GetFlowPanel = flpPF
            End If
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Removes a grid row in place. It clears the row's controls, moves every control below it up
    ''' by one, and drops the last row style. With 4 rows and Rowindex 1, rows 2 and 3 become 1 and
    ''' 2 and RowCount becomes 3. An index at or past RowCount does nothing.
    ''' </summary>
    Public Sub RemoveRow(panel As TableLayoutPanel, Rowindex As Integer)
        If Rowindex < panel.RowCount Then
            'First remove all the control from the panel 
            For columnIndex As Integer = 0 To panel.ColumnCount - 1
                Dim ctr As Control = panel.GetControlFromPosition(columnIndex, Rowindex)
                panel.Controls.Remove(ctr)
            Next
            'Shift the control of down row by 1
            For row As Integer = Rowindex + 1 To panel.RowCount - 1
                ' The rows are walked top to bottom, so each control moves into a slot that has
                ' already been emptied.
                For column As Integer = 0 To panel.ColumnCount - 1
                    Dim ctrl As Control = panel.GetControlFromPosition(column, row)
                    If ctrl IsNot Nothing Then
                        panel.SetRow(ctrl, row - 1)
                    End If
                Next
            Next
            ' Expects RowStyles to have an entry at index RowCount-1, one per row.
            panel.RowStyles.RemoveAt(panel.RowCount - 1)
            panel.RowCount -= 1
        End If
    End Sub

End Class
