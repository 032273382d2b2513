' Fills the lot-number combo box from a per-source SQL query, switches which pair of date or time
' pickers is on top, shows the selected tag count, widens the report's DYT design table with one
' column per selected tag, and turns the period picker into a start and end range. The design step
' works on four linked in-memory tables (tables, cells, controls, control tags). It must fill them
' in that order, because the new control rows reuse cell ids given out first and the tag rows
' reuse both. Form-level fields such as strQuery, OutEx, MyLotDataTable and blnButtonStatus carry
' state between calls.
Imports Microsoft.Win32.TaskScheduler
Imports System.DirectoryServices.AccountManagement
Imports Proficy.Historian.ClientAccess.API
Imports System.Data.OleDb
Imports System.Linq
Imports System.Runtime.CompilerServices
Imports System.Drawing.Printing
Imports System.Net.Mail
Imports System.Configuration
Imports System.Data.SqlClient
Imports ZalnoLix
Imports AldeBex_Functions
Imports ZalnoLix.modSQLite
Imports ZalnoLix.CReports
Imports ZalnoLix.clsCryptography
Imports ZalnoLix.modCSVFunctions
Imports ZalnoLix.modReportFunctions
Imports AldeBex_Functions.modGeneralFunctions
Imports BradaRo.modBTR
Imports ZalnoLix.modSchedularFunctions

Partial Public Class Report_Builder
    Inherits System.Windows.Forms.Form

    'added 160925

