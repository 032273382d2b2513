' Drives a report designer form: it sizes the section tabs on load, then runs a one-shot Timer1
' tick that fills the report type and unit lists and creates the helper controls. Choosing a type
' or unit refills lstReports, and choosing a report sets lngRecordId and redraws through
' DisplayOperation. Key shortcuts pass the comma-separated strTableIds to deletion, section-move
' or row/column-move helpers. Hovering a copy menu builds a submenu of other reports whose click
' copies a section into the current one. Shared fields such as lngRecordId, strQuery, MyDataTable,
' introw/intcolumn and blnFormLoad carry state between handlers, and blnFormLoad mutes the combo
' handlers during initialization.
Imports System.IO
Imports Microsoft.Win32.TaskScheduler
Imports AldeBex_Class
Imports System.Net.Mail
Imports System.Drawing.Printing
Imports AldeBex_Functions

Partial Public Class Report_Config
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds only the most recently built copy submenu item; each hover reassigns it, so clicks
    ''' reach their handler through the AddHandler call, not through this field.
    ''' </summary>
    Private WithEvents ObjSubMenuItem As ToolStripMenuItem

    Private Sub PageHeaderMenu_Click(sender As Object, e As EventArgs)
        ' Because the test uses And, the handler stops only when both row and column are still -1,
        ' the unselected state set in Timer1_Tick.
        If introw = -1 And intcolumn = -1 Then
            MsgBox("PLEASE SELECT CELL TO ADD CONTROLS", vbInformation)
            Exit Sub
        End If
        Dim objTable As Windows.Forms.TableLayoutPanel
        ' The sender is a menu item whose Owner is the context menu; SourceControl is the table
        ' the menu was opened over.
        objTable = sender.Owner.SourceControl
        If objTable Is Nothing Then
            MsgBox("UNABLE TO FIND SELECTED TABLE CELL", vbInformation)
            Exit Sub
        End If
        If sender.Name = "mnuLogo_L" Or sender.Name = "mnuLogo_R" Then
            Dim objPictureBox As New Windows.Forms.PictureBox
            objPictureBox.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
            ' The logo path comes from the item name, e.g. mnuLogo_R gives
            ' StartupPath\Logo\Logo_R.jpg; if that file is absent the picture box is still added,
            ' just empty.
            strTempMenuString = Application.StartupPath & "\Logo\" & sender.Name.ToString.Replace("mnu", String.Empty) & ".jpg"
            If IO.File.Exists(strTempMenuString) Then
                objPictureBox.Load(strTempMenuString)
            End If
            objTable.Controls.Add(objPictureBox, intcolumn, introw)
            ' Clearing the cell after insertion forces a fresh cell choice before the next control
            ' is placed.
            introw = -1
            intcolumn = -1
        ElseIf sender.Name = "mnuHeaderText" Then
            strTempMenuString = String.Empty
            lblLabel = New Label
            ' Reads the first row of the setup table, so that table must hold at least one row.
            lblLabel.Text = MyApplicationSetupDataTabl.Rows(0)("CompanyName")
            lblLabel.Name = "CompanyName"
            objTable.Controls.Add(lblLabel, intcolumn, introw)
            introw = -1
            intcolumn = -1
        End If
    End Sub
    ''' <summary>
    ''' Delete removes every selected table, Ctrl+M opens the section mover, and Ctrl+R or Ctrl+L
    ''' opens the row or column mover; Modifiers must equal Control exactly, so Ctrl+Shift+M does
    ''' nothing.
    ''' </summary>
    Private Sub Report_Config_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Delete Then
            If strTableIds <> String.Empty Then
                If MsgBox("ARE YOU SURE YOU WANT TO DELETE SELECTED SECTIONS", vbYesNo) = MsgBoxResult.No Then Exit Sub

                ' Each id gets its own deletion query, e.g. "3,7" runs two deletions before the
                ' current tab is redrawn once.
                strTempStringArray = strTableIds.Split(",")
                For i = 0 To strTempStringArray.Length - 1
                    strQuery = GetTableDeletionQuery(strTempStringArray(i))
                    UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True)
                Next
                DisplayOperation(tbReport.SelectedIndex)
            End If
        End If

        If e.KeyCode = Keys.M AndAlso e.Modifiers = Keys.Control Then
            If strTableIds = String.Empty Then
                MsgBox("PLEASE SELECT TABLE TO MOVE BETWEEN SECTIONS", vbInformation)
                Exit Sub
            End If
            objReportSection.lngRecordId = lngRecordId
            objReportSection.strTableIds = strTableIds
            objReportSection.intActiveIndex = tbReport.SelectedIndex
            objReportSection.Visible = True
            objReportSection.BringToFront()
            Exit Sub
        ElseIf (e.KeyCode = Keys.R Or e.KeyCode = Keys.L) AndAlso e.Modifiers = Keys.Control Then
            If strTableIds = String.Empty Then
                MsgBox("PLEASE SELECT TABLE TO MOVE ROWS / COLUMNS", vbInformation)
                Exit Sub
            End If
            ' Row/column moves work on one table, so a list such as "3,7" that splits into two ids
            ' is refused.
            Dim strTempArray() As String = strTableIds.Split(",")
            If strTempArray.Length > 1 Then
                MsgBox("PLEASE SELECT ONLY ONE TABLE AT A TIME", vbInformation)
                Exit Sub
            End If

            objMoveRowCol.lngRecordId = lngRecordId
            objMoveRowCol.strTableIds = strTableIds

            ' R maps to the RowNo column and L to ColumnNo; the mode and ids are assigned before
            ' PopulatePosition runs.
            If e.KeyCode = Keys.R Then
                objMoveRowCol.MoveColumnRowNo = "RowNo"
            Else
                objMoveRowCol.MoveColumnRowNo = "ColumnNo"
            End If
            objMoveRowCol.PopulatePosition()
            objMoveRowCol.intActiveIndex = tbReport.SelectedIndex
            objMoveRowCol.Visible = True
            objMoveRowCol.BringToFront()
            Exit Sub
        End If
    End Sub

    Private Sub Report_Config_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        'Form Setting
        FormSettings(Me)

        'Get MDI
        Me.Width = MdiParent.Width - 50
        ' Sizes cascade from the MDI parent, e.g. a 1200x800 parent gives a 1150x700 form, a
        ' 1120x650 panel and a 575-high tab control.
        Me.Height = MdiParent.Height - 100
        pnlMain.Width = Me.Width - 30
        pnlMain.Height = Me.Height - 50

        'Get Tab Control
        tbReport.Height = pnlMain.Height - 75
        tbReport.Width = pnlMain.Width - lstReports.Width - 15

        ' The web report build keeps three of the seven tabs: removing index 0 three times drops
        ' the first three, leaving the rest at 0..3, and RemoveAt(3) then drops the last, so RH,
        ' DS and RF remain.
        If intApplicationType = modDeclaration.enmApplicationType.Web_Report_Applicaiton Then
            cmdDynamicTable.Visible = True
            For j = 0 To 2
                tbReport.TabPages.RemoveAt(0)
            Next
            tbReport.TabPages.RemoveAt(3)

            For i = 0 To 2
                If i = 0 Then
                    ' Each tab must contain its named flow panel: Find(...)(0) throws when none is
                    ' found, and a non-panel match leaves objFlp Nothing.
                    objFlp = TryCast(tbReport.TabPages.Item(i).Controls.Find("flpRH", False)(0), Windows.Forms.FlowLayoutPanel)
                End If
                If i = 1 Then
                    objFlp = TryCast(tbReport.TabPages.Item(i).Controls.Find("flpDS", False)(0), Windows.Forms.FlowLayoutPanel)
                End If
                If i = 2 Then
                    objFlp = TryCast(tbReport.TabPages.Item(i).Controls.Find("flpRF", False)(0), Windows.Forms.FlowLayoutPanel)
                End If
                tbReport.TabPages.Item(i).Height = tbReport.Height
                tbReport.TabPages.Item(i).Width = tbReport.Width

                ' Each panel fills its tab, less 5 in height and 25 in width.
                objFlp.Height = tbReport.TabPages.Item(i).Height - 5
                objFlp.Width = tbReport.TabPages.Item(i).Width - 25
                objFlp.Top = 0
                objFlp.Left = 0
            Next
        Else
            ' The full layout expects seven tabs in the order PH, PHL, PHR, RH, DS, RF, PF.
            For i = 0 To 6
                If i = 0 Then
                    objFlp = TryCast(tbReport.TabPages.Item(i).Controls.Find("flpPH", False)(0), Windows.Forms.FlowLayoutPanel)
                End If
                If i = 1 Then
                    objFlp = TryCast(tbReport.TabPages.Item(i).Controls.Find("flpPHL", False)(0), Windows.Forms.FlowLayoutPanel)
                End If
                If i = 2 Then
                    objFlp = TryCast(tbReport.TabPages.Item(i).Controls.Find("flpPHR", False)(0), Windows.Forms.FlowLayoutPanel)
                End If
                If i = 3 Then
                    objFlp = TryCast(tbReport.TabPages.Item(i).Controls.Find("flpRH", False)(0), Windows.Forms.FlowLayoutPanel)
                End If
                If i = 4 Then
                    objFlp = TryCast(tbReport.TabPages.Item(i).Controls.Find("flpDS", False)(0), Windows.Forms.FlowLayoutPanel)
                End If
                If i = 5 Then
                    objFlp = TryCast(tbReport.TabPages.Item(i).Controls.Find("flpRF", False)(0), Windows.Forms.FlowLayoutPanel)
                End If
                If i = 6 Then
                    objFlp = TryCast(tbReport.TabPages.Item(i).Controls.Find("flpPF", False)(0), Windows.Forms.FlowLayoutPanel)
                End If
                tbReport.TabPages.Item(i).Height = tbReport.Height
                tbReport.TabPages.Item(i).Width = tbReport.Width

                objFlp.Height = tbReport.TabPages.Item(i).Height - 5
                objFlp.Width = tbReport.TabPages.Item(i).Width - 25
                objFlp.Top = 0
                objFlp.Left = 0
            Next
        End If

        'please wait
        frmWait = AddPleaseWaitControl(Me)
        ' Heavier setup is left to Timer1 so the form can be shown before it runs.
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Runs on the background worker: loads the report and its tables, cells, controls and tags for
    ''' lngRecordId into shared tables, sorted by serial, row and id, then builds the report in mode
    ''' "P", passing the worker along.
    ''' </summary>
    Private Sub bgPreviewReport_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgPreviewReport.DoWork
        Reports_DT = GetSQLiteDataTable(("Select * FROM Reports WHERE ReportId=" & lngRecordId).ToString, strConfigDBName, True)
        Reports_Tables_DT = GetSQLiteDataTable(("Select * FROM Reports_Tables WHERE ReportId=" & lngRecordId & " ORDER BY TableSrNo").ToString, strConfigDBName, False)
        Reports_Tables_Cells_DT = GetSQLiteDataTable(("Select * FROM Reports_Tables_Cells WHERE ReportId=" & lngRecordId & "   ORDER BY ReportId, RowNo").ToString, strConfigDBName, False)
        Reports_Tables_Cells_Controls_DT = GetSQLiteDataTable(("Select * FROM Reports_Tables_Cells_Controls WHERE ReportId=" & lngRecordId & " ORDER BY ReportId,CellId").ToString, strConfigDBName, False)
        Reports_Tables_Cells_Controls_Tags_DT = GetSQLiteDataTable(("Select * FROM Reports_Tables_Cells_Controls_Tags WHERE ReportId=" & lngRecordId & " ORDER BY ReportId,ControlId,UnitId").ToString, strConfigDBName, False)

        Dim objclsCreateReport As New clsCreateReport()
        objclsCreateReport.CreateReport(lngRecordId, "P", bgPreviewReport)
    End Sub

    ''' <summary>
    ''' Shared by two buttons: cmdReports opens the editor blank with id 0 and the chosen type,
    ''' cmdEdit opens it on the current report id and list text.
    ''' </summary>
    Private Sub cmdReports_Click(sender As Object, e As EventArgs) Handles cmdReports.Click, cmdEdit.Click
        If sender.Name = "cmdReports" Then
            objReports.txtReportId.Text = "0"
            objReports.txtReportName.Text = String.Empty
            objReports.strReportType = cmbReportType.SelectedValue
        Else
            objReports.txtReportId.Text = lngRecordId.ToString()
            objReports.txtReportName.Text = lstReports.Text
        End If
        objReports.Timer1.Enabled = True
        objReports.Visible = True
        objReports.BringToFront()
    End Sub

    ''' <summary>
    ''' Rebuilds the submenu on every hover from reports whose type equals the item's Tag, leaving
    ''' out the current report.
    ''' </summary>
    Private Sub mnuDataLogReport_MouseHover(sender As Object, e As EventArgs) Handles mnuCopyDataLogReport.MouseHover, mnuCopyBatchReport.MouseHover, mnuCopyAlarmReport.MouseHover, mnuCopyAuditReport.MouseHover, mnuCopyShiftReport.MouseHover, mnuCopyMKTReport.MouseHover
        strMouseHoverControl = sender.name
        If Not strMouseHoverControl.Contains("mnuCopy") Then Exit Sub

        strQuery = "SELECT ReportId,ReportName,ReportType From Reports " &
            " Where ReportType ='" & sender.Tag & "'" &
            "        And ReportId <> " & lngRecordId &
            " Order By ReportName"

        MyDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True)
        ObjToolStripMenuItem = New ToolStripMenuItem
        ObjToolStripMenuItem = TryCast(sender, ToolStripMenuItem)

        ' Old items are cleared first so repeated hovers do not stack duplicates.
        If ObjToolStripMenuItem.DropDownItems.Count > 0 Then
            ObjToolStripMenuItem.DropDownItems.Clear()
        End If

        If MyDataTable Is Nothing Then
            Exit Sub
        End If

        If MyDataTable.Rows.Count = 0 Then
            MyDataTable.Dispose()
            Exit Sub
        End If
        For i = 0 To MyDataTable.Rows.Count - 1
            ObjSubMenuItem = New ToolStripMenuItem
            ObjSubMenuItem.Text = MyDataTable.Rows(i)("ReportName")
            ' The report id is stored in the item name, e.g. report 12 becomes rptCopy_12, and
            ' read back on click.
            ObjSubMenuItem.Name = "rptCopy_" & MyDataTable.Rows(i)("ReportId").ToString
            AddHandler ObjSubMenuItem.Click, AddressOf ObjSubMenuItem_Click
            ObjToolStripMenuItem.DropDownItems.Add(ObjSubMenuItem)
        Next
    End Sub

    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click
        ' Deletes child rows before their parents, from signature log and tag graphs down to the
        ' Reports row, in one chained statement.
        If MsgBox("ARE YOU SURE YOU WANT To DELETE RECORD", vbYesNo) = vbNo Then Exit Sub
        strQuery = "DELETE FROM Reports_E_Signature_Log WHERE ReportId=" & lngRecordId
        strQuery += ";DELETE FROM Reports_Tables_Cells_Controls_Tags_Graph WHERE ReportId=" & lngRecordId
        strQuery += ";DELETE FROM Reports_Tables_Cells_Controls_Tags WHERE ReportId=" & lngRecordId
        strQuery += ";DELETE FROM Reports_Tables_Cells_Controls WHERE ReportId=" & lngRecordId
        strQuery += ";DELETE FROM Reports_Tables_Cells WHERE ReportId=" & lngRecordId
        strQuery += ";DELETE FROM Reports_Tables WHERE ReportId=" & lngRecordId
        strQuery += ";DELETE FROM Reports WHERE ReportId=" & lngRecordId
        ' Only a result of 1 refreshes: the type handler refills the list, which can select a
        ' report, and lngRecordId is then set to 0 before the tab is redrawn.
        If UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True) = 1 Then
            cmbReportType_SelectedIndexChanged(Nothing, Nothing)
            lngRecordId = 0
            DisplayOperation(tbReport.SelectedIndex)
            MsgBox("RECORD DELETED SUCESSFULLY", vbInformation)
        End If
    End Sub

    ' Joined to each report item by AddHandler alone: a Handles clause as well copied the section twice.
    Private Sub ObjSubMenuItem_Click(sender As Object, e As EventArgs)
        ' The source id comes from the item name, e.g. rptCopy_12 gives 12, and the section to
        ' copy from the selected tab.
        If sender.Name.ToString.Contains("rptCopy_") = False Then Exit Sub

        If MsgBox("ARE YOU SURE YOU WANT To COPY SECTION?", vbYesNo) = vbNo Then Exit Sub

        DisplayPleaseWaitControl(frmWait, True)
        ' The short delay lets the wait control show before the copy starts.
        Delay(1)

        objCopySection = New CopySection()
        If objCopySection.CopySection(CLng(sender.name.ToString.Replace("rptCopy_", String.Empty)), lngRecordId, GetReportSection()) Then
            DisplayOperation(tbReport.SelectedIndex)
            MsgBox("SECTION COPIED SUCESSFULLY.", vbInformation)
        End If

        ' The wait control is hidden whether or not the copy succeeded.
        DisplayPleaseWaitControl(frmWait, False)
    End Sub

    ''' <summary>
    ''' Setting DataSource before ValueMember in PopulateReport can raise this event while
    ''' SelectedValue is still a row view, which the IsNumeric test rejects.
    ''' </summary>
    Private Sub lstReports_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstReports.SelectedIndexChanged
        If lstReports.SelectedIndex = -1 Then Exit Sub

        If IsNumeric(lstReports.SelectedValue) = False Then Exit Sub
        lngRecordId = lstReports.SelectedValue
        ' Any report change redraws starting from the first tab.
        DisplayOperation(0)
    End Sub

    ''' <summary>
    ''' Clears tables, cells and controls of the current report but leaves its tags and Reports row,
    ''' and empties only the PH panel.
    ''' </summary>
    Private Sub Button3_Click_1(sender As Object, e As EventArgs) Handles Button3.Click
        strQuery = "Delete from Reports_Tables Where ReportId=" & lngRecordId
        strQuery += ";Delete from Reports_Tables_Cells Where ReportId=" & lngRecordId
        strQuery += ";Delete from Reports_Tables_Cells_Controls Where ReportId=" & lngRecordId

        If UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True) = 1 Then
            flpPH.Controls.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Public so other code can refresh the list; index 0 is treated as no choice, and resetting
    ''' the unit to index 0 fires the unit handler, which then exits.
    ''' </summary>
    Public Sub cmbReportType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbReportType.SelectedIndexChanged
        If blnFormLoad = True Then Exit Sub
        If cmbReportType.SelectedIndex <= 0 Then Exit Sub
        If cmbUnit.Items.Count > 0 Then cmbUnit.SelectedIndex = 0
        PopulateReport()
        tbReport.SelectedIndex = 0
        ' Called with Nothing as sender to load the report selected after the refill.
        lstReports_SelectedIndexChanged(Nothing, e)
    End Sub

    Private Sub flpDS_Paint(sender As Object, e As PaintEventArgs) Handles flpDS.Paint

    End Sub

    Private Sub cmbUnit_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbUnit.SelectedIndexChanged
        If blnFormLoad = True Then Exit Sub
        ' Index 0 means all units; the list is refilled only for a specific unit.
        If cmbUnit.SelectedIndex <= 0 Then Exit Sub
        PopulateReport()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Turning the timer off first makes this a one-time setup.
        Timer1.Enabled = False
        Try
            ' While this flag is set the type and unit handlers exit, so filling the combos does
            ' not refill the report list.
            blnFormLoad = True
            lngRecordId = 0


            DisplayPleaseWaitControl(frmWait, True)
            Delay(1)

            ApplicationSetup_DT = GetSQLiteDataTable("Select * FROM ApplicationSetup", strConfigDBName, True)

            mobProjectRelatedFunction.PopulateUnit(cmbUnit, "Unit")
            mobProjectRelatedFunction.PopulateReportType(cmbReportType)

            objTagConfig = AddTagConfigControl(Me)
            objGraph = AddGraphControl(Me)
            objReports = AddReportControl(Me)
            objWhereClause = AddWhereClauseControl(Me)
            objReportSection = AddReportSectionControl(Me)
            objMoveRowCol = AddMoveRowColControl(Me)

            ' -1 for both marks no table cell chosen, which PageHeaderMenu_Click checks.
            introw = -1
            intcolumn = -1

            DisplayPleaseWaitControl(frmWait, False)
        Catch ex As Exception
        Finally
            ' Finally always clears the flag and hides the wait control, even when a step throws
            ' and the Catch drops the error.
            blnFormLoad = False
            frmWait.Visible = False
        End Try
    End Sub
    Private Sub PopulateReportPageHeader()
        MyDataTable = GetSQLiteDataTable("Select * FROM ApplicationSetup", strConfigDBName, True)

        tblLayout = New TableLayoutPanel
    End Sub
    Private Sub mnuVertical_Click(sender As Object, e As EventArgs) Handles mnuVertical.Click, mnuHorizontal.Click
        Dim objFlowLayout As FlowLayoutPanel = Nothing
        If lngRecordId = 0 Then
            MsgBox("PLEASE Select Or CREATE REPORT", vbInformation)
            cmdReports.Focus()
            Exit Sub
        End If
        ' Needs a saved report; the chosen menu sets V or H for the current section's flow column.
        If MsgBox("ARE YOU SURE YOU WANT To TOGGLE PLACEMENT FLOW", vbYesNo, strApplicationName) = vbNo Then Exit Sub
        strQuery = "UPDATE Reports Set "
        ' The selected tab's section code selects both the Reports column and the panel.
        If GetReportSection() = "PH" Then
            strQuery += " PHControlFlow="
            objFlowLayout = flpPH
        ElseIf GetReportSection() = "PHL" Then
            strQuery += " PHLControlFlow="
            objFlowLayout = flpPHL
        ElseIf GetReportSection() = "PHR" Then
            strQuery += " PHRControlFlow="
            objFlowLayout = flpPHR
        ElseIf GetReportSection() = "RH" Then
            strQuery += " RHControlFlow="
            objFlowLayout = flpRH
        ElseIf GetReportSection() = "DS" Then
            strQuery += " DSControlFlow="
            objFlowLayout = flpDS
        ElseIf GetReportSection() = "RF" Then
            strQuery += " RFControlFlow="
            objFlowLayout = flpRF
        ElseIf GetReportSection() = "PF" Then
            strQuery += " PFControlFlow="
            objFlowLayout = flpPF
        End If
        If sender.Name = "mnuVertical" Then
            strQuery += "'V'"
        Else
            strQuery += "'H'"
        End If
        strQuery += " WHERE ReportId=" & lngRecordId

        ' The panel direction changes only after the update returns 1, V giving TopDown and H
        ' LeftToRight.
        If UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True) = 1 Then
            If sender.Name = "mnuVertical" Then
                objFlowLayout.FlowDirection = Windows.Forms.FlowDirection.TopDown
            Else
                objFlowLayout.FlowDirection = Windows.Forms.FlowDirection.LeftToRight
            End If
        End If
    End Sub

    Private Sub PopulateReport()
        ' The old source is released before the new query is bound.
        lstReports.DataSource = Nothing

        ' Single quotes are doubled for SQL, e.g. a value a'b is sent as a''b.
        strQuery = "Select ReportId, ReportName FROM Reports WHERE ReportType='" & Convert.ToString(cmbReportType.SelectedValue).Replace("'", "''") & "'"
        ' The unit filter applies only above index 0, so index 0 lists all units.
        If cmbUnit.SelectedIndex > 0 Then
            strQuery += " AND UnitId='" & Convert.ToString(cmbUnit.SelectedValue).Replace("'", "''") & "'"
        End If
        strQuery += " Order By ReportName"
        MyDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True)
        lstReports.DataSource = MyDataTable
        lstReports.DisplayMember = "ReportName"
        lstReports.ValueMember = "ReportId"
    End Sub
End Class
