Imports AldeBex_Class
Imports AldeBex_Functions
Imports Opc.Hda
Imports GBDAAutomation
Imports System.ComponentModel
Imports Microsoft.VisualBasic.Logging
Imports AldeBex_Class.clsMain
Imports System.Data.SQLite
Imports System.IO
Imports System.Text.RegularExpressions

Public Class Tag_Config
    ''' <summary>
    ''' Scratch buffer for SQL text and DataTable filter expressions. DisplayTags, PopulateSQLTags,
    ''' PopulateAccessTags, AddTag, the search handlers and CellEndEdit all use it, and each one
    ''' overwrites it before use, so no value carries from one method to the next.
    ''' </summary>
    Dim strQuery As String
    Dim frmWait As UserControl
    ''' <summary>
    ''' Holds the Source_Config row for the selected source, loaded by
    ''' cmbSourceType_SelectedIndexChanged. PopulateTagTree, the Populate*Tags methods and
    ''' trvSource_AfterCheck read Rows(0) directly, so a source must be selected and loaded before
    ''' any of them runs.
    ''' </summary>
    Public MySourceDataTable As DataTable
    Public MySourceTableDataTable As DataTable
    ''' <summary>
    ''' Shared scratch table that several methods reuse for query results and Select copies.
    ''' DisplayTags and PopulateSourceType dispose it in their cleanup, so it holds nothing lasting
    ''' between calls.
    ''' </summary>
    Public MyDataTable As DataTable
    ''' <summary>
    ''' Candidate tags for the tree, with one row per tag holding TagIndex (the node key) and
    ''' TagName (the node text). cmdPopulateTags_Click and trvSource_AfterCheck read its row count
    ''' for the "n of m Tags" label after a populate run.
    ''' </summary>
    Dim MyTagDatatable As DataTable
    ''' <summary>
    ''' Tag_Configuration rows for the current source, bound to the grid. AddTags and CellEndEdit
    ''' check for duplicate TagPath values against this table in memory instead of querying the
    ''' database again.
    ''' </summary>
    Dim MyDisplayDataTable As DataTable
    Dim MyDataRow As DataRow
    ''' <summary>
    ''' Id returned by the insert in AddTag. A value above zero is taken as success.
    ''' </summary>
    Dim lngRecordId As Long
    ''' <summary>
    ''' cmdDelete_Click clears this and rebuilds it as a comma-separated list of quoted TagConfigId
    ''' values. The CellContentClick handler appends tag paths to it between deletes.
    ''' </summary>
    Dim strDeleteTagName As String
#Region "DA Server Controls"
    ''' <summary>
    ''' These objects outlive PopulateTagTree so that trvSource_AfterSelect can load child nodes
    ''' later over the same OPC connection.
    ''' </summary>
    Dim clsHDAClass As clsOPCHDA
    Dim objHDAOPCServer As Opc.Hda.Server
    ''' <summary>
    ''' Collects newline-separated tag paths that failed during one Add run. cmdAddTags_Click resets
    ''' it, and AddTags and AddTag append to it.
    ''' </summary>
    Dim strTagAdditionError As String
    Dim objOPCServer As GBDAAutomation.OPCServer
    Dim clsOPCDAClass As clsOPCDA
    ''' <summary>
    ''' LoopRecursiveTree sets these three fields for each leaf node and passes them to AddTags.
    ''' </summary>
    Dim strTagPath As String
    Dim strTagId As String
    Dim strTagName As String
    Dim clsPROFICY_HISTORIAN As clsPROFICY_HISTORIAN_API
