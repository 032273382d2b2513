Imports AldeBex_Class
Imports AldeBex_Functions.modGeneralFunctions
Imports Opc.Hda
''' <summary>
''' Edits rows of the Source_Config table in the SQLite configuration database through a toolbar
''' built at runtime. DisplayOperation loads one row into the controls and keeps it in MyDataSet,
''' and Save later compares the edited fields against that row to write the audit trail.
''' Connectivity and server-list buttons pass control to the per-type connector objects.
''' </summary>
Public Class OPC_Config
    ''' <summary>
    ''' strQuery is a scratch string that every handler overwrites before it runs a query, so no
    ''' value survives from one handler to the next.
    ''' </summary>
    Dim strQuery, strSourceType As String
    ''' <summary>
    ''' The toolbar's strMode drives the form: "A" means add and "E" means edit. Its myDataSet and
    ''' lngRecordIndex hold the navigation result set and the current position in it.
    ''' </summary>
    Friend frmtoolBar As ucToolBar
    ''' <summary>
    ''' The connector objects are created once in Load and reused by the connectivity test and by
    ''' the server listing.
    ''' </summary>
    Dim objOPCUA As clsOPCUA
    Dim objOPCDA As clsOPCDA
    Dim objOPCHDA As clsOPCHDA
    Dim objPROFICY_HISTORIAN As clsPROFICY_HISTORIAN_API
    ''' <summary>
    ''' Holds the single Source_Config row loaded by DisplayOperation; the update branch of Save
    ''' reads Rows(0) from it to get the old values for the audit entries.
    ''' </summary>
    Dim MyDataSet As DataSet
    ''' <summary>
    ''' Holds the HDA server returned by the connectivity test, which disconnects it straight after
    ''' the check.
    ''' </summary>
    Dim objHDAOPCServer As Opc.Hda.Server
    ''' <summary>
    ''' The toolbar is created in code rather than placed on the form, so its button clicks are
    ''' wired with AddHandler here and not with Handles clauses.
    ''' </summary>
    Private Sub OPC_Config_Load(sender As Object, e As EventArgs) Handles Me.Load
        objOPCUA = New clsOPCUA
        objOPCDA = New clsOPCDA
        objOPCHDA = New clsOPCHDA
        objPROFICY_HISTORIAN = New clsPROFICY_HISTORIAN_API
        FormSettings(Me)
        frmWait = New ucWait
        Me.Controls.Add(frmWait)
        ' Me.Width - Me.Width / 2 is half the form width, and subtracting half the overlay's width
        ' centres it; for example, a form 800 wide and an overlay 200 wide give 400 - 100 = 300.
        frmWait.Location = New Point((Me.Width - (Me.Width / 2)) - (frmWait.Width / 2), (Me.Height - (Me.Height / 2)) - (frmWait.Height / 2))
        frmWait.Visible = False
        ' Setting index 0 raises cmbSourceType_SelectedIndexChanged, which sets up the port field
        ' and cmdServer for the first type. Index 0 on cmbBadQuality disables and empties both
        ' quality boxes.
        cmbSourceType.SelectedIndex = 0
        cmbBadQuality.SelectedIndex = 0
        frmtoolBar = New ucToolBar
        frmtoolBar.strAccess = strFormAccess
        Me.Controls.Add(frmtoolBar)
        ' Anchors the toolbar 25 pixels in from the right edge and 3 below the form's Top value.
        frmtoolBar.Location = New Point(Me.Width - frmtoolBar.Width - 25, Me.Top + 3)
        frmtoolBar.BringToFront()
        If CInt(My.Application.Info.Version.ToString().Replace(".", "")) > 2008 Then
            lblFormName.Text = "OPC / HISTORIAN CONFIGURATION"
        Else
            lblFormName.Text = "OPC CONFIGURATION"
        End If
        AddHandler frmtoolBar.cmdAdd.Click, AddressOf cmdAdd_Click
        AddHandler frmtoolBar.cmdSave.Click, AddressOf cmdSave_Click
        AddHandler frmtoolBar.cmdDelete.Click, AddressOf cmdDelete_Click
        AddHandler frmtoolBar.cmdFind.Click, AddressOf cmdFind_Click
        ' All four navigation buttons share one handler, which reads whatever record index the
        ' toolbar holds at the moment it runs.
        AddHandler frmtoolBar.cmdFirst.Click, AddressOf Navigation_Click
        AddHandler frmtoolBar.cmdPrevious.Click, AddressOf Navigation_Click
        AddHandler frmtoolBar.cmdNext.Click, AddressOf Navigation_Click
        AddHandler frmtoolBar.cmdLast.Click, AddressOf Navigation_Click
    End Sub
    ''' <summary>
    ''' Replaces the combo's items with a one-entry dictionary bound through a BindingSource, so the
    ''' combo shows "Select OPC Server" and its SelectedValue is the empty key. Any exception is
    ''' swallowed.
    ''' </summary>
    Public Sub PopulateReportType(cmbObj As ComboBox)
        Try
            cmbObj.Items.Clear()
            Dim dic As New Dictionary(Of String, String)
            dic.Add("", "Select OPC Server")
            cmbObj.DataSource = New BindingSource(dic, Nothing)
            cmbObj.DisplayMember = "Value"
            cmbObj.ValueMember = "Key"
            cmbObj.SelectedIndex = 0
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Save chooses an insert only while txtRecordId is empty, and the Source Id label is blanked
    ''' so that no earlier record number stays on screen.
    ''' </summary>
    Private Sub cmdAdd_Click(sender As Object, e As EventArgs)
        ClearControls(Me)
        frmtoolBar.strMode = "A"
        frmtoolBar.SaveValidate()
        txtOPCAlias.Focus()
        lblSourceId.Text = String.Empty
    End Sub
    ''' <summary>
    ''' Runs the field checks, then the uniqueness checks, and then either inserts or updates. Each
    ''' failed check shows a message, focuses the offending control and exits before anything is
    ''' written.
    ''' </summary>
    Private Sub cmdSave_Click(sender As Object, e As EventArgs)
        Try
            If txtOPCAlias.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER OPC ALIAS", MsgBoxStyle.Information)
                txtOPCAlias.Focus()
                Exit Sub
            End If
            If txtOPCServer.Text.Trim = String.Empty Then
                MsgBox("PLEASE SELECT OPC SERVER / ENTER OPC SERVER", MsgBoxStyle.Information)
                txtOPCServer.Focus()
                Exit Sub
            End If
            ' The user name and password must be both empty or both filled; for example, user "op"
            ' with an empty password stops here.
            If txtUserName.Text <> String.Empty And txtPassword.Text = String.Empty Then
                MsgBox("PLEASE ENTER PASSWORD", MsgBoxStyle.Information)
                txtPassword.Focus()
                Exit Sub
            End If
            If txtPassword.Text <> String.Empty And txtUserName.Text = String.Empty Then
                MsgBox("PLEASE ENTER USERNAME", MsgBoxStyle.Information)
                txtUserName.Focus()
                Exit Sub
            End If
            ' Index 0 means no bad-quality handling; any higher index requires both a quality text
            ' and a quality value.
            If cmbBadQuality.SelectedIndex > 0 Then
                If txtBadQualityText.Text.Trim = String.Empty Then
                    MsgBox("PLEASE ENTER QUALITY TEXT", MsgBoxStyle.Information)
                    txtBadQualityText.Focus()
                    Exit Sub
                End If
                If txtBadQualityValue.Text.Trim = String.Empty Then
                    MsgBox("PLEASE ENTER QUALITY VALUE", MsgBoxStyle.Information)
                    txtBadQualityValue.Focus()
                    Exit Sub
                End If
            End If
            ' An alias must be unique within its source type. When an existing row is being
            ' edited, the "SourceId <>" clause leaves that row out, so re-saving row 5 with its
            ' own alias finds no conflict.
            strQuery = "Select SourceId From Source_Config Where SourceAlias= '" & ReplaceStr1(txtOPCAlias.Text) & "' and SourceType ='" & cmbSourceType.Text & "'"
            If txtRecordId.Text <> String.Empty Then strQuery = strQuery & " And SourceId <> " & txtRecordId.Text
            Dim MyDataTable As DataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True)
            If MyDataTable.Rows.Count > 0 Then
                MsgBox("SERVER ALIAS NAME ALREADY EXIST", MsgBoxStyle.Information)
                txtOPCAlias.Focus()
                MyDataTable.Dispose()
                Exit Sub
            End If
            MyDataTable.Dispose()
            ' PROFICY HISTORIAN rows skip the server check, so several of them may share one
            ' server. Every other type must have a server that is unique within its type.
            If cmbSourceType.Text <> "PROFICY HISTORIAN" Then
                strQuery = "Select SourceId From Source_Config Where SourceServer = '" & ReplaceStr1(txtOPCServer.Text) & "' And SourceType ='" & cmbSourceType.Text & "'"
                If txtRecordId.Text <> String.Empty Then strQuery = strQuery & " And SourceId <> " & txtRecordId.Text
                MyDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True)
                If MyDataTable.Rows.Count > 0 Then
                    MsgBox("SERVER NAME OR DATABASE NAME ALREADY EXIST", MsgBoxStyle.Information)
                    cmbOPCServer.Focus()
                    MyDataTable.Dispose()
                    Exit Sub
                End If
                MyDataTable.Dispose()
            End If
            ' An empty record id selects the insert. The id returned by the insert is written into
            ' txtRecordId, and only a Val result above 0 counts as success; any other result shows
            ' no message and writes no audit entry.
            If txtRecordId.Text = String.Empty Then
                ' BadQuality is stored as the combo index in text form, CreatedBy and ModifedBy
                ' both receive the login name, and single quotes in the entered text are doubled
                ' before being placed in the SQL.
                strQuery = "Insert Into Source_Config (SourceType,SourceAlias,SourceServer,SourcePort,CreatedBy,ModifedBy,SplitDataLimit,SplitDataDelay,BadQuality,BadQualityText,BadQualityValue,SourceUserName,SourcePassword) " &
                    "Values ('" & cmbSourceType.Text & "','" & ReplaceStr1(txtOPCAlias.Text.Trim) & "','" & txtOPCServer.Text.Trim.Replace("'", "''") & "','" & txtUAPort_DAServer.Text.Trim.Replace("'", "''") & "','" & ReplaceStr1(strLoginName) & "','" & ReplaceStr1(strLoginName) & "','" & txtSplitDataLimit.Text.Replace("'", "''") & "','" & txtSplitDataDelay.Text.Replace("'", "''") & "','" & CStr(cmbBadQuality.SelectedIndex) & "','" & txtBadQualityText.Text.Replace("'", "''") & "','" & txtBadQualityValue.Text.Replace("'", "''") & "','" & txtUserName.Text.Replace("'", "''") & "','" & txtPassword.Text.Replace("'", "''") & "')"
                txtRecordId.Text = InsertSQLLiteRecordQuery(strQuery, strConfigDBName, True)
                If Val(txtRecordId.Text) > 0 Then
                    UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "OPC Configuration", "", cmbSourceType.Text, strRecordInsert)
                    MsgBox("NEW RECORD SAVED SUCESSFULLY", MsgBoxStyle.Information)
                End If
            Else
                ' The update also stamps ModifedDate, which the insert does not set.
                strQuery = "Update Source_Config Set SourceAlias = '" & ReplaceStr1(txtOPCAlias.Text.Trim) & "' ,SourceType='" & cmbSourceType.Text & "',SourceServer='" & txtOPCServer.Text.Replace("'", "''") & "',SourcePort = '" & txtUAPort_DAServer.Text.Trim.Replace("'", "''") & "',ModifedDate = '" & TranslateDateTime(Now.ToString) & "',ModifedBy = '" & ReplaceStr1(strLoginName) & "',SplitDataLimit='" & txtSplitDataLimit.Text.Replace("'", "''") & "',SplitDataDelay='" & txtSplitDataDelay.Text.Replace("'", "''") & "',BadQuality='" & CStr(cmbBadQuality.SelectedIndex) & "',BadQualityText='" & txtBadQualityText.Text.Replace("'", "''") & "',BadQualityValue='" & txtBadQualityValue.Text.Replace("'", "''") & "',SourceUserName='" & txtUserName.Text.Replace("'", "''") & "',SourcePassword='" & txtPassword.Text.Replace("'", "''") & "' Where SourceId = " & txtRecordId.Text & ""
                'Checking Update Query against audit record, consider records update
                If UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True) = 1 Then
                    ' Each field is compared with the row that DisplayOperation kept in MyDataSet,
                    ' and only changed fields produce an audit entry recording the old and new
                    ' value. Appending "" turns a DBNull old value into empty text.
                    If ReplaceStr1(txtOPCAlias.Text.Trim) <> MyDataSet.Tables(0).Rows(0).Item("SourceAlias") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Source Alias", MyDataSet.Tables(0).Rows(0).Item("SourceAlias") & "", ReplaceStr1(txtOPCAlias.Text.Trim), String.Empty)
                    If cmbSourceType.Text.Trim <> MyDataSet.Tables(0).Rows(0).Item("SourceType") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Source Type", MyDataSet.Tables(0).Rows(0).Item("SourceType") & "", cmbSourceType.Text.Trim, String.Empty)
                    If txtOPCServer.Text.Trim <> MyDataSet.Tables(0).Rows(0).Item("SourceServer") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Source Server", MyDataSet.Tables(0).Rows(0).Item("SourceServer") & "", txtOPCServer.Text.Trim, String.Empty)
                    If txtUAPort_DAServer.Text.Trim <> MyDataSet.Tables(0).Rows(0).Item("SourcePort") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Source Port", MyDataSet.Tables(0).Rows(0).Item("SourcePort") & "", txtUAPort_DAServer.Text.Trim, String.Empty)
                    If txtSplitDataLimit.Text.Trim <> MyDataSet.Tables(0).Rows(0).Item("SplitDataLimit").ToString Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Split Data Limit", MyDataSet.Tables(0).Rows(0).Item("SplitDataLimit") & "", txtSplitDataLimit.Text.Trim, String.Empty)
                    If txtSplitDataDelay.Text.Trim <> MyDataSet.Tables(0).Rows(0).Item("SplitDataDelay").ToString Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Split Data Delay", MyDataSet.Tables(0).Rows(0).Item("SplitDataDelay") & "", txtSplitDataDelay.Text.Trim, String.Empty)
                    ' Compares the combo index with the stored BadQuality value, so switching from
                    ' "0" to index 1 logs the old value 0 and the new value 1.
                    If cmbBadQuality.SelectedIndex <> MyDataSet.Tables(0).Rows(0).Item("BadQuality") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Bad Quality", MyDataSet.Tables(0).Rows(0).Item("BadQuality") & "", CStr(cmbBadQuality.SelectedIndex), String.Empty)
                    If txtBadQualityText.Text <> MyDataSet.Tables(0).Rows(0).Item("BadQualityText") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Bad Quality Text", MyDataSet.Tables(0).Rows(0).Item("BadQualityText") & "", txtBadQualityText.Text, String.Empty)
                    If txtBadQualityValue.Text <> MyDataSet.Tables(0).Rows(0).Item("BadQualityValue") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Bad Quality Value", MyDataSet.Tables(0).Rows(0).Item("BadQualityValue") & "", txtBadQualityValue.Text, String.Empty)
                    If txtUserName.Text.Trim <> MyDataSet.Tables(0).Rows(0).Item("SourceUserName").ToString Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Source UserName", MyDataSet.Tables(0).Rows(0).Item("SourceUserName") & "", txtUserName.Text, String.Empty)
                    ' A password change is logged with masked text for both the old and the new
                    ' value.
                    If txtPassword.Text.Trim <> MyDataSet.Tables(0).Rows(0).Item("SourcePassword").ToString Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Source Password", "********", "********", String.Empty)
                    MsgBox("RECORD UPDATED SUCESSFULLY", MsgBoxStyle.Information)
                End If
            End If
            ' Runs after both the insert and the update paths; while the toolbar mode is "A", the
            ' form is cleared for the next entry.
            frmtoolBar.SaveValidate()
            If frmtoolBar.strMode = "A" Then
                ClearControls(Me)
                txtOPCAlias.Focus()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Requires a loaded record and a Yes answer. After the delete attempt the form returns to add
    ''' mode and is cleared whether or not a row was removed, and any exception is swallowed.
    ''' </summary>
    Private Sub cmdDelete_Click(sender As Object, e As EventArgs)
        Try
            If txtRecordId.Text.Trim = String.Empty Then
                MsgBox("SELECT RECORD TO DELETE", MsgBoxStyle.Information)
                Exit Sub
            End If
            If MsgBox("ARE YOU SURE YOU WANT TO DELETE RECORD", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
            strQuery = "Delete from Source_Config where SourceId = " & txtRecordId.Text
            If UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True) = 1 Then
                ' The audit entry records the server text as the old value of the deleted record.
                UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "OPC Config", txtOPCServer.Text, "", strRecordDelete)
                MsgBox("RECORD TO DELETED SUCESSFULLY", MsgBoxStyle.Information)
            End If
            frmtoolBar.strMode = "A"
            frmtoolBar.SaveValidate()
            ClearControls(Me)
            txtOPCAlias.Focus()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Configures and shows the shared search dialog, passing this form as frmActiveForm. Its own
    ''' delete button is hidden, so rows can only be deleted from this form.
    ''' </summary>
    Private Sub cmdFind_Click(sender As Object, e As EventArgs)
        If MsgBox("ARE YOU SURE YOU WANT TO CHANGE TO FIND RECORDS MODE ", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        Dim frmSearch As New Search_Form
        frmSearch.strFilterParameter = New String() {"OPC Alias", "OPC Server"}
        frmSearch.strFilterParameterColumn = New String() {"SourceAlias", "SourceServer"}
        ' There is one width per query column, and the "0" hides the SourceId column.
        frmSearch.strColWidth = New String() {"0", "250", "250"}
        ' The LIKE filter matches only types containing OPC or PROFICY, so an "MS ACCESS" row
        ' never appears in the search.
        frmSearch.strSearchQuery = "Select SourceId,SourceAlias as [OPC Alias],SourceServer as [OPC Server] from Source_Config WHERE (SourceType LIKE '%OPC%' OR SourceType LIKE '%PROFICY%' )"
        frmSearch.strDeleteQuery = "Delete from Source_Config Where SourceId ="
        frmSearch.frmActiveForm = Me
        frmSearch.pnlDate.Visible = False
        frmSearch.cmdDelete.Visible = False
        frmSearch.strSearchOrderBy = "SourceId"
        frmSearch.Timer1.Enabled = True
        frmSearch.ShowDialog()
    End Sub
    Private Sub Navigation_Click(sender As Object, e As EventArgs)
        ' Item(0) of the toolbar's current row is the first query column, SourceId. The toolbar's
        ' dataset and index are passed along so that DisplayOperation can hand them back.
        DisplayOperation(frmtoolBar.myDataSet.Tables(0).Rows(frmtoolBar.lngRecordIndex).Item(0), frmtoolBar.myDataSet, frmtoolBar.lngRecordIndex)
    End Sub

    ''' <summary>
    ''' Switches to edit mode, loads the row, fills the controls and returns the navigation state to
    ''' the toolbar. If no row matches, the controls keep their earlier values while the mode is
    ''' still "E" and txtRecordId holds the requested id. Errors are swallowed.
    ''' </summary>
    Public Sub DisplayOperation(lngRecordId As Long, myTempDataSet As DataSet, RecordIndex As Long)
        Try

            lblSourceId.Text = String.Empty
            frmtoolBar.strMode = "E"
            txtRecordId.Text = lngRecordId

            MyDataSet = GetSQLLiteDataSet("Select * from Source_Config where SourceId =" & txtRecordId.Text, strConfigDBName)
            If IsNothing(MyDataSet) = False Then
                If MyDataSet.Tables(0).Rows.Count > 0 Then
                    lblSourceId.Text = "Source Id : " & txtRecordId.Text.Trim
                    ' Setting the type raises its change handler, which copies "PROFICY HISTORIAN"
                    ' into the alias box; the alias is filled later, so the stored alias is the
                    ' one that remains.
                    cmbSourceType.SelectedItem = MyDataSet.Tables(0).Rows(0).Item("SourceType")
                    txtOPCServer.Text = MyDataSet.Tables(0).Rows(0).Item("SourceServer")
                    txtRecordId.Text = MyDataSet.Tables(0).Rows(0).Item("SourceId")
                    txtOPCAlias.Text = MyDataSet.Tables(0).Rows(0).Item("SourceAlias")
                    txtUAPort_DAServer.Text = MyDataSet.Tables(0).Rows(0).Item("SourcePort")
                    txtSplitDataLimit.Text = MyDataSet.Tables(0).Rows(0).Item("SplitDataLimit")
                    txtSplitDataDelay.Text = MyDataSet.Tables(0).Rows(0).Item("SplitDataDelay")
                    ' The stored index text is converted back to an index, and the change handler
                    ' empties both quality boxes. That is why the text and value boxes are filled
                    ' only after this line.
                    cmbBadQuality.SelectedIndex = MyDataSet.Tables(0).Rows(0).Item("BadQuality").ToString
                    txtBadQualityText.Text = MyDataSet.Tables(0).Rows(0).Item("BadQualityText")
                    txtBadQualityValue.Text = MyDataSet.Tables(0).Rows(0).Item("BadQualityValue")
                    ' Appending "" turns a DBNull column into empty text, so the credential boxes
                    ' never receive a null.
                    txtUserName.Text = MyDataSet.Tables(0).Rows(0).Item("SourceUserName") & ""
                    txtPassword.Text = MyDataSet.Tables(0).Rows(0).Item("SourcePassword") & ""
                End If
                MyDataSet.Dispose()
            End If
            txtOPCAlias.Focus()
            frmtoolBar.myDataSet = myTempDataSet
            frmtoolBar.lngRecordIndex = RecordIndex
            ' The toolbar receives the dataset and index before EditOperation runs, so that call
            ' works on the restored navigation state.
            frmtoolBar.EditOperation()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' The connectivity button is always shown. OPC UA and OPC DA show the extra field and move
    ''' cmdServer to its right; PROFICY HISTORIAN only copies the type name into the alias and
    ''' leaves the field layout as it was; any other type hides the field and moves cmdServer into
    ''' its place.
    ''' </summary>
    Private Sub cmbSourceType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSourceType.SelectedIndexChanged
        cmdConnectivity.Visible = True
        If cmbSourceType.Text = "OPC UA" Or cmbSourceType.Text = "OPC DA" Then
            txtUAPort_DAServer.Visible = True
            lblUAPort_DAServer.Visible = True
            cmdServer.Left = txtUAPort_DAServer.Right + 15
            If cmbSourceType.Text = "OPC UA" Then
                ToolTip1.SetToolTip(txtUAPort_DAServer, "ENTER UA PORT")
                lblUAPort_DAServer.Text = "UA SERVER PORT"
            Else
                ToolTip1.SetToolTip(txtUAPort_DAServer, "ENTER DA SERVER NAME / SERVER IP ADDRESS")
                lblUAPort_DAServer.Text = "DA SERVER NAME (optional applicable for newtork)"
            End If
        ElseIf cmbSourceType.Text = "PROFICY HISTORIAN" Then
            txtOPCAlias.Text = cmbSourceType.Text
        Else
            lblUAPort_DAServer.Visible = False
            txtUAPort_DAServer.Visible = False
            cmdServer.Left = txtUAPort_DAServer.Left
        End If
    End Sub
    Private Sub cmdUpdate_Click(sender As Object, e As EventArgs) Handles cmdUpdate.Click
        If txtOPCServer.Text.Trim = String.Empty Then
            MsgBox("PLESE SELECT OPC SERVER / ENTER OPC SERVER", MsgBoxStyle.Information)
            txtOPCServer.Focus()
            Exit Sub
        End If
        strQuery = "Update Source_Config Set SourceType='" & cmbSourceType.Text & "',SourceServer='" & txtOPCServer.Text.Replace("'", "''") & "' Where SourceId=@p0"
        If ExecuteSQLiteQuery(strQuery, Params(Val(txtRecordId.Text))) = 1 Then MsgBox("CONFIGURATION UPDATED SUCESSFULLY", MsgBoxStyle.Information)
    End Sub
    ''' <summary>
    ''' Each If block tests one source type, so only the block matching the selected type runs. Each
    ''' connection is closed again after the check, so nothing stays open.
    ''' </summary>
    Private Sub cmdConnectivity_Click(sender As Object, e As EventArgs) Handles cmdConnectivity.Click
        If txtOPCServer.Text = String.Empty Then
            MsgBox("PLEASE SELECT / ENTER OPC SERVER", MsgBoxStyle.Information)
            txtOPCServer.Focus()
            Exit Sub
        End If
        If cmbSourceType.Text = "OPC DA" Then
            ' A result other than Nothing counts as connected; when the result is Nothing, no
            ' message is shown here.
            If objOPCDA.ConnectOPCServer(txtOPCServer.Text, String.Empty, True) IsNot Nothing Then MsgBox("OPC SERVER CONNECTED SUCCESSFULLY", MsgBoxStyle.Information)
        End If
        If cmbSourceType.Text = "OPC UA" Then
            If objOPCUA.ConnectOPCServer(txtOPCServer.Text, True) Then MsgBox("OPC SERVER CONNECTED SUCCESSFULLY", MsgBoxStyle.Information)
        End If
        If cmbSourceType.Text = "OPC HDA" Then
            objHDAOPCServer = objOPCHDA.ConnectOPCServer(txtOPCServer.Text, True)
            If objHDAOPCServer IsNot Nothing Then
                MsgBox("OPC SERVER CONNECTED SUCCESSFULLY", MsgBoxStyle.Information)
            End If
            If objHDAOPCServer IsNot Nothing Then objHDAOPCServer.Disconnect()
        End If
        If cmbSourceType.Text = "PROFICY HISTORIAN" Then
            Dim blnConnected As Integer
            ' The Proficy result is an integer, and any value above 0 counts as connected and
            ' leads to the disconnect below.
            blnConnected = objPROFICY_HISTORIAN.ConnectPROFICY_HISTORIANServer(txtOPCServer.Text.Trim, txtUserName.Text.Trim, txtPassword.Text.Trim, True)
            If blnConnected > 0 Then
                MsgBox("PROFICY HISTORIAN SERVER CONNECTED SUCCESSFULLY", MsgBoxStyle.Information)
            Else
                MsgBox("PROFICY HISTORIAN SERVER CONNECTING FAILED", MsgBoxStyle.Critical)
            End If
            If blnConnected > 0 Then objPROFICY_HISTORIAN.DisConnectPROFICY_HISTORIANServer(txtOPCServer.Text.Trim, True)
        End If
        If cmbSourceType.Text = "MS ACCESS" Then
            Dim objconnectionstring As OleDb.OleDbConnection
            Try
                ' Any path containing ".mdb" uses the Jet provider and anything else uses ACE; for
                ' example, "plant.accdb" selects ACE. The shared strSQlConnectionString is
                ' overwritten by this test.
                If txtOPCServer.Text.Contains(".mdb") Then
                    strSQlConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & txtOPCServer.Text.Trim
                Else
                    strSQlConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & txtOPCServer.Text.Trim
                End If
                objconnectionstring = New OleDb.OleDbConnection(strSQlConnectionString)
                objconnectionstring.Open()
                objconnectionstring.Close()
                MsgBox("DATABASE CONNECTION SUCCESSFUL", MsgBoxStyle.Information, strApplicationName)
            Catch ex As Exception
                ' Restores the default cursor in case an earlier step left the wait cursor
                ' showing.
                Cursor = Cursors.Default
                MsgBox(ex.Message, MsgBoxStyle.Information, "CANNOT CONNECT DATABASE")
            End Try
        End If
    End Sub
    Private Sub cmbOPCServer_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbOPCServer.SelectedIndexChanged
        If cmbOPCServer.SelectedIndex >= 0 Then
            If cmbSourceType.Text = "OPC HDA" Then
                txtOPCServer.Text = "opchda://localhost/" & cmbOPCServer.Text
            ElseIf cmbSourceType.Text = "OPC UA" Then
                ' an endpoint shows as "name [policy, mode] [url]"; the server box takes the url
                txtOPCServer.Text = cmbOPCServer.Text.Substring(cmbOPCServer.Text.LastIndexOf("[") + 1).TrimEnd("]"c)
            Else
                txtOPCServer.Text = cmbOPCServer.Text
            End If
        End If
    End Sub
    ''' <summary>
    ''' Both branches empty the quality boxes, so every selection change wipes them; index 0 also
    ''' disables them.
    ''' </summary>
    Private Sub cmbQuality_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbBadQuality.SelectedIndexChanged
        If cmbBadQuality.SelectedIndex = 0 Then
            txtBadQualityText.Enabled = False
            txtBadQualityValue.Enabled = False
            txtBadQualityText.Text = String.Empty
            txtBadQualityValue.Text = String.Empty
        Else
            txtBadQualityText.Enabled = True
            txtBadQualityValue.Enabled = True
            txtBadQualityText.Text = String.Empty
            txtBadQualityValue.Text = String.Empty
        End If
    End Sub
    ''' <summary>
    ''' The wait cursor is reset on every path, including the early exit taken when no UA port has
    ''' been entered. For DA the extra box, which may be empty, is passed to the server lookup.
    ''' </summary>
    Private Sub cmdServer_Click(sender As Object, e As EventArgs) Handles cmdServer.Click
        Cursor = Cursors.WaitCursor
        If cmbSourceType.Text = "OPC DA" Then objOPCDA.PopulateOPCServer(cmbOPCServer, txtUAPort_DAServer.Text)

        If cmbSourceType.Text = "OPC UA" Then
            If txtUAPort_DAServer.Text = String.Empty Then
                MsgBox("PLEASE ENTER COMMUNICATION PORT")
                Cursor = Cursors.Default
                Exit Sub
            End If
            objOPCUA.PopulateOPCServer(cmbOPCServer, txtUAPort_DAServer.Text.ToString) 'optional parameter is for DLL OPCPort

        End If
        If cmbSourceType.Text = "OPC HDA" Then
            objOPCHDA.PopulateOPCServer(cmbOPCServer)
        End If
        Cursor = Cursors.Default
    End Sub
    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' The timer turns itself off, so it fills the type and server from the first Source_Config row
    ''' at most once per enabling. The local MyDataSet shadows the field, so the row kept for Save's
    ''' audit comparison is left untouched.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        Try
            Dim MyDataSet As DataSet = GetSQLLiteDataSet("Select * from Source_Config", strConfigDBName)
            If IsNothing(MyDataSet) = True Then
                MyDataSet.Dispose()
                Exit Sub
            End If
            If MyDataSet.Tables(0).Rows.Count > 0 Then
                cmbSourceType.SelectedItem = MyDataSet.Tables(0).Rows(0).Item("SourceType")
                txtOPCServer.Text = MyDataSet.Tables(0).Rows(0).Item("SourceServer")
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub txtSplitDataLimit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSplitDataLimit.KeyPress, txtSplitDataDelay.KeyPress
        ' The filter lets through Enter (13), Backspace (8), characters that IsNumeric accepts and
        ' "-"; for example, "7" is accepted and "a" is blocked. It covers typed keys only.
        If Asc(e.KeyChar) <> 13 AndAlso Asc(e.KeyChar) <> 8 AndAlso Not IsNumeric(e.KeyChar) AndAlso e.KeyChar <> "-" Then e.Handled = True
    End Sub
End Class
