' Moves one row or column of a report table to another position by renumbering cells in
' Reports_Tables_Cells. PopulatePosition reads the current row or column count from the table's
' TableLayoutPanel and fills both position lists with 1 to that count. cmdUpdate_Click then
' rewrites the positions in the database and redraws the report. The caller must set strTableIds,
' MoveColumnRowNo, lngRecordId and intActiveIndex before calling PopulatePosition.
Imports AldeBex_Class
Public Class ucMoveRowCol
    Public lngRecordId As Long
    Public strTableIds As String
    Public intActiveIndex As Integer
    Public MoveColumnRowNo As String
    Public intRowsColCount As Integer

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Visible = False
    End Sub

    Private Sub cmdUpdate_Click(sender As Object, e As EventArgs) Handles cmdUpdate.Click

        If cmbCurrentPosition.SelectedIndex < 0 Then
            MsgBox("PLEASE SELECT REPORT SECTION", MsgBoxStyle.Information) : cmbCurrentPosition.Focus() : Exit Sub
        End If
        If cmbNewPosition.SelectedIndex < 0 Then
            MsgBox("PLEASE SELECT REPORT SECTION", MsgBoxStyle.Information) : cmbNewPosition.Focus() : Exit Sub
        End If

        ' Each comma-separated table id is renumbered independently with the same positions.
        Dim SearchValue() As String = strTableIds.Split(",")

        Dim iCntr As Integer
        Dim strSQL As String = String.Empty
        For iCntr = 0 To SearchValue.Length - 1
            ' Listed positions are 1-based and stored ones 0-based, hence the -1 throughout. The
            ' moved cells are parked at 999 first so the shift below cannot catch them.
            strSQL = " Update Reports_Tables_Cells Set " & MoveColumnRowNo & " =999 WHERE ReportId=" & lngRecordId & " AND TableId = " & SearchValue(iCntr) & " AND " & MoveColumnRowNo & "=" & Val(cmbCurrentPosition.Text) - 1
            UpdateSQLLiteTabelQuery(strSQL, strConfigDBName, True)

            ' Moving up, for example from 5 to 2, raises stored positions 1 to 3 by one, which
            ' frees slot 1.
            If Val(cmbCurrentPosition.Text) > Val(cmbNewPosition.Text) Then
                strSQL = " Update Reports_Tables_Cells Set " & MoveColumnRowNo & "= " & MoveColumnRowNo & " + 1 WHERE ReportId=" & lngRecordId & " AND TableId = " & SearchValue(iCntr) & " AND " & MoveColumnRowNo & ">=" & Val(cmbNewPosition.Text) - 1 & " AND " & MoveColumnRowNo & "<" & Val(cmbCurrentPosition.Text) - 1
            Else
                ' Moving down, for example from 2 to 4, lowers stored positions 2 and 3 by one,
                ' which frees slot 3. Equal positions match no rows.
                strSQL = " Update Reports_Tables_Cells Set " & MoveColumnRowNo & "= " & MoveColumnRowNo & " - 1 WHERE ReportId=" & lngRecordId & " AND TableId = " & SearchValue(iCntr) & " AND " & MoveColumnRowNo & ">" & Val(cmbCurrentPosition.Text) - 1 & " AND " & MoveColumnRowNo & "<=" & Val(cmbNewPosition.Text) - 1
            End If

            ' The parked cells get their new position only when the shift call returns 1;
            ' otherwise they stay at 999.
            If UpdateSQLLiteTabelQuery(strSQL, strConfigDBName, True) = 1 Then
                strSQL = " Update Reports_Tables_Cells Set " & MoveColumnRowNo & " =" & Val(cmbNewPosition.Text) - 1 & " WHERE ReportId=" & lngRecordId & " AND TableId = " & SearchValue(iCntr) & " AND " & MoveColumnRowNo & "=999"
                UpdateSQLLiteTabelQuery(strSQL, strConfigDBName, True)

            End If
        Next
        Me.Visible = False
        Report_Config.DisplayOperation(intActiveIndex)
    End Sub

    Public Sub PopulatePosition()
        Try
            cmbCurrentPosition.Items.Clear()
            cmbNewPosition.Items.Clear()

            Dim Ctrls As Control()
            ' If no control has this name, Ctrls(0) throws and the empty Catch leaves both lists
            ' empty.
            Ctrls = Report_Config.Controls.Find("tbl_" & strTableIds, True)
            Dim TlPnl As TableLayoutPanel
            TlPnl = Ctrls(0)

            ' MoveColumnRowNo picks column or row mode here and is also used as the column name in
            ' the SQL.
            If MoveColumnRowNo.Contains("ColumnNo") Then
                intRowsColCount = TlPnl.ColumnCount
            Else
                intRowsColCount = TlPnl.RowCount
            End If

            For i As Integer = 1 To intRowsColCount
                cmbCurrentPosition.Items.Add(i)
                cmbNewPosition.Items.Add(i)
            Next

            If MoveColumnRowNo.Contains("ColumnNo") Then
                cmdUpdate.Text = "Move Column"
            Else
                cmdUpdate.Text = "Move Rows"
            End If

        Catch ex As Exception : End Try
    End Sub

End Class
