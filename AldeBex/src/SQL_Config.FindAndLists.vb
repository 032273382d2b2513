' Shows, checks and edits one SQL Server source row of the Source_Config table in the SQLite
' configuration database. DisplayOperation loads a row by SourceId into the controls and hands the
' dataset and index back to frmtoolBar. Deleting is refused while Tag_Configuration, or for one
' brand Reports, still refer to the row. CheckSQLConnectivity rebuilds the shared
' strSQlConnectionString from server, port, authentication and database, and both the connectivity
' test and GetServerList rely on it. GetServerList feeds FillCombo, so the database, table and
' column lists follow whatever is typed in the controls at that moment. Shared variables such as
' strQuery, myDataTable, strServerName and strSQlConnectionString are overwritten by each step
' that uses them.
Imports System.IO.File

Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.SqlTypes

Imports AldeBex_Class.modSQLite
Imports AldeBex_Class.modProjectFuntion
Imports AldeBex_Class.modDeclaration


Imports System.Runtime.InteropServices
Partial Public Class SQL_Config
    Inherits System.Windows.Forms.Form

    Private Sub cmdDelete_Click(sender As Object, e As System.EventArgs)

        ' A record must be loaded first, since every query below takes its SourceId from
        ' txtRecordId, which DisplayOperation fills.
        If txtRecordId.Text.Trim = String.Empty Then
            MsgBox("SELECT RECORD TO DELETE", MsgBoxStyle.Information, Nothing)
            Exit Sub
        End If

        ' Val reads the leading number of the text, so '12a' becomes 12 and text with no leading
        ' digits becomes 0. Any tag configured against this SQL source blocks the delete.
        strQuery = "Select * from Tag_Configuration where SourceType ='SQL' and SourceID = " & Val(txtRecordId.Text.Trim) & " "
        myDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True)
        If Not IsDBNull(myDataTable) Then
            If myDataTable.Rows.Count > 0 Then
                MsgBox("RECORD CANNOT BE DELETED AS REFERENCE IN TAG CONFIGURATION ALREADY EXIST.", MsgBoxStyle.Information, Nothing)
                Exit Sub
            End If
        End If
        If Not myDataTable Is Nothing Then myDataTable.Dispose()

        ' Reports of a type containing "BH" block the delete only when intBrandId is intRockWell; for other
        ' brands only tag references are checked.
        If intBrandId = intRockWell Then
            strQuery = "Select ReportId from Reports where ReportType like '%BH%' and SourceID = " & Val(txtRecordId.Text.Trim)
            myDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True)
            If Not IsDBNull(myDataTable) Then
                If myDataTable.Rows.Count > 0 Then
                    MsgBox("RECORD CANNOT BE DELETED As REFERENCE In TAG CONFIGURATION ALREADY EXIST.", MsgBoxStyle.Information, Nothing)
                    Exit Sub
                End If
            End If
            If Not myDataTable Is Nothing Then myDataTable.Dispose()
        End If

        ' The confirmation comes only after both reference checks pass, so the user is asked only
        ' when the delete is allowed.
        If MsgBox("ARE YOU SURE YOU WANT To DELETE RECORD", MsgBoxStyle.YesNo, Nothing) = vbNo Then Exit Sub
        strQuery = "Delete from Source_Config where SourceId = " & Val(txtRecordId.Text)
        ' A return of 1 counts as success. Only then is the audit trail written, with the alias as
        ' the record name, and the message shown.
        If UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True) = 1 Then
            UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "SQL Config", txtSQLAlias.Text, "", strRecordDelete)
            MsgBox("RECORD To DELETED SUCESSFULLY", MsgBoxStyle.Information, Nothing)
        End If

        ' Whatever the delete returned, the toolbar is put back into add mode ('A') and the
        ' controls are cleared, so no deleted id stays in txtRecordId.
        frmtoolBar.strMode = "A"
        frmtoolBar.SaveValidate()
        modFunctions.ClearControls(Me)
    End Sub
    Private Sub cmdFind_Click(sender As Object, e As EventArgs)
        If MsgBox("ARE YOU SURE YOU WANT TO CHANGE TO FIND RECORDS MODE ", MsgBoxStyle.YesNo, Nothing) = vbNo Then Exit Sub
        Dim myForm As New Search_Form
        ' Captions and the Source_Config columns they filter on are paired by position: 'SQL
        ' Alias' searches SourceAlias and 'SQL Server' searches SourceServer.
        myForm.strFilterParameter = {"SQL Alias", "SQL Server"}
        myForm.strFilterParameterColumn = {"SourceAlias", "SourceServer"}
        ' There is one width for each of the four selected columns. Width 0 goes to SourceId, the
        ' first column, so it is not shown.
        myForm.strColWidth = {"0", "200", "250", "300"}
        myForm.strSearchQuery = "Select SourceId,SourceAlias as [SQL Alias],SourceServer as [SQL Server],SourceDataBase as [SQL Database] from Source_Config WHERE SourceType = 'SQL' "
        myForm.strDeleteQuery = "Delete from Source_Config Where SourceId ="
        myForm.frmActiveForm = Me
        myForm.pnlDate.Visible = False
        myForm.cmdDelete.Visible = True
        myForm.strSearchOrderBy = "SourceId"
        myForm.Timer1.Enabled = True
        myForm.ShowDialog()
    End Sub
    Private Sub Navigation_Click(sender As Object, e As EventArgs)
        ' Column 0 of the toolbar's current row is the SourceId. The same dataset and index are
        ' passed along so DisplayOperation can store them back on the toolbar.
        DisplayOperation(frmtoolBar.myDataSet.Tables(0).Rows(frmtoolBar.lngRecordIndex)(0), frmtoolBar.myDataSet, frmtoolBar.lngRecordIndex)
    End Sub
    Public Sub DisplayOperation(ByVal lngRecordId As Long, ByVal myTempDataSet As DataSet, ByVal RecordIndex As Long)
        lblSourceId.Text = String.Empty
        ' Edit mode is set before the row is read, so it holds even when no row matches the id.
        frmtoolBar.strMode = "E"
        txtRecordId.Text = lngRecordId
        ' SourceId selects the row, and only Rows(0) is read below.
        myDataTable = GetSQLiteDataTable("Select * from Source_Config Where SourceId=" & txtRecordId.Text & " Order By SourceId ASC", strConfigDBName, True)
        If Not IsNothing(myDataTable) Then
            If myDataTable.Rows.Count > 0 Then

                lblSourceId.Text = "Source Id : " & txtRecordId.Text.Trim
                lblLastModification.Text = "Last Modifed By: - " & myDataTable.Rows(0)("ModifedBy") & " on " & myDataTable.Rows(0)("ModifedDate")


                ' 'W' selects index 0 and any other value, including an empty field, selects index
                ' 1. Authentication is set before the user name and password because index 0 fires
                ' the change handler, which blanks those two boxes.
                If myDataTable.Rows(0)("SourceAuthentication") & String.Empty = "W" Then
                    cmbAuthentication.SelectedIndex = 0
                Else
                    cmbAuthentication.SelectedIndex = 1
                End If
                ' Appending String.Empty turns a DBNull field into an empty string before it is
                ' assigned to the text.
                txtSQLAlias.Text = myDataTable.Rows(0)("SourceAlias") & String.Empty
                cmbSQLServer.Text = myDataTable.Rows(0)("SourceServer") & String.Empty
                cmbDatabase.Text = myDataTable.Rows(0)("SourceDataBase") & String.Empty
                txtDatabase_Suffix.Text = myDataTable.Rows(0)("SourceDataBase_Suffix") & String.Empty
                txtSQLUserName.Text = myDataTable.Rows(0)("SourceUserName") & String.Empty
                txtSQLPassword.Text = myDataTable.Rows(0)("SourcePassword") & String.Empty
                txtPort.Text = myDataTable.Rows(0)("SourcePort") & String.Empty

                ' A negative PollSimilarDB shows index 1. Otherwise the stored number is used
                ' directly as the list index, so 0 selects the first entry.
                If Val(myDataTable.Rows(0)("PollSimilarDB")) < 0 Then
                    cmbPollSimilarDB.SelectedIndex = 1
                Else
                    cmbPollSimilarDB.SelectedIndex = myDataTable.Rows(0)("PollSimilarDB")
                End If

                cmbTagTable.Text = myDataTable.Rows(0)("TagTable") & String.Empty
                ' TableType is matched against the values of the combo, such as 'C' and 'B' tested
                ' in cmbTableType_SelectedIndexChanged, not against its display text.
                cmbTableType.SelectedValue = myDataTable.Rows(0)("TableType")
                ' When TimeOffset is DBNull the offset box keeps its previous text.
                If Not IsDBNull(myDataTable.Rows(0)("TimeOffset")) Then txtTimeOffSet.Text = Val(myDataTable.Rows(0)("TimeOffset"))
                cmbTagIdCol.Text = myDataTable.Rows(0)("TagIdCol") & ""
                cmbTagPathCol.Text = myDataTable.Rows(0)("TagPathCol") & ""
                cmbDataTable.Text = myDataTable.Rows(0)("DataTable") & ""
                cmbSDataTable.Text = myDataTable.Rows(0)("StringDataTable") & ""
                cmbDDataTable.Text = myDataTable.Rows(0)("DigitalDataTable") & ""
                cmbDateTimeCol.Text = myDataTable.Rows(0)("DateTimeCol") & ""
                cmbTagValueCol.Text = myDataTable.Rows(0)("TagValueCol") & ""
                cmbTagIdValueCol.Text = myDataTable.Rows(0)("TagIdValueCol") & ""
                cmbTagTable.Text = myDataTable.Rows(0)("TagTable") & ""
                txtCustomQuery.Text = myDataTable.Rows(0)("CustomQuery") & ""
                cmbUnitFilterCol.Text = myDataTable.Rows(0)("UnitFilterCol") & ""
                cmbProductFilterCol.Text = myDataTable.Rows(0)("ProductFilterCol") & ""

                ' 'M' selects the first log-interval entry, and anything else selects the second.
                If myDataTable.Rows(0)("LogInterval") & String.Empty = "M" Then
                    cmbLogInterval.SelectedIndex = 0
                Else
                    cmbLogInterval.SelectedIndex = 1
                End If

                txtSourceFilter.Text = myDataTable.Rows(0)("SourceFilter") & ""

            End If
        End If
        ' The dataset and index are stored and EditOperation is called even when no row was found,
        ' so the toolbar always ends up in step with the index it passed in.
        frmtoolBar.myDataSet = myTempDataSet
        frmtoolBar.lngRecordIndex = RecordIndex
        frmtoolBar.EditOperation()
    End Sub

    Private Sub cmbAuthentication_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbAuthentication.SelectedIndexChanged
        ' Index 0 is the 'W' login, which needs no credentials, so user and password are blanked
        ' and locked. Index 1 only unlocks them and keeps their text.
        If cmbAuthentication.SelectedIndex = 0 Then
            txtSQLUserName.Text = String.Empty
            txtSQLPassword.Text = String.Empty
            txtSQLPassword.ReadOnly = True
            txtSQLUserName.ReadOnly = True
        Else
            txtSQLPassword.ReadOnly = False
            txtSQLUserName.ReadOnly = False
        End If
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' The timer is disabled first, so each enabling loads the fields once.
        Timer1.Enabled = False
        Try
            ' There is no filter here: the first row of Source_Config, whatever its source type,
            ' fills the fields and the connection string.
            Dim myDataSet As DataSet = GetSQLLiteDataSet("Select * from Source_Config", strConfigDBName)
            If IsNothing(myDataSet) Then
                Return
            End If

            If myDataSet.Tables(0).Rows.Count > 0 Then
                If myDataSet.Tables(0).Rows(0)("SourceAuthentication") & String.Empty = "W" Then
                    cmbAuthentication.SelectedIndex = 0
                Else
                    cmbAuthentication.SelectedIndex = 1
                End If

                cmbSQLServer.Text = myDataSet.Tables(0).Rows(0)("SourceServer") & String.Empty
                cmbDatabase.Text = myDataSet.Tables(0).Rows(0)("SourceDataBase") & String.Empty
                txtSQLUserName.Text = myDataSet.Tables(0).Rows(0)("SourceUserName") & String.Empty
                txtSQLPassword.Text = myDataSet.Tables(0).Rows(0)("SourcePassword") & String.Empty
                txtPort.Text = myDataSet.Tables(0).Rows(0)("SourcePort") & String.Empty

                ' These strings leave out the port. CheckSQLConnectivity appends the port when it
                ' is not 1433.
                If cmbAuthentication.SelectedIndex = 1 Then
                    strSQlConnectionString = "Data Source=" & cmbSQLServer.Text & ";Initial Catalog=" & cmbDatabase.Text & ";Persist Security Info=True;User ID=" & txtSQLUserName.Text & ";password=" & txtSQLPassword.Text & ";Connect Timeout=15;"
                Else
                    strSQlConnectionString = "Data Source=" & cmbSQLServer.Text & ";Initial Catalog=" & cmbDatabase.Text & ";Integrated Security=SSPI;persist security info=False;Trusted_Connection=Yes;"
                End If
            End If
            myDataSet.Dispose()
        Catch Ex As Exception
            MsgBox(Ex.Message, MsgBoxStyle.Information, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Checks the server, the database and, for index 1, the user and password in that order. It
    ''' stops at the first empty field and focuses it.
    ''' </summary>
    Private Sub cmdGetField_Click(sender As Object, e As EventArgs)
        If cmbSQLServer.Text.Trim = String.Empty Then
            MsgBox("PLEASE ENTER SQL SERVER NAME", MsgBoxStyle.Information, Nothing)
            cmbSQLServer.Focus()
            Exit Sub
        End If

        If cmbDatabase.Text.Trim = String.Empty Then
            MsgBox("PLEASE ENTER SQL DATABASE NAME", MsgBoxStyle.Information, Nothing)
            cmbDatabase.Focus()
            Exit Sub
        End If

        If cmbAuthentication.SelectedIndex = 1 Then
            If txtSQLUserName.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER SQL DATABASE USER NAME", MsgBoxStyle.Information, Nothing)
                txtSQLUserName.Focus()
                Exit Sub
            End If

            If txtSQLPassword.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER SQL DATABASE PASSWORD", MsgBoxStyle.Information, Nothing)
                txtSQLPassword.Focus()
                Exit Sub
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds strServerName and strSQlConnectionString from the controls and returns True; no
    ''' connection is opened here. Its callers open the connection themselves.
    ''' </summary>
    Private Function CheckSQLConnectivity()
        CheckSQLConnectivity = False
        ' Doubled backslashes become single ones. Port 1433 is left out and any other port follows
        ' a comma, so 'HOST\\INST' with port 1450 gives 'HOST\INST,1450'.
        If txtPort.Text = "1433" Then
            strServerName = cmbSQLServer.Text.Replace("\\", "\")
        Else
            strServerName = cmbSQLServer.Text.Replace("\\", "\") & "," & txtPort.Text
        End If


        If cmbAuthentication.SelectedIndex = 1 Then
            ' With a user login an empty database falls back to master, which matches the prompt
            ' in cmdConnectivitySQL_Click. The integrated-security branch passes the database text
            ' unchanged.
            strSQlConnectionString = "Data Source=" & strServerName & ";Initial Catalog=" & IIf(cmbDatabase.Text = String.Empty, "master", cmbDatabase.Text) & ";Persist Security Info=True;User ID=" & txtSQLUserName.Text & ";password=" & txtSQLPassword.Text & ";Connect Timeout=15;"
        Else
            strSQlConnectionString = "Data Source=" & strServerName & ";Initial Catalog=" & cmbDatabase.Text & ";Integrated Security=SSPI;persist security info=False;Trusted_Connection=Yes;"
        End If
        CheckSQLConnectivity = True
    End Function

    Private Sub cmdConnectivitySQL_Click(sender As Object, e As EventArgs) Handles cmdConnectivitySQL.Click
        If cmbSQLServer.Text.Trim = String.Empty Then
            MsgBox("PLEASE ENTER SQL SERVER NAME", MsgBoxStyle.Information, Nothing)
            cmbSQLServer.Focus()
            Exit Sub
        End If

        If cmbDatabase.Text.Trim = String.Empty Then
            ' Answering Yes keeps the database empty, so the test connects to master when index 1
            ' is selected.
            If MsgBox("YOU HAVE NOT ENTERED DATABASE NAME, WOULD YOU LIKE TO CONNECT WITH MASTER DATABASE", MsgBoxStyle.YesNo, Nothing) = vbNo Then
                MsgBox("PLEASE ENTER SQL DATABASE NAME", MsgBoxStyle.Information, Nothing)
                cmbSQLServer.Focus()
                Exit Sub
            End If

        End If

        If cmbAuthentication.SelectedIndex = 1 Then
            If txtSQLUserName.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER SQL DATABASE USER NAME", MsgBoxStyle.Information, Nothing)
                txtSQLUserName.Focus()
                Exit Sub
            End If

            If txtSQLPassword.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER SQL DATABASE PASSWORD", MsgBoxStyle.Information, Nothing)
                txtSQLPassword.Focus()
                Exit Sub
            End If
        End If

        ' The return value is not checked, because the function only refreshes
        ' strSQlConnectionString and returns True.
        CheckSQLConnectivity()
        Try
            Dim myConnection As New SqlClient.SqlConnection(strSQlConnectionString)
            ' Opening and closing is the whole test. Any SqlClient failure message is shown to the
            ' user as it is.
            myConnection.Open()
            myConnection.Close()
            MsgBox("DATABASE CONNECTION SUCCESSFUL", MsgBoxStyle.Information, strApplicationName)

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Information, "CANNOT CONNECT DATABASE")
        End Try
    End Sub

    Private Sub cmdUpdate_Click(sender As Object, e As EventArgs) Handles cmdUpdate.Click
        Dim strQuery2 As String
        Dim SessionName As String = String.Empty

        ' Single quotes are doubled so each value fits inside its quoted SQL literal. Alias,
        ' server and port are trimmed, while database, user and password are not. Only these
        ' connection fields are written; table, column and query settings keep their stored
        ' values.
        strQuery2 = "Update Source_Config Set SourceAuthentication='" & IIf(cmbAuthentication.SelectedIndex = 0, "W", "S") & "'," & _
                                                                    " SourceServer='" & cmbSQLServer.Text.Trim.Replace("'", "''") & "',SourceDataBase='" & cmbDatabase.Text.Replace("'", "''") & _
                                                                    "',SourceUserName='" & txtSQLUserName.Text.Replace("'", "''") & "',SourcePassword ='" & txtSQLPassword.Text.Replace("'", "''") & "'," & _
                                                                    " SourceAlias= '" & txtSQLAlias.Text.Trim.Replace("'", "''") & "', SourcePort = '" & txtPort.Text.Trim.Replace("'", "''") & "'" & _
                                                                    " Where SourceId = " & Val(txtRecordId.Text.Trim())

        ' Only a result of 1 shows the message; any other result passes silently.
        If UpdateSQLLiteTabelQuery(strQuery2, strConfigDBName, True) = 1 Then
            MsgBox("RECORD UPDATED SUCESSFULLY", MsgBoxStyle.Information, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' The required fields of the form (the labels marked *). The table fields are skipped when the
    ''' run-time tool hides them or a custom query takes their place.
    ''' </summary>
    Private Function ValidateSQL() As Boolean
        ' The checks run in form order and stop at the first failure, focusing that control. The
        ' function returns True only when every check passes.
        ValidateSQL = False
        If txtSQLAlias.Text.Trim = String.Empty Then
            MsgBox("PLEASE ENTER SQL ALIAS NAME", vbInformation)
            txtSQLAlias.Focus()
            Exit Function
        End If
        If cmbSQLServer.Text.Trim = String.Empty Then
            MsgBox("PLEASE ENTER SQL SERVER NAME", vbInformation)
            cmbSQLServer.Focus()
            Exit Function
        End If
        ' User and password are required only for index 1, the login that is stored as 'S'.
        If cmbAuthentication.SelectedIndex = 1 Then
            If txtSQLUserName.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER SQL DATABASE USER NAME", vbInformation)
                txtSQLUserName.Focus()
                Exit Function
            End If
            If txtSQLPassword.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER SQL DATABASE PASSWORD", vbInformation)
                txtSQLPassword.Focus()
                Exit Function
            End If
        End If
        If txtPort.Text.Trim = String.Empty Then
            MsgBox("PLEASE ENTER PORT", vbInformation)
            txtPort.Focus()
            Exit Function
        End If
        If cmbDatabase.Text.Trim = String.Empty Then
            MsgBox("PLEASE ENTER SQL DATABASE NAME", vbInformation)
            cmbDatabase.Focus()
            Exit Function
        End If
        If txtTimeOffSet.Text.Trim = String.Empty Then
            MsgBox("PLEASE ENTER TIME OFFSET", vbInformation)
            txtTimeOffSet.Focus()
            Exit Function
        End If
        If intApplicationType <> enmApplicationType.Run_Time_Tool AndAlso txtCustomQuery.Text.Trim = String.Empty Then
            ' A SelectedIndex below 0 means no table type has been chosen.
            If cmbTableType.SelectedIndex < 0 Then
                MsgBox("PLEASE SELECT TABLE TYPE", vbInformation)
                cmbTableType.Focus()
                Exit Function
            End If
            If cmbDataTable.Text.Trim = String.Empty Then
                MsgBox("PLEASE SELECT DATA TABLE", vbInformation)
                cmbDataTable.Focus()
                Exit Function
            End If
            If cmbDateTimeCol.Text.Trim = String.Empty Then
                MsgBox("PLEASE SELECT DATE TIME COL", vbInformation)
                cmbDateTimeCol.Focus()
                Exit Function
            End If
        End If
        ValidateSQL = True
    End Function

    ''' <summary>
    ''' PCS alarm and event sources keep the PCS 7 project UID in BadQualityValue, which the tag
    ''' screen and the engine pass as @projectUID to the message-table procedure.
    ''' </summary>
    Private Sub SavePCSSourceProjectId()
        ' Params binds its values in order to @p0, @p1. The stored value, or an empty string when
        ' no row exists, becomes the default text of the InputBox.
        Dim tmpProjectTable As DataTable = GetSQLiteDataTable("Select BadQualityValue From Source_Config Where SourceId=@p0", strConfigDBName, True, Nothing, Params(Val(txtRecordId.Text)))
        Dim strProjectId As String = If(tmpProjectTable Is Nothing OrElse tmpProjectTable.Rows.Count = 0, String.Empty, tmpProjectTable.Rows(0)(0).ToString)
        strProjectId = InputBox("PLEASE ENTER PCS 7 PROJECT UID", lblFormName.Text, strProjectId).Trim
        ' An empty or cancelled entry leaves the stored value unchanged, so the field cannot be
        ' cleared from here.
        If strProjectId = String.Empty Then Exit Sub
        ExecuteSQLiteQuery("Update Source_Config Set BadQualityValue=@p0 Where SourceId=@p1", Params(strProjectId, Val(txtRecordId.Text)))
    End Sub

    Private Sub Label3_Click(sender As Object, e As EventArgs) Handles Label3.Click
        cmbAuthentication.Focus()
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub cmdSQLServer_Click(sender As Object, e As EventArgs) Handles cmdSQLServer.Click
        Try
            ' The server list is emptied and the wait control shown before the network scan
            ' begins.
            cmbSQLServer.Items.Clear() : DisplayPleaseWaitControl(frmWait, True) : Delay(1)
            ' SqlDataSourceEnumerator queries the network for SQL Server instances and returns
            ' ServerName and InstanceName columns for each one found.
            Dim dt As DataTable = System.Data.Sql.SqlDataSourceEnumerator.Instance.GetDataSources()
            For Each rowEach As DataRow In dt.Rows
                ' When the instance name equals the server name, only that name is added.
                ' Otherwise 'server\instance' is built, so server HOST with instance INST gives
                ' 'HOST\INST'.
                If rowEach("InstanceName").ToString = rowEach("ServerName").ToString Then
                    cmbSQLServer.Items.Add(rowEach("InstanceName"))
                Else
                    cmbSQLServer.Items.Add(rowEach("ServerName") & "\" & rowEach("InstanceName"))
                End If
            Next
            DisplayPleaseWaitControl(frmWait, False)
        Catch ex As Exception
            ' The wait control is hidden on the failure path as well, so it never stays on screen.
            DisplayPleaseWaitControl(frmWait, False)
            MsgBox(ex.Message, vbInformation)
        End Try
    End Sub

    ''' <summary>
    ''' Runs a query on the server and database of the form (the connection CheckSQLConnectivity
    ''' builds) and gives the values of its first column; Nothing when it cannot connect.
    ''' </summary>
    Private Function GetServerList(ByVal strListQuery As String, ByVal ParamArray objValues() As Object) As List(Of String)
        Dim lstValues As New List(Of String)
        Try
            DisplayPleaseWaitControl(frmWait, True)
            Delay(1)
            ' The connection string is rebuilt on every call, so the server, port, credentials and
            ' database text at that moment decide where the query runs.
            CheckSQLConnectivity()
            Using cnn As New SqlConnection(strSQlConnectionString)
                cnn.Open()
                Using command = New SqlCommand(strListQuery, cnn)
                    ' Values are bound as @p0, @p1 and so on in the order passed, so queries must
                    ' name their parameters that way. A value is added even when the query does
                    ' not use its placeholder.
                    For intIndex As Integer = 0 To objValues.Length - 1
                        command.Parameters.AddWithValue("@p" & intIndex, objValues(intIndex))
                    Next
                    Using reader = command.ExecuteReader
                        While reader.Read()
                            ' Only the first column is read, with each row added as text.
                            lstValues.Add(reader(0).ToString)
                        End While
                    End Using
                End Using
            End Using
            DisplayPleaseWaitControl(frmWait, False)
        Catch ex As Exception
            DisplayPleaseWaitControl(frmWait, False)
            MsgBox(ex.Message, vbInformation)
            ' Nothing, rather than an empty list, marks a failure, so FillCombo leaves the combos
            ' untouched.
            Return Nothing
        End Try
        Return lstValues
    End Function

    ''' <summary>
    ''' Gives every listed combo the same items while keeping its current text, so a typed or loaded
    ''' name survives the refresh.
    ''' </summary>
    Private Sub FillCombo(ByVal lstValues As List(Of String), ByVal ParamArray cmbObjects() As ComboBox)
        ' Nothing comes from a failed query or from GetTableColumns when it has no input; the
        ' combos then keep their old items.
        If lstValues Is Nothing Then Exit Sub
        For Each cmbObj As ComboBox In cmbObjects
            Dim strText As String = cmbObj.Text
            cmbObj.Items.Clear()
            cmbObj.Items.AddRange(lstValues.ToArray)
            cmbObj.Text = strText
        Next
    End Sub

    Private Sub cmbSQLDatabase_Click(sender As Object, e As EventArgs) Handles cmbSQLDatabase.Click
        Dim strDatabase As String = cmbDatabase.Text
        ' The database text is blanked while the list is fetched, so the query runs on master for
        ' a user login or with an empty catalog otherwise. The old text is restored before the
        ' combo is filled.
        cmbDatabase.Text = String.Empty
        ' A database_id above 4 leaves out the four system databases, master, tempdb, model and
        ' msdb.
        Dim lstDatabases As List(Of String) = GetServerList("SELECT name from sys.databases WHERE database_id > 4 Order By name")
        cmbDatabase.Text = strDatabase
        FillCombo(lstDatabases, cmbDatabase)
    End Sub

    Private Sub cmdSQLTable_Click(sender As Object, e As EventArgs) Handles cmdSQLTable.Click
        ' The three data-table combos share one list of schema.table names taken from the
        ' connected database.
        FillCombo(GetServerList("SELECT TABLE_SCHEMA + '.' + TABLE_NAME FROM INFORMATION_SCHEMA.TABLES Order By TABLE_SCHEMA,TABLE_NAME"), cmbDataTable, cmbSDataTable, cmbDDataTable)
    End Sub

    Private Sub cmdSQLTable1_Click(sender As Object, e As EventArgs) Handles cmdSQLTable1.Click
        ' The tag-table combo gets the same schema.table list, on its own button.
        FillCombo(GetServerList("SELECT TABLE_SCHEMA + '.' + TABLE_NAME FROM INFORMATION_SCHEMA.TABLES Order By TABLE_SCHEMA,TABLE_NAME"), cmbTagTable)
    End Sub

    ''' <summary>
    ''' The column names of a table chosen or typed as schema.table (or table).
    ''' </summary>
    Private Function GetTableColumns(ByVal strTable As String) As List(Of String)
        ' With no table or server there is nothing to query, and the Nothing result leaves the
        ' column combos as they are.
        If strTable.Trim = String.Empty Or cmbSQLServer.Text.Trim = String.Empty Then Return Nothing
        ' Brackets are removed before splitting on dots, so '[dbo].[Data]' gives 'dbo' and 'Data'.
        ' The last part is the table name and the first part is the schema.
        Dim strParts() As String = strTable.Replace("[", "").Replace("]", "").Split(".")
        ' Both parts are always passed. For a plain 'Data', @p0 and @p1 are both 'Data', but the
        ' schema condition is left out, so only the table name filters.
        Return GetServerList("SELECT COLUMN_NAME FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME=@p0" & IIf(strParts.Length > 1, " AND TABLE_SCHEMA=@p1", "") & " Order By ORDINAL_POSITION", strParts(strParts.Length - 1), strParts(0))
    End Function

    Private Sub cmbDataTable_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDataTable.SelectedIndexChanged, cmbDataTable.Validated
        ' This runs on selection and on Validated, so a typed table name also refreshes the five
        ' column lists.
        FillCombo(GetTableColumns(cmbDataTable.Text), cmbDateTimeCol, cmbTagValueCol, cmbTagIdValueCol, cmbUnitFilterCol, cmbProductFilterCol)
    End Sub

    Private Sub cmbTagTable_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTagTable.SelectedIndexChanged, cmbTagTable.Validated
        ' The tag-id and tag-path columns come from the tag table, so they are refreshed whenever
        ' that table changes.
        FillCombo(GetTableColumns(cmbTagTable.Text), cmbTagIdCol, cmbTagPathCol)
    End Sub

    ''' <summary>
    ''' The column names are saved from the text, so typed names are only trimmed.
    ''' </summary>
    Private Sub Column_Validated(sender As Object, e As EventArgs) Handles cmbDateTimeCol.Validated, cmbTagValueCol.Validated, cmbTagIdCol.Validated, cmbTagPathCol.Validated, cmbUnitFilterCol.Validated, cmbProductFilterCol.Validated, cmbTagValueCol.SelectedIndexChanged
        ' sender is late bound, so one handler serves every listed combo. The text is reassigned
        ' only when trimming changes it, so '  TagId ' becomes 'TagId'.
        If sender.Text <> sender.Text.Trim Then sender.Text = sender.Text.Trim
    End Sub

    ''' <summary>
    ''' Column (C) and batch (B) tables hold one column per tag and need no tag table; the other
    ''' types keep tags in a tag table and values in rows of the data tables.
    ''' </summary>
    Private Sub cmbTableType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTableType.SelectedIndexChanged
        ' In the run-time tool this handler leaves every panel as it is.
        If intApplicationType = enmApplicationType.Run_Time_Tool Then Exit Sub
        ' Appending an empty string turns a missing SelectedValue into an empty string. With no
        ' type chosen, the row-table fields therefore stay visible.
        Dim blnRowTable As Boolean = Not (cmbTableType.SelectedValue & "" = "C" Or cmbTableType.SelectedValue & "" = "B")
        pnlTagTable.Visible = blnRowTable
        lblTagValueCol.Visible = blnRowTable : cmbTagValueCol.Visible = blnRowTable
        lblTagIdValueCol.Visible = blnRowTable : cmbTagIdValueCol.Visible = blnRowTable
        lblSDataTable.Visible = blnRowTable : cmbSDataTable.Visible = blnRowTable
        lblDDataTable.Visible = blnRowTable : cmbDDataTable.Visible = blnRowTable
    End Sub

    Private Sub cmdStartTimeWhereClause_Click(sender As Object, e As EventArgs) Handles cmdStartTimeWhereClause.Click, cmdEndTimeWhereClause.Click
        ' The where-clause editor is given this record's id through txtTableId, so a saved or
        ' loaded source is needed first.
        If txtRecordId.Text.Trim = String.Empty Then
            MsgBox("PLEASE SAVE OR SELECT SQL SOURCE", MsgBoxStyle.Information)
            Exit Sub
        End If
        objWhereClause.frmActiveForm = Me
        objWhereClause.txtTableId.Text = txtRecordId.Text
        objWhereClause.Name = "SC"
        ' Both buttons share this handler, and the Tag of the clicked button is what tells the
        ' editor which of the two was pressed.
        objWhereClause.Tag = sender.Tag
        objWhereClause.Visible = True
        objWhereClause.Timer1.Enabled = True
        objWhereClause.BringToFront()
    End Sub

    ''' <summary>
    ''' The offset is subtracted from times by the engine, so only digits are taken.
    ''' </summary>
    Private Sub txtTimeOffSet_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTimeOffSet.KeyPress
        ' Enter (13) and Backspace (8) pass through. Every other non-digit key is swallowed, so a
        ' minus sign or decimal point cannot be typed.
        If Asc(e.KeyChar) <> 13 AndAlso Asc(e.KeyChar) <> 8 AndAlso Not Char.IsDigit(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtTimeOffSet_TextChanged(sender As Object, e As EventArgs) Handles txtTimeOffSet.TextChanged
        ' Pasted text bypasses KeyPress, so non-digits are stripped here as well; '-1.5' becomes
        ' '15'. The text is set only when it changed, so the second TextChanged it raises stops at
        ' once.
        Dim strDigits As String = New String(txtTimeOffSet.Text.Where(Function(c) Char.IsDigit(c)).ToArray)
        If strDigits <> txtTimeOffSet.Text Then txtTimeOffSet.Text = strDigits
    End Sub
End Class
