' Maintains Tag_Grouping records, each linking a source from Source_Config and a unit or sub-unit
' from Units to the tag config id string built in a ucTagSelection control. Load builds the
' toolbar, wires its buttons to the handlers here and fills the source and unit combos. Choosing a
' source creates the tag selection control once and reloads its tags, and the unit combos push
' their id into it. Save validates, resolves the unit, rejects a duplicate source and unit pair,
' then inserts or updates depending on whether txtRecordId is empty. Find and toolbar navigation
' load a stored row through DisplayOperation.
Imports AldeBex_Class
Imports Microsoft.Win32.TaskScheduler
Public Class Tag_Grouping
    ''' <summary>
    ''' Shared scratch query text, rebuilt by each handler before use.
    ''' </summary>
    Dim strQuery As String
    ''' <summary>
    ''' Shared across handlers; PopulateSubUnit binds cmbSubUnit to the table held here, so a new
    ''' table must be assigned before Dispose is called on this field.
    ''' </summary>
    Dim myDataTable As DataTable
    Friend frmWait As ucWait
    Friend frmtoolBar As ucToolBar
    ''' <summary>
    ''' Created lazily by the source combo handler; Add, Refresh, Save, validation and both unit
    ''' handlers dereference it.
    ''' </summary>
    Friend frmTagSelection As ucTagSelection
    Dim strTagPath, strTagId, strTagStatus As String
    Dim MySourceDataTable As DataTable
    Private Sub Tag_Config_Manage_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        FormSettings(Me)

        frmWait = AddPleaseWaitControl(Me)
        'ADD TOOL BAR BUTTON  TO FORM CONTROLS AND GET THE INSTANCE OF TOOL BAR CONTROL BUTTON
        frmtoolBar = New ucToolBar
        frmtoolBar.strAccess = strFormAccess
        Me.Controls.Add(frmtoolBar)
        ' Pins the toolbar top right, e.g. a 900 wide form with a 400 wide toolbar gives x = 475.
        frmtoolBar.Location = New Point(Me.Width - frmtoolBar.Width - 25, Me.Top + 3)
        frmtoolBar.BringToFront()

        lblFormName.Text = "TAG GROUPING"
        ' Runs before the unit combo is filled, so selecting a source has already created
        ' frmTagSelection when the unit handlers assign its UnitId.
        PopulateSourceType()
        AddHandler frmtoolBar.cmdAdd.Click, AddressOf cmdAdd_Click
        AddHandler frmtoolBar.cmdSave.Click, AddressOf cmdSave_Click
        AddHandler frmtoolBar.cmdDelete.Click, AddressOf cmdDelete_Click
        AddHandler frmtoolBar.cmdFind.Click, AddressOf cmdFind_Click
        AddHandler frmtoolBar.cmdRefresh.Click, AddressOf cmdRefresh_Click

        AddHandler frmtoolBar.cmdFirst.Click, AddressOf Navigation_Click
        AddHandler frmtoolBar.cmdPrevious.Click, AddressOf Navigation_Click
        AddHandler frmtoolBar.cmdNext.Click, AddressOf Navigation_Click
        AddHandler frmtoolBar.cmdLast.Click, AddressOf Navigation_Click

        ' GroupLevel=0 lists only top-level units; their children are loaded by PopulateSubUnit
        ' through UnitGroupId.
        strQuery = "SELECT UnitId,UnitName FROM Units WHERE GroupLevel=0"

        ' SortRecordBy "A" orders alphabetically, any other value by serial number.
        If ApplicationSetup_DT.Rows(0)("SortRecordBy") = "A" Then
            strQuery += " ORDER BY UnitName"
        Else
            strQuery += " ORDER BY UnitSrno"
        End If
        PopulateDropDown(strQuery, cmbUnit, strConfigDBName, "Unit")
        cmbUnit.SelectedIndex = 0
    End Sub
    Private Sub PopulateSourceType()
        Dim objDictionary As New Dictionary(Of String, String)
        myDataTable = GetSQLiteDataTable("Select SourceId,SourceAlias FROM Source_Config Order By SourceType", strConfigDBName, True, Nothing)
        If myDataTable.Rows.Count > 0 Then
            For i As Integer = 0 To myDataTable.Rows.Count - 1
                ' Keyed by SourceId so the combo's SelectedValue is the id and the alias is what
                ' the user sees.
                objDictionary.Add(myDataTable.Rows(i)("SourceId"), myDataTable.Rows(i)("SourceAlias"))
            Next
        End If
        ' A BindingSource over a dictionary exposes KeyValuePair items, hence the "Key" and
        ' "Value" member names.
        cmbSource.DisplayMember = "Value"
        cmbSource.ValueMember = "Key"
        cmbSource.DataSource = New BindingSource(objDictionary, Nothing)
        ' Selecting the first source raises cmbSource.SelectedIndexChanged, which loads the source
        ' type and the tag list.
        cmbSource.SelectedIndex = 0
        If myDataTable IsNot Nothing Then myDataTable.Dispose()
    End Sub


    Private Sub cmdAdd_Click(sender As Object, e As EventArgs)
        ' Empties the tag list binding and its backing rows so a new grouping starts with no tags
        ' selected.
        ClearControls(Me)

        Dim lstTags As ListBox = Nothing
        lstTags = frmTagSelection.Controls.Find("lstTags", True)(0)
        If lstTags IsNot Nothing Then lstTags.DataSource = Nothing

        frmTagSelection.MyTagDataTable.Rows.Clear()
        ' Mode "A" is checked at the end of cmdSave_Click to reset the form for the next entry.
        frmtoolBar.strMode = "A"
        frmtoolBar.SaveValidate()
        cmbSource.Focus()
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs)
        If CheckValidation() = False Then Exit Sub

        Dim lngUnitId As Long = 0
        ' Index 0 of cmbSubUnit is the "Select Sub Unit" placeholder, so a real sub-unit wins over
        ' its parent, e.g. unit 5 with sub-unit 12 saves 12, with the placeholder it saves 5.
        If cmbSubUnit.SelectedIndex > 0 Then
            lngUnitId = cmbSubUnit.SelectedValue
        Else
            lngUnitId = cmbUnit.SelectedValue
        End If

        If CheckDuplicate(lngUnitId) = True Then Exit Sub
        ' An empty record id means the record is new and is inserted; otherwise the existing
        ' GroupingId is updated.
        If txtRecordId.Text.Trim = String.Empty Then
            strQuery = "Insert Into Tag_Grouping (SourceId,UnitId,TagConfigIds,CreatedBy,ModifiedBy) Values(" & cmbSource.SelectedValue & "," & lngUnitId & ", '" & frmTagSelection.strTagConfigIds.ToString.Replace("'", "''") & "',
                     '" & ReplaceStr1(strLoginName) & "','" & ReplaceStr1(strLoginName) & "')"

            ' The returned value becomes the record id; a value above zero is taken as success.
            txtRecordId.Text = InsertSQLLiteRecordQuery(strQuery, strConfigDBName, True)
            If Val(txtRecordId.Text) > 0 Then
                UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Tag Grouping", "", "NEW RECORD SAVED SUCESSFULLY", String.Empty)
                MsgBox("NEW RECORD ADDED SUCESSFULLY", MsgBoxStyle.Information)
            End If
        Else
            ' The stored row is read before the update so each field can be compared with its new
            ' value for the audit trail.
            myDataTable = GetSQLiteDataTable("Select * from Tag_Grouping Where GroupingId=" & txtRecordId.Text & " ", strConfigDBName, True, Nothing)
            strQuery = "Update Tag_Grouping Set SourceId=" & cmbSource.SelectedValue & ",UnitId=" & lngUnitId & ",TagConfigIds='" & frmTagSelection.strTagConfigIds.ToString.Replace("'", "''") & "'" & " ,ModifiedDate = '" & AldeBex_Functions.modGeneralFunctions.TranslateDateTime(Now.ToString()) & "',ModifiedBy = '" & ReplaceStr1(strLoginName) & "' Where GroupingId = " & txtRecordId.Text & ""
            Dim intRes As Int32 = UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True)
            ' Exactly one affected row counts as success; audit entries are written only for
            ' fields whose values differ.
            If intRes = 1 Then
                If cmbSource.SelectedValue = myDataTable.Rows(0)("SourceId") Then
                Else
                    UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Source", myDataTable.Rows(0)("SourceId") & "", cmbSource.SelectedValue, String.Empty)
                End If

                If lngUnitId = myDataTable.Rows(0)("UnitId") Then
                Else
                    UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Unit", myDataTable.Rows(0)("UnitId") & "", lngUnitId, String.Empty)
                End If

                If frmTagSelection.strTagConfigIds.ToString = myDataTable.Rows(0)("TagConfigIds") Then
                Else
                    UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Tag ConfigIds", myDataTable.Rows(0)("TagConfigIds") & "", frmTagSelection.strTagConfigIds.ToString, String.Empty)
                End If
                MsgBox("RECORD UPDATED SUCESSFULLY", MsgBoxStyle.Information)
            End If
        End If

        frmtoolBar.SaveValidate()
        ' In add mode the id is cleared so the next save inserts again, and resetting the source
        ' reloads its tags.
        If frmtoolBar.strMode = "A" Then
            txtRecordId.Clear()
            cmbSource.SelectedIndex = 0
        End If

    End Sub
    Private Sub cmdDelete_Click(sender As Object, e As EventArgs)
        ' Deletion works only on a record loaded through Find or navigation.
        If txtRecordId.Text.Trim = String.Empty Then
            MsgBox("SELECT RECORD TO DELETE", MsgBoxStyle.Information)
            Exit Sub
        End If
        If MsgBox("ARE YOU SURE YOU WANT TO DELETE RECORD", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

        strQuery = "Delete from Tag_Grouping where GroupingId = " & txtRecordId.Text
        Dim intRes As Int32 = UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True)
        If intRes = 1 Then
            MsgBox("RECORD TO DELETED SUCESSFULLY", MsgBoxStyle.Information)
        End If

        ' Returns to add mode and clears the form after the delete, whether or not a row was
        ' removed.
        frmtoolBar.strMode = "A"
        frmtoolBar.SaveValidate()
        ClearControls(Me)
    End Sub
    Private Sub cmdFind_Click(sender As Object, e As EventArgs)
        If MsgBox("ARE YOU SURE YOU WANT TO CHANGE TO FIND RECORDS MODE ", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        Dim fSearch As New Search_Form

        ' Filter captions map by position to the column aliases in the next array.
        fSearch.strFilterParameter = New String() {"Source Name", "Unit Name"}
        fSearch.strFilterParameterColumn = New String() {"SourceName", "UnitName"}
        ' Three widths for the three query columns; 0 hides GroupingId.
        fSearch.strColWidth = New String() {"0", "200", "200"}
        ' The inner join lists only groupings whose source still exists, while the left join keeps
        ' rows with a missing unit, showing an empty UnitName.
        fSearch.strSearchQuery = "SELECT GroupingId,SC.SourceAlias as SourceName,U.UnitName 
FROM Tag_Grouping TG INNER JOIN Source_Config SC ON SC.SourceId=TG.SourceId LEFT JOIN Units U ON U.UnitId=TG.UnitId"

        fSearch.strSearchOrderBy = "SourceName,UnitName "
        fSearch.strDeleteQuery = "Delete from Tag_Grouping Where GroupingId ="
        fSearch.frmActiveForm = Me
        fSearch.pnlDate.Visible = False
        fSearch.Timer1.Enabled = True
        fSearch.ShowDialog()
    End Sub
    Private Sub cmdRefresh_Click(sender As Object, e As EventArgs)
        ' Same clearing as Add, but the toolbar mode is left unchanged.
        ClearControls(Me)
        Dim lstTags As ListBox = Nothing
        lstTags = frmTagSelection.Controls.Find("lstTags", True)(0)
        If lstTags IsNot Nothing Then lstTags.DataSource = Nothing
        frmTagSelection.MyTagDataTable.Rows.Clear()
        cmbSource.Focus()
    End Sub
    Public Sub DisplayOperation(lngRecordId As Long, myTempDataSet As DataSet, RecordIndex As Long)
        Dim myDataTable As DataTable
        Dim myMainDataTable As New DataTable
        Dim MyTagConfigDataTable As New DataTable
        myMainDataTable.Columns.Add("TagIndex")
        myMainDataTable.Columns.Add("TagName")
        ' Mode "E" makes the next save update this record instead of inserting.
        frmtoolBar.strMode = "E"

        txtRecordId.Text = lngRecordId

        myDataTable = GetSQLiteDataTable("Select TG.*,U.UnitName,U.UnitGroupId from Tag_Grouping TG LEFT JOIN Units U ON U.UnitId=TG.UnitId Where GroupingId=" & txtRecordId.Text & " Order By GroupingId ASC", strConfigDBName, True, Nothing)
        If IsNothing(myDataTable) = False Then
            If myDataTable.Rows.Count > 0 Then

                lblLastModification.Text = "Last Modifed By: - " & myDataTable.Rows(0)("ModifiedBy") & " on " & myDataTable.Rows(0)("ModifiedDate")

                ' The source is set first, so its change handler reloads tags for that source
                ' before DisplayTags receives the saved ids.
                cmbSource.SelectedValue = myDataTable.Rows(0)("SourceId") & ""

                ' Appending "" turns DBNull into an empty string, and AndAlso keeps the numeric
                ' test away from DBNull values.
                If myDataTable.Rows(0)("UnitGroupId") & "" <> "" AndAlso myDataTable.Rows(0)("UnitGroupId") > 0 Then
                    ' A unit with a parent, e.g. UnitId 12 under UnitGroupId 5, sets cmbUnit to 5,
                    ' which fills the sub-units before 12 is selected; a top-level unit selects
                    ' the placeholder value 0.
                    cmbUnit.SelectedValue = CLng(myDataTable.Rows(0)("UnitGroupId"))
                    cmbSubUnit.SelectedValue = CLng(myDataTable.Rows(0)("UnitId"))
                Else
                    cmbUnit.SelectedValue = CLng(myDataTable.Rows(0)("UnitId"))
                    cmbSubUnit.SelectedValue = 0L
                End If

                frmTagSelection.DisplayTags(myDataTable.Rows(0)("TagConfigIds") & "")

            End If
        End If

        ' Hands the result set and current row index to the toolbar so First, Previous, Next and
        ' Last can move through it.
        frmtoolBar.myDataSet = myTempDataSet
        frmtoolBar.lngRecordIndex = RecordIndex
        frmtoolBar.EditOperation()
    End Sub
    Private Sub Navigation_Click(sender As Object, e As EventArgs)
        ' All four navigation buttons share this handler, which uses column 0 of the row at
        ' lngRecordIndex as the GroupingId to load.
        DisplayOperation(frmtoolBar.myDataSet.Tables(0).Rows(frmtoolBar.lngRecordIndex).Item(0), frmtoolBar.myDataSet, frmtoolBar.lngRecordIndex)
    End Sub

    ''' <summary>
    ''' Only the source and a non-empty tag id string are required; the unit is not checked here.
    ''' </summary>
    Private Function CheckValidation() As Boolean
        CheckValidation = False
        'THIS FUNCTION IS USED FOR VALIDATION
        If cmbSource.SelectedIndex = -1 Then
            MsgBox("PLEASE SELECT SOURCE", MsgBoxStyle.Information)
            cmbSource.Focus()
            Exit Function
        End If
        If frmTagSelection.strTagConfigIds = String.Empty Then
            MsgBox("PLEASE SELECT TAG NAME", MsgBoxStyle.Information)
            Dim cmbTag As ComboBox = Nothing
            cmbTag = frmTagSelection.Controls.Find("cmbTag", True)(0)
            If cmbTag IsNot Nothing Then cmbTag.Focus()
            Exit Function
        End If

        CheckValidation = True
    End Function

    Private Sub cmbSourceType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSource.SelectedIndexChanged
        ' A negative index occurs while the binding is being changed; no lookup is done then.
        If cmbSource.SelectedIndex < 0 Then Exit Sub
        strQuery = " Select * FROM Source_Config Where SourceId='" & CStr(cmbSource.SelectedValue & "").Replace("'", "''") & "' ORDER BY SourceAlias"

        MySourceDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
        If IsNothing(MySourceDataTable) = True Then Exit Sub
        If MySourceDataTable.Rows.Count = 0 Then Exit Sub
        txtSourceType.Text = MySourceDataTable.Rows(0)("SourceType")

        If IsNothing(MySourceDataTable) = False Then MySourceDataTable.Dispose()

        ' Searches only direct children by control name; when none is found the control is added
        ' once and the form grows by its height.
        If Me.Controls.Find("ucTagSelection", False).Length = 0 Then
            frmTagSelection = New ucTagSelection
            Me.Controls.Add(frmTagSelection)
            Me.Height += frmTagSelection.Height
            frmTagSelection.Location = New Point(30, 170)
            frmTagSelection.BringToFront()
        End If

        ' Type and source id are set before PopulateTags so the list is built for the current
        ' source.
        frmTagSelection.strType = "G"
        frmTagSelection.SourceId = cmbSource.SelectedValue
        frmTagSelection.PopulateTags()

    End Sub
    ''' <summary>
    ''' Returns True when another grouping already has the same source and unit, e.g. source 3 with
    ''' unit 12 twice.
    ''' </summary>
    Private Function CheckDuplicate(lngUnitId As Long) As Boolean
        CheckDuplicate = False
        strQuery = "Select GroupingId From Tag_Grouping Where SourceID=" & cmbSource.SelectedValue & " AND UnitId=" & lngUnitId
        ' When editing, the current record is excluded so saving it unchanged is not reported as a
        ' duplicate.
        If txtRecordId.Text <> String.Empty Then strQuery += " And GroupingId <> " & txtRecordId.Text
        myDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
        If myDataTable.Rows.Count > 0 Then
            MsgBox("GROUPING ALREADY EXIST!", MsgBoxStyle.Information)
            myDataTable.Dispose()
            Return True
        Else
            myDataTable.Dispose()
        End If
    End Function

    Private Sub cmbUnit_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbUnit.SelectedIndexChanged
        ' Index 0 is skipped as the first entry of the unit list.
        If cmbUnit.SelectedIndex < 1 Then Exit Sub
        PopulateSubUnit()
        ' The tag selection receives the parent unit; choosing a sub-unit later replaces it.
        frmTagSelection.UnitId = cmbUnit.SelectedValue
    End Sub
    Private Sub PopulateSubUnit()
        Try
            If cmbSubUnit.Items.Count > 0 Then cmbSubUnit.DataSource = Nothing
            strQuery = "SELECT UnitId,UnitName,UnitCode,UnitDesc FROM Units WHERE UnitGroupId='" & CStr(cmbUnit.SelectedValue & "").Replace("'", "''") & "'"

            If ApplicationSetup_DT.Rows(0)("SortRecordBy") = "A" Then
                strQuery += " Order By UnitName"
            Else
                strQuery += " Order By UnitSrNo"
            End If

            myDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
            ' Placeholder row with value 0 at index 0, which cmdSave_Click and the sub-unit
            ' handler treat as no sub-unit.
            Dim myNewRow As DataRow = myDataTable.NewRow()
            ' Columns are filled by position, so the query must keep UnitId and UnitName first.
            myNewRow.Item(0) = 0
            myNewRow.Item(1) = "Select Sub Unit"
            myDataTable.Rows.InsertAt(myNewRow, 0)

            cmbSubUnit.DataSource = myDataTable
            cmbSubUnit.DisplayMember = myDataTable.Columns(1).ColumnName
            cmbSubUnit.ValueMember = myDataTable.Columns(0).ColumnName

            ' A count of 2 means exactly one real sub-unit, which is selected automatically;
            ' otherwise the placeholder stays selected.
            If cmbSubUnit.Items.Count = 2 Then
                cmbSubUnit.SelectedIndex = 1
            Else
                cmbSubUnit.SelectedIndex = 0
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "GETTING SUB UNIT")
        End Try
    End Sub

    Private Sub cmbSubUnit_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSubUnit.SelectedIndexChanged
        ' Skips the placeholder, so UnitId changes only when a real sub-unit is chosen.
        If cmbSubUnit.SelectedIndex < 1 Then Exit Sub
        frmTagSelection.UnitId = cmbSubUnit.SelectedValue
    End Sub
End Class
