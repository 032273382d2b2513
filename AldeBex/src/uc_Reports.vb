Imports Microsoft.VisualBasic.CompilerServices
Imports AldeBex_Class
Imports AldeBex_Functions
''' <summary>
''' Edits one row of the Reports table in the configuration SQLite database: it creates a new report
''' definition or changes an existing one. Timer1_Tick runs the setup once. It fills the combos,
''' then either loads the record named by txtReportId through GetReportDetail or clears the screen
''' for a new record, preselecting strReportType. btnSave_Click calls ValidateMe, which checks
''' required fields, the e-signature groups for the chosen level and duplicate names. It then runs
''' an INSERT or UPDATE, writes audit trail entries by comparing against the row GetReportDetail
''' loaded, and hides the control. The unit and product check lists are linked: checked units decide
''' which products are listed, and loaded product ids are kept in strDisplayProductIds so they can
''' be re-ticked whenever the product list is rebuilt.
''' </summary>
Public Class uc_Reports
    ''' <summary>
    ''' Scratch SQL text shared by ValidateMe, btnSave_Click and DisplayUnitProductPanel; each one
    ''' overwrites it before use.
    ''' </summary>
    Dim strQuery As String
    Dim MyDataSet As DataSet
    ''' <summary>
    ''' The Reports row as read by GetReportDetail. The update branch of btnSave_Click reads old
    ''' values from it for the audit trail, so it must be loaded before an existing record is saved.
    ''' Timer1_Tick does this under the same non-empty, non-"0" id test that selects the update
    ''' branch.
    ''' </summary>
    Dim dtReportDetail As DataTable

    ''' <summary>
    ''' Set by the host before the timer fires; used only for a new record, to preselect the report
    ''' type.
    ''' </summary>
    Public strReportType As String = String.Empty
    ''' <summary>
    ''' Text written to the UnitId column: "All" when the all-units option is on, otherwise the ids
    ''' of the checked units from GetCheckListIds, which GetReportDetail later reads back by
    ''' splitting on commas.
    ''' </summary>
    Dim strUnitIds As String = String.Empty
    Dim strProductIds As String = String.Empty
    Dim strTemp As String
    ''' <summary>
    ''' Scratch array of ids split on commas, used when re-ticking items in chkUnit and chkProducts.
    ''' </summary>
    Dim strArrayString() As String
    ''' <summary>
    ''' Set by DisplayUnitProductPanel to "Y" or "N" from the lookup row and any per-report-type
    ''' override.
    ''' </summary>
    Dim strControlVisible As String

    ''' <summary>
    ''' Comma-separated product ids of the loaded record. tbReport_SelectedIndexChanged uses it to
    ''' re-tick products after it rebuilds the product list. GetReportDetail resets it to empty on
    ''' every load, so a new record starts with nothing to re-tick.
    ''' </summary>
    Dim strDisplayProductIds As String = String.Empty
    ''' <summary>
    ''' Hold the lookup row and the per-report-type row read by DisplayUnitProductPanel; both are
    ''' disposed at the end of that method.
    ''' </summary>
    Dim MyDataTable, MyReportScreenDataTable As DataTable
    ''' <summary>
    ''' Scratch references to the bound row behind a check list item, used to read its ValueMember
    ''' column during re-ticking.
    ''' </summary>
    Private MyDataRowView As DataRowView
    Private MyDataRow As DataRow

    ''' <summary>
    ''' Removes the E-Signature tab when the decrypted ESignature value in the first row of
    ''' ApplicationSetup_DT is "N". With no setup table, the tab stays.
    ''' </summary>
    Private Sub uc_Reports_Load(sender As Object, e As EventArgs) Handles Me.Load
        'Read Application Setup DataTabel
        If ApplicationSetup_DT IsNot Nothing Then
            'IF ESignature is OFF Then Hide EsignatureSetting Tab
            If clsCryptography.Decrypt(CStr(ApplicationSetup_DT.Rows(0)("ESignature"))) = "N" Then
                tbReport.TabPages.RemoveByKey("tpESignature")
            End If
        End If

        ' Index 0 means no e-signature. If the index actually changes,
        ' cmbESignatureLevel_SelectedIndexChanged runs, which disables all three level groups and
        ' clears their text boxes.
        cmbESignatureLevel.SelectedIndex = 0
        cmbValidateESiganture.SelectedIndex = 0
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Visible = False
    End Sub

    ''' <summary>
    ''' One-shot initialisation: the timer disables itself at once, so this body runs only once each
    ''' time the host re-enables the timer.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        ' The combos are filled before any SelectedValue or Text is assigned below, so those
        ' assignments can find matching items.
        PopulateReportType(cmbReportType)
        PopulatePaperOrientation(cmbPaperOrientation)
        PopulatePaperSize(cmbPaperSize)
        tbReport.SelectedIndex = 0
        ' A non-empty id other than "0" means edit mode; an empty id or "0" means a new record,
        ' the same test btnSave_Click uses to choose between INSERT and UPDATE.
        If txtReportId.Text <> String.Empty And txtReportId.Text <> "0" Then
            ' The combos are reset before loading, so a record with an empty ESignatureLevel ends
            ' up at level 0 with validation at the first entry.
            cmbESignatureLevel.SelectedIndex = 0
            cmbValidateESiganture.SelectedIndex = 0
            GetReportDetail()
            ' The report type is locked for an existing report; the duplicate check and the UPDATE
            ' both use the selected type as it stands.
            cmbReportType.Enabled = False
        Else
            ClearControls(Me)
            ' ClearControls runs first, so the preset type is not wiped. Setting it raises
            ' cmbReportType_SelectedIndexChanged, which refreshes the panel when the index is
            ' above 0.
            cmbReportType.SelectedValue = strReportType
            cmbReportType.Enabled = True
            cmbESignatureLevel.SelectedIndex = 0
            cmbValidateESiganture.SelectedIndex = 0
        End If
        txtReportName.Focus()
        ' With level 0, all group names and labels are emptied, so nothing left over from a
        ' previous record can be saved.
        If cmbESignatureLevel.SelectedIndex = 0 Then
            txtEsignatureGroup1.Text = String.Empty
            txtEsignatureGroupLabel1.Text = String.Empty
            txtEsignatureGroup2.Text = String.Empty
            txtEsignatureGroupLabel2.Text = String.Empty
            txtEsignatureGroup3.Text = String.Empty
            txtEsignatureGroupLabel3.Text = String.Empty
        End If
        Timer1.Enabled = False
        ' The wait control is shown, Delay pauses, and the control is hidden again; the Catch also
        ' hides it, so it is not left on screen if hiding throws.
        DisplayPleaseWaitControl(frmWait, True)
        'Call sleep function to simulate delay processing
        Delay(1)
        Try
            DisplayPleaseWaitControl(frmWait, False)
        Catch ex As Exception
            DisplayPleaseWaitControl(frmWait, False)
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record named by txtReportId into the controls. CLng throws on non-numeric text;
    ''' that, a missing column, or a short margin string lands in the Catch, which shows the message
    ''' and hides the control. An id with no row leaves the controls as they were.
    ''' </summary>
    Private Sub GetReportDetail()
        Try
            dtReportDetail = GetSQLiteDataTable("SELECT * FROM Reports WHERE ReportId=" + CLng(txtReportId.Text).ToString, strConfigDBName, True, Nothing)
            If dtReportDetail.Rows.Count > 0 Then
                txtReportName.Text = dtReportDetail.Rows(0)("ReportName").ToString
                txtReportCode.Text = dtReportDetail.Rows(0)("ReportCode").ToString
                cmbReportType.SelectedValue = dtReportDetail.Rows(0)("ReportType").ToString
                ' An empty UnitId leaves the unit options untouched, "All" selects the all-units
                ' option, and any other value is a comma-separated list of unit ids to tick.
                If dtReportDetail.Rows(0)("UnitId").ToString <> "" Then
                    If dtReportDetail.Rows(0)("UnitId").ToString <> "All" Then
                        optUnitNo.Checked = True
                        strArrayString = dtReportDetail.Rows(0)("UnitId").ToString.Split(",")
                        ' Ticks only items whose ValueMember value equals one of the stored ids.
                        ' For example, "3,7" ticks the units with value 3 and 7 and unticks every
                        ' other unit. chkUnit must already be filled; optUnitYes_CheckedChanged
                        ' fills it when the specific-units option is on.
                        For i As Integer = 0 To chkUnit.Items.Count - 1 Step 1
                            MyDataRowView = chkUnit.Items.Item(i)
                            MyDataRow = MyDataRowView.Row
                            chkUnit.SetItemChecked(i, False)
                            For j As Integer = 0 To strArrayString.Length - 1 Step 1
                                If MyDataRow(chkUnit.ValueMember) = strArrayString(j) Then
                                    chkUnit.SetItemChecked(i, True)
                                End If
                            Next
                        Next i
                    Else
                        optUnitYes.Checked = True
                    End If
                End If
                strDisplayProductIds = String.Empty
                ' The product list is rebuilt from the units just ticked before products are
                ' matched, so a stored product that is not listed for those units is not ticked.
                If dtReportDetail.Rows(0)("ProductId").ToString <> "" Then
                    strDisplayProductIds = dtReportDetail.Rows(0)("ProductId").ToString
                    PopulateProductListBox(chkProducts, GetCheckListIds(chkUnit, "UnitId"))
                    strArrayString = dtReportDetail.Rows(0)("ProductId").ToString.Split(",")
                    For i As Integer = 0 To chkProducts.Items.Count - 1 Step 1
                        MyDataRowView = chkProducts.Items.Item(i)
                        MyDataRow = MyDataRowView.Row
                        chkProducts.SetItemChecked(i, False)
                        For j As Integer = 0 To strArrayString.Length - 1 Step 1
                            If MyDataRow(chkProducts.ValueMember) = strArrayString(j) Then
                                chkProducts.SetItemChecked(i, True)
                            End If
                        Next
                    Next i
                End If
                txtReportSrNo.Text = dtReportDetail.Rows(0)("ReportSrNo").ToString
                ' A stored 0 (False) means Active, matching the save, which writes 0 when
                ' optActive is checked and 1 otherwise.
                If CBool(dtReportDetail.Rows(0)("ReportStatus").ToString) = False Then
                    optActive.Checked = True
                Else
                    optNotactive.Checked = True
                End If
                cmbPaperOrientation.SelectedValue = dtReportDetail.Rows(0)("PaperOrientation").ToString
                ' PageMarigns is stored as left,right,top,bottom. For example, "10,10,15,15" gives
                ' left 10, right 10, top 15, bottom 15. Fewer than four parts throws, which is
                ' caught below.
                txtPageMarginLeft.Text = dtReportDetail.Rows(0)("PageMarigns").ToString.Split(",")(0)
                txtPageMarginRight.Text = dtReportDetail.Rows(0)("PageMarigns").ToString.Split(",")(1)
                txtPageMarginTop.Text = dtReportDetail.Rows(0)("PageMarigns").ToString.Split(",")(2)
                txtPageMarginBottom.Text = dtReportDetail.Rows(0)("PageMarigns").ToString.Split(",")(3)
                cmbPaperSize.Text = dtReportDetail.Rows(0)("PageSize").ToString
                txtReportAlias.Text = dtReportDetail.Rows(0)("ReportAlias").ToString
                ' Defaults to N; only a stored "Y" switches the graph filter to Yes.
                optGraphFilterOption_N.Checked = True
                If dtReportDetail.Rows(0)("GraphFilterOption").ToString = "Y" Then
                    optGraphFilterOption_Y.Checked = True
                End If
                ' An empty level resets both e-signature combos to their first entries; otherwise
                ' the stored group names and labels are restored.
                If dtReportDetail.Rows(0)("ESignatureLevel").ToString <> "" Then
                    cmbESignatureLevel.Text = dtReportDetail.Rows(0)("ESignatureLevel").ToString
                    txtEsignatureGroup1.Text = dtReportDetail.Rows(0)("EsignatureGroup1").ToString
                    txtEsignatureGroup2.Text = dtReportDetail.Rows(0)("EsignatureGroup2").ToString
                    txtEsignatureGroup3.Text = dtReportDetail.Rows(0)("EsignatureGroup3").ToString
                    txtEsignatureGroupLabel1.Text = dtReportDetail.Rows(0)("EsignatureGroupLabel1").ToString
                    txtEsignatureGroupLabel2.Text = dtReportDetail.Rows(0)("EsignatureGroupLabel2").ToString
                    txtEsignatureGroupLabel3.Text = dtReportDetail.Rows(0)("EsignatureGroupLabel3").ToString
                    ' Any stored value other than "Y" selects the second validation entry.
                    If dtReportDetail.Rows(0)("ValidateESignature") = "Y" Then
                        cmbValidateESiganture.SelectedIndex = 0
                    Else
                        cmbValidateESiganture.SelectedIndex = 1
                    End If
                Else
                    cmbESignatureLevel.SelectedIndex = 0
                    cmbValidateESiganture.SelectedIndex = 0
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
            Me.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' Joins the margin boxes with commas. Left is always included; right, top and bottom are
    ''' appended only when not empty. For example, left 10, right empty, top 5, bottom 5 gives
    ''' "10,5,5". With all four filled, as ValidateMe requires, the result splits back into four
    ''' parts in GetReportDetail.
    ''' </summary>
    Private Function PageMargin() As String
        PageMargin = String.Empty
        PageMargin = txtPageMarginLeft.Text
        If txtPageMarginRight.Text <> "" Then
            PageMargin = PageMargin + "," + txtPageMarginRight.Text
        End If
        If txtPageMarginTop.Text <> "" Then
            PageMargin = PageMargin + "," + txtPageMarginTop.Text
        End If
        If txtPageMarginBottom.Text <> "" Then
            PageMargin = PageMargin + "," + txtPageMarginBottom.Text
        End If
    End Function

    ''' <summary>
    ''' Checks fields in a fixed order and stops at the first failure, showing a message and
    ''' focusing that control. It returns True only when every check passes and the duplicate query
    ''' returns no rows. A Nothing dataset or any exception leaves the result False.
    ''' </summary>
    Private Function ValidateMe() As Boolean
        ValidateMe = False
        Try
            If txtReportName.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER REPORT NAME", MsgBoxStyle.Information)
                txtReportName.Focus()
                Exit Function
            End If
            If txtReportSrNo.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER REPORT SERIAL NUMBER", MsgBoxStyle.Information)
                txtReportSrNo.Focus()
                Exit Function
            End If
            If txtReportAlias.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER REPORT ALIAS", MsgBoxStyle.Information)
                txtReportAlias.Focus()
                Exit Function
            End If
            If txtReportCode.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER REPORT CODE", MsgBoxStyle.Information)
                txtReportCode.Focus()
                Exit Function
            End If
            ' Index 0 counts as no selection, the same as -1.
            If cmbReportType.SelectedIndex = -1 Or cmbReportType.SelectedIndex = 0 Then
                MsgBox("PLEASE SELECT REPORT TYPE", MsgBoxStyle.Information)
                cmbReportType.Focus()
                Exit Function
            End If
            If cmbPaperOrientation.SelectedIndex = -1 Then
                MsgBox("PLEASE SELECT PAPER ORIENTATION", MsgBoxStyle.Information)
                cmbPaperOrientation.Focus()
                Exit Function
            End If
            If txtPageMarginLeft.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER LEFT MARGIN", MsgBoxStyle.Information)
                txtPageMarginLeft.Focus()
                Exit Function
            End If
            If txtPageMarginRight.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER RIGHT MARGIN", MsgBoxStyle.Information)
                txtPageMarginRight.Focus()
                Exit Function
            End If
            If txtPageMarginTop.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER TOP MARGIN", MsgBoxStyle.Information)
                txtPageMarginTop.Focus()
                Exit Function
            End If
            If txtPageMarginBottom.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER BOTTOM MARGIN", MsgBoxStyle.Information)
                txtPageMarginBottom.Focus()
                Exit Function
            End If
            ' At least one ticked unit is required only when the specific-units option is chosen.
            If chkUnit.CheckedItems.Count = 0 And optUnitNo.Checked = True Then
                MsgBox("PLEASE SELECT ATLEAST ONE RECORD FROM LIST", MsgBoxStyle.Information)
                chkUnit.Focus()
                Exit Function
            End If
            'Check If ESignature is set to Yes
            If cmbESignatureLevel.SelectedIndex >= 1 Then
                If txtEsignatureGroup1.Text.Trim = String.Empty Then
                    MsgBox("PLEASE ENTER E-SIGNATURE LEVEL I GROUP NAME", MsgBoxStyle.Information)
                    txtEsignatureGroup1.Focus()
                    Exit Function
                End If
                If txtEsignatureGroupLabel1.Text.Trim = String.Empty Then
                    MsgBox("PLEASE ENTER E-SIGNATURE LEVEL I GROUP DISPLAY NAME", MsgBoxStyle.Information)
                    txtEsignatureGroupLabel1.Focus()
                    Exit Function
                End If

            End If
            If cmbESignatureLevel.SelectedIndex >= 2 Then
                If txtEsignatureGroup2.Text.Trim = String.Empty Then
                    MsgBox("PLEASE ENTER E-SIGNATURE LEVEL II GROUP NAME", MsgBoxStyle.Information)
                    txtEsignatureGroup2.Focus()
                    Exit Function
                End If
                If txtEsignatureGroupLabel2.Text.Trim = String.Empty Then
                    MsgBox("PLEASE ENTER E-SIGNATURE LEVEL II GROUP DISPLAY NAME", MsgBoxStyle.Information)
                    txtEsignatureGroupLabel2.Focus()
                    Exit Function
                End If
            End If
            If cmbESignatureLevel.SelectedIndex >= 3 Then
                If txtEsignatureGroup3.Text.Trim = String.Empty Then
                    MsgBox("PLEASE ENTER E-SIGNATURE LEVEL III GROUP NAME", MsgBoxStyle.Information)
                    txtEsignatureGroup3.Focus()
                    Exit Function
                End If
                If txtEsignatureGroupLabel3.Text.Trim = String.Empty Then
                    MsgBox("PLEASE ENTER E-SIGNATURE LEVEL III GROUP DISPLAY NAME", MsgBoxStyle.Information)
                    txtEsignatureGroupLabel3.Focus()
                    Exit Function
                End If
            End If
            ' Looks for another report with the same name and the same report type. When editing,
            ' the current ReportId is excluded, so a record does not count as its own duplicate.
            ' Only ReportName and ReportType are compared.
            strQuery = "SELECT ReportId FROM REPORTS WHERE (ReportName = '" + ReplaceStr1(txtReportName.Text) + "')"
            strQuery += " AND ReportType='" & cmbReportType.SelectedValue & "'"
            If txtReportId.Text <> String.Empty Then
                strQuery += " And (ReportId <> " & CLng(txtReportId.Text).ToString & ")"
            End If
            MyDataSet = GetSQLLiteDataSet(strQuery, strConfigDBName)
            If IsNothing(MyDataSet) = False Then
                If MyDataSet.Tables(0).Rows.Count > 0 Then
                    DisplayPleaseWaitControl(frmWait, False)
                    MsgBox("REPORT NAME/Alias ALREADY EXIST", MsgBoxStyle.Information, "CHECKING DUPLICATE RECORDS")
                    txtReportName.Focus()
                    Exit Function
                End If
                ValidateMe = True
            Else
                DisplayPleaseWaitControl(frmWait, False)
                MsgBox("SAVE OPERATION FAILED", MsgBoxStyle.Information, "CHECKING DUPLICATE RECORDS")
            End If
        Catch ex As Exception
            MsgBox("Error In VALIDATING DATA", MsgBoxStyle.Information, "VALIDATE DATA")
        End Try
    End Function

    Private Sub cmbESignatureLevel_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbESignatureLevel.SelectedIndexChanged
        'First set default
        grpLevel1.Enabled = True
        grpLevel2.Enabled = True
        grpLevel3.Enabled = True
        If cmbESignatureLevel.SelectedIndex = 0 Then
            grpLevel1.Enabled = False
            grpLevel2.Enabled = False
            grpLevel3.Enabled = False
            txtEsignatureGroup1.Text = String.Empty
            txtEsignatureGroupLabel1.Text = String.Empty
            txtEsignatureGroup2.Text = String.Empty
            txtEsignatureGroupLabel2.Text = String.Empty
            txtEsignatureGroup3.Text = String.Empty
            txtEsignatureGroupLabel3.Text = String.Empty
        ElseIf cmbESignatureLevel.SelectedIndex = 1 Then
            txtEsignatureGroup2.Text = String.Empty
            txtEsignatureGroupLabel2.Text = String.Empty
            txtEsignatureGroup3.Text = String.Empty
            txtEsignatureGroupLabel3.Text = String.Empty
        ElseIf cmbESignatureLevel.SelectedIndex = 2 Then
            txtEsignatureGroup3.Text = String.Empty
            txtEsignatureGroupLabel3.Text = String.Empty

        End If
        If cmbESignatureLevel.SelectedIndex = 1 Then
            grpLevel2.Enabled = False
            grpLevel3.Enabled = False
        End If
        If cmbESignatureLevel.SelectedIndex = 2 Then
            grpLevel3.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Raised when optUnitYes turns on or off. The specific-units option fills chkUnit, while the
    ''' all-units option unbinds it, which drops its items and ticks.
    ''' </summary>
    Private Sub optUnitYes_CheckedChanged(sender As Object, e As EventArgs) Handles optUnitYes.CheckedChanged
        If optUnitNo.Checked Then
            PopulateUnitListBox(chkUnit)
        Else
            chkUnit.DataSource = Nothing
        End If
    End Sub

    Private Sub cmbReportType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbReportType.SelectedIndexChanged
        ' Index 0 is treated as no report type, so the panel is refreshed only for a real type.
        If cmbReportType.SelectedIndex > 0 Then
            DisplayUnitProductPanel()
        End If

    End Sub

    ''' <summary>
    ''' Runs ValidateMe, builds the unit and product id strings, then runs an INSERT or UPDATE
    ''' according to txtReportId. On success it writes audit entries, clears the controls and hides
    ''' them. A failed save exits early or goes to the Catch, which leaves the entered data on
    ''' screen.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try
            If ValidateMe() = False Then Exit Sub
            'Call General Function to display wait message and hide form
            DisplayPleaseWaitControl(frmWait, True)
            'Call sleep function to simulate delay processing
            Delay(1)
            ' The all-units option stores the literal "All", which GetReportDetail recognises when
            ' reloading.
            If optUnitYes.Checked = True Then
                strUnitIds = "All"
            Else
                strUnitIds = GetCheckListIds(chkUnit, "UnitId")
            End If

            ' Products are always taken from the ticked items in chkProducts, whichever unit
            ' option is set.
            strProductIds = GetCheckListIds(chkProducts, "ProductId")
            Dim strGraphFilter As String = IIf(optGraphFilterOption_Y.Checked, "Y", "N")
            ' An empty id or "0" means a new record.
            If txtReportId.Text = String.Empty Or txtReportId.Text = "0" Then 'Save Record
                ' Stores status as 0 for active and 1 for not active, ESignatureLevel as the
                ' selected index, and ValidateESignature as the first character of the validation
                ' combo text. Both CreatedBy and ModifedBy get the login name. The serial number
                ' goes through CLng, and the shared KeyPress handler limits that box to digits.
                strQuery = "INSERT INTO Reports (ReportName,ReportAlias,ReportStatus,ReportCode,ReportType,UnitId,ProductId,ReportSrNo,PaperOrientation, PageMarigns,PageSize,GraphFilterOption,CreatedBy,ModifedBy,ESignatureLevel,EsignatureGroup1,EsignatureGroup2,EsignatureGroup3,EsignatureGroupLabel1,EsignatureGroupLabel2,EsignatureGroupLabel3,ValidateESignature) Values ('" + ReplaceStr1(txtReportName.Text.Trim) + "','" & ReplaceStr1(txtReportAlias.Text.Trim) & "'," & IIf(optActive.Checked, 0, 1) & ",'" & ReplaceStr1(txtReportCode.Text.Trim) & "','" & cmbReportType.SelectedValue & "','" & strUnitIds & "','" & strProductIds & "'," & CLng(txtReportSrNo.Text.Trim).ToString & ",'" & cmbPaperOrientation.SelectedValue & "','" & ReplaceStr1(PageMargin) & "','" & ReplaceStr1(cmbPaperSize.Text.Trim) & "','" & strGraphFilter & "','" & strLoginName & "','" & strLoginName & "','" & cmbESignatureLevel.SelectedIndex & "','" & ReplaceStr1(txtEsignatureGroup1.Text.Trim) & "','" & ReplaceStr1(txtEsignatureGroup2.Text.Trim) & "','" & ReplaceStr1(txtEsignatureGroup3.Text.Trim) & "','" & ReplaceStr1(txtEsignatureGroupLabel1.Text.Trim) & "','" & ReplaceStr1(txtEsignatureGroupLabel2.Text.Trim) & "','" & ReplaceStr1(txtEsignatureGroupLabel3.Text.Trim) & "','" & cmbValidateESiganture.Text.Substring(0, 1) & "')"
                ' The value returned by the insert becomes the record id; "0" is treated as a
                ' failed save.
                txtReportId.Text = InsertSQLLiteRecordQuery(strQuery, strConfigDBName, True)
                If txtReportId.Text <> "0" Then
                    UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Reports", "", ReplaceStr1(txtReportName.Text.Trim) + " New Record Saved Sucessfully", String.Empty)
                    Report_Config.cmbReportType_SelectedIndexChanged(Nothing, Nothing)
                    'Call General Function to display wait message and hide form
                    DisplayPleaseWaitControl(frmWait, False)
                    MsgBox("RECORDS SAVED SUCESSFULLY", MsgBoxStyle.Information)
                Else
                    DisplayPleaseWaitControl(frmWait, False)
                    MsgBox("SAVE OPERATION FAILED", MsgBoxStyle.Critical)
                    Exit Sub
                End If
            Else 'Update Record
                ' Writes every field again, stamps ModifedBy and ModifedDate, and targets the row
                ' by the numeric id. The save counts as successful only when exactly one row is
                ' reported as updated.
                strQuery = "UPDATE Reports SET ReportType = '" & cmbReportType.SelectedValue & "'," & "ReportName='" & ReplaceStr1(txtReportName.Text.Trim) & "'," & "ReportAlias='" & ReplaceStr1(txtReportAlias.Text.Trim) & "'," & "ReportCode='" & ReplaceStr1(txtReportCode.Text.Trim) & "'," & "UnitId='" & strUnitIds & "'," & "ProductId='" & strProductIds & "'," & "ReportSrNo=" & CLng(txtReportSrNo.Text.Trim).ToString & "," & "PaperOrientation='" & cmbPaperOrientation.SelectedValue & "'," & "PageMarigns='" & ReplaceStr1(PageMargin) & "'," & "PageSize='" & ReplaceStr1(cmbPaperSize.Text.Trim) & "'," & "ReportStatus=" & IIf(optActive.Checked, 0, 1) & "," & "GraphFilterOption='" & strGraphFilter & "'," & "ESignatureLevel='" & cmbESignatureLevel.SelectedIndex & "'," & "EsignatureGroup1='" & ReplaceStr1(txtEsignatureGroup1.Text) & "'," & "EsignatureGroup2='" & ReplaceStr1(txtEsignatureGroup2.Text) & "'," & "EsignatureGroup3='" & ReplaceStr1(txtEsignatureGroup3.Text) & "'," & "EsignatureGroupLabel1='" & ReplaceStr1(txtEsignatureGroupLabel1.Text) & "'," & "EsignatureGroupLabel2='" & ReplaceStr1(txtEsignatureGroupLabel2.Text) & "'," & "EsignatureGroupLabel3='" & ReplaceStr1(txtEsignatureGroupLabel3.Text) & "'," & "ValidateESignature='" & cmbValidateESiganture.Text.Substring(0, 1) & "'," & "ModifedBy='" & strLoginName & "'," & "ModifedDate ='" & TranslateDateTime(Now.ToString) & "'" & " WHERE ReportId=" & CLng(txtReportId.Text).ToString
                'AuditTrail 
                If UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True) = 1 Then
                    ' Each audited field that differs from the row loaded at open gets its own
                    ' audit entry with old and new values. Units, products and e-signature fields
                    ' are not compared.
                    If ReplaceStr1(txtReportName.Text.Trim) <> dtReportDetail.Rows(0)("ReportName").ToString Then
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Reports -> ReportName", dtReportDetail.Rows(0)("ReportName").ToString, ReplaceStr1(txtReportName.Text.Trim), String.Empty)
                    End If
                    If ReplaceStr1(txtReportAlias.Text.Trim) <> dtReportDetail.Rows(0)("ReportAlias").ToString Then
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Reports -> Report Alias", dtReportDetail.Rows(0)("ReportAlias").ToString, ReplaceStr1(txtReportAlias.Text.Trim), String.Empty)
                    End If
                    If ReplaceStr1(txtReportCode.Text.Trim) <> dtReportDetail.Rows(0)("ReportCode").ToString Then
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Reports -> Report Code", dtReportDetail.Rows(0)("ReportCode").ToString, ReplaceStr1(txtReportCode.Text.Trim), String.Empty)
                    End If
                    If ReplaceStr1(txtReportSrNo.Text.Trim) <> dtReportDetail.Rows(0)("ReportSrNo").ToString Then
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Reports -> Sr No", dtReportDetail.Rows(0)("ReportSrNo").ToString, ReplaceStr1(txtReportSrNo.Text.Trim), String.Empty)
                    End If
                    If cmbPaperSize.Text.Trim <> dtReportDetail.Rows(0)("PageSize").ToString Then
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Reports -> Paper Size", dtReportDetail.Rows(0)("PageSize").ToString, cmbPaperSize.Text.Trim, String.Empty)
                    End If
                    ' A stored status of 0 means the record was Active before, so the entry
                    ' records Active to Not Active; any other stored value records the reverse.
                    If IIf(optActive.Checked, 0, 1) <> dtReportDetail.Rows(0)("ReportStatus").ToString Then
                        If CDbl(dtReportDetail.Rows(0)("ReportStatus").ToString) = 0 Then
                            UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Reports -> Status", "Active", "Not Active", String.Empty)
                        Else
                            UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Reports -> Status", "Not Active", "Active", String.Empty)
                        End If
                    End If
                    If ReplaceStr1(PageMargin) <> dtReportDetail.Rows(0)("PageMarigns").ToString Then
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Reports ->  Page Margin", dtReportDetail.Rows(0)("PageMarigns").ToString, ReplaceStr1(PageMargin), String.Empty)
                    End If
                    If IIf(optGraphFilterOption_Y.Checked, "Y", "N") <> dtReportDetail.Rows(0)("GraphFilterOption").ToString Then
                        If dtReportDetail.Rows(0)("GraphFilterOption").ToString = "Y" Then
                            UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Reports -> Graph Filter Option", "Yes", "No", String.Empty)
                        Else
                            UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Reports -> Graph Filter Option", "No", "Yes", String.Empty)
                        End If
                    End If
                    If cmbPaperOrientation.SelectedValue <> dtReportDetail.Rows(0)("PaperOrientation").ToString Then
                        ' A stored "P" is logged as Portrait changing to Landscape; any other
                        ' stored value is logged as Landscape changing to Portrait.
                        If dtReportDetail.Rows(0)("PaperOrientation").ToString = "P" Then
                            UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Reports -> Paper Orientation", "Portrait", "Landscape", String.Empty)
                        Else
                            UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Reports -> Paper Orientation", "Landscape", "Portrait", String.Empty)
                        End If
                    End If
                    'Call General Function to display wait message and hide form
                    DisplayPleaseWaitControl(frmWait, False)
                    MsgBox("RECORDS SAVED SUCESSFULLY", MsgBoxStyle.Information)
                Else
                    DisplayPleaseWaitControl(frmWait, False)
                    MsgBox("SAVE OPERATION FAILED", MsgBoxStyle.Critical)
                    Exit Sub
                End If
            End If
            ' Reached only after a successful insert or update; the failure branches exit above,
            ' leaving the entered data visible.
            ClearControls(Me)
            Me.Visible = False
            Me.SendToBack()
        Catch ex As Exception
            DisplayPleaseWaitControl(frmWait, False)
            MsgBox("SAVE OPERATION FAILED", MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Shared KeyPress handler for the serial number and the four margin boxes. Enter (13) and
    ''' Backspace (8) are let through, and any other non-digit key is suppressed, so decimal points
    ''' and signs cannot be typed.
    ''' </summary>
    Private Sub txtPageMarginLeft_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPageMarginLeft.KeyPress, txtReportSrNo.KeyPress, txtPageMarginBottom.KeyPress, txtPageMarginRight.KeyPress, txtPageMarginTop.KeyPress
        If (Asc(e.KeyChar) <> 13) AndAlso (Asc(e.KeyChar) <> 8) Then
            If Not (IsNumeric(e.KeyChar)) Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the lookup row for control code 'U', then any Reports_Screen row for the same lookup
    ''' id and the selected report type. An override whose ControlVisibleText is "Y" or "N" replaces
    ''' the lookup's ControlVisible value in strControlVisible. Any other override value keeps the
    ''' lookup value. The graph filter panel is then shown or hidden by report type.
    ''' </summary>
    Private Sub DisplayUnitProductPanel()
        strQuery = "Select * From Reports_Screen_Lookup RSL Where ControlCode in ('U') " _
                   & " Order By ReportScreenLockUpId"
        MyDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
        ' With no lookup row, the method exits before the graph filter panel visibility is set, so
        ' the panel keeps its previous state.
        If IsNothing(MyDataTable) = True Then Exit Sub
        If MyDataTable.Rows.Count = 0 Then Exit Sub
        strQuery = "SELECT * FROM Reports_Screen Where ReportScreenLockUpId=" & MyDataTable.Rows(0).Item("ReportScreenLockUpId")
        strQuery += " AND ReportType='" & cmbReportType.SelectedValue & "'"
        MyReportScreenDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)

        strControlVisible = "N"
        ' The flag starts at "N" and becomes "Y" only when the lookup's ControlVisible is exactly
        ' "Y".
        If MyDataTable.Rows(0).Item("ControlVisible") = "Y" Then
            strControlVisible = "Y"
        End If
        'If ReportType Level Entry is Controlvisible =N then module is hide Otherwise display
        If Not (MyReportScreenDataTable Is Nothing) AndAlso (MyReportScreenDataTable.Rows.Count > 0) AndAlso (MyReportScreenDataTable.Rows(0)("ControlVisibleText") & "" = "Y") Then
            strControlVisible = "Y"
        ElseIf Not (MyReportScreenDataTable Is Nothing) AndAlso (MyReportScreenDataTable.Rows.Count > 0) AndAlso (MyReportScreenDataTable.Rows(0)("ControlVisibleText") & "" = "N") Then
            strControlVisible = "N"
        End If

        ' Report types "AL" and "AU" hide the graph filter panel; every other type shows it.
        If cmbReportType.SelectedValue = "AL" Or cmbReportType.SelectedValue = "AU" Then
            pnlGraphFilter.Visible = False
        Else
            pnlGraphFilter.Visible = True
        End If
        If Not MyDataTable Is Nothing Then MyDataTable.Dispose()
        If Not MyReportScreenDataTable Is Nothing Then MyReportScreenDataTable.Dispose()
    End Sub

    ''' <summary>
    ''' When the Product tab (index 1) is selected, the product list is rebuilt from the currently
    ''' ticked units. Only the ids held in strDisplayProductIds from the loaded record are then
    ''' re-ticked; for a new record nothing is re-ticked.
    ''' </summary>
    Private Sub tbReport_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tbReport.SelectedIndexChanged
        If tbReport.SelectedIndex = 1 Then 'Product Tab
            strUnitIds = GetCheckListIds(chkUnit, "UnitId")
            PopulateProductListBox(chkProducts, strUnitIds)
            'Display Earlier selected Records
            If strDisplayProductIds <> String.Empty Then
                strArrayString = strDisplayProductIds.Split(",")
                For i As Integer = 0 To chkProducts.Items.Count - 1 Step 1
                    MyDataRowView = chkProducts.Items.Item(i)
                    MyDataRow = MyDataRowView.Row
                    chkProducts.SetItemChecked(i, False)
                    For j As Integer = 0 To strArrayString.Length - 1 Step 1
                        If MyDataRow(chkProducts.ValueMember) = strArrayString(j) Then
                            chkProducts.SetItemChecked(i, True)
                        End If
                    Next
                Next i
            End If
        End If
    End Sub

End Class