#Region "Lot No Searching (160922)"

    ''' <summary>
    ''' Builds the lot list for one source row in stages: connection string, then query, then rows,
    ''' then combo items. Each stage writes a log entry with the connection string and query
    ''' encrypted, carrying the error message when OutEx was set and an empty message otherwise.
    ''' </summary>
    Private Sub Lot_No_Populate_SQLDB(ByVal MySourceDataRow As DataRow)
        Try
            '------------------------------
            'Setting SQL to Primary Database
            '------------------------------
            'Get Source Information (160922)

            strSQlConnectionString = GetSqlconnectionString(MySourceDataRow!SourceId, True, OutEx)

            ' GetSqlconnectionString reports failure through OutEx rather than throwing; resetting
            ' it to Nothing after logging stops the shared field from making the later query check
            ' report the same error again.
            If Not (OutEx Is Nothing) Then
                WriteErrorLogFileXml("Lot", MySourceDataRow!SourceAlias.ToString, "LotNo", clsCryptography.Encrypt(strSQlConnectionString), String.Empty, MySourceDataRow!SourceId, OutEx.Message)
                OutEx = Nothing
            Else
                WriteErrorLogFileXml("Lot", MySourceDataRow!SourceAlias.ToString, "LotNo", clsCryptography.Encrypt(strSQlConnectionString), String.Empty, MySourceDataRow!SourceId, String.Empty)
            End If

            '-------------------------------------------------
            'Getting SQL Query and Reading It
            '-------------------------------------------------
            If MyTempDataTable IsNot Nothing Then MyTempDataTable.Dispose()
            'enhance 171107
            'get strQuery
            If MySourceDataRow!CustomQuery & "" <> String.Empty Then
                ' When CustomQuery holds several statements split by ';', only the first segment
                ' goes to ReportCustomQuery, so "A;B" uses "A". If CustomQuery is empty, strQuery
                ' keeps whatever value the form field already held.
                If MySourceDataRow!CustomQuery.ToString.Contains(";") Then
                    strQuery = ReportCustomQuery(MySourceDataRow!CustomQuery.ToString.Split(";")(0))
                Else
                    strQuery = ReportCustomQuery(MySourceDataRow!CustomQuery)
                End If
            End If
            ' OutEx is checked again here because SelectTempDataTable reports through the same out
            ' parameter.
            MyLotDataTable = frmReportSelection.SelectTempDataTable(strQuery, strSQlConnectionString, True, OutEx)
            If Not (OutEx Is Nothing) Then
                WriteErrorLogFileXml("Lot", MySourceDataRow!SourceAlias.ToString, "LotNo", clsCryptography.Encrypt(strSQlConnectionString), clsCryptography.Encrypt(strQuery), String.Empty, OutEx.Message)
                OutEx = Nothing
            Else
                WriteErrorLogFileXml("Lot", MySourceDataRow!SourceAlias.ToString, "LotNo", clsCryptography.Encrypt(strSQlConnectionString), clsCryptography.Encrypt(strQuery), String.Empty, String.Empty)
            End If

            If cmbLN.Items.Count > 0 Then cmbLN.Items.Clear()

            ' Placeholder entry at index 0 with Value 0, so no real lot is chosen by default; the
            ' items are anonymous objects, so the DisplayMember and ValueMember names set below
            ' must match their Text and Value properties.
            cmbLN.Items.Add(New With {.Text = "SELECT" & " " & lblLN.Text.ToUpper, .Value = 0, .Tag = String.Empty})

            If Not MyLotDataTable Is Nothing AndAlso MyLotDataTable.Rows.Count > 0 Then
                For i As Integer = 0 To MyLotDataTable.Rows.Count - 1
                    ' BatchStartTime is joined with "" so a DBNull start time becomes an empty Tag
                    ' string.
                    cmbLN.Items.Add(New With {.Text = MyLotDataTable.Rows(i)!LotNo, .Value = MyLotDataTable.Rows(i)!LotId, .Tag = MyLotDataTable.Rows(i)!BatchStartTime & ""})

                Next
            End If

            cmbLN.DisplayMember = "Text"
            cmbLN.ValueMember = "Value"
            ' Exactly two items means the placeholder plus a single lot, so that lot is selected
            ' at once; with no lots or several lots the placeholder stays selected.
            If cmbLN.Items.Count = 2 Then cmbLN.SelectedIndex = 1 Else cmbLN.SelectedIndex = 0
        Catch ex As Exception
            ' Errors hide the please-wait display and show the message to the user instead of
            ' propagating.
            DisplayPleaseWaitControl(frmWait, False)
            MsgBox(ex.Message, MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Swaps which picker pair sits on top of the shared space by z-order, with blnButtonStatus
    ''' remembering the current pair; nothing happens while the button is hidden.
    ''' </summary>
    Private Sub cmdBatchDateChange_Click(sender As Object, e As EventArgs) Handles cmdBatchDateChange.Click
        If cmdBatchDateChange.Visible Then

            If blnButtonStatus Then
                dtpSD.BringToFront()
                dtpED.BringToFront()
                blnButtonStatus = False
                ' The current start and end time text is kept in the time pickers' Tag when the
                ' date pickers come forward.
                dtpST.Tag = dtpST.Text
                dtpET.Tag = dtpET.Text
            ElseIf Not blnButtonStatus Then
                dtpST.BringToFront()
                dtpET.BringToFront()
                blnButtonStatus = True
            End If
        End If

    End Sub

    Private Sub TagUserControl_CloseClick(sender As Object, e As EventArgs)
        lbltxtTagCount.Text = "0 Tag Selected"
        ' The label stays at zero when the tag table is missing or empty.
        If Not frmTagSelection.MyTagDataTable Is Nothing AndAlso frmTagSelection.MyTagDataTable.Rows.Count > 0 Then lbltxtTagCount.Text = frmTagSelection.MyTagDataTable.Rows.Count.ToString & " Tags Selected"

    End Sub
#End Region 'Lot No Searching

#Region "DytSrt Report"

    ''' <summary>
    ''' Adds one DYT column per selected tag beyond the first by copying the table's row-0 and row-1
    ''' cells, controls and control tags as templates, then writes each tag's details into the
    ''' copied tag rows. The first tag overwrites the existing column-1 tag rows. New ids are the id
    ''' of each table's last row plus one, so that last row must hold the highest id.
    ''' </summary>
    Private Sub Create_DataTable_Design_Virtual()
        Try
            If Not frmTagSelection.MyTagDataTable Is Nothing AndAlso frmTagSelection.MyTagDataTable.Rows.Count > 0 Then
                Dim Columncount As Long
                Dim DytTableId, ControlNo, LatestCellId As Long
                Dim MySourceTable As DataTable = frmTagSelection.MyTagDataTable.Copy

                'Get Last Column No to be inserted
                DytTableId = Reports_Tables_DT.Select("TableType='DYT'").FirstOrDefault!TableId
                If DytTableId > 0 Then

                    ' Columncount starts at the highest ColumnNo already in the DYT table, and new
                    ' columns follow it.
                    Columncount = Reports_Tables_Cells_DT.Select("TableId=" & DytTableId, "ColumnNo DESC").FirstOrDefault!ColumnNo
                    Dim newRow, newRowSub As DataRow
                    Dim MyRowObj As Array = Reports_Tables_Cells_DT.Select("TableId=" & DytTableId & " AND RowNo=0").FirstOrDefault.ItemArray.Clone
                    Dim MyRowObj2 As Array = Reports_Tables_Cells_DT.Select("TableId=" & DytTableId & " AND RowNo=1").FirstOrDefault.ItemArray.Clone
                    ' Saved before any cell is added so the control and tag loops can give out the
                    ' same cell ids again.
                    LatestCellId = Reports_Tables_Cells_DT.Rows(Reports_Tables_Cells_DT.Rows.Count - 1).Item("CellId")

                    If Not MyRowObj Is Nothing AndAlso Not MyRowObj2 Is Nothing Then

                        ' Starts at 1 because the first tag reuses the existing column. With a
                        ' highest ColumnNo of 1 and three tags, two passes create columns 2 and 3
                        ' with cell ids last+1 to last+4, row 0 before row 1 in each pair.
                        For intRowIndex = 1 To MySourceTable.Rows.Count - 1
                            Columncount += 1
                            newRow = Reports_Tables_Cells_DT.NewRow
                            newRowSub = Reports_Tables_Cells_DT.NewRow
                            newRow.ItemArray = MyRowObj
                            newRowSub.ItemArray = MyRowObj2
                            ' Both ids are read from the same last row before either new row is
                            ' added, so the pair gets +1 and +2, and the next pass continues from
                            ' the row-1 cell just added.
                            newRow("CellId") = CLng(Reports_Tables_Cells_DT.Rows(Reports_Tables_Cells_DT.Rows.Count - 1).Item("CellId") + 1)
                            newRowSub("CellId") = CLng(Reports_Tables_Cells_DT.Rows(Reports_Tables_Cells_DT.Rows.Count - 1).Item("CellId") + 2)
                            newRow("ColumnNo") = Columncount
                            newRowSub("ColumnNo") = Columncount
                            Reports_Tables_Cells_DT.Rows.Add(newRow)
                            Reports_Tables_Cells_DT.Rows.Add(newRowSub)
                            Reports_Tables_Cells_DT.AcceptChanges()

                        Next

                        'update length
                        newRowSub = Reports_Tables_DT.Select("TableType='DYT'").FirstOrDefault
                        ' TableCols is set one above the highest ColumnNo, for example 4 when
                        ' columns now reach 3.
                        newRowSub("TableCols") = Columncount + 1

                        Reports_Tables_DT.AcceptChanges()

                    End If

                    'Insert into Tags
                    Dim arrColRow(1) As String
                    ' Cell ids of the first tag column's two rows; they locate the control and tag
                    ' template rows and the rows overwritten for the first tag.
                    arrColRow(0) = Reports_Tables_Cells_DT.Select("TableId=" & DytTableId & " AND RowNo=0 AND ColumnNo=1").FirstOrDefault.Item("CellId")
                    arrColRow(1) = Reports_Tables_Cells_DT.Select("TableId=" & DytTableId & " AND RowNo=1 AND ColumnNo=1").FirstOrDefault.Item("CellId")


                    'Inserting into Controls table
                    '--------------------------------
                    MyRowObj = Reports_Tables_Cells_Controls_DT.Select("CellId=" & arrColRow(0) & "").FirstOrDefault.ItemArray.Clone
                    MyRowObj2 = Reports_Tables_Cells_Controls_DT.Select("CellId=" & arrColRow(1) & "").FirstOrDefault.ItemArray.Clone
                    ' ControlNo is the last ControlId before controls are added; the tag loop
                    ' counts from it again so each tag row points at the control created for it
                    ' here.
                    ControlNo = Reports_Tables_Cells_Controls_DT.Rows(Reports_Tables_Cells_Controls_DT.Rows.Count - 1).Item("ControlId")

                    'Insert into Controls Table
                    If Not MyRowObj Is Nothing AndAlso Not MyRowObj2 Is Nothing Then
                        For intRowIndex = 1 To MySourceTable.Rows.Count - 1

                            newRow = Reports_Tables_Cells_Controls_DT.NewRow
                            newRow.ItemArray = MyRowObj

                            newRowSub = Reports_Tables_Cells_Controls_DT.NewRow
                            newRowSub.ItemArray = MyRowObj2


                            newRow("ControlId") = CLng(Reports_Tables_Cells_Controls_DT.Rows(Reports_Tables_Cells_Controls_DT.Rows.Count - 1).Item("ControlId") + 1)
                            newRowSub("ControlId") = CLng(Reports_Tables_Cells_Controls_DT.Rows(Reports_Tables_Cells_Controls_DT.Rows.Count - 1).Item("ControlId") + 2)
                            ' Cell ids follow LatestCellId in the same pair order as the cell
                            ' loop, so each control lands on the cell made for the same column and
                            ' row.
                            newRow("CellId") = LatestCellId + 1
                            newRowSub("CellId") = LatestCellId + 2
                            LatestCellId = LatestCellId + 2

                            Reports_Tables_Cells_Controls_DT.Rows.Add(newRow)
                            Reports_Tables_Cells_Controls_DT.Rows.Add(newRowSub)
                            Reports_Tables_Cells_Controls_DT.AcceptChanges()

                        Next

                        ' Moves LatestCellId back by two per added column so the tag loop gives
                        ' out the same cell ids; three tags move it forward by 4 and back by 4.
                        LatestCellId = LatestCellId - ((MySourceTable.Rows.Count - 1) * 2)

                    End If

                    'Inserting into ControlTags Table for the tag details
                    '--------------------------------------------------------------
                    MyRowObj = Reports_Tables_Cells_Controls_Tags_DT.Select("CellId=" & arrColRow(0) & "").FirstOrDefault.ItemArray.Clone
                    MyRowObj2 = Reports_Tables_Cells_Controls_Tags_DT.Select("CellId=" & arrColRow(1) & "").FirstOrDefault.ItemArray.Clone
                    If Not MyRowObj Is Nothing AndAlso Not MyRowObj2 Is Nothing Then
                        ' Starts at 0 so the first tag fills the existing column-1 rows instead of
                        ' a new pair.
                        For intRowIndex = 0 To MySourceTable.Rows.Count - 1


                            If intRowIndex > 0 Then

                                'New rows based on dgv rows
                                newRow = Reports_Tables_Cells_Controls_Tags_DT.NewRow
                                newRowSub = Reports_Tables_Cells_Controls_Tags_DT.NewRow
                                newRow.ItemArray = MyRowObj
                                newRowSub.ItemArray = MyRowObj2
                                newRow("ControlTagId") = CLng(Reports_Tables_Cells_Controls_Tags_DT.Rows(Reports_Tables_Cells_Controls_Tags_DT.Rows.Count - 1).Item("ControlTagId") + 1)
                                newRowSub("ControlTagId") = CLng(Reports_Tables_Cells_Controls_Tags_DT.Rows(Reports_Tables_Cells_Controls_Tags_DT.Rows.Count - 1).Item("ControlTagId") + 2)
                                ' ControlNo+1 and +2 repeat the sequence the control loop gave
                                ' out, linking each tag pair to its new controls.
                                newRow("ControlId") = ControlNo + 1
                                newRowSub("ControlId") = ControlNo + 2
                                ControlNo = ControlNo + 2
                                ' Row 0 carries only the display text, while row 1 carries the
                                ' source, configuration id, name and path.
                                newRow("ControlText") = MySourceTable.Rows(intRowIndex).Item("TagName").ToString.Split(" ")(0).ToString
                                newRowSub("SourceId") = MySourceTable.Rows(intRowIndex).Item("SourceId")
                                newRowSub("TagConfigId") = MySourceTable.Rows(intRowIndex).Item("TagConfigId")
                                newRowSub("TagName") = MySourceTable.Rows(intRowIndex).Item("TagName").ToString.Split(" ")(0).ToString
                                ' TagName must contain a space: the part before the first space is
                                ' the name, and the next part, with every "(" removed, is the
                                ' path. A name without a space raises an exception that ends the
                                ' method in the Catch.
                                newRowSub("TagPath") = MySourceTable.Rows(intRowIndex).Item("TagName").ToString.Split(" ")(1).ToString.Replace("(", "").ToString
                                newRow("CellId") = LatestCellId + 1
                                newRowSub("CellId") = LatestCellId + 2
                                LatestCellId = LatestCellId + 2

                                Reports_Tables_Cells_Controls_Tags_DT.Rows.Add(newRow)
                                Reports_Tables_Cells_Controls_Tags_DT.Rows.Add(newRowSub)

                            Else

                                'Changing Last Value of First Row and Column
                                Dim LastTagValue As DataRow = Reports_Tables_Cells_Controls_Tags_DT.Select("CellId=" & arrColRow(0)).FirstOrDefault
                                LastTagValue("ControlText") = MySourceTable.Rows(intRowIndex).Item("TagName").ToString.Split(" ")(0).ToString

                                LastTagValue = Reports_Tables_Cells_Controls_Tags_DT.Select("CellId=" & arrColRow(1)).FirstOrDefault
                                LastTagValue("SourceId") = MySourceTable.Rows(intRowIndex).Item("SourceId")
                                LastTagValue("TagConfigId") = MySourceTable.Rows(intRowIndex).Item("TagConfigId")
                                LastTagValue("TagName") = MySourceTable.Rows(intRowIndex).Item("TagName").ToString.Split(" ")(0).ToString
                                LastTagValue("TagPath") = MySourceTable.Rows(intRowIndex).Item("TagName").ToString.Split(" ")(1).ToString.Replace("(", "").ToString

                            End If
                            ' AcceptChanges after each tag marks the inserted and edited rows as
                            ' unchanged.
                            Reports_Tables_Cells_Controls_Tags_DT.AcceptChanges()

                        Next
                    End If

                End If

            End If
        Catch ex As Exception
            ' Any exception is logged with the current time, and rows added in earlier passes stay
            ' in the tables.
            WriteErrorLogFileXml("Report Processing", String.Empty, "Create Virtual Design", String.Empty, String.Empty, TranslateDateTime(Now), ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Turns the period picker dtpFD into a start and end, choosing a day, month or year span from
    ''' its CustomFormat. In shift mode the time pickers are moved onto the chosen date; otherwise
    ''' the range is written into the first row of ReportFormDataTable.
    ''' </summary>
    Private Sub SetDateTime()
        Dim SD, ED As String
        SD = String.Empty
        ED = String.Empty
        Try

            ' Checked in this order, so a format with a day part gives a single day even if it
            ' also shows month and year.
            If dtpFD.CustomFormat.Contains("dd") Or dtpFD.CustomFormat.Contains("DD") Then
                ' Only the date part of the format, before the first space, is kept, and fixed
                ' start and end times are appended to it.
                SD = FormatDateTime(dtpFD.Value, dtpFD.CustomFormat.ToString.Split(" ")(0) & " 00:00:00", "DTT")
                ED = FormatDateTime(dtpFD.Value, dtpFD.CustomFormat.ToString.Split(" ")(0) & " 23:59:59", "DTT")
            ElseIf dtpFD.CustomFormat.Contains("MM") Or dtpFD.CustomFormat.Contains("MMM") Then
                ' A month format spans from day 1 to DaysInMonth, so a leap-year February ends on
                ' day 29.
                Dim dtStartDate As New DateTime(dtpFD.Value.Year, dtpFD.Value.Month, 1)
                Dim dtEndDate As New DateTime(dtpFD.Value.Year, dtpFD.Value.Month, DateTime.DaysInMonth(dtpFD.Value.Year, dtpFD.Value.Month))
                SD = FormatDateTime(dtStartDate.ToString, "dd/MM/yyyy 00:00:00", "DTT")
                ED = FormatDateTime(dtEndDate.ToString, "dd/MM/yyyy 23:59:59", "DTT")

            ElseIf dtpFD.CustomFormat.Contains("yyyy") Or dtpFD.CustomFormat.Contains("YYYY") Then
                ' A year-only format spans from the first to the last day of that year.
                Dim dtStartDate As New DateTime(dtpFD.Value.Year, 1, 1)
                Dim dtEndDate As New DateTime(dtpFD.Value.Year, 12, 31)
                SD = FormatDateTime(dtStartDate.ToString, "dd/MM/yyyy 00:00:00", "DTT")
                ED = FormatDateTime(dtEndDate.ToString, "dd/MM/yyyy 23:59:59", "DTT")
            End If
            ' If no format part matched, SD and ED are still empty strings here.
            If pnlSH.Visible Then
                ' The start keeps its time of day and takes its date from SD.
                dtpST.Text = TranslateDate(SD) + TranslateTime(dtpST.Text)
                Dim ts1 As TimeSpan = TimeSpan.Parse(TranslateTime(dtpST.Text))
                Dim ts2 As TimeSpan = TimeSpan.Parse(TranslateTime(dtpET.Text))
                Dim tdiff As TimeSpan = ts2.Subtract(ts1)
                ' A zero or negative difference means the end is at or before the start, so the
                ' end moves into the next day. A start of 22:00 and an end of 06:00 give -16 h,
                ' plus 24 h is 8 h, so the end becomes 06:00 the following day. Equal times give a
                ' full 24-hour shift.
                If tdiff.TotalMinutes <= 0 Then

                    tdiff = tdiff + New TimeSpan(0, 24, 0, 0, 0)

                End If
                ' ED is not used in shift mode; the end is the new start plus the shift length in
                ' minutes.
                dtpET.Text = TranslateDateTime(DateAdd(DateInterval.Minute, tdiff.TotalMinutes, Convert.ToDateTime(dtpST.Text)))
            Else
                ' Outside shift mode the whole day, month or year bounds become the report range.
                ReportFormDataTable.Rows(0).Item("FromDateTime") = TranslateDateTime(SD)
                ReportFormDataTable.Rows(0).Item("ToDateTime") = TranslateDateTime(ED)
            End If
        Catch ex As Exception
            WriteErrorLogFileXml("Report Processing", String.Empty, "Set Date Time", String.Empty, String.Empty, TranslateDateTime(Now), ex.Message.ToString)
        End Try
    End Sub
#End Region

End Class
