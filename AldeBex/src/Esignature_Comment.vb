Imports System.Data
Imports System.Data.OleDb
Imports Microsoft.VisualBasic
Imports AldeBex_Class
Imports AldeBex_Class.clsCryptography
Public Class Esignature_Comment

    'connection toolbar
    Friend frmtoolBar As ucToolBar
    Dim strQuery As String
    Dim myDataTable As DataTable
    Dim MyApplicationSetupDT As DataTable

    'for pleasewait Control
    Friend frmWait As ucWait

    'key
    Dim strTagPath As String
    Dim strTagId As String
    Dim strTagStatus As String

    Dim MySourceDataTable As DataTable
    ''' <summary>
    ''' Scratch row objects shared by the save loop and the display loop to read each list item's
    ''' ID.
    ''' </summary>
    Dim myDataRowView As DataRowView
    Dim myDataRow As DataRow


    Private Sub Esignature_Comment_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        modFunctions.FormSettings(Me)
        frmWait = modFunctions.AddPleaseWaitControl(Me)

        'Controls initilization
        frmtoolBar = New ucToolBar
        frmtoolBar.strAccess = modDeclaration.strFormAccess
        Controls.Add(frmtoolBar)
        ' The toolbar sits in the top-right corner, 25 pixels in from the form's right edge and 3
        ' pixels below its top.
        frmtoolBar.Location = New Point(Me.Width - frmtoolBar.Width - 25, Me.Top + 3)
        frmtoolBar.BringToFront()
        lblFormName.Text = "ESIGNATURE COMMENT"
        'All button click events are assign
        AddHandler frmtoolBar.cmdAdd.Click, AddressOf cmdAdd_Click
        AddHandler frmtoolBar.cmdSave.Click, AddressOf cmdSave_Click
        AddHandler frmtoolBar.cmdDelete.Click, AddressOf cmdDelete_Click
        AddHandler frmtoolBar.cmdFind.Click, AddressOf cmdFind_Click

        AddHandler frmtoolBar.cmdFirst.Click, AddressOf Navigation_Click
        AddHandler frmtoolBar.cmdPrevious.Click, AddressOf Navigation_Click
        AddHandler frmtoolBar.cmdNext.Click, AddressOf Navigation_Click
        AddHandler frmtoolBar.cmdLast.Click, AddressOf Navigation_Click


        ' Builds one row per active signing level: group 1 always, group 2 when ESignatureLevel is
        ' at least 2, and group 3 only when it is 3. For example, level 2 gives rows with ID 1 and
        ' ID 2.
        MyApplicationSetupDT = modSQLite.GetSQLiteDataTable("select EsignatureGroup1 AS EsignatureGrpLevel,1 as ID from ApplicationSetup UNION  ALL select EsignatureGroup2  AS EsignatureGrpLevel,2 as ID  from ApplicationSetup where ESignatureLevel>=2 UNION ALL select EsignatureGroup3  AS EsignatureGrpLevel,3 as ID  from ApplicationSetup where ESignatureLevel=3 ", modDeclaration.strConfigDBName, True, Nothing)

        ' If the setup query returns nothing or no rows, the checked list is left unbound. Save
        ' and display then find no items to read or check.
        If MyApplicationSetupDT IsNot Nothing AndAlso MyApplicationSetupDT.Rows.Count > 0 Then
            chkEsignatureGrp.DataSource = MyApplicationSetupDT
            chkEsignatureGrp.DisplayMember = MyApplicationSetupDT.Columns("EsignatureGrpLevel").ColumnName
            chkEsignatureGrp.ValueMember = MyApplicationSetupDT.Columns("ID").ColumnName
        End If
        'For e-signature
        lblESignatureAlert.Visible = False
        ' When the decrypted ESignature setting is "N", saving, refreshing and finding are
        ' disabled and the alert label is shown, while add and delete stay enabled.
        If Decrypt(AldeBex_Class.modDeclaration.ApplicationSetup_DT.Rows(0).Item("ESignature")) = "N" Then
            frmtoolBar.cmdSave.Enabled = False
            frmtoolBar.cmdRefresh.Enabled = False
            frmtoolBar.cmdFind.Enabled = False
            lblESignatureAlert.Visible = True
        End If

    End Sub

    Private Sub txtTagID_KeyPress(sender As Object, e As KeyPressEventArgs)

    End Sub
    Private Sub cmdAdd_Click(sender As Object, e As EventArgs)
        modFunctions.ClearControls(Me)
        frmtoolBar.strMode = "A"
        frmtoolBar.SaveValidate()
    End Sub
    Private Sub cmdSave_Click(sender As Object, e As EventArgs)
        If CheckValidation() = False Then Exit Sub

        Dim EsignatureGrpId As String = ""

        ' Joins the IDs of the checked groups into a comma list with no spaces. For example,
        ' checking groups 1 and 3 stores "1,3", which DisplayOperation later splits to restore the
        ' checks.
        For Index As Integer = 0 To chkEsignatureGrp.Items.Count - 1
            If chkEsignatureGrp.GetItemChecked(Index) Then
                myDataRowView = CType(chkEsignatureGrp.Items(Index), DataRowView)
                myDataRow = myDataRowView.Row
                If EsignatureGrpId <> String.Empty Then EsignatureGrpId += ","
                EsignatureGrpId &= myDataRow(chkEsignatureGrp.ValueMember)
            End If
        Next
        ' An empty record ID means a new record. The insert returns the new CommentId into the
        ' text box, and only a value above zero counts as success.
        If txtRecordId.Text.Trim = String.Empty Then
            strQuery = "Insert Into Esignature_Comment (Comment,Esignature_Group,CreatedBy,ModifedBy) Values( '" & ReplaceStr1(txtComment.Text) & "','" & ReplaceStr1(EsignatureGrpId) & "' ,'" & ReplaceStr1(strLoginName) & "','" & ReplaceStr1(strLoginName) & "')"
            txtRecordId.Text = modSQLite.InsertSQLLiteRecordQuery(strQuery, strConfigDBName, True)

            If Val(txtRecordId.Text) > 0 Then
                UpdateUserAuditTrail(modDeclaration.intUserId, strLoginName, strUserName, "Esignature Comment", "", "NEW RECORD SAVED SUCESSFULLY", String.Empty)
                MsgBox("NEW RECORD ADDED SUCESSFULLY", MsgBoxStyle.Information)
            End If
        Else
            ' The current row is read before the update so that its old comment can be written to
            ' the audit trail next to the new one.
            myDataTable = modSQLite.GetSQLiteDataTable("Select * from Esignature_Comment Where CommentId=" & txtRecordId.Text & " Order By CommentId ASC", strConfigDBName, True, Nothing)
            strQuery = "Update Esignature_Comment Set Comment='" & ReplaceStr1(txtComment.Text.Trim) & "',Esignature_Group='" & EsignatureGrpId & "' Where CommentId = " & txtRecordId.Text & " "
            ' Success is taken to mean exactly one affected row. Any other count skips both the
            ' audit entry and the message.
            If UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True) = 1 Then
                ' An audit entry is made only when the escaped new comment differs from the stored
                ' one. A change to the groups alone logs nothing.
                If ReplaceStr1(txtComment.Text.Trim) <> myDataTable.Rows(0)("Comment") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Comment", myDataTable.Rows(0)("Comment") & "", ReplaceStr1(txtComment.Text.Trim), String.Empty)
                MsgBox("RECORD UPDATED SUCESSFULLY", MsgBoxStyle.Information)
            End If
        End If

        frmtoolBar.SaveValidate()
        ' When the toolbar is still in add mode after saving, the form is emptied so that the next
        ' record can be typed in.
        If frmtoolBar.strMode = "A" Then
            txtRecordId.Clear()
            txtComment.Clear()
            ' The checked indices are copied to a list first, so unchecking items does not change
            ' the collection being looped over.
            For Each CheckedIndex As Integer In chkEsignatureGrp.CheckedIndices.Cast(Of Integer).ToList
                chkEsignatureGrp.SetItemCheckState(CheckedIndex, CheckState.Unchecked)
            Next
        End If
    End Sub
    Private Sub cmdDelete_Click(sender As Object, e As EventArgs)
        If txtRecordId.Text.Trim = String.Empty Then
            MsgBox("SELECT RECORD TO DELETE", MsgBoxStyle.Information)
            Exit Sub
        End If
        If MsgBox("ARE YOU SURE YOU WANT TO DELETE RECORD", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        ' Delete reports success only when exactly one row is removed. The form then returns to
        ' add mode and is cleared either way.
        strQuery = "Delete from Esignature_Comment where CommentId = " & txtRecordId.Text
        If UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True) = 1 Then
            UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Esignature Comment", txtComment.Text, "", AldeBex_Class.modDeclaration.strRecordDelete)
            MsgBox("RECORD TO DELETED SUCESSFULLY", MsgBoxStyle.Information)
        End If

        frmtoolBar.strMode = "A"
        frmtoolBar.SaveValidate()
        ClearControls(Me)
        txtComment.Focus()

    End Sub
    Private Sub cmdFind_Click(sender As Object, e As EventArgs)
        If MsgBox("ARE YOU SURE YOU WANT TO CHANGE TO FIND RECORDS MODE ", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        Dim FindForm As Search_Form
        FindForm = New Search_Form
        FindForm.strFilterParameter = New String() {"Comment", "Esignature Group"}
        FindForm.strFilterParameterColumn = New String() {"Comment", "Esignature_Group"}
        ' Three widths are given, one each for the CommentId, Comment and Esignature_Group columns
        ' of the search query.
        FindForm.strColWidth = New String() {"50", "350", "200"}
        FindForm.strSearchQuery = "SELECT CommentId,Comment,Esignature_Group FROM Esignature_Comment "
        FindForm.strSearchOrderBy = "CommentId,Comment,Esignature_Group "
        FindForm.strDeleteQuery = "Delete from Esignature_Comment Where CommentId ="

        FindForm.frmActiveForm = Me
        FindForm.pnlDate.Visible = False
        ' This value replaces the ordering set a few lines above, so results are sorted by
        ' CommentId and then Comment.
        FindForm.strSearchOrderBy = "CommentId,Comment"


        FindForm.Timer1.Enabled = True
        FindForm.ShowDialog()
    End Sub
    ''' <summary>
    ''' Loads one record into the form in edit mode. It clears the comment and all checks, reads the
    ''' row by CommentId, then hands the result set and position to the toolbar for navigation.
    ''' </summary>
    Public Sub DisplayOperation(ByVal lngRecordId As Long, ByVal myTempDataSet As DataSet, ByVal RecordIndex As Long)
        Dim myDataTable As DataTable
        Dim myTagGroupTable As DataTable = New DataTable
        Dim TagGroupName As String = ""
        Dim IsTagGroupAssigned As String()
        Dim MyApplicationSetupDT As DataTable = New DataTable

        myTagGroupTable.Columns.Add("TagIndex")
        myTagGroupTable.Columns.Add("TagName")

        frmtoolBar.strMode = "E"
        txtRecordId.Text = lngRecordId
        txtComment.Clear()
        For Each CheckedIndex As Integer In chkEsignatureGrp.CheckedIndices.Cast(Of Integer).ToList
            chkEsignatureGrp.SetItemCheckState(CheckedIndex, CheckState.Unchecked)
        Next
        myDataTable = modSQLite.GetSQLiteDataTable("Select * from Esignature_Comment Where CommentId=" & txtRecordId.Text & " Order By CommentId ASC", strConfigDBName, True, Nothing)
        ' A missing or empty result leaves the comment blank and no groups checked, but the
        ' toolbar is still switched to edit mode below.
        If Not IsNothing(myDataTable) Then
            If myDataTable.Rows.Count > 0 Then
                txtComment.Text = myDataTable.Rows(0)("Comment") & String.Empty
                If myDataTable.Rows(0)("Esignature_group").ToString <> String.Empty Then
                    ' The stored group list is split on commas, matching the format built in
                    ' cmdSave_Click.
                    IsTagGroupAssigned = myDataTable.Rows(0)("Esignature_group").ToString.Split(",")

                    ' For each stored ID, every list item whose ID matches is checked. An ID for a
                    ' level that is no longer listed, such as 3 after the level drops to 2,
                    ' matches nothing and is silently ignored.
                    For i As Integer = 0 To IsTagGroupAssigned.Count - 1
                        For Index As Integer = 0 To chkEsignatureGrp.Items.Count - 1
                            myDataRowView = CType(chkEsignatureGrp.Items(Index), DataRowView)
                            myDataRow = myDataRowView.Row
                            If myDataRow(chkEsignatureGrp.ValueMember).ToString = IsTagGroupAssigned(i).ToString Then
                                chkEsignatureGrp.SetItemChecked(Index, True)
                            End If
                        Next
                    Next
                End If
            End If
        End If
        frmtoolBar.myDataSet = myTempDataSet
        frmtoolBar.lngRecordIndex = RecordIndex
        frmtoolBar.EditOperation()
    End Sub
    Private Sub Navigation_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' The first column of the toolbar's data set row at lngRecordIndex is taken as the
        ' CommentId. The index used is whatever value the toolbar holds when this handler runs.
        DisplayOperation(frmtoolBar.myDataSet.Tables(0).Rows(frmtoolBar.lngRecordIndex)(0), frmtoolBar.myDataSet, frmtoolBar.lngRecordIndex)
    End Sub
    ''' <summary>
    ''' Only a non-blank comment is required. Saving with no group checked stores an empty group
    ''' list.
    ''' </summary>
    Private Function CheckValidation() As Boolean
        CheckValidation = False
        If txtComment.Text.Trim = String.Empty Then
            MsgBox("PLEASE ENTER COMMENT", MsgBoxStyle.Information)
            txtComment.Focus()
            Exit Function
        End If
        CheckValidation = True
    End Function
    Private Sub txtTagID_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub txtTagID_TabIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
End Class
