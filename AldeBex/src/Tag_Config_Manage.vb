Imports AldeBex_Functions
Imports AldeBex_Class

''' <summary>
''' Form for maintaining Tag_Configuration rows: toolbar buttons drive add, save, delete, find and
''' navigation. DisplayOperation loads a record into the controls. An empty txtRecordId means Save
''' inserts a new row; a filled one means it updates that row.
''' </summary>
Public Class Tag_Config_Manage
    ''' <summary>
    ''' Created in Load. Its strMode ("A" add, "E" edit), myDataSet and lngRecordIndex are the state
    ''' that Save, Delete, DisplayOperation and Navigation_Click share.
    ''' </summary>
    Friend frmtoolBar As ucToolBar
    ''' <summary>
    ''' Scratch query text shared by several methods; each one rebuilds it completely before use.
    ''' </summary>
    Dim strQuery As String
    Dim myDataTable As DataTable
    Friend frmWait As ucWait
    Dim strTagPath As String
    Dim strTagId As String
    ''' <summary>
    ''' Status value written by Save: "0" when optActive is checked, "1" otherwise. It is also
    ''' compared with the stored TagStatus for the audit trail.
    ''' </summary>
    Dim strTagStatus As String
    ''' <summary>
    ''' Holds the Source_Config row found for the selected source; it is used only to fill
    ''' txtSourceType.
    ''' </summary>
    Dim MySourceDataTable As DataTable


    ''' <summary>
    ''' Report types are loaded before sources. Selecting the first source raises
    ''' cmbSourceType_SelectedIndexChanged, which sets cmbReportType to "DL", so that list must
    ''' already be filled.
    ''' </summary>
    Private Sub Tag_Config_Manage_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FormSettings(Me)

        frmWait = AddPleaseWaitControl(Me)

        'Add Toolbar Control for Save,Edit,Add,delete,Close Operation
        frmtoolBar = New ucToolBar
        ' Hands the form-level access value to the toolbar before it is added to the form.
        frmtoolBar.strAccess = strFormAccess
        Me.Controls.Add(frmtoolBar)
        ' Pins the toolbar to the top-right corner, 25 pixels in from the form's right edge.
        frmtoolBar.Location = New Point(Me.Width - frmtoolBar.Width - 25, Me.Top + 3)
        frmtoolBar.BringToFront()
        lblFormName.Text = "TAG CONFIGURATION"
        PopulateReportType(cmbReportType)
        PopulateSourceType()

        ' The toolbar's buttons live in the user control, so their handlers are attached here by
        ' hand rather than with Handles.
        AddHandler frmtoolBar.cmdAdd.Click, AddressOf cmdAdd_Click
        AddHandler frmtoolBar.cmdSave.Click, AddressOf cmdSave_Click
        AddHandler frmtoolBar.cmdDelete.Click, AddressOf cmdDelete_Click
        AddHandler frmtoolBar.cmdFind.Click, AddressOf cmdFind_Click

        ' All four navigation buttons share one handler, which reads the toolbar's current
        ' lngRecordIndex.
        AddHandler frmtoolBar.cmdFirst.Click, AddressOf Navigation_Click
        AddHandler frmtoolBar.cmdPrevious.Click, AddressOf Navigation_Click
        AddHandler frmtoolBar.cmdNext.Click, AddressOf Navigation_Click
        AddHandler frmtoolBar.cmdLast.Click, AddressOf Navigation_Click

    End Sub

    Private Sub txtTagID_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTagID.KeyPress

    End Sub
    ''' <summary>
    ''' Builds a SourceId-to-SourceAlias dictionary and binds it through a BindingSource, so
    ''' SelectedValue is the SourceId and the alias is shown. Dictionary.Add throws if a SourceId
    ''' appears twice.
    ''' </summary>
    Private Sub PopulateSourceType()

        Dim mySourceArray As New Dictionary(Of String, String)
        myDataTable = GetSQLiteDataTable("Select SourceId,SourceAlias FROM Source_Config Order By SourceType", strConfigDBName, True, Nothing)

        If myDataTable.Rows.Count > 0 Then
            For intRows As Integer = 0 To myDataTable.Rows.Count - 1

                mySourceArray.Add(myDataTable.Rows(intRows)("SourceId"), myDataTable.Rows(intRows)("SourceAlias"))
            Next
        End If

        ' Display and value members are set before binding, so the first selection already carries
        ' the Key as SelectedValue.
        cmbSourceType.DisplayMember = "Value"
        cmbSourceType.ValueMember = "Key"
        ' With no source configured yet the list stays empty, and Save asks for a source.
        If mySourceArray.Count > 0 Then
            cmbSourceType.DataSource = New BindingSource(mySourceArray, Nothing)
            ' Selecting index 0 fires cmbSourceType_SelectedIndexChanged, which fills
            ' txtSourceType for the first source.
            cmbSourceType.SelectedIndex = 0
        End If

        If Not myDataTable Is Nothing Then
            myDataTable.Dispose()
        End If

    End Sub
    ''' <summary>
    ''' Fills the given combo in two steps. It first binds a one-entry placeholder with an empty key
    ''' and the text "SOURCE NOT FOUND IN ...", which CheckValidation rejects by its text. If the
    ''' query returns rows, the placeholder is replaced by the table (Name shown, ID as value).
    ''' </summary>
    Public Sub PopulateServer(ByVal cmbObj As ComboBox)

        Dim myGetDataTable As DataTable
        Dim myGetServerList As Dictionary(Of String, String)
        Try
            ' Nothing is loaded until a source is selected.
            If cmbSourceType.SelectedIndex = -1 Then
                Exit Sub
            End If

            cmbObj.DataSource = Nothing
            strQuery = "Select SourceId as ID,SourceAlias as Name " & _
                " from Source_Config " & _
               " Where SourceType='" & cmbSourceType.SelectedItem.Value.ToString & "'" & _
                " ORDER BY SourceAlias"

            myGetDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)

            myGetServerList = New Dictionary(Of String, String)
            myGetServerList.Add("", "SOURCE NOT FOUND IN " & cmbSourceType.Text & ".")
            cmbObj.DataSource = New BindingSource(myGetServerList, Nothing)
            cmbObj.DisplayMember = "Value"
            cmbObj.ValueMember = "Key"

            If Not IsDBNull(myGetDataTable) Then
                If myGetDataTable.Rows.Count > 0 Then
                    cmbObj.DataSource = Nothing
                    Delay(0.2)
                    cmbObj.DataSource = myGetDataTable
                    cmbObj.DisplayMember = "Name"
                    cmbObj.ValueMember = "ID"
                End If
            End If
            ' Index 0 is either the placeholder or the first source returned, ordered by alias.
            cmbObj.SelectedIndex = 0
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Switches to add mode: clears the controls, lets the toolbar update itself for mode "A", and
    ''' focuses the source list.
    ''' </summary>
    Private Sub cmdAdd_Click(sender As Object, e As EventArgs)
        ClearControls(Me)
        frmtoolBar.strMode = "A"
        frmtoolBar.SaveValidate()
        cmbSourceType.Focus()
    End Sub

    ''' <summary>
    ''' Save runs in order: field validation, a duplicate-path check, then an insert or an update
    ''' depending on txtRecordId. After that the toolbar is refreshed, and in add mode the form is
    ''' reset for the next entry.
    ''' </summary>
    Private Sub cmdSave_Click(sender As Object, e As EventArgs)
        If CheckValidation() = False Then
            Exit Sub
        End If
        If CheckDuplicateTag(txtTagPath.Text) = True Then
            MsgBox("TAG PATH FOR SELECTED SERVER ALREADY EXIST", MsgBoxStyle.Information)
            txtTagPath.Focus()
            Exit Sub
        End If

        ' Active maps to 0 and inactive to 1; DisplayOperation reads 0 back as optActive.
        strTagStatus = 1
        If optActive.Checked = True Then
            strTagStatus = 0
        End If

        If txtRecordId.Text.Trim = String.Empty Then

            ' Text fields pass through ReplaceStr1 and TagId has its single quotes doubled, so
            ' these are the stored forms. SourceID goes in unquoted, and CreatedBy and ModifedBy
            ' both get the login name.
            strQuery = "Insert Into Tag_Configuration " &
                    "(SourceID,SourceType,TagGroup,TagName,TagPath,TagId,TagStatus,CreatedBy,ModifedBy) " &
                     "Values(" & cmbSourceType.SelectedValue & ", '" & txtSourceType.Text & "'" &
                     ",'" & cmbReportType.SelectedValue & "'" & vbCrLf &
                     "                     " & ",'" & ReplaceStr1(txtTagName.Text.Trim) & "'" & vbCrLf &
                     "                     " & ",'" & ReplaceStr1(txtTagPath.Text.Trim) & "'" &
                     ",'" & txtTagID.Text.Trim.Replace("'", "''") & "'" &
                      ",'" & strTagStatus & "'" & vbCrLf &
                      "                     " & ",'" & ReplaceStr1(strLoginName) & "'" &
                     ",'" & ReplaceStr1(strLoginName) & "')"

            ' The insert's return value becomes the record id. For example, a return of "42" shows
            ' 42 and logs the audit entry. A return of 0 or a non-numeric value leaves no message,
            ' and txtRecordId holds that value.
            txtRecordId.Text = InsertSQLLiteRecordQuery(strQuery, strConfigDBName, True)

            If Val(txtRecordId.Text) > 0 Then
                UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Manage Tag", "", "NEW RECORD SAVED SUCESSFULLY", String.Empty)
                MsgBox("NEW RECORD ADDED SUCESSFULLY", MsgBoxStyle.Information)
            End If

        Else
            ' The current row is read before the update so each field's old value can be compared
            ' and audited afterwards.
            myDataTable = GetSQLiteDataTable("Select * from Tag_Configuration " &
                                   "Where TagConfigID=" & txtRecordId.Text & " Order By TagConfigID ASC", strConfigDBName, True, Nothing)

            ' The update also stamps ModifedDate from TranslateDateTime(Now) and sets ModifedBy to
            ' the login name.
            strQuery = "Update Tag_Configuration Set SourceID='" & cmbSourceType.SelectedValue &
                            "',SourceType='" & txtSourceType.Text & "'" &
                            ",TagGroup='" & cmbReportType.SelectedValue & "', " &
                           "TagName='" & ReplaceStr1(txtTagName.Text.Trim) & "'" &
                           ",TagPath='" & ReplaceStr1(txtTagPath.Text.Trim) & "'" &
                           ",TagId='" & txtTagID.Text.Trim.Replace("'", "''") & "'" &
                           ",TagStatus='" & strTagStatus & "'" _
                     & " ,ModifedDate = '" & TranslateDateTime(Now.ToString) & "'" &
                           ",ModifedBy = '" & ReplaceStr1(strLoginName) & "' Where TagConfigID = " & txtRecordId.Text & ""

            ' Auditing runs only when the update reports 1 affected row. Each changed field then
            ' gets its own audit entry holding the old and new value.
            If UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True) = 1 Then
                If cmbSourceType.SelectedValue <> myDataTable.Rows(0)("SourceID") Then
                    UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Source ID", myDataTable.Rows(0)("SourceID") & "", cmbSourceType.SelectedValue, String.Empty)
                End If
                If txtSourceType.Text <> myDataTable.Rows(0)("SourceType") Then
                    UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Source Type", myDataTable.Rows(0)("SourceType") & "", txtSourceType.Text, String.Empty)
                End If
                If cmbReportType.SelectedValue <> myDataTable.Rows(0)("TagGroup") Then
                    UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Tag Group", myDataTable.Rows(0)("TagGroup") & "", cmbReportType.SelectedValue, String.Empty)
                End If
                ' The new value is compared in its ReplaceStr1 form because that is how it was
                ' written to the table.
                If ReplaceStr1(txtTagName.Text.Trim) <> myDataTable.Rows(0)("TagName") Then
                    UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Tag Name", myDataTable.Rows(0)("TagName") & "", ReplaceStr1(txtTagName.Text.Trim), String.Empty)
                End If
                If ReplaceStr1(txtTagPath.Text.Trim) <> myDataTable.Rows(0)("TagPath") Then
                    UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Tag Path", myDataTable.Rows(0)("TagPath") & "", ReplaceStr1(txtTagPath.Text.Trim), String.Empty)
                End If
                If txtTagID.Text.Trim <> myDataTable.Rows(0)("TagId") Then
                    UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Tag ID", myDataTable.Rows(0)("TagId") & "", txtTagID.Text.Trim, String.Empty)
                End If
                If strTagStatus <> myDataTable.Rows(0)("TagStatus") Then
                    UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Tag Status", myDataTable.Rows(0)("TagStatus") & "", strTagStatus, String.Empty)
                End If

                MsgBox("RECORD UPDATED SUCESSFULLY", MsgBoxStyle.Information)
            End If
        End If

        frmtoolBar.SaveValidate()

        ' In add mode the text fields are cleared and the first source is reselected, ready for
        ' another tag. The report type is left as it was.
        If frmtoolBar.strMode = "A" Then
            txtRecordId.Clear()
            txtTagName.Clear()
            txtTagPath.Clear()
            txtTagID.Clear()
            cmbSourceType.SelectedIndex = 0
        End If

    End Sub
    ''' <summary>
    ''' Delete needs a loaded record. It refuses when Reports_Tables_Cells_Controls_Tags still
    ''' references this TagConfigId, and asks for confirmation before deleting.
    ''' </summary>
    Private Sub cmdDelete_Click(sender As Object, e As EventArgs)
        If txtRecordId.Text.Trim = String.Empty Then
            MsgBox("SELECT RECORD TO DELETE", MsgBoxStyle.Information)
            Exit Sub
        End If

        myDataTable = GetSQLiteDataTable("Select Count(TagConfigId) as TagCount " &
                                   "FROM Reports_Tables_Cells_Controls_Tags " &
                                   "Where TagConfigId=" & txtRecordId.Text, strConfigDBName, True, Nothing)

        If Not myDataTable Is Nothing AndAlso myDataTable.Rows.Count > 0 Then
            ' Any reference count above zero blocks the delete before the confirmation prompt
            ' appears.
            If myDataTable.Rows(0)("TagCount") > 0 Then
                MsgBox("RECORD CANNOT BE DELETED AS REFERENCE IN TAG CONFIGURATION ALREADY EXIST.", MsgBoxStyle.Information)
                Exit Sub
            End If
        End If

        If Not myDataTable Is Nothing Then
            myDataTable.Dispose()
        End If

        If MsgBox("ARE YOU SURE YOU WANT TO DELETE RECORD", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If


        strQuery = "Delete from Tag_Configuration where TagConfigID = " & txtRecordId.Text

        If UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True) = 1 Then
            ' The audit entry records the tag name shown on the form, with strRecordDelete as the
            ' action.
            UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Tag Config", txtTagName.Text, "", strRecordDelete)
            MsgBox("RECORD TO DELETED SUCESSFULLY", MsgBoxStyle.Information)
        End If

        ' Whether or not the delete succeeded, the form returns to add mode with cleared controls.
        frmtoolBar.strMode = "A"
        frmtoolBar.SaveValidate()
        ClearControls(Me)
        txtTagName.Focus()
    End Sub

    Private Sub cmdFind_Click(sender As Object, e As EventArgs)
        If MsgBox("ARE YOU SURE YOU WANT TO CHANGE TO FIND RECORDS MODE ", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If
        ' Opens the search dialog modally. Each filter label pairs by position with a column name:
        ' "Source Type" with SourceType, "Tag Name" with TagName, and "Tag Path" with TagPath.
        Dim FindRecord As Search_Form
        FindRecord = New Search_Form
        FindRecord.strFilterParameter = {"Source Type", "Tag Name", "Tag Path"}
        FindRecord.strFilterParameterColumn = {"SourceType", "TagName", "TagPath"}
        ' The seven widths match the seven columns of the search query; the two zero widths fall
        ' on TagConfigId and SourceId.
        FindRecord.strColWidth = {"0", "0", "50", "170", "200", "225", "150"}

        FindRecord.strSearchQuery = "SELECT TagConfigId,TG.SourceId,TG.SourceType  As [Type],SG.SourceAlias as Server,TagName as [Tag Name]," & vbCrLf &
        "        TagPath as [Tag Path],TagId FROM Tag_Configuration TG Inner Join Source_Config SG ON TG.SourceId=SG.SourceId"
        FindRecord.strSearchOrderBy = "SourceType,SourceID,TagName "
        FindRecord.strDeleteQuery = "Delete from Tag_Configuration Where TagConfigID ="
        FindRecord.frmActiveForm = Me
        FindRecord.pnlDate.Visible = False
        ' This overrides the order set a few lines earlier, so "Server,TagName" is the order in
        ' effect when the dialog opens.
        FindRecord.strSearchOrderBy = "Server,TagName"
        FindRecord.Timer1.Enabled = True
        FindRecord.ShowDialog()

    End Sub
    ''' <summary>
    ''' Loads one Tag_Configuration row into the controls and switches the toolbar to edit mode. It
    ''' also hands the toolbar the dataset and the row index, which Navigation_Click uses later.
    ''' </summary>
    Public Sub DisplayOperation(lngRecordId As Long, myTempDataSet As DataSet, RecordIndex As Long)
        Dim myRecordDataTable As DataTable
        Dim myTagList As New DataTable
        Dim myResultDataTable As New DataTable
        myTagList.Columns.Add("TagIndex")
        myTagList.Columns.Add("TagName")

        frmtoolBar.strMode = "E"
        txtRecordId.Text = lngRecordId


        myRecordDataTable = GetSQLiteDataTable("Select * from Tag_Configuration " &
                                   "Where TagConfigID=" & txtRecordId.Text & " Order By TagConfigID ASC", strConfigDBName, True, Nothing)


        If Not IsNothing(myRecordDataTable) Then
            If myRecordDataTable.Rows.Count > 0 Then
                lblLastModification.Text = "Last Modifed By: - " & myRecordDataTable.Rows(0)("ModifedBy") & " on " & myRecordDataTable.Rows(0)("ModifedDate")
                ' Appending String.Empty turns a DBNull into "". Setting the source fires its
                ' change handler, which resets the report type to "DL", so TagGroup must be
                ' assigned after it.
                cmbSourceType.SelectedValue = myRecordDataTable.Rows(0)("SourceId") & String.Empty
                cmbReportType.SelectedValue = myRecordDataTable.Rows(0)("TagGroup") & String.Empty
                ' The text boxes are filled last. A change of cmbReportType clears tag path, name
                ' and ID, so filling them earlier would lose the values.
                txtTagName.Text = myRecordDataTable.Rows(0)("TagName") & String.Empty
                txtTagPath.Text = myRecordDataTable.Rows(0)("TagPath") & String.Empty
                txtTagID.Text = myRecordDataTable.Rows(0)("TagId") & String.Empty
                ' A stored TagStatus of 0 means active; any other value selects not active.
                If myRecordDataTable.Rows(0)("TagStatus") = 0 Then
                    optActive.Checked = True
                Else
                    optNotactive.Checked = True
                End If
            End If
        End If

        ' The dataset and index must be in place before EditOperation runs on the toolbar.
        frmtoolBar.myDataSet = myTempDataSet
        frmtoolBar.lngRecordIndex = RecordIndex

        frmtoolBar.EditOperation()

    End Sub
    Private Sub Navigation_Click(sender As Object, e As EventArgs)
        ' Takes column 0 of the row at the toolbar's lngRecordIndex in its dataset's first table
        ' as the record id, then reloads through DisplayOperation.
        DisplayOperation(CLng(frmtoolBar.myDataSet.Tables(0).Rows(CInt(frmtoolBar.lngRecordIndex))(0)), frmtoolBar.myDataSet, frmtoolBar.lngRecordIndex)
    End Sub
    ''' <summary>
    ''' Returns False unless every check passes. Checks run in order (source, report type, tag path,
    ''' tag name), and the first failure shows a message and takes focus. The tag ID is optional.
    ''' </summary>
    Private Function CheckValidation() As Boolean

        CheckValidation = False
        If cmbSourceType.SelectedIndex = -1 Then
            MsgBox("PLEASE SELECT SOURCE", MsgBoxStyle.Information)
            cmbSourceType.Focus()

        ElseIf cmbReportType.SelectedIndex = -1 Or cmbReportType.Text.Contains("SOURCE NOT FOUND") Then
            MsgBox("PLEASE SELECT SERVER NAME", MsgBoxStyle.Information)
            cmbReportType.Focus()

        ElseIf txtTagPath.Text.Trim = String.Empty Then
            MsgBox("PLEASE ENTER TAG PATH", MsgBoxStyle.Information)
            txtTagPath.Focus()
            Exit Function
        ElseIf txtTagName.Text.Trim = String.Empty Then
            MsgBox("PLEASE ENTER TAG NAME", MsgBoxStyle.Information)
            txtTagName.Focus()
            Exit Function
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Ignores the -1 raised while the list is cleared or rebound. It resets the report type to
    ''' "DL", then copies SourceType from the matching Source_Config row into txtSourceType.
    ''' </summary>
    Private Sub cmbSourceType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSourceType.SelectedIndexChanged
        If cmbSourceType.SelectedIndex < 0 Then Exit Sub

        cmbReportType.SelectedValue = "DL"
        strQuery = " Select * FROM Source_Config Where SourceId='" & cmbSourceType.SelectedValue & "' ORDER BY SourceAlias"
        MySourceDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
        If MySourceDataTable Is Nothing Then Exit Sub

        ' With no matching row, txtSourceType keeps its previous value.
        If MySourceDataTable.Rows.Count = 0 Then
            Exit Sub
        End If

        txtSourceType.Text = MySourceDataTable.Rows(0)("SourceType")

        If Not MySourceDataTable Is Nothing Then
            MySourceDataTable.Dispose()
        End If

    End Sub

    Private Sub txtTagID_TextChanged(sender As Object, e As EventArgs) Handles txtTagID.TextChanged

    End Sub

    ''' <summary>
    ''' Handles cmbReportType: any change of report type clears tag path, name and ID.
    ''' </summary>
    Private Sub cmbServerName_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbReportType.SelectedIndexChanged
        txtTagPath.Text = String.Empty
        txtTagName.Text = String.Empty
        txtTagID.Text = String.Empty

    End Sub
    ''' <summary>
    ''' Returns True when another row for the same SourceID already has this path. When editing
    ''' record 7, for example, "TagConfigID &lt;&gt; 7" keeps the record's own row from counting.
    ''' Returns False when no row matches.
    ''' </summary>
    Private Function CheckDuplicateTag(strTagPath As String) As Boolean
        CheckDuplicateTag = False

        strQuery = "Select TagConfigID From Tag_Configuration Where TagPath = '" & ReplaceStr1(strTagPath) & "' And SourceID=" & cmbSourceType.SelectedValue & ""
        If txtRecordId.Text <> String.Empty Then
            strQuery = strQuery & " And TagConfigID <> " & txtRecordId.Text
        End If
        myDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
        If myDataTable.Rows.Count > 0 Then
            myDataTable.Dispose()
            Return True
        End If
        myDataTable.Dispose()
    End Function

    Private Sub txtTagID_TabIndexChanged(sender As Object, e As EventArgs) Handles txtTagID.TabIndexChanged

    End Sub
End Class
