' A Windows form for keeping the equipment / reactor records of the Units table in the SQLite
' configuration database. At load it builds a toolbar control and wires the toolbar's add, save,
' delete, find and navigation buttons to the handlers here. DisplayOperation loads one record by
' id into the text boxes and caches that row in myDataTable. It also hands the toolbar a dataset
' and a row index, which Navigation_Click later reads back. Save inserts when txtRecordId is empty
' and otherwise updates, checking the new values against the cached row to write audit entries, so
' an update needs DisplayOperation to have run first. The toolbar's strMode holds the state: "A"
' for adding and "E" for editing.
Imports AldeBex_Class
Imports AldeBex_Functions
Public Class Units
    ''' <summary>
    ''' Toolbar built in Units_Load; besides its buttons it carries the mode, the dataset and the
    ''' record index shared with DisplayOperation and Navigation_Click.
    ''' </summary>
    Friend frmtoolBar As ucToolBar
    Dim MyDataSet As DataSet
    ''' <summary>
    ''' Row of the record last shown by DisplayOperation; the update branch of cmdSave_Click
    ''' compares the edited values against Rows(0) to decide which audit entries to write.
    ''' </summary>
    Dim myDataTable As DataTable
    Dim strQuery As String

    '   Loads the form
    Private Sub Units_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '   Load form setting
        FormSettings(Me)

        Me.frmtoolBar = New ucToolBar()
        ' Access rights are given to the toolbar before it is added to the form.
        Me.frmtoolBar.strAccess = strFormAccess
        Me.Controls.Add(Me.frmtoolBar)
        ' Places the toolbar at the top right, 25 pixels in from the edge: a form 800 wide with a
        ' toolbar 300 wide gives x = 800 - 300 - 25 = 475.
        Me.frmtoolBar.Location = New System.Drawing.Point(Me.Width - Me.frmtoolBar.Width - 25, Me.Top + 3)
        Me.frmtoolBar.BringToFront()
        lblFormName.Text = Me.Text
        frmWait = AddPleaseWaitControl(Me)
        AddHandler Me.frmtoolBar.cmdAdd.Click, AddressOf cmdAdd_Click
        AddHandler Me.frmtoolBar.cmdSave.Click, AddressOf cmdSave_Click
        AddHandler Me.frmtoolBar.cmdDelete.Click, AddressOf cmdDelete_Click
        AddHandler Me.frmtoolBar.cmdFind.Click, AddressOf cmdFind_Click
        ' All four navigation buttons share one handler that ignores the sender and simply shows
        ' the row at the toolbar's lngRecordIndex.
        AddHandler Me.frmtoolBar.cmdFirst.Click, AddressOf Navigation_Click
        AddHandler Me.frmtoolBar.cmdPrevious.Click, AddressOf Navigation_Click
        AddHandler Me.frmtoolBar.cmdNext.Click, AddressOf Navigation_Click
        AddHandler Me.frmtoolBar.cmdLast.Click, AddressOf Navigation_Click
    End Sub

    Private Sub cmdAdd_Click(sender As Object, e As EventArgs)
        ClearControls(Me)
        ' The mode is switched to "A" before SaveValidate is called.
        Me.frmtoolBar.strMode = "A"
        Me.frmtoolBar.SaveValidate()
        Me.txtSrNo.Focus()
    End Sub

    Private Sub txtSrNo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSrNo.KeyPress
        ' 8 is Backspace and 48 to 57 are the ASCII digits '0' to '9'; any other typed key is
        ' swallowed by setting e.Handled.
        If Asc(e.KeyChar) <> 8 Then
            If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs)
        Try
            ' Required fields are checked in order: serial number, name, then code. The first
            ' empty one gets focus and the save stops. The description is optional.
            If txtSrNo.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER EQUIPMENT / REACTOR SR.NO", MsgBoxStyle.Information)
                txtSrNo.Focus()
                Exit Sub
            End If
            If txtName.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER EQUIPMENT / REACTOR NAME", MsgBoxStyle.Information)
                txtName.Focus()
                Exit Sub
            End If
            If txtCode.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER EQUIPMENT / REACTOR CODE", MsgBoxStyle.Information)
                txtCode.Focus()
                Exit Sub
            End If
            ' Any other row with the same name blocks the save. When editing, the record's own id
            ' is excluded, so it does not clash with itself: editing id 7 named R1 queries
            ' "UnitName = 'R1') And UnitId <> 7".
            strQuery = "Select UnitId From Units Where (UnitName = '" & ReplaceStr1(txtName.Text) & "')"
            If txtRecordId.Text <> String.Empty Then
                strQuery = strQuery & " And UnitId <> " & txtRecordId.Text
            End If
            Dim tmpRecordTable As DataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
            If tmpRecordTable.Rows.Count > 0 Then
                MsgBox("EQUIPMENT / REACTOR NAME OR EQUIPMENT / REACTOR CODE ALREADY EXIST", MsgBoxStyle.Information)
                txtName.Focus()
                tmpRecordTable.Dispose()
                Exit Sub
            End If
            tmpRecordTable.Dispose()

            ' An empty record id means a new record. The value returned by the insert is written
            ' into txtRecordId, and only a Val above zero counts as success for the audit entry
            ' and message.
            If txtRecordId.Text = String.Empty Then
                ' The serial number goes in as a number through Val, so "12" is written as 12.
                strQuery = "Insert Into Units (UnitSrno,UnitName,UnitCode,UnitDesc,CreatedBy,ModifedBy) Values (" & Val(txtSrNo.Text.Trim) & ",'" & ReplaceStr1(txtName.Text.Trim) & "','" & ReplaceStr1(txtCode.Text.Trim) & "','" & ReplaceStr1(txtUnitDesc.Text.Trim) & "','" & ReplaceStr1(strLoginName) & "','" & ReplaceStr1(strLoginName) & "')"
                txtRecordId.Text = InsertSQLLiteRecordQuery(strQuery, strConfigDBName, True)
                If Val(txtRecordId.Text) > 0 Then
                    UpdateUserAuditTrail(intUserId, strLoginName, strUserName, lblFormName.Text, "", ReplaceStr1(txtName.Text.Trim) & " New Record Added Successfully", AldeBex_Class.modDeclaration.strRecordUpdate)
                    MsgBox("NEW RECORD SAVED SUCESSFULLY", MsgBoxStyle.Information)
                End If
            Else
                strQuery = "Update Units Set UnitName='" & ReplaceStr1(txtName.Text) & "',UnitSrno='" & ReplaceStr1(txtSrNo.Text) & "', UnitCode='" & ReplaceStr1(txtCode.Text.Trim) & "',UnitDesc='" & ReplaceStr1(txtUnitDesc.Text.Trim) & "',ModifedDate = '" & TranslateDateTime(Now.ToString) & "',ModifedBy = '" & ReplaceStr1(strLoginName) & "' Where UnitID = " & txtRecordId.Text.Trim
                ' Audit entries and the success message follow only when the update call returns
                ' 1.
                If UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True) = 1 Then
                    ' Each field is checked against the row cached by DisplayOperation, giving one
                    ' audit entry per changed field with its old and new values. Appending ""
                    ' turns a DBNull old value into an empty string.
                    If ReplaceStr1(txtName.Text.Trim) <> myDataTable.Rows(0).Item("UnitName") Then
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, lblFormName.Text & " Name", myDataTable.Rows(0).Item("UnitName") & "", ReplaceStr1(txtName.Text.Trim), AldeBex_Class.modDeclaration.strRecordUpdate)
                    End If
                    If ReplaceStr1(txtSrNo.Text.Trim) <> myDataTable.Rows(0).Item("UnitSrno") Then
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, lblFormName.Text & " Sr. No", myDataTable.Rows(0).Item("UnitSrno") & "", ReplaceStr1(txtSrNo.Text.Trim), AldeBex_Class.modDeclaration.strRecordUpdate)
                    End If
                    If ReplaceStr1(txtCode.Text.Trim) <> myDataTable.Rows(0).Item("UnitCode") Then
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, lblFormName.Text & " Code", myDataTable.Rows(0).Item("UnitCode") & "", ReplaceStr1(txtCode.Text.Trim), AldeBex_Class.modDeclaration.strRecordUpdate)
                    End If
                    If ReplaceStr1(txtUnitDesc.Text.Trim) <> myDataTable.Rows(0).Item("UnitDesc") Then
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, lblFormName.Text & " Description", myDataTable.Rows(0).Item("UnitDesc") & "", ReplaceStr1(txtUnitDesc.Text.Trim), AldeBex_Class.modDeclaration.strRecordUpdate)
                    End If
                    MsgBox("RECORD UPDATED SUCESSFULLY", MsgBoxStyle.Information)
                End If
            End If

            ' If the toolbar is still in mode "A" after SaveValidate, the form is cleared for the
            ' next entry; otherwise the saved record stays on screen.
            Me.frmtoolBar.SaveValidate()
            If Me.frmtoolBar.strMode = "A" Then
                ClearControls(Me)
            End If
            txtSrNo.Focus()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub cmdDelete_Click(sender As Object, e As EventArgs)
        Try
            If txtRecordId.Text.Trim = String.Empty Then
                MsgBox("SELECT RECORD TO DELETE", MsgBoxStyle.Information)
                Exit Sub
            End If

            ' Reports.UnitId holds a comma-separated id list. Wrapping both sides in commas
            ' matches whole ids only: for id 5, ",15,5,25," matches '%,5,%' but ",15,25," does
            ' not.
            strQuery = "Select Count(ReportId) as ReportCount From Reports Where ',' || UnitId || ',' like '%," & txtRecordId.Text & ",%'"
            Dim DeleteDataTable As DataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
            If Not DeleteDataTable Is Nothing Then
                If DeleteDataTable.Rows.Count > 0 Then
                    ' Any report that refers to the unit blocks the delete, and this check comes
                    ' before the user is asked to confirm.
                    If DeleteDataTable.Rows(0).Item("ReportCount") > 0 Then
                        If Not DeleteDataTable Is Nothing Then DeleteDataTable.Dispose()
                        MsgBox("RECORD CANNOT BE DELETED AS REFERENCE IN REPORT CONFIGURATION ALREADY EXIST.", MsgBoxStyle.Information)
                        Exit Sub
                    End If
                End If
            End If
            If Not DeleteDataTable Is Nothing Then DeleteDataTable.Dispose()

            If MsgBox("ARE YOU SURE YOU WANT TO DELETE RECORD", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
            strQuery = "Delete from Units where UnitID = " & txtRecordId.Text
            If UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True) = 1 Then
                ' The audit entry takes the name from the text box, which is read before
                ' ClearControls runs.
                UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Unit", txtName.Text, "", AldeBex_Class.modDeclaration.strRecordDelete)
                MsgBox("RECORD TO DELETED SUCESSFULLY", MsgBoxStyle.Information)
                Me.frmtoolBar.SaveValidate()
                ClearControls(Me)
                ' After a delete the form returns to add mode.
                Me.frmtoolBar.strMode = "A"
                txtSrNo.Focus()
            End If
        Catch ex As Exception

        End Try
    End Sub

    '   #########################################           FIND SUB            ############################################################################ 
    Private Sub cmdFind_Click(sender As Object, e As EventArgs)
        If MsgBox("ARE YOU SURE YOU WANT TO CHANGE TO FIND RECORDS MODE ", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        Dim FindDialogBox As New Search_Form()
        ' Filter labels pair with columns by position: "Name" with UnitName and "Code" with
        ' UnitCode.
        FindDialogBox.strFilterParameter = {"Name", "Code"}
        FindDialogBox.strFilterParameterColumn = {"UnitName", "UnitCode"}
        ' There is one width for each selected column; UnitID gets width 0.
        FindDialogBox.strColWidth = {"0", "125", "150", "150"}
        ' Only rows with GroupLevel 0 are offered in the search.
        FindDialogBox.strSearchQuery = "Select UnitID,UnitSrno AS SRNo,UnitName AS Name,UnitCode AS Code from Units WHERE GroupLevel=0"
        FindDialogBox.strDeleteQuery = "Delete from Units Where UnitID ="
        FindDialogBox.frmActiveForm = Me
        FindDialogBox.pnlDate.Visible = False
        FindDialogBox.cmdDelete.Visible = True
        FindDialogBox.strSearchOrderBy = "UnitID"
        FindDialogBox.Timer1.Enabled = True
        FindDialogBox.ShowDialog()
    End Sub

    '   #########################################           DISPLAY SUB         ############################################################################ 
    '   Displays the requested record on the form
    Sub DisplayOperation(ByVal lngRecordId As Long, myTempDataSet As DataSet, RecordIndex As Long)

        ' Showing a record sets edit mode and fills txtRecordId, and the filled id is what sends a
        ' later save down the update path.
        Me.frmtoolBar.strMode = "E"
        Me.txtRecordId.Text = lngRecordId

        '   Select the correct record
        myDataTable = GetSQLiteDataTable("Select * from Units Where UnitID=" & Me.txtRecordId.Text & " Order By UnitID ASC", strConfigDBName, True, Nothing)

        '   Display the record ID
        If Not IsNothing(myDataTable) Then
            If myDataTable.Rows.Count > 0 Then
                lblLastModification.Text = "Last Modifed By: - " & myDataTable.Rows(0).Item("ModifedBy") & " on " & myDataTable.Rows(0).Item("ModifedDate")
                ' Appending String.Empty turns a DBNull column into an empty string.
                txtSrNo.Text = myDataTable.Rows(0).Item("UnitSrno") & String.Empty
                txtName.Text = myDataTable.Rows(0).Item("UnitName") & String.Empty
                txtCode.Text = myDataTable.Rows(0).Item("UnitCode") & String.Empty
                txtUnitDesc.Text = myDataTable.Rows(0).Item("UnitDesc") & ""
            End If
        End If

        ' The dataset and index are stored on the toolbar so that Navigation_Click can read them
        ' back.
        Me.frmtoolBar.myDataSet = myTempDataSet
        Me.frmtoolBar.lngRecordIndex = RecordIndex

        Me.frmtoolBar.EditOperation()
    End Sub

    '   #########################################           NAVIGATION BUTTONS CODE         ############################################################################ 
    Private Sub Navigation_Click(sender As Object, e As EventArgs)
        ' The first column of the row at lngRecordIndex is used as the record id, and the same
        ' dataset and index are passed on again.
        DisplayOperation(Me.frmtoolBar.myDataSet.Tables(0).Rows(Me.frmtoolBar.lngRecordIndex).Item(0), Me.frmtoolBar.myDataSet, Me.frmtoolBar.lngRecordIndex)
    End Sub

End Class
