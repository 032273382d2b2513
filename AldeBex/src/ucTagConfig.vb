Option Explicit On
Imports System.Data.SQLite
Imports AldeBex_Class
Imports AldeBex_Class.modStructures
Imports AldeBex_Functions

''' <summary>
''' User control that edits the tag settings of one report control in the configuration database. It
''' saves either one record through cmdSave_Click or a grid of several tags through the multi-tag
''' panel. Timer1_Tick fills the combos and then calls DisplayControl, which loads the row matching
''' the current control, report, unit and product into the fields. The save handlers read those same
''' fields and compare them with the loaded row to write audit entries.
''' </summary>
Public Class ucTagConfig
    ''' <summary>
    ''' Report key; the tag queries here filter on ReportId with this value, and inserts write it
    ''' into ReportId.
    ''' </summary>
    Public lngRecordId As Long
    ''' <summary>
    ''' Key of the tag row currently in use. DisplayControl sets it from the loaded row, or to 0
    ''' when there is none. Both save paths overwrite it with the inserted or updated id. The delete
    ''' handler and cmdReplceText_Click read it, so its value depends on which of these ran last.
    ''' </summary>
    Public lngControlTagId As Long
    ''' <summary>
    ''' Key of the report control being configured; it scopes every tag query and is the target of
    ''' the control-type update on save.
    ''' </summary>
    Public lngControlId As Long
    ''' <summary>
    ''' Label owned by the caller; after cmdSave_Click its text and Tag are set to the chosen
    ''' control type so the caller's display follows the change. When it is Nothing, that step is
    ''' skipped.
    ''' </summary>
    Public lblTagLabel As Label
    Public frmActiveForm As Windows.Forms.Form
    ''' <summary>
    ''' Tag group handed to PopulateTags for both tag combos; the value "MKT" is passed as an empty
    ''' string instead.
    ''' </summary>
    Public strTagGroup As String = String.Empty
    ''' <summary>
    ''' Control type preselected in cmbControlType; cmdSave_Click compares it with the selection to
    ''' decide whether the control's own type must be rewritten.
    ''' </summary>
    Public intControlType As Integer
    ''' <summary>
    ''' Passed with "PR" and "U" to ControlDisply_ReportScreen to decide whether the product and
    ''' unit panels appear. Those panel flags then decide which filters the select and delete
    ''' queries add.
    ''' </summary>
    Public strReportType As String
    Dim frmWait As UserControl
    Dim MyDataTable As DataTable
    Dim strQuery As String
    ''' <summary>
    ''' Value written to ControlFormat. It is assigned only in cmdSave_Click, as a resolution index
    ''' or format text, and the multi-tag save reuses whatever that last assignment left.
    ''' </summary>
    Dim strControlFormat As String
    ''' <summary>
    ''' Same DataTable object that DisplayControl loaded, not a copy; both save paths read its first
    ''' row as the old values for the audit trail.
    ''' </summary>
    Dim MyOld_DataTable As DataTable
    Private ucFormula As ucFormula
    ''' <summary>
    ''' Row of the Reports table read in Timer1_Tick; cmbUnit_SelectedIndexChanged uses its
    ''' ProductId list to narrow the product combo.
    ''' </summary>
    Dim MyReportDataTable As DataTable
    ''' <summary>
    ''' Data source of the multi-tag grid, loaded by btnAddMultipleTags_Click. btnAddMultiTags_Click
    ''' appends to it, so the list must have been opened before tags are added.
    ''' </summary>
    Dim tmpTbl As DataTable
    Dim objFontDialogResult As DialogResult
    Dim objFontDialog As FontDialog
    Dim objFont As Font
    Dim strFont() As String
    ''' <summary>
    ''' Reused in Timer1_Tick to build the name-to-value pairs bound to cmbControlType and
    ''' cmbControlDataPosition; the values are the enum numbers held as strings.
    ''' </summary>
    Dim dictionary As Dictionary(Of String, String)
    Dim strControlTypeText As String
    Dim strDataPosition_Condition As String
    Public blnUpdateSimilarUnit As Boolean
    Public tmpDataTable As New DataTable
    Dim tmpStrtext As String
    Dim tmpStrvalue As String
    ''' <summary>
    ''' Set when the formula dialog is opened from the multi-tag grid. The grid's Enter or LostFocus
    ''' handler then copies the edited conditions back into the current row once and clears it.
    ''' </summary>
    Dim blnMultiTagFormula As Boolean = False
    ''' <summary>
    ''' Comma-separated TagConfigId values of rows removed from the grid, e.g. "12,15". The database
    ''' delete waits for btnSaveMultiTags_Click, which places the list inside IN (...) and then
    ''' empties it.
    ''' </summary>
    Dim strDeletedTagId As String = String.Empty
    ''' <summary>
    ''' While True, the unit change handler and the product change handler return at once, so
    ''' filling those combos in Timer1_Tick does not trigger reloads.
    ''' </summary>
    Public blnFormLoad As Boolean

    ''' <summary>
    ''' Removes the tag row keyed by lngControlTagId, as last set by DisplayControl, together with
    ''' its graph rows, and sends both statements as one batch.
    ''' </summary>
    Private Sub cmdDeleteControlTagDetails_Click(sender As Object, e As EventArgs) Handles cmdDeleteControlTagDetails.Click
        If MsgBox("ARE YOU SURE YOU WANT DELETE CONTROL TAG DETAILS FOR" & lblUnit.Text.ToUpper, MsgBoxStyle.YesNo, strApplicationName) = MsgBoxResult.No Then Exit Sub

        strQuery = "Delete From Reports_Tables_Cells_Controls_Tags Where ControlTagId=" & lngControlTagId
        strQuery &= ";Delete From Reports_Tables_Cells_Controls_Tags_Graph Where ControlTagId=" & lngControlTagId

        ' Only a return of 1 triggers the reload; on any other result the fields keep showing the
        ' old values.
        If UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True) = 1 Then
            Call DisplayControl()
        End If
    End Sub

    Private Sub cmbProduct_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbProduct.SelectedIndexChanged
        If cmbProduct.SelectedIndex < 0 Then Exit Sub
        ' The SelectedIndex check runs first, so an empty combo exits even during loading. After
        ' loading, every product change reloads the tag row for the new filter.
        If blnFormLoad = True Then Exit Sub
        Call DisplayControl()
    End Sub
    Private Sub btnAddMultipleTags_Click(sender As Object, e As EventArgs) Handles btnAddMultipleTags.Click
        ' Preselects the tag chosen on the single-tag screen as the next one to add.
        cmbTagName.SelectedValue = cmbTag.SelectedValue
        ' Column order matters: the grid later hides columns by position, so indexes 2 to 5 are
        ' ControlTagId and the three replace conditions. Column 0 is TagConfigId, which the save
        ' loop reads as Cells(0). Unlike DisplayControl, no ReportId condition is added here.
        strQuery = "Select RTCCT.TagConfigId,TC.TagName,RTCCT.ControlTagId,RTCCT.ReplaceTextCondition, RTCCT.ReplaceFontCondition, RTCCT.ReplaceColorCondition From Reports_Tables_Cells_Controls_Tags RTCCT " &
                "Left Outer Join Tag_Configuration TC on TC.TagConfigId = RTCCT.TagConfigId " &
                "WHERE ControlId =" & lngControlId

        ' Unit and product filters follow the same rule as DisplayControl. A combo index above 0
        ' matches that id, index 0 matches rows with no id stored (NULL, empty text or 0), and a
        ' hidden panel adds no condition.
        If pnlUnit.Visible = True And cmbUnit.SelectedIndex > 0 Then
            strQuery = strQuery & " AND RTCCT.UnitId=" & cmbUnit.SelectedValue
        ElseIf pnlUnit.Visible = True And cmbUnit.SelectedIndex = 0 Then
            strQuery = strQuery & " AND (RTCCT.UnitId IS NULL OR RTCCT.UnitId='' or RTCCT.UnitId=0)"
        End If
        If pnlProduct.Visible = True And cmbProduct.SelectedIndex > 0 Then
            strQuery = strQuery & " AND RTCCT.ProductId=" & cmbProduct.SelectedValue
        ElseIf pnlProduct.Visible = True And cmbProduct.SelectedIndex = 0 Then
            strQuery = strQuery & " AND (RTCCT.ProductId IS NULL OR RTCCT.ProductId='' or RTCCT.ProductId=0)"
        End If
        tmpTbl = GetSQLiteDataTable(strQuery, strConfigDBName, True)
        grdTagDisplay.DataSource = tmpTbl
        ' The whole user control is shown, and the grid panel is raised above the single-tag
        ' panels, which stay hidden until btnCloseMultiTags_Click restores them.
        Me.Visible = True
        pnlTag_OtherSetting.Visible = True
        pnlTag_OtherSetting.BringToFront()
        pnlTagDetails.Visible = False
        pnlSettings.Visible = False
        Panel3.Visible = False
        pnlDataPosition_Condition.Visible = False
        grdTagDisplay.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        grdTagDisplay.Columns(2).Visible = False
        grdTagDisplay.Columns(0).Width = 100
        grdTagDisplay.Columns(3).Visible = False
        grdTagDisplay.Columns(4).Visible = False
        grdTagDisplay.Columns(5).Visible = False

    End Sub


    Private Sub btnCloseMultiTags_Click(sender As Object, e As EventArgs) Handles btnCloseMultiTags.Click
        ' Leaves the grid panel hidden and sent back, restores the single-tag panels and hides
        ' this user control. pnlUnit is made visible here whatever Timer1_Tick decided, which
        ' changes how later queries filter by unit.
        pnlTag_OtherSetting.Visible = True
        pnlTag_OtherSetting.Visible = False
        pnlTag_OtherSetting.SendToBack()
        pnlTagDetails.Visible = True
        pnlSettings.Visible = True
        pnlUnit.Visible = True
        Panel3.Visible = True
        Me.Visible = False
        ' Selects in cmbTag the first grid tag, found by name prefix; any failure in that
        ' selection is ignored.
        If tmpTbl IsNot Nothing AndAlso tmpTbl.Rows.Count > 0 Then
            Try
                cmbTag.SelectedIndex = cmbTag.FindString(tmpTbl.Rows(0).Item("TagName").ToString)
            Catch
            End Try
        End If
    End Sub

    Private Sub btnFormula_Click(sender As Object, e As EventArgs) Handles btnFormula.Click
        ' Acts only with a selected row, which relies on the full-row mode set by
        ' grdTagDisplay_CellContentClick. The row's three conditions go into the shared condition
        ' text boxes, and the dialog receives references to those boxes below. grdTagDisplay_Enter
        ' or grdTagDisplay_LostFocus writes them back to the row.
        If grdTagDisplay.SelectedRows.Count > 0 Then
            blnMultiTagFormula = True
            txtReplaceTextCondition.Text = grdTagDisplay.CurrentRow.Cells("ReplaceTextCondition").Value & ""
            txtReplaceFontCondition.Text = grdTagDisplay.CurrentRow.Cells("ReplaceFontCondition").Value & ""
            txtReplaceColorCondition.Text = grdTagDisplay.CurrentRow.Cells("ReplaceColorCondition").Value & ""

            Formula_Form.lngReportId = lngRecordId
            ' The row's own key is passed, so a row not yet saved hands over 0.
            Formula_Form.lngControlTagId = grdTagDisplay.CurrentRow.Cells("ControlTagId").Value
            Formula_Form.lngControlId = lngControlId
            Formula_Form.strControlName = cmbControlType.Text
            Formula_Form.intConTrolType = cmbControlType.SelectedValue

            Formula_Form.txtReplaceTextCondition = txtReplaceTextCondition
            Formula_Form.txtReplaceFontCondition = txtReplaceFontCondition
            Formula_Form.txtReplaceColorCondition = txtReplaceColorCondition
            Formula_Form.txtUpdateSimilarUnit = txtUpdateSimilarUnit


            Formula_Form.ShowDialog()
        End If
    End Sub

    Private Sub btnDeleteMultiTags_Click(sender As Object, e As EventArgs) Handles btnDeleteMultiTags.Click
        ' Only the grid row is removed here; its TagConfigId joins strDeletedTagId, and the
        ' database row stays until btnSaveMultiTags_Click. The comma is added only when the list
        ' already holds an id, so "12" followed by 15 becomes "12,15".
        If grdTagDisplay.SelectedRows.Count > 0 Then
            If MsgBox("ARE YOU SURE YOU WANT TO DELETE RECORD.", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
            If strDeletedTagId.Trim <> String.Empty Then

                strDeletedTagId = strDeletedTagId & ","
            End If

            strDeletedTagId = strDeletedTagId & grdTagDisplay.CurrentRow.Cells("TagConfigId").Value
            grdTagDisplay.Rows.Remove(grdTagDisplay.SelectedRows(0))
            MsgBox("RECORD DELETED SUCCESSFULLY", vbInformation)
        Else
            MsgBox("SELECT RECORD TO DELETE", vbInformation)
        End If
    End Sub
    Public Sub btnAddMultiTags_Click(sender As Object, e As EventArgs) Handles btnAddMultiTags.Click
        Dim objnew_row As DataRow
        ' New rows carry ControlTagId 0, which btnSaveMultiTags_Click treats as an insert rather
        ' than an update. A TagConfigId already present in tmpTbl is refused, so each tag appears
        ' once in the list.
        objnew_row = tmpTbl.NewRow
        If tmpTbl.Select("TagConfigId=" & cmbTagName.SelectedValue).Count > 0 Then
            grdTagDisplay.DataSource = tmpTbl
            MsgBox("Tag Is already Added", MsgBoxStyle.Exclamation, "WARNING")
            Exit Sub
        Else

            objnew_row("ControlTagId") = 0
            objnew_row("TagConfigId") = cmbTagName.SelectedValue.ToString
            ' Keeps only the combo text before the first "(", e.g. "Flow (m3/h)" becomes "Flow".
            objnew_row("TagName") = cmbTagName.Text.Trim.ToString.Split("(")(0).ToString.Trim
            tmpTbl.Rows.Add(objnew_row)
            ' AcceptChanges marks the new row unchanged; the save loop tells new rows apart by
            ' ControlTagId, not by row state.
            tmpTbl.AcceptChanges()
            grdTagDisplay.DataSource = tmpTbl

            grdTagDisplay.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        End If

    End Sub

    Private Sub cmbControlDataPosition_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbControlDataPosition.SelectedIndexChanged
        ' Any data-position name containing "Conditional" reveals the condition panel; both saves
        ' still write DataPosition_Condition as empty text.
        If cmbControlDataPosition.Text.Contains("Conditional") Then
            pnlDataPosition_Condition.Visible = True
        Else
            pnlDataPosition_Condition.Visible = False
        End If
    End Sub

    Private Sub btnSaveMultiTags_Click(sender As Object, e As EventArgs) Handles btnSaveMultiTags.Click
        Try
            ' Shows the wait control and pauses before the database work; both the normal path and
            ' the error path hide it again.
            Call DisplayPleaseWaitControl(frmWait, True)
            Call Delay(1)
            Dim strTagType As String
            ' Deferred deletes run first in their own Try. A failure is reported, but the inserts
            ' and updates below still run, and strDeletedTagId keeps its ids because it is cleared
            ' only after the delete call returns.
            Try
                If strDeletedTagId <> String.Empty Then
                    strQuery = "DELETE FROM Reports_Tables_Cells_Controls_Tags WHERE ReportId=" & lngRecordId & " AND ControlId=" & lngControlId & " AND TagConfigId IN (" & strDeletedTagId.ToString & ")"
                    If pnlUnit.Visible = True And cmbUnit.SelectedIndex > 0 Then
                        strQuery = strQuery & " AND UnitId=" & cmbUnit.SelectedValue
                    ElseIf pnlUnit.Visible = True And cmbUnit.SelectedIndex = 0 Then
                        strQuery = strQuery & " AND (UnitId IS NULL OR UnitId='' OR UnitId=0)"
                    End If
                    If pnlProduct.Visible = True And cmbProduct.SelectedIndex > 0 Then
                        strQuery = strQuery & " AND ProductId=" & cmbProduct.SelectedValue
                    ElseIf pnlProduct.Visible = True And cmbProduct.SelectedIndex = 0 Then
                        strQuery = strQuery & " AND (ProductId IS NULL OR ProductId='' OR ProductId=0)"
                    End If
                    UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True)
                    strDeletedTagId = String.Empty
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            ' Each grid row becomes one tag record. Only TagConfigId (cell 0) and the three
            ' replace conditions come from the row. Text, colour, font, visibility, tag type,
            ' format, data position, separator and position come from the single-tag fields, so
            ' every row gets the same values for those.
            For i As Integer = 0 To grdTagDisplay.Rows.Count - 1
                If CInt(grdTagDisplay.Rows(i).Cells("ControlTagId").Value) = 0 Then

                    ' Column list and value list are built in parallel. UnitId and ProductId
                    ' appear in both only when their combo index is above 0, so a new column needs
                    ' its value added at the same place.
                    strQuery = "INSERT INTO Reports_Tables_Cells_Controls_Tags("

                    strQuery = strQuery & "ControlId,ReportId"
                    If cmbUnit.SelectedIndex > 0 Then strQuery = strQuery & ",UnitId"   'Unit
                    If cmbProduct.SelectedIndex > 0 Then strQuery = strQuery & ",ProductId"   'Product
                    strQuery = strQuery & ", ControlText, ControlColor"
                    strQuery = strQuery & ", ControlFonts, ControlVisibility,TagType"

                    strQuery = strQuery & ", TagConfigId, ControlFormat, ControlDataPosition,DataPosition_Condition, ReplaceTextCondition, ReplaceFontCondition, ReplaceColorCondition, TagValueSeparator, TagValuePosition)"
                    strQuery = strQuery & " VALUES ("
                    strQuery = strQuery & lngControlId & "," & lngRecordId
                    If cmbUnit.SelectedIndex > 0 Then strQuery = strQuery & ",'" & cmbUnit.SelectedValue & "'"
                    If cmbProduct.SelectedIndex > 0 Then strQuery = strQuery & ",'" & cmbProduct.SelectedValue & "'"

                    strQuery = strQuery & ",'" & ReplaceStr1(txtControlText.Text.Trim) & "'" 'Control Text
                    strQuery = strQuery & ",'" & cmbFontColors.Text & "'" 'Control Color
                    strQuery = strQuery & ",'" & txtFonts.Text & "'" 'Control Fonts
                    strQuery = strQuery & ",'" & cmbControlVisibility.SelectedIndex & "'" 'Control Visibility
                    strQuery = strQuery & ",'" & ReplaceStr1(cmbTagType.SelectedValue) & "'" 'Control TagType
                    strQuery = strQuery & ",'" & grdTagDisplay.Rows(i).Cells(0).Value & "'"
                    strQuery = strQuery & ",'" & ReplaceStr1(strControlFormat) & "'" 'Control Format
                    strQuery = strQuery & ",'" & cmbControlDataPosition.SelectedValue & "'" 'Control Data Position
                    strQuery = strQuery & ",''" 'strDataPosition_Condition

                    strQuery = strQuery & ",'" & ReplaceStr1(grdTagDisplay.Rows(i).Cells("ReplaceTextCondition").Value.ToString) & "'" 'Replace Text Condition
                    strQuery = strQuery & ",'" & ReplaceStr1(grdTagDisplay.Rows(i).Cells("ReplaceFontCondition").Value.ToString) & "'" 'Replace Font Condition
                    strQuery = strQuery & ",'" & ReplaceStr1(grdTagDisplay.Rows(i).Cells("ReplaceColorCondition").Value.ToString) & "'" 'Replace Color Condition

                    strQuery = strQuery & ",'" & ReplaceStr1(txtTagValueSeparator.Text.Trim) & "'" 'TagValueSeparator
                    strQuery = strQuery & ",'" & ReplaceStr1(txtTagValuePosition.Text.Trim) & "')" 'TagValuePosition

                    ' The returned key replaces lngControlTagId; a result of 0 or more counts as
                    ' success for the audit entry.
                    lngControlTagId = InsertSQLLiteRecordQuery(strQuery, strConfigDBName, True)

                    If lngControlTagId >= 0 Then
                        Call UpdateUserAuditTrail(intUserId, strLoginName, strUserName, ReplaceStr1(cmbTagType.SelectedValue), "",
                                                  "NEW RECORD ADDED SUCESSFULLY", String.Empty)
                    End If
                Else
                    ' Existing rows are updated by their own key. With no unit or product chosen,
                    ' those columns are written as empty text rather than left unchanged.
                    lngControlTagId = grdTagDisplay.Rows(i).Cells("ControlTagId").Value
                    strQuery = "UPDATE Reports_Tables_Cells_Controls_Tags SET "

                    If cmbUnit.SelectedIndex > 0 Then
                        strQuery = strQuery & " UnitId='" & cmbUnit.SelectedValue & "',"
                    Else
                        strQuery = strQuery & " UnitId='" & "',"
                    End If
                    If cmbProduct.SelectedIndex > 0 Then
                        strQuery = strQuery & " ProductId='" & cmbProduct.SelectedValue & "',"
                    Else
                        strQuery = strQuery & " ProductId='" & "',"
                    End If

                    strQuery = strQuery & "ControlText='" & ReplaceStr1(txtControlText.Text.Trim) & "'" 'Control Text
                    strQuery = strQuery & ",ControlColor='" & cmbFontColors.Text & "'" 'Control Color
                    strQuery = strQuery & ",ControlFonts='" & txtFonts.Text & "'" 'Control Fonts

                    strQuery = strQuery & ",TagConfigId='" & grdTagDisplay.Rows(i).Cells(0).Value & "'"
                    ' When the tag panel is hidden, TagType is forced to "S" whatever cmbTagType
                    ' holds.
                    strQuery = strQuery & ",TagType='" & IIf((pnlTagDetails.Visible = False), "S", cmbTagType.SelectedValue) & "'"

                    strQuery = strQuery & ",ControlFormat='" & ReplaceStr1(strControlFormat) & "'" 'Control Format
                    strQuery = strQuery & ",ControlVisibility=" & cmbControlVisibility.SelectedIndex 'Control Visibility
                    strQuery = strQuery & ",ControlDataPosition=" & cmbControlDataPosition.SelectedValue 'Control Data Position

                    strQuery = strQuery & ",ReplaceTextCondition='" & ReplaceStr1(grdTagDisplay.Rows(i).Cells("ReplaceTextCondition").Value.ToString) & "'" 'Replace Text Condition
                    strQuery = strQuery & ",ReplaceFontCondition='" & ReplaceStr1(grdTagDisplay.Rows(i).Cells("ReplaceFontCondition").Value.ToString) & "'" 'Replace Font Condition
                    strQuery = strQuery & ",ReplaceColorCondition='" & ReplaceStr1(grdTagDisplay.Rows(i).Cells("ReplaceColorCondition").Value.ToString) & "'" 'Replace Color Condition

                    strQuery = strQuery & ",TagValueSeparator='" & ReplaceStr1(txtTagValueSeparator.Text.Trim) & "'" 'TagValueSeparator
                    strQuery = strQuery & ",TagValuePosition='" & ReplaceStr1(txtTagValuePosition.Text.Trim) & "'" 'TagValuePosition

                    ' Modification time and user are stamped on updates; the inserts carry neither
                    ' column.
                    strQuery = strQuery & ",ModifedDate = '" & TranslateDateTime(Now.ToString) & "'"
                    strQuery = strQuery & ",ModifedBy = '" & ReplaceStr1(strLoginName) & "'"

                    strQuery = strQuery & " WHERE ControlTagId=" & lngControlTagId

                    ' Audit entries compare new values with MyOld_DataTable, the single row
                    ' DisplayControl loaded, not with each grid row's earlier values. They are
                    ' written only when the update returns 1.
                    If UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True) = 1 Then
                        If MyOld_DataTable.Rows.Count > 0 Then
                            If MyOld_DataTable.Rows(0).Item("ControlText").ToString <> ReplaceStr1(txtControlText.Text.Trim) Then
                                UpdateUserAuditTrail(intUserId, strLoginName, strUserName, MyOld_DataTable.Rows(0).Item("ReportName").ToString & " -> " & lblReportName.Text.ToString & " Control Text", MyOld_DataTable.Rows(0).Item("ControlText").ToString, ReplaceStr1(txtControlText.Text.Trim), "")
                            End If
                            If MyOld_DataTable.Rows(0).Item("ControlColor").ToString <> cmbFontColors.Text.Trim Then
                                UpdateUserAuditTrail(intUserId, strLoginName, strUserName, MyOld_DataTable.Rows(0).Item("ReportName").ToString & " -> " & lblReportName.Text.ToString & " Control Color", MyOld_DataTable.Rows(0).Item("ControlColor").ToString, cmbFontColors.Text.Trim, "")
                            End If
                            If MyOld_DataTable.Rows(0).Item("ControlFonts").ToString <> txtFonts.Text.Trim Then
                                UpdateUserAuditTrail(intUserId, strLoginName, strUserName, MyOld_DataTable.Rows(0).Item("ReportName").ToString & " -> " & lblReportName.Text.ToString & " Control Font", MyOld_DataTable.Rows(0).Item("ControlFonts").ToString, txtFonts.Text.Trim, "")
                            End If
                            If MyOld_DataTable.Rows(0).Item("TagName").ToString.Trim <> cmbTag.Text Then
                                UpdateUserAuditTrail(intUserId, strLoginName, strUserName, MyOld_DataTable.Rows(0).Item("ReportName").ToString & " -> " & lblReportName.Text.ToString & " Tag Name", MyOld_DataTable.Rows(0).Item("TagName").ToString, cmbTag.Text, "")
                            End If
                            ' Only old codes "S" and "N" produce an entry; a change from any other
                            ' stored tag type is not logged.
                            If cmbTagType.SelectedIndex <> -1 AndAlso MyOld_DataTable.Rows(0).Item("TagType").ToString <> cmbTagType.SelectedValue.Trim Then
                                If MyOld_DataTable.Rows(0).Item("TagType").ToString = "S" Then
                                    UpdateUserAuditTrail(intUserId, strLoginName, strUserName, MyOld_DataTable.Rows(0).Item("ReportName").ToString & " -> " & lblReportName.Text.ToString & " Tag Type", "String", "Numeric", "")
                                End If
                                If MyOld_DataTable.Rows(0).Item("TagType").ToString = "N" Then
                                    UpdateUserAuditTrail(intUserId, strLoginName, strUserName, MyOld_DataTable.Rows(0).Item("ReportName").ToString & " -> " & lblReportName.Text.ToString & " Tag Type", "Numeric", "String", "")
                                End If
                            End If
                            ' Visibility is stored as the combo index: an old value of 0 logs "No"
                            ' to "Yes", and any other value logs "Yes" to "No".
                            If MyOld_DataTable.Rows(0).Item("ControlVisibility").ToString <> cmbControlVisibility.SelectedIndex Then
                                If MyOld_DataTable.Rows(0).Item("ControlVisibility").ToString = 0 Then
                                    UpdateUserAuditTrail(intUserId, strLoginName, strUserName, MyOld_DataTable.Rows(0).Item("ReportName").ToString & " -> " & lblReportName.Text.ToString & " Visible", "No", "Yes", "")
                                Else
                                    UpdateUserAuditTrail(intUserId, strLoginName, strUserName, MyOld_DataTable.Rows(0).Item("ReportName").ToString & " -> " & lblReportName.Text.ToString & " Visible", "Yes", "No", "")
                                End If
                            End If
                            If MyOld_DataTable.Rows(0).Item("ControlDataPosition").ToString <> cmbControlDataPosition.SelectedIndex Then
                                Dim strData As String
                                ' Stored data-position codes become log text: 0 is "Current
                                ' Value", 1 is "First Value", 2 and 3 are both "Last Value", and
                                ' any other code is an empty string.
                                Select Case MyOld_DataTable.Rows(0).Item("ControlDataPosition").ToString
                                    Case "0"
                                        strData = "Current Value"
                                    Case "1"
                                        strData = "First Value"
                                    Case "2"
                                        strData = "Last Value"
                                    Case "3"
                                        strData = "Last Value"
                                    Case Else
                                        strData = ""
                                End Select
                                Call UpdateUserAuditTrail(intUserId, strLoginName, strUserName, MyOld_DataTable.Rows(0).Item("ReportName").ToString & " -> " & lblReportName.Text.ToString & " Data Value", strData, cmbControlDataPosition.Text, "")
                            End If
                        End If
                    End If

                End If
            Next

            Call DisplayPleaseWaitControl(frmWait, False)
            MsgBox("RECORD UPDATED SUCESSFULLY", vbInformation)
            ' Reloads the grid from the database so newly inserted rows get their real
            ' ControlTagId; without this, a second save would insert them again.
            Call btnAddMultipleTags_Click(btnAddMultipleTags, Nothing)
        Catch ex As Exception
            Call DisplayPleaseWaitControl(frmWait, False)
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    Private Sub grdTagDisplay_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdTagDisplay.CellContentClick
        ' Full-row selection makes SelectedRows non-empty after a click, which the formula and
        ' delete buttons check before acting.
        grdTagDisplay.SelectionMode = DataGridViewSelectionMode.FullRowSelect
    End Sub

    ''' <summary>
    ''' The font is kept as text in txtFonts. FontConverter turns that text into the dialog's
    ''' starting font and turns the chosen font back into text of the same form, such as the default
    ''' "Arial, 9.75pt".
    ''' </summary>
    Private Sub cmdFontDetails_Click(sender As Object, e As EventArgs) Handles cmdFontDetails.Click
        objFontDialog = New FontDialog
        Dim objFontConverter As New FontConverter()
        If txtFonts.Text <> String.Empty Then
            ' TryCast leaves the dialog font unset when the conversion does not give a Font.
            objFontDialog.Font = TryCast(objFontConverter.ConvertFromString(txtFonts.Text), Font)
        End If
        objFontDialogResult = objFontDialog.ShowDialog()
        If objFontDialogResult = Windows.Forms.DialogResult.OK Then
            txtFonts.Text = objFontConverter.ConvertToString(objFontDialog.Font)
        End If
    End Sub


    Private Sub cmbControlType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbControlType.SelectedIndexChanged
        If cmbControlType.SelectedIndex < 0 Then Exit Sub
        ' Panels are chosen by substring of the type name: names containing Tag, Batch, Event,
        ' Formula or Lot show the tag panel and the tag-value panel.
        strControlTypeText = GetControlType(cmbControlType.SelectedValue).ToString()
        If strControlTypeText.Contains("Tag") Or strControlTypeText.Contains("Batch") Or
            strControlTypeText.Contains("Event") Or strControlTypeText.Contains("Formula") Or strControlTypeText.Contains("Lot") Then
            pnlTagDetails.Visible = True
            pnlTagValueDetails.Visible = True
        Else
            pnlTagDetails.Visible = False
            pnlTagValueDetails.Visible = False
        End If
        ' The multi-tag type locks cmbTag on its first item and disables the single replace-text
        ' dialog; per-tag conditions are then edited through the grid and btnFormula_Click.
        If strControlTypeText.Contains("ReportTag_Multiple") Then
            btnAddMultipleTags.Visible = True
            If cmbTag.Items.Count > 0 Then cmbTag.SelectedIndex = 0
            cmbTag.Enabled = False
            cmdReplceText.Enabled = False
        Else
            btnAddMultipleTags.Visible = False
            cmbTag.Enabled = True
            cmdReplceText.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Refills the product combo with products linked to the chosen unit. UnitIds is a comma list,
    ''' so both sides are wrapped in commas to match whole ids: for "3,12", ",3,12," matches
    ''' "%,12,%" but not "%,1,%".
    ''' </summary>
    Private Sub cmbUnit_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbUnit.SelectedIndexChanged
        If blnFormLoad = True Then Exit Sub
        strQuery = String.Empty
        If MyReportDataTable IsNot Nothing AndAlso MyReportDataTable.Rows.Count > 0 Then
            ' When the report row lists ProductIds, the product list is narrowed to those ids as
            ' well; otherwise only the unit match applies.
            If (MyReportDataTable.Rows(0).Item("ProductId") & "") <> String.Empty Then
                strQuery = "Select * FROM Products Where ',' || UnitIds || ',' like '%," & cmbUnit.SelectedValue & ",%' AND ProductId IN (" & MyReportDataTable.Rows(0).Item("ProductId") & ")"
            End If
        End If
        If strQuery = String.Empty Then
            strQuery = "Select * FROM Products Where ',' || UnitIds || ',' like '%," & cmbUnit.SelectedValue & ",%'"
        End If

        PopulateDropDown(strQuery, cmbProduct, strConfigDBName, lblProduct.Text)
        ' The tag row is reloaded only for a specific unit; index 0 refills the product list
        ' without a reload.
        If cmbUnit.SelectedIndex > 0 Then Call DisplayControl()
    End Sub
    Private Sub ucTagConfig_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Creates a ucFormula instance and adds it hidden, and fills the colour, resolution and
        ' tag-type combos here. The control-type and data-position combos are bound later in
        ' Timer1_Tick.
        ucFormula = New ucFormula()
        Me.Controls.Add(Me.ucFormula)
        ucFormula.Visible = False
        PopulateColor(cmbFontColors)
        PopulateResolution(cmbResolution)
        Call PopulateTagType(cmbTagType)
        btnAddMultipleTags.Visible = False

    End Sub

    ''' <summary>
    ''' Hands the current keys and control type, plus references to the four condition text boxes,
    ''' to Formula_Form and shows it modally; cmdSave_Click later saves whatever those boxes hold.
    ''' </summary>
    Private Sub cmdReplceText_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdReplceText.Click
        Formula_Form.lngReportId = lngRecordId
        Formula_Form.lngControlTagId = lngControlTagId
        Formula_Form.lngControlId = lngControlId
        Formula_Form.strControlName = cmbControlType.Text
        Formula_Form.intConTrolType = cmbControlType.SelectedValue

        Formula_Form.txtReplaceTextCondition = txtReplaceTextCondition
        Formula_Form.txtReplaceFontCondition = txtReplaceFontCondition
        Formula_Form.txtReplaceColorCondition = txtReplaceColorCondition
        Formula_Form.txtUpdateSimilarUnit = txtUpdateSimilarUnit

        Formula_Form.ShowDialog()
    End Sub


    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        Me.Visible = False
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Disabling the timer first makes this setup run once each time the timer is enabled.
        Timer1.Enabled = False
        blnFormLoad = True
        dictionary = New Dictionary(Of String, String)
        ' Each name maps to its number held as a string. Assigning through the indexer overwrites
        ' a repeated key instead of raising the duplicate-key error that Add gives.
        For Each intValue As Integer In [Enum].GetValues(GetType(Control_Type))
            dictionary([Enum].GetName(GetType(Control_Type), intValue)) = intValue ' numbers with two names come twice
        Next

        cmbControlType.DisplayMember = "Key"
        cmbControlType.ValueMember = "Value"
        cmbControlType.DataSource = New BindingSource(dictionary, Nothing)
        ' The bound values are strings, so the integer is converted to match; changing the
        ' selection can fire cmbControlType_SelectedIndexChanged, which sets the panels.
        cmbControlType.SelectedValue = intControlType.ToString


        PopulateTags(cmbTag, 0, IIf(strTagGroup = "MKT", String.Empty, strTagGroup))
        PopulateTags(cmbTagName, 0, IIf(strTagGroup = "MKT", String.Empty, strTagGroup))
        pnlUnit.Visible = False
        pnlProduct.Visible = False
        ' The panel flags set here decide the later filters. The unit panel also needs the report
        ' row to hold a UnitId, and "ALL" is passed to the unit combo as an empty string.
        If ControlDisply_ReportScreen(strReportType, "PR") = "Y" Then
            pnlProduct.Visible = True
        End If
        If ControlDisply_ReportScreen(strReportType, "U") = "Y" Then
            MyReportDataTable = GetSQLiteDataTable("SELECT * FROM Reports Where ReportId=" & lngRecordId, strConfigDBName, True)
            If MyReportDataTable.Rows.Count > 0 AndAlso MyReportDataTable.Rows(0).Item("UnitId") & "" <> String.Empty Then
                pnlUnit.Visible = True

                PopulateUnitSubUnitCombo(cmbUnit, lblUnit.Text, IIf(MyReportDataTable.Rows(0).Item("UnitId") = "ALL", String.Empty, MyReportDataTable.Rows(0).Item("UnitId")))
            End If
            MyReportDataTable.Dispose()
        End If

        ' The loading flag is cleared before the data-position combo is bound and DisplayControl
        ' runs, so unit and product changes from here on reload the row.
        blnFormLoad = False

        dictionary = New Dictionary(Of String, String)
        For Each intValue As Integer In [Enum].GetValues(GetType(ControlDataPosition))
            dictionary.Add([Enum].GetName(GetType(ControlDataPosition), intValue), intValue)
        Next

        cmbControlDataPosition.DisplayMember = "Key"
        cmbControlDataPosition.ValueMember = "Value"
        cmbControlDataPosition.DataSource = New BindingSource(dictionary, Nothing)
        Call DisplayControl()
    End Sub
    ''' <summary>
    ''' Loads the tag row for the current control, report, unit and product and copies it into the
    ''' fields. Filters follow the same index rule as btnAddMultipleTags_Click.
    ''' </summary>
    Private Sub DisplayControl()
        strQuery = "SELECT RTCCT.*,TC.TagName,TC.TagPath,R.ReportName 
        FROM Reports_Tables_Cells_Controls_Tags RTCCT
        Left Outer Join Tag_Configuration TC on TC.TagConfigId = RTCCT.TagConfigId
        Inner Join Reports R on R.ReportId = RTCCT.ReportId
        WHERE ControlId=" & lngControlId & " AND RTCCT.ReportId=" & lngRecordId
        If pnlUnit.Visible = True And cmbUnit.SelectedIndex > 0 Then
            strQuery = strQuery & " AND RTCCT.UnitId=" & cmbUnit.SelectedValue
        ElseIf pnlUnit.Visible = True And cmbUnit.SelectedIndex = 0 Then
            strQuery = strQuery & " AND (RTCCT.UnitId IS NULL OR RTCCT.UnitId='' or RTCCT.UnitId=0)"
        End If
        If pnlProduct.Visible = True And cmbProduct.SelectedIndex > 0 Then
            strQuery = strQuery & " AND RTCCT.ProductId=" & cmbProduct.SelectedValue
        ElseIf pnlProduct.Visible = True And cmbProduct.SelectedIndex = 0 Then
            strQuery = strQuery & " AND (RTCCT.ProductId IS NULL OR RTCCT.ProductId='' or RTCCT.ProductId=0)"
        End If
        MyDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True)

        ' MyOld_DataTable now points to this same table, and the save handlers read it as the
        ' previous values for the audit trail.
        MyOld_DataTable = MyDataTable
        txtReplaceTextCondition.Text = ""
        txtReplaceFontCondition.Text = ""
        txtReplaceColorCondition.Text = ""
        txtUpdateSimilarUnit.Text = ""
        ' Reset before loading so that a row without TagConfigId shows the first tag.
        If cmbTag.Items.Count > 0 Then cmbTag.SelectedIndex = 0
        If MyDataTable.Rows.Count > 0 Then
            ' Only the first row is used when several match the filter.
            lngControlTagId = CDbl(MyDataTable.Rows(0).Item("ControlTagId").ToString)

            If (MyDataTable.Rows(0).Item("ControlFonts") & "") = String.Empty Then
                txtFonts.Text = "Arial, 9.75pt"
            Else
                txtFonts.Text = MyDataTable.Rows(0).Item("ControlFonts").ToString
            End If

            If (MyDataTable.Rows(0).Item("ControlColor") & "") <> String.Empty Then
                cmbFontColors.SelectedIndex = cmbFontColors.FindStringExact(MyDataTable.Rows(0).Item("ControlColor") & "")
            Else
                cmbFontColors.SelectedIndex = cmbFontColors.FindStringExact("Black")
            End If
            txtControlText.Text = MyDataTable.Rows(0).Item("ControlText") & ""

            If Not IsDBNull(MyDataTable.Rows(0).Item("TagConfigId")) Then
                cmbTag.SelectedValue = MyDataTable.Rows(0).Item("TagConfigId")
            End If

            If Not IsDBNull(MyDataTable.Rows(0).Item("TagType")) Then
                cmbTagType.SelectedValue = MyDataTable.Rows(0).Item("TagType")
            Else
                cmbTagType.SelectedIndex = 0
            End If

            ' ControlFormat holds either a resolution index or a format string, as written by
            ' cmdSave_Click. An empty value selects resolution 0, and a numeric value is used as
            ' the index ("2" selects the third entry). Any other text goes to txtControlFormat.
            If (MyDataTable.Rows(0).Item("ControlFormat") & "") = String.Empty Then
                txtControlFormat.Text = String.Empty
                cmbResolution.SelectedIndex = 0
            ElseIf MyDataTable.Rows(0).Item("ControlFormat") <> String.Empty AndAlso IsNumeric(MyDataTable.Rows(0).Item("ControlFormat")) Then
                txtControlFormat.Text = String.Empty
                cmbResolution.SelectedIndex = MyDataTable.Rows(0).Item("ControlFormat")
            Else
                txtControlFormat.Text = MyDataTable.Rows(0).Item("ControlFormat")
            End If

            ' A missing visibility defaults to index 1 and a missing data position to index 0.
            If IsDBNull(MyDataTable.Rows(0).Item("ControlVisibility")) Then
                cmbControlVisibility.SelectedIndex = 1
            Else
                cmbControlVisibility.SelectedIndex = MyDataTable.Rows(0).Item("ControlVisibility")
            End If

            If IsDBNull(MyDataTable.Rows(0).Item("ControlDataPosition")) Then
                cmbControlDataPosition.SelectedIndex = 0
            Else
                cmbControlDataPosition.SelectedIndex = MyDataTable.Rows(0).Item("ControlDataPosition")
            End If

            txtReplaceTextCondition.Text = MyDataTable.Rows(0).Item("ReplaceTextCondition") & ""
            txtReplaceFontCondition.Text = MyDataTable.Rows(0).Item("ReplaceFontCondition") & ""
            txtReplaceColorCondition.Text = MyDataTable.Rows(0).Item("ReplaceColorCondition") & ""

            txtTagValueSeparator.Text = MyDataTable.Rows(0).Item("TagValueSeparator") & ""
            txtTagValuePosition.Text = MyDataTable.Rows(0).Item("TagValuePosition") & ""

            ' The label text built here is embedded in every audit entry the save handlers write.
            If Not IsDBNull(MyDataTable.Rows(0).Item("TagConfigId")) AndAlso MyDataTable.Rows(0).Item("TagConfigId") > 0 Then
                lblReportName.Text = "Control Id: -" & lngControlId & " Control Tag Id: -" & lngControlTagId & " Tag Config Id: -" & MyDataTable.Rows(0).Item("TagConfigId")
            Else
                lblReportName.Text = "Control Id: -" & lngControlId & " Control Tag Id: -" & lngControlTagId
            End If
        Else
            ' With no stored row, defaults fill only the fields that are empty, and the other
            ' fields keep their earlier contents.
            lngControlTagId = 0

            If txtFonts.Text = String.Empty Then txtFonts.Text = "Arial, 9.75pt"
            If cmbFontColors.SelectedIndex < 0 Then cmbFontColors.SelectedIndex = cmbFontColors.FindStringExact("Black")
            If txtControlFormat.Text = String.Empty Then txtControlFormat.Text = "dd/MM/yyyy HH:mm:ss"
            lblReportName.Text = "Control Id: -" & lngControlId
        End If
        If MyDataTable IsNot Nothing Then MyDataTable.Dispose()
    End Sub

    ''' <summary>
    ''' Validates the input, then inserts or updates the single tag row for the current filter and
    ''' writes audit entries. It also updates the control's type if it changed and can copy the
    ''' replace conditions to every tag row of the control.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSave.Click
        ' A tag is required only for these four control types and only when a specific unit is
        ' chosen; index 0 of cmbTag counts as no tag.
        If (cmbControlType.SelectedValue = Modstructures.Control_Type.ReportTag_SINGLE Or cmbControlType.SelectedValue = Modstructures.Control_Type.BatchData Or
            cmbControlType.SelectedValue = Modstructures.Control_Type.LotData_BatchSetup Or cmbControlType.SelectedValue = Modstructures.Control_Type.Event_Parameter) And cmbUnit.SelectedIndex > 0 Then
            If cmbTag.SelectedIndex <= 0 Then
                MsgBox("PLEASE SELECT TAG FROM LIST.", MsgBoxStyle.Information)
                cmbTag.Focus()
                Exit Sub
            End If
        End If

        If cmbControlType.SelectedValue = Modstructures.Control_Type.TextControl Then
            If txtControlText.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER TEXT", MsgBoxStyle.Information)
                txtControlText.Focus()
                Exit Sub
            End If
        End If

        ' Index 0 of the unit combo stands for all units, so saving with it asks for confirmation
        ' first.
        If pnlUnit.Visible = True Then
            If cmbUnit.SelectedIndex = 0 Then
                If MsgBox("ARE YOU SURE YOU WANT APPLY SETTING FOR ALL APPLICABLE " & lblUnit.Text.ToUpper, MsgBoxStyle.YesNo, strApplicationName) = MsgBoxResult.No Then Exit Sub
            End If
        End If

        strDataPosition_Condition = String.Empty
        ' Looks for an existing row for this control, report and unit. For product, only a chosen
        ' product adds a condition; unlike DisplayControl, index 0 adds none here.
        strQuery = "SELECT ControlTagId FROM Reports_Tables_Cells_Controls_Tags CT WHERE ControlId=" & lngControlId & " AND ReportId=" & lngRecordId
        If pnlUnit.Visible = True And cmbUnit.SelectedIndex > 0 Then
            strQuery = strQuery & " AND Unitid=" & cmbUnit.SelectedValue
        ElseIf pnlUnit.Visible = True And cmbUnit.SelectedIndex = 0 Then
            strQuery = strQuery & " AND (UnitId IS NULL or UnitId = '' or UnitId = 0)"
        End If
        If pnlProduct.Visible = True And cmbProduct.SelectedIndex > 0 Then
            strQuery = strQuery & " AND ProductId=" & cmbProduct.SelectedValue
        End If
        ' With the tag panel visible and the first tag type selected, the resolution index is
        ' stored (index 2 gives "2"); otherwise the format text is stored. DisplayControl tells
        ' the two apart with IsNumeric.
        If pnlTagDetails.Visible = True And cmbTagType.SelectedIndex = 0 Then
            strControlFormat = cmbResolution.SelectedIndex
        Else
            strControlFormat = txtControlFormat.Text
        End If
        MyDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True)
        ' No matching row means an insert; otherwise the first matching row's key is updated.
        If MyDataTable.Rows.Count = 0 Then
            strQuery = "INSERT INTO Reports_Tables_Cells_Controls_Tags("

            strQuery = strQuery & "ControlId,ReportId"
            If cmbUnit.SelectedIndex > 0 Then strQuery = strQuery & ",UnitId"   'Unit
            If cmbProduct.SelectedIndex > 0 Then strQuery = strQuery & ",ProductId"   'Product
            strQuery = strQuery & ", ControlText, ControlColor"
            strQuery = strQuery & ", ControlFonts, ControlVisibility, TagType"
            strQuery = strQuery & ", TagConfigId, ControlFormat, ControlDataPosition,DataPosition_Condition, ReplaceTextCondition, ReplaceFontCondition, ReplaceColorCondition, TagValueSeparator, TagValuePosition)"
            strQuery = strQuery & " VALUES ("
            strQuery = strQuery & lngControlId & "," & lngRecordId

            If cmbUnit.SelectedIndex > 0 Then strQuery = strQuery & ",'" & cmbUnit.SelectedValue & "'"
            If cmbProduct.SelectedIndex > 0 Then strQuery = strQuery & ",'" & cmbProduct.SelectedValue & "'"

            strQuery = strQuery & ",'" & ReplaceStr1(txtControlText.Text.Trim) & "'" 'Control Text
            strQuery = strQuery & ",'" & cmbFontColors.Text & "'" 'Control Color
            strQuery = strQuery & ",'" & txtFonts.Text & "'" 'Control Fonts
            strQuery = strQuery & ",'" & cmbControlVisibility.SelectedIndex & "'" 'Control Visibility
            strQuery = strQuery & ",'" & ReplaceStr1(cmbTagType.SelectedValue) & "'" 'Control TagType
            strQuery = strQuery & ",'" & cmbTag.SelectedValue & "'"
            strQuery = strQuery & ",'" & ReplaceStr1(strControlFormat) & "'" 'Control Format
            strQuery = strQuery & ",'" & cmbControlDataPosition.SelectedValue & "'" 'Control Data Position

            strQuery = strQuery & ",''" 'strDataPosition_Condition

            strQuery = strQuery & ",'" & ReplaceStr1(txtReplaceTextCondition.Text.Trim) & "'" 'Replace Text Condition
            strQuery = strQuery & ",'" & ReplaceStr1(txtReplaceFontCondition.Text.Trim) & "'" 'Replace Font Condition
            strQuery = strQuery & ",'" & ReplaceStr1(txtReplaceColorCondition.Text.Trim) & "'" 'Replace Color Condition

            strQuery = strQuery & ",'" & ReplaceStr1(txtTagValueSeparator.Text.Trim) & "'" 'TagValueSeparator
            strQuery = strQuery & ",'" & ReplaceStr1(txtTagValuePosition.Text.Trim) & "')" 'TagValuePosition

            ' The insert's returned key becomes lngControlTagId; a result of 0 or more logs the
            ' insert and shows the confirmation.
            lngControlTagId = InsertSQLLiteRecordQuery(strQuery, strConfigDBName, True)

            If lngControlTagId >= 0 Then
                Call UpdateUserAuditTrail(intUserId, strLoginName, strUserName, ReplaceStr1(cmbTagType.SelectedValue), "", "NEW RECORD ADDED SUCESSFULLY", String.Empty)
                MsgBox("RECORD UPDATED SUCESSFULLY", vbInformation)
            End If
        Else
            lngControlTagId = MyDataTable.Rows(0).Item("ControlTagId")
            strQuery = "UPDATE Reports_Tables_Cells_Controls_Tags SET "

            If cmbUnit.SelectedIndex > 0 Then
                strQuery = strQuery & (" UnitId='" & cmbUnit.SelectedValue & "',")
            Else
                strQuery = strQuery & (" UnitId='" & "',")
            End If
            If cmbProduct.SelectedIndex > 0 Then
                strQuery = strQuery & (" ProductId='" & cmbProduct.SelectedValue & "',")
            Else
                strQuery = strQuery & (" ProductId='" & "',")
            End If

            strQuery = strQuery & "ControlText='" & ReplaceStr1(txtControlText.Text.Trim) & "'" 'Control Text
            strQuery = strQuery & ",ControlColor='" & cmbFontColors.Text & "'" 'Control Color
            strQuery = strQuery & ",ControlFonts='" & txtFonts.Text & "'" 'Control Fonts

            ' A hidden tag panel clears the tag link and forces TagType to "S". IIf evaluates both
            ' branches, so cmbTag.SelectedValue is read either way.
            strQuery = strQuery & ",TagConfigId='" & IIf((pnlTagDetails.Visible = False), DBNull.Value, cmbTag.SelectedValue) & "'"
            strQuery = strQuery & ",TagType='" & IIf((pnlTagDetails.Visible = False), "S", cmbTagType.SelectedValue) & "'"

            strQuery = strQuery & ",ControlFormat='" & ReplaceStr1(strControlFormat) & "'" 'Control Format
            strQuery = strQuery & ",ControlVisibility=" & cmbControlVisibility.SelectedIndex 'Control Visibility
            strQuery = strQuery & ",ControlDataPosition=" & cmbControlDataPosition.SelectedValue 'Control Data Position

            strQuery = strQuery & ",ReplaceTextCondition='" & ReplaceStr1(txtReplaceTextCondition.Text) & "'" 'Replace Text Condition
            strQuery = strQuery & ",ReplaceFontCondition='" & ReplaceStr1(txtReplaceFontCondition.Text) & "'" 'Replace Font Condition
            strQuery = strQuery & ",ReplaceColorCondition='" & ReplaceStr1(txtReplaceColorCondition.Text) & "'" 'Replace Color Condition

            strQuery = strQuery & ",TagValueSeparator='" & ReplaceStr1(txtTagValueSeparator.Text.Trim) & "'" 'TagValueSeparator
            strQuery = strQuery & ",TagValuePosition='" & ReplaceStr1(txtTagValuePosition.Text.Trim) & "'" 'TagValuePosition

            strQuery = strQuery & ",ModifedDate = '" & TranslateDateTime(Now.ToString) & "'"
            strQuery = strQuery & ",ModifedBy = '" & ReplaceStr1(strLoginName) & "'"

            strQuery = strQuery & " WHERE ControlTagId=" & lngControlTagId

            ' Audit entries compare against MyOld_DataTable from the last DisplayControl; when it
            ' held no row, only the confirmation is shown.
            If UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True) = 1 Then
                If MyOld_DataTable.Rows.Count > 0 Then
                    If MyOld_DataTable.Rows(0).Item("ControlText").ToString <> ReplaceStr1(txtControlText.Text.Trim) Then
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, MyOld_DataTable.Rows(0).Item("ReportName").ToString & " -> " & lblReportName.Text.ToString & " Control Text", MyOld_DataTable.Rows(0).Item("ControlText").ToString, ReplaceStr1(txtControlText.Text.Trim), "")
                    End If
                    If MyOld_DataTable.Rows(0).Item("ControlColor").ToString <> cmbFontColors.Text.Trim Then
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, MyOld_DataTable.Rows(0).Item("ReportName").ToString & " -> " & lblReportName.Text.ToString & " Control Color", MyOld_DataTable.Rows(0).Item("ControlColor").ToString, cmbFontColors.Text.Trim, "")
                    End If
                    If MyOld_DataTable.Rows(0).Item("ControlFonts").ToString <> txtFonts.Text.Trim Then
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, MyOld_DataTable.Rows(0).Item("ReportName").ToString & " -> " & lblReportName.Text.ToString & " Control Font", MyOld_DataTable.Rows(0).Item("ControlFonts").ToString, txtFonts.Text.Trim, "")
                    End If
                    If MyOld_DataTable.Rows(0).Item("TagName").ToString.Trim <> cmbTag.Text Then
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, MyOld_DataTable.Rows(0).Item("ReportName").ToString & " -> " & lblReportName.Text.ToString & " Tag Name", MyOld_DataTable.Rows(0).Item("TagName").ToString, cmbTag.Text, "")
                    End If
                    If cmbTagType.SelectedIndex <> -1 Then
                        If MyOld_DataTable.Rows(0).Item("TagType").ToString <> cmbTagType.SelectedValue.Trim Then
                            If MyOld_DataTable.Rows(0).Item("TagType").ToString = "S" Then
                                UpdateUserAuditTrail(intUserId, strLoginName, strUserName, MyOld_DataTable.Rows(0).Item("ReportName").ToString & " -> " & lblReportName.Text.ToString & " Tag Type", "String", "Numeric", "")
                            End If
                            If MyOld_DataTable.Rows(0).Item("TagType").ToString = "N" Then
                                UpdateUserAuditTrail(intUserId, strLoginName, strUserName, MyOld_DataTable.Rows(0).Item("ReportName").ToString & " -> " & lblReportName.Text.ToString & " Tag Type", "Numeric", "String", "")
                            End If
                        End If
                    End If

                    If MyOld_DataTable.Rows(0).Item("ControlVisibility").ToString <> cmbControlVisibility.SelectedIndex Then
                        If MyOld_DataTable.Rows(0).Item("ControlVisibility").ToString = 0 Then
                            UpdateUserAuditTrail(intUserId, strLoginName, strUserName, MyOld_DataTable.Rows(0).Item("ReportName").ToString & " -> " & lblReportName.Text.ToString & " Visible", "No", "Yes", "")
                        Else
                            UpdateUserAuditTrail(intUserId, strLoginName, strUserName, MyOld_DataTable.Rows(0).Item("ReportName").ToString & " -> " & lblReportName.Text.ToString & " Visible", "Yes", "No", "")
                        End If
                    End If

                    ' The old code is compared with the combo index and translated for the log in
                    ' the same way as in the multi-tag save.
                    If MyOld_DataTable.Rows(0).Item("ControlDataPosition").ToString <> cmbControlDataPosition.SelectedIndex Then
                        Dim strData As String
                        Select Case MyOld_DataTable.Rows(0).Item("ControlDataPosition").ToString
                            Case "0"
                                strData = "Current Value"
                            Case "1"
                                strData = "First Value"
                            Case "2"
                                strData = "Last Value"
                            Case "3"
                                strData = "Last Value"
                            Case Else
                                strData = ""
                        End Select
                        Call UpdateUserAuditTrail(intUserId, strLoginName, strUserName, MyOld_DataTable.Rows(0).Item("ReportName").ToString & " -> " & lblReportName.Text.ToString & " Data Value", strData, cmbControlDataPosition.Text, "")
                    End If
                End If
                MsgBox("RECORD UPDATED SUCESSFULLY", vbInformation)
            End If
        End If


        ' Rewrites the parent control's type only when the selection differs from the type this
        ' control was opened with. intControlType itself is not updated, so each later save
        ' repeats the update.
        If intControlType <> cmbControlType.SelectedValue Then
            strQuery = "Update Reports_Tables_Cells_Controls Set ControlType=" & cmbControlType.SelectedValue & " WHERE ControlId=" & lngControlId
            UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True)
        End If

        ' "Y" in txtUpdateSimilarUnit copies the three replace conditions to all tag rows of this
        ' ControlId, across every unit and product. DisplayControl clears the box, and
        ' Formula_Form receives it by reference.
        If txtUpdateSimilarUnit.Text = "Y" Then
            strQuery = " UPDATE Reports_Tables_Cells_Controls_Tags SET "
            strQuery = strQuery & " ReplaceTextCondition='" & ReplaceStr1(txtReplaceTextCondition.Text) & "'" 'Replace Text Condition
            strQuery = strQuery & ",ReplaceFontCondition='" & ReplaceStr1(txtReplaceFontCondition.Text) & "'" 'Replace Font Condition
            strQuery = strQuery & ",ReplaceColorCondition='" & ReplaceStr1(txtReplaceColorCondition.Text) & "'" 'Replace Color Condition
            strQuery = strQuery & " WHERE ControlId=" & lngControlId
            UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True)
        End If
        If lblTagLabel IsNot Nothing Then
            lblTagLabel.Text = GetControlType(cmbControlType.SelectedValue)
            lblTagLabel.Tag = cmbControlType.SelectedValue
        End If
    End Sub

    ''' <summary>
    ''' Owner-drawn colour list: each item name is turned into a colour by Color.FromName and drawn
    ''' as a 30-pixel outlined swatch with the name to its right. The brush is disposed for each
    ''' item, and index -1 draws nothing.
    ''' </summary>
    Private Sub cmbFontColors_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbFontColors.DrawItem
        If e.Index <> -1 Then
            Dim c As System.Drawing.Brush = New System.Drawing.SolidBrush(System.Drawing.Color.FromName( _
                                                DirectCast(cmbFontColors.Items(e.Index), String)))
            ' The outline starts 2 pixels in, and the fill starts 3 pixels in and is 1 pixel
            ' narrower and shorter, so the black border stays visible.
            e.Graphics.DrawRectangle(Pens.Black, e.Bounds.Left + 2, e.Bounds.Top + 2, 30, e.Bounds.Height - 5)
            e.Graphics.FillRectangle(c, e.Bounds.Left + 3, e.Bounds.Top + 3, 29, e.Bounds.Height - 6)
            c.Dispose()
            e.Graphics.DrawString(DirectCast(cmbFontColors.Items(e.Index), String), cmbFontColors.Font, Brushes.Black, 35, e.Bounds.Top + 2)
        End If
    End Sub

    Private Sub grdTagDisplay_Enter(sender As Object, e As EventArgs) Handles grdTagDisplay.Enter
        ' Copies all three text boxes into the current row even when they are empty, then clears
        ' them. LostFocus below copies only the non-empty boxes, and both handlers reset
        ' blnMultiTagFormula so one dialog edit is written back once.
        If blnMultiTagFormula = True Then
            If grdTagDisplay.SelectedRows.Count > 0 Then
                grdTagDisplay.CurrentRow.Cells("ReplaceTextCondition").Value = txtReplaceTextCondition.Text.Trim
                txtReplaceTextCondition.Text = String.Empty

                grdTagDisplay.CurrentRow.Cells("ReplaceColorCondition").Value = txtReplaceColorCondition.Text.Trim
                txtReplaceColorCondition.Text = String.Empty

                grdTagDisplay.CurrentRow.Cells("ReplaceFontCondition").Value = txtReplaceFontCondition.Text.Trim
                txtReplaceFontCondition.Text = String.Empty
            End If
            blnMultiTagFormula = False
        End If
    End Sub

    Private Sub grdTagDisplay_LostFocus(sender As Object, e As EventArgs) Handles grdTagDisplay.LostFocus
        If blnMultiTagFormula = True Then
            ' Each condition is written only when its box holds text, so an empty box leaves the
            ' row's existing value untouched.
            If txtReplaceTextCondition.Text <> String.Empty AndAlso grdTagDisplay.SelectedRows.Count > 0 Then
                grdTagDisplay.CurrentRow.Cells("ReplaceTextCondition").Value = txtReplaceTextCondition.Text.Trim
                txtReplaceTextCondition.Text = String.Empty
            End If

            If txtReplaceColorCondition.Text <> String.Empty AndAlso grdTagDisplay.SelectedRows.Count > 0 Then
                grdTagDisplay.CurrentRow.Cells("ReplaceColorCondition").Value = txtReplaceColorCondition.Text.Trim
                txtReplaceColorCondition.Text = String.Empty
            End If

            If txtReplaceFontCondition.Text <> String.Empty AndAlso grdTagDisplay.SelectedRows.Count > 0 Then
                grdTagDisplay.CurrentRow.Cells("ReplaceFontCondition").Value = txtReplaceFontCondition.Text.Trim
                txtReplaceFontCondition.Text = String.Empty
            End If

            blnMultiTagFormula = False
        End If
    End Sub
End Class
