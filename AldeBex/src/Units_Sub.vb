Imports System.Data.SQLite
Imports AldeBex_Class
Imports AldeBex_Functions
''' <summary>
''' Form for keeping sub-level rows of the Units table (GroupLevel 1), each tied to a parent group
''' row (GroupLevel 0) chosen in cmbUnitGroup, with add, save, delete, find and record navigation
''' driven from a toolbar built at load time.
''' </summary>
Public Class Units_Sub
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Created in Load rather than the designer; its strMode is set to "A" by add and delete and to
    ''' "E" when a record is displayed, and save reads it to decide whether to clear the form
    ''' afterwards.
    ''' </summary>
    Friend frmtoolBar As ucToolBar
    Dim MyDataSet As DataSet
    Dim myDataTable As DataTable
    ''' <summary>
    ''' Shared scratch text for SQL; each handler overwrites it before use, so no handler may rely
    ''' on a value left by another.
    ''' </summary>
    Dim strQuery As String
    ''' <summary>
    ''' Fixed at 1 in Load and written into GroupLevel on both insert and update, which keeps these
    ''' rows apart from the level 0 groups shown in the dropdown and matches the find query's
    ''' US.GroupLevel=1 filter.
    ''' </summary>
    Dim intGroupLevel As Integer
    ''' <summary>
    ''' Holds the form caption so validation messages name the item, e.g. a caption of "Units" gives
    ''' "PLEASE ENTER UNITS CODE".
    ''' </summary>
    Dim strMenuName As String
    Private Sub Units_Sub_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FormSettings(Me)
        frmtoolBar = New ucToolBar()
        frmtoolBar.strAccess = strFormAccess
        Me.Controls.Add(frmtoolBar)
        ' Places the toolbar in the top right corner, 25 pixels in from the right edge of the
        ' form.
        frmtoolBar.Location = New Point(Me.Width - frmtoolBar.Width - 25, Me.Top + 3)
        frmtoolBar.BringToFront()
        lblFormName.Text = Text
        intGroupLevel = 1
        strMenuName = Me.Text
        'add please wait control to disable controls on form when loading data from database
        frmWait = AddPleaseWaitControl(Me)
        'set events for the tool bar on the top right hand side
        AddHandler frmtoolBar.cmdAdd.Click, AddressOf cmdAdd_Click
        AddHandler frmtoolBar.cmdSave.Click, AddressOf cmdSave_Click
        AddHandler frmtoolBar.cmdDelete.Click, AddressOf cmdDelete_Click
        AddHandler frmtoolBar.cmdFind.Click, AddressOf cmdFind_Click
        'these toolbar buttons link to the event Navigation_Click()
        AddHandler frmtoolBar.cmdFirst.Click, AddressOf Navigation_Click
        AddHandler frmtoolBar.cmdPrevious.Click, AddressOf Navigation_Click
        AddHandler frmtoolBar.cmdNext.Click, AddressOf Navigation_Click
        AddHandler frmtoolBar.cmdLast.Click, AddressOf Navigation_Click
        ' Only level 0 rows are offered as parents; the first row of ApplicationSetup_DT picks the
        ' order, "A" sorting by name and any other value by serial number.
        strQuery = "SELECT UnitId,UnitName FROM Units WHERE GroupLevel=0"
        If ApplicationSetup_DT.Rows(0).Item("SortRecordBy") = "A" Then
            strQuery = strQuery & " ORDER BY UnitName"
        Else
            strQuery = strQuery & " ORDER BY UnitSrno"
        End If
        PopulateDropDown(strQuery, cmbUnitGroup, strConfigDBName, "Unit Name")
        ' Save rejects index 0, so the form opens with no group counted as chosen until the user
        ' picks one.
        cmbUnitGroup.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Starts a new entry; save inserts only while txtRecordId is empty and updates otherwise.
    ''' </summary>
    Private Sub cmdAdd_Click(sender As Object, e As EventArgs)
        ClearControls(Me)
        cmbUnitGroup.SelectedIndex = 0
        frmtoolBar.strMode = "A"
        frmtoolBar.SaveValidate()
        txtSrNo.Focus()
    End Sub

    ''' <summary>
    ''' Lets through only backspace (ASCII 8) and the digits 0 to 9 (ASCII 48 to 57); for example
    ''' 'a' (97) is marked handled and never reaches the box.
    ''' </summary>
    Private Sub txtSrNo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSrNo.KeyPress
        If _
       Not (Asc(e.KeyChar) = 8) Then
            If _
                Asc(e.KeyChar) < 48 _
                    Or Asc(e.KeyChar) > 57 Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks group, serial, name and code in that order, stopping at the first gap with a message
    ''' and focus on that field, then checks for a duplicate name before choosing insert or update.
    ''' </summary>
    Private Sub cmdSave_Click(sender As Object, e As EventArgs)
        Try
            If Not cmbUnitGroup.SelectedIndex > 0 Then
                MsgBox("PLEASE SELECT " & strMenuName.ToUpper & " FROM LIST", MsgBoxStyle.Information)
                cmbUnitGroup.Focus()
                Exit Sub
            End If
            If txtSrNo.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER " & strMenuName.ToUpper & " SR.NO", MsgBoxStyle.Information)
                txtSrNo.Focus()
                Exit Sub
            End If
            If txtName.Text.Trim = String.Empty Then
                MsgBox("PLEASE " & strMenuName.ToUpper & " NAME", MsgBoxStyle.Information)
                txtName.Focus()
                Exit Sub
            End If
            If txtCode.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER " & strMenuName.ToUpper & " CODE", MsgBoxStyle.Information)
                txtCode.Focus()
                Exit Sub
            End If
            ' A name may repeat across groups but not within one group; when editing, the row's
            ' own id is excluded so saving it again with an unchanged name still passes.
            strQuery = "Select UnitId From Units Where (UnitName = '" & ReplaceStr1(txtName.Text) & "') AND UnitGroupId=" & cmbUnitGroup.SelectedValue
            If txtRecordId.Text <> String.Empty Then
                strQuery = strQuery & " And UnitId <> " & txtRecordId.Text
            End If
            myDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True)
            If myDataTable.Rows.Count > 0 Then
                MsgBox(strMenuName.ToUpper & " CODE ALREADY EXIST", MsgBoxStyle.Information)
                txtName.Focus()
                myDataTable.Dispose()
                Exit Sub
            End If
            myDataTable.Dispose()
            ' An empty record id means the record is new and is inserted; a filled id means the
            ' existing row is updated.
            If txtRecordId.Text = String.Empty Then
                strQuery = "Insert Into Units (UnitSrno,GroupLevel,UnitGroupId,UnitName,UnitCode,UnitDesc,CreatedBy,ModifedBy) " &
                 "Values (" & Val(txtSrNo.Text.Trim) & "," & intGroupLevel & "," & cmbUnitGroup.SelectedValue &
                ",'" & ReplaceStr1(txtName.Text.Trim) & "','" & ReplaceStr1(txtCode.Text.Trim) & "','" & ReplaceStr1(txtUnitDesc.Text.Trim) & "','" & ReplaceStr1(strLoginName) & "','" & ReplaceStr1(strLoginName) & "')"
                ' The return of the insert call is stored as the record id, and only a value above
                ' zero counts as success, so a later save on the same entry updates rather than
                ' inserts unless the form is cleared below.
                txtRecordId.Text = InsertSQLLiteRecordQuery(strQuery, strConfigDBName, True)
                If Val(txtRecordId.Text) > 0 Then
                    UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Units Sub", "", ReplaceStr1(txtName.Text.Trim) & " " & txtName.Text, strRecordInsert)
                    MsgBox("NEW RECORD SAVED SUCESSFULLY", MsgBoxStyle.Information)
                End If
            Else
                'keep the values before the update for the audit trail
                myDataTable = GetSQLiteDataTable("Select S.UnitName,S.UnitSrno,S.UnitCode,S.UnitDesc,U.UnitName as UnitGroupName from Units S left outer join Units U ON U.UnitID=S.UnitGroupId Where S.UnitID=" & Val(txtRecordId.Text), strConfigDBName, True)
                strQuery = "Update Units Set UnitName='" & ReplaceStr1(txtName.Text.Trim) & "',UnitSrno='" & Val(txtSrNo.Text) & "', UnitCode='" & ReplaceStr1(txtCode.Text.Trim) & "'
                ,UnitDesc='" & ReplaceStr1(txtUnitDesc.Text.Trim) & "'
                ,ModifedDate = '" & TranslateDateTime(Now.ToString) & "',ModifedBy = '" & ReplaceStr1(strLoginName) & "',GroupLevel=" & intGroupLevel & ",UnitGroupId=" &
                cmbUnitGroup.SelectedValue & " Where UnitID = " & txtRecordId.Text.Trim
                ' Audit entries are written only when the update reports exactly one row changed;
                ' each field is compared with the snapshot and gets its own entry with old and new
                ' value, e.g. a name changed from X to Y with the code untouched logs one "Unit
                ' Name" entry.
                If UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True) = 1 Then
                    If Not myDataTable Is Nothing AndAlso myDataTable.Rows.Count > 0 Then
                        If ReplaceStr1(txtName.Text.Trim) <> myDataTable.Rows(0).Item("UnitName") Then
                            UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Unit Name", myDataTable.Rows(0).Item("UnitName") & "", ReplaceStr1(txtName.Text.Trim), strRecordUpdate)
                        End If
                        If ReplaceStr1(txtSrNo.Text.Trim) <> myDataTable.Rows(0).Item("UnitSrno") Then
                            UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Sr. No", myDataTable.Rows(0).Item("UnitSrno") & "", ReplaceStr1(txtSrNo.Text.Trim), strRecordUpdate)
                        End If
                        If ReplaceStr1(txtCode.Text.Trim) <> myDataTable.Rows(0).Item("UnitCode") Then
                            UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Code", myDataTable.Rows(0).Item("UnitCode") & "", ReplaceStr1(txtCode.Text.Trim), strRecordUpdate)
                        End If
                        If ReplaceStr1(txtUnitDesc.Text.Trim) <> myDataTable.Rows(0).Item("UnitDesc") Then
                            UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Description", myDataTable.Rows(0).Item("UnitDesc") & "", ReplaceStr1(txtUnitDesc.Text.Trim), strRecordUpdate)
                        End If
                        ' The group is compared by its displayed name, not by id.
                        If cmbUnitGroup.Text.Trim <> myDataTable.Rows(0).Item("UnitGroupName") Then
                            UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Group Name", myDataTable.Rows(0).Item("UnitGroupName") & "", cmbUnitGroup.Text.Trim, strRecordUpdate)
                        End If
                    End If
                    MsgBox("RECORD UPDATED SUCESSFULLY", MsgBoxStyle.Information)
                End If
            End If

            ' In mode "A" the form is emptied after saving so the next entry starts blank; in mode
            ' "E" the saved values stay on screen.
            frmtoolBar.SaveValidate()
            If frmtoolBar.strMode = "A" Then
                ClearControls(Me)
            End If
            txtSrNo.Focus()
        Catch ex As Exception
            ' Any error during validation, lookup or saving ends here with its message shown.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Deletion needs a loaded record and is refused while any Reports row still lists this unit.
    ''' </summary>
    Private Sub cmdDelete_Click(sender As Object, e As EventArgs)
        Try
            If txtRecordId.Text.Trim = String.Empty Then
                MsgBox("SELECT RECORD TO DELETE", MsgBoxStyle.Information)
                Exit Sub
            End If
            ' Reports.UnitId holds a comma-separated list; wrapping both sides in commas matches
            ' whole ids only, so for id 5 the list "15,5" becomes ",15,5," and matches "%,5,%",
            ' while "15,25" does not.
            strQuery = "Select Count(ReportId) as ReportCount From Reports Where ',' || UnitId || ',' like '%," & txtRecordId.Text & ",%'"
            myDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True)
            If Not myDataTable Is Nothing Then
                If myDataTable.Rows.Count > 0 Then
                    If myDataTable.Rows(0).Item("ReportCount") > 0 Then
                        If Not myDataTable Is Nothing Then
                            myDataTable.Dispose()
                        End If
                        MsgBox("RECORD CANNOT BE DELETED AS REFERENCE IN REPORT CONFIGURATION ALREADY EXIST.", MsgBoxStyle.Information)
                        Exit Sub
                    End If
                End If
            End If
            If Not myDataTable Is Nothing Then
                myDataTable.Dispose()
            End If
            ' The user is asked to confirm only after the reference check has passed.
            If MsgBox("ARE YOU SURE YOU WANT TO DELETE RECORD", vbYesNo) = vbNo Then
                Exit Sub
            End If
            strQuery = "Delete from Units where UnitID = " & txtRecordId.Text
            ' Success means exactly one row removed; the form is then cleared and returned to add
            ' mode.
            If UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True) = 1 Then
                UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Unit_Sub", txtName.Text, "", strRecordDelete)
                MsgBox("RECORD TO DELETED SUCESSFULLY", MsgBoxStyle.Information)
                frmtoolBar.SaveValidate()
                ClearControls(Me)
                frmtoolBar.strMode = "A"
                txtSrNo.Focus()
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' After confirmation, sets up Search_Form over level 1 rows joined to their parent, passing
    ''' this form so a chosen row can be shown through DisplayOperation.
    ''' </summary>
    Private Sub cmdFind_Click(sender As Object, e As EventArgs)
        If MsgBox("ARE YOU SURE YOU WANT TO CHANGE TO FIND RECORDS MODE ", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If
        Dim tmpForm As New Search_Form
        ' The captions and filter columns are paired by position, so "Unit" filters on the
        ' parent's name through U.UnitName.
        tmpForm.strFilterParameter = New String() {"Name", "Code", "Unit"}
        tmpForm.strFilterParameterColumn = New String() {"US.UnitName", "UnitCode", "U.UnitName"}
        'got to set width for the ID collumn to zero
        tmpForm.strColWidth = New String() {"0", "125", "150", "100", "150"}
        tmpForm.strSearchQuery = "Select US.UnitID,US.UnitSrno AS SRNo,US.UnitName AS Name,US.UnitCode AS Code, U.UnitName as Unit from Units US " &
                             "Inner Join Units U On U.UnitID=US.UnitGroupId WHERE US.GroupLevel=1"

        tmpForm.strDeleteQuery = "Delete from Units Where UnitID ="
        tmpForm.frmActiveForm = Me
        tmpForm.pnlDate.Visible = False
        tmpForm.cmdDelete.Visible = True
        tmpForm.strSearchOrderBy = "US.UnitName"
        tmpForm.Timer1.Enabled = True
        tmpForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Loads one unit by id into the controls, switches to edit mode and hands the result set and
    ''' index to the toolbar so its navigation buttons can step through the same rows.
    ''' </summary>
    Public Sub DisplayOperation(lngRecordId As Long, myTempDataSet As DataSet, RecordIndex As Long)
        frmtoolBar.strMode = "E"
        txtRecordId.Text = lngRecordId
        strQuery = "Select S.ModifedBy,S.ModifedDate,S.UnitSrno,S.UnitName,S.UnitCode,S.UnitGroupId,S.UnitDesc,
        U.UnitName as UnitGroupName
        from Units S left outer join Units U ON U.UnitGroupId =S.UnitID AND U.GroupLevel=0
        Where S.UnitID=" & txtRecordId.Text & " Order By S.UnitID ASC"
        Dim MyDT As DataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True)
        If Not IsNothing(MyDT) Then
            If MyDT.Rows.Count > 0 Then
                lblLastModification.Text = "Last Modifed By: - " & MyDT.Rows(0).Item("ModifedBy") & " on " & MyDT.Rows(0).Item("ModifedDate")
                ' Concatenating an empty string turns a DBNull field into empty text instead of
                ' raising an error on assignment.
                txtSrNo.Text = MyDT.Rows(0).Item("UnitSrno") & String.Empty
                txtName.Text = MyDT.Rows(0).Item("UnitName") & String.Empty
                txtCode.Text = MyDT.Rows(0).Item("UnitCode") & String.Empty
                ' Selecting by value picks the dropdown entry whose UnitId equals the stored
                ' parent id.
                cmbUnitGroup.SelectedValue = MyDT.Rows(0).Item("UnitGroupId")
                txtUnitDesc.Text = MyDT.Rows(0).Item("UnitDesc") & ""
            End If
        End If

        ' The toolbar keeps the dataset and current index that Navigation_Click reads back.
        frmtoolBar.myDataSet = myTempDataSet
        frmtoolBar.lngRecordIndex = RecordIndex
        frmtoolBar.EditOperation()

    End Sub

    Private Sub Navigation_Click(sender As Object, e As EventArgs)
        ' All four navigation buttons land here; it reads the row at the toolbar's lngRecordIndex
        ' in the first table and takes column 0, which is UnitID in the find query, as the id to
        ' display.
        DisplayOperation(frmtoolBar.myDataSet.Tables(0).Rows(frmtoolBar.lngRecordIndex).Item(0), frmtoolBar.myDataSet, frmtoolBar.lngRecordIndex)
    End Sub
End Class
