' Maintains Source_Config rows in the SQLite configuration database, each describing a Microsoft
' Access or SQLite data source by alias, type, file path, password, datatable and custom query. A
' toolbar control created at load drives add, save, delete, find and record navigation through
' handlers wired to its buttons. DisplayOperation loads one row into the controls and keeps it in
' MyDataSet, which the update path compares against to write one audit entry per changed field.
' Toolbar mode "A" means a new record, and "E" means editing the record whose id is in
' txtRecordId.
Imports System.Data.OleDb
Imports AldeBex_Class
Imports AldeBex_Functions
Public Class Other_Config
    ''' <summary>
    ''' strQuery is reused as the SQL text by the save, delete and duplicate-check steps.
    ''' </summary>
    Dim strQuery As String, strSourceType As String
    Friend frmtoolBar As ucToolBar
    ''' <summary>
    ''' Holds the row read by DisplayOperation; cmdSave_Click treats Rows(0) as the values before
    ''' the edit when deciding which fields to audit.
    ''' </summary>
    Dim MyDataSet As DataSet

    ''' <summary>
    ''' Tests the chosen file and password without saving anything.
    ''' </summary>
    Private Sub cmdConnectivity_Click(sender As Object, e As EventArgs) Handles cmdConnectivity.Click
        If cmbSourceType.Text.Trim = String.Empty Then
            MsgBox("PLEASE SELECT SOURCE TYPE", MsgBoxStyle.Information)
            cmbSourceType.Focus()
            Exit Sub
        ElseIf txtSourcePath.Text.Trim = String.Empty Then
            MsgBox("PLEASE SELECT SOURCE PATH", MsgBoxStyle.Information)
            txtSourcePath.Focus()
            Exit Sub
        ElseIf cmbSourceType.SelectedItem = "MS ACCESS" Then
            Try
                ' Any path containing ".mdb" uses the Jet 4.0 provider, so "C:\data\a.mdb" goes to
                ' Jet while "C:\data\a.accdb" falls through to ACE 12.0.
                If txtSourcePath.Text.Contains(".mdb") Then
                    ' strSQlConnectionString is not declared in this class, so this test also
                    ' replaces its value outside the form.
                    strSQlConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + txtSourcePath.Text.Trim
                Else
                    strSQlConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" + txtSourcePath.Text.Trim
                End If
                Dim objCon As OleDbConnection
                objCon = New OleDbConnection(strSQlConnectionString)
                ' Opening and at once closing proves the file can be reached; any failure lands in
                ' the Catch below with the provider's message.
                objCon.Open()
                objCon.Close()
                MsgBox("DATABASE CONNECTION SUCCESSFUL", MsgBoxStyle.Information, strApplicationName)
            Catch myex As Exception
                Me.Cursor = Cursors.Default
                MsgBox(myex.Message, MsgBoxStyle.Information, "CANNOT CONNECT DATABASE")
            End Try
        Else
            Dim Ex As Exception = Nothing
            Try
                ' The helper reports failure through its return value and fills Ex, which the Else
                ' branch reads for the message.
                If CheckSQLiteDatbaseConnectivity(txtSourcePath.Text.Trim, txtPassword.Text.Trim, Ex) = True Then
                    MsgBox("DATABASE CONNECTION SUCCESSFUL", MsgBoxStyle.Information, strApplicationName)
                Else
                    MsgBox("UNABLE TO CONNECT THE DATABASE" & vbNewLine & Ex.Message.ToString, MsgBoxStyle.Information, strApplicationName)
                End If
            Catch myex As Exception
                Me.Cursor = Cursors.Default
                MsgBox(myex.Message, MsgBoxStyle.Information, "CANNOT CONNECT DATABASE")
            End Try
        End If
    End Sub

    Private Sub Other_Config_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FormSettings(Me)
        frmWait = New ucWait
        Me.Controls.Add(frmWait)
        ' Me.Width - Me.Width / 2 is half the form width, so the wait control is centred; a form
        ' 800 wide with a control 200 wide gives x = 300.
        frmWait.Location = New Point((Me.Width - Me.Width / 2) - (frmWait.Width / 2), ((Me.Height - Me.Height / 2) - (frmWait.Height / 2)))
        frmWait.Visible = False
        cmbSourceType.SelectedIndex = 0
        lblFormName.Text = "MICROSOFT ACCESS CONFIGURATION"
        frmtoolBar = New ucToolBar
        frmtoolBar.strAccess = strFormAccess
        Me.Controls.Add(frmtoolBar)
        ' Places the toolbar at the top right, 25 pixels in from the form's right edge.
        frmtoolBar.Location = New Point(Me.Width - frmtoolBar.Width - 25, Me.Top + 3)
        frmtoolBar.BringToFront()
        cmbSourceType.SelectedIndex = 0
        ' Handlers are attached here because the toolbar exists only at run time; all four
        ' navigation buttons share Navigation_Click.
        AddHandler frmtoolBar.cmdAdd.Click, AddressOf cmdAdd_Click
        AddHandler frmtoolBar.cmdSave.Click, AddressOf cmdSave_Click
        AddHandler frmtoolBar.cmdDelete.Click, AddressOf cmdDelete_Click
        AddHandler frmtoolBar.cmdFind.Click, AddressOf cmdFind_Click
        AddHandler frmtoolBar.cmdFirst.Click, AddressOf Navigation_Click
        AddHandler frmtoolBar.cmdPrevious.Click, AddressOf Navigation_Click
        AddHandler frmtoolBar.cmdNext.Click, AddressOf Navigation_Click
        AddHandler frmtoolBar.cmdLast.Click, AddressOf Navigation_Click
    End Sub
    ''' <summary>
    ''' Switches to add mode; cmdSave_Click inserts rather than updates whenever txtRecordId is
    ''' empty.
    ''' </summary>
    Private Sub cmdAdd_Click(sender As Object, e As EventArgs)
        ClearControls(Me)
        frmtoolBar.strMode = "A"
        frmtoolBar.SaveValidate()
        lblSourceId.Text = String.Empty
        txtSourceAlias.Focus()

    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs)
        Try

            If txtSourceAlias.Text.Trim = String.Empty Then
                MsgBox("PLESE ENTER SOURCE ALIAS", MsgBoxStyle.Information)
                txtSourceAlias.Focus()
                Exit Sub
            ElseIf txtSourcePath.Text.Trim = String.Empty Then
                MsgBox("PLESE SELECT SOURCE DATABASE PATH", MsgBoxStyle.Information)
                txtSourcePath.Focus()
                Exit Sub
            End If
            Dim dtSource As DataTable
            ' An alias must be unique within its source type; the same alias under another type is
            ' allowed.
            strQuery = "Select SourceId From Source_Config Where SourceAlias= '" & ReplaceStr1(txtSourceAlias.Text) & "' and SourceType ='" & cmbSourceType.Text & "'"
            ' When editing, the record's own id is excluded, so editing id 7 adds "And SourceId <>
            ' 7" and the row does not clash with itself.
            If Not txtRecordId.Text = String.Empty Then strQuery = strQuery & " And SourceId <> " & txtRecordId.Text
            Dim exQuery As Exception = Nothing
            dtSource = GetSQLiteDataTable(strQuery, strConfigDBName, True, exQuery)
            If dtSource.Rows.Count > 0 Then
                MsgBox("SERVER ALIAS NAME ALREADY EXIST", MsgBoxStyle.Information)
                txtSourceAlias.Focus()
                dtSource.Dispose()
                Exit Sub
            End If
            dtSource.Dispose()
            If txtRecordId.Text = String.Empty Then
                ' Quotes in free text are doubled so the literal stays intact; alias and login
                ' name go through ReplaceStr1 instead.
                strQuery = "Insert Into Source_Config (SourceType,SourceAlias,SourcePassword,SourceServer,Datatable,CustomQuery,CreatedBy,ModifedBy) Values ('" & cmbSourceType.Text & "','" & ReplaceStr1(txtSourceAlias.Text.Trim) & "','" & txtPassword.Text.Trim.Replace("'", "''") & "','" & txtSourcePath.Text.Trim.Replace("'", "''") & "','" & txtSourceDatatable.Text.Trim.Replace("'", "''") & "','" & txtCustomQuery.Text.Trim.Replace("'", "''") & "','" & ReplaceStr1(strLoginName) & "','" & ReplaceStr1(strLoginName) & "')"
                ' The insert helper's result becomes the record id, and only a value above zero
                ' counts as success before auditing.
                txtRecordId.Text = InsertSQLLiteRecordQuery(strQuery, strConfigDBName, True)
                If Val(txtRecordId.Text) > 0 Then
                    UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "OTHER Configuration", "", txtSourceAlias.Text, strRecordInsert)
                    MsgBox("NEW RECORD SAVED SUCESSFULLY", MsgBoxStyle.Information)
                    cmbSourceType.SelectedIndex = 0
                End If
            Else
                ' ModifedDate is set only on update; the insert leaves it to the table.
                strQuery = "Update Source_Config Set SourceAlias = '" & ReplaceStr1(txtSourceAlias.Text.Trim) & "' ,SourceType='" & cmbSourceType.Text & "',CustomQuery='" & txtCustomQuery.Text.Replace("'", "''") & "',SourceServer='" & txtSourcePath.Text.Replace("'", "''") & "',SourcePassword='" & txtPassword.Text.Replace("'", "''") & "',ModifedDate = '" & TranslateDateTime(Now.ToString) & "',ModifedBy = '" & ReplaceStr1(strLoginName) & "',Datatable='" & txtSourceDatatable.Text.Replace("'", "''") & "' Where SourceId = " & txtRecordId.Text & ""
                ' A result of 1, one row changed, is taken as success; any other value skips
                ' auditing and the message.
                If UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True) = 1 Then
                    ' Each field is compared with the snapshot from DisplayOperation and audited
                    ' only if it changed, old value first, new value second.
                    If ReplaceStr1(txtSourceAlias.Text.Trim) <> MyDataSet.Tables(0).Rows(0)("SourceAlias") Then
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Source Alias", MyDataSet.Tables(0).Rows(0)("SourceAlias") & "", ReplaceStr1(txtSourceAlias.Text.Trim), strRecordUpdate)
                    End If
                    If cmbSourceType.Text.Trim <> MyDataSet.Tables(0).Rows(0)("SourceType") Then
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Source Type", MyDataSet.Tables(0).Rows(0)("SourceType") & "", cmbSourceType.Text.Trim, strRecordUpdate)
                    End If
                    If txtSourcePath.Text <> MyDataSet.Tables(0).Rows(0)("SourceServer") Then
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Source Server", MyDataSet.Tables(0).Rows(0)("SourceServer") & "", txtSourcePath.Text, strRecordUpdate)
                    End If
                    If txtCustomQuery.Text <> MyDataSet.Tables(0).Rows(0)("CustomQuery") Then
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Custom Query", MyDataSet.Tables(0).Rows(0)("CustomQuery") & "", txtCustomQuery.Text, strRecordUpdate)
                    End If
                    If txtPassword.Text <> MyDataSet.Tables(0).Rows(0)("SourcePassword") Then
                        ' The password change is recorded, but both values are masked.
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Source Password", "********", "********", strRecordUpdate)
                    End If
                    If txtSourceDatatable.Text <> MyDataSet.Tables(0).Rows(0)("Datatable") Then
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Datatable", MyDataSet.Tables(0).Rows(0)("Datatable") & "", txtSourceDatatable.Text, strRecordUpdate)
                    End If

                    MsgBox("RECORD UPDATED SUCESSFULLY", MsgBoxStyle.Information)
                End If
            End If
            ' In add mode the form is cleared for the next entry; in edit mode the saved values
            ' stay on screen.
            frmtoolBar.SaveValidate()
            If frmtoolBar.strMode = "A" Then
                ClearControls(Me)
                txtSourceAlias.Focus()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the record in txtRecordId after confirmation and audits it under its alias.
    ''' </summary>
    Private Sub cmdDelete_Click(sender As Object, e As EventArgs)
        Try
            If txtRecordId.Text.Trim = String.Empty Then
                MsgBox("SELECT RECORD TO DELETE", MsgBoxStyle.Information)
                Exit Sub
            Else
                If MsgBox("ARE YOU SURE YOU WANT TO DELETE RECORD", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
                strQuery = "Delete from Source_Config where SourceId = " & txtRecordId.Text
                If UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True) = 1 Then
                    UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Other Config", txtSourceAlias.Text, "", strRecordDelete)
                    MsgBox("RECORD TO DELETED SUCESSFULLY", MsgBoxStyle.Information)
                End If
            End If
            ' After a delete, or a declined prompt that reaches here, the form returns to add mode
            ' with cleared controls; exceptions are ignored.
            frmtoolBar.strMode = "A"
            frmtoolBar.SaveValidate()
            ClearControls(Me)
            txtSourceAlias.Focus()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub cmdFind_Click(sender As Object, e As EventArgs)
        If MsgBox("ARE YOU SURE YOU WANT TO CHANGE TO FIND RECORDS MODE ", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        Dim Search_Form1 = New Search_Form
        ' Display names and column names are paired by position, so "File Path" filters on
        ' SourceServer.
        Search_Form1.strFilterParameter = New String() {"Source Alias", "File Path"}
        Search_Form1.strFilterParameterColumn = New String() {"SourceAlias", "SourceServer"}
        ' Three widths for the three selected columns; the 0 belongs to SourceId.
        Search_Form1.strColWidth = New String() {"0", "250", "550"}
        ' Limits the search to types containing "LITE" or "ACCESS", the two types this form
        ' handles.
        Search_Form1.strSearchQuery = "Select SourceId,SourceAlias as [Source Alias],SourceServer as [File Path] from Source_Config WHERE (SourceType LIKE '%LITE%' OR SourceType LIKE '%ACCESS%') "
        Search_Form1.strDeleteQuery = "Delete from Source_Config Where SourceId ="
        Search_Form1.frmActiveForm = Me
        Search_Form1.pnlDate.Visible = False
        Search_Form1.cmdDelete.Visible = False
        Search_Form1.strSearchOrderBy = "SourceId"
        Search_Form1.Timer1.Enabled = True
        Search_Form1.ShowDialog()
    End Sub
    Private Sub Navigation_Click(sender As Object, e As EventArgs)
        ' Takes the id from column 0 of the row at the toolbar's current index and shows that
        ' record, passing the toolbar's own list and index back unchanged.
        DisplayOperation(frmtoolBar.myDataSet.Tables(0).Rows(frmtoolBar.lngRecordIndex)(0), frmtoolBar.myDataSet, frmtoolBar.lngRecordIndex)
    End Sub
    ''' <summary>
    ''' Re-reads the full row by id rather than using the list row, fills the controls, then returns
    ''' the list dataset and index to the toolbar and puts it into edit mode.
    ''' </summary>
    Sub DisplayOperation(ByVal lngRecordId As Long, myTempDataSet As DataSet, RecordIndex As Long)
        Try
            frmtoolBar.strMode = "E"
            txtRecordId.Text = lngRecordId
            MyDataSet = GetSQLLiteDataSet("Select * from Source_Config where SourceId =" & txtRecordId.Text, strConfigDBName)
            If Not IsNothing(MyDataSet) Then
                If MyDataSet.Tables(0).Rows.Count > 0 Then
                    lblSourceId.Visible = True
                    lblSourceId.Text = "Source Id : " & txtRecordId.Text.Trim
                    ' Appending "" turns a DBNull column into an empty string before it reaches a
                    ' text box.
                    cmbSourceType.SelectedItem = MyDataSet.Tables(0).Rows(0)("SourceType")
                    txtSourceDatatable.Text = MyDataSet.Tables(0).Rows(0)("Datatable") & ""
                    txtRecordId.Text = MyDataSet.Tables(0).Rows(0)("SourceId") & ""
                    txtSourceAlias.Text = MyDataSet.Tables(0).Rows(0)("SourceAlias") & ""
                    txtPassword.Text = MyDataSet.Tables(0).Rows(0)("SourcePassword") & ""
                    txtSourcePath.Text = MyDataSet.Tables(0).Rows(0)("SourceServer") & ""
                    txtCustomQuery.Text = MyDataSet.Tables(0).Rows(0)("CustomQuery") & ""
                End If
                MyDataSet.Dispose()
            End If
            txtSourceAlias.Focus()
            frmtoolBar.myDataSet = myTempDataSet
            frmtoolBar.lngRecordIndex = RecordIndex
            frmtoolBar.EditOperation()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub cmdFilePath_Click(sender As Object, e As EventArgs) Handles cmdSourcePath.Click
        ' Each entry also matches "*", so any file can be picked whatever the chosen type.
        OpenFileDialog1.Filter = "MSACCESS Files|*.mdb;*|SQLite|*.db;*"
        If OpenFileDialog1.ShowDialog = DialogResult.OK Then
            txtSourcePath.Text = OpenFileDialog1.FileName
        End If
    End Sub

    ''' <summary>
    ''' Index 0 is the Access entry; every other index shows the SQLite title.
    ''' </summary>
    Private Sub cmbSourceType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSourceType.SelectedIndexChanged
        If cmbSourceType.SelectedIndex = 0 Then
            lblFormName.Text = "MICROSOFT ACCESS CONFIGURATION"
        Else
            lblFormName.Text = "SQL LITE CONFIGURATION"
        End If
    End Sub
End Class
