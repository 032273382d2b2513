' Loads, edits and saves one graph control's settings in the SQLite configuration database.
' GetControlGraphDetail picks the settings row by control id plus the unit and product shown,
' fills the form, and sets lngControlTagId, which DisplayGraphTags then uses to list the graph's
' series in the grid. The grid's click handler copies a series into the editor fields, and
' btnClear resets them. On save, ValidateMe gates btnSave_Click, which inserts or updates the
' settings row (chosen by whether lngControlTagId is 0), writes each series row, and reloads
' everything. The shared fields strQuery, MyDataTable, dtGraphTags and lngControlTagId carry state
' between these steps, so GetControlGraphDetail must run before saving.
Imports Microsoft.VisualBasic
Imports System.Data
Imports Proficy.Historian.ClientAccess.API
Imports System.Data.OleDb
Imports AldeBex_Class.modFunction
Imports AldeBex_Class.modSQLite

Partial Public Class uc_Graph
    Inherits System.Windows.Forms.UserControl


#Region "Display Graph Tags"

    ''' <summary>
    ''' Lists the series of the current settings row, with each series' tag name pulled in as
    ''' ValueName. The LEFT OUTER JOIN keeps a series even when its TagConfigId has no row in
    ''' Tag_Configuration, so its name is just empty. The filter uses lngControlTagId, so this must
    ''' run after GetControlGraphDetail has set that field.
    ''' </summary>
    Private Sub DisplayGraphTags()
        Try
            strQuery = "SELECT GraphTagId,GC.TagConfigId,TagName AS ValueName, Series_Title,Series_Color,Series_Axsis  " _
                & " FROM Reports_Tables_Cells_Controls_Tags_Graph GC LEFT OUTER JOIN Tag_Configuration TC ON GC.TagConfigId=TC.TagConfigId" _
                & " WHERE GC.ControlTagId=" & lngControlTagId
            dtGraphTags = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
            ' With no table returned, the grid keeps whatever it was bound to before.
            If dtGraphTags Is Nothing Then
                Exit Sub
            Else
                grdGraphReportsTags.DataSource = dtGraphTags
                ' The click handler is called directly so the editor fields show the grid's
                ' current row as soon as the list is bound, with no user click needed.
                grdGraphReportsTags_Click(grdGraphReportsTags, Nothing)
                If dtGraphTags IsNot Nothing Then dtGraphTags.Dispose()
            End If
        Catch ex As Exception
            ' Any error in the query or binding is only shown to the user; the grid is left as it
            ' was.
            MsgBox(ex.Message, MsgBoxStyle.Information, "DISPLAY TAG RECORDS")
        Finally

        End Try
    End Sub

#End Region

