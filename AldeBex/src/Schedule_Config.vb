' Gives a Windows Forms screen for creating, editing, finding and deleting report schedules. Each
' schedule is kept in two places: a Reports_Schedule row in the SQLite config database and a
' Windows Task Scheduler task with the same name, managed through clsScheduleTask. Load fills the
' schedule-type and report-type combos and wires the toolbar buttons. DisplayOperation loads a
' record into the controls and leaves it in myDataTable. Save writes the row and then creates or
' updates the task. On edit, the save compares against myDataTable to write per-field audit
' entries, so DisplayOperation must have run for the current record before an update.
Imports System.Data.SQLite
Imports Microsoft.Win32.TaskScheduler
Imports AldeBex_Class
Imports AldeBex_Functions
Public Class Schedule_Config
    ''' <summary>
    ''' Shared toolbar control. Its strMode ("A" add, "E" edit), myDataSet and lngRecordIndex carry
    ''' the form's mode and navigation position.
    ''' </summary>
    Friend frmtoolBar As ucToolBar
    Dim MyDataSet As DataSet
    ''' <summary>
    ''' At load this holds the report-type list bound to cmbReportType. After DisplayOperation it
    ''' holds the single Reports_Schedule row that the update branch of cmdSave_Click compares
    ''' against for auditing.
    ''' </summary>
    Dim myDataTable As DataTable
    Dim MyTempDataTable As DataTable
    ''' <summary>
    ''' Current contents of chkReports, either reports or SQL sources. CallWizard hands it on to the
    ''' wizard.
    ''' </summary>
    Dim MyReportDataTable As DataTable
    Dim strQuery As String
    Dim strReportIds As String
    Dim strScheduleDays As String
    Dim strScheduleMonths As String
    Dim strScheduleDates As String
    Dim dtrv As DataRowView
    Dim dtr As DataRow
    Dim strScheduleDateTime As String
    Dim intEmailOption As Integer
    Dim blnScheduleStatus As Boolean
    ''' <summary>
    ''' Set by DisplayOperation from the stored row and reused by the update branch of Save, so its
    ''' value carries over from load to save for the same record.
    ''' </summary>
    Dim strLastScheduleExecDate As String
    Dim objScheduleTask As clsScheduleTask

    Private Sub Schedule_Config_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FormSettings(Me)
        frmtoolBar = New ucToolBar
        frmtoolBar.strAccess = strFormAccess
        Me.Controls.Add(frmtoolBar)
        ' Places the toolbar near the top-right corner, 25 pixels in from the form's right edge.
        frmtoolBar.Location = New Point(Width - frmtoolBar.Width - 25, Top + 3)
        frmtoolBar.BringToFront()
        lblFormName.Text = "SCHEDULE CONFIG"
        frmWait = AddPleaseWaitControl(Me)
        ' Toolbar buttons live on a runtime-created user control, so their handlers are attached
        ' here rather than with Handles clauses.
        AddHandler frmtoolBar.cmdAdd.Click, AddressOf cmdAdd_Click
        AddHandler frmtoolBar.cmdSave.Click, AddressOf cmdSave_Click
        AddHandler frmtoolBar.cmdDelete.Click, AddressOf cmdDelete_Click
        AddHandler frmtoolBar.cmdFind.Click, AddressOf cmdFind_Click
        AddHandler frmtoolBar.cmdFirst.Click, AddressOf Navigation_Click
        AddHandler frmtoolBar.cmdPrevious.Click, AddressOf Navigation_Click
        AddHandler frmtoolBar.cmdNext.Click, AddressOf Navigation_Click
        AddHandler frmtoolBar.cmdLast.Click, AddressOf Navigation_Click
        ' Fills the schedule types before the report types and then clears the lists. The
        ' schedule-type change handler resets the check lists and DataDays when the combo gets its
        ' first selection.
        PopulateScheduleType(cmbScheduleType)
        PopulateReportType()
        ClearLocalControls()
    End Sub

    Private Sub Navigation_Click(sender As Object, e As EventArgs)
        ' The first column of the toolbar's dataset row is the ScheduleId. It is passed together
        ' with the dataset and index so DisplayOperation can hand them back to the toolbar.
        DisplayOperation(frmtoolBar.myDataSet.Tables(0).Rows(frmtoolBar.lngRecordIndex).Item(0), frmtoolBar.myDataSet, frmtoolBar.lngRecordIndex)
    End Sub

    Private Sub cmdFind_Click(sender As Object, e As EventArgs)
        If MsgBox("ARE YOU SURE YOU WANT TO CHANGE TO FIND RECORDS MODE ", vbYesNo) = vbNo Then Exit Sub
        Dim search As New Search_Form
        search.strFilterParameter = New String() {"Schedule Name"}
        search.strFilterParameterColumn = New String() {"ScheduleName"}
        search.strColWidth = New String() {"0", "125", "400"}
        ' The first selected column is ScheduleId and gets width 0 in strColWidth, so it is hidden
        ' while the type and name columns show. The CASE maps stored codes to readable names.
        search.strSearchQuery = "Select ScheduleId,(Case ScheduleType When 'D' Then 'Daily' When 'W' Then 'Weekly' When 'M' Then 'Monthly' When 'Y' Then 'Yearly' End) as Type, ScheduleName as [Schedule Name] from Reports_Schedule"
        ' The id is appended to this text, so it deletes only the Reports_Schedule row. No Task
        ' Scheduler task or detail rows are removed through this path.
        search.strDeleteQuery = "Delete from Reports_Schedule Where ScheduleId ="
        search.frmActiveForm = Me
        search.pnlDate.Visible = False
        search.cmdDelete.Visible = True
        search.strSearchOrderBy = "ScheduleType,ScheduleName"
        search.Timer1.Enabled = True
        search.ShowDialog()
    End Sub
    Private Sub cmdDelete_Click(sender As Object, e As EventArgs)
        Try
            If txtRecordId.Text.Trim = String.Empty Then
                MsgBox("SELECT RECORD TO DELETE", vbInformation)
                Exit Sub
            End If
            If MsgBox("ARE YOU SURE YOU WANT TO DELETE RECORD", vbYesNo) = vbNo Then Exit Sub
            objScheduleTask = New clsScheduleTask
            ' The task is removed first. DeleteTask returns "1" on success, otherwise a message
            ' that is shown instead, and the database rows are then left untouched.
            strQuery = objScheduleTask.DeleteTask(txtScheduleName.Text)
            If strQuery = "1" Then
                ' The schedule row is deleted before its detail rows. The detail delete and the
                ' audit entry run only when this delete reports 1.
                strQuery = "Delete from Reports_Schedule where ScheduleId = " & txtRecordId.Text
                If UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True) = 1 Then
                    strQuery = "DELETE FROM Reports_Schedule_Details WHERE ScheduleId = " & txtRecordId.Text
                    If UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True) = 1 Then
                        MsgBox("RECORD DELETED SUCESSFULLY", vbInformation)
                    End If
                    UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Schedule Config", txtScheduleName.Text, "", strRecordDelete)
                End If
                ' The form returns to add mode with empty controls whether or not the database
                ' deletes succeeded, as long as the task was removed.
                frmtoolBar.SaveValidate()
                ClearControls(Me)
                ClearLocalControls()
                frmtoolBar.strMode = "A"
                cmdSetting.Visible = False
                txtScheduleName.Focus()
            Else
                MsgBox(strQuery, vbInformation)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, vbInformation)
        End Try
    End Sub
    Private Sub cmdSave_Click(sender As Object, e As EventArgs)
        objScheduleTask = New clsScheduleTask
        ' CSV_Config points the shared path at DataProcessing.exe; report schedules run the scheduler.
        strSchedularFilePath = Application.StartupPath & "\Schedular.exe"
        If txtScheduleName.Text.Trim.Length = 0 Then
            MsgBox("PLEASE ENTER SCHEDULE NAME", vbInformation)
            txtScheduleName.Focus()
            Exit Sub
        End If
        ' Index 0 is the placeholder row "SELECT REPORT TYPE" inserted by PopulateReportType, so
        ' it counts as no choice.
        If cmbReportType.SelectedIndex = 0 Then
            MsgBox("PLEASE SELECT REPORT TYPE", vbInformation)
            cmbReportType.Focus()
            Exit Sub
        End If
        ' For the "DB" type chkReports lists database sources rather than reports, which is why
        ' the two empty-list checks show different messages.
        If chkReports.CheckedItems.Count = 0 And cmbReportType.SelectedValue <> "DB" Then
            MsgBox("PLEASE SELECT REPORT FROM LIST", vbInformation)
            chkReports.Focus()
            Exit Sub
        End If
        If chkReports.CheckedItems.Count = 0 And cmbReportType.SelectedValue = "DB" Then
            MsgBox("PLEASE SELECT DATABASE FROM LIST", vbInformation)
            chkReports.Focus()
            Exit Sub
        End If
        If txtFolderPath.Text.Trim.Length = 0 Then
            MsgBox("PLEASE SELECT FILE PATH", vbInformation)
            txtFolderPath.Focus()
            Exit Sub
        End If
        ' Indices follow the insertion order in PopulateScheduleType: 0 Daily, 1 Weekly, 2
        ' Monthly, 3 Yearly. Weekly allows exactly one day.
        If cmbScheduleType.SelectedIndex = 1 Then
            If chkScheduleDays.CheckedItems.Count = 0 Then
                MsgBox("PLEASE SELECT DAY FROM LIST", vbInformation)
                chkScheduleDays.Focus()
                Exit Sub
            ElseIf chkScheduleDays.CheckedItems.Count > 1 Then
                MsgBox("PLEASE SELECT ONLY 1 DAY FROM LIST", vbInformation)
                chkScheduleDays.Focus()
                Exit Sub
            End If
        End If
        ' Monthly needs at least one month and one date. Yearly also needs them, but allows
        ' exactly one of each, which is why the yearly last-run date can apply Val to the whole
        ' list string.
        If cmbScheduleType.SelectedIndex = 2 Or cmbScheduleType.SelectedIndex = 3 Then
            If chkScheduleMonths.CheckedItems.Count = 0 Then
                MsgBox("PLEASE SELECT MONTHS FROM LIST", vbInformation)
                chkScheduleMonths.Focus()
                Exit Sub
            ElseIf chkScheduleDates.CheckedItems.Count = 0 Then
                MsgBox("PLEASE SELECT DATE FROM LIST", vbInformation)
                chkScheduleDates.Focus()
                Exit Sub
            ElseIf cmbScheduleType.SelectedIndex = 3 And chkScheduleMonths.CheckedItems.Count > 1 Then
                MsgBox("PLEASE SELECT ONLY 1 MONTH FROM LIST", vbInformation)
                chkScheduleMonths.Focus()
                Exit Sub
            ElseIf cmbScheduleType.SelectedIndex = 3 And chkScheduleDates.CheckedItems.Count > 1 Then
                MsgBox("PLEASE SELECT ONLY 1 DATE FROM LIST", vbInformation)
                chkScheduleDates.Focus()
                Exit Sub
            End If
        End If
        ' Report type "BH" may only be scheduled Daily. The check runs on the combo value, not the
        ' index.
        If cmbReportType.SelectedValue = "BH" And cmbScheduleType.SelectedValue <> "D" Then
            MsgBox("PLEASE SELECT SCHEDULE TYPE DAILY FOR BATCH REPORT", vbInformation)
            cmbScheduleType.Focus()
            Exit Sub
        End If
        If optEmailOptionYes.Checked Then
            If txtEmailSubject.Text = String.Empty Then
                MsgBox("PLEASE ENTER EMAIL SUBJECT", vbInformation)
                txtEmailSubject.Focus()
                Exit Sub
            ElseIf txtEmailAddress.Text = String.Empty Then
                MsgBox("PLEASE ENTER EMAIL ADDRESS", vbInformation)
                txtEmailAddress.Focus()
                Exit Sub
            Else
                Dim strEmailList() As String = txtEmailAddress.Text.Split(",")
                For EmailCount = 0 To strEmailList.Length - 1
                    If IsValidEmailFormat(strEmailList(EmailCount)) = False Then
                        MsgBox("PLEASE ENTER VALID EMAIL ADDRESS", vbInformation)
                        txtEmailAddress.Focus()
                        Exit Sub
                    End If
                Next
            End If
            If txtEmailContent.Text = String.Empty Then
                MsgBox("PLEASE ENTER EMAIL CONTENT", vbInformation)
                txtEmailContent.Focus()
                Exit Sub
            End If
        End If
        ' Schedule names must be unique. When editing, the current record is excluded so that
        ' saving without a rename does not collide with itself.
        strQuery = "Select ScheduleId From Reports_Schedule Where ScheduleName= '" & ReplaceStr1(txtScheduleName.Text) & "'"
        If txtRecordId.Text <> String.Empty Then strQuery += " And ScheduleId <> " & txtRecordId.Text
        ' This local declaration shadows the field of the same name, so the field is not touched
        ' here.
        Dim MyTempDataTable As DataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
        If MyTempDataTable.Rows.Count > 0 Then
            MsgBox("SCHEDULE NAME ALREADY EXIST", vbInformation)
            txtScheduleName.Focus()
            MyTempDataTable.Dispose()
            Exit Sub
        Else
            MyTempDataTable.Dispose()
        End If
        ' Fills strReportIds from the checked chkReports items before the SQL is built.
        GetReportIds()
        strScheduleDays = String.Empty
        ' Days, months and dates are stored as comma-separated zero-based item indices. For
        ' example, checking the first, sixth and twelfth months stores "0,5,11".
        If chkScheduleDays.Visible = True Then
            For ScheduleDay As Integer = 0 To chkScheduleDays.Items.Count - 1
                If chkScheduleDays.GetItemChecked(ScheduleDay) Then
                    If strScheduleDays <> String.Empty Then strScheduleDays += ","
                    strScheduleDays += ScheduleDay.ToString
                End If
            Next
        End If
        strScheduleMonths = String.Empty
        If chkScheduleDates.Visible = True Or chkScheduleMonths.CheckedItems.Count > 0 Then
            For ScheduleMonth As Integer = 0 To chkScheduleMonths.Items.Count - 1
                If chkScheduleMonths.GetItemChecked(ScheduleMonth) Then
                    If strScheduleMonths <> String.Empty Then strScheduleMonths += ","
                    strScheduleMonths &= ScheduleMonth
                End If
            Next
        End If
        strScheduleDates = String.Empty
        If chkScheduleDates.Visible = True Or chkScheduleDates.CheckedItems.Count > 0 Then
            For ScheduleDate As Integer = 0 To chkScheduleDates.Items.Count - 1
                If chkScheduleDates.GetItemChecked(ScheduleDate) Then
                    If strScheduleDates <> String.Empty Then strScheduleDates += ","
                    strScheduleDates &= ScheduleDate
                End If
            Next
        End If
        ' This is the start date and time stored in the row. The task itself is later created ten
        ' minutes after this value.
        strScheduleDateTime = TranslateDate(dtpStartDate.Value) & " " & TranslateTime(dtpScheduleTime.Value)
        intEmailOption = 0
        If optEmailOptionYes.Checked Then intEmailOption = 1
        blnScheduleStatus = False
        If optActive.Checked Then blnScheduleStatus = True
        ' These bit masks and date list are handed to clsScheduleTask for building the task
        ' trigger. They are computed from the checks even when the schedule type does not use
        ' them.
        objScheduleTask.objDaysOfTheWeek = GetDaysOfTheWeek()
        objScheduleTask.objMonthsOfTheYear = GetMonthsOfTheYear()
        objScheduleTask.objDaysOfMonth = GetDaysOfMonth()
        ' The state of the final date item goes to blnLastDay. GetDaysOfMonth drops the value 32
        ' derived from that same item, so it travels only through this flag.
        If chkScheduleDates.GetItemChecked(chkScheduleDates.Items.Count - 1) Then
            objScheduleTask.blnLastDay = True
        Else
            objScheduleTask.blnLastDay = False
        End If
        If txtRecordId.Text = "" Then
            If cmbScheduleType.SelectedValue = "D" Then
                ' Daily: the first recorded last run is the start date minus DataDays days. For
                ' example, a start on the 10th with DataDays 3 gives the 7th, followed by the
                ' chosen time.
                strLastScheduleExecDate = TranslateDate(dtpStartDate.Value.AddDays(-Val(cmbDataDays.Text))) & TranslateTime(dtpScheduleTime.Value)
            ElseIf cmbScheduleType.SelectedValue = "W" Then
                ' Weekly: the offset is the checked day index minus today's DayOfWeek (Sunday is
                ' 0). Checked day 1 when today is 3 gives -2, then 2+7=9 days before the start
                ' date. A zero or positive offset always gives 7 days. Only the first checked day
                ' is used.
                For ExecDay As Integer = 0 To 6
                    If chkScheduleDays.GetItemChecked(ExecDay) Then
                        strLastScheduleExecDate = ExecDay - DateAndTime.Now.DayOfWeek
                        If Val(strLastScheduleExecDate) < 0 Then
                            strLastScheduleExecDate = Math.Abs(Val(strLastScheduleExecDate)) + 7
                        Else
                            strLastScheduleExecDate = 7
                        End If
                        strLastScheduleExecDate = TranslateDate(dtpStartDate.Value.AddDays(-Val(strLastScheduleExecDate))) & TranslateTime(dtpScheduleTime.Value)
                        Exit For
                    End If
                Next
            ElseIf cmbScheduleType.SelectedValue = "M" Then
                ' Monthly: the start moves back one minute before its date part is taken, and then
                ' the chosen time is appended.
                strLastScheduleExecDate = TranslateDate(dtpStartDate.Value.AddMinutes(-1)) & TranslateTime(dtpScheduleTime.Value)
            ElseIf cmbScheduleType.SelectedValue = "Y" Then
                ' Yearly: the single stored month and date indices are turned into one-based
                ' numbers. For example, months "2" and dates "14" give the start year, -3-15, and
                ' 23:59:59, which TranslateDateTime then normalises.
                strLastScheduleExecDate = dtpStartDate.Value.Year & "-" & Val(strScheduleMonths) + 1 & "-" & Val(strScheduleDates) + 1 & " 23:59:59"
                strLastScheduleExecDate = TranslateDateTime(strLastScheduleExecDate)
            End If
            ' ScheduleStatus is written as 0 when active and 1 when inactive. DisplayOperation
            ' reads 0 back as active. Text fields go through ReplaceStr1 or doubled quotes because
            ' the SQL is built by concatenation.
            strQuery = "INSERT INTO Reports_Schedule (ScheduleName,ScheduleStatus,ReportType,ReportIds,ScheduleType,ScheduleDateTime,DataDays,FolderPath,ScheduleDays,ScheduleMonths,ScheduleDates " &
                                                     ",EmailOption,EmailAddress,EmailSubject,EmailContent,LastScheduleExecDate,CreatedBy,ModifedBy) " &
                                               " VALUES('" & ReplaceStr1(txtScheduleName.Text.Trim) & "'," & IIf(blnScheduleStatus, 0, 1) &
                                                        ",'" + cmbReportType.SelectedValue + "','" & strReportIds & "'," &
                                                        "'" & cmbScheduleType.SelectedValue & "','" & strScheduleDateTime & "','" & cmbDataDays.Text & "','" & txtFolderPath.Text.Replace("'", "''") & "'," &
                                                        "'" & strScheduleDays & "','" & strScheduleMonths & "','" & strScheduleDates & "','" & intEmailOption.ToString & "'," &
                                                        "'" & ReplaceStr1(txtEmailAddress.Text) & "','" & ReplaceStr1(txtEmailSubject.Text) & "','" &
                                                        ReplaceStr1(txtEmailContent.Text) & "'," & "'" & strLastScheduleExecDate & "','" & strLoginName & "','" & strLoginName & "')"
            ' InsertSQLLiteRecordQuery's result goes straight into txtRecordId. A value above 0 is
            ' treated as the new ScheduleId, and any other value lands in the failure branch.
            txtRecordId.Text = InsertSQLLiteRecordQuery(strQuery, strConfigDBName, True)
            If Val(txtRecordId.Text) > 0 Then
                UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Schedule Config", "", ReplaceStr1(txtScheduleName.Text.Trim), strRecordInsert)
                ' The task starts ten minutes after the stored time. For example, a stored 08:00
                ' becomes a task at 08:10. The Date result is kept in the string field.
                strScheduleDateTime = DateAdd(DateInterval.Minute, 10, Convert.ToDateTime(strScheduleDateTime))
                ' A leftover task with the same name is removed so that CreateTask starts from a
                ' clean state.
                If objScheduleTask.GetTask(txtScheduleName.Text) IsNot Nothing Then objScheduleTask.DeleteTask(txtScheduleName.Text)
                ' Yearly schedules are registered as monthly tasks ("M"). The month and date masks
                ' set earlier are what restrict them to one date a year.
                strQuery = objScheduleTask.CreateTask(IIf(cmbScheduleType.SelectedValue = "Y", "M", cmbScheduleType.SelectedValue),
                                                      txtScheduleName.Text, String.Empty, txtRecordId.Text, strScheduleDateTime, blnScheduleStatus, 0)
                If strQuery = "1" Then
                    MsgBox("NEW RECORD SAVED SUCESSFULLY", vbInformation)
                    CallWizard()
                    ClearControls(Me)
                    ClearLocalControls()
                Else
                    ' If the task cannot be created, the inserted row is deleted and the id
                    ' cleared. The next Save then inserts again instead of updating a record that
                    ' has no task.
                    UpdateSQLLiteTabelQuery("DELETE FROM Reports_Schedule WHERE ScheduleId=" & txtRecordId.Text, strConfigDBName, True)
                    txtRecordId.Text = String.Empty
                    MsgBox(strQuery, vbInformation)
                End If
            Else
                MsgBox("FAILED To SAVED RECORD", vbInformation)
            End If
        Else
            ' The last-run date loaded by DisplayOperation keeps its date, but takes the currently
            ' chosen time. An empty value stays empty.
            If strLastScheduleExecDate <> String.Empty Then strLastScheduleExecDate = TranslateDate(strLastScheduleExecDate) & TranslateTime(dtpScheduleTime.Value)
            strQuery = "Update Reports_Schedule Set ScheduleName='" & ReplaceStr1(txtScheduleName.Text.Trim) & "',ReportType='" & cmbReportType.SelectedValue & "'," &
                                                   "ReportIds='" & strReportIds & "'," &
                                                   "ScheduleType='" & cmbScheduleType.SelectedValue & "'," &
                                                   "ScheduleStatus='" & IIf(blnScheduleStatus, 0, 1) & "'," &
                                                   "ScheduleDateTime='" & strScheduleDateTime & "'," &
                                                   "LastScheduleExecDate='" & strLastScheduleExecDate & "'," &
                                                   "DataDays='" & cmbDataDays.Text & "'," &
                                                   "FolderPath='" & txtFolderPath.Text.Replace("'", "''") & "'," &
                                                   "ScheduleDays='" & strScheduleDays & "'," &
                                                   "ScheduleMonths='" & strScheduleMonths & "'," &
                                                   "ScheduleDates='" & strScheduleDates & "'," &
                                                   "EmailOption='" & intEmailOption.ToString & "'," &
                                                   "EmailAddress='" & txtEmailAddress.Text.Replace("'", "''") & "'," &
                                                   "EmailSubject='" & ReplaceStr1(txtEmailSubject.Text.Trim) & "'," &
                                                   "EmailContent='" & ReplaceStr1(txtEmailContent.Text.Trim) & "'," &
                                                   "ModifedDate='" & TranslateDateTime(Now.ToString) & "'," &
                                                   "ModifedBy='" & ReplaceStr1(strLoginName) & "' " &
                                                   "WHERE ScheduleId=" & txtRecordId.Text
            If UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True) > 0 Then
                ' The unshifted time is kept for the audit comparison, since strScheduleDateTime
                ' is moved ten minutes forward for the task.
                Dim strStoredDateTime As String = strScheduleDateTime
                strScheduleDateTime = DateAdd(DateInterval.Minute, 10, Convert.ToDateTime(strScheduleDateTime))
                ' A renamed schedule no longer matches its old task name, so the old task is removed.
                Dim strOldScheduleName As String = myDataTable.Rows(0)("ScheduleName").ToString
                If strOldScheduleName <> txtScheduleName.Text AndAlso objScheduleTask.GetTask(strOldScheduleName) IsNot Nothing Then objScheduleTask.DeleteTask(strOldScheduleName)
                ' A missing task, for example after a rename, is created. An existing one is
                ' updated in place. Either way strQuery ends up holding the task result.
                If objScheduleTask.GetTask(txtScheduleName.Text) Is Nothing Then
                    strQuery = objScheduleTask.CreateTask(IIf(cmbScheduleType.SelectedValue = "Y", "M", cmbScheduleType.SelectedValue),
                                                      txtScheduleName.Text, String.Empty, txtRecordId.Text, strScheduleDateTime, blnScheduleStatus, 0)
                Else
                    strQuery = objScheduleTask.UpdateTask(IIf(cmbScheduleType.SelectedValue = "Y", "M", cmbScheduleType.SelectedValue),
                                                      txtScheduleName.Text.Trim, String.Empty, txtRecordId.Text, strScheduleDateTime, blnScheduleStatus, 0)
                End If
                ' Each changed column gets its own audit entry with its old and new value. The old
                ' values come from myDataTable as loaded by DisplayOperation, before this update.
                If ReplaceStr1(txtScheduleName.Text.Trim) <> myDataTable.Rows(0)("ScheduleName") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Schedule Name", myDataTable.Rows(0)("ScheduleName") & "", ReplaceStr1(txtScheduleName.Text.Trim), strRecordUpdate)
                If cmbReportType.SelectedValue <> myDataTable.Rows(0)("ReportType") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Report Type", myDataTable.Rows(0)("ReportType") & "", cmbReportType.SelectedValue, strRecordUpdate)
                If strReportIds <> myDataTable.Rows(0)("ReportIds") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Report Ids", myDataTable.Rows(0)("ReportIds") & "", strReportIds, strRecordUpdate)
                If cmbScheduleType.SelectedValue <> myDataTable.Rows(0)("ScheduleType") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Schedule Type", myDataTable.Rows(0)("ScheduleType") & "", cmbScheduleType.SelectedValue, strRecordUpdate)
                ' Status is compared in its stored form, 0 for active and 1 for inactive.
                If IIf(blnScheduleStatus, 0, 1) <> myDataTable.Rows(0)("ScheduleStatus") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Schedule Status", myDataTable.Rows(0)("ScheduleStatus") & "", IIf(blnScheduleStatus, 0, 1), strRecordUpdate)
                If strStoredDateTime <> myDataTable.Rows(0)("ScheduleDateTime") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Schedule DateTime", myDataTable.Rows(0)("ScheduleDateTime") & "", strStoredDateTime, strRecordUpdate)
                If strLastScheduleExecDate <> myDataTable.Rows(0)("LastScheduleExecDate") & "" Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Last Schedule Exec Date", myDataTable.Rows(0)("LastScheduleExecDate") & "", strLastScheduleExecDate, strRecordUpdate)
                If cmbDataDays.Text <> myDataTable.Rows(0)("DataDays") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Data Days", myDataTable.Rows(0)("DataDays") & "", cmbDataDays.Text, strRecordUpdate)
                If txtFolderPath.Text <> myDataTable.Rows(0)("FolderPath") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Folder Path", myDataTable.Rows(0)("FolderPath") & "", txtFolderPath.Text, strRecordUpdate)
                If strScheduleDays <> myDataTable.Rows(0)("ScheduleDays") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Schedule Days", myDataTable.Rows(0)("ScheduleDays") & "", strScheduleDays, strRecordUpdate)
                If strScheduleMonths <> myDataTable.Rows(0)("ScheduleMonths") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Schedule Months", myDataTable.Rows(0)("ScheduleMonths") & "", strScheduleMonths, strRecordUpdate)
                If strScheduleDates <> myDataTable.Rows(0)("ScheduleDates") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Schedule Dates", myDataTable.Rows(0)("ScheduleDates") & "", strScheduleDates, strRecordUpdate)
                If intEmailOption.ToString <> myDataTable.Rows(0)("EmailOption") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Email Option", myDataTable.Rows(0)("EmailOption") & "", intEmailOption.ToString, strRecordUpdate)
                If txtEmailAddress.Text <> myDataTable.Rows(0)("EmailAddress") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Email Address", myDataTable.Rows(0)("EmailAddress") & "", txtEmailAddress.Text, strRecordUpdate)
                If ReplaceStr1(txtEmailSubject.Text.Trim) <> myDataTable.Rows(0)("EmailSubject") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Email Subject", myDataTable.Rows(0)("EmailSubject") & "", ReplaceStr1(txtEmailSubject.Text.Trim), strRecordUpdate)
                If ReplaceStr1(txtEmailContent.Text.Trim) <> myDataTable.Rows(0)("EmailContent") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Email Content", myDataTable.Rows(0)("EmailContent") & "", ReplaceStr1(txtEmailContent.Text.Trim), strRecordUpdate)


                ' The row has already been updated at this point. This message reports only the
                ' task outcome, and the wizard opens only when the task succeeded.
                If strQuery = "1" Then
                    MsgBox("RECORD UPDATED SUCESSFULLY", vbInformation)
                    CallWizard()
                Else
                    MsgBox(strQuery, vbInformation)
                End If
            Else
                MsgBox("FAILED TO UPDATE RECORD", vbInformation)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds a comma list of the ValueMember column (ReportId or SourceId) for each checked item,
    ''' in list order. It stays empty when chkReports is hidden.
    ''' </summary>
    Private Sub GetReportIds()
        strReportIds = String.Empty
        If chkReports.Visible = True Then
            For chkReportId As Integer = 0 To chkReports.Items.Count - 1
                If chkReports.GetItemChecked(chkReportId) Then
                    dtrv = chkReports.Items(chkReportId)
                    dtr = dtrv.Row
                    If strReportIds <> String.Empty Then strReportIds += ","
                    strReportIds += dtr(chkReports.ValueMember).ToString
                End If
            Next
        End If
    End Sub

    Private Sub cmdFilePath_Click(sender As Object, e As EventArgs) Handles cmdFilePath.Click
        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtFolderPath.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Private Sub optEmailOptionYes_CheckedChanged(sender As Object, e As EventArgs) Handles optEmailOptionYes.CheckedChanged
        ' The email fields can only be edited when the Yes option is selected. ClearLocalControls
        ' selects No, which disables them.
        pnlEmail.Enabled = True
    End Sub

    Private Sub optEmailOptionNo_CheckedChanged(sender As Object, e As EventArgs) Handles optEmailOptionNo.CheckedChanged
        pnlEmail.Enabled = False
    End Sub

    Private Sub cmdAdd_Click(sender As Object, e As EventArgs)
        ' The toolbar is put into add mode before the controls are cleared.
        frmtoolBar.strMode = "A"
        frmtoolBar.SaveValidate()
        txtScheduleName.Focus()
        ClearControls(Me)
        ClearLocalControls()
        cmdSetting.Visible = False
    End Sub

    ''' <summary>
    ''' Loads one Reports_Schedule row into the controls and puts the form into edit mode. Both the
    ''' search form and toolbar navigation reach it with the record id, the dataset being browsed
    ''' and the row's index.
    ''' </summary>
    Public Sub DisplayOperation(ByVal lngRecordId As Long, ByVal myTempDataSet As DataSet, ByVal RecordIndex As Long)
        frmtoolBar.strMode = "E"
        txtRecordId.Text = lngRecordId
        ' The row is kept in the myDataTable field because cmdSave_Click later reads the old
        ' values from it for the audit and rename checks.
        myDataTable = GetSQLiteDataTable("Select * from Reports_Schedule Where ScheduleId=" & txtRecordId.Text, strConfigDBName, True, Nothing)
        ' A null table clears the form. An empty one keeps the controls as they were and only
        ' shows a message.
        If myDataTable Is Nothing Then
            ClearControls(Me)
            Exit Sub
        End If
        If myDataTable.Rows.Count = 0 Then
            MsgBox("UNBALE TO GET DATA FOR THE SELECTED RECORD", vbInformation)
            Exit Sub
        End If
        cmdSetting.Visible = True
        txtRecordId.Text = myDataTable.Rows(0).Item("ScheduleId").ToString
        lblLastModification.Text = "Last Modifed By: - " & myDataTable.Rows(0).Item("ModifedBy") & " on " & myDataTable.Rows(0).Item("ModifedDate")
        txtScheduleName.Text = myDataTable.Rows(0).Item("ScheduleName") & String.Empty
        ' ScheduleStatus 0 means active. This is the same encoding the save writes through
        ' IIf(blnScheduleStatus, 0, 1).
        If myDataTable.Rows(0)("ScheduleStatus") = 0 Then
            optActive.Checked = True
        Else
            optNotactive.Checked = True
        End If
        ' Setting the schedule type fires its change handler, which resets every check list and
        ' DataDays. That is why DataDays and the day, month and date checks are restored only
        ' after this line.
        cmbScheduleType.SelectedValue = myDataTable.Rows(0)("ScheduleType")
        ' Setting the report type fires its change handler, which repopulates chkReports. The
        ' explicit repopulate below makes sure the list matches even when no change event fires.
        cmbReportType.SelectedValue = myDataTable.Rows(0)("ReportType")
        ' The date picker takes only the date part of the stored start, while the time picker
        ' takes the full value and shows its time.
        dtpStartDate.Value = TranslateDate(myDataTable.Rows(0)("ScheduleDateTime"))
        dtpScheduleTime.Value = myDataTable.Rows(0)("ScheduleDateTime")
        cmbDataDays.SelectedValue = myDataTable.Rows(0)("DataDays")
        txtFolderPath.Text = myDataTable.Rows(0)("FolderPath") & String.Empty
        ' When the stored last-run date is null, strLastScheduleExecDate is cleared.
        If Not IsDBNull(myDataTable.Rows(0)("LastScheduleExecDate")) Then
            strLastScheduleExecDate = TranslateDateTime(myDataTable.Rows(0)("LastScheduleExecDate"))
        Else
            strLastScheduleExecDate = String.Empty
        End If
        ' Contains matches both "DB" and "DBT", so both list database sources instead of reports.
        If myDataTable.Rows(0)("ReportType").ToString.Contains("DB") Then
            PopulateSQL()
        Else
            PopulateReports()
        End If
        Dim strIds() As String = myDataTable.Rows(0)("ReportIds").ToString.Split(",")
        For Each Value As String In strIds
            For Parameter As Integer = 0 To chkReports.Items.Count - 1
                ' An item is checked when its first column (ReportId or SourceId) equals a stored
                ' id. VB compares the cell value with the string loosely.
                If DirectCast(chkReports.Items(Parameter), DataRowView).Row.ItemArray(0) = Value Then chkReports.SetItemChecked(Parameter, True)
            Next
        Next
        If myDataTable.Rows(0)("ScheduleDays").ToString <> String.Empty Then
            strIds = myDataTable.Rows(0)("ScheduleDays").ToString.Split(",")
            ' Each stored value resets the whole list and checks only its own index, so only the
            ' last value in the list stays checked. Save allows a single weekly day, so the stored
            ' list holds one.
            For Each Value As String In strIds
                For Parameter As Integer = 0 To chkScheduleDays.Items.Count - 1
                    If Parameter.ToString = Value Then
                        chkScheduleDays.SetItemChecked(Parameter, True)
                    Else
                        chkScheduleDays.SetItemChecked(Parameter, False)
                    End If
                Next
            Next
        End If
        If myDataTable.Rows(0)("ScheduleMonths").ToString <> String.Empty Then
            strIds = myDataTable.Rows(0)("ScheduleMonths").ToString.Split(",")
            For Parameter As Integer = 0 To chkScheduleMonths.Items.Count - 1
                ' Months and dates are restored in one pass each. An item is checked when its
                ' index appears as text among the stored values, for example "0,5,11" checks items
                ' 0, 5 and 11.
                If strIds.Contains(Parameter.ToString) Then
                    chkScheduleMonths.SetItemChecked(Parameter, True)
                Else
                    chkScheduleMonths.SetItemChecked(Parameter, False)
                End If
            Next
        End If
        If myDataTable.Rows(0)("ScheduleDates").ToString <> String.Empty Then
            strIds = myDataTable.Rows(0)("ScheduleDates").ToString.Split(",")
            For Parameter As Integer = 0 To chkScheduleDates.Items.Count - 1
                If strIds.Contains(Parameter.ToString) Then
                    chkScheduleDates.SetItemChecked(Parameter, True)
                Else
                    chkScheduleDates.SetItemChecked(Parameter, False)
                End If
            Next
        End If
        If myDataTable.Rows(0)("EmailOption").ToString = "1" Then
            optEmailOptionYes.Checked = True
        Else
            optEmailOptionNo.Checked = True
        End If
        txtEmailAddress.Text = myDataTable.Rows(0)("EmailAddress").ToString & ""
        txtEmailSubject.Text = myDataTable.Rows(0)("EmailSubject").ToString & ""
        txtEmailContent.Text = myDataTable.Rows(0)("EmailContent").ToString & ""
        objScheduleTask = New clsScheduleTask
        ' The next run time comes from the live scheduler task, looked up by schedule name. When
        ' it is empty, the label is cleared.
        Dim dtxStartDate As String = objScheduleTask.GetTaskSchedule(txtScheduleName.Text).ToString
        If dtxStartDate <> String.Empty Then lblNextSchedule.Text = "NEXT SCHEDULE DATE: - " & TranslateDateTime(dtxStartDate) Else lblNextSchedule.Text = String.Empty
        ' Handing the dataset and index back to the toolbar lets First, Previous, Next and Last
        ' continue from this record.
        frmtoolBar.myDataSet = myTempDataSet
        frmtoolBar.lngRecordIndex = RecordIndex
        frmtoolBar.EditOperation()
        txtScheduleName.Focus()
    End Sub

    ''' <summary>
    ''' Starts from AllDays and clears its low seven bits with the mask, then sets bit i for each
    ''' checked item i. For example, items 0 and 2 checked give 1 Or 4 = 5.
    ''' </summary>
    Private Function GetDaysOfTheWeek() As DaysOfTheWeek
        GetDaysOfTheWeek = DaysOfTheWeek.AllDays
        Dim pow As Integer = 1
        GetDaysOfTheWeek = GetDaysOfTheWeek And &HFFFFFF80
        For i As Integer = 0 To chkScheduleDays.Items.Count - 1
            If chkScheduleDays.GetItemChecked(i) Then GetDaysOfTheWeek = GetDaysOfTheWeek Or pow
            pow *= 2
        Next
    End Function

    Private Sub cmdSetting_Click(sender As Object, e As EventArgs) Handles cmdSetting.Click
        ' Database backups have no report wizard, which matches the early exit in CallWizard.
        If cmbReportType.SelectedValue = "DB" Then
            MsgBox("NOT APPLICABLE FOR BACKUP DATABASE", vbInformation)
            Exit Sub
        End If
        CallWizard()
    End Sub

    ''' <summary>
    ''' Same method as GetDaysOfTheWeek over twelve bits. The low twelve bits are cleared and bit i
    ''' is set for each checked month index. For example, indices 0 and 11 give 1 Or 2048 = 2049.
    ''' </summary>
    Private Function GetMonthsOfTheYear() As MonthsOfTheYear
        GetMonthsOfTheYear = MonthsOfTheYear.AllMonths
        Dim pow As Integer = 1
        GetMonthsOfTheYear = GetMonthsOfTheYear And &HFFFFF000
        For i As Integer = 0 To chkScheduleMonths.Items.Count - 1
            If chkScheduleMonths.GetItemChecked(i) Then GetMonthsOfTheYear = GetMonthsOfTheYear Or pow
            pow *= 2
        Next
    End Function

    ''' <summary>
    ''' Returns the one-based day numbers of the checked dates in ascending order, sized exactly to
    ''' the number of checked items. For example, checking indices 0 and 14 returns {1, 15}.
    ''' </summary>
    Private Function GetDaysOfMonth() As Integer()
        Dim strDates As Integer() = New Integer(chkScheduleDates.CheckedItems.Count - 1) {}
        Dim intDateCount As Integer = 1
        For intDate As Integer = 0 To chkScheduleDates.Items.Count - 1
            If chkScheduleDates.GetItemChecked(intDate) = True Then
                strDates(intDateCount - 1) = intDate + 1
                intDateCount += 1
            End If
        Next
        ' The value 32 can only come from index 31, and values are filled in ascending order, so
        ' it is always the final slot and the resize removes exactly it. That item's state reaches
        ' the scheduler through blnLastDay instead.
        If strDates.Contains(32) Then Array.Resize(strDates, strDates.Length - 1)
        Return strDates
    End Function

    Public Sub PopulateScheduleType(ByVal cmbObj As ComboBox)
        Try
            cmbObj.Items.Clear()
            ' The keys are the stored ScheduleType codes and the values are the display text.
            ' Other code relies on the insertion order, which fixes the indices 0 to 3 used in
            ' validation and the change handler.
            Dim source As New Dictionary(Of String, String)()
            source.Add("D", "Daily")
            source.Add("W", "Weelky")
            source.Add("M", "Monthly")
            source.Add("Y", "Yearly")
            cmbObj.DataSource = New BindingSource(source, Nothing)
            cmbObj.DisplayMember = "Value"
            cmbObj.ValueMember = "Key"
            ' Selecting index 0 (Daily) raises the change handler, which shows the DataDays panel
            ' and defaults DataDays.
            cmbObj.SelectedIndex = 0
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmbScheduleType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbScheduleType.SelectedIndexChanged
        ' All lists are hidden first. Only the ones for the chosen type are shown again below.
        chkScheduleDays.Visible = False
        chkScheduleDates.Visible = False
        chkScheduleMonths.Visible = False
        If cmbScheduleType.SelectedIndex = -1 Then Exit Sub
        pnlDaily.Visible = False
        ' DataDays is reset on every type change and given its first item again only for Daily.
        cmbDataDays.SelectedIndex = -1
        If cmbScheduleType.SelectedIndex = 0 Then
            pnlDaily.Visible = True
            If cmbDataDays.SelectedIndex = -1 Then cmbDataDays.SelectedIndex = 0
            chkCheckAll.Visible = False
            ' Every branch unchecks all days, months and dates, so switching type never keeps
            ' selections that belong to another type.
            For ScheduleDays As Integer = 0 To chkScheduleDays.Items.Count - 1
                chkScheduleDays.SetItemChecked(ScheduleDays, False)
            Next
            For ScheduleMonths As Integer = 0 To chkScheduleMonths.Items.Count - 1
                chkScheduleMonths.SetItemChecked(ScheduleMonths, False)
            Next
            For ScheduleDates As Integer = 0 To chkScheduleDates.Items.Count - 1
                chkScheduleDates.SetItemChecked(ScheduleDates, False)
            Next
        ElseIf cmbScheduleType.SelectedIndex = 1 Then
            chkScheduleDays.Visible = True
            chkCheckAll.Top = chkScheduleDays.Bottom + 10
            chkCheckAll.Visible = True
            For ScheduleDays As Integer = 0 To chkScheduleDays.Items.Count - 1
                chkScheduleDays.SetItemChecked(ScheduleDays, False)
            Next
            For ScheduleMonths As Integer = 0 To chkScheduleMonths.Items.Count - 1
                chkScheduleMonths.SetItemChecked(ScheduleMonths, False)
            Next
            For ScheduleDates As Integer = 0 To chkScheduleDates.Items.Count - 1
                chkScheduleDates.SetItemChecked(ScheduleDates, False)
            Next
        ElseIf cmbScheduleType.SelectedIndex = 2 Or cmbScheduleType.SelectedIndex = 3 Then
            chkScheduleDates.Visible = True
            chkScheduleMonths.Visible = True
            ' Check All is offered for Weekly and Monthly only. Yearly hides it because just one
            ' month and one date may be picked.
            If cmbScheduleType.SelectedIndex <> 3 Then
                chkCheckAll.Top = chkScheduleMonths.Bottom + 10
                chkCheckAll.Visible = True
            Else
                chkCheckAll.Visible = False
            End If
            For ScheduleDays As Integer = 0 To chkScheduleDays.Items.Count - 1
                chkScheduleDays.SetItemChecked(ScheduleDays, False)
            Next
            For ScheduleMonths As Integer = 0 To chkScheduleMonths.Items.Count - 1
                chkScheduleMonths.SetItemChecked(ScheduleMonths, False)
            Next
            For ScheduleDates As Integer = 0 To chkScheduleDates.Items.Count - 1
                chkScheduleDates.SetItemChecked(ScheduleDates, False)
            Next
        End If
    End Sub

    Private Sub chkCheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckAll.CheckedChanged
        If chkCheckAll.Checked = True Then
            chkCheckAll.Text = "Uncheck All"
        Else
            chkCheckAll.Text = "Check All"
        End If
        ' This inverts each item rather than forcing all of them on or off. With some items
        ' already checked, the result is the reverse selection, and the caption follows only the
        ' checkbox state.
        If cmbScheduleType.SelectedIndex = 1 Then
            For ScheduleDays As Integer = 0 To chkScheduleDays.Items.Count - 1
                If chkScheduleDays.GetItemChecked(ScheduleDays) = False Then
                    chkScheduleDays.SetItemChecked(ScheduleDays, True)
                Else
                    chkScheduleDays.SetItemChecked(ScheduleDays, False)
                End If
            Next
        ElseIf cmbScheduleType.SelectedIndex = 2 Then
            For ScheduleMonths As Integer = 0 To chkScheduleMonths.Items.Count - 1
                If chkScheduleMonths.GetItemChecked(ScheduleMonths) = False Then
                    chkScheduleMonths.SetItemChecked(ScheduleMonths, True)
                Else
                    chkScheduleMonths.SetItemChecked(ScheduleMonths, False)
                End If
            Next
        End If
    End Sub
    Private Sub cmbReportType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbReportType.SelectedIndexChanged
        If cmbReportType.SelectedIndex = -1 Then Exit Sub
        ' Index 0 is the placeholder row, so no list is loaded for it.
        If cmbReportType.SelectedIndex = 0 Then Exit Sub
        If cmbReportType.SelectedValue.ToString.Contains("DB") Then
            PopulateSQL()
        Else
            PopulateReports()
        End If
    End Sub

    Private Sub PopulateReports()
        ' Reports are matched by a LIKE on ReportType containing the selected code, and sorted by
        ' name.
        MyReportDataTable = GetSQLiteDataTable("Select ReportId,ReportName FROM Reports WHERE ReportType like '%" &
                                               cmbReportType.SelectedValue & "%' Order By ReportName", strConfigDBName, True, Nothing)
        chkReports.DataSource = MyReportDataTable
        chkReports.DisplayMember = "ReportName"
        chkReports.ValueMember = "ReportId"
    End Sub

    Private Sub PopulateSQL()
        ' Database types list every source whose SourceType contains "SQL", keyed by SourceId.
        MyReportDataTable = GetSQLiteDataTable("Select SourceId,SourceAlias FROM Source_Config WHERE SourceType like '%SQL%' Order By SourceAlias", strConfigDBName, True, Nothing)
        chkReports.DataSource = MyReportDataTable
        chkReports.DisplayMember = "SourceAlias"
        chkReports.ValueMember = "SourceId"
    End Sub

    Private Sub ClearLocalControls()
        ' The report list is reloaded for whatever report type is selected after ClearControls,
        ' and all schedule checks are cleared.
        PopulateReports()
        For ScheduleDays As Integer = 0 To chkScheduleDays.Items.Count - 1
            chkScheduleDays.SetItemChecked(ScheduleDays, False)
        Next
        For ScheduleMonths As Integer = 0 To chkScheduleMonths.Items.Count - 1
            chkScheduleMonths.SetItemChecked(ScheduleMonths, False)
        Next
        For ScheduleDates As Integer = 0 To chkScheduleDates.Items.Count - 1
            chkScheduleDates.SetItemChecked(ScheduleDates, False)
        Next
        ' Defaults are today's date at midnight for the time picker and today for the start date.
        dtpScheduleTime.Value = TranslateDate(Now) & " 00:00:00"
        dtpStartDate.Value = TranslateDate(Now)
        optEmailOptionNo.Checked = True
        lblNextSchedule.Text = String.Empty
    End Sub

    Private Sub PopulateReportType()
        Try
            ' Lists each distinct ReportType among reports with ReportStatus 0, together with its
            ' ModuleName from Reports_Modules as ReportGroup, ordered by group.
            strQuery = "SELECT * FROM (Select DISTINCT ReportType,(Select ModuleName From Reports_Modules RM Where RM.ReportType=R.ReportType) as ReportGroup From Reports R Where ReportStatus=0) MT ORDER BY ReportGroup"
            myDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
            If myDataTable Is Nothing Then
                MsgBox("NO REPORT HAVE BEEN CONGIGURE YET!!!!!" & vbCrLf & "PLEASE CONFIGURE INTO CONFIG APP", vbInformation, strApplicationName)
                Exit Sub
            End If
            If ApplicationSetup_DT IsNot Nothing AndAlso ApplicationSetup_DT.Rows.Count > 0 Then
                Dim strModule As String = String.Empty
                ' When the dot-stripped App_DBVersion, read as an integer, is above 2007, the
                ' second dash-separated segment of the decrypted ProductCode is turned into a
                ' binary string through MakeString. A "0" at index 8 empties the report-type list.
                If CInt(ApplicationSetup_DT.Rows(0)("App_DBVersion").ToString.Replace(".", "")) > 2007 Then
                    Dim DecryptedCode As String = clsCryptography.Decrypt(ApplicationSetup_DT.Rows(0)("ProductCode"))
                    DecryptedCode = DecryptedCode.ToString.Split("-")(1)
                    strModule = MakeString(Convert.ToString(CInt(DecryptedCode), 2), 9)
                    If strModule.Length > 8 Then
                        If strModule.Substring(8, 1) = "0" Then
                            myDataTable.Rows.Clear()
                            myDataTable.AcceptChanges()
                        End If
                    End If
                End If
            End If
            Dim myRow As DataRow
            ' The placeholder row with value 0 goes first, so SelectedIndex 0 always means no
            ' report type. Save rejects that selection.
            myRow = myDataTable.NewRow
            myRow(0) = 0
            myRow(1) = "SELECT REPORT TYPE"
            myDataTable.Rows.InsertAt(myRow, 0)
            myDataTable.AcceptChanges()
            myRow = myDataTable.NewRow
            ' The "DB" backup type is always appended after the report types, even when the list
            ' above was emptied.
            myRow(0) = "DB"
            myRow(1) = "Database Backup"
            myDataTable.Rows.Add(myRow)
            myDataTable.AcceptChanges()
            If ApplicationSetup_DT IsNot Nothing AndAlso ApplicationSetup_DT.Rows.Count > 0 Then
                Dim strModule As String = String.Empty
                ' Above 2003, the same product-code segment is rendered to 9 or 8 characters
                ' depending on the version. A "1" at index 7 adds the "DBT" backup-and-truncate
                ' type.
                If CInt(ApplicationSetup_DT.Rows(0)("App_DBVersion").ToString.Replace(".", "")) > 2003 Then
                    Dim DecryptedCode As String = clsCryptography.Decrypt(ApplicationSetup_DT.Rows(0)("ProductCode"))
                    DecryptedCode = DecryptedCode.ToString.Split("-")(1)
                    If CInt(ApplicationSetup_DT.Rows(0)("App_DBVersion").ToString.Replace(".", "")) > 2007 Then
                        strModule = MakeString(Convert.ToString(CInt(DecryptedCode), 2), 9)
                    Else
                        strModule = MakeString(Convert.ToString(CInt(DecryptedCode), 2), 8)
                    End If
                    If strModule.Length > 7 Then
                        If strModule.Substring(7, 1) = "1" Then
                            myRow = myDataTable.NewRow
                            myRow(0) = "DBT"
                            myRow(1) = "Database Backup & Truncate"
                            myDataTable.Rows.Add(myRow)
                            myDataTable.AcceptChanges()
                        End If
                    End If
                End If
            End If
            ' Binding is done last, after all the rows have been added, so the combo shows the
            ' finished list.
            cmbReportType.DataSource = myDataTable
            cmbReportType.DisplayMember = "ReportGroup"
            cmbReportType.ValueMember = "ReportType"
        Catch ex As Exception
            MsgBox(ex.Message, vbInformation, "GETTING REPORT TYPE")
        End Try
    End Sub

    Private Sub CallWizard()
        ' Database backups have no wizard step.
        If cmbReportType.SelectedValue = "DB" Then
            Exit Sub
        End If
        ' strReportIds is rebuilt from the current checks each time.
        GetReportIds()
        Dim ScheduleConfig As New Schedule_Config_Wizard
        ' The wizard receives the current list table, the checked ids, the saved ScheduleId and
        ' the report type. It is disposed after its modal dialog closes.
        ScheduleConfig.BindData(MyReportDataTable, strReportIds, txtRecordId.Text, cmbReportType.SelectedValue)
        ScheduleConfig.ShowDialog()
        ScheduleConfig.Dispose()
    End Sub
End Class
