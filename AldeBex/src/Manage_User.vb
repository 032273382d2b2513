Imports AldeBex_Class
Imports AldeBex_Functions

''' <summary>
''' The menu rights of a user group: one Users_Access row per Project_Menu entry (show, add, edit,
''' delete, print), which MDIParent1 reads to build the menu of the group's users.
''' </summary>
Public Class Manage_User
    ''' <summary>
    ''' Holds the grid's rows for the selected group, built by DisplayAccess and read back by
    ''' cmdUpdate_Click; it stays Nothing until a group has been displayed.
    ''' </summary>
    Dim MyAccessTable As DataTable
    Dim strRights() As String = {"MenuShowRight", "MenuAddRight", "MenuEditRight", "MenuDeleteRight", "MenuShowPrint"}

    Private Sub Manage_User_Load(sender As Object, e As EventArgs) Handles Me.Load
        FormSettings(Me)
        lblFormName.Text = Me.Text
        PopulateUserGroup(cmbUserGroup, strConfigDBName)
        ' Update is enabled when no form access string is set, or when its second character is
        ' "1".
        cmdUpdate.Enabled = strFormAccess & "" = String.Empty OrElse strFormAccess.Substring(1, 1) = "1"
    End Sub

    Private Sub cmbUserGroup_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbUserGroup.SelectedIndexChanged
        DisplayAccess()
    End Sub

    Private Sub DisplayAccess()
        ' The grid is cleared first so a previous group's rights are not left showing when the new
        ' selection is not valid.
        grdAccess.DataSource = Nothing
        ' A blank or non-numeric selection gives 0 through Val, so nothing is loaded.
        If Val(cmbUserGroup.SelectedValue & "") <= 0 Then Exit Sub
        ' The left join returns every unlocked menu even when the group has no Users_Access row
        ' for it; IfNull turns those into AccessId 0 and all rights 0. Rows come in module order,
        ' then menu order.
        Dim MyDataTable As DataTable = GetSQLiteDataTable("Select PM.MenuCode,PMO.ModuleName,PM.MenuName,IfNull(UA.AccessId,0) As AccessId,IfNull(UA.MenuShowRight,0) As MenuShowRight,IfNull(UA.MenuAddRight,0) As MenuAddRight,IfNull(UA.MenuEditRight,0) As MenuEditRight,IfNull(UA.MenuDeleteRight,0) As MenuDeleteRight,IfNull(UA.MenuShowPrint,0) As MenuShowPrint From Project_Menu PM Inner Join Project_Module PMO On PMO.ModuleCode=PM.ModuleCode Left Outer Join Users_Access UA On UA.MenuCode=PM.MenuCode And UA.UserGroupId=@p0 Where PM.MenuLock='N' Order By PMO.ModuleSno,PM.MenuSno", strConfigDBName, True, Nothing, Params(Val(cmbUserGroup.SelectedValue)))
        If MyDataTable Is Nothing Then Exit Sub
        ' The rights are 0/1 in the table and tick boxes on the screen.
        MyAccessTable = New DataTable
        MyAccessTable.Columns.Add("MenuCode")
        MyAccessTable.Columns.Add("ModuleName")
        MyAccessTable.Columns.Add("MenuName")
        MyAccessTable.Columns.Add("AccessId", GetType(Long))
        For Each strRight As String In strRights
            MyAccessTable.Columns.Add(strRight, GetType(Boolean))
        Next
        For Each MyDataRow As DataRow In MyDataTable.Rows
            ' Only a stored value of exactly 1 ticks a box; 0, null or any other number shows
            ' unticked.
            MyAccessTable.Rows.Add(MyDataRow("MenuCode"), MyDataRow("ModuleName"), MyDataRow("MenuName"), MyDataRow("AccessId"), Val(MyDataRow("MenuShowRight") & "") = 1, Val(MyDataRow("MenuAddRight") & "") = 1, Val(MyDataRow("MenuEditRight") & "") = 1, Val(MyDataRow("MenuDeleteRight") & "") = 1, Val(MyDataRow("MenuShowPrint") & "") = 1)
        Next
        MyDataTable.Dispose()
        grdAccess.DataSource = MyAccessTable
        grdAccess.Columns("MenuCode").Visible = False
        grdAccess.Columns("AccessId").Visible = False
        grdAccess.Columns("ModuleName").ReadOnly = True
        grdAccess.Columns("MenuName").ReadOnly = True
        grdAccess.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
    End Sub

    Private Sub cmdUpdate_Click(sender As Object, e As EventArgs) Handles cmdUpdate.Click
        If MyAccessTable Is Nothing OrElse Val(cmbUserGroup.SelectedValue & "") <= 0 Then
            MsgBox("PLEASE SELECT USER GROUP", MsgBoxStyle.Information)
            cmbUserGroup.Focus()
            Exit Sub
        End If
        ' Commits a tick box still being edited into MyAccessTable, so the loop below sees the
        ' last change.
        grdAccess.EndEdit()
        For Each MyDataRow As DataRow In MyAccessTable.Rows
            ' Both statements share this list: the update uses @p0 to @p5, with @p5 the AccessId,
            ' and the insert uses @p0 to @p4, @p6 for the menu code and @p7 for the group id.
            Dim objParameters = Params(IIf(MyDataRow("MenuShowRight"), 1, 0), IIf(MyDataRow("MenuAddRight"), 1, 0), IIf(MyDataRow("MenuEditRight"), 1, 0), IIf(MyDataRow("MenuDeleteRight"), 1, 0), IIf(MyDataRow("MenuShowPrint"), 1, 0), MyDataRow("AccessId"), MyDataRow("MenuCode"), Val(cmbUserGroup.SelectedValue))
            ' AccessId 0 marks a menu with no stored row yet, so it is inserted; any other value
            ' updates the existing row.
            If MyDataRow("AccessId") > 0 Then
                ' A result of 0 stops the loop at once; rows already written stay, and no audit
                ' entry or message follows.
                If ExecuteSQLiteQuery("Update Users_Access Set MenuShowRight=@p0,MenuAddRight=@p1,MenuEditRight=@p2,MenuDeleteRight=@p3,MenuShowPrint=@p4 Where AccessId=@p5", objParameters) = 0 Then Exit Sub
            Else
                If ExecuteSQLiteQuery("Insert Into Users_Access (MenuShowRight,MenuAddRight,MenuEditRight,MenuDeleteRight,MenuShowPrint,MenuCode,UserGroupId) Values (@p0,@p1,@p2,@p3,@p4,@p6,@p7)", objParameters) = 0 Then Exit Sub
            End If
        Next
        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, lblFormName.Text, "", cmbUserGroup.Text & " Rights Updated", AldeBex_Class.modDeclaration.strRecordUpdate)
        MsgBox("RECORD UPDATED SUCESSFULLY", MsgBoxStyle.Information)
        ' Reloading reads back the AccessIds of newly inserted rows, so a second Update changes
        ' those rows instead of inserting them again.
        DisplayAccess()
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
