' Drives the tag-and-series part of the graph setup control: a timer tick fills the combo boxes,
' builds the grid and loads the existing settings once, and after that users add, edit and delete
' series rows. Series rows live in the in-memory table dtGraphTags, which the grid shows through
' data binding, so add and delete work on the table and the grid follows. Add reuses the grid's
' current row when txtGraphTagId holds a non-zero id, otherwise it appends a new row with id 0.
' Delete also removes the record from the SQLite configuration database. The axis option handlers
' reset both limits to 0 and then lock or unlock them.
Option Explicit On

Imports AldeBex_Class

Partial Public Class uc_Graph
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Automatic scaling for the primary Y axis: both limits are reset to 0 and made read-only so
    ''' they cannot be typed.
    ''' </summary>
    Private Sub optYPAxsisScaleAuto_CheckedChanged(sender As Object, e As EventArgs)


        txtAxis_Y_P_Lower_Limt.Text = "0"
        txtAxis_Y_P_Upper_Limt.Text = "0"
        txtAxis_Y_P_Lower_Limt.ReadOnly = True

        txtAxis_Y_P_Upper_Limt.ReadOnly = True
    End Sub

    ''' <summary>
    ''' Manual primary-axis scaling also clears the limits to 0 but unlocks them for entry.
    ''' </summary>
    Private Sub optYPAxsisScaleManual_CheckedChanged(sender As Object, e As EventArgs)


        txtAxis_Y_P_Lower_Limt.Text = "0"
        txtAxis_Y_P_Upper_Limt.Text = "0"
        txtAxis_Y_P_Lower_Limt.ReadOnly = False
        txtAxis_Y_P_Upper_Limt.ReadOnly = False
    End Sub

    ''' <summary>
    ''' Same pattern as the primary axis, for the secondary Y axis: no scale means zeroed, locked
    ''' limits.
    ''' </summary>
    Private Sub optYSAxsisScaleNA_CheckedChanged(sender As Object, e As EventArgs)


        txtAxis_Y_S_Lower_Limt.Text = "0"
        txtAxis_Y_S_Upper_Limt.Text = "0"
        txtAxis_Y_S_Lower_Limt.ReadOnly = True
        txtAxis_Y_S_Upper_Limt.ReadOnly = True
    End Sub
    Private Sub optYSAxsisScaleManual_CheckedChanged(sender As Object, e As EventArgs)


        txtAxis_Y_S_Lower_Limt.Text = "0"
        txtAxis_Y_S_Upper_Limt.Text = "0"
        txtAxis_Y_S_Lower_Limt.ReadOnly = False
        txtAxis_Y_S_Upper_Limt.ReadOnly = False
    End Sub
    ''' <summary>
    ''' One-time setup: the timer is switched off on its first tick, so this runs again only if
    ''' Timer1 is re-enabled. GetControlGraphDetail is called last, after every combo box and the
    ''' grid have been filled.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ClearControls(Me)
        cmdAddTags.Text = "Add Tags"

        Timer1.Enabled = False
        dictionary = New Dictionary(Of String, String)
        ' Values are stored as strings, e.g. a member with value 3 becomes Key=name, Value="3",
        ' which is why SelectedValue below is set from intControlType.ToString().
        For Each ii As Integer In [Enum].GetValues(GetType(modStructures.Control_Type))
            dictionary([Enum].GetName(GetType(modStructures.Control_Type), ii)) = ii ' numbers with two names come twice
        Next
        cmbControlType.DisplayMember = "Key"
        cmbControlType.ValueMember = "Value"
        cmbControlType.DataSource = New BindingSource(dictionary, Nothing)
        cmbControlType.SelectedValue = intControlType.ToString()
        PopulateGraphType()
        PopulateTags(cmbTag, 0, strReportType)
        PopulateTags(cmbTagXAxis, 0, strReportType)
        pnlXAxisTag.Visible = False
        InitializeGrid()

        PopulateColor(cmbSeries_Color)
        PopulateColor(cmbLedgend_Text_Color)
        PopulateColor(cmbLedgend_Border_Color)
        PopulateAxisComboBox(cmbSeries_Axsis, "S", "A")
        pnlUnit.Visible = False
        ' blnControlLoad stays True only while the unit combo box is filled, and it is set back to
        ' False before the details load.
        If ControlDisply_ReportScreen(strReportType, "U") = "Y" Then
            pnlUnit.Visible = True
            blnControlLoad = True
            PopulateUnitSubUnitCombo(cmbUnit, lblUnit.Text, lngRecordId, "")
        End If
        pnlProduct.Visible = False
        If ControlDisply_ReportScreen(strReportType, "PR") = "Y" Then
            pnlProduct.Visible = True
        End If
        blnControlLoad = False
        GetControlGraphDetail()
        cmbControlType.Focus()

    End Sub
    Private Sub PopulateGraphType()
        Try
            Dim dictionary As New Dictionary(Of String, String)()
            dictionary.Add("L", "Line Chart")
            dictionary.Add("B", "Bar Chart")
            cmbGraphType.DataSource = New BindingSource(dictionary, Nothing)
            cmbGraphType.DisplayMember = "Value"
            cmbGraphType.ValueMember = "Key"
            ' Index 0 is the first entry added, "L", so a line chart is the default.
            cmbGraphType.SelectedIndex = 0
        Catch ex As Exception

        End Try


    End Sub
    ''' <summary>
    ''' Hides the control rather than disposing it, so its state stays until it is shown again.
    ''' </summary>
    Private Sub cmdClose_Click(sender As System.Object, e As System.EventArgs) Handles cmdClose.Click
        Me.Visible = False
    End Sub

    Private Sub Label24_Click(sender As System.Object, e As System.EventArgs) Handles Label24.Click

    End Sub

    Private Sub cmbSeries_Color_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbSeries_Color.SelectedIndexChanged

    End Sub

    Private Sub cmdAddTags_Click(sender As System.Object, e As System.EventArgs) Handles cmdAddTags.Click


        ' Index 0 is refused just like no selection, so the first item of cmbTag never counts as a
        ' tag.
        If cmbTag.SelectedIndex = 0 Or cmbTag.SelectedIndex = -1 Then
            MsgBox("PLEASE SELECT TAG NAME", vbInformation)
            cmbTag.Focus()

            Exit Sub
        ElseIf txtSeries_Title.Text.Trim = String.Empty Then
            MsgBox("PLEASE ENTER SERIES TITLE", vbInformation)
            txtSeries_Title.Focus()
            Exit Sub
        ElseIf cmbSeries_Color.SelectedIndex = -1 Then
            MsgBox("PLEASE SELECT SERIES COLOR", vbInformation)
            cmbSeries_Color.Focus()

            Exit Sub

        ElseIf cmbSeries_Axsis.SelectedIndex = -1 Then
            MsgBox("PLEASE SELECT SERIES AXIS", vbInformation)
            cmbSeries_Axsis.Focus()

            Exit Sub
        End If
        If Me.grdGraphReportsTags.Rows.Count > 0 Then
            ' A tag may appear only once per graph: any other row with the same TagConfigId blocks
            ' the add, and the row being edited is excluded by its GraphTagId. Val turns an empty
            ' id box into 0.
            Dim row As DataRow = dtGraphTags.[Select]("TagConfigId=" & cmbTag.SelectedValue & " AND GraphTagId<>" & Val(txtGraphTagId.Text) & "").FirstOrDefault()
            If Not row Is Nothing Then
                MsgBox("TAG ALREADY EXIST IN GRAPH LIST", vbInformation)
                cmbTag.Focus()
                Exit Sub
            End If

        End If
        Dim currentrowindex As Integer = 0

        ' An empty or "0" id means a new series row; otherwise the values overwrite the row under
        ' the grid's current row.
        If txtGraphTagId.Text = String.Empty Or txtGraphTagId.Text = "0" Then


            Dim row As DataRow


            row = dtGraphTags.NewRow()

            dtGraphTags.Rows.Add(row)

            currentrowindex = dtGraphTags.Rows.Count - 1
            dtGraphTags.Rows(currentrowindex)("GraphTagId") = 0
        Else

            currentrowindex = dtGraphTags.Rows.IndexOf(CType(Me.grdGraphReportsTags.CurrentRow.DataBoundItem, DataRowView).Row)
        End If

        dtGraphTags.Rows(currentrowindex)("TagConfigId") = cmbTag.SelectedValue
        dtGraphTags.Rows(currentrowindex)("ValueName") = cmbTag.Text
        dtGraphTags.Rows(currentrowindex)("Series_Title") = ReplaceStr1(txtSeries_Title.Text.Trim)
        dtGraphTags.Rows(currentrowindex)("Series_Color") = cmbSeries_Color.Text
        dtGraphTags.Rows(currentrowindex)("Series_Axsis") = cmbSeries_Axsis.Text
        ' AcceptChanges leaves every row Unchanged, so the table holds no added or modified state
        ' for later code to read.
        dtGraphTags.AcceptChanges()
        ' The inputs are reset for the next entry.
        cmbTag.SelectedIndex = 0
        txtSeries_Title.Text = String.Empty
        cmbSeries_Color.SelectedIndex = -1
        cmbSeries_Axsis.SelectedIndex = -1
        cmbTag.Focus()
    End Sub


    Sub InitializeGrid()
        Try
            ' Columns are defined by hand and bound by DataPropertyName to the same-named table
            ' columns built below; automatic generation is off so no extra columns appear.
            Me.grdGraphReportsTags.AutoGenerateColumns = False
            Me.grdGraphReportsTags.AllowUserToAddRows = False

            Me.grdGraphReportsTags.Columns.Clear()
            Dim col As System.Windows.Forms.DataGridViewColumn = New DataGridViewColumn()

            'ID
            col = New DataGridViewTextBoxColumn
            col.HeaderText = "GraphTagId"
            col.DataPropertyName = "GraphTagId"
            col.Name = "GraphTagId"
            col.Width = col.MinimumWidth ' hidden; Mono refuses a width below MinimumWidth
            col.Visible = False
            Me.grdGraphReportsTags.Columns.Add(col)

            'TAG ID
            col = New DataGridViewTextBoxColumn
            col.HeaderText = "TagConfigId"
            col.DataPropertyName = "TagConfigId"
            col.Name = "TagConfigId"
            col.Width = col.MinimumWidth
            col.Visible = False
            Me.grdGraphReportsTags.Columns.Add(col)


            col = New DataGridViewTextBoxColumn
            col.HeaderText = "Tag Name"
            col.DataPropertyName = "ValueName"
            col.Name = "ValueName"
            col.Width = 250
            col.ReadOnly = True
            Me.grdGraphReportsTags.Columns.Add(col)


            col = New DataGridViewTextBoxColumn
            col.HeaderText = "Series Title"
            col.DataPropertyName = "Series_Title"
            col.Name = "Series_Title"
            col.Width = 200
            col.ReadOnly = True
            Me.grdGraphReportsTags.Columns.Add(col)

            col = New DataGridViewTextBoxColumn
            col.HeaderText = "Series Color"
            col.DataPropertyName = "Series_Color"
            col.Name = "Series_Color"
            col.Width = 150
            col.ReadOnly = True
            col.SortMode = DataGridViewColumnSortMode.NotSortable
            Me.grdGraphReportsTags.Columns.Add(col)

            col = New DataGridViewTextBoxColumn
            col.HeaderText = "Axsis"
            col.DataPropertyName = "Series_Axsis"
            col.Name = "Series_Axsis"
            col.Width = 150
            col.ReadOnly = True

            Me.grdGraphReportsTags.Columns.Add(col)

            ' Each column is added by name only, so all six hold strings.
            dtGraphTags = New DataTable
            dtGraphTags.Columns.Add("GraphTagId")

            dtGraphTags.Columns.Add("TagConfigId")
            dtGraphTags.Columns.Add("ValueName")
            dtGraphTags.Columns.Add("Series_Title")
            dtGraphTags.Columns.Add("Series_Color")
            dtGraphTags.Columns.Add("Series_Axsis")
            grdGraphReportsTags.DataSource = dtGraphTags

        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmdDelete_Click(sender As System.Object, e As System.EventArgs) Handles cmdDelete.Click
        If Me.grdGraphReportsTags.CurrentRow Is Nothing Then Exit Sub
        Dim delRow As DataRow = CType(Me.grdGraphReportsTags.CurrentRow.DataBoundItem, DataRowView).Row
        If MsgBox("ARE YOU SURE YOU WANT TO DELETE RECORD FOR: - " & delRow("ValueName").ToString(), vbYesNo) = vbNo Then
            Exit Sub
        End If
        ' The database record is picked by the id in txtGraphTagId, and the table row removed is
        ' the grid's current row.
        strQuery = "DELETE FROM Reports_Tables_Cells_Controls_Tags_Graph WHERE GraphTagId=" & Val(txtGraphTagId.Text)
        UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True)
        dtGraphTags.Rows.Remove(delRow)
    End Sub
End Class
