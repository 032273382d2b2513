Imports System.Data.SQLite
''' <summary>
''' Picks tags of a source: strType "G" offers every tag of SourceId (AldeBex tag grouping), "R" the tags
''' grouped for UnitId (LordaLia report builder, which shows cmdClose and hears CloseClick). The chosen tags
''' are in MyTagDataTable (TagConfigId, SourceId, TagName as "name (path)") and, as a comma list, in
''' strTagConfigIds.
''' </summary>
Public Class ucTagSelection
    ''' <summary>
    ''' Data source of the chosen tags; reads 0 until a caller sets it.
    ''' </summary>
    Public SourceId As Long
    Public UnitId As Long
    Public strType As String = "G"
    Public MyTagDataTable As New DataTable
    Public Event CloseClick(ByVal sender As Object, ByVal e As EventArgs)

    Private Const strTagQuery As String = "SELECT TagConfigId, SourceId, TagName || ' (' || TagPath || ')' AS TagName FROM Tag_Configuration WHERE "

    Public Sub New()
        InitializeComponent()
        MyTagDataTable.Columns.Add("TagConfigId", GetType(Long))
        MyTagDataTable.Columns.Add("SourceId", GetType(Long))
        MyTagDataTable.Columns.Add("TagName", GetType(String))
        lstTags.DisplayMember = "TagName"
        lstTags.DataSource = MyTagDataTable
    End Sub

    Public ReadOnly Property strTagConfigIds As String
        Get
            Return String.Join(",", MyTagDataTable.AsEnumerable().Select(Function(r) r("TagConfigId").ToString))
        End Get
    End Property

    Public Sub PopulateTags()
        Dim MyDataTable As DataTable
        If strType = "R" Then
            MyDataTable = GetSQLiteDataTable(strTagQuery & "(SELECT ',' || group_concat(TagConfigIds) || ',' FROM Tag_Grouping WHERE UnitId=@UnitId) LIKE '%,' || TagConfigId || ',%' ORDER BY TagName", strConfigDBName, True, Nothing, {New SQLiteParameter("@UnitId", UnitId)})
        Else
            MyDataTable = GetSQLiteDataTable(strTagQuery & "SourceId=@SourceId ORDER BY TagName", strConfigDBName, True, Nothing, {New SQLiteParameter("@SourceId", SourceId)})
        End If
        If MyDataTable Is Nothing Then Exit Sub
        cmbTag.DisplayMember = "TagName"
        cmbTag.ValueMember = "TagConfigId"
        cmbTag.DataSource = MyDataTable
    End Sub

    ''' <summary>Shows the tags of a stored comma list as the chosen ones.</summary>
    Public Sub DisplayTags(ByVal strIds As String)
        MyTagDataTable.Rows.Clear()
        Dim MyDataTable As DataTable = GetSQLiteDataTable(strTagQuery & "',' || @TagConfigIds || ',' LIKE '%,' || TagConfigId || ',%'", strConfigDBName, True, Nothing, {New SQLiteParameter("@TagConfigIds", strIds)})
        If MyDataTable IsNot Nothing Then MyTagDataTable.Merge(MyDataTable, False, MissingSchemaAction.Ignore)
        lstTags.DisplayMember = "TagName"
        lstTags.DataSource = MyTagDataTable
    End Sub

    Private Sub cmdAddTag_Click(sender As Object, e As EventArgs) Handles cmdAddTag.Click
        Dim drTag As DataRowView = TryCast(cmbTag.SelectedItem, DataRowView)
        If drTag Is Nothing OrElse MyTagDataTable.Select("TagConfigId=" & drTag("TagConfigId")).Length > 0 Then Exit Sub
        MyTagDataTable.Rows.Add(drTag("TagConfigId"), drTag("SourceId"), drTag("TagName"))
        lstTags.DisplayMember = "TagName"
        lstTags.DataSource = MyTagDataTable
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Visible = False
        RaiseEvent CloseClick(Me, e)
    End Sub
End Class
