Imports AldeBex_Class

''' <summary>
''' Form for adding, editing, finding and deleting rows of the Products table. The toolbar's mode
''' ("A" or "E") chooses between insert and update. The row loaded into myTempDataTable is the
''' baseline that the audit entries compare against.
''' </summary>
Public Class Products
    ''' <summary>
    ''' Toolbar created in Products_Load. Its strMode, myDataSet and lngRecordIndex carry the
    ''' add/edit state and the navigation position between the handlers here.
    ''' </summary>
    Friend frmtoolBar As ucToolBar
    Private MyDataSet As DataSet
    Private myDataTable As DataTable
    Private strQuery As String
    Private strUnitID As String
    ''' <summary>
    ''' Holds the unit ids split out of a loaded row's UnitIds text. cmdSave_Click declares a local
    ''' String of the same name, which hides this array there.
    ''' </summary>
    Private strTemp() As String

    ''' <summary>
    ''' Row loaded by DisplayOperation. cmdSave_Click reads Rows(0) after an update, so the update
    ''' path expects a record to have been displayed first.
    ''' </summary>
    Private myTempDataTable As DataTable
    ''' <summary>
    ''' The toolbar's left edge sits at form width minus toolbar width minus 25, near the top right.
    ''' First, Previous, Next and Last all share Navigation_Click.
    ''' </summary>
    Private Sub Products_Load(sender As Object, e As EventArgs) Handles Me.Load
        FormSettings(Me)
        frmtoolBar = New ucToolBar
        frmtoolBar.strAccess = strFormAccess
        Me.Controls.Add(frmtoolBar)
        frmtoolBar.Location = New Point(Me.Width - frmtoolBar.Width - 25, Me.Top + 3)
        frmtoolBar.BringToFront()
        Me.lblFormName.Text = Me.Text
        ' Fills chkUnit before any record is shown, because DisplayOperation matches stored unit
        ' ids against these items.
        PopulateUnitListBox(chkUnit)
        pnlUnitId.Visible = True
        frmWait = AddPleaseWaitControl(Me)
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
    ''' Clears the form and puts the toolbar in add mode, so the next save inserts.
    ''' </summary>
    Private Sub cmdAdd_Click(sender As Object, e As EventArgs)
        ClearControls(Me)
        frmtoolBar.strMode = "A"
        frmtoolBar.SaveValidate()
        txtName.Focus()
    End Sub

    ''' <summary>
    ''' Lets Backspace through and marks every other key outside ASCII 48–57 ('0' to '9') as
    ''' handled. For example, 'a' (97) is dropped.
    ''' </summary>
    Private Sub txtSrNo_KeyPress(sender As Object, e As KeyPressEventArgs)
        If Asc(e.KeyChar) = Keys.Back Then
        ElseIf Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Checks run in order: name, then code, then at least one checked unit. The first failure
    ''' shows a message and exits before any database access.
    ''' </summary>
    Private Sub cmdSave_Click(sender As Object, e As EventArgs)
        Try
            If txtName.Text.Trim() = String.Empty Then
                MsgBox("PLEASE ENTER PRODUCT NAME", MsgBoxStyle.Information)
                txtName.Focus()
                Exit Sub
            ElseIf txtCode.Text.Trim() = String.Empty Then
                MsgBox("PLEASE PRODUCT CODE", MsgBoxStyle.Information)
                txtCode.Focus()
                Exit Sub
            ElseIf chkUnit.CheckedItems.Count = 0 Then
                MsgBox("PLEASE SELECT ATLEAST ON UNIT", MsgBoxStyle.Information)
                txtCode.Focus()
                Exit Sub
            End If
            ' Looks for any product with the same name or the same code. When editing, the current
            ' id is excluded, so editing id 7 with its name unchanged finds only row 7 and passes.
            strQuery = "Select ProductId From Products Where (ProductName = '" & ReplaceStr1(txtName.Text) & "' Or ProductCode='" & ReplaceStr1(txtCode.Text) & "')"
            If txtRecordId.Text <> String.Empty Then
                strQuery = strQuery & " And ProductId <> " & txtRecordId.Text
            End If

            myDataTable = GetSQLiteDataTable(strQuery, strConfigDBName)
            If myDataTable.Rows.Count > 0 Then
                MsgBox("PRODUCT / PRODUCT NAME / PRODUCT CODE ALREADY EXIST", MsgBoxStyle.Information)
                txtName.Focus()
                myDataTable.Dispose()
                Exit Sub
            Else
                myDataTable.Dispose()
            End If

            ' Builds the UnitIds text stored on the product from the checked items, using the
            ' "UnitId" column.
            Dim strTemp As String = String.Empty
            strTemp = GetCheckListIds(chkUnit, "UnitId")

            ' An empty record id means a new row. The id returned by the insert is written back
            ' into txtRecordId, and only a value above 0 counts as saved.
            If txtRecordId.Text = String.Empty Then
                strQuery = "Insert Into Products (ProductName,ProductCode,UnitIds) Values ('" & txtName.Text.Trim().Replace("'", "''") & "','" &
                    txtCode.Text.Trim().Replace("'", "''") & "','" & strTemp.ToString.Replace("'", "''") & "')"
                txtRecordId.Text = InsertSQLLiteRecordQuery(strQuery, strConfigDBName)
                If Val(txtRecordId.Text) > 0 Then
                    UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Product Name", "", txtName.Text, strRecordInsert)
                    MsgBox("NEW RECORD SAVED SUCESSFULLY", MsgBoxStyle.Information)
                End If
            Else
                strQuery = "Update Products Set ProductName='" & txtName.Text.Replace("'", "''") & "',ProductCode='" & txtCode.Text.Trim().Replace("'", "''") & "', UnitIds='" & strTemp.ToString.Replace("'", "''") & "' Where ProductId = " & txtRecordId.Text.Trim()
                ' Success means exactly one row updated. Only then are audit entries written.
                If UpdateSQLLiteTabelQuery(strQuery, strConfigDBName) = 1 Then

                    ' Each field is compared with the value loaded in DisplayOperation, and an
                    ' audit entry with old and new value is written only for fields that changed.
                    ' Appending "" turns a null old value into empty text.
                    If txtName.Text.Trim() <> myTempDataTable.Rows(0)("ProductName") Then
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Product Name", myTempDataTable.Rows(0)("ProductName") & "", txtName.Text.Trim(), strRecordUpdate)
                    End If
                    If txtCode.Text.Trim() <> myTempDataTable.Rows(0)("ProductCode") Then
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Product Code", myTempDataTable.Rows(0)("ProductCode") & "", txtCode.Text.Trim(), strRecordUpdate)
                    End If
                    If strTemp.ToString() <> myTempDataTable.Rows(0)("UnitIds") Then
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Unit IDS", myTempDataTable.Rows(0)("UnitIds") & "", strTemp.ToString(), strRecordUpdate)
                    End If

                    MsgBox("RECORD UPDATED SUCESSFULLY", MsgBoxStyle.Information)
                End If
            End If
            ' In add mode the form is cleared for the next entry. In edit mode the saved values
            ' stay on screen.
            frmtoolBar.SaveValidate()
            If frmtoolBar.strMode = "A" Then
                ClearControls(Me)
            End If
            txtName.Focus()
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
            ' Reports.ProductId can hold a comma-separated list. Wrapping both sides in commas
            ' makes LIKE match whole ids only: for id 5, ',15,' does not match '%,5,%' but ',3,5,'
            ' does.
            strQuery = "Select Count(ReportId) as ReportCount From Reports Where ',' || ProductId || ',' like '%," & txtRecordId.Text & ",%'"
            myDataTable = GetSQLiteDataTable(strQuery, strConfigDBName)
                If Not myDataTable Is Nothing AndAlso myDataTable.Rows.Count > 0 Then
                    ' Any report referencing the product blocks deletion. The table is disposed on
                    ' both the blocked and the continuing path.
                    If myDataTable.Rows(0)("ReportCount") > 0 Then
                        If Not myDataTable Is Nothing Then
                            myDataTable.Dispose()
                        End If
                        MsgBox("RECORD CANNOT BE DELETED AS REFERENCE IN REPORT CONFIGURATION ALREADY EXIST.", MsgBoxStyle.Information)
                        Exit Sub
                    End If

                End If
                If Not myDataTable Is Nothing Then
                    myDataTable.Dispose()
                End If

                If MsgBox("ARE YOU SURE YOU WANT TO DELETE RECORD", MsgBoxStyle.YesNo) = vbNo Then
                    Exit Sub
                End If
                strQuery = "Delete from Products where ProductId = " & txtRecordId.Text
            ' Exactly one deleted row counts as success. The audit keeps the old name, then the
            ' form is cleared and returned to add mode.
            If UpdateSQLLiteTabelQuery(strQuery, strConfigDBName) = 1 Then
                UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Products", txtName.Text, "", strRecordDelete)
                MsgBox("RECORD TO DELETED SUCESSFULLY", MsgBoxStyle.Information)
                frmtoolBar.SaveValidate()
                ClearControls(Me)
                frmtoolBar.strMode = "A"
                txtName.Focus()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmdFind_Click(sender As Object, e As EventArgs)
        If MsgBox("ARE YOU SURE YOU WANT TO CHANGE TO FIND RECORDS MODE ", MsgBoxStyle.YesNo) = vbNo Then
            Exit Sub
        End If

        ' Configures a modal search dialog over Products. This form is passed to it as
        ' frmActiveForm.
        Dim objSearchForm As New Search_Form

        ' Filter labels pair by position with the column names: "Name" with ProductName, "Code"
        ' with ProductCode.
        objSearchForm.strFilterParameter = {"Name", "Code"}
        objSearchForm.strFilterParameterColumn = {"ProductName", "ProductCode"}
        ' One width per selected column. The first, ProductId, gets width "0".
        objSearchForm.strColWidth = {"0", "125", "150"}
        objSearchForm.strSearchQuery = "Select ProductId,ProductName AS Name,ProductCode AS Code from Products"
        objSearchForm.strDeleteQuery = "Delete from Products Where ProductId ="

        objSearchForm.frmActiveForm = Me

        objSearchForm.pnlDate.Visible = False
        objSearchForm.cmdDelete.Visible = True
        objSearchForm.strSearchOrderBy = "ProductName"

        objSearchForm.Timer1.Enabled = True
        objSearchForm.ShowDialog()
    End Sub

    Private Sub Navigation_Click(sender As Object, e As EventArgs)
        ' Takes the id from column 0 of the toolbar's dataset at whatever index the toolbar holds
        ' when the click is handled.
        DisplayOperation(frmtoolBar.myDataSet.Tables(0).Rows(frmtoolBar.lngRecordIndex)(0), frmtoolBar.myDataSet, frmtoolBar.lngRecordIndex)
    End Sub

    ''' <summary>
    ''' Shows one product in edit mode. It loads the row by id into myTempDataTable, fills the
    ''' fields and unit checks, then hands the dataset and index back to the toolbar.
    ''' </summary>
    Sub DisplayOperation(lngRecordId As Long, myTempDataSet As DataSet, RecordIndex As Long)

        frmtoolBar.strMode = "E"
        txtRecordId.Text = lngRecordId
        myTempDataTable = GetSQLiteDataTable("Select * from Products Where ProductId=" & txtRecordId.Text & " Order By ProductId ASC", strConfigDBName)
        If Not IsNothing(myTempDataTable) Then
            If myTempDataTable.Rows.Count > 0 Then
                txtName.Text = myTempDataTable.Rows(0)("ProductName") & String.Empty
                txtCode.Text = myTempDataTable.Rows(0)("ProductCode") & String.Empty
                ' Unchecks every unit first so checks from the previously shown product do not
                ' remain.
                For Lop = 0 To chkUnit.Items.Count - 1
                    chkUnit.SetItemChecked(Lop, False)
                Next
                If Not myTempDataTable.Rows(0)("UnitIds").ToString() = "" Then
                    ' A stored value "2,5" checks the items whose ValueMember value is 2 or 5.
                    ' Each item must be a DataRowView, or DirectCast throws.
                    strTemp = myTempDataTable.Rows(0)("UnitIds").ToString().Split(",")
                    For i = 0 To strTemp.Length - 1
                        For Lop = 0 To chkUnit.Items.Count - 1
                            Dim rowView As DataRowView = DirectCast(chkUnit.Items(Lop), DataRowView)
                            Dim row As DataRow = rowView.Row
                            If row(chkUnit.ValueMember) = strTemp(i) Then
                                chkUnit.SetItemChecked(Lop, True)
                            End If
                        Next
                    Next
                End If
            End If
        End If
        ' The toolbar state is updated and EditOperation runs even when no row was found for the
        ' id.
        frmtoolBar.myDataSet = myTempDataSet
        frmtoolBar.lngRecordIndex = RecordIndex
        frmtoolBar.EditOperation()
    End Sub
End Class
