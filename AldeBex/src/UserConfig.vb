Imports AldeBex_Class
Imports AldeBex_Functions

''' <summary>
''' Users CRUD with the record toolbar and Search_Form. Passwords are stored as at login
''' (clsCryptography.Encrypt); in edit mode an empty password keeps the stored one.
''' </summary>
Public Class UserConfig
    Friend frmtoolBar As ucToolBar
    ''' <summary>
    ''' Holds the user row loaded by DisplayOperation. The update path in cmdSave_Click reads its
    ''' UserName to decide whether a name change must be written to the audit trail.
    ''' </summary>
    Dim myDataTable As DataTable
    Dim strQuery As String

    ''' <summary>
    ''' Toolbar buttons live on ucToolBar but are wired here with AddHandler, so this form's
    ''' handlers run for them. All four navigation buttons share Navigation_Click.
    ''' </summary>
    Private Sub UserConfig_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FormSettings(Me)
        Me.frmtoolBar = New ucToolBar()
        Me.frmtoolBar.strAccess = strFormAccess
        Me.Controls.Add(Me.frmtoolBar)
        ' Pins the toolbar to the top right. Example: a 1000 px form and a 400 px toolbar give x =
        ' 1000 - 400 - 25 = 575.
        Me.frmtoolBar.Location = New System.Drawing.Point(Me.Width - Me.frmtoolBar.Width - 25, Me.Top + 3)
        Me.frmtoolBar.BringToFront()
        lblFormName.Text = Me.Text
        frmWait = AddPleaseWaitControl(Me)
        PopulateUserGroup(cmbUserGroupId, strConfigDBName)
        chkstatus.Checked = True
        AddHandler Me.frmtoolBar.cmdAdd.Click, AddressOf cmdAdd_Click
        AddHandler Me.frmtoolBar.cmdSave.Click, AddressOf cmdSave_Click
        AddHandler Me.frmtoolBar.cmdDelete.Click, AddressOf cmdDelete_Click
        AddHandler Me.frmtoolBar.cmdFind.Click, AddressOf cmdFind_Click
        AddHandler Me.frmtoolBar.cmdFirst.Click, AddressOf Navigation_Click
        AddHandler Me.frmtoolBar.cmdPrevious.Click, AddressOf Navigation_Click
        AddHandler Me.frmtoolBar.cmdNext.Click, AddressOf Navigation_Click
        AddHandler Me.frmtoolBar.cmdLast.Click, AddressOf Navigation_Click
    End Sub

    Private Sub cmdAdd_Click(sender As Object, e As EventArgs)
        ClearControls(Me)
        chkstatus.Checked = True
        ' The mode is set to "A" before SaveValidate so the toolbar is refreshed for add mode.
        Me.frmtoolBar.strMode = "A"
        Me.frmtoolBar.SaveValidate()
        txtUserName.Focus()
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs)
        ' Checks run in a fixed order. The first failure shows its message, focuses the field and
        ' stops, so nothing is written.
        If txtUserName.Text.Trim = String.Empty Then
            MsgBox("PLEASE ENTER USER NAME", MsgBoxStyle.Information) : txtUserName.Focus() : Exit Sub
        End If
        If txtLoginName.Text.Trim = String.Empty Then
            MsgBox("PLEASE ENTER LOGIN ID", MsgBoxStyle.Information) : txtLoginName.Focus() : Exit Sub
        End If
        ' A password is required only for a new record (no record id). On edit it may be left
        ' blank.
        If txtRecordId.Text = String.Empty AndAlso txtPassword.Text.Trim = String.Empty Then
            MsgBox("PLEASE ENTER LOGIN PASSWORD", MsgBoxStyle.Information) : txtPassword.Focus() : Exit Sub
        End If
        ' Appending "" turns a null SelectedValue into "", which Val reads as 0, so having no
        ' group chosen fails here.
        If Val(cmbUserGroupId.SelectedValue & "") <= 0 Then
            MsgBox("PLEASE SELECT USER GROUP", MsgBoxStyle.Information) : cmbUserGroupId.Focus() : Exit Sub
        End If
        ' Val reads only leading digits, so "abc" gives 0 and fails, while "12x" gives 12 and
        ' passes.
        If Val(txtPwdFrequency.Text) < 1 Or Val(txtPwdFrequency.Text) > 99 Then
            MsgBox("PLEASE ENTER PASSWORD CHANGE FREQUENCY FROM 1 TO 99 MONTHS", MsgBoxStyle.Information) : txtPwdFrequency.Focus() : Exit Sub
        End If
        If txtEmailAddress.Text.Trim <> String.Empty AndAlso IsValidEmailFormat(txtEmailAddress.Text.Trim) = False Then
            MsgBox("PLEASE ENTER VALID EMAIL", MsgBoxStyle.Information) : txtEmailAddress.Focus() : Exit Sub
        End If
        ' Excludes the record being edited by its own id. For a new record Val("") gives 0. A
        ' Nothing result ends the save with no message.
        Dim tmpRecordTable As DataTable = GetSQLiteDataTable("Select UserId From Users Where LoginName=@p0 And UserId<>@p1", strConfigDBName, True, Nothing, Params(ReplaceStr(txtLoginName.Text), Val(txtRecordId.Text)))
        If tmpRecordTable Is Nothing Then Exit Sub
        If tmpRecordTable.Rows.Count > 0 Then
            MsgBox("LOGIN ID ALREADY EXIST", MsgBoxStyle.Information) : txtLoginName.Focus() : Exit Sub
        End If

        ' The order matches @p0 to @p10. The insert takes the first ten, dropping the record id;
        ' the update passes all eleven. The password is always encrypted here but is only used
        ' when @p9 appears in the query.
        Dim objValues() As Object = {txtUserName.Text.Trim, ReplaceStr(txtLoginName.Text), Val(cmbUserGroupId.SelectedValue), IIf(chkstatus.Checked, enmUserStatus.Active, enmUserStatus.Inactive), txtEmailAddress.Text.Trim, IIf(chkBlockStatus.Checked, 1, 0), Val(txtPwdFrequency.Text), strLoginName, TranslateDateTime(Now), clsCryptography.Encrypt(txtPassword.Text).ToString, Val(txtRecordId.Text)}
        If txtRecordId.Text = String.Empty Then
            Dim lngUserId As Long
            ' A return of 1 counts as success. The new id comes back in lngUserId and is shown in
            ' txtRecordId.
            If ExecuteSQLiteQuery("Insert Into Users (UserName,LoginName,UserGroupId,UserStatus,EmailAddress,BlockStatus,PasswordChangeFrequency,ModifedBy,ModifedDate,UserPassword) Values (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9)", Params(objValues.Take(10).ToArray), lngUserId) = 1 Then
                txtRecordId.Text = lngUserId
                UpdateUserAuditTrail(intUserId, strLoginName, strUserName, lblFormName.Text, "", txtUserName.Text.Trim & " New Record Added Successfully", AldeBex_Class.modDeclaration.strRecordInsert)
                MsgBox("NEW RECORD SAVED SUCESSFULLY", MsgBoxStyle.Information)
            End If
        Else
            strQuery = "Update Users Set UserName=@p0,LoginName=@p1,UserGroupId=@p2,UserStatus=@p3,EmailAddress=@p4,BlockStatus=@p5,PasswordChangeFrequency=@p6,ModifedBy=@p7,ModifedDate=@p8"
            If txtPassword.Text.Trim <> String.Empty Then strQuery &= ",UserPassword=@p9"
            If ExecuteSQLiteQuery(strQuery & " Where UserId=@p10", Params(objValues), 0) = 1 Then
                ' Only a changed name and a typed password are audited. The password entry records
                ' masked old and new values.
                If txtUserName.Text.Trim <> myDataTable.Rows(0).Item("UserName") & "" Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, lblFormName.Text & " Name", myDataTable.Rows(0).Item("UserName") & "", txtUserName.Text.Trim, AldeBex_Class.modDeclaration.strRecordUpdate)
                If txtPassword.Text.Trim <> String.Empty Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, lblFormName.Text & " Password", "********", "********", AldeBex_Class.modDeclaration.strRecordUpdate)
                MsgBox("RECORD UPDATED SUCESSFULLY", MsgBoxStyle.Information)
            End If
        End If
        ' If the toolbar is still in add mode after SaveValidate, the form is cleared for the next
        ' entry. The password box is emptied in every case.
        Me.frmtoolBar.SaveValidate()
        If Me.frmtoolBar.strMode = "A" Then
            ClearControls(Me)
            chkstatus.Checked = True
        End If
        txtPassword.Text = String.Empty
    End Sub
    Private Sub cmdDelete_Click(sender As Object, e As EventArgs)
        ' Deletion needs a loaded record and a Yes answer. On success the form returns to add mode
        ' with status reset to active.
        If txtRecordId.Text.Trim = String.Empty Then
            MsgBox("SELECT RECORD TO DELETE", MsgBoxStyle.Information)
            Exit Sub
        End If
        If MsgBox("ARE YOU SURE YOU WANT TO DELETE RECORD", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        If ExecuteSQLiteQuery("Delete From Users Where UserId=@p0", Params(Val(txtRecordId.Text))) = 1 Then
            UpdateUserAuditTrail(intUserId, strLoginName, strUserName, lblFormName.Text, txtUserName.Text, "", AldeBex_Class.modDeclaration.strRecordDelete)
            MsgBox("RECORD TO DELETED SUCESSFULLY", MsgBoxStyle.Information)
            Me.frmtoolBar.strMode = "A"
            Me.frmtoolBar.SaveValidate()
            ClearControls(Me)
            chkstatus.Checked = True
        End If
    End Sub

    Private Sub cmdFind_Click(sender As Object, e As EventArgs)
        If MsgBox("ARE YOU SURE YOU WANT TO CHANGE TO FIND RECORDS MODE ", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        Dim FindDialogBox As New Search_Form()
        ' The filter labels map one to one onto the filter columns. The width list has one entry
        ' per selected column, and width 0 hides the UserId column.
        FindDialogBox.strFilterParameter = {"Name", "Login ID"}
        FindDialogBox.strFilterParameterColumn = {"UserName", "LoginName"}
        FindDialogBox.strColWidth = {"0", "250", "150", "150"}
        FindDialogBox.strSearchQuery = "Select U.UserId,U.UserName AS Name,U.LoginName AS [Login ID],G.GroupName AS [User Group] From Users U Left Outer Join Users_Group G On G.UserGroupId=U.UserGroupId"
        ' The same table is queried here as in cmdDelete_Click, so deletes from the search dialog
        ' remove Users rows too.
        FindDialogBox.strDeleteQuery = "Delete from Users Where UserId ="
        FindDialogBox.frmActiveForm = Me
        FindDialogBox.pnlDate.Visible = False
        FindDialogBox.cmdDelete.Visible = True
        FindDialogBox.strSearchOrderBy = "UserId"
        FindDialogBox.Timer1.Enabled = True
        FindDialogBox.ShowDialog()
    End Sub

    Sub DisplayOperation(ByVal lngRecordId As Long, myTempDataSet As DataSet, RecordIndex As Long)
        ' Switches to edit mode and reloads the full row by id, so the controls show stored values
        ' rather than the dataset's summary columns.
        Me.frmtoolBar.strMode = "E"
        Me.txtRecordId.Text = lngRecordId
        myDataTable = GetSQLiteDataTable("Select * From Users Where UserId=@p0", strConfigDBName, True, Nothing, Params(lngRecordId))
        If myDataTable IsNot Nothing AndAlso myDataTable.Rows.Count > 0 Then
            With myDataTable.Rows(0)
                ' Concatenating DBNull values here would throw, unlike the fields below that
                ' append "" first.
                lblLastModification.Text = "Last Modifed By: - " & .Item("ModifedBy") & " on " & .Item("ModifedDate")
                txtUserName.Text = .Item("UserName") & ""
                txtLoginName.Text = .Item("LoginName") & ""
                ' The password box is left blank, so saving without retyping keeps the stored
                ' password.
                txtPassword.Text = String.Empty
                txtEmailAddress.Text = .Item("EmailAddress") & ""
                cmbUserGroupId.SelectedValue = .Item("UserGroupId")
                ' The status box is ticked only when the stored value equals the Active enum
                ' value. BlockStatus counts as blocked only when it is 1.
                chkstatus.Checked = (Val(.Item("UserStatus") & "") = enmUserStatus.Active)
                chkBlockStatus.Checked = (Val(.Item("BlockStatus") & "") = 1)
                txtPwdFrequency.Text = .Item("PasswordChangeFrequency") & ""
            End With
        End If
        ' The toolbar keeps the dataset and current index so its navigation buttons can move
        ' through the search results.
        Me.frmtoolBar.myDataSet = myTempDataSet
        Me.frmtoolBar.lngRecordIndex = RecordIndex
        Me.frmtoolBar.EditOperation()
    End Sub

    Private Sub Navigation_Click(sender As Object, e As EventArgs)
        ' Column 0 of the row at the toolbar's current index is taken as the record id. The index
        ' is read as it stands when this handler runs.
        DisplayOperation(Me.frmtoolBar.myDataSet.Tables(0).Rows(Me.frmtoolBar.lngRecordIndex).Item(0), Me.frmtoolBar.myDataSet, Me.frmtoolBar.lngRecordIndex)
    End Sub
End Class
