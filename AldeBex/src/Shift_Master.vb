Imports AldeBex_Class
Imports AldeBex_Functions

''' <summary>
''' Shifts CRUD with the record toolbar and Search_Form. FromTime and ToTime are kept as "HH:mm",
''' the text the shift reports append to a date.
''' </summary>
Public Class Shift_Master
    Friend frmtoolBar As ucToolBar
    ''' <summary>
    ''' Holds the record last loaded by DisplayOperation. cmdSave_Click's update path compares the
    ''' new name with its ShiftName to decide whether to write a name-change audit entry.
    ''' </summary>
    Dim myDataTable As DataTable

    Private Sub Shift_Master_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FormSettings(Me)
        Me.frmtoolBar = New ucToolBar()
        Me.frmtoolBar.strAccess = strFormAccess
        Me.Controls.Add(Me.frmtoolBar)
        ' The toolbar is pinned near the top-right corner, 25 px in from the form's right edge.
        Me.frmtoolBar.Location = New System.Drawing.Point(Me.Width - Me.frmtoolBar.Width - 25, Me.Top + 3)
        Me.frmtoolBar.BringToFront()
        lblFormName.Text = Me.Text
        frmWait = AddPleaseWaitControl(Me)
        AddHandler Me.frmtoolBar.cmdAdd.Click, AddressOf cmdAdd_Click
        AddHandler Me.frmtoolBar.cmdSave.Click, AddressOf cmdSave_Click
        AddHandler Me.frmtoolBar.cmdDelete.Click, AddressOf cmdDelete_Click
        AddHandler Me.frmtoolBar.cmdFind.Click, AddressOf cmdFind_Click
        ' All four navigation buttons share one handler. It reads whatever lngRecordIndex the
        ' toolbar holds when the click reaches it.
        AddHandler Me.frmtoolBar.cmdFirst.Click, AddressOf Navigation_Click
        AddHandler Me.frmtoolBar.cmdPrevious.Click, AddressOf Navigation_Click
        AddHandler Me.frmtoolBar.cmdNext.Click, AddressOf Navigation_Click
        AddHandler Me.frmtoolBar.cmdLast.Click, AddressOf Navigation_Click
    End Sub

    Private Sub cmdAdd_Click(sender As Object, e As EventArgs)
        ClearControls(Me)
        Me.frmtoolBar.strMode = "A"
        Me.frmtoolBar.SaveValidate()
        txtShiftName.Focus()
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs)
        If txtShiftName.Text.Trim = String.Empty Then
            MsgBox("PLEASE ENTER SHIFT NAME", MsgBoxStyle.Information)
            txtShiftName.Focus()
            Exit Sub
        End If
        ' The current id is excluded, so renaming a shift to its own name passes. For a new record
        ' the id box is empty, Val gives 0, and any existing shift with that name counts as a
        ' duplicate. A Nothing result ends the save with no message.
        Dim tmpRecordTable As DataTable = GetSQLiteDataTable("Select ShiftId From Shifts Where ShiftName=@p0 And ShiftId<>@p1", strConfigDBName, True, Nothing, Params(txtShiftName.Text.Trim, Val(txtRecordId.Text)))
        If tmpRecordTable Is Nothing Then Exit Sub
        If tmpRecordTable.Rows.Count > 0 Then
            MsgBox("SHIFT NAME ALREADY EXIST", MsgBoxStyle.Information)
            txtShiftName.Focus()
            Exit Sub
        End If
        ' One parameter list serves both statements. The insert uses @p0 to @p4, with @p3 filling
        ' both CreatedBy and ModifedBy, and the update adds @p5 as the id. Times are saved as
        ' 24-hour "HH:mm", so 6:30 PM becomes "18:30".
        Dim objParameters = Params(txtShiftName.Text.Trim, dtpFromTime.Value.ToString("HH:mm"), dtpToTime.Value.ToString("HH:mm"), strLoginName, TranslateDateTime(Now), Val(txtRecordId.Text))
        If txtRecordId.Text = String.Empty Then
            Dim lngShiftId As Long
            ' lngShiftId receives the new id, which goes into txtRecordId so that a later save
            ' takes the update path. Nothing is reported unless exactly one row was inserted.
            If ExecuteSQLiteQuery("Insert Into Shifts (ShiftName,FromTime,ToTime,CreatedBy,ModifedBy,ModifedDate) Values (@p0,@p1,@p2,@p3,@p3,@p4)", objParameters, lngShiftId) = 1 Then
                txtRecordId.Text = lngShiftId
                UpdateUserAuditTrail(intUserId, strLoginName, strUserName, lblFormName.Text, "", txtShiftName.Text.Trim & " New Record Added Successfully", AldeBex_Class.modDeclaration.strRecordInsert)
                MsgBox("NEW RECORD SAVED SUCESSFULLY", MsgBoxStyle.Information)
            End If
        Else
            If ExecuteSQLiteQuery("Update Shifts Set ShiftName=@p0,FromTime=@p1,ToTime=@p2,ModifedBy=@p3,ModifedDate=@p4 Where ShiftId=@p5", objParameters) = 1 Then
                ' The audit entry is written only when the name differs from the one loaded, and
                ' it records the old and new names.
                If txtShiftName.Text.Trim <> myDataTable.Rows(0).Item("ShiftName") & "" Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, lblFormName.Text & " Name", myDataTable.Rows(0).Item("ShiftName") & "", txtShiftName.Text.Trim, AldeBex_Class.modDeclaration.strRecordUpdate)
                MsgBox("RECORD UPDATED SUCESSFULLY", MsgBoxStyle.Information)
            End If
        End If
        Me.frmtoolBar.SaveValidate()
        ' In add mode the form is cleared for the next entry.
        If Me.frmtoolBar.strMode = "A" Then ClearControls(Me)
    End Sub

    Private Sub cmdDelete_Click(sender As Object, e As EventArgs)
        If txtRecordId.Text.Trim = String.Empty Then
            MsgBox("SELECT RECORD TO DELETE", MsgBoxStyle.Information)
            Exit Sub
        End If
        If MsgBox("ARE YOU SURE YOU WANT TO DELETE RECORD", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        ' Only a result of exactly one deleted row is treated as success. Any other count leaves
        ' the form and the mode as they are.
        If ExecuteSQLiteQuery("Delete From Shifts Where ShiftId=@p0", Params(Val(txtRecordId.Text))) = 1 Then
            UpdateUserAuditTrail(intUserId, strLoginName, strUserName, lblFormName.Text, txtShiftName.Text, "", AldeBex_Class.modDeclaration.strRecordDelete)
            MsgBox("RECORD TO DELETED SUCESSFULLY", MsgBoxStyle.Information)
            Me.frmtoolBar.strMode = "A"
            Me.frmtoolBar.SaveValidate()
            ClearControls(Me)
        End If
    End Sub

    Private Sub cmdFind_Click(sender As Object, e As EventArgs)
        If MsgBox("ARE YOU SURE YOU WANT TO CHANGE TO FIND RECORDS MODE ", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        Dim FindDialogBox As New Search_Form()
        FindDialogBox.strFilterParameter = {"Name"}
        FindDialogBox.strFilterParameterColumn = {"ShiftName"}
        ' The four widths follow the four columns of the search query. Width 0 keeps ShiftId out
        ' of sight.
        FindDialogBox.strColWidth = {"0", "250", "100", "100"}
        FindDialogBox.strSearchQuery = "Select ShiftId,ShiftName AS Name,FromTime AS [From],ToTime AS [To] From Shifts"
        ' The text ends at the equals sign, so an id must be appended to it to form a complete
        ' statement.
        FindDialogBox.strDeleteQuery = "Delete from Shifts Where ShiftId ="
        FindDialogBox.frmActiveForm = Me
        FindDialogBox.pnlDate.Visible = False
        FindDialogBox.cmdDelete.Visible = True
        FindDialogBox.strSearchOrderBy = "ShiftId"
        FindDialogBox.Timer1.Enabled = True
        FindDialogBox.ShowDialog()
    End Sub

    ''' <summary>
    ''' Loads one shift by id into the form in edit mode. It then gives the toolbar the result set
    ''' and position it was called with, so navigation continues from that record.
    ''' </summary>
    Sub DisplayOperation(ByVal lngRecordId As Long, myTempDataSet As DataSet, RecordIndex As Long)
        Me.frmtoolBar.strMode = "E"
        Me.txtRecordId.Text = lngRecordId
        myDataTable = GetSQLiteDataTable("Select * From Shifts Where ShiftId=@p0", strConfigDBName, True, Nothing, Params(lngRecordId))
        If myDataTable IsNot Nothing AndAlso myDataTable.Rows.Count > 0 Then
            lblLastModification.Text = "Last Modifed By: - " & myDataTable.Rows(0).Item("ModifedBy") & " on " & myDataTable.Rows(0).Item("ModifedDate")
            txtShiftName.Text = myDataTable.Rows(0).Item("ShiftName") & ""
            ' The stored "HH:mm" text is joined to today's date only to make a DateTime for the
            ' picker. "07:00" becomes today at 07:00, and the date part is dropped again on save.
            dtpFromTime.Value = CDate(Today.ToString("yyyy-MM-dd") & " " & myDataTable.Rows(0).Item("FromTime"))
            dtpToTime.Value = CDate(Today.ToString("yyyy-MM-dd") & " " & myDataTable.Rows(0).Item("ToTime"))
        End If
        Me.frmtoolBar.myDataSet = myTempDataSet
        Me.frmtoolBar.lngRecordIndex = RecordIndex
        Me.frmtoolBar.EditOperation()
    End Sub

    Private Sub Navigation_Click(sender As Object, e As EventArgs)
        ' The first column of the toolbar's first table, at its current index, is taken as the
        ' shift id to load.
        DisplayOperation(Me.frmtoolBar.myDataSet.Tables(0).Rows(Me.frmtoolBar.lngRecordIndex).Item(0), Me.frmtoolBar.myDataSet, Me.frmtoolBar.lngRecordIndex)
    End Sub
End Class