#Region "Control Graph Detail"

    'CHECK IF INPUT IS NUMERIC ONLY
    Private Sub txtSafety_Limit_KeyPress(sender As Object,
    ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUpperSafety_Limit.KeyPress,
    txtLowerSafety_Limit.KeyPress, txtAxis_Y_P_Upper_Limt.KeyPress, txtAxis_Y_P_Lower_Limt.KeyPress, txtAxis_Y_S_Upper_Limt.KeyPress,
    txtAxis_Y_S_Lower_Limt.KeyPress
        ' Enter (13) and Backspace (8) pass, as do characters IsNumeric accepts and the minus
        ' sign. Every other key is swallowed by setting Handled, so it never reaches the box. The
        ' minus sign is accepted at any position, not just first.
        If Asc(e.KeyChar) <> 13 AndAlso Asc(e.KeyChar) <> 8 AndAlso Not IsNumeric(e.KeyChar) AndAlso e.KeyChar <> "-" Then
            e.Handled = True
        End If
    End Sub

    Private Sub cmbTag_Validated(sender As Object, e As EventArgs) Handles cmbTag.Validated
        ' Falls back to the first item. Mono validates every control of a closing form, so an
        ' empty list (settings never opened) is passed over.
        If cmbTag.SelectedIndex = -1 AndAlso cmbTag.Items.Count > 0 Then
            cmbTag.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Reads the one settings row for lngControlId under the unit and product now shown and copies
    ''' it into the form. If no row matches, it resets the form for a new record instead. Either way
    ''' lngControlTagId ends up holding the row's id, or 0, and btnSave_Click relies on that.
    ''' </summary>
    Private Sub GetControlGraphDetail()
        Try
            'Get record by control (based on control tag id)
            strQuery = "SELECT ControlTagId,TagConfigId,ControlFormat,GraphType,GraphTitle,Display_Legends,Axis_X_Title,Upper_Safety_Limit_Title,Upper_Safety_Limit," _
            & vbCrLf & "            Lower_Safety_Limit_Title,Lower_Safety_Limit,Axis_Y_P_Title,Axis_Y_P_Limit_Display," _
            & vbCrLf & "            Axis_Y_P_Upper_Limt,Axis_Y_P_Lower_Limt,Axis_Y_S_Title,Axis_Y_S_Limit_Display,Axis_Y_S_Upper_Limt,Axis_Y_S_Lower_Limt,LegendFont,Legend_Display_Position,LegendTextColor," _
            & vbCrLf & "            Axis_X_Label_Angle,Axis_X_MajorGrid_Interval,Axis_X_MinorGrid_Interval,Axis_X_Label_Font,Axis_Y_P_Label_Font,Axis_Y_S_Label_Font," _
            & vbCrLf & "            Axis_X_Title_Font,Axis_Y_P_Title_Font,Axis_Y_S_Title_Font,Legend_Alignment,Ledgend_Border_Color,Legend_Border_Width," _
            & vbCrLf & "            Axis_Y_P2_Title,Axis_Y_P3_Title,Axis_Y_P4_Title,Axis_Y_P5_Title,Axis_Y_P2_Upper_Limt,Axis_Y_P2_Lower_Limt,Axis_Y_P3_Upper_Limt,Axis_Y_P3_Lower_Limt," _
            & vbCrLf & "            Axis_Y_P4_Upper_Limt,Axis_Y_P4_Lower_Limt,Axis_Y_P5_Upper_Limt,Axis_Y_P5_Lower_Limt," _
            & vbCrLf & "            Axis_Y_S2_Title,Axis_Y_S3_Title,Axis_Y_S4_Title,Axis_Y_S5_Title,Axis_Y_S2_Upper_Limt,Axis_Y_S2_Lower_Limt,Axis_Y_S3_Upper_Limt,Axis_Y_S3_Lower_Limt," _
            & vbCrLf & "            Axis_Y_S4_Upper_Limt,Axis_Y_S4_Lower_Limt,Axis_Y_S5_Upper_Limt,Axis_Y_S5_Lower_Limt" _
            & vbCrLf & "            FROM Reports_Tables_Cells_Controls_Tags WHERE ControlId=" & lngControlId
            ' Index 0 of the unit list counts as no unit. A hidden unit panel also counts as no
            ' unit, so the query then looks for rows saved without one, stored as NULL, empty or
            ' 0.
            If pnlUnit.Visible = True And cmbUnit.SelectedIndex > 0 Then
                'pasok lang to pag may unit id
                strQuery = strQuery & " AND UnitId=" & cmbUnit.SelectedValue
            Else
                'pag walang unit id or ung unitid value ay zero
                strQuery = strQuery & " AND (UnitId IS NULL OR UnitId='' or UnitId=0)"
            End If
            'pasok lang to pag may product id
            If pnlProduct.Visible = True And cmbProduct.SelectedIndex > 0 Then
                ' A product filter applies only when the product panel is visible and an entry
                ' past index 0 is chosen.
                strQuery = strQuery & " AND ProductId=" & cmbProduct.SelectedValue
            Else
                ' With no product chosen, only rows stored with ProductId 0 match, which is the
                ' value btnSave_Click writes in that case.
                strQuery = strQuery & " AND ProductId=0"
            End If

            MyDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
            ' If several rows match, only the first is used.
            If MyDataTable.Rows.Count > 0 Then
                ' Taking the id here makes the later save an UPDATE of this row rather than an
                ' INSERT, and it is the key DisplayGraphTags filters series by.
                lngControlTagId = CLng(MyDataTable.Rows(0).Item("ControlTagId").ToString)
                cmbGraphType.SelectedValue = MyDataTable.Rows(0).Item("GraphType").ToString
                ' The handler is called directly because setting SelectedValue to the value
                ' already selected raises no SelectedIndexChanged event, and its effects are still
                ' needed.
                cmbGraphType_SelectedIndexChanged(cmbGraphType, Nothing)
                txtControlFormat.Text = MyDataTable.Rows(0).Item("ControlFormat").ToString
                txtGraphTitle.Text = MyDataTable.Rows(0).Item("GraphTitle").ToString
                ' A NULL Display_Legends leaves every legend control as it was.
                If Not IsDBNull(MyDataTable.Rows(0).Item("Display_Legends")) Then
                    If CBool(MyDataTable.Rows(0).Item("Display_Legends")) = True Then
                        optDisplay_Legends_Yes.Checked = True
                        txtLegend_Font.Text = MyDataTable.Rows(0).Item("LegendFont").ToString
                        ' CInt of an empty string throws, so an empty position or alignment stops
                        ' the load here. The Catch then shows the message and the fields below
                        ' stay unfilled.
                        cmbLegend_Display_Position.SelectedIndex = CInt(MyDataTable.Rows(0).Item("Legend_Display_Position").ToString)
                        cmbLedgend_Text_Color.Text = MyDataTable.Rows(0).Item("LegendTextColor").ToString
                        cmbLegend_Alignment.SelectedIndex = CInt(MyDataTable.Rows(0).Item("Legend_Alignment").ToString)
                        cmbLedgend_Border_Color.Text = MyDataTable.Rows(0).Item("Ledgend_Border_Color").ToString
                        txtLegend_Border_Width.Text = MyDataTable.Rows(0).Item("Legend_Border_Width").ToString
                    Else
                        optDisplay_Legends_No.Checked = True
                        txtLegend_Font.Text = ""
                        cmbLegend_Display_Position.SelectedIndex = 0
                        cmbLedgend_Text_Color.SelectedIndex = -1
                        cmbLegend_Alignment.SelectedIndex = 0
                        cmbLedgend_Border_Color.SelectedIndex = -1
                        ' Assigning the number 0 to Text shows "0" in the box.
                        txtLegend_Border_Width.Text = 0
                    End If
                End If
                txtAxis_X_Title.Text = MyDataTable.Rows(0).Item("Axis_X_Title").ToString
                ' A NULL TagConfigId leaves the X-axis tag list on its earlier selection.
                If Not IsDBNull(MyDataTable.Rows(0).Item("TagConfigId")) Then cmbTagXAxis.SelectedValue = MyDataTable.Rows(0).Item("TagConfigId").ToString
                txtUpperSafety_Limit_Title.Text = MyDataTable.Rows(0).Item("Upper_Safety_Limit_Title").ToString
                txtUpperSafety_Limit.Text = MyDataTable.Rows(0).Item("Upper_Safety_Limit").ToString
                txtLowerSafety_Limit_Title.Text = MyDataTable.Rows(0).Item("Lower_Safety_Limit_Title").ToString
                txtLowerSafety_Limit.Text = MyDataTable.Rows(0).Item("Lower_Safety_Limit").ToString
                txtAxis_Y_P_Title.Text = MyDataTable.Rows(0).Item("Axis_Y_P_Title").ToString
                txtAxis_Y_P_2_Title.Text = MyDataTable.Rows(0).Item("Axis_Y_P2_Title").ToString
                txtAxis_Y_P_3_Title.Text = MyDataTable.Rows(0).Item("Axis_Y_P3_Title").ToString
                txtAxis_Y_P_4_Title.Text = MyDataTable.Rows(0).Item("Axis_Y_P4_Title").ToString
                txtAxis_Y_P_5_Title.Text = MyDataTable.Rows(0).Item("Axis_Y_P5_Title").ToString
                ' Limit boxes are filled only when the flag is true; otherwise they keep their
                ' earlier text.
                If Not IsDBNull(MyDataTable.Rows(0).Item("Axis_Y_P_Limit_Display")) Then
                    If CBool(MyDataTable.Rows(0).Item("Axis_Y_P_Limit_Display")) = True Then
                        optAxis_Y_P_Limit_Display_Yes.Checked = True
                        ' As with the graph type, the handler is called directly so the layout for
                        ' "Yes" applies even if the option was already checked.
                        optAxis_Y_P_Limit_Display_Yes_CheckedChanged(optAxis_Y_P_Limit_Display_Yes, Nothing)
                        txtAxis_Y_P_Upper_Limt.Text = MyDataTable.Rows(0).Item("Axis_Y_P_Upper_Limt").ToString
                        txtAxis_Y_P_Lower_Limt.Text = MyDataTable.Rows(0).Item("Axis_Y_P_Lower_Limt").ToString
                        txtAxis_Y_P_2_Upper_Limt.Text = MyDataTable.Rows(0).Item("Axis_Y_P2_Upper_Limt").ToString
                        txtAxis_Y_P_2_Lower_Limt.Text = MyDataTable.Rows(0).Item("Axis_Y_P2_Lower_Limt").ToString
                        txtAxis_Y_P_3_Upper_Limt.Text = MyDataTable.Rows(0).Item("Axis_Y_P3_Upper_Limt").ToString
                        txtAxis_Y_P_3_Lower_Limt.Text = MyDataTable.Rows(0).Item("Axis_Y_P3_Lower_Limt").ToString
                        txtAxis_Y_P_4_Upper_Limt.Text = MyDataTable.Rows(0).Item("Axis_Y_P4_Upper_Limt").ToString
                        txtAxis_Y_P_4_Lower_Limt.Text = MyDataTable.Rows(0).Item("Axis_Y_P4_Lower_Limt").ToString
                        txtAxis_Y_P_5_Upper_Limt.Text = MyDataTable.Rows(0).Item("Axis_Y_P5_Upper_Limt").ToString
                        txtAxis_Y_P_5_Lower_Limt.Text = MyDataTable.Rows(0).Item("Axis_Y_P5_Lower_Limt").ToString
                    Else
                        optAxis_Y_P_Limit_Display_No.Checked = True
                        optAxis_Y_P_Limit_Display_Yes_CheckedChanged(optAxis_Y_P_Limit_Display_No, Nothing)
                    End If
                Else
                    ' A NULL limit flag is handled the same as "No".
                    optAxis_Y_P_Limit_Display_No.Checked = True
                    optAxis_Y_P_Limit_Display_Yes_CheckedChanged(optAxis_Y_P_Limit_Display_No, Nothing)
                End If

                txtAxis_Y_S_Title.Text = MyDataTable.Rows(0).Item("Axis_Y_S_Title").ToString
                txtAxis_Y_S_2_Title.Text = MyDataTable.Rows(0).Item("Axis_Y_S2_Title").ToString
                txtAxis_Y_S_3_Title.Text = MyDataTable.Rows(0).Item("Axis_Y_S3_Title").ToString
                txtAxis_Y_S_4_Title.Text = MyDataTable.Rows(0).Item("Axis_Y_S4_Title").ToString
                txtAxis_Y_S_5_Title.Text = MyDataTable.Rows(0).Item("Axis_Y_S5_Title").ToString
                If Not IsDBNull(MyDataTable.Rows(0).Item("Axis_Y_S_Limit_Display")) Then
                    If CBool(MyDataTable.Rows(0).Item("Axis_Y_S_Limit_Display")) = True Then
                        optAxis_Y_S_Limit_Display_Yes.Checked = True
                        optAxis_Y_S_Limit_Display_Yes_CheckedChanged(optAxis_Y_S_Limit_Display_Yes, Nothing)
                        txtAxis_Y_S_Upper_Limt.Text = MyDataTable.Rows(0).Item("Axis_Y_S_Upper_Limt").ToString
                        txtAxis_Y_S_Lower_Limt.Text = MyDataTable.Rows(0).Item("Axis_Y_S_Lower_Limt").ToString
                        txtAxis_Y_S_2_Upper_Limt.Text = MyDataTable.Rows(0).Item("Axis_Y_S2_Upper_Limt").ToString
                        txtAxis_Y_S_2_Lower_Limt.Text = MyDataTable.Rows(0).Item("Axis_Y_S2_Lower_Limt").ToString
                        txtAxis_Y_S_3_Upper_Limt.Text = MyDataTable.Rows(0).Item("Axis_Y_S3_Upper_Limt").ToString
                        txtAxis_Y_S_3_Lower_Limt.Text = MyDataTable.Rows(0).Item("Axis_Y_S3_Lower_Limt").ToString
                        txtAxis_Y_S_4_Upper_Limt.Text = MyDataTable.Rows(0).Item("Axis_Y_S4_Upper_Limt").ToString
                        txtAxis_Y_S_4_Lower_Limt.Text = MyDataTable.Rows(0).Item("Axis_Y_S4_Lower_Limt").ToString
                        txtAxis_Y_S_5_Upper_Limt.Text = MyDataTable.Rows(0).Item("Axis_Y_S5_Upper_Limt").ToString
                        txtAxis_Y_S_5_Lower_Limt.Text = MyDataTable.Rows(0).Item("Axis_Y_S5_Lower_Limt").ToString
                    Else
                        optAxis_Y_S_Limit_Display_No.Checked = True
                        optAxis_Y_S_Limit_Display_Yes_CheckedChanged(optAxis_Y_S_Limit_Display_No, Nothing)
                    End If
                Else
                    optAxis_Y_S_Limit_Display_No.Checked = True
                    optAxis_Y_S_Limit_Display_Yes_CheckedChanged(optAxis_Y_S_Limit_Display_No, Nothing)
                End If
                ' The angle is set through Text, so a stored value that is not one of the list's
                ' items still shows in the box.
                cmbAxis_X_Label_Angle.Text = MyDataTable.Rows(0).Item("Axis_X_Label_Angle").ToString
                txtAxis_X_MajorGrid_Interval.Text = MyDataTable.Rows(0).Item("Axis_X_MajorGrid_Interval").ToString
                txtAxis_X_MinorGrid_Interval.Text = MyDataTable.Rows(0).Item("Axis_X_MinorGrid_Interval").ToString
                txtAxis_X_Label_Font.Text = MyDataTable.Rows(0).Item("Axis_X_Label_Font").ToString
                txtAxis_Y_P_Label_Font.Text = MyDataTable.Rows(0).Item("Axis_Y_P_Label_Font").ToString
                txtAxis_Y_S_Label_Font.Text = MyDataTable.Rows(0).Item("Axis_Y_S_Label_Font").ToString
                txtAxis_X_Title_Font.Text = MyDataTable.Rows(0).Item("Axis_X_Title_Font").ToString
                txtAxis_Y_P_Title_Font.Text = MyDataTable.Rows(0).Item("Axis_Y_P_Title_Font").ToString
                txtAxis_Y_S_Title_Font.Text = MyDataTable.Rows(0).Item("Axis_Y_S_Title_Font").ToString

                'Display Graph Tag
                DisplayGraphTags()
            Else
                'bago lang to
                lngControlTagId = 0
                ' No row matched, so this becomes a new record. lngControlTagId stays 0, which
                ' makes the next save run an INSERT.
                cmbGraphType.SelectedValue = 0
                cmbLegend_Display_Position.SelectedIndex = 0
                cmbLegend_Alignment.SelectedIndex = 0
                txtControlFormat.Text = ""
                txtGraphTitle.Text = String.Empty
                optDisplay_Legends_Yes.Checked = True
                txtAxis_X_Title.Text = String.Empty
                cmbTagXAxis.SelectedValue = -1
                txtUpperSafety_Limit_Title.Text = String.Empty
                txtUpperSafety_Limit.Text = String.Empty
                txtLowerSafety_Limit_Title.Text = String.Empty
                txtLowerSafety_Limit.Text = String.Empty
                txtAxis_Y_P_Title.Text = String.Empty
                txtAxis_Y_P_2_Title.Text = String.Empty
                txtAxis_Y_P_3_Title.Text = String.Empty
                txtAxis_Y_P_4_Title.Text = String.Empty
                txtAxis_Y_P_5_Title.Text = String.Empty
                optAxis_Y_P_Limit_Display_No.Checked = True
                optAxis_Y_P_Limit_Display_Yes_CheckedChanged(optAxis_Y_P_Limit_Display_No, Nothing)
                txtAxis_Y_P_Upper_Limt.Text = String.Empty
                txtAxis_Y_P_Lower_Limt.Text = String.Empty
                txtAxis_Y_P_2_Upper_Limt.Text = String.Empty
                txtAxis_Y_P_2_Lower_Limt.Text = String.Empty
                txtAxis_Y_P_3_Upper_Limt.Text = String.Empty
                txtAxis_Y_P_3_Lower_Limt.Text = String.Empty
                txtAxis_Y_P_4_Upper_Limt.Text = String.Empty
                txtAxis_Y_P_4_Lower_Limt.Text = String.Empty
                txtAxis_Y_P_5_Upper_Limt.Text = String.Empty
                txtAxis_Y_P_5_Lower_Limt.Text = String.Empty
                txtAxis_Y_S_Title.Text = String.Empty
                txtAxis_Y_S_2_Title.Text = String.Empty
                txtAxis_Y_S_3_Title.Text = String.Empty
                txtAxis_Y_S_4_Title.Text = String.Empty
                txtAxis_Y_S_5_Title.Text = String.Empty
                optAxis_Y_S_Limit_Display_No.Checked = True
                optAxis_Y_S_Limit_Display_Yes_CheckedChanged(optAxis_Y_S_Limit_Display_No, Nothing)
                txtAxis_Y_S_Upper_Limt.Text = String.Empty
                txtAxis_Y_S_Lower_Limt.Text = String.Empty
                txtAxis_Y_S_2_Upper_Limt.Text = String.Empty
                txtAxis_Y_S_2_Lower_Limt.Text = String.Empty
                txtAxis_Y_S_3_Upper_Limt.Text = String.Empty
                txtAxis_Y_S_3_Lower_Limt.Text = String.Empty
                txtAxis_Y_S_4_Upper_Limt.Text = String.Empty
                txtAxis_Y_S_4_Lower_Limt.Text = String.Empty
                txtAxis_Y_S_5_Upper_Limt.Text = String.Empty
                txtAxis_Y_S_5_Lower_Limt.Text = String.Empty
                ' Rows are cleared but the table itself is kept, so the grid keeps its columns and
                ' new series can be added. dtGraphTags is still Nothing if no series were ever
                ' loaded.
                If dtGraphTags IsNot Nothing AndAlso dtGraphTags.Rows.Count > 0 Then dtGraphTags.Rows.Clear()
                grdGraphReportsTags.DataSource = dtGraphTags
                ' Resets the series editor fields through the button's own handler.
                btnClear.PerformClick()
            End If
            ' Shows the report, control and settings-row ids together, e.g. "RId=3 CId=12 CTId=0"
            ' for a control with no saved row.
            lblId.Text = "RId=" & lngRecordId.ToString & " CId=" & lngControlId.ToString _
                & " CTId=" & lngControlTagId.ToString
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "DISPLAY CONTROL GRAPH DETAIL")
        End Try
    End Sub
#End Region

#Region "TagGrid"



    ''' <summary>
    ''' Copies the grid's current series into the editor fields and switches the add button into
    ''' update mode. Only the DataSource binding ties the grid rows to dtGraphTags.
    ''' </summary>
    Private Sub grdGraphReportsTags_Click(sender As Object, e As EventArgs) Handles grdGraphReportsTags.Click
        If grdGraphReportsTags.Rows.Count > 0 Then
            ' The table row is taken from the grid row's bound item, so it matches in any sort
            ' order.
            Dim drGraphTag As DataRow = CType(grdGraphReportsTags.CurrentRow.DataBoundItem, DataRowView).Row
            txtGraphTagId.Text = drGraphTag.Item("GraphTagId").ToString
            ' Setting SelectedValue from the string form of the id relies on the combo's value
            ' member comparing equal to that text.
            cmbTag.SelectedValue = drGraphTag.Item("TagConfigId").ToString
            txtSeries_Title.Text = drGraphTag.Item("Series_Title").ToString
            ' FindStringExact returns -1 when the stored name is not in the list, so the selection
            ' is cleared rather than left on an older color.
            cmbSeries_Color.SelectedIndex = cmbSeries_Color.FindStringExact(drGraphTag.Item("Series_Color").ToString)
            cmbSeries_Axsis.SelectedIndex = cmbSeries_Axsis.FindStringExact(drGraphTag.Item("Series_Axsis").ToString)
            ' The caption marks that the next add acts on the loaded series. btnClear_Click sets
            ' it back to "Add Tags".
            cmdAddTags.Text = "Update Tags"
        End If
    End Sub

#End Region


#Region "Validation and Saving"
    'Function used to validate data
    Private Function ValidateMe() As Boolean
        ' Starting at False means every early Exit Function, and the Catch, report failure. Only
        ' reaching the end sets True.
        ValidateMe = False
        Try
            If cmbGraphType.SelectedIndex = -1 Then
                MsgBox("PLEASE SELECT GRAPH TYPE", MsgBoxStyle.Information)
                cmbGraphType.Focus()
                Exit Function
            End If
            'X-Axis Tag Name
            If cmbGraphType.SelectedIndex = 1 Then
                If cmbTagXAxis.SelectedIndex = 0 Or cmbTagXAxis.SelectedIndex = -1 Then
                    MsgBox("PLEASE SELECT TAG NAME", MsgBoxStyle.Information)
                    cmbTagXAxis.Focus()
                    Exit Function
                End If
            End If


            'Check Graph Title
            If txtGraphTitle.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER GRAPH TITLE", MsgBoxStyle.Information)
                txtGraphTitle.Focus()
                Exit Function
            End If


            'Check X-Axis Title
            If txtAxis_X_Title.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER X-AXIS TITLE", MsgBoxStyle.Information)
                txtAxis_X_Title.Focus()
                Exit Function
            End If


            'check upper safety limit
            If txtUpperSafety_Limit_Title.Text.Trim <> String.Empty Then
                If txtUpperSafety_Limit.Text.Trim = String.Empty Then

                    MsgBox("PLEASE ENTER UPPER SAFETY LIMIT", MsgBoxStyle.Information)
                    txtUpperSafety_Limit.Focus()
                    Exit Function
                End If
            End If


            'Check Lower Safety limit
            If txtLowerSafety_Limit_Title.Text.Trim <> String.Empty Then
                If txtLowerSafety_Limit.Text.Trim = String.Empty Then
                    MsgBox("PLEASE ENTER LOWER SAFETY LIMIT", MsgBoxStyle.Information)
                    txtLowerSafety_Limit.Focus()
                    Exit Function
                End If
            End If

            'Check Y Axis Title
            If txtAxis_Y_P_Title.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER PRIMARY Y AXIS TITLE", MsgBoxStyle.Information)
                txtAxis_Y_P_Title.Focus()
                Exit Function
            End If
            'CHECK P Y-AXIS LIMITS
            If optAxis_Y_P_Limit_Display_Yes.Checked = True Then
                ' The primary limits are checked only when their display option is on; otherwise
                ' the limit boxes may be empty.
                If txtAxis_Y_P_Upper_Limt.Text.Trim = String.Empty Then

                    MsgBox("PLEASE ENTER PRIMARY Y AXIS UPPER LIMIT", MsgBoxStyle.Information)
                    txtAxis_Y_P_Upper_Limt.Focus()
                    Exit Function
                End If
                If txtAxis_Y_P_Lower_Limt.Text.Trim = String.Empty Then

                    MsgBox("PLEASE ENTER PRIMARY Y AXIS LOWER LIMIT", MsgBoxStyle.Information)
                    txtAxis_Y_P_Lower_Limt.Focus()
                    Exit Function
                End If

                ' Equal limits are rejected too: upper 10 with lower 10 fails, and upper 10 with
                ' lower -5 passes. Text such as "-" alone makes CDbl throw, so the Catch shows the
                ' general error and the function returns False.
                If CDbl(txtAxis_Y_P_Upper_Limt.Text) <= CDbl(txtAxis_Y_P_Lower_Limt.Text) Then
                    MsgBox("PRIMARY Y AXIS UPPER LIMIT MUST BE GREATER THAN LOWER LIMIT", MsgBoxStyle.Information)
                    txtAxis_Y_P_Upper_Limt.Focus()
                    Exit Function
                End If
            End If

            'CHECK S Y-AXIS LIMITS
            If optAxis_Y_S_Limit_Display_Yes.Checked = True Then
                ' The secondary axis title is required only when its limits are shown, while the
                ' primary title is always required.
                If txtAxis_Y_S_Title.Text.Trim = String.Empty Then

                    MsgBox("PLEASE ENTER SECONDARY Y AXIS TITLE", MsgBoxStyle.Information)
                    txtAxis_Y_S_Title.Focus()
                    Exit Function
                End If

                ' Only empty text counts as a missing secondary limit, as for the primary axis.
                If txtAxis_Y_S_Upper_Limt.Text.Trim = String.Empty Then

                    MsgBox("PLEASE ENTER SECONDARY Y AXIS UPPER LIMIT", MsgBoxStyle.Information)
                    txtAxis_Y_S_Upper_Limt.Focus()
                    Exit Function
                End If
                If txtAxis_Y_S_Lower_Limt.Text.Trim = String.Empty Then

                    MsgBox("PLEASE ENTER SECONDARY Y AXIS LOWER LIMIT", MsgBoxStyle.Information)
                    txtAxis_Y_S_Lower_Limt.Focus()
                    Exit Function
                End If

                If CDbl(txtAxis_Y_S_Upper_Limt.Text) <= CDbl(txtAxis_Y_S_Lower_Limt.Text) Then
                    MsgBox("SECONDARY Y AXIS UPPER LIMIT MUST BE GREATER THAN LOWER LIMIT", MsgBoxStyle.Information)
                    txtAxis_Y_S_Upper_Limt.Focus()
                    Exit Function
                End If

            End If

            ' At least one series must be in the grid, whether it was loaded or added.
            If grdGraphReportsTags.Rows.Count = 0 Then
                MsgBox("PLEASE ENTER GRAPH REPORT TAG", MsgBoxStyle.Information)
                cmbTag.Focus()
                Exit Function
            End If
            ValidateMe = True
        Catch ex As Exception
            ' Any error is reported with one fixed message, and the result stays False.
            MsgBox("ERROR IN VALIDATING DATA", MsgBoxStyle.Information, "VALIDATE DATA")
        End Try
    End Function

    ''' <summary>
    ''' Saves the control's graph settings row of Reports_Tables_Cells_Controls_Tags for the unit and
    ''' product shown (no unit: NULL, no product: 0, as GetControlGraphDetail reads it back) and the
    ''' series of the grid in Reports_Tables_Cells_Controls_Tags_Graph, then shows them again.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If Not ValidateMe() Then Exit Sub
        Try
            ' The two flags are read once and used both for the display columns and to decide
            ' whether the limit boxes are saved or written as 0.
            Dim blnLimitsP As Boolean = optAxis_Y_P_Limit_Display_Yes.Checked, blnLimitsS As Boolean = optAxis_Y_S_Limit_Display_Yes.Checked
            ' Each key is a column name and each value its parameter. The Keys and Values
            ' collections of one Dictionary enumerate in the same order, so column i always meets
            ' parameter @pi. IIf evaluates both branches before it picks one, and Math.Max turns a
            ' -1 index into 0.
            Dim dicSettings As New Dictionary(Of String, Object) From {
                {"ControlId", lngControlId}, {"ReportId", lngRecordId},
                {"UnitId", IIf(pnlUnit.Visible AndAlso cmbUnit.SelectedIndex > 0, cmbUnit.SelectedValue, DBNull.Value)},
                {"ProductId", IIf(pnlProduct.Visible AndAlso cmbProduct.SelectedIndex > 0, cmbProduct.SelectedValue, 0)},
                {"ControlFormat", txtControlFormat.Text}, {"GraphType", cmbGraphType.SelectedValue}, {"GraphTitle", txtGraphTitle.Text.Trim},
                {"Display_Legends", IIf(optDisplay_Legends_Yes.Checked, 1, 0)}, {"LegendFont", txtLegend_Font.Text},
                {"Legend_Display_Position", Math.Max(cmbLegend_Display_Position.SelectedIndex, 0)}, {"LegendTextColor", cmbLedgend_Text_Color.Text},
                {"Legend_Alignment", Math.Max(cmbLegend_Alignment.SelectedIndex, 0)}, {"Ledgend_Border_Color", cmbLedgend_Border_Color.Text},
                {"Legend_Border_Width", Val(txtLegend_Border_Width.Text)}, {"Axis_X_Title", txtAxis_X_Title.Text.Trim},
                {"TagConfigId", IIf(pnlXAxisTag.Visible AndAlso cmbTagXAxis.SelectedIndex > 0, cmbTagXAxis.SelectedValue, DBNull.Value)},
                {"Upper_Safety_Limit_Title", txtUpperSafety_Limit_Title.Text.Trim}, {"Upper_Safety_Limit", Val(txtUpperSafety_Limit.Text)},
                {"Lower_Safety_Limit_Title", txtLowerSafety_Limit_Title.Text.Trim}, {"Lower_Safety_Limit", Val(txtLowerSafety_Limit.Text)},
                {"Axis_X_Label_Angle", Val(cmbAxis_X_Label_Angle.Text)}, {"Axis_X_MajorGrid_Interval", Val(txtAxis_X_MajorGrid_Interval.Text)},
                {"Axis_X_MinorGrid_Interval", Val(txtAxis_X_MinorGrid_Interval.Text)}, {"Axis_X_Label_Font", txtAxis_X_Label_Font.Text},
                {"Axis_Y_P_Label_Font", txtAxis_Y_P_Label_Font.Text}, {"Axis_Y_S_Label_Font", txtAxis_Y_S_Label_Font.Text},
                {"Axis_X_Title_Font", txtAxis_X_Title_Font.Text}, {"Axis_Y_P_Title_Font", txtAxis_Y_P_Title_Font.Text}, {"Axis_Y_S_Title_Font", txtAxis_Y_S_Title_Font.Text},
                {"Axis_Y_P_Limit_Display", IIf(blnLimitsP, 1, 0)}, {"Axis_Y_S_Limit_Display", IIf(blnLimitsS, 1, 0)}}
            ' The primary and secondary Y axes and their extra axes 2 to 5: titles, and limits when shown.
            For Each strAxis As String In {"P", "S"}
                ' Ten passes add 30 keys, e.g. P with "" gives box txtAxis_Y_P and key
                ' Axis_Y_P_Title, and S with "3" gives box txtAxis_Y_S_3 and key Axis_Y_S3_Title.
                ' Controls.Find searches nested containers, and taking item (0) throws if no
                ' control has that name.
                For Each strNo As String In {"", "2", "3", "4", "5"}
                    Dim strBox As String = "txtAxis_Y_" & strAxis & IIf(strNo = "", "", "_" & strNo)
                    Dim blnLimits As Boolean = IIf(strAxis = "P", blnLimitsP, blnLimitsS)
                    dicSettings("Axis_Y_" & strAxis & strNo & "_Title") = Me.Controls.Find(strBox & "_Title", True)(0).Text.Trim
                    ' Val gives 0 for empty text and reads leading digits only, e.g. Val("12abc")
                    ' = 12. Hidden limits are saved as 0.
                    dicSettings("Axis_Y_" & strAxis & strNo & "_Upper_Limt") = IIf(blnLimits, Val(Me.Controls.Find(strBox & "_Upper_Limt", True)(0).Text), 0)
                    dicSettings("Axis_Y_" & strAxis & strNo & "_Lower_Limt") = IIf(blnLimits, Val(Me.Controls.Find(strBox & "_Lower_Limt", True)(0).Text), 0)
                Next
            Next
            Dim strNames As List(Of String) = dicSettings.Keys.ToList
            Dim objValues As List(Of Object) = dicSettings.Values.ToList
            ' Three values follow the settings: the login name at index n, the timestamp at n+1
            ' and lngControlTagId at n+2.
            objValues.AddRange({strLoginName, AldeBex_Functions.modGeneralFunctions.TranslateDateTime(Now), lngControlTagId})
            ' The dictionary holds 31 fixed keys plus the 30 added by the loop, so n is 61.
            ' ModifedBy is @p61, ModifedDate is @p62 and the WHERE id is @p63.
            Dim n As Integer = strNames.Count
            If lngControlTagId = 0 Then
                ' CreatedBy and ModifedBy both take @pn, so the same login name fills both
                ' columns.
                strQuery = "INSERT INTO Reports_Tables_Cells_Controls_Tags (" & String.Join(",", strNames) & ",CreatedBy,ModifedBy,ModifedDate) VALUES (" &
                    String.Join(",", strNames.Select(Function(s, i) "@p" & i)) & ",@p" & n & ",@p" & n & ",@p" & n + 1 & ")"
            Else
                strQuery = "UPDATE Reports_Tables_Cells_Controls_Tags SET " & String.Join(",", strNames.Select(Function(s, i) s & "=@p" & i)) &
                    ",ModifedBy=@p" & n & ",ModifedDate=@p" & n + 1 & " WHERE ControlTagId=@p" & n + 2
            End If
            Dim lngNewId As Long
            ' lngNewId is passed to ExecuteSQLiteQuery and, after an insert, taken as the new
            ' row's id. A result of 0 stops here, before any series is written.
            If ExecuteSQLiteQuery(strQuery, Params(objValues.ToArray), lngNewId) = 0 Then Exit Sub
            If lngControlTagId = 0 Then lngControlTagId = lngNewId
            ' Each series is written under the current lngControlTagId, so series added while the
            ' row was new are attached to the id just created.
            For Each drSeries As DataRow In dtGraphTags.Rows
                ' Appending "" turns a DBNull id into an empty string, which Val reads as 0. Rows
                ' with no id are therefore inserted, and all others are updated by GraphTagId.
                If Val(drSeries("GraphTagId") & "") = 0 Then
                    strQuery = "INSERT INTO Reports_Tables_Cells_Controls_Tags_Graph (ControlTagId,ControlId,ReportId,TagConfigId,Series_Title,Series_Color,Series_Axsis) VALUES (@p0,@p1,@p2,@p3,@p4,@p5,@p6)"
                Else
                    strQuery = "UPDATE Reports_Tables_Cells_Controls_Tags_Graph SET ControlTagId=@p0,ControlId=@p1,ReportId=@p2,TagConfigId=@p3,Series_Title=@p4,Series_Color=@p5,Series_Axsis=@p6 WHERE GraphTagId=@p7"
                End If
                ' Eight values are passed for both statements; the INSERT refers only to @p0 to
                ' @p6. Each series' result is not checked.
                ExecuteSQLiteQuery(strQuery, Params(lngControlTagId, lngControlId, lngRecordId, drSeries("TagConfigId"), drSeries("Series_Title"), drSeries("Series_Color"), drSeries("Series_Axsis"), drSeries("GraphTagId")))
            Next
            ' The chosen control type is stored on the parent control row, outside the graph
            ' settings table.
            ExecuteSQLiteQuery("UPDATE Reports_Tables_Cells_Controls SET ControlType=@p0 WHERE ControlId=@p1", Params(cmbControlType.SelectedValue, lngControlId))
            UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Graph Settings", "", "Control Id: " & lngControlId & " " & txtGraphTitle.Text.Trim & " Saved Successfully", String.Empty)
            MsgBox("RECORD UPDATED SUCESSFULLY", MsgBoxStyle.Information)
            ' Reloading brings in the ids that the inserts created, so saving again updates those
            ' rows instead of inserting them a second time.
            GetControlGraphDetail()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "SAVE GRAPH SETTINGS")
        End Try
    End Sub

#End Region


#Region "Font Color"

    ''' <summary>
    ''' Owner-draws each color item as a black-framed swatch 30 pixels wide, filled with the color
    ''' named by the item's text, followed by that text. The same handler serves the series, legend
    ''' border and legend text color lists.
    ''' </summary>
    Private Sub cmbSeries_Color_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs) Handles cmbSeries_Color.DrawItem,
        cmbLedgend_Border_Color.DrawItem, cmbLedgend_Text_Color.DrawItem

        ' An index of -1 comes in when there is no item to draw, so nothing is painted.
        If e.Index = -1 Then Exit Sub

        ' sender is typed Object, so Items and Font are resolved by late binding on the combo box
        ' that raised the event.
        Dim myBrush As Brush = New SolidBrush(Color.FromName(sender.Items(e.Index)))
        e.Graphics.DrawRectangle(Pens.Black, e.Bounds.Left + 2, e.Bounds.Top + 2, 30, e.Bounds.Height - 5)
        e.Graphics.FillRectangle(myBrush, e.Bounds.Left + 3, e.Bounds.Top + 3, 29, e.Bounds.Height - 6)
        myBrush.Dispose()

        ' The text's x position is the fixed value 35 rather than an offset from e.Bounds.Left,
        ' while y follows the item's top.
        e.Graphics.DrawString(sender.Items(e.Index), sender.Font, Brushes.Black, 35, e.Bounds.Top + 2)

    End Sub
#End Region
    ''' <summary>
    ''' Resets the series editor to an empty, add-new state. GetControlGraphDetail calls it through
    ''' PerformClick when no settings row exists.
    ''' </summary>
    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        txtGraphTagId.Text = String.Empty
        ' Index 0 is used rather than -1, so the tag list shows its first entry, which needs at
        ' least one item in the list.
        cmbTag.SelectedIndex = 0
        txtSeries_Title.Text = String.Empty
        cmbSeries_Color.SelectedIndex = -1
        cmbSeries_Axsis.SelectedIndex = -1
        cmdAddTags.Text = "Add Tags"

    End Sub

End Class
