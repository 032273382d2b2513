' Copies every table row of one report section into another report, then walks down through its
' cells, cell controls, control tags and tag graphs. Each copied child row is re-parented to the
' id returned by the insert one level above. Insert statements are built once per table from the
' SQLite schema and cached in fields. Values are then rebuilt per row by GetValueClause. Queries
' are sent through modSQLite against strConfigDBName.
Imports AldeBex_Class

Public Class CopySection
    Dim strQuery As String
    Dim strValueQuery As String
    ''' <summary>
    ''' Cached "INSERT INTO table (cols)" prefixes, one per level. Each is filled on first use and
    ''' reused for later rows and for later calls on the same instance.
    ''' </summary>
    Dim strReportTables_InsertQuery As String
    Dim strReportTables_Cell_InsertQuery As String
    Dim strReportTables_Controls_InsertQuery As String
    Dim strReportTables_Controls_Tags_InsertQuery As String
    Dim strReportTables_Controls_Graph_InsertQuery As String
    ''' <summary>
    ''' Ids returned by the latest insert at each level. The next level down uses them as its new
    ''' parent ids.
    ''' </summary>
    Dim intTableId As Integer
    Dim intCellId As Integer
    Dim intControlId As Integer
    Dim intControlTagId As Integer
    Dim intControlGraphId As Integer

    Dim dtReport_Tables As DataTable
    Dim dtReport_Cell As DataTable
    Dim dtReport_Control As DataTable
    Dim dtReport_Control_Tags As DataTable
    Dim dtReport_ControlGraph As DataTable
    Dim MyDataTable As DataTable

    ''' <summary>
    ''' Copies depth-first. Each table is inserted, then its cells, and for each cell its controls,
    ''' and so on before moving to the next table. A level is only descended into when its insert
    ''' returned an id above zero. Returns True when no exception occurred. Any exception returns
    ''' False, and rows inserted before the failure stay in the database.
    ''' </summary>
    Public Function CopySection(ByVal lngOldReportId As Long, ByVal lngNewReportId As Long, ByVal strReportSection As String) As Boolean
        Try
            ' Single quotes in the section name are doubled so the value stays inside its SQL
            ' literal.
            strQuery = "SELECT * FROM Reports_Tables WHERE ReportSection='" & Replace(strReportSection, "'", "''") & "' AND ReportId=" & lngOldReportId & ""

            dtReport_Tables = modSQLite.GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
            For i As Integer = 0 To dtReport_Tables.Rows.Count - 1
                'Insert Report table
                If strReportTables_InsertQuery Is Nothing Then strReportTables_InsertQuery = GetInsertQuery("Reports_Tables")

                ' GetInsertQuery overwrites strQuery, so the cached prefix is built before
                ' strQuery is assigned here. The VALUES clause follows on the next line of the
                ' statement.
                strQuery = strReportTables_InsertQuery & System.Environment.NewLine & GetValueClause(strReportTables_InsertQuery, dtReport_Tables.Rows(i), lngNewReportId)
                ' The returned id links the copied cells to this new table. The child query below
                ' still selects by the old TableId.
                intTableId = modSQLite.InsertSQLLiteRecordQuery(strQuery, strConfigDBName, True)

                If intTableId > 0 Then
                    'Loop to get Cells
                    strQuery = "SELECT * FROM Reports_Tables_Cells WHERE TableId='" & dtReport_Tables.Rows(i)("TableId") & "' AND ReportId=" & lngOldReportId & ""
                    dtReport_Cell = modSQLite.GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)

                    For x As Integer = 0 To dtReport_Cell.Rows.Count - 1
                        'Insert Cell
                        If strReportTables_Cell_InsertQuery Is Nothing Then strReportTables_Cell_InsertQuery = GetInsertQuery("Reports_Tables_Cells")

                        ' The new table id is passed as the parent value. Columns whose names
                        ' contain TableId, CellId or ControlId receive it.
                        strQuery = strReportTables_Cell_InsertQuery & System.Environment.NewLine & GetValueClause(strReportTables_Cell_InsertQuery, dtReport_Cell.Rows(x), lngNewReportId, intTableId)
                        intCellId = modSQLite.InsertSQLLiteRecordQuery(strQuery, strConfigDBName, True)

                        If intCellId > 0 Then
                            'LOOP TO first get Controls

                            strQuery = "SELECT * FROM Reports_Tables_Cells_Controls WHERE CellId='" & dtReport_Cell.Rows(x)("CellId") & "' AND ReportId=" & lngOldReportId & ""
                            dtReport_Control = modSQLite.GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)

                            For t As Integer = 0 To dtReport_Control.Rows.Count - 1
                                'Insert Controls
                                If strReportTables_Controls_InsertQuery Is Nothing Then strReportTables_Controls_InsertQuery = GetInsertQuery("Reports_Tables_Cells_Controls")

                                ' Controls are re-parented to the new cell id.
                                strQuery = strReportTables_Controls_InsertQuery & System.Environment.NewLine & GetValueClause(strReportTables_Controls_InsertQuery, dtReport_Control.Rows(t), lngNewReportId, intCellId)
                                intControlId = modSQLite.InsertSQLLiteRecordQuery(strQuery, strConfigDBName, True)

                                If intControlId > 0 Then
                                    'LOOP TO get Control Tags
                                    strQuery = "SELECT * FROM Reports_Tables_Cells_Controls_Tags WHERE ControlId='" & dtReport_Control.Rows(t)("ControlId") & "' AND ReportId=" & lngOldReportId & ""
                                    dtReport_Control_Tags = modSQLite.GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)

                                    For y As Integer = 0 To dtReport_Control_Tags.Rows.Count - 1
                                        'Insert Control Tags
                                        If strReportTables_Controls_Tags_InsertQuery Is Nothing Then strReportTables_Controls_Tags_InsertQuery = GetInsertQuery("Reports_Tables_Cells_Controls_Tags")

                                        ' Tags are re-parented to the new control id.
                                        strQuery = strReportTables_Controls_Tags_InsertQuery & System.Environment.NewLine & GetValueClause(strReportTables_Controls_Tags_InsertQuery, dtReport_Control_Tags.Rows(y), lngNewReportId, intControlId)
                                        intControlTagId = modSQLite.InsertSQLLiteRecordQuery(strQuery, strConfigDBName, True)

                                        If intControlTagId > 0 Then
                                            'LOOP TO get Graphs
                                            strQuery = "SELECT * FROM Reports_Tables_Cells_Controls_Tags_Graph WHERE ControlTagId='" & dtReport_Control_Tags.Rows(y)("ControlTagId") & "' AND ReportId=" & lngOldReportId & ""
                                            dtReport_ControlGraph = modSQLite.GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)

                                            For z As Integer = 0 To dtReport_ControlGraph.Rows.Count - 1
                                                'Insert Graphs
                                                If strReportTables_Controls_Graph_InsertQuery Is Nothing Then strReportTables_Controls_Graph_InsertQuery = GetInsertQuery("Reports_Tables_Cells_Controls_Tags_Graph")

                                                ' Graph rows get two new ids: the control id as the
                                                ' parent value and the tag id for columns containing
                                                ' ControlTagId.
                                                strQuery = strReportTables_Controls_Graph_InsertQuery & System.Environment.NewLine & GetValueClause(strReportTables_Controls_Graph_InsertQuery, dtReport_ControlGraph.Rows(z), lngNewReportId, intControlId, intControlTagId)
                                                intControlGraphId = modSQLite.InsertSQLLiteRecordQuery(strQuery, strConfigDBName, True)
                                            Next
                                        End If
                                    Next
                                End If
                            Next
                        End If
                    Next
                End If
            Next

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function


    Private Function GetInsertQuery(ByVal TableName As String) As String
        strQuery = "PRAGMA table_info(" & TableName & ");"

        MyDataTable = modSQLite.GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
        If MyDataTable.Rows.Count > 0 Then
            strQuery = "INSERT INTO " & TableName & " ("
            ' Starts at 1, so the first declared column is left out and no value is supplied for
            ' it.
            For i As Integer = 1 To MyDataTable.Rows.Count - 1
                strQuery = strQuery & MyDataTable.Rows(i).Item("name").ToString & ","
            Next

            ' Removes the comma left after the last column name before closing the list.
            strQuery = strQuery.TrimEnd(New Char() {","c})
            strQuery = strQuery & ")"
        End If

        If MyDataTable IsNot Nothing Then MyDataTable.Dispose()

        Return strQuery
    End Function

    ''' <summary>
    ''' Turns the column list of an insert prefix back into names and emits one value per name in
    ''' the same order. Example: "INSERT INTO C (ReportId,TableId,Caption)" with new report 7,
    ''' parent 12 and Caption A'b gives "VALUES (7,12,'A''b')".
    ''' </summary>
    Private Function GetValueClause(ByVal strColumns As String, ByVal drValueRow As DataRow, ByVal lngNewReportId As Long, Optional ByVal lngParentFieldId As Long = 0, Optional lngValue2 As Long = 0) As String
        ' Dropping the closing parenthesis and splitting on "(" leaves the comma-separated names
        ' as the second piece.
        strColumns = strColumns.TrimEnd(New Char() {")"c})
        Dim strSplit_Values As String() = strColumns.Split("(")
        strSplit_Values = strSplit_Values(1).Split(",")

        If strSplit_Values.Length > 0 Then
            strValueQuery = "VALUES ("

            For i As Integer = 0 To strSplit_Values.Length - 1
                ' Matching uses Contains and is checked in this order. So any column name holding
                ' ReportId takes the new report id before the other tests run.
                If strSplit_Values(i).Contains("ReportId") = True Then
                    strValueQuery = strValueQuery & lngNewReportId & ","
                ElseIf strSplit_Values(i).Contains("TableId") = True Or strSplit_Values(i).Contains("CellId") = True Or strSplit_Values(i).Contains("ControlId") = True Then
                    strValueQuery = strValueQuery & lngParentFieldId & ","
                ElseIf strSplit_Values(i).Contains("ControlTagId") = True Then
                    strValueQuery = strValueQuery & lngValue2 & ","
                ElseIf IsDBNull(drValueRow(strSplit_Values(i).ToString)) Then
                    strValueQuery = strValueQuery & "NULL,"
                Else
                    ' Every other value is written as a quoted text literal with its single quotes
                    ' doubled, whatever its column type.
                    strValueQuery = strValueQuery & "'" & ("" & drValueRow(strSplit_Values(i).ToString)).Replace("'", "''") & "',"
                End If
            Next

            strValueQuery = strValueQuery.TrimEnd(New Char() {","c})
            strValueQuery = strValueQuery & ")"
        End If

        Return strValueQuery
    End Function
End Class