#End Region
    Private Sub Tag_Config_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Form size follows the MDI parent, and the grid takes the panel width that the source
        ' tree leaves free.
        Call modFunctions.FormSettings(Me)
        Me.Width = MdiParent.Width - 75
        Me.Height = MdiParent.Height - 100
        pnlMain.Width = Me.Width - 30
        pnlMain.Height = Me.Height - 50
        grdReportsTags.Width = pnlMain.Width - trvSource.Width - 10
        frmWait = AddPleaseWaitControl(Me)
        ' Loading is moved into a timer tick so that Load can return first and the form and its
        ' wait control can be shown before the database work starts.
        Timer1.Enabled = True
    End Sub
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Turning the timer off first makes this tick run once.
        Timer1.Enabled = False
        Try
            modFunctions.DisplayPleaseWaitControl(frmWait, True)
            modFunctions.Delay(1)
            ' Report types are loaded first. Binding the source combo can raise
            ' cmbSourceType_SelectedIndexChanged, which fills MySourceDataTable and the grid data,
            ' and InitializeGrid then defines the bound columns by DataPropertyName.
            Call mobProjectRelatedFunction.PopulateReportType(cmbReportType)
            Call PopulateSourceType()
            Call InitializeGrid()
            modFunctions.DisplayPleaseWaitControl(frmWait, False)
            If CInt(My.Application.Info.Version.ToString().Replace(".", "")) > 2009 Then
                lbltxtRecordCount.Visible = True
                lbltxtTotalTags.Visible = True
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        Finally
            ' Runs whether or not loading threw, so the wait control never stays on screen.
            frmWait.Visible = False
        End Try
    End Sub
    Private Sub DisplayTags()
        Try
            ' Joins each tag to its source to get SourceAlias for the grid, filters to the source
            ' chosen in cmbSourceType, and orders by TagName.
            strQuery = "SELECT TagConfigId,TG.SourceId,TG.TagGroup,TG.SourceType,TagName,TagPath,TagId,TagStatus,SG.SourceAlias" & _
                " FROM Tag_Configuration TG Inner Join Source_Config SG ON TG.SourceId=SG.SourceId WHERE TG.SourceId='" & cmbSourceType.SelectedValue & "'"
            strQuery = strQuery & " ORDER BY TagName"
            MyDisplayDataTable = GetSQLiteDataTable(strQuery, strConfigDBName)
            grdReportsTags.DataSource = MyDisplayDataTable
            ' The count label is updated only when the query returned a table.
            If Not MyDisplayDataTable Is Nothing Then
                lbltxtTotalTags.Text = "Total Tags: " & MyDisplayDataTable.Rows.Count.ToString()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "DISPLAY TAG RECORDS")
        Finally
            ' Disposes the shared scratch table, not MyDisplayDataTable, which stays bound to the
            ' grid.
            If Not MyDataTable Is Nothing Then
                MyDataTable.Dispose()
            End If
        End Try
    End Sub
    Private Sub PopulateSourceType()
        ' Maps SourceId to SourceAlias. Dictionary.Add throws if a SourceId appears twice.
        Dim dic As New Dictionary(Of String, String)
        MyDataTable = GetSQLiteDataTable("Select SourceId,SourceAlias FROM Source_Config Order By SourceType", strConfigDBName)
        If MyDataTable.Rows.Count > 0 Then
            For i As Integer = 0 To MyDataTable.Rows.Count - 1
                dic.Add(MyDataTable.Rows(i)("SourceId"), MyDataTable.Rows(i)("SourceAlias"))
            Next
        End If
        ' A BindingSource over a Dictionary exposes KeyValuePair items, so the alias is displayed
        ' through "Value" and the SourceId becomes SelectedValue through "Key".
        cmbSourceType.DisplayMember = "Value"
        cmbSourceType.ValueMember = "Key"
        cmbSourceType.DataSource = New BindingSource(dic, Nothing)
        ' Needs at least one source row. With an empty list, index 0 is out of range, and the
        ' exception is caught by the handler in Timer1_Tick.
        cmbSourceType.SelectedIndex = 0
        If Not MyDataTable Is Nothing Then
            MyDataTable.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds trvSource for the selected source by branching on its SourceType string. Each
    ''' branch fills the tree in its own way: SQL and file sources list columns or tag rows, OPC
    ''' sources browse the server, and the historian returns a tag table.
    ''' </summary>
    Private Sub PopulateTagTree()
        trvSource.Nodes.Clear()
        Try
            ' Copies the source type into txtSourceType. LoopRecursiveTree, AddTag and
            ' trvSource_AfterSelect read the type from there rather than from MySourceDataTable.
            txtSourceType.Text = MySourceDataTable.Rows(0)("SourceType")
            If MySourceDataTable.Rows(0)("SourceType") = "SQL" Or MySourceDataTable.Rows(0)("SourceType") = "SQL_CSV" Then
                Call PopulateSQLTags(cmbReportType.SelectedValue)
            ElseIf MySourceDataTable.Rows(0)("SourceType").ToString() = "OPC HDA" Then
                ' Any earlier HDA connection is disconnected and disposed before a new one is
                ' made, so each rebuild works on a fresh server object.
                If Not objHDAOPCServer Is Nothing Then
                    If objHDAOPCServer.IsConnected Then
                        objHDAOPCServer.Disconnect()
                        objHDAOPCServer.Dispose()
                    End If
                End If
                clsHDAClass = New clsOPCHDA
                objHDAOPCServer = clsHDAClass.ConnectOPCServer(MySourceDataTable.Rows(0)("SourceServer")) 'OPC HDA SERVER
                If Not objHDAOPCServer Is Nothing Then
                    If objHDAOPCServer.IsConnected = False Then
                        ' ConnectOPCServer may return a server that is not yet connected, so the
                        ' code connects it explicitly before browsing.
                        objHDAOPCServer.Connect()
                    End If
                    Call clsHDAClass.BrowseHDAItems(trvSource, objHDAOPCServer)
                End If
            ElseIf MySourceDataTable.Rows(0)("SourceType").ToString() = "OPC DA" Then
                If Not objOPCServer Is Nothing Then
                    ' The previous DA server is disconnected only if it reports the running state.
                    If objOPCServer.ServerState = OPCServerState.OPCRunning Then
                        objOPCServer.Disconnect()
                    End If
                End If
                clsOPCDAClass = New clsOPCDA
                objOPCServer = clsOPCDAClass.ConnectOPCServer(MySourceDataTable.Rows(0)("SourceServer").ToString())
                If Not objOPCServer Is Nothing Then
                    Call clsOPCDAClass.PopulateBranch(trvSource, objOPCServer)
                End If
            ElseIf MySourceDataTable.Rows(0)("SourceType").ToString() = "PROFICY HISTORIAN" Then
                clsPROFICY_HISTORIAN = New clsPROFICY_HISTORIAN_API
                ' The historian call takes its server, user name and password from the source row
                ' and returns a table with TagIndex and TagName columns.
                MyTagDatatable = clsPROFICY_HISTORIAN.PopulateTags(MySourceDataTable.Rows(0)("SourceServer").ToString, MySourceDataTable.Rows(0)("SourceUserName").ToString, MySourceDataTable.Rows(0)("SourcePassword").ToString)
                If Not MyTagDatatable Is Nothing Then
                    ' One root node is keyed by SourceId and labelled with the source alias, and
                    ' every listed tag becomes a child of it, keyed by TagIndex.
                    trvSource.Nodes.Add(cmbSourceType.SelectedValue, cmbSourceType.Text)
                    For i = 0 To MyTagDatatable.Rows.Count - 1
                        Try
                            ' When search text is present, only tags whose name contains it are
                            ' added. String.Contains is case-sensitive, so "flow" does not match
                            ' "Flow".
                            If txtTreeSearch.Text <> String.Empty And Not MyTagDatatable.Rows(i)("TagName").ToString.Contains(txtTreeSearch.Text) Then Continue For
                            ' If a single row throws, it is skipped and the remaining tags are
                            ' still added.
                            trvSource.Nodes.Item(0).Nodes.Add(MyTagDatatable.Rows(i)("TagIndex").ToString(), MyTagDatatable.Rows(i)("TagName"))
                        Catch ex As Exception

                        End Try
                    Next
                    If Not MyTagDatatable Is Nothing Then
                        MyTagDatatable.Dispose()
                    End If
                End If
            ElseIf MySourceDataTable.Rows(0)("SourceType").ToString = "MS ACCESS" Or MySourceDataTable.Rows(0)("SourceType").ToString = "SQL LITE" Then
                ' MS ACCESS and SQL LITE sources share PopulateAccessTags, which turns the columns
                ' of a table into tags.
                Call PopulateAccessTags(String.Empty)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Builds a two-column TagIndex/TagName table from the SQL source and then fills the tree. A
    ''' custom query or a C/B, PCSA or PCSE table type yields one tag per result column, while PCS
    ''' and the other types read tag rows from a tag table.
    ''' </summary>
    Private Sub PopulateSQLTags(ByVal strReportType As String)
        Dim strSourceId As String = MySourceDataTable.Rows(0)("SourceId")
        ' Sets the shared connection string before the GetDataTable calls below.
        strSqlConnectionString = GetSqlconnectionString(strSourceId)
        ' Appending "" turns a DBNull CustomQuery into an empty string, so a null and a blank
        ' query both fall through to the TableType branches.
        If (MySourceDataTable.Rows(0)("CustomQuery") & "") <> "" Then
            strQuery = MySourceDataTable.Rows(0)("CustomQuery")
            ' Keeps only the text before the first semicolon, so "SELECT a FROM t; SELECT b FROM
            ' u" runs as "SELECT a FROM t".
            If strQuery.Contains(";") Then
                strQuery = strQuery.Split(";")(0)
            End If
            ' Report placeholders have no context here. Date placeholders get the current time as
            ' a quoted literal and text placeholders get '', so the query still parses. Only the
            ' column names of the result are used.
            strQuery = strQuery.Replace("{FromDateTime}", "'" & TranslateDateTime(Now()) & "'")
            strQuery = strQuery.ToString.Replace("{ToDateTime}", "'" & TranslateDateTime(Now()) & "'")
            strQuery = strQuery.Replace("{ReportType}", "''")
            strQuery = strQuery.Replace("{ReportName}", "''")
            strQuery = strQuery.Replace("{ReportCode}", "''")
            strQuery = strQuery.Replace("{Unit_Name}", "''")
            strQuery = strQuery.Replace("{Unit_Code}", "''")
            strQuery = strQuery.Replace("{Unit_Desc}", "''")
            strQuery = strQuery.Replace("{Sub_Unit_Name}", "''")
            strQuery = strQuery.Replace("{Sub_Unit_Code}", "''")
            strQuery = strQuery.Replace("{Sub_Unit_Desc}", "''")
            strQuery = strQuery.Replace("{ProductName}", "''")
            strQuery = strQuery.Replace("{ProductCode}", "''")
            strQuery = strQuery.Replace("{BatchNo}", "''")
            strQuery = strQuery.Replace("{BatchId}", "''")
            strQuery = strQuery.Replace("{BatchStartTime}", "'" & TranslateDateTime(Now()) & "'")
            strQuery = strQuery.ToString.Replace("{BatchEndTime}", "'" & TranslateDateTime(Now()) & "'")
            strQuery = strQuery.Replace("{ShiftStartTime}", "'" & TranslateDateTime(Now()) & "'")
            strQuery = strQuery.ToString.Replace("{ShiftEndTime}", "'" & TranslateDateTime(Now()) & "'")
            MyDataTable = GetDataTable(strQuery)
            MyTagDatatable = New DataTable()
            MyTagDatatable.Columns.Add("TagIndex", GetType(String))
            MyTagDatatable.Columns.Add("TagName", GetType(String))
            ' Each result column becomes one tag whose index and name are both the column name.
            ' For example, columns Time, Flow and Temp give three tags.
            For i As Integer = 0 To MyDataTable.Columns.Count - 1
                MyTagDatatable.Rows.Add()
                MyTagDatatable.Rows(MyTagDatatable.Rows.Count - 1)("TagIndex") = MyDataTable.Columns(i).ColumnName
                MyTagDatatable.Rows(MyTagDatatable.Rows.Count - 1)("TagName") = MyDataTable.Columns(i).ColumnName
            Next
        ElseIf MySourceDataTable.Rows(0)("TableType") = "C" Or MySourceDataTable.Rows(0)("TableType") = "B" Then
            ' The condition "1 <> 1" is never true, so the query returns no rows but still carries
            ' the table's column schema.
            strQuery = "Select * from " & MySourceDataTable.Rows(0)("DataTable") & " Where 1 <> 1"
            MyDataTable = GetDataTable(strQuery)
            MyTagDatatable = New DataTable()
            MyTagDatatable.Columns.Add("TagIndex", GetType(String))
            MyTagDatatable.Columns.Add("TagName", GetType(String))
            For i As Integer = 0 To MyDataTable.Columns.Count - 1
                MyTagDatatable.Rows.Add()
                MyTagDatatable.Rows(MyTagDatatable.Rows.Count - 1)("TagIndex") = MyDataTable.Columns(i).ColumnName
                MyTagDatatable.Rows(MyTagDatatable.Rows.Count - 1)("TagName") = MyDataTable.Columns(i).ColumnName
            Next
        ElseIf MySourceDataTable.Rows(0)("TableType").ToString() = "PCS" Then
            ' Reads tag rows from a table in the [IS] schema. The configured id and path columns
            ' are aliased to TagIndex and TagName so the shared tree-filling loop below can read
            ' them.
            strQuery = "Select " & MySourceDataTable.Rows(0)("TagIdCol") & " As TagIndex," & MySourceDataTable.Rows(0)("TagPathCol") & " AS TagName FROM [IS].[" & MySourceDataTable.Rows(0)("TagTable") & "] Order By " & MySourceDataTable.Rows(0)("TagPathCol")
            MyTagDatatable = GetDataTable(strQuery)
        ElseIf MySourceDataTable.Rows(0)("TableType").ToString() = "PCSA" Or MySourceDataTable.Rows(0)("TableType").ToString() = "PCSE" Then
            ' Runs a stored procedure with the project UID stored in the source's BadQualityValue
            ' field and a fixed time range. As with the custom query, only the column names of the
            ' result are kept as tags.
            strQuery = "EXEC [IS].[udsp_getMessageTable]
		                @projectUID = '" & MySourceDataTable.Rows(0)("BadQualityValue").ToString() & "',
		                @lcid = 1033,
		                @timeBegin = N'1900-01-01 00:00:00',
		                @timeEnd = N'1900-01-01 00:00:00',
		                @ExpressionCondition='',
		                @maxcount = 100"
            MyDataTable = GetDataTable(strQuery)
            MyTagDatatable = New DataTable()
            MyTagDatatable.Columns.Add("TagIndex", GetType(String))
            MyTagDatatable.Columns.Add("TagName", GetType(String))
            For i As Integer = 0 To MyDataTable.Columns.Count - 1
                MyTagDatatable.Rows.Add()
                MyTagDatatable.Rows(MyTagDatatable.Rows.Count - 1)("TagIndex") = MyDataTable.Columns(i).ColumnName
                MyTagDatatable.Rows(MyTagDatatable.Rows.Count - 1)("TagName") = MyDataTable.Columns(i).ColumnName
            Next
        Else
            ' Same as the PCS branch, but the tag table is named without a schema.
            strQuery = "Select " & MySourceDataTable.Rows(0)("TagIdCol") & " As TagIndex," & MySourceDataTable.Rows(0)("TagPathCol") & " AS TagName FROM [" & MySourceDataTable.Rows(0)("TagTable") & "] Order By " & MySourceDataTable.Rows(0)("TagPathCol")
            MyTagDatatable = GetDataTable(strQuery)
        End If
        ' When no tag table was produced, the method returns before any root node is added, so the
        ' tree stays empty.
        If MyTagDatatable Is Nothing Then Exit Sub
        trvSource.Nodes.Add(cmbSourceType.SelectedValue, cmbSourceType.Text)

        For i = 0 To MyTagDatatable.Rows.Count - 1
            Try
                ' Applies the same case-sensitive search filter and per-row error skip as the
                ' historian branch of PopulateTagTree.
                If txtTreeSearch.Text <> String.Empty And Not MyTagDatatable.Rows(i)("TagName").ToString.Contains(txtTreeSearch.Text) Then Continue For
                trvSource.Nodes.Item(0).Nodes.Add(MyTagDatatable.Rows(i)("TagIndex").ToString(), MyTagDatatable.Rows(i)("TagName"))
            Catch ex As Exception

            End Try
        Next
        If Not MyTagDatatable Is Nothing Then
            MyTagDatatable.Dispose()
        End If
    End Sub
    Private Sub PopulateAccessTags(ByVal strReportType As String)
        Dim strSourceId As String = MySourceDataTable.Rows(0)("SourceId")
        ' Only MS ACCESS needs a connection string. For SQL LITE the SourceServer field is passed
        ' to GetSQLiteDataTable as the database file.
        If MySourceDataTable.Rows(0)("SourceType").ToString = "MS ACCESS" Then strSqlConnectionString = GetAccessConnectionString(strSourceId)
        ' Placeholders are handled as in PopulateSQLTags: everything after the first semicolon is
        ' dropped, dates become the current time, and text values become ''.
        If (MySourceDataTable.Rows(0)("CustomQuery") & "") <> "" Then
            strQuery = MySourceDataTable.Rows(0)("CustomQuery")
            If strQuery.Contains(";") Then
                strQuery = strQuery.Split(";")(0)
            End If
            strQuery = strQuery.Replace("{FromDateTime}", "'" & TranslateDateTime(Now()) & "'")
            strQuery = strQuery.ToString.Replace("{ToDateTime}", "'" & TranslateDateTime(Now()) & "'")
            strQuery = strQuery.Replace("{ReportType}", "''")
            strQuery = strQuery.Replace("{ReportName}", "''")
            strQuery = strQuery.Replace("{ReportCode}", "''")
            strQuery = strQuery.Replace("{Unit_Name}", "''")
            strQuery = strQuery.Replace("{Unit_Code}", "''")
            strQuery = strQuery.Replace("{Unit_Desc}", "''")
            strQuery = strQuery.Replace("{Sub_Unit_Name}", "''")
            strQuery = strQuery.Replace("{Sub_Unit_Code}", "''")
            strQuery = strQuery.Replace("{Sub_Unit_Desc}", "''")
            strQuery = strQuery.Replace("{ProductName}", "''")
            strQuery = strQuery.Replace("{ProductCode}", "''")
            strQuery = strQuery.Replace("{BatchNo}", "''")
            strQuery = strQuery.Replace("{BatchId}", "''")
            strQuery = strQuery.Replace("{BatchStartTime}", "'" & TranslateDateTime(Now()) & "'")
            strQuery = strQuery.ToString.Replace("{BatchEndTime}", "'" & TranslateDateTime(Now()) & "'")
        Else
            ' Without a custom query, the configured data table is read as a whole. Only its
            ' column names are used below.
            strQuery = "Select * from " & MySourceDataTable.Rows(0)("DataTable")
        End If
        If MySourceDataTable.Rows(0)("SourceType").ToString = "SQL LITE" Then
            ' The engine's SQLite source: a database file whose table has one column per tag.
            MyDataTable = GetSQLiteDataTable(strQuery, MySourceDataTable.Rows(0)("SourceServer") & "", False)
        Else
            MyDataTable = GetAccessDataTable(strQuery, strSqlConnectionString)
        End If
        If Not MyDataTable Is Nothing Then
            ' A result with no columns adds nothing to the tree, not even a root node.
            If MyDataTable.Columns.Count > 0 Then
                MyTagDatatable = New DataTable()
                MyTagDatatable.Columns.Add("TagIndex", GetType(String))
                MyTagDatatable.Columns.Add("TagName", GetType(String))
                ' Each column name becomes both the key and the text of a tag node under a single
                ' root node for the source.
                For i As Integer = 0 To MyDataTable.Columns.Count - 1
                    MyTagDatatable.Rows.Add()
                    MyTagDatatable.Rows(MyTagDatatable.Rows.Count - 1)("TagIndex") = MyDataTable.Columns(i).ColumnName
                    MyTagDatatable.Rows(MyTagDatatable.Rows.Count - 1)("TagName") = MyDataTable.Columns(i).ColumnName
                Next

                If MyTagDatatable Is Nothing Then Exit Sub
                trvSource.Nodes.Add(cmbSourceType.SelectedValue, cmbSourceType.Text)
                For i = 0 To MyTagDatatable.Rows.Count - 1
                    Try
                        If txtTreeSearch.Text <> String.Empty And Not MyTagDatatable.Rows(i)("TagName").ToString.Contains(txtTreeSearch.Text) Then Continue For
                        trvSource.Nodes.Item(0).Nodes.Add(MyTagDatatable.Rows(i)("TagIndex").ToString(), MyTagDatatable.Rows(i)("TagName"))
                    Catch ex As Exception

                    End Try
                Next
                If Not MyTagDatatable Is Nothing Then
                    MyTagDatatable.Dispose()
                End If

            End If
        End If
    End Sub
    ''' <summary>
    ''' Depth-first walk that sets every descendant of the given node to the same checked state.
    ''' </summary>
    Private Sub CheckChildNodes(ByVal parent As TreeNode, ByVal [checked] As Boolean)
        For Each n As TreeNode In parent.Nodes
            n.Checked = [checked]
            If n.Nodes.Count > 0 Then
                Me.CheckChildNodes(n, [checked])
            End If
        Next
    End Sub
    Private Sub InitializeGrid()
        Try
            ' Turning off automatic columns means the grid shows only the columns defined below,
            ' bound by DataPropertyName to the fields of the DisplayTags query. Cell positions are
            ' relied on elsewhere: cmdDelete_Click reads Cells(0) as TagConfigId and Cells(5) as
            ' TagName.
            grdReportsTags.AutoGenerateColumns = False
            grdReportsTags.AllowUserToAddRows = False
            grdReportsTags.Columns.Clear()
            Dim Col As DataGridViewColumn = New DataGridViewColumn
            Col = New DataGridViewTextBoxColumn
            Col.HeaderText = "Tag" & vbNewLine & "ConfigId"
            Col.DataPropertyName = "TagConfigId"
            ' Column index 0. CellEndEdit ignores edits at index 0 or below.
            Col.Name = "TagConfigId"
            Col.Width = 75
            Col.Visible = True
            Col.ReadOnly = True
            grdReportsTags.Columns.Add(Col)
            '
            Col = New DataGridViewTextBoxColumn
            Col.HeaderText = "SourceId"
            Col.DataPropertyName = "SourceId"
            Col.Name = "SourceId"
            Col.Width = Col.MinimumWidth ' hidden; Mono refuses a width below MinimumWidth
            Col.Visible = False
            grdReportsTags.Columns.Add(Col)
            '
            Col = New DataGridViewTextBoxColumn
            Col.HeaderText = "Group"
            Col.DataPropertyName = "TagGroup"
            Col.Name = "TagGroup"
            Col.Width = 60
            Col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            Col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Col.ReadOnly = True
            grdReportsTags.Columns.Add(Col)
            '
            Col = New DataGridViewTextBoxColumn
            Col.HeaderText = "Type"
            Col.DataPropertyName = "SourceType"
            Col.Name = "Type"
            Col.Width = 75
            Col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            Col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Col.ReadOnly = True
            grdReportsTags.Columns.Add(Col)
            '
            Col = New DataGridViewTextBoxColumn
            Col.HeaderText = "Source"
            Col.DataPropertyName = "SourceAlias"
            Col.Name = "SourceAlias"
            Col.Width = 150
            Col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            Col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Col.ReadOnly = True
            Col.DefaultCellStyle.WrapMode = DataGridViewTriState.True
            grdReportsTags.Columns.Add(Col)
            '
            Col = New DataGridViewTextBoxColumn
            ' TagName and TagPath are the only editable columns. CellEndEdit writes their edits
            ' back to Tag_Configuration.
            Col.HeaderText = "Tag Name"
            Col.DataPropertyName = "TagName"
            Col.Name = "TagName"
            Col.Width = 200
            Col.ReadOnly = False
            Col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            Col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Col.DefaultCellStyle.WrapMode = DataGridViewTriState.True
            grdReportsTags.Columns.Add(Col)
            '
            Col = New DataGridViewTextBoxColumn
            Col.HeaderText = "Tag Path"
            Col.DataPropertyName = "TagPath"
            Col.Name = "TagPath"
            Col.Width = 280
            Col.ReadOnly = False
            Col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            Col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            Col.DefaultCellStyle.WrapMode = DataGridViewTriState.True
            grdReportsTags.Columns.Add(Col)
            '
            Col = New DataGridViewTextBoxColumn
            ' The tag id is shown read-only, but CellEndEdit still writes its current value back
            ' whenever another cell in the row is edited.
            Col.HeaderText = "Tag Id"
            Col.DataPropertyName = "TagId"
            Col.Name = "TagId"
            Col.Width = 100
            Col.ReadOnly = True
            Col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            Col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Col.DefaultCellStyle.WrapMode = DataGridViewTriState.True
            grdReportsTags.Columns.Add(Col)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub
    Private Sub cmdTreeSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdTreeSearch.Click
        ' Rebuilds the tree with the search text as a filter, then selects the first node whose
        ' text equals the search text exactly, if one exists.
        PopulateTagTree()
        If txtTreeSearch.Text = String.Empty Then Exit Sub
        If Not SearchTheTreeView(trvSource, txtTreeSearch.Text) Is Nothing Then
            trvSource.SelectedNode = SearchTheTreeView(trvSource, txtTreeSearch.Text)
        End If
    End Sub
    Private Sub cmdAddTags_Click(sender As Object, e As EventArgs) Handles cmdAddTags.Click
        Dim blnSelected As Boolean

        Try
            blnSelected = False
            ' Failures are gathered across the whole tree walk and reported in a single message at
            ' the end.
            strTagAdditionError = String.Empty
            blnSelected = False
            ' Starts at the tree's root collection, so nodes at every level are visited.
            LoopRecursiveTree(trvSource.Nodes)
            If strTagAdditionError = String.Empty Then
                MsgBox("TAGS ADDED SUCESSFULLY", MsgBoxStyle.Information)
            Else
                MsgBox("BELOW TAGS ADDITION FAILED DUE TO ERROR OR TAG ALREADY EXSIST" & vbNewLine & vbNewLine &
                       strTagAdditionError, MsgBoxStyle.Information)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Recursive walk that adds every checked leaf node as a tag. Nodes with children are treated
    ''' as branches and only recursed into. A node whose children have not been loaded has no
    ''' children yet, so it counts as a leaf.
    ''' </summary>
    Private Sub LoopRecursiveTree(colNodes As TreeNodeCollection)
        ' From the tree's own nodes, so that tags an OPC server lists at its root are added too.
        For Each TnChild As TreeNode In colNodes
            If TnChild.GetNodeCount(True) > 0 Then
                LoopRecursiveTree(TnChild.Nodes)
            Else
                ' Name, path and id depend on the source type. OPC HDA takes the path from the
                ' ItemIdentifier stored in the node's Tag. OPC DA uses the node key as the path.
                ' Other sources use the node text as the path and the node key (TagIndex) as the
                ' TagId.
                If txtSourceType.Text = "OPC HDA" Then
                    strTagName = TnChild.Text
                    strTagPath = CType(TnChild.Tag, Opc.ItemIdentifier).ItemName
                    strTagId = Nothing
                ElseIf txtSourceType.Text = "OPC DA" Then
                    strTagName = TnChild.Text
                    strTagPath = TnChild.Name
                    strTagId = Nothing
                Else
                    strTagName = TnChild.Text
                    strTagPath = TnChild.Text
                    strTagId = TnChild.Name
                End If
                ' The name, path and id fields are assigned before this check, so an unchecked
                ' leaf still overwrites them but is never added.
                If TnChild.Checked = False Then Continue For
                ' Success is detected by the error text staying unchanged. For example, if it is
                ' "" before and "" after, the tag was added and an audit entry is written. If the
                ' tag's path was appended, no entry is written.
                Dim strPrevAdditionError As String = strTagAdditionError
                Call AddTags(strTagName, strTagId, strTagPath)
                If strTagAdditionError = strPrevAdditionError Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Tag Config", "", "Source ->" & cmbSourceType.Text & " Report-> " & cmbReportType.Text & " Tag Name-> " & ReplaceStr1(strTagName.Trim()) & " New Tag Added Successfully", String.Empty)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Adds a tag only if no row in MyDisplayDataTable already has the same TagPath. Otherwise the
    ''' path is appended to strTagAdditionError. The check covers every tag of the current source,
    ''' whatever its group.
    ''' </summary>
    Private Sub AddTags(ByVal strTagName As String, ByVal strTagId As String, ByVal strTagPath As String)
        MyDataTable = Nothing
        Try
            If MyDisplayDataTable.Rows.Count > 0 Then
                ' Single quotes are doubled for the filter expression, so a path like A'B is
                ' matched as 'A''B'. CopyToDataTable throws when nothing matches, and the Catch
                ' turns that into Nothing, which leads to AddTag below.
                MyDataTable = MyDisplayDataTable.Select("TagPath='" & Replace(strTagPath, "'", "''") & "'").CopyToDataTable()
            End If
        Catch ex As Exception
            MyDataTable = Nothing
        End Try
        If Not MyDataTable Is Nothing Then
            If MyDataTable.Rows.Count = 0 Then
                AddTag(strTagName, strTagId, strTagPath)
            Else
                ' A newline is added only between entries, so the list has no leading blank line.
                If Not strTagAdditionError = String.Empty Then
                    strTagAdditionError += vbNewLine
                End If
                strTagAdditionError += strTagPath
            End If
        Else
            AddTag(strTagName, strTagId, strTagPath)
        End If
    End Sub
    ''' <summary>
    ''' Inserts one Tag_Configuration row for the current source and report group. On success it
    ''' adds the same row to MyDisplayDataTable instead of reloading the grid from the database.
    ''' </summary>
    Private Sub AddTag(ByVal strTagName As String, ByVal strTagId As String, ByVal strTagPath As String)
        strQuery = "Insert into Tag_Configuration (SourceId,SourceType,TagGroup,TagName,TagPath,TagId,CreatedBy,ModifedBy)"
        ' When strTagId is Nothing, the IIf yields DBNull, which VB string concatenation treats as
        ' an empty string, so the TagId value written is ''.
        strQuery = strQuery & " VALUES ('" & cmbSourceType.SelectedValue & "','" & txtSourceType.Text & "','" & cmbReportType.SelectedValue & "', '" & Replace(strTagName, "'", "''") & "','" & Replace(strTagPath, "'", "''") & "','" & IIf(strTagId Is Nothing, DBNull.Value, Replace(strTagId, "'", "''")) & "','" & strLoginName & "','" & strLoginName & "')"
        lngRecordId = InsertSQLLiteRecordQuery(strQuery, strConfigDBName, True)
        If lngRecordId > 0 Then
            MyDataRow = MyDisplayDataTable.NewRow
            MyDataRow("TagConfigId") = lngRecordId
            MyDataRow("TagGroup") = cmbReportType.SelectedValue
            MyDataRow("SourceId") = cmbSourceType.SelectedValue
            MyDataRow("SourceType") = txtSourceType.Text
            MyDataRow("SourceAlias") = cmbSourceType.Text
            MyDataRow("TagName") = strTagName
            MyDataRow("TagPath") = strTagPath
            ' In the in-memory row, a missing id is stored as DBNull. CellEndEdit reads DBNull as
            ' an empty id.
            MyDataRow("TagId") = IIf(strTagId Is Nothing, DBNull.Value, strTagId)
            MyDataRow("TagStatus") = 0
            MyDisplayDataTable.Rows.Add(MyDataRow)
            MyDisplayDataTable.AcceptChanges()
            ' DefaultView.ToTable returns a new table sorted by TagName. MyDisplayDataTable is
            ' switched to that table and the grid is rebound to it.
            MyDisplayDataTable.DefaultView.Sort = "TagName ASC"
            MyDisplayDataTable = MyDisplayDataTable.DefaultView.ToTable()
            grdReportsTags.DataSource = MyDisplayDataTable
        Else
            ' A failed insert is reported the same way as a duplicate, by appending its path to
            ' the error list.
            If Not strTagAdditionError = String.Empty Then
                strTagAdditionError += vbNewLine
            End If
            strTagAdditionError += strTagPath
        End If
    End Sub
    Private Sub grdReportsTags_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdReportsTags.CellContentClick
        If Not strDeleteTagName = String.Empty Then
            strDeleteTagName += vbNewLine
        End If
        ' Appends the clicked row's TagPath to the field. cmdDelete_Click clears the field before
        ' building its own list.
        strDeleteTagName &= grdReportsTags.Rows(e.RowIndex).Cells("TagPath").Value
    End Sub
    ''' <summary>
    ''' Deletes every selected grid row by TagConfigId in one statement, reloads the grid, and
    ''' writes an audit entry.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDelete.Click
        If MsgBox("ARE YOU SURE YOU WANT DELETE SELECTED TAGS", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        strDeleteTagName = String.Empty
        Dim strTagName As String = String.Empty
        For Each row As DataGridViewRow In grdReportsTags.Rows
            If row.Selected Then
                If Not strDeleteTagName = String.Empty Then
                    strDeleteTagName += ","
                End If
                ' Builds a quoted IN list from column 0. For example, selected ids 4 and 9 give
                ' '4','9'.
                strDeleteTagName = strDeleteTagName & "'" & row.Cells(0).Value & "'"
                ' Holds the TagName of the last selected row reached in the loop, and that name is
                ' the one written to the audit trail.
                strTagName = CStr(row.Cells(5).Value)
            End If
        Next
        If strDeleteTagName = String.Empty Then
            MsgBox("PLEASE SELECT RECORDS TO DELETE", MsgBoxStyle.Information)
            grdReportsTags.Focus()
            Exit Sub
        End If
        ' The grid is reloaded and the audit entry written only when the update helper returns 1.
        If UpdateSQLLiteTabelQuery("DELETE FROM Tag_Configuration WHERE TagConfigId IN (" & strDeleteTagName & ")", strConfigDBName, True) = 1 Then
            DisplayTags()
            UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Tag Config", "", "Source ->" & cmbSourceType.Text & " Report-> " & cmbReportType.Text & " Tag Name-> " & ReplaceStr1(strTagName.Trim()) & " Tag Deleted Successfully", String.Empty)
            MsgBox("RECORDS DELETE SUCESSFULLY", MsgBoxStyle.Information)
        End If
    End Sub
    Private Sub cmdTagSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdTagSearch.Click
        If MyDisplayDataTable Is Nothing Then Exit Sub
        If MyDisplayDataTable.Rows.Count = 0 Then Exit Sub
        ' Blank search text restores the full table to the grid.
        If txtSearchTags.Text.Trim() = String.Empty Then
            grdReportsTags.DataSource = MyDisplayDataTable
        Else
            ' Matches the trimmed text anywhere in the group, source alias, tag name or tag path,
            ' using a DataTable LIKE filter on the in-memory rows.
            strQuery = "TagGroup like '%" & ReplaceStr1(txtSearchTags.Text.Trim()) & "%'"
            strQuery = strQuery & " OR SourceAlias like '%" & ReplaceStr1(txtSearchTags.Text.Trim()) & "%'"
            strQuery = strQuery & " OR TagName like '%" & ReplaceStr1(txtSearchTags.Text.Trim()) & "%'"
            strQuery = strQuery & " OR TagPath like '%" & ReplaceStr1(txtSearchTags.Text.Trim()) & "%'"
            Try
                ' CopyToDataTable throws when no row matches, so an empty result leaves the grid
                ' with no data source.
                MyDataTable = MyDisplayDataTable.Select(strQuery).CopyToDataTable
                grdReportsTags.DataSource = MyDataTable
            Catch ex As Exception
                grdReportsTags.DataSource = Nothing
            End Try
        End If
    End Sub
    Private Sub cmdPopulateTags_Click(sender As Object, e As EventArgs) Handles cmdPopulateTags.Click
        If cmbSourceType.SelectedIndex = -1 Then
            MsgBox("PLEASE SELECT SOURCE", MsgBoxStyle.Information)
            cmbSourceType.Focus()
            Exit Sub
        ElseIf cmbReportType.SelectedIndex <= 0 Then
            MsgBox("PLEASE SELECT REPORT TYPE", MsgBoxStyle.Information)
            cmbReportType.Focus()
            Exit Sub
        End If
        modFunctions.DisplayPleaseWaitControl(frmWait, True)
        modFunctions.Delay(1)
        PopulateTagTree()
        If Not MyTagDatatable Is Nothing AndAlso MyTagDatatable.Rows.Count > 0 Then
            ' Shows zero checked out of the number of candidate tags. trvSource_AfterCheck updates
            ' the first number as nodes are checked.
            lbltxtRecordCount.Text = "0 of " & MyTagDatatable.Rows.Count.ToString() & " Tags"
        Else
            lbltxtRecordCount.Text = "0 of 0 Tags"
        End If
        modFunctions.DisplayPleaseWaitControl(frmWait, False)
    End Sub
    ''' <summary>
    ''' For OPC sources, child items are loaded when a node is selected. The connection and helper
    ''' objects kept from PopulateTagTree are used for this.
    ''' </summary>
    Private Sub trvSource_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles trvSource.AfterSelect
        If txtSourceType.Text = "OPC HDA" Then
            Call clsHDAClass.GetChildTags(trvSource, objHDAOPCServer)
        ElseIf txtSourceType.Text = "OPC DA" Then
            Call clsOPCDAClass.PopulateChildLeaf(trvSource, objOPCServer)
        End If
    End Sub
    Private Sub pnlMain_Paint(sender As Object, e As PaintEventArgs) Handles pnlMain.Paint
    End Sub
    Private Sub cmbSourceType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSourceType.SelectedIndexChanged
        If cmbSourceType.SelectedIndex < 0 Then Exit Sub
        ' Each change of source resets the report type to the entry whose value is "DL".
        cmbReportType.SelectedValue = "DL"
        strQuery = " Select * FROM Source_Config Where SourceId='" & cmbSourceType.SelectedValue & "' ORDER BY SourceAlias"
        ' Loads the full Source_Config row for the new source, which the tree methods then read
        ' through Rows(0).
        MySourceDataTable = GetSQLiteDataTable(strQuery, strConfigDBName)
        If MySourceDataTable Is Nothing Then Exit Sub
        If MySourceDataTable.Rows.Count = 0 Then Exit Sub
        txtSourceType.Text = MySourceDataTable.Rows(0)("SourceType")
        modFunctions.DisplayPleaseWaitControl(frmWait, True)
        modFunctions.Delay(1)
        ' Only the grid of configured tags is reloaded. The source tree is rebuilt later, when
        ' Populate or a tree search runs.
        DisplayTags()
        modFunctions.DisplayPleaseWaitControl(frmWait, False)
    End Sub
    Private Sub trvSource_AfterCheck(sender As Object, e As TreeViewEventArgs) Handles trvSource.AfterCheck
        ' Checks set by code arrive with Action Unknown. Skipping those stops
        ' CheckedUncheckedPropagateTreeNode from re-entering this handler for every node it
        ' changes.
        If e.Action <> TreeViewAction.Unknown Then
            Call CheckedUncheckedPropagateTreeNode(e.Node, e.Node.Checked)
            If Not trvSource Is Nothing Then
                If trvSource.Nodes.Count > 0 Then
                    ' For OPC sources, the total counts every tree node, branches included. Other
                    ' sources use the candidate tag count. For example, three checked leaves out
                    ' of ten tags read "3 of 10 Tags".
                    If MySourceDataTable.Rows(0)("SourceType") = "OPC HDA" Or MySourceDataTable.Rows(0)("SourceType") = "OPC DA" Then
                        lbltxtRecordCount.Text = TreeviewCheckedNodesCount(trvSource.Nodes) & " of " & trvSource.GetNodeCount(True) & " Tags"
                    Else
                        lbltxtRecordCount.Text = TreeviewCheckedNodesCount(trvSource.Nodes) & " of " & MyTagDatatable.Rows.Count.ToString() & " Tags"
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Copies a node's checked state to all of its descendants and to every ancestor up to the
    ''' root. Checking one leaf checks its whole parent chain, and unchecking it unchecks that chain
    ''' too. Because the ancestors change through code, their siblings are not touched.
    ''' </summary>
    Private Sub CheckedUncheckedPropagateTreeNode(ByVal currentNode As System.Windows.Forms.TreeNode, ByVal nodeChecked As Boolean)
        Dim treeNode As System.Windows.Forms.TreeNode
        For Each treeNode In currentNode.Nodes
            treeNode.Checked = nodeChecked
            CheckedUncheckedPropagateTreeNode(treeNode, nodeChecked)
        Next
        Dim rootNode As System.Windows.Forms.TreeNode = currentNode.Parent
        While Not rootNode Is Nothing
            rootNode.Checked = nodeChecked
            rootNode = rootNode.Parent
        End While
    End Sub
    Private Sub txtTagSearch_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTreeSearch.KeyPress
        ' Pressing Enter, character 13, rebuilds the tree with the current search text as a
        ' filter.
        If e.KeyChar = Chr(13) Then
            PopulateTagTree()
        End If
    End Sub
    Private Sub grdReportsTags_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles grdReportsTags.CellPainting
        'e.RowIndex = -1 ensures those painting events on column headers
        If e.RowIndex = -1 AndAlso e.ColumnIndex > -1 Then
            Dim border As Rectangle = e.CellBounds
            ' Header cells are painted only in the lower half of their bounds. For example, a
            ' 40-pixel header at Y 0 is painted from Y 20 with a height of 20. With an odd height,
            ' CInt's rounding decides the split.
            border.Y = CInt(border.Y + e.CellBounds.Height / 2)
            border.Height = CInt(e.CellBounds.Height / 2)
            e.PaintBackground(border, True)
            e.PaintContent(border)
            e.Handled = True
        End If
    End Sub
    Private Sub grdReportsTags_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles grdReportsTags.CellEndEdit
        ' Skips the header row and column 0, the TagConfigId column.
        If e.RowIndex < 0 Or e.ColumnIndex <= 0 Then Exit Sub
        Try
            MyDataTable = Nothing
            ' Searches for another row of the same source with the edited TagPath but a different
            ' TagConfigId.
            strQuery = "TagPath='" & ReplaceStr1(CStr(grdReportsTags.Rows(e.RowIndex).Cells("TagPath").Value)) & "'"
            strQuery = strQuery & " AND SourceId ='" & grdReportsTags.Rows(e.RowIndex).Cells("SourceId").Value & "'"
            strQuery = strQuery & " AND TagConfigId <> '" & grdReportsTags.Rows(e.RowIndex).Cells("TagConfigId").Value & "'"
            ' CopyToDataTable throws when there is no such row. The empty Catch then lets the
            ' update below go ahead.
            MyDataTable = MyDisplayDataTable.Select(strQuery).CopyToDataTable()
            If MyDataTable.Rows.Count > 0 Then
                MsgBox("TAG PATH ALREADY EXSIST", MsgBoxStyle.Information)
                ' On a duplicate, the name, path and id cells are reset from the
                ' MyDisplayDataTable row with this TagConfigId, and no update is sent.
                MyDataRow = MyDisplayDataTable.Select("TagConfigId = '" & grdReportsTags.Rows(e.RowIndex).Cells("TagConfigId").Value & "'")(0)
                grdReportsTags.Rows(e.RowIndex).Cells("TagPath").Value = MyDataRow("TagPath")
                grdReportsTags.Rows(e.RowIndex).Cells("TagName").Value = MyDataRow("TagName")
                grdReportsTags.Rows(e.RowIndex).Cells("TagId").Value = MyDataRow("TagId")
                grdReportsTags.Focus()
                MyDataTable.Dispose()
                Exit Sub
            End If
        Catch ex As Exception
        End Try
        If Not MyDataTable Is Nothing Then
            MyDataTable.Dispose()
        End If
        ' Reads a DBNull TagId as empty. An empty id then goes through IIf to DBNull, which
        ' concatenates as '' in the statement.
        If IsDBNull(grdReportsTags.Rows(e.RowIndex).Cells("TagId").Value) Then
            strTagId = String.Empty
        Else
            strTagId = grdReportsTags.Rows(e.RowIndex).Cells("TagId").Value
        End If
        strQuery = " Update Tag_Configuration SET TagName='" & ReplaceStr1(CStr(grdReportsTags.Rows(e.RowIndex).Cells("TagName").Value)) & "',TagPath='" & ReplaceStr1(CStr(grdReportsTags.Rows(e.RowIndex).Cells("TagPath").Value)) & "',TagId='" & IIf(strTagId = String.Empty, DBNull.Value, Replace(strTagId, "'", "''")) & "'"
        ' TagConfigId is written unquoted, as a numeric key.
        strQuery = strQuery & " WHERE TagConfigId=" & grdReportsTags.Rows(e.RowIndex).Cells("TagConfigId").Value
        ' The success message is shown only when the update helper returns 1.
        If UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True) = 1 Then
            MsgBox("RECORDS UPDATED SUCESSFULLY", MsgBoxStyle.Information)
        End If
    End Sub
    ''' <summary>
    ''' Collects matches from SearchTheTreeView and its recursive helper. It is cleared at the start
    ''' of each search.
    ''' </summary>
    Dim NodesThatMatch As New List(Of TreeNode)
    ''' <summary>
    ''' Depth-first, pre-order search over the whole tree that returns the first node whose text
    ''' exactly equals the search text, or Nothing. For example, with a root "Src" whose children
    ''' are "Flow" and "Temp", searching "Temp" returns the second child.
    ''' </summary>
    Private Function SearchTheTreeView(ByVal TV As TreeView, ByVal TextToFind As String) As TreeNode
        NodesThatMatch.Clear()
        ' Loop through each node in first level.
        For Each Node As TreeNode In TV.Nodes
            If Node.Text = TextToFind Then
                NodesThatMatch.Add(Node)
            End If

            ' this procedure will recursively call itself to search deeper
            Me.RecursiveSearch(Node, TextToFind)
        Next Node

        If NodesThatMatch.Count > 0 Then
            Return NodesThatMatch(0)
        End If

        Return Nothing
    End Function
    Private Sub RecursiveSearch(ByVal treeNode As TreeNode, ByVal TextToFind As String)

        ' Loop through each node in each level
        For Each Node As TreeNode In treeNode.Nodes
            ' Each node is tested before its children, so a parent match is found ahead of a
            ' matching descendant.
            If Node.Text = TextToFind Then
                NodesThatMatch.Add(Node)
            End If
            Me.RecursiveSearch(Node, TextToFind)
        Next Node
    End Sub
    Private Sub Tag_Config_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' Shows the parent's dashboard panel again when this form closes.
        MDIParent1.tblDashBoard.Visible = True
    End Sub
    ''' <summary>
    ''' Counts checked leaf nodes only, recursing into every branch whatever its own checked state.
    ''' For example, a root with two checked leaves and one unchecked leaf gives 2.
    ''' </summary>
    Private Function TreeviewCheckedNodesCount(ByVal treeNodeCollection As TreeNodeCollection) As Integer
        Dim intTotalCheckedNodes As Integer = 0

        If Not treeNodeCollection Is Nothing Then
            For Each child As TreeNode In treeNodeCollection
                If child.Nodes.Count = 0 AndAlso child.Checked Then
                    intTotalCheckedNodes = intTotalCheckedNodes + 1
                ElseIf child.Nodes.Count > 0 Then
                    intTotalCheckedNodes = intTotalCheckedNodes + TreeviewCheckedNodesCount(child.Nodes)
                End If
            Next child
        End If

        Return intTotalCheckedNodes
    End Function
End Class
