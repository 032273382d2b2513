' A Windows form that restores a SQL Server backup file, either over the database named in a saved
' source configuration or as a separate copy with the suffix "_Archive". Source settings come from
' the SQLite configuration database into a combo box, and choosing one fills the server, login and
' port fields. The restore builds a master-database connection string from those fields and stores
' it, with any error text, in shared module variables. Other databases are dropped to single-user
' mode, the backup is restored, and a rename fallback handles backups whose logical file names
' differ. When the form was started with a schedule argument, a configured custom function is then
' called.
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports ZalnoLix.modGeneralFunctions
Imports ZalnoLix.modDeclaration
Imports ZalnoLix.modSQL
Imports ZalnoLix.modReportFunctions
Imports ZalnoLix.modSQLite
Imports BradaRo

Public Class Restore_DataBase

    Dim intPasswordLength As Integer = 8
    ''' <summary>
    ''' Read from the TimeOffset column of the selected source row and later passed to the custom
    ''' function after a scheduled restore.
    ''' </summary>
    Dim intTimeOffSet As Integer = 0
    Dim strServerName As String
    Dim strDatabaseUserName As String
    Dim strDatabasePassword As String
    Dim strQuery As String
    Dim MyDataTable As DataTable
    Dim Reports_Schedule_DT As DataTable
    Dim Source_Config_DT As DataTable
    ''' <summary>
    ''' Target database name, which is the source name for an active restore or the source name plus
    ''' "_Archive" for an archive restore.
    ''' </summary>
    Dim strDataBaseName As String
    ''' <summary>
    ''' Folder under the application's startup path where the restored .mdf and .ldf files are
    ''' placed.
    ''' </summary>
    Dim strRestorePath As String
    Dim strMDFFileName As String
    Dim strLDFFileName As String
    ''' <summary>
    ''' First command-line argument, or Nothing when there is none; its first comma-separated part
    ''' is used as a ScheduleId after the restore.
    ''' </summary>
    Dim strArgumentsParameter As String

    Dim Conn As SqlConnection

    ''' <summary>
    ''' Only the first argument is kept, and the timer is enabled whether or not an argument exists,
    ''' so the source list is always filled once the form has loaded.
    ''' </summary>
    Private Sub Restore_DataBase_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'CHECK ARGUMENT
        Try
            strArgumentsParameter = Nothing
            For Each argument As String In My.Application.CommandLineArgs
                strArgumentsParameter = argument.ToString
                Timer1.Enabled = True
                Exit For
            Next
        Catch ex As Exception

        End Try
        If strArgumentsParameter Is Nothing Then
            Timer1.Enabled = True
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The timer disables itself first, so the source list is filled only once.
        Timer1.Enabled = False
        PopulateSourceType()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        pnlSettings.Visible = False
    End Sub

    Private Sub cmdSQLServer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSQLServer.Click
        ' Centres the panel on the form, 20 pixels higher; for a 600-high form and a 200-high
        ' panel, Top is 600 - 300 - 100 - 20 = 180.
        pnlSettings.Top = Me.Height - (Me.Height / 2) - (pnlSettings.Height / 2) - 20
        pnlSettings.Left = Me.Width - (Me.Width / 2) - (pnlSettings.Width / 2)
        pnlSettings.Visible = True
        pnlSettings.BringToFront()
    End Sub

    Private Sub cmbSourceType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSourceType.SelectedIndexChanged

        If cmbSourceType.SelectedIndex < 0 Then Exit Sub

        ' SelectedValue is the SourceId key bound in PopulateSourceType.
        strQuery = "SELECT * FROM Source_Config" + " WHERE SourceId=" & cmbSourceType.SelectedValue
        MyDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)

        If MyDataTable.Rows.Count > 0 AndAlso Not MyDataTable Is Nothing Then
            ' "W" selects index 0, which CheckSQLConnectivity treats as Windows integrated login;
            ' any other value selects index 1, a SQL login.
            If MyDataTable.Rows(0)("SourceAuthentication") = "W" Then
                cmbAuthentication.SelectedIndex = 0
            Else
                cmbAuthentication.SelectedIndex = 1
            End If
            txtSourceServer.Text = MyDataTable.Rows(0)("SourceServer")
            txtSourceDataBase.Text = MyDataTable.Rows(0)("SourceDataBase")
            ' Appending "" turns a DBNull column into an empty string.
            txtSourceUserName.Text = MyDataTable.Rows(0)("SourceUserName") & ""
            txtSourcePassword.Text = MyDataTable.Rows(0)("SourcePassword") & ""
            txtPort.Text = MyDataTable.Rows(0)("SourcePort") & ""
            'Get Time OffSet

            intTimeOffSet = CInt(MyDataTable.Rows(0)("TimeOffset"))

        End If

    End Sub
    'RESTORE DATABASE ===================================================================================================================
    Private Sub cmdConnectivitySQL_Click(sender As Object, e As EventArgs) Handles cmdConnectivitySQL.Click
        CheckSQLConnectivity()
    End Sub

    Private Sub cmdRestoreDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRestoreDB.Click

        ' Both a backup file and a source must be chosen before any confirmation is asked.
        If txtFilePath.Text = String.Empty Then
            MsgBox("PLEASE SELECT FILE", MsgBoxStyle.Information)
            txtFilePath.Focus()
            Exit Sub
        End If

        If cmbSourceType.SelectedIndex < 0 Then
            MsgBox("PLEASE SELECT DATABASE DETAILS", MsgBoxStyle.Information)
            cmbSourceType.Focus()
            Exit Sub
        End If

        If MsgBox("ARE YOU SURE YOU WANT TO RESTORE DATABASE?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        ' Restoring as active needs two more confirmations, because it overwrites the
        ' database of the same name.
        If optActive.Checked = True Then
            If MsgBox("ARE YOU SURE YOU WANT TO RESTORE DATABASE AS ACTIVE DATABASE?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
            If MsgBox("ARE YOU TRY TO RESTORE DATABASE AS ACTIVE DATABASE, IT MIGHT BE OVERWRITE EXISTING DATABASE." & vbNewLine &
                      "ARE YOU SURE YOU WANT TO CONTINUE?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        End If


        ' The folder is created on this machine, while the MOVE paths in the RESTORE statement are
        ' resolved by the SQL Server, so they point at the same place when the server runs
        ' locally.
        strRestorePath = Application.StartupPath & "\Archive_DB"
        'CREATE DIRECTORY IF NOT EXSIT
        If Not Directory.Exists(strRestorePath) Then
            Try
                Directory.CreateDirectory(strRestorePath)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Information, "DIRECTORY CREATION")
                Exit Sub
            End Try
        End If

        pnlWait.Visible = True
        pnlWait.BringToFront()
        Delay(1)
        cmdRestoreDB.Text = "Restoring...."
        cmdRestoreDB.Enabled = False

        ' Rebuilds strSQlConnectionString from the current fields without a message box, so a
        ' failure is read from strSQlError.
        If Not CheckSQLConnectivity(False) Then
            MsgBox(strSQlError, MsgBoxStyle.Information)
            cmdRestoreDB.Text = "&Restore Database"
            cmdRestoreDB.Enabled = True
            pnlWait.Visible = False
            Exit Sub
        End If


        ' This connection is opened to prove the server is reachable and is closed on each exit
        ' path; the queries themselves go through the shared connection string.
        Dim SQLConnection As SqlClient.SqlConnection
        SQLConnection = New SqlClient.SqlConnection(strSQlConnectionString)

        Try
            SQLConnection.Open()

            If optArchive.Checked = True Then
                ' For example, source database "Sales" is restored as "Sales_Archive", with files
                ' Sales_Archive.mdf and Sales_Archive_Log.ldf, leaving "Sales" untouched.
                strDataBaseName = txtSourceDataBase.Text & "_Archive"
            Else
                strDataBaseName = txtSourceDataBase.Text
            End If


            'CHECK IF DATABASE EXSIT
            strQuery = "Select [name] FROM [sysdatabases] WHERE name = '" & SQLText(strDataBaseName) & "'"
            ' SQLText doubles single quotes so the name stays inside the string literal.
            MyDataTable = GetSQLDataTable(strQuery, strSQlConnectionString, True, Nothing)

            If Not MyDataTable Is Nothing AndAlso MyDataTable.Rows.Count > 0 Then
                ' SINGLE_USER WITH ROLLBACK IMMEDIATE disconnects other sessions and rolls back
                ' their open transactions, so the RESTORE ... REPLACE is not blocked by open connections.
                strQuery = "ALTER DATABASE [" & SQLName(strDataBaseName) & "] SET SINGLE_USER WITH
                ROLLBACK IMMEDIATE;"
                strQuery = UpdateSQLTabelQuery(strQuery, strSQlConnectionString, True)
                ' Failure is read from strSQlError, where empty means success. A failed switch to
                ' single-user mode stops the restore before the backup is touched.
                If Not strSQlError = String.Empty Then
                    MsgBox(strSQlError, MsgBoxStyle.Information, "CHECK IF DATABASE EXSIT")
                    SQLConnection.Close()
                    cmdRestoreDB.Text = "&Restore Database"
                    cmdRestoreDB.Enabled = True
                    pnlWait.Visible = False
                    Exit Sub
                End If
            End If

            ' The table is disposed here because it is replaced by the file list read from the
            ' backup.
            If Not MyDataTable Is Nothing Then MyDataTable.Dispose()

        Catch ex As Exception
            If Not SQLConnection Is Nothing Then
                If SQLConnection.State = ConnectionState.Open Then SQLConnection.Close()
            End If
            MsgBox(ex.Message, MsgBoxStyle.Information)
            cmdRestoreDB.Text = "&Restore Database"
            cmdRestoreDB.Enabled = True
            pnlWait.Visible = False
            Exit Sub
        End Try

        ' FILELISTONLY returns one row per file in the backup; the first row is taken as the data
        ' file and the second as the log file, so a backup with only one file row fails at the
        ' second read.
        strQuery = "RESTORE FILELISTONLY from disk=N'" & SQLText(txtFilePath.Text) & "'"
        MyDataTable = GetSQLDataTable(strQuery, strSQlConnectionString, True, Nothing)
        If MyDataTable IsNot Nothing AndAlso MyDataTable.Rows.Count > 0 Then
            strMDFFileName = MyDataTable.Rows(0)("LogicalName")
            strLDFFileName = MyDataTable.Rows(1)("LogicalName")
        End If

        Try
            ' This first attempt assumes the backup's logical names are the source database name
            ' and that name plus "_Log".
            strQuery = "RESTORE DATABASE [" & SQLName(strDataBaseName) & "] FROM DISK = '" & SQLText(txtFilePath.Text) & "' 
            WITH MOVE '" & SQLText(txtSourceDataBase.Text) & "' TO '" & SQLText(strRestorePath) & "\" & SQLText(strDataBaseName) & ".mdf',
            MOVE '" & SQLText(txtSourceDataBase.Text) & "_Log' TO '" & SQLText(strRestorePath) & "\" & SQLText(strDataBaseName) & "_Log.ldf', RECOVERY, REPLACE, STATS = 10;"

            strQuery = UpdateSQLTabelQuery(strQuery, strSQlConnectionString, False)
            If Not strSQlError = String.Empty Then
                ' When the server reports that the assumed logical name is not in the backup, the
                ' restore is repeated with the logical names read from the backup's file list.
                If strSQlError.Contains("Logical file '" + txtSourceDataBase.Text + "' is not part of database") Then
                    strQuery = "RESTORE DATABASE [" & SQLName(strDataBaseName) & "] FROM DISK = '" & SQLText(txtFilePath.Text) & "'
                   WITH
                REPLACE,	-- Overwrite DB - if one exists
                --NORECOVERY,	-- Use if DIFFs / T/Logs to recover
                      RECOVERY,	-- Use if NO more files to recover, database will be set ready to use
                STATS = 10,	-- Show progress (every 10%)
                   MOVE '" & SQLText(strMDFFileName) & "' TO '" & SQLText(strRestorePath) & "\" & SQLText(strDataBaseName) & ".mdf', 
                   MOVE '" & SQLText(strLDFFileName) & "' TO '" & SQLText(strRestorePath) & "\" & SQLText(strDataBaseName) & "_Log.ldf'"
                    strQuery = UpdateSQLTabelQuery(strQuery, strSQlConnectionString, True)

                    ' Renames the restored logical files to the database name and that name plus
                    ' "_Log", for example "Sales_Archive" and "Sales_Archive_Log".
                    strQuery = "ALTER DATABASE [" & SQLName(strDataBaseName) & "] MODIFY FILE ( NAME = '" & SQLText(MyDataTable.Rows(0)("LogicalName")) & "', NEWNAME = '" & SQLText(strDataBaseName) & "');" & "ALTER DATABASE [" & SQLName(strDataBaseName) & "] MODIFY FILE ( NAME = '" & SQLText(strLDFFileName) & "', NEWNAME = '" & SQLText(strDataBaseName) & "_Log');"
                    strQuery = UpdateSQLTabelQuery(strQuery, strSQlConnectionString, False)

                End If

                ' After the fallback, the error tested here is the one left by the rename, since
                ' each call replaces strSQlError.
                If Not strSQlError = String.Empty Then
                    MsgBox(strSQlError, MsgBoxStyle.Information, "RESTORE DATABASE")
                    ' The database kept by a failed restore is opened to its users again.
                    UpdateSQLTabelQuery("ALTER DATABASE [" & SQLName(strDataBaseName) & "] SET MULTI_USER", strSQlConnectionString, False)
                    SQLConnection.Close()
                    cmdRestoreDB.Text = "&Restore Database"
                    cmdRestoreDB.Enabled = True
                    pnlWait.Visible = False
                    Exit Sub
                End If

            End If
        Catch ex As Exception
            If Not SQLConnection Is Nothing Then
                If SQLConnection.State = ConnectionState.Open Then SQLConnection.Close()
            End If
            MsgBox(ex.Message, MsgBoxStyle.Information, "RESTORE DATABASE TRY")
            cmdRestoreDB.Text = "&Restore Database"
            cmdRestoreDB.Enabled = True
            pnlWait.Visible = False
            Exit Sub
        End Try

        'CALL CUSTOM FUNCTION FOR STANDBY
        Try
            ' Runs only when the form was started with an argument; for an argument such as
            ' "12,x", ScheduleId 12 is looked up.
            If Not strArgumentsParameter Is Nothing Then
                Reports_Schedule_DT = GetSQLiteDataTable("Select * from Reports_Schedule Where ScheduleId=" & strArgumentsParameter.Split(",")(0).Trim, strConfigDBName, False, Nothing)

                If Not Reports_Schedule_DT Is Nothing Then
                    ' The custom function is called only for a schedule whose ReportType contains
                    ' "DB" and whose CustomFunction is not empty.
                    If Reports_Schedule_DT.Rows(0)("ReportType").ToString.Contains("DB") AndAlso Reports_Schedule_DT.Rows(0)("CustomFunction") & "" <> String.Empty Then
                        ' The first comma-separated ReportIds value is used as the SourceId of the
                        ' source configuration.
                        Source_Config_DT = GetSQLiteDataTable("SELECT * FROM Source_Config" + " WHERE SourceId=" + Reports_Schedule_DT.Rows(0)("ReportIds").ToString.Split(",")(0).Trim, strConfigDBName, False, Nothing)

                        If Source_Config_DT Is Nothing OrElse Source_Config_DT.Rows.Count = 0 Then
                            WriteErrorLogFile("UNABLE TO FIND SOURCE ID:- " & Reports_Schedule_DT.Rows(0)("ReportIds").ToString.Split(",")(0).Trim)
                        Else

                        ' Replaces the shared connection string with the one built for the
                        ' scheduled source, so later users of strSQlConnectionString see this
                        ' value.
                        strSQlConnectionString = GetSqlconnectionString(Source_Config_DT.Rows(0)("SourceId"), False, Nothing)
                        Dim CallCustomFunction As New BradaRo.clsBackup_Custom(Reports_Schedule_DT.Rows(0)("CustomFunction"), "Database Restored Successfully.", strSQlConnectionString, intTimeOffSet)
                        End If

                    End If
                End If
            End If
        Catch ex As Exception
            ' Errors in this step are only logged; the restore is still reported as successful
            ' below.
            WriteErrorLogFile("RESTORE DB CUSTOM ERROR " & ex.Message)
        End Try

        If Not SQLConnection Is Nothing Then
            If SQLConnection.State = ConnectionState.Open Then SQLConnection.Close()
        End If

        MsgBox("DATABASE RESTORED SUCESSFULLY", MsgBoxStyle.Information)
        txtFilePath.Text = String.Empty
        cmdRestoreDB.Text = "&Restore Database"
        cmdRestoreDB.Enabled = True

        pnlWait.Visible = False

        If Not MyDataTable Is Nothing Then MyDataTable.Dispose()

    End Sub

    ''' <summary>
    ''' Doubles single quotes for use inside a T-SQL string literal; "O'Brien" becomes "O''Brien",
    ''' and Nothing or DBNull become an empty string.
    ''' </summary>
    Private Function SQLText(ByVal objValue As Object) As String
        Return Replace(CStr(objValue & ""), "'", "''")
    End Function

    ''' <summary>
    ''' Doubles closing brackets for use inside a bracketed T-SQL name; "a]b" becomes "a]]b".
    ''' </summary>
    Private Function SQLName(ByVal objValue As Object) As String
        Return Replace(CStr(objValue & ""), "]", "]]")
    End Function

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Dim fd As OpenFileDialog = New OpenFileDialog()

        With fd
            .ShowDialog()
            ' A cancelled dialog leaves FileName empty, so the current path is kept.
            If .FileName = String.Empty Then Exit Sub

            Try
                txtFilePath.Text = fd.FileName

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Information)
            End Try
        End With
    End Sub

    Private Sub PopulateSourceType()

        ' Keys are SourceIds and values are aliases; a repeated SourceId makes Add throw.
        Dim ComboSource As New Dictionary(Of String, String)

        ' Only sources whose SourceType contains "SQL" are listed.
        MyDataTable = GetSQLiteDataTable("Select SourceId,SourceAlias FROM Source_Config 
        WHERE SourceType like '%SQL%' Order By SourceType", strConfigDBName, True, Nothing)

        'Add to Combo
        If MyDataTable.Rows.Count > 0 Then
            For i = 0 To MyDataTable.Rows.Count - 1
                ComboSource.Add(MyDataTable.Rows(i)("SourceId"), MyDataTable.Rows(i)("SourceAlias"))
            Next

        End If

        cmbSourceType.DisplayMember = "Value"
        cmbSourceType.ValueMember = "Key"
        cmbSourceType.DataSource = New BindingSource(ComboSource.ToList(), Nothing)
        ' Selecting the first entry runs SelectedIndexChanged, which fills the connection fields;
        ' with no entries the combo stays unselected and the restore refuses to start.
        If cmbSourceType.Items.Count > 0 Then cmbSourceType.SelectedIndex = 0

        If Not MyDataTable Is Nothing Then MyDataTable.Dispose()

    End Sub

    ''' <summary>
    ''' Builds and stores strSQlConnectionString against master, then opens and closes a connection
    ''' to test it; the result is True only when the open succeeds.
    ''' </summary>
    Private Function CheckSQLConnectivity(Optional blAlertBox As Boolean = True) As Boolean

        CheckSQLConnectivity = False
        'SET SERVER NAME
        If txtPort.Text = "1433" Then
            ' Port 1433 is left out of the data source, and any other port is appended after a
            ' comma; server "HOST\\SQL" with port 1500 gives "HOST\SQL,1500".
            strServerName = txtSourceServer.Text.Replace("\\", "\").ToString
        Else
            strServerName = txtSourceServer.Text.Replace("\\", "\").ToString & "," & txtPort.Text
        End If

        ' Index 1 builds a SQL login string with the typed user and password; any other index uses
        ' integrated security.
        If cmbAuthentication.SelectedIndex = 1 Then
            strSQlConnectionString = "Data Source=" & strServerName & ";Initial Catalog=master;Persist Security Info=True;User ID=" & txtSourceUserName.Text & ";password=" & txtSourcePassword.Text & ";" & _
                        "Connect Timeout=15;"
        Else
            strSQlConnectionString = "Data Source=" & strServerName & ";Initial Catalog=master;Integrated Security=SSPI;persist security info=False;Trusted_Connection=Yes;"
        End If

        Try
            Dim SQLConnection As SqlClient.SqlConnection
            SQLConnection = New SqlClient.SqlConnection(strSQlConnectionString)
            SQLConnection.Open()
            SQLConnection.Close()
            If blAlertBox Then MsgBox("DATABASE CONNECTION SUCCESSFUL", MsgBoxStyle.Information, strApplicationName)
            CheckSQLConnectivity = True
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ' With the alert off the message goes to strSQlError for the caller; with it on,
            ' strSQlError is not written.
            If blAlertBox Then
                MsgBox(ex.Message, MsgBoxStyle.Information, "CANNOT CONNECT DATABASE")
            Else
                strSQlError = ex.Message
            End If
        End Try
    End Function

    ''' <summary>
    ''' Closing this form ends the whole application.
    ''' </summary>
    Private Sub Restore_DataBase_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        Application.Exit()
    End Sub
End Class
