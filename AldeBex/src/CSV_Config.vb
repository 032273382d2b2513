Imports System.Data.Sql
Imports Microsoft.Win32.TaskScheduler
Imports System.Data.OleDb
Imports System.IO
Imports AldeBex_Class.modDeclaration
Imports AldeBex_Class.modProjectFuntion
Imports AldeBex_Class.modSQLite
Imports AldeBex_Class.modGeneralFunctions
Imports AldeBex_Functions.modGeneralFunctions
Imports System.Data.SqlClient
Imports AldeBex_Class.modSQL

''' <summary>
''' Edits configuration records for CSV data sources. Each record is a Source_Config row (SourceType
''' 'SQL_CSV') in the SQLite configuration database, with Source_Config_Files rows holding a folder
''' path and FTP details per unit entry, plus a dedicated SQL Server database whose CSV_Data table
''' mirrors the columns of a sample CSV file. A toolbar control raises add, save, delete, find and
''' navigation clicks; saving inserts when txtRecordId is empty and updates otherwise, and an insert
''' also creates the database and table, copies the sample file and creates a scheduled task through
''' clsScheduleTask. DisplayOperation loads a record and leaves its Source_Config row in
''' myDataTable, which cmdSave_Click later reads as the old values for audit entries, while
''' MyCSVFile_Details backs the unit/path grid in memory until AddCSVFileDetails writes it.
''' GetSQLConnectionString overwrites the shared strSQlConnectionString, so it has to be called just
''' before each SQL Server operation that reads that string.
''' </summary>
Public Class CSV_Config
    Friend frmtoolBar As ucToolBar
    Dim MyDataSet As DataSet
    Dim myDataTable As DataTable
    Dim strQuery As String
    Dim strServerName As String
    Dim MyCSVFile_Details As DataTable
    Dim objScheduleTask As clsScheduleTask
    ''' <summary>
    ''' Builds the toolbar at run time, pins it 25 pixels in from the right edge and 3 below the
    ''' form top, and routes its buttons to this form's handlers. Setting cmbAuthentication to index
    ''' 0 fires cmbAuthentication_SelectedIndexChanged, so the form starts in Windows authentication
    ''' with the credential boxes cleared and read-only. The unit combo is filled later by
    ''' Timer1_Tick, not here.
    ''' </summary>
    Private Sub CSV_Config_Load(sender As Object, e As EventArgs) Handles Me.Load
        FormSettings(Me)
        frmtoolBar = New ucToolBar
        frmtoolBar.strAccess = strFormAccess
        Me.Controls.Add(frmtoolBar)
        frmtoolBar.Location = New Point(Me.Width - frmtoolBar.Width - 25, Me.Top + 3)
        frmtoolBar.BringToFront()

        lblFormName.Text = "CSV CONFIGURATION"
        frmWait = AddPleaseWaitControl(Me)
        AddHandler frmtoolBar.cmdAdd.Click, AddressOf cmdAdd_Click
        AddHandler frmtoolBar.cmdSave.Click, AddressOf cmdSave_Click
        AddHandler frmtoolBar.cmdDelete.Click, AddressOf cmdDelete_Click
        AddHandler frmtoolBar.cmdFind.Click, AddressOf cmdFind_Click
        AddHandler frmtoolBar.cmdFirst.Click, AddressOf Navigation_Click
        AddHandler frmtoolBar.cmdPrevious.Click, AddressOf Navigation_Click
        AddHandler frmtoolBar.cmdNext.Click, AddressOf Navigation_Click
        AddHandler frmtoolBar.cmdLast.Click, AddressOf Navigation_Click
        cmbAuthentication.SelectedIndex = 0
        cmbFileAction.SelectedIndex = 0
        IntializeDataTable()
        Timer1.Enabled = True
    End Sub
    ''' <summary>
    ''' Creates the empty in-memory table behind the unit/path grid. Column order matters:
    ''' InitializeGrid addresses grid columns by position, hiding SourceFileId (0) and UnitId (1),
    ''' and the query in DisplayOperation returns the same seven columns in the same order. UnitId
    ''' is typed String here.
    ''' </summary>
    Private Sub IntializeDataTable()
        MyCSVFile_Details = New DataTable
        MyCSVFile_Details.Columns.Add("SourceFileId", GetType(String))
        MyCSVFile_Details.Columns.Add("UnitId", GetType(String))
        MyCSVFile_Details.Columns.Add("UnitName", GetType(String))
        MyCSVFile_Details.Columns.Add("FilePath", GetType(String))
        MyCSVFile_Details.Columns.Add("FTP_URL", GetType(String))
        MyCSVFile_Details.Columns.Add("FTP_UserName", GetType(String))
        MyCSVFile_Details.Columns.Add("FTP_Password", GetType(String))
        grdFilepath.DataSource = MyCSVFile_Details
        InitializeGrid()
    End Sub

    ''' <summary>
    ''' Lets only Backspace (code 8) and the digits 0 to 9 (codes 48 to 57) into the port box;
    ''' setting Handled swallows any other key. For example '5' (53) is accepted, while '-' (45) or
    ''' 'a' (97) is dropped. Pasted text does not raise KeyPress, so it is not filtered here.
    ''' </summary>
    Private Sub txtPort_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPort.KeyPress
        'INTEGER VALUES ARE ALLOWED
        If Asc(e.KeyChar) <> 8 Then
            If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Puts the form into add mode. ClearAddonControls resets the grids and defaults, and strMode
    ''' "A" makes the final step of cmdSave_Click clear the form again after a save.
    ''' </summary>
    Private Sub cmdAdd_Click(sender As Object, e As EventArgs)
        ClearControls(Me)
        ClearAddonControls()
        frmtoolBar.strMode = "A"
        frmtoolBar.SaveValidate()
        txtSQLAlias.Focus()
    End Sub

    ''' <summary>
    ''' Saves the current record: validate, reject a duplicate alias, then insert when txtRecordId
    ''' is empty or update when it is set. Insert writes Source_Config, takes the new SourceId from
    ''' the insert call, saves the unit/path rows, creates the SQL Server database and table, copies
    ''' the sample file, stores the database name and creates the scheduled task. Update rewrites
    ''' Source_Config, writes the unit/path rows, re-runs the table creation, updates the task and
    ''' adds one audit entry per changed field. Any exception hides the wait control and shows its
    ''' message.
    ''' </summary>
    Private Sub cmdSave_Click(sender As Object, e As EventArgs)
        Try
            If ValidateSQL() = False Then
                Exit Sub
            End If

            '3.SQL SERVER ALIAS NAME SHOULD BE UNIQUE
            strQuery = "Select SourceId From Source_Config Where SourceAlias= '" & ReplaceStr1(txtSQLAlias.Text) & "' and SourceType ='SQL_CSV'"
            ' When editing, the record's own id is excluded so keeping an unchanged alias is not
            ' reported as a duplicate; editing SourceId 7 named 'Plant1' only finds other rows
            ' named 'Plant1'. The check is limited to SourceType 'SQL_CSV', so the same alias may
            ' exist under other source types.
            If txtRecordId.Text <> String.Empty Then strQuery = strQuery & " And SourceId <> " & txtRecordId.Text
            Dim dtAlias As DataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
            If dtAlias.Rows.Count > 0 Then
                MsgBox("SERVER ALIAS NAME ALREADY EXIST", vbInformation)
                txtSQLAlias.Focus()
                dtAlias.Dispose()
                Exit Sub
            Else
                dtAlias.Dispose()
            End If
            DisplayPleaseWaitControl(frmWait, True)
            Delay(1)
            strSchedularFilePath = Application.StartupPath & "\DataProcessing.exe"
            objScheduleTask = New clsScheduleTask()
            'INSERT BLOCK
            If txtRecordId.Text = String.Empty Then
                strQuery = "Insert Into Source_Config (CSV_FileName,CSV_Separator,SourceFileAction,SourceType,SourceAlias,SourceAuthentication,SourceServer,SourceDataBase,
                  SourceUserName,SourcePassword,SourcePort,TimeOffset,PollSchedule,DataTable,DateTimeCol,CreatedBy,ModifedBy)"
                ' File action index 0 is stored as 'M' and any other index as 'C', shown further
                ' down as Move and Copy; authentication index 0 is stored as 'W' and any other as
                ' 'S'.
                strQuery = strQuery & " VALUES ('" & ReplaceStr1(txtFileName.Text) & "','" & ReplaceStr1(txtSperator.Text) & "','" & IIf(cmbFileAction.SelectedIndex = 0, "M", "C") & "',"
                strQuery = strQuery & "'SQL_CSV','" & ReplaceStr1(txtSQLAlias.Text.Trim) & "','" & IIf(cmbAuthentication.SelectedIndex = 0, "W", "S") & "'"
                'SERVER NAME
                strQuery = strQuery & ",'" & ReplaceStr1(cmbSQLServer.Text.Trim) & "','" & strCSVDBNamePrefix & txtRecordId.Text & "'"

                'SQL USER NAME
                strQuery = strQuery & ",'" & ReplaceStr1(txtSQLUserName.Text.Trim) & "'"
                'SQL PASSWORD
                strQuery = strQuery & ",'" & ReplaceStr1(txtSQLPassword.Text.Trim) & "'"
                'SQL PORT
                strQuery = strQuery & ",'" & ReplaceStr1(txtPort.Text.Trim) & "'"

                'TIME OFFSET
                strQuery = strQuery & ",'" & ReplaceStr1(txtTimeOffSet.Text.Trim) & "'"

                'STRPOLL SCHEDULE(MINUTES)
                strQuery = strQuery & ",'" & ReplaceStr1(cmbPollSchedule.Text.Trim) & "'"
                ' The DataTable column always gets the fixed name CSV_Data, the table name that
                ' CreateSQLDataBaseTable creates in the per-record database.
                strQuery = strQuery & ",'CSV_Data'"

                'DATE TIME COLUMN
                strQuery = strQuery & ",'" & ReplaceStr1(cmbDateTimeCol.Text.Trim) & "'"


                strQuery = strQuery & ",'" & ReplaceStr1(strLoginName) & "','" & ReplaceStr1(strLoginName) & "')"
                ' The value returned by InsertSQLLiteRecordQuery is written straight into
                ' txtRecordId and used as the new SourceId by every following step, including the
                ' database name and the copied file name. A result whose Val is not positive skips
                ' all of them.
                txtRecordId.Text = InsertSQLLiteRecordQuery(strQuery, strConfigDBName, True)
                If Val(txtRecordId.Text) > 0 Then
                    ' The database, file copy, SourceDataBase update, scheduled task and success
                    ' message only happen when AddCSVFileDetails returns True; otherwise the
                    ' Source_Config row stays but none of those steps run.
                    If AddCSVFileDetails() = True Then
                        CreateSQLDataBaseTable()
                        ' Makes sure the CSV_File_Format folder under the application directory
                        ' exists before the copy below.
                        If (System.IO.Directory.Exists(Application.StartupPath & "\CSV_File_Format\") = False) Then
                            System.IO.Directory.CreateDirectory(Application.StartupPath & "\CSV_File_Format\")
                        End If
                        File.Copy(txtFilePath.Text, Application.StartupPath & "\CSV_File_Format\" & txtRecordId.Text & "_" & txtFileName.Text, True)
                        ' txtRecordId was still empty when the VALUES list was built, so
                        ' SourceDataBase was first stored as strCSVDBNamePrefix alone; this UPDATE
                        ' rewrites it with the new id appended, e.g. the prefix followed by "7".
                        strQuery = "UPDATE Source_Config SET SourceDataBase='" & strCSVDBNamePrefix & txtRecordId.Text & "'
                    WHERE SourceId=" & txtRecordId.Text
                        UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True)
                        ' The task gets the alias, the new id and a start time two minutes from
                        ' now (passed through TranslateDateTime and CDate), repeating on the
                        ' chosen poll schedule.
                        strQuery = objScheduleTask.CreateTask("D", txtSQLAlias.Text, String.Empty, txtRecordId.Text, CDate(TranslateDateTime(Now.AddMinutes(2))), True, cmbPollSchedule.Text)
                        DisplayPleaseWaitControl(frmWait, False)
                        MsgBox("NEW RECORD SAVED SUCESSFULLY", vbInformation)
                    End If
                    ' This audit entry is written whenever the insert produced a positive id,
                    ' including when AddCSVFileDetails returned False.
                    UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "CSV Configuration", "", txtSQLAlias.Text, strRecordUpdate)

                End If
            Else

                ' Unlike the insert, TimeOffset is written unquoted through Val, so a non-numeric
                ' box becomes 0, and ModifedDate is stamped here. SourceDataBase and SourceType
                ' are not touched.
                strQuery = "Update Source_Config Set 
                CSV_FileName='" & ReplaceStr1(txtFileName.Text) & "',
                CSV_Separator='" & ReplaceStr1(txtSperator.Text) & "',
                SourceFileAction= '" & IIf(cmbFileAction.SelectedIndex = 0, "M", "C") & "',
                SourceAuthentication ='" & IIf(cmbAuthentication.SelectedIndex = 0, "W", "S") & "',
                SourceServer='" & ReplaceStr1(cmbSQLServer.Text.Trim) & "',
                SourceUserName='" & ReplaceStr1(txtSQLUserName.Text) & "',
                SourcePassword ='" & ReplaceStr1(txtSQLPassword.Text) & "',
                SourceAlias= '" & ReplaceStr1(txtSQLAlias.Text.Trim) & "', 
                SourcePort = '" & txtPort.Text.Trim.Replace("'", "''") & "',
                DateTimeCol ='" & ReplaceStr1(cmbDateTimeCol.Text) & "',
                TimeOffset=" & Val(txtTimeOffSet.Text) & ",
                PollSchedule='" & ReplaceStr1(cmbPollSchedule.Text.Trim) & "',
                ModifedDate = '" & TranslateDateTime(Now.ToString) & "',
                ModifedBy = '" & ReplaceStr1(strLoginName) & "'
                Where SourceId = " & txtRecordId.Text.Trim


                ' The follow-on steps run only when UpdateSQLLiteTabelQuery reports 1.
                ' CreateSQLDataBaseTable runs on every update; when the database or CSV_Data
                ' already exists its CREATE statements fail inside its own catch blocks, so the
                ' save carries on.
                If UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True) = 1 Then
                    AddCSVFileDetails()
                    CreateSQLDataBaseTable()
                    strQuery = objScheduleTask.UpdateTask("D", txtSQLAlias.Text.Trim, String.Empty, txtRecordId.Text, CDate(TranslateDateTime(Now)), True, cmbPollSchedule.Text)
                    ' Every comparison below reads row 0 of myDataTable, so it relies on
                    ' myDataTable still holding the Source_Config row that DisplayOperation loaded
                    ' for this record. Each changed field adds one audit entry with its old and
                    ' new value.
                    If (ReplaceStr1(txtFileName.Text) <> myDataTable.Rows(0)("CSV_FileName")) Then
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Sample CSV File", myDataTable.Rows(0)("CSV_FileName") & "", ReplaceStr1(txtFileName.Text).Trim, strRecordUpdate)
                    End If

                    'SEPARATOR
                    If (ReplaceStr1(txtSperator.Text.Trim) <> myDataTable.Rows(0)("CSV_Separator")) Then
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Separator", myDataTable.Rows(0)("CSV_Separator") & "", ReplaceStr1(txtSperator.Text.Trim), strRecordUpdate)
                    End If
                    'FILE ACTION
                    If IIf(cmbFileAction.SelectedIndex = 0, "M", "C").ToString.Trim <> myDataTable.Rows(0)("SourceFileAction") Then
                        Dim strFileActionOLD As String = String.Empty
                        Dim strFileActionNEW As String = String.Empty
                        ' Stored codes are turned into words for the audit entry: 'M' reads as
                        ' Move and anything else as Copy, for both the old and the new value.
                        If myDataTable.Rows(0)("SourceFileAction").ToString = "M" Then
                            strFileActionOLD = "Move"
                        Else
                            strFileActionOLD = "Copy"
                        End If
                        If IIf(cmbFileAction.SelectedIndex = 0, "M", "C").ToString.Trim = "M" Then
                            strFileActionNEW = "Move"
                        Else

                            strFileActionNEW = "Copy"
                        End If
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "File Action", strFileActionOLD & "", strFileActionNEW, strRecordUpdate)

                    End If
                    ''AUTHENTICATION
                    If IIf(cmbAuthentication.SelectedIndex = 0, "W", "S").ToString.Trim <> myDataTable.Rows(0)("SourceAuthentication") Then
                        Dim strAuthenticationOLD As String = String.Empty
                        Dim strAuthenticationNEW As String = String.Empty
                        ' Same translation for authentication: 'W' reads as Window and anything
                        ' else as SQL.
                        If myDataTable.Rows(0)("SourceAuthentication").ToString = "W" Then
                            strAuthenticationOLD = "Window"
                        Else
                            strAuthenticationOLD = "SQL"
                        End If
                        If IIf(cmbAuthentication.SelectedIndex = 0, "W", "S").ToString.Trim = "W" Then
                            strAuthenticationNEW = "Window"
                        Else

                            strAuthenticationNEW = "SQL"
                        End If
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Authentication", strAuthenticationOLD & "", strAuthenticationNEW, strRecordUpdate)
                    End If
                    'SQL ALIAS
                    If (ReplaceStr1(txtSQLAlias.Text.Trim) <> myDataTable.Rows(0)("SourceAlias")) Then
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "SQL Alias", myDataTable.Rows(0)("SourceAlias") & "", ReplaceStr1(txtSQLAlias.Text.Trim), strRecordUpdate)
                    End If
                    'SQL SERVER NAME
                    If (cmbSQLServer.Text.Trim <> myDataTable.Rows(0)("SourceServer")) Then
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Sql Server", myDataTable.Rows(0)("SourceServer") & "", cmbSQLServer.Text.Trim, strRecordUpdate)
                    End If

                    'SOURCE  USERNAME
                    If (txtSQLUserName.Text.Trim <> myDataTable.Rows(0)("SourceUserName")) Then
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "User Name", myDataTable.Rows(0)("SourceUserName") & "", txtSQLUserName.Text.Trim, strRecordUpdate)
                    End If

                    'SOURCE PASSWORD 
                    If (txtSQLPassword.Text.Trim <> myDataTable.Rows(0)("SourcePassword")) Then
                        ' A password change is recorded, but both values are written as asterisks
                        ' so no password text reaches the audit trail.
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Password", "********", "********", strRecordUpdate)
                    End If
                    'SOURCE PORT
                    If (txtPort.Text.Trim <> myDataTable.Rows(0)("SourcePort")) Then
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Port", myDataTable.Rows(0)("SourcePort") & "", txtPort.Text.Trim, strRecordUpdate)
                    End If

                    'TIME OFFSET

                    If (txtTimeOffSet.Text.Trim <> myDataTable.Rows(0)("TimeOffset")) Then
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Time OffSet", myDataTable.Rows(0)("TimeOffset") & "", txtTimeOffSet.Text.Trim, strRecordUpdate)
                    End If

                    'POLL SCHEDULE
                    If (ReplaceStr1(cmbPollSchedule.Text.Trim).Trim <> myDataTable.Rows(0)("PollSchedule")) Then
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Poll Schedule(mins)", myDataTable.Rows(0)("PollSchedule") & "", ReplaceStr1(cmbPollSchedule.Text.Trim).Trim, strRecordUpdate)
                    End If

                    'DATE TIME
                    If (ReplaceStr1(cmbDateTimeCol.Text).Trim <> myDataTable.Rows(0)("DateTimeCol")) Then
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "DateTime Col", myDataTable.Rows(0)("DateTimeCol") & "", ReplaceStr1(cmbDateTimeCol.Text).Trim, strRecordUpdate)
                    End If
                    DisplayPleaseWaitControl(frmWait, False)
                    MsgBox("RECORD UPDATED SUCESSFULLY", vbInformation)

                End If
            End If
            ' Runs after both branches, also when the insert or update did not report success: the
            ' wait control is hidden, the toolbar re-validates, and in add mode ("A") the form is
            ' cleared for the next entry. After an edit (mode "E" set by DisplayOperation) the
            ' saved values stay on screen.
            DisplayPleaseWaitControl(frmWait, False)
            frmtoolBar.SaveValidate()
            If frmtoolBar.strMode = "A" Then
                ClearControls(Me)
                ClearAddonControls()
                txtSQLAlias.Focus()
            End If
        Catch ex As Exception
            DisplayPleaseWaitControl(frmWait, False)
            MsgBox(ex.Message, vbInformation)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the whole configuration in a fixed order, stopping at the first failure: refuse
    ''' while Tag_Configuration references the source, ask for confirmation, delete the scheduled
    ''' task, drop the per-record SQL Server database, then delete the Source_Config_Files and
    ''' Source_Config rows. Because each step exits on failure, a failed drop leaves the task
    ''' already deleted but the configuration rows in place.
    ''' </summary>
    Private Sub cmdDelete_Click(sender As Object, e As EventArgs)
        If txtRecordId.Text.Trim = String.Empty Then
            MsgBox("SELECT RECORD TO DELETE", vbInformation)
            Exit Sub
        End If
        'VALIDATE IF RECORD IS NOT REFERRED IN TAG CONFIGURATION

        strQuery = "Select * from Tag_Configuration where SourceType ='SQL_CSV' and SourceID = " & txtRecordId.Text.Trim & " "
        ' myDataTable is reused for this lookup, replacing the Source_Config row that
        ' DisplayOperation loaded.
        myDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
        If Not IsDBNull(myDataTable) Then
            If myDataTable.Rows.Count > 0 Then
                MsgBox("RECORD CANNOT BE DELETED AS REFERENCE IN TAG CONFIGURATION ALREADY EXIST.", vbInformation)
                Exit Sub
            End If
        End If
        If Not myDataTable Is Nothing Then myDataTable.Dispose()


        If MsgBox("ARE YOU SURE YOU WANT TO DELETE RECORD.", vbYesNo) = vbNo Then
            Exit Sub
        End If
        objScheduleTask = New clsScheduleTask()
        ' The task is looked up by alias, the same name CreateTask received at insert; only a
        ' result equal to 1 lets the deletion go on.
        Dim result As String = objScheduleTask.DeleteTask(txtSQLAlias.Text)
        If result <> 1 Then
            MsgBox("UNABLE TO DELTE SCHEDULE TASK" & result, vbInformation)
            Exit Sub
        End If
        ' The connection targets master because a database cannot be dropped while the connection
        ' is using it; setting it SINGLE_USER WITH ROLLBACK IMMEDIATE first rolls back and
        ' disconnects other sessions so the DROP is not blocked.
        GetSQLConnectionString("MASTER")
        'DELETE CSVDB 
        strQuery = "Alter Database " & strCSVDBNamePrefix & txtRecordId.Text & " Set Single_User With Rollback Immediate;
                    Drop Database " & strCSVDBNamePrefix & txtRecordId.Text & ";"
        ' A return of 0 stops here, before any configuration row is deleted.
        If UpdateSQLTabelQuery(strQuery, strSQlConnectionString, True) = 0 Then
            Exit Sub
        End If

        ' Both statements go in one batch, child rows in Source_Config_Files first, then the
        ' parent Source_Config row.
        strQuery = "Delete from Source_Config_Files where SourceId = " & txtRecordId.Text
        strQuery = strQuery & ";Delete from Source_Config where SourceId = " & txtRecordId.Text

        If UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True) = 1 Then
            UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "CSV Config", txtSQLAlias.Text, "", strRecordDelete)

            MsgBox("RECORD To DELETED SUCESSFULLY", vbInformation)
        End If
        ' The form returns to add mode and is cleared, also when the final delete did not report
        ' success.
        frmtoolBar.strMode = "A"
        frmtoolBar.SaveValidate()
        ClearControls(Me)
        ClearAddonControls()
    End Sub

    ''' <summary>
    ''' Opens the shared search dialog after confirmation. The three filter labels map position by
    ''' position to the three columns in strFilterParameterColumn, and the first width of "0" keeps
    ''' SourceId out of sight while the other three columns get 250 each.
    ''' </summary>
    Private Sub cmdFind_Click(sender As Object, e As EventArgs)
        If MsgBox("ARE YOU SURE YOU WANT To CHANGE To FIND RECORDS MODE ", vbYesNo) = vbNo Then
            Exit Sub
        End If
        Dim frm As New Search_Form
        frm.strFilterParameter = {"CSV Alias", "SQL Server", "File Name"}
        frm.strFilterParameterColumn = {"SourceAlias", "SourceServer", "CSV_FileName"}
        frm.strColWidth = {"0", "250", "250", "250"}
        ' The search covers only SourceType 'SQL_CSV', with SourceId as the first result column.
        frm.strSearchQuery = "Select SourceId,SourceAlias As [CSV Alias],SourceServer As [SQL Server],CSV_FileName As [File Name] from Source_Config WHERE SourceType Like 'SQL_CSV' "
        frm.strDeleteQuery = "Delete from Source_Config Where SourceId ="
        frm.frmActiveForm = Me
        frm.pnlDate.Visible = False
        frm.cmdDelete.Visible = True
        frm.strSearchOrderBy = "SourceId"
        frm.Timer1.Enabled = True
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Reads the record id from column 0 of the row at the toolbar's lngRecordIndex and reloads the
    ''' form through DisplayOperation, passing the same dataset and index, which DisplayOperation
    ''' stores back on the toolbar.
    ''' </summary>
    Private Sub Navigation_Click(sender As Object, e As EventArgs)
        DisplayOperation(frmtoolBar.myDataSet.Tables(0).Rows(frmtoolBar.lngRecordIndex)(0), frmtoolBar.myDataSet, frmtoolBar.lngRecordIndex)
    End Sub

    ''' <summary>
    ''' Loads one record and switches to edit mode. It reads the Source_Config row into myDataTable
    ''' (later the old values for cmdSave_Click), fills the controls, loads the unit/path rows into
    ''' MyCSVFile_Details, reads one row of CSV_Data from the record's own database to show its
    ''' column layout, then hands the dataset and index to the toolbar. If no row matches the id,
    ''' the form is cleared and the method returns before the toolbar's dataset is updated.
    ''' </summary>
    Public Sub DisplayOperation(lngRecordId As Long, myTempDataSet As DataSet, RecordIndex As Long)

        frmtoolBar.strMode = "E"
        txtRecordId.Text = lngRecordId
        ' txtRecordId is set first because this query and the later ones build their SQL from it.
        myDataTable = GetSQLiteDataTable("Select * from Source_Config Where SourceId=" & txtRecordId.Text & " Order By SourceId ASC", strConfigDBName, True, Nothing)
        If myDataTable IsNot Nothing AndAlso myDataTable.Rows.Count = 0 Then
            ClearControls(Me)
            ClearAddonControls()
            Exit Sub
        End If
        lblLastModification.Text = "Last Modifed By: - " & myDataTable.Rows(0)("ModifedBy") & " on " & myDataTable.Rows(0)("ModifedDate")
        ' Any code other than 'W' selects SQL authentication (index 1), and any file action other
        ' than 'M' selects index 1; appending String.Empty turns a DBNull value into an empty
        ' string, which therefore also maps to index 1.
        If myDataTable.Rows(0)("SourceAuthentication") & String.Empty = "W" Then
            cmbAuthentication.SelectedIndex = 0
        Else
            cmbAuthentication.SelectedIndex = 1
        End If
        If myDataTable.Rows(0)("SourceFileAction") & String.Empty = "M" Then
            cmbFileAction.SelectedIndex = 0
        Else
            cmbFileAction.SelectedIndex = 1
        End If


        txtFileName.Text = myDataTable.Rows(0)("CSV_FileName") & ""
        txtSperator.Text = myDataTable.Rows(0)("CSV_Separator") & ""
        ' FindStringExact returns -1 when the stored schedule is not one of the combo's items,
        ' leaving no poll schedule selected.
        cmbPollSchedule.SelectedIndex = cmbPollSchedule.FindStringExact(myDataTable.Rows(0)("PollSchedule") & "")
        txtSQLAlias.Text = myDataTable.Rows(0)("SourceAlias") & String.Empty


        cmbSQLServer.Text = myDataTable.Rows(0)("SourceServer") & String.Empty
        txtSQLUserName.Text = myDataTable.Rows(0)("SourceUserName") & String.Empty
        txtSQLPassword.Text = myDataTable.Rows(0)("SourcePassword") & String.Empty
        txtPort.Text = myDataTable.Rows(0)("SourcePort") & String.Empty

        cmbDateTimeCol.Text = myDataTable.Rows(0)("DateTimeCol") & String.Empty
        ' A NULL TimeOffset leaves the box with whatever text it already held.
        If Not IsDBNull(myDataTable.Rows(0)("TimeOffset")) Then txtTimeOffSet.Text = Val(myDataTable.Rows(0)("TimeOffset"))

        ' The LEFT OUTER JOIN keeps rows without a matching unit, and IFNULL turns their UnitId
        ' into 0 and UnitName into an empty string, the same 0 that AddCSVFileDetails treats as no
        ' unit. The seven columns come back in the order InitializeGrid expects.
        strQuery = "Select SourceFileId,IFNULL(SCF.UnitId,0) as UnitId,IFNULL(UnitName,'') as UnitName,FilePath,FTP_URL,FTP_UserName,FTP_Password From Source_Config_Files SCF LEFT OUTER JOIN
                    Units U ON SCF.UnitId=U.UnitId Where SourceId=" & txtRecordId.Text
        MyCSVFile_Details = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
        grdFilepath.DataSource = MyCSVFile_Details

        InitializeGrid()
        ' The database name is built from the literal prefix and the id, so the structure grid
        ' shows whatever CSV_Data table exists for this record.
        GetSQLConnectionString("iRAS_CSV_" & txtRecordId.Text)
        'GET CSV FILE STRUCTURE OF THE RECORD
        Dim dt As DataTable
        dt = GetSQLDataTable("SELECT TOP 1 * FROM CSV_Data", strSQlConnectionString, True, Nothing)
        If dt IsNot Nothing Then
            ' CreateSQLDataBaseTable always puts CSVLogId and UnitId first, so they are removed to
            ' leave only the CSV columns; a table of two or fewer columns is shown as returned,
            ' and a Nothing result clears the grid.
            If dt.Columns.Count > 2 Then
                dt.Columns.Remove("CSVLogId")
                dt.Columns.Remove("UnitId")
                dt.AcceptChanges()
            End If
        End If
        grdCSVStructure.DataSource = dt
        ' The toolbar gets the dataset and index only after the controls are filled, and
        ' EditOperation runs last.
        frmtoolBar.myDataSet = myTempDataSet
        frmtoolBar.lngRecordIndex = RecordIndex
        frmtoolBar.EditOperation()
    End Sub

    ''' <summary>
    ''' Index 0 (Windows) clears and locks the user name and password boxes because the connection
    ''' strings then use integrated security; index 1 (SQL) unlocks them. Switching back to index 0
    ''' discards typed credentials.
    ''' </summary>
    Private Sub cmbAuthentication_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbAuthentication.SelectedIndexChanged
        If cmbAuthentication.SelectedIndex = 0 Then
            txtSQLUserName.Text = String.Empty : txtSQLPassword.Text = String.Empty

            txtSQLPassword.ReadOnly = True : txtSQLUserName.ReadOnly = True
        Else
            txtSQLPassword.ReadOnly = False : txtSQLUserName.ReadOnly = False
        End If
    End Sub

    ''' <summary>
    ''' Runs once: the timer disables itself before filling the unit combo, so the work happens
    ''' after the load handler has returned. Errors are shown, not raised.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        Try
            PopulateUnitSubUnitCombo(cmbUnit, lblUnit.Text, String.Empty)
        Catch ex As Exception
            MsgBox(ex.Message, vbInformation)
        End Try

    End Sub
    ''' <summary>
    ''' Repeats the server and credential checks of cmdConnectivitySQL_Click and returns after them.
    ''' </summary>
    Private Sub cmdGetField_Click(sender As Object, e As EventArgs)
        If cmbSQLServer.Text.Trim = String.Empty Then
            MsgBox("PLEASE ENTER SQL SERVER NAME", vbInformation)
            cmbSQLServer.Focus()
            Exit Sub
        End If
        'CHECK AUTHENTICATION 
        If cmbAuthentication.SelectedIndex = 1 Then
            'CHECK WHETHER USER NAME IS BLANK
            If txtSQLUserName.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER SQL DATABASE USER NAME", vbInformation)
                txtSQLUserName.Focus()
                Exit Sub
            End If
            'CHECK WHETHER PASSWORD IS BLANK
            If txtSQLPassword.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER SQL DATABASE PASSWORD", vbInformation)
                txtSQLPassword.Focus()
                Exit Sub
            End If
        End If
    End Sub
    ''' <summary>
    ''' Tests the connection after the same server and credential checks as ValidateSQL. A new
    ''' record connects to master; a saved record connects to its own database, so the test also
    ''' fails when that database is missing. The connection is opened and closed straight away.
    ''' </summary>
    Private Sub cmdConnectivitySQL_Click(sender As Object, e As EventArgs) Handles cmdConnectivitySQL.Click
        'CHECK WHETHER SERVER NAME IS BLANK
        If cmbSQLServer.Text.Trim = String.Empty Then
            MsgBox("PLEASE ENTER SQL SERVER NAME", vbInformation)
            cmbSQLServer.Focus()
            Exit Sub
        End If
        'CHECK AUTHENTICATION 
        If cmbAuthentication.SelectedIndex = 1 Then
            'CHECK WHETHER USER NAME IS BLANK
            If txtSQLUserName.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER SQL DATABASE USER NAME", vbInformation)
                txtSQLUserName.Focus()
                Exit Sub
            End If
            'CHECK WHETHER PASSWORD IS BLANK
            If txtSQLPassword.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER SQL DATABASE PASSWORD", vbInformation)
                txtSQLPassword.Focus()
                Exit Sub
            End If
        End If
        If txtRecordId.Text = String.Empty Then
            GetSQLConnectionString("master")
        Else
            GetSQLConnectionString("iRAS_CSV_" & txtRecordId.Text)
        End If
        Try

            Dim cnn As System.Data.SqlClient.SqlConnection = New System.Data.SqlClient.SqlConnection(strSQlConnectionString)
            cnn.Open()
            cnn.Close()
            MsgBox("DATABASE CONNECTION SUCCESSFUL", vbInformation, strApplicationName)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, vbInformation, "CANNOT CONNECT DATABASE")
        End Try

    End Sub

    Private Sub cmdUpdate_Click(sender As Object, e As EventArgs)
        Dim strQuery As String
        Dim reader As System.Data.SqlClient.SqlDataReader
        Dim vevarchar As String = String.Empty

        If UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True) = 1 Then
            MsgBox("RECORD UPDATED SUCESSFULLY", vbInformation)
        End If

    End Sub

    ''' <summary>
    ''' Checks the inputs in a fixed order and stops at the first failure, showing a message,
    ''' focusing the related control and returning False. The folder path is only required while
    ''' txtRecordId is empty. The structure grid must have columns because CreateSQLDataBaseTable
    ''' builds the table from them, and the unit/path grid needs at least one row for
    ''' AddCSVFileDetails to write.
    ''' </summary>
    Private Function ValidateSQL() As Boolean
        ValidateSQL = False

        If txtFileFolderpath.Text.Trim = String.Empty And txtRecordId.Text = String.Empty Then
            MsgBox("PLEASE SELECT FILE PATH", vbInformation)
            cmdFilePath.Focus()
            Exit Function
        End If
        If txtSperator.Text = String.Empty Then
            MsgBox("PLEASE ENTER SPERATOR", vbInformation)
            txtSperator.Focus()
            Exit Function
        End If
        If grdCSVStructure.ColumnCount = 0 Then
            MsgBox("CSV FILE STRUCTURE IS MISSING. PLEASE CLICK PROCESS FILE", vbInformation)
            cmdProcessFile.Focus()
            Exit Function
        End If

        If txtSQLAlias.Text.Trim = String.Empty Then
            MsgBox("PLEASE ENTER SQL ALIAS NAME", vbInformation)
            txtSQLAlias.Focus()
            Exit Function
        End If

        'CHECK WHETHER SERVER NAME IS BLANK
        If cmbSQLServer.Text.Trim = String.Empty Then
            MsgBox("PLEASE ENTER SQL SERVER NAME", vbInformation)
            cmbSQLServer.Focus()
            Exit Function
        End If
        'CHECK AUTHENTICATION 
        If cmbAuthentication.SelectedIndex = 1 Then
            'CHECK WHETHER USER NAME IS BLANK
            If txtSQLUserName.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER SQL DATABASE USER NAME", vbInformation)
                txtSQLUserName.Focus()
                Exit Function
            End If
            'CHECK WHETHER PASSWORD IS BLANK
            If txtSQLPassword.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER SQL DATABASE PASSWORD", vbInformation)
                txtSQLPassword.Focus()
                Exit Function
            End If
        End If

        If txtTimeOffSet.Text.Trim = String.Empty Then
            MsgBox("PLEASE ENTER TIME OFFSET", vbInformation)
            txtTimeOffSet.Focus()
            Exit Function
        End If

        If cmbDateTimeCol.Text.Trim = String.Empty Then
            MsgBox("PLEASE SELECT DATE TIME COL", vbInformation)
            cmbDateTimeCol.Focus()
            Exit Function
        End If

        If grdFilepath.RowCount = 0 Then
            MsgBox("PLEASE ENTER FILE PATH ALONG WITH UNIT", vbInformation)
            cmdFolderPath.Focus()
            Exit Function
        End If
        ValidateSQL = True

        Exit Function


    End Function

    Private Sub cmdClose_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Connects to master with the entered server, port and credentials and reads the list of user
    ''' databases.
    ''' </summary>
    Private Sub cmbSQLDatabase_Click(sender As Object, e As EventArgs)
        Dim constring As String = Nothing
        Dim dbase As String
        Dim strArray() As String = Nothing

        Dim dbcount As Integer
        dbcount = 0
        Try
            DisplayPleaseWaitControl(frmWait, True)
            Delay(1)
            ' Port 1433 uses the server name as entered; any other port is appended as
            ' "server,port", so server SRV01 with port 1500 gives "SRV01,1500". Doubled
            ' backslashes are collapsed, turning "SRV01\\INST" into "SRV01\INST".
            If txtPort.Text = "1433" Then
                strServerName = cmbSQLServer.Text.Replace("\\", "\").ToString
            Else
                strServerName = cmbSQLServer.Text.Replace("\\", "\").ToString & "," & txtPort.Text
            End If

            If cmbAuthentication.SelectedIndex = 0 Then
                constring = "Data Source=" & strServerName & ";Integrated Security=True;persist security info=False;Trusted_Connection=Yes;"
            Else
                constring = "Data Source=" & strServerName & ";Initial Catalog=master;Persist Security Info=True;User ID=" & txtSQLUserName.Text.ToString & ";password=" & txtSQLPassword.Text.ToString & ";Connect Timeout=30;"
            End If
            Dim cnn As System.Data.SqlClient.SqlConnection = New System.Data.SqlClient.SqlConnection(constring)
            cnn.Open()
            ' database_id above 4 skips the system databases master, tempdb, model and msdb, and
            ' the names come back sorted.
            Using command = New SqlCommand("SELECT name from sys.databases WHERE database_id > 4 Order By name", cnn)
                Using reader = command.ExecuteReader
                    While reader.Read()
                    End While
                End Using
            End Using
            If (Not cnn Is Nothing) Then
                cnn.Dispose()
            End If
            DisplayPleaseWaitControl(frmWait, False)

        Catch ex As Exception
            DisplayPleaseWaitControl(frmWait, False)
            MsgBox(ex.Message, vbInformation)
        Finally
        End Try

    End Sub
    Private Sub cmbTagTable_Validated(sender As Object, e As EventArgs)

    End Sub
    Private Sub cmbTagValueCol_SelectedIndexChanged(sender As Object, e As EventArgs)

    End Sub


    ''' <summary>
    ''' The full path goes into txtFilePath for the copy in cmdSave_Click and the parsing in
    ''' cmdProcessFile_Click, while only the file name goes into txtFileName, which is saved as
    ''' CSV_FileName.
    ''' </summary>
    Private Sub cmdFilePath_Click(sender As Object, e As EventArgs) Handles cmdFilePath.Click
        OpenFileDialog1.Filter = "CSV Files|*.csv;*.txt;|All Files|*.*"
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            txtFilePath.Text = OpenFileDialog1.FileName
            txtFileName.Text = OpenFileDialog1.SafeFileName
        End If
    End Sub

    ''' <summary>
    ''' Parses the selected sample file with the current separator into the structure grid, then
    ''' rebuilds the date-time column choices from the new headers.
    ''' </summary>
    Private Sub cmdProcessFile_Click(sender As Object, e As EventArgs) Handles cmdProcessFile.Click
        If txtFilePath.Text.Trim = String.Empty Then
            MsgBox("PLEASE SELECT FILE FOR PROCESSING", vbInformation)
            cmdFilePath.Focus()
            Exit Sub
        End If
        grdCSVStructure.DataSource = CSVToDataTable(txtFilePath.Text, txtSperator.Text, 2)
        PopulateGridColumns()
    End Sub

    Private Sub grdCSVStructure_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdCSVStructure.CellContentClick

    End Sub

    ''' <summary>
    ''' Allows Enter (13), Backspace (8) and characters for which IsNumeric returns True, such as
    ''' the digits; every other key is swallowed.
    ''' </summary>
    Private Sub txtTimeOffSet_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTimeOffSet.KeyPress
        If Asc(e.KeyChar) <> 13 AndAlso Asc(e.KeyChar) <> 8 AndAlso Not IsNumeric(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub grdCSVStructure_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles grdCSVStructure.CellMouseDoubleClick

    End Sub

    ''' <summary>
    ''' Renames a structure column on header double-click. The name is rejected if empty (also what
    ''' InputBox returns on Cancel), if ContainsSpecialChars flags it, or if another column already
    ''' has that header. Spaces then become underscores, and PopulateGridColumns refreshes the
    ''' date-time choices so they match the new header.
    ''' </summary>
    Private Sub grdCSVStructure_ColumnHeaderMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles grdCSVStructure.ColumnHeaderMouseDoubleClick
        Try
            Dim strInputValue As String = InputBox("Column renaming" & vbCrLf & "Please Avoid Special Characters and Space between word", "insert new column text", grdCSVStructure.Columns.Item(e.ColumnIndex).HeaderText)
            If strInputValue = String.Empty Then
                MsgBox("PLEASE ENTER COLUMN NAME", vbInformation)
                Exit Sub
            End If

            If ContainsSpecialChars(strInputValue) Then
                MsgBox("PLEASE ENTER COLUMN NAME WITHOUT SPECIAL CHARACTERS", vbInformation)
                Exit Sub
            End If


            'CHECK WHETHER COLUMN NAME ARE DUPLICATE 
            For iCol As Integer = 0 To grdCSVStructure.ColumnCount - 1
                ' The column being renamed is skipped, so re-entering its current name is allowed;
                ' the comparison uses the typed text before spaces are replaced.
                If (iCol <> e.ColumnIndex AndAlso grdCSVStructure.Columns(iCol).HeaderText = strInputValue) Then
                    MsgBox("COLUMN NAME ALREADY EXIST", vbInformation)
                    Exit Sub
                End If
            Next
            grdCSVStructure.Columns.Item(e.ColumnIndex).HeaderText = strInputValue.Replace(" ", "_")
            PopulateGridColumns()
        Catch ex As Exception
            MsgBox(ex.Message, vbInformation)
        End Try
    End Sub

    Private Sub cmdFolderPath_Click(sender As Object, e As EventArgs) Handles cmdFolderPath.Click
        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
            txtFileFolderpath.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Adds or replaces the entry for the selected unit in MyCSVFile_Details only; nothing reaches
    ''' the database until cmdSave_Click calls AddCSVFileDetails. Index 0 or no selection counts as
    ''' no unit, after confirmation.
    ''' </summary>
    Private Sub cmdAddrecords_Click(sender As Object, e As EventArgs) Handles cmdAddrecords.Click
        If cmbUnit.SelectedIndex <= 0 Then
            If MsgBox("ARE YOU SURE YOU WANT TO CONTINUE WITH NO " & lblUnit.Text.ToUpper & " SELECTION", vbYesNo) = vbNo Then
                cmbUnit.Focus()
                Exit Sub
            End If
        End If

        '1.FILE PATH
        If txtFileFolderpath.Text.Trim = String.Empty Then
            MsgBox("PLEASE SELECT FILE PATH", vbInformation)
            cmdFolderPath.Focus()
            Exit Sub
        End If

        Dim RowIndex As Integer = -1
        If MyCSVFile_Details IsNot Nothing AndAlso MyCSVFile_Details.Rows.Count > 0 Then
            Try
                ' Looks for an existing row with the same UnitId so each unit keeps a single
                ' entry. Field(Of Long) needs the column to hold Long values; if it does not, as
                ' with the String column from IntializeDataTable, the exception is ignored and
                ' RowIndex stays -1. A table that is Nothing, as after ClearAddonControls, is
                ' rebuilt instead.
                RowIndex = MyCSVFile_Details.AsEnumerable().Select(Function(r) r.Field(Of Long)("UnitId")).ToList().FindIndex(Function(col) col = cmbUnit.SelectedValue)
            Catch ex As Exception
            End Try
        ElseIf MyCSVFile_Details Is Nothing Then
            IntializeDataTable()
        End If
        ' RowIndex -1 means no row for this unit was found, so a new row is appended and given
        ' SourceFileId 0.
        If RowIndex < 0 Then
            MyCSVFile_Details.Rows.Add()
            RowIndex = MyCSVFile_Details.Rows.Count - 1
            MyCSVFile_Details.Rows(RowIndex)("SourceFileId") = 0
        End If
        MyCSVFile_Details.Rows(RowIndex)("UnitId") = cmbUnit.SelectedValue
        ' The first combo entry is stored with an empty unit name; UnitId takes the combo's
        ' SelectedValue in every case.
        MyCSVFile_Details.Rows(RowIndex)("UnitName") = IIf(cmbUnit.SelectedIndex = 0, String.Empty, cmbUnit.Text)
        MyCSVFile_Details.Rows(RowIndex)("FilePath") = txtFileFolderpath.Text
        MyCSVFile_Details.Rows(RowIndex)("FTP_URL") = txtFTPUrl.Text
        MyCSVFile_Details.Rows(RowIndex)("FTP_UserName") = txtFTPUserName.Text
        MyCSVFile_Details.Rows(RowIndex)("FTP_Password") = txtFTPPassword.Text
        ' AcceptChanges marks the rows unchanged, and the grid is rebound to show the edit.
        MyCSVFile_Details.AcceptChanges()
        grdFilepath.DataSource = MyCSVFile_Details
    End Sub

    ''' <summary>
    ''' Fills the server list from SqlDataSourceEnumerator, which searches the network for SQL
    ''' Server instances; the wait control is shown for the duration.
    ''' </summary>
    Private Sub cmdSQLServer_Click(sender As Object, e As EventArgs) Handles cmdSQLServer.Click
        Try
            cmbSQLServer.Items.Clear() : DisplayPleaseWaitControl(frmWait, True) : Delay(1)
            Dim dt As DataTable = SqlDataSourceEnumerator.Instance.GetDataSources()
            For Each rowEach As DataRow In dt.Rows
                ' When InstanceName equals ServerName only that name is added; otherwise the entry
                ' is "ServerName\InstanceName", the form used as a data source for a named
                ' instance.
                If rowEach("InstanceName").ToString = rowEach("ServerName").ToString Then
                    cmbSQLServer.Items.Add(rowEach("InstanceName"))
                Else
                    cmbSQLServer.Items.Add(rowEach("ServerName") & "\" & rowEach("InstanceName"))
                End If
            Next
            DisplayPleaseWaitControl(frmWait, False)
        Catch ex As Exception
            DisplayPleaseWaitControl(frmWait, False)
            MsgBox(ex.Message, vbInformation)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the date-time column list from the structure grid's headers while keeping the
    ''' earlier choice by its text. If "Time" was chosen and that header is renamed to "Stamp",
    ''' FindStringExact returns -1 and no item is selected.
    ''' </summary>
    Private Sub PopulateGridColumns()
        Dim strDateColumn As String = cmbDateTimeCol.Text & ""
        cmbDateTimeCol.Items.Clear()
        For iCol As Integer = 0 To grdCSVStructure.ColumnCount - 1
            cmbDateTimeCol.Items.Add(grdCSVStructure.Columns.Item(iCol).HeaderText)
        Next
        If strDateColumn <> String.Empty Then cmbDateTimeCol.SelectedIndex = cmbDateTimeCol.FindStringExact(strDateColumn)
    End Sub
    ''' <summary>
    ''' Creates the record's SQL Server database from master, then, connected to that database,
    ''' creates CSV_Data with an identity key CSVLogId, a UnitId column and one column per
    ''' structure-grid header. Each stage catches its own errors, so an existing database or table
    ''' is left as it is and the method returns normally either way.
    ''' </summary>
    Private Sub CreateSQLDataBaseTable()
        GetSQLConnectionString("master")
        'CREATE DATABASE
        Dim CreateDB As String
        Dim connection As SqlConnection = New SqlConnection(strSQlConnectionString)
        CreateDB = "CREATE database " & "iRAS_CSV" & "_" & txtRecordId.Text
        Dim cmdDB As SqlCommand = New SqlCommand(CreateDB, connection)
        Try
            cmdDB.Connection.Open() : cmdDB.ExecuteNonQuery() : cmdDB.Connection.Close()
        Catch ex As Exception
            cmdDB.Connection.Close()
        End Try

        'CREATE TABLE
        Try
            GetSQLConnectionString(strCSVDBNamePrefix & txtRecordId.Text)
            Dim connection2 As SqlConnection = New SqlConnection(strSQlConnectionString)
            strQuery = String.Empty
            For iCol As Integer = 0 To grdCSVStructure.ColumnCount - 1
                If strQuery <> String.Empty Then strQuery = strQuery & ","
                ' The header matching the chosen date-time column becomes DateTime and every other
                ' header nvarchar(1000), all nullable. Names are wrapped in brackets with any ']'
                ' doubled, which is how T-SQL escapes a closing bracket inside a delimited
                ' identifier.
                If (grdCSVStructure.Columns.Item(iCol).HeaderText = cmbDateTimeCol.Text) Then
                    strQuery = strQuery & "[" & ReplaceStr1(grdCSVStructure.Columns.Item(iCol).HeaderText).Replace("]", "]]") & "] DateTime NULL "
                Else
                    strQuery = strQuery & "[" & ReplaceStr1(grdCSVStructure.Columns.Item(iCol).HeaderText).Replace("]", "]]") & "] nvarchar(1000) NULL "
                End If

            Next
            ' With headers Time and Value and Time chosen, the statement takes the shape CREATE
            ' TABLE CSV_Data (CSVLogId Bigint IDENTITY(1,1) PRIMARY KEY, UnitId Bigint NULL,
            ' [Time] DateTime NULL, [Value] nvarchar(1000) NULL). DisplayOperation later strips
            ' the first two columns to show only the CSV ones.
            strQuery = "CREATE TABLE CSV_Data (CSVLogId Bigint IDENTITY(1,1) PRIMARY KEY, UnitId Bigint NULL," & strQuery & ")"

            cmdDB = New SqlCommand(strQuery, connection2)
            cmdDB.Connection.Open() : cmdDB.ExecuteNonQuery() : cmdDB.Connection.Close()
        Catch
            cmdDB.Connection.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Writes the shared strSQlConnectionString instead of returning a value, so callers read that
    ''' variable right after calling this. Index 1 gives SQL authentication with the entered user
    ''' and password and a 15-second timeout; index 0 gives integrated security. The server text is
    ''' used as typed, without the port handling in cmbSQLDatabase_Click.
    ''' </summary>
    Private Sub GetSQLConnectionString(strDataBaseName As String)
        If cmbAuthentication.SelectedIndex = 1 Then
            strSQlConnectionString = "Data Source=" & cmbSQLServer.Text & ";Initial Catalog=" & strDataBaseName & ";Persist Security Info=True;User ID=" & txtSQLUserName.Text & ";password=" & txtSQLPassword.Text & ";Connect Timeout=15;"
        Else
            strSQlConnectionString = "Data Source=" & cmbSQLServer.Text & ";Initial Catalog=" & strDataBaseName & ";Integrated Security=SSPI;persist security info=False;Trusted_Connection=Yes;"
        End If
    End Sub


    ''' <summary>
    ''' Writes each row of MyCSVFile_Details to Source_Config_Files for the current SourceId,
    ''' updating the row that already exists for the same unit and inserting otherwise. It returns
    ''' True unless some update or insert reports 0, and it carries on with the remaining rows after
    ''' a failure. Path or unit-name changes on an existing row go to the audit trail.
    ''' </summary>
    Private Function AddCSVFileDetails() As Boolean
        'CHECK ID ALREADY EXIST THEN UPDATE ELSE INSERT
        Dim dt As DataTable
        AddCSVFileDetails = True
        For i As Integer = 0 To MyCSVFile_Details.Rows.Count - 1
            ' A UnitId of 0 is replaced by DBNull.Value, which VB's & operator concatenates as an
            ' empty string, so no unit is matched and stored as UnitId '' while unit 3 becomes
            ' '3'.
            strQuery = "SELECT * FROM Source_Config_Files SCF left outer join Units U ON SCF.UnitId=U.UnitId WHERE SCF.SourceId=" & txtRecordId.Text & " AND SCF.UnitId='" & IIf((MyCSVFile_Details.Rows(i)("UnitId") & "" = 0), DBNull.Value, MyCSVFile_Details.Rows(i)("UnitId")) & "'"
            dt = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
            If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                ' The existing row is addressed by the SourceFileId found in the lookup, not by
                ' the SourceFileId held in the grid row.
                strQuery = "Update Source_Config_Files Set UnitId='" & IIf(MyCSVFile_Details.Rows(i)("UnitId") = 0, DBNull.Value, MyCSVFile_Details.Rows(i)("UnitId")) & "',FilePath = '" & ReplaceStr1(MyCSVFile_Details.Rows(i)("FilePath")) & "', FTP_URL = '" & (MyCSVFile_Details.Rows(i)("FTP_URL") & "").Replace("'", "''") & "', FTP_UserName = '" & (MyCSVFile_Details.Rows(i)("FTP_UserName") & "").Replace("'", "''") & "', FTP_Password = '" & (MyCSVFile_Details.Rows(i)("FTP_Password") & "").Replace("'", "''") & "' WHERE SourceId=" & txtRecordId.Text & " AND SourceFileId=" & dt.Rows(0)("SourceFileId")
                If UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True) = 0 Then
                    AddCSVFileDetails = False
                Else
                    ' These audit entries pass an empty action string, unlike the field entries in
                    ' cmdSave_Click.
                    If (ReplaceStr1(MyCSVFile_Details.Rows(i)("FilePath")) <> dt.Rows(0)("FilePath")) Then
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "FilePath", dt.Rows(0)("FilePath") & "", ReplaceStr1(MyCSVFile_Details.Rows(i)("FilePath")).Trim, "")
                    End If
                    If MyCSVFile_Details.Rows(i)("UnitName") <> dt.Rows(0)("UnitName") & "" Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Unit / Sub Unit", dt.Rows(0)("UnitName") & "", MyCSVFile_Details.Rows(i)("UnitName").Trim, "")
                End If
            Else
                ' New rows take SourceId from txtRecordId, so on insert this must run after the
                ' new id has been written there, as cmdSave_Click does.
                strQuery = "INSERT INTO Source_Config_Files (SourceId, UnitId,FilePath, FTP_URL, FTP_UserName, FTP_Password ) VALUES (" & txtRecordId.Text & "
                ,'" & IIf((MyCSVFile_Details.Rows(i)("UnitId") = 0), DBNull.Value, MyCSVFile_Details.Rows(i)("UnitId")) & "'
                ,'" & ReplaceStr1(MyCSVFile_Details.Rows(i)("FilePath")) & "','" & (MyCSVFile_Details.Rows(i)("FTP_URL") & "").Replace("'", "''") & "','" & (MyCSVFile_Details.Rows(i)("FTP_UserName") & "").Replace("'", "''") & "','" & (MyCSVFile_Details.Rows(i)("FTP_Password") & "").Replace("'", "''") & "')"

                If InsertSQLLiteRecordQuery(strQuery, strConfigDBName, True) = 0 Then
                    AddCSVFileDetails = False
                End If
            End If

        Next
    End Function

    ''' <summary>
    ''' Removes one entry from the in-memory unit/path table; only that table changes here. The
    ''' entry is found by the selected unit, and if that lookup throws, the grid's current row is
    ''' used. When no row has the selected unit, FindIndex returns -1 and nothing is removed.
    ''' </summary>
    Private Sub cmdDeleteRecord_Click(sender As Object, e As EventArgs) Handles cmdDeleteRecord.Click
        If MsgBox("ARE YOU SURE YOU WANT To DELETE RECORD", vbYesNo) = vbNo Then
            Exit Sub
        End If
        Dim RowIndex As Integer = -1
        If MyCSVFile_Details IsNot Nothing AndAlso MyCSVFile_Details.Rows.Count > 0 Then
            Try
                Try
                    RowIndex = MyCSVFile_Details.AsEnumerable().Select(Function(r) r.Field(Of Long)("UnitId")).ToList().FindIndex(Function(col) col = cmbUnit.SelectedValue)
                Catch ex As Exception
                    RowIndex = grdFilepath.CurrentRow.Index
                End Try
                ' After a removal the unit combo and the folder path box are reset.
                If RowIndex >= 0 Then
                    MyCSVFile_Details.Rows.RemoveAt(RowIndex)
                    MyCSVFile_Details.AcceptChanges()
                    grdFilepath.Refresh()
                    cmbUnit.SelectedIndex = 0
                    txtFileFolderpath.Text = String.Empty
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub grdFilepath_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdFilepath.CellContentClick

    End Sub
    ''' <summary>
    ''' Column positions follow the seven-column layout of MyCSVFile_Details: SourceFileId and
    ''' UnitId are hidden at their minimum width, UnitName gets 200 pixels and the path and FTP
    ''' columns 250 each. At least seven bound columns are expected.
    ''' </summary>
    Private Sub InitializeGrid()
        grdFilepath.Columns(0).Width = grdFilepath.Columns(0).MinimumWidth
        grdFilepath.Columns(0).Visible = False

        grdFilepath.Columns(1).Width = grdFilepath.Columns(1).MinimumWidth
        grdFilepath.Columns(1).Visible = False

        grdFilepath.Columns(2).Width = 200
        grdFilepath.Columns(3).Width = 250
        grdFilepath.Columns(4).Width = 250
        grdFilepath.Columns(5).Width = 250
        grdFilepath.Columns(6).Width = 250

    End Sub
    ''' <summary>
    ''' Copies the clicked row into the edit controls so cmdAddrecords_Click can replace it. Header
    ''' clicks (row -1) and indexes past the table's end are ignored.
    ''' </summary>
    Private Sub grdFilepath_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles grdFilepath.CellMouseClick
        If MyCSVFile_Details Is Nothing OrElse e.RowIndex < 0 OrElse e.RowIndex >= MyCSVFile_Details.Rows.Count Then Exit Sub
        txtSourceFileId.Text = MyCSVFile_Details.Rows(e.RowIndex)("SourceFileId")

        ' An empty UnitId selects combo value 0, the same value used for rows without a unit.
        If MyCSVFile_Details.Rows(e.RowIndex)("UnitId") & "" = String.Empty Then
            cmbUnit.SelectedValue = 0
        Else
            cmbUnit.SelectedValue = MyCSVFile_Details.Rows(e.RowIndex)("UnitId")
        End If
        txtFileFolderpath.Text = MyCSVFile_Details.Rows(e.RowIndex)("FilePath")
        txtFTPUrl.Text = MyCSVFile_Details.Rows(e.RowIndex)("FTP_URL")
        txtFTPUserName.Text = MyCSVFile_Details.Rows(e.RowIndex)("FTP_UserName")
        txtFTPPassword.Text = MyCSVFile_Details.Rows(e.RowIndex)("FTP_Password")
    End Sub
    Private Sub txtFileFolderpath_TextChanged(sender As Object, e As EventArgs) Handles txtFileFolderpath.TextChanged

    End Sub

    Private Sub GroupBox2_Enter(sender As Object, e As EventArgs) Handles GroupBox2.Enter

    End Sub

    Private Sub txtFTPUrl_TextChanged(sender As Object, e As EventArgs) Handles txtFTPUrl.TextChanged

    End Sub

    ''' <summary>
    ''' MyCSVFile_Details is set to Nothing, which cmdAddrecords_Click rebuilds on demand; both
    ''' grids are unbound, and the port and separator return to 1433 and a comma.
    ''' </summary>
    Private Sub ClearAddonControls()
        MyCSVFile_Details = Nothing
        grdFilepath.DataSource = Nothing
        cmbSQLServer.Text = String.Empty
        cmbDateTimeCol.Text = String.Empty
        txtPort.Text = 1433
        txtSperator.Text = ","
        grdCSVStructure.DataSource = Nothing
    End Sub
End Class
