Imports ZalnoLix
Imports System.Configuration
Imports BradaRo.Class_BTR
Imports System.DirectoryServices.AccountManagement

Partial Public Class Report_Builder
    Inherits Form

    Private Sub cmbUnit_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbU.SelectedIndexChanged
        'If no unit is selected exit the sub(fix for message showing up when user selects slect and if lblU.tag is Y,and u pnl disabled)
        If cmbU.SelectedIndex <= 0 And lblU.Tag = "Y" Then Exit Sub
        ' A cleared list (-1) has no unit to load anything for.
        If cmbU.SelectedIndex < 0 Then Exit Sub

        'Check if Sub Units Panel is visible
        If tblControls.Controls.Find("pnlSU", True)(0).Visible Then
            PopulateSubUnit()
            ClearControls()
        Else
            ' With products shown and no sub units, only products are filled here. Report
            ' names load when a product is chosen.
            If tblControls.Controls.Find("pnlPR", True)(0).Visible = True Then
                If tblControls.Controls.Find("pnlSU", True)(0).Visible = False Then
                    PopulateProductName(cmbU.SelectedItem.Value)
                    Exit Sub
                End If
            End If
            ' When lblU.Tag is "N", report names are not filtered by unit.
            PopulateReportName(If(lblU.Tag = "N", String.Empty, cmbU.SelectedItem.Value))
        End If
    End Sub

    Private Sub cmbReportName_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbRN.SelectedIndexChanged

        Dim intESignatureLevel As Integer

        ' Clearing comes before the placeholder check so inputs from the previous report never
        ' carry over.
        ClearControls()
        cmdRMGInterval.Visible = False

        If cmbRN.SelectedIndex <= 0 Then Exit Sub

        chkDataLog.Visible = False
        chkGraph.Visible = False

        'Pick up the GraphFilterOption flag for that report and adjust the graph and data log check boxes
        strQuery = " SELECT * FROM Reports where ReportId=" & cmbRN.SelectedItem.Value
        MyDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True)

        ' Appending "" turns a DBNull column into an empty string so the comparison cannot
        ' throw.
        If MyDataTable.Rows(0)("GraphFilterOption") & "" = "Y" Then
            chkDataLog.Visible = True
            chkGraph.Visible = True
        End If

        ' check for signature levels that force different signatures for different parts of the report
        Try
            ' note that appsetup levels 2+ force 1 and 3+ forces signatures 1 and 2 to be activated. So no matter what intESignatureLevel = 1 is always validated.

            If clsCryptography.Decrypt(CStr(ApplicationSetup_DT.Rows(0)("ESignature"))).ToString = "Y" Then
                If Not MyDataTable Is Nothing Then
                    If Not MyDataTable.Rows.Count <= 0 Then
                        ' If the report defines any signature group, its signature settings
                        ' override row 0 of the in-memory application setup. AcceptChanges
                        ' leaves no pending edits on that row.
                        If MyDataTable.Rows(0)("ESignatureGroup1") & "" <> String.Empty Or MyDataTable.Rows(0)("ESignatureGroup2") & "" <> String.Empty Or MyDataTable.Rows(0)("ESignatureGroup3") & "" <> String.Empty Then
                            ApplicationSetup_DT.Rows(0)("ESignatureLevel") = CInt(MyDataTable.Rows(0)("ESignatureLevel"))
                            ApplicationSetup_DT.Rows(0)("EsignatureGroup1") = MyDataTable.Rows(0)("ESignatureGroup1").ToString
                            ApplicationSetup_DT.Rows(0)("EsignatureGroup2") = MyDataTable.Rows(0)("ESignatureGroup2").ToString
                            ApplicationSetup_DT.Rows(0)("EsignatureGroup3") = MyDataTable.Rows(0)("ESignatureGroup3").ToString
                            ApplicationSetup_DT.Rows(0)("EsignatureGroupLabel1") = MyDataTable.Rows(0)("ESignatureGroupLabel1").ToString
                            ApplicationSetup_DT.Rows(0)("EsignatureGroupLabel2") = MyDataTable.Rows(0)("ESignatureGroupLabel2").ToString
                            ApplicationSetup_DT.Rows(0)("EsignatureGroupLabel3") = MyDataTable.Rows(0)("ESignatureGroupLabel3").ToString
                            ApplicationSetup_DT.Rows(0)("ValidateESiganture") = MyDataTable.Rows(0)("ValidateESignature").ToString
                            ApplicationSetup_DT.AcceptChanges()
                        Else

                            'Restore appsetup levels from the database (in case there was an edit to appsetup)
                            ApplicationSetup_DT = GetSQLiteDataTable("Select * from ApplicationSetup", strConfigDBName, True)
                        End If
                        intESignatureLevel = ApplicationSetup_DT.Rows(0)("ESignatureLevel")
                    End If

                End If
            End If
        Catch ex As Exception
            If Not ApplicationSetup_DT Is Nothing Then ApplicationSetup_DT.RejectChanges()
            If Not MyDataTable Is Nothing Then MyDataTable.Dispose()
            MessageBox.Show(ex.Message)
            cmbRN.SelectedIndex = 0
            Exit Sub
        End Try

        If Not MyDataTable Is Nothing Then MyDataTable.Dispose()

        'Populate Batch Events
        If tblControls.Controls.Find("pnlTBLT", True)(0).Visible = True Then
            PopulateBatchEvents()
        End If

        PopulateTagDataTable()

        'Populate Tag
        If tblControls.Controls.Find("pnlTAGS", True)(0).Visible = True Then
            If intApplicationType <> 11 Then PopulateTagsEvents()
        End If

        'Reset the ESignature Log datatable
        Reports_ESignature_Log = Nothing
        EnableESignatureControls(True)

        If tblControls.Controls.Find("pnlCF", True)(0).Visible = True Then
            GetCustomFunctions()

            'Check if there is a custom function with RMG in name
            If intApplicationType = 6 Then
                If Not Reports_Tag_DataTable Is Nothing Then
                    If (Reports_Tag_DataTable.Select("CustomFunction LIKE '%_RMG%'").Count > 0) Or (Reports_Tag_DataTable.Select("CustomFunction LIKE '%_rmg%'").Count > 0) Then cmdRMGInterval.Visible = True
                End If
            End If
        End If

    End Sub

    Private Sub cmbProductName_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbPR.SelectedIndexChanged
        ClearControls()

        ' The report list is emptied even for the placeholder product, so no report from the
        ' previous product stays selectable.
        If cmbRN.Items.Count > 0 Then cmbRN.Items.Clear()

        If cmbPR.SelectedIndex <= 0 Then Exit Sub

        If tblControls.Controls.Find("pnlSU", True)(0).Visible Then
            PopulateReportName(If(lblSU.Tag = "N", String.Empty, cmbSU.SelectedItem.Value), IIf(lblPR.Tag = "N", String.Empty, cmbPR.SelectedItem.Value))
        Else
            PopulateReportName(IIf(lblU.Tag = "N", String.Empty, cmbU.SelectedItem.Value), IIf(lblPR.Tag = "N", String.Empty, cmbPR.SelectedItem.Value))
        End If
    End Sub

    Private Sub cmbSH_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSH.SelectedIndexChanged
        If cmbSH.SelectedIndex > 0 Then
            ' A shift item's Tag holds "start^end" times. Items without a Tag leave the start
            ' and end times unchanged.
            strString = IIf(cmbSH.Items(cmbSH.SelectedIndex).Tag Is Nothing, String.Empty, cmbSH.Items(cmbSH.SelectedIndex).Tag)
            If Not strString = String.Empty Then
                strStringArray = strString.Split("^")
                dtpST.Text = AldeBex_Functions.modGeneralFunctions.TranslateDateTime(TranslateDate(dtpFD.Value) & " " & strStringArray(0))
                Dim dtValue1 As TimeSpan = TimeSpan.Parse(strStringArray(0))
                Dim dtValue2 As TimeSpan = TimeSpan.Parse(strStringArray(1))
                Dim dtDifference As TimeSpan = dtValue2 - dtValue1
                ' The shift end may be earlier than its start when it runs past midnight, so a
                ' day is added. For example "22:00^06:00" gives 06:00 - 22:00 = -16 hours,
                ' plus 24 = 8 hours, while "06:00^14:00" stays at 8 hours. Equal start and end
                ' times become a 24 hour shift.
                If dtDifference <= TimeSpan.Zero Then dtDifference = dtDifference + New TimeSpan(0, 24, 0, 0, 0)
                ' The end is the start plus the shift length, so it can fall on the day after
                ' the from date.
                dtpET.Text = AldeBex_Functions.modGeneralFunctions.TranslateDateTime(DateAdd(DateInterval.Minute, dtDifference.TotalMinutes, Convert.ToDateTime(dtpST.Text)))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Level 0 also empties the unit, sub unit, product, report and tag lists. Any other level
    ''' keeps them and clears only the filter inputs.
    ''' </summary>
    Private Sub ClearControls(Optional ByVal intLevel As Integer = 1)

        'Level represents till where the dependant combos need to be cleared. if level = 0 it means clear all

        If intLevel = 0 Then
            If cmbU.Items.Count > 0 Then cmbU.Items.Clear()
            If cmbSU.Items.Count > 0 Then cmbSU.Items.Clear()
            If cmbPR.Items.Count > 0 Then cmbPR.Items.Clear()
            If cmbRN.Items.Count > 0 Then cmbRN.Items.Clear()
            If cmbTAGS.Items.Count > 0 Then cmbTAGS.Items.Clear()
        End If

        If cmbBHN.Items.Count > 0 Then cmbBHN.Items.Clear()
        cmbBHN.Enabled = True
        ' Index 0 is the placeholder. The shift handler ignores it, so the times reset below
        ' are not overwritten.
        If cmbSH.Visible And cmbSH.Items.Count > 0 Then cmbSH.SelectedIndex = 0
        If cmbTBLT.Items.Count > 0 Then cmbTBLT.Items.Clear()
        cmbTBLT.Text = String.Empty
        txtBHN.Text = String.Empty
        txtBHN.Enabled = True
        txtBS.Text = String.Empty
        txtBS.Enabled = True
        If cmbTAGS.Items.Count > 0 Then cmbTAGS.Items.Clear()
        cmbTAGS.Text = String.Empty
        txtAF1.Text = String.Empty
        txtAF2.Text = String.Empty
        txtAF3.Text = String.Empty
        txtAF4.Text = String.Empty
        txtAF5.Text = String.Empty

        If cmbLN.Items.Count > 0 Then cmbLN.Items.Clear()
        cmbLN.Enabled = True
        txtLN.Text = String.Empty
        txtLN.Enabled = True

        'Reset Start and End Time
        dtpST.Text = "00:00:00 00:00"
        dtpET.Text = "00:00:00 00:00"

        Reports_ESignature_Log = Nothing

        EnableESignatureControls(True)

    End Sub

    ''' <summary>
    ''' This locks or unlocks the filter inputs together. The unit, product, report name and
    ''' shift lists are not in this set, so they stay usable either way.
    ''' </summary>
    Private Sub EnableESignatureControls(ByVal blnStatus As Boolean)

        cmbBHN.Enabled = blnStatus
        txtBHN.Enabled = blnStatus

        cmbTAGS.Enabled = blnStatus

        cmbTBLT.Enabled = blnStatus

        txtAF1.Enabled = blnStatus
        txtAF2.Enabled = blnStatus
        txtAF3.Enabled = blnStatus
        txtAF4.Enabled = blnStatus
        txtAF5.Enabled = blnStatus

        dtpFD.Enabled = blnStatus
        dtpTD.Enabled = blnStatus
        dtpST.Enabled = blnStatus
        dtpET.Enabled = blnStatus

        cmbAF1.Enabled = blnStatus
        cmbAF2.Enabled = blnStatus
        cmbAF3.Enabled = blnStatus
        cmbAF4.Enabled = blnStatus
        cmbAF5.Enabled = blnStatus

        cmbLI.Enabled = blnStatus
        cmbLN.Enabled = blnStatus
        txtLN.Enabled = blnStatus

    End Sub

    ''' <summary>
    ''' One handler serves every report type button. The button's Tag carries the report type
    ''' code used in the queries.
    ''' </summary>
    Private Sub cmdAlarmReport_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles cmdSystemLog.Click, cmdMKT.Click, cmdShiftReport.Click, cmdDataLogReport.Click, cmdBatchReport.Click, cmdAlarmReport.Click, cmdAuditReport.Click

        Try

            ' Level 0 empties every list, because the new report type may use different units
            ' and reports.
            ClearControls(0)

            'strReportTypeCode Represents RCL.ReportTypeCode
            'strReportType Represents Reports_Screen_lookup.ReportType

            strReportType = sender.Tag.ToString

            lblReportTypeTitle.Text = sender.Text

            ' ReportType holds a comma separated list, so both sides are wrapped in commas to
            ' match only a whole entry. For example "A,BT" becomes ",A,BT,", which matches
            ' ",BT," but not ",B,". Rows with an empty ReportType apply to every report type.
            strQuery = "Select * From Reports_Screen_Lookup RSL Where (',' || RSL.ReportType || ',') like '%," & strReportType & ",%' OR RSL.ReportType='' Order By ReportScreenLockUpId"

            MyDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True)

            strQuery = "SELECT * FROM Reports_Screen Where(',' || ReportType || ',') like '%," & strReportType & ",%'"
            MyReportScreenDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True)

            'Set the Defaults
            SetDefaultControls()

            If MyDataTable Is Nothing Then Exit Sub

            If MyDataTable.Rows.Count = 0 Then Exit Sub

            tblControls.Visible = True

            'Checking each and every control on tablecontrol control panel
            For i As Integer = 0 To MyDataTable.Rows.Count - 1

                strControlCode = MyDataTable.Rows(i)("ControlCode")

                'First look on custom datatable for 
                Try
                    ' CopyToDataTable throws when Select finds no rows. The catch turns that
                    ' into Nothing, which means the lookup row's own settings are used below.
                    MyTempDataTable = MyReportScreenDataTable.Select("ReportScreenLockUpId=" & MyDataTable.Rows(i)("ReportScreenLockUpId")).CopyToDataTable()
                Catch ex As Exception
                    MyTempDataTable = Nothing
                End Try


                Try
                    ' For the start time row of type BT, the per-screen row only decides
                    ' whether the batch date change button shows. Continue For then skips the
                    ' panel handling for this row.
                    If strControlCode = "ST" And MyDataTable.Rows(i)("ControlType") = "BT" Then
                        If Not MyTempDataTable Is Nothing Then
                            If MyTempDataTable.Rows.Count > 0 Then
                                If MyTempDataTable.Rows(0)("ControlVisibleText").ToString = "Y" Then
                                    cmdBatchDateChange.Visible = True
                                Else
                                    cmdBatchDateChange.Visible = False
                                End If
                                Continue For
                            End If
                        End If
                    End If

                Catch ex As Exception
                    'do nothing
                End Try

                'If control code refers to TO DATE then change to FROM DATE control so that date pickers val and vis changed from date pickers table
                If strControlCode = "TD" Then
                    ' The to date and end time live in the from date and start time panels, so
                    ' their codes are mapped onto those panels.
                    strControlCode = "FD"
                ElseIf strControlCode = "ET" Then
                    strControlCode = "ST"
                ElseIf strControlCode = "BHN" Then
                    cmdSearchBatch.Visible = True
                End If

                'if control code change to from date look for to date panel (pnlFD)
                objControls = tblControls.Controls.Find("pnl" & IIf(strControlCode = "TD", "FD", strControlCode), True)

                'If control not found then get next control
                objControls = tblControls.Controls.Find("pnl" & strControlCode, True)

                If objControls Is Nothing OrElse objControls.Length = 0 Then
                    Continue For
                End If

                'Take handle of control panel (because control code and panel control name same)
                pnlTableControlPanel = CType(objControls(0), Panel)

                'Check if control is to be visible
                strControlVisible = "N"

                If MyDataTable.Rows(i)("ControlVisible") = "Y" Then
                    strControlVisible = "Y"
                End If

                ' A matching per-screen row overrides the lookup's ControlVisible flag.
                If Not MyTempDataTable Is Nothing AndAlso MyTempDataTable.Rows.Count > 0 Then
                    'Controls are visible by default at this stage, therefore only do hard work to hide
                    If MyTempDataTable.Rows(0)("ControlVisibleText") = "Y" Then
                        pnlTableControlPanel.Visible = True
                        ' A scrolling table sizes a zero percent row to its contents on Windows; here it must say so.
                        tblControls.RowStyles(tblControls.GetRow(pnlTableControlPanel)).SizeType = SizeType.AutoSize

                    ElseIf MyTempDataTable.Rows(0)("ControlVisibleText") = "N" And MyDataTable.Rows(i)("ControlCode") <> "TD" And MyDataTable.Rows(i)("ControlCode") <> "ET" Then
                        pnlTableControlPanel.Visible = False

                        'Get the row index of the panel
                        intRowIndex = tblControls.GetRow(pnlTableControlPanel)

                        'Set the percent type of row to zero
                        tblControls.RowStyles(intRowIndex).SizeType = SizeType.Percent
                        ' A zero percent row collapses the hidden panel's space in the layout
                        ' table.
                        tblControls.RowStyles(intRowIndex).Height = 0
                    End If
                Else
                    If MyDataTable.Rows(i)("ControlVisible") = "Y" Then
                        pnlTableControlPanel.Visible = True
                        tblControls.RowStyles(tblControls.GetRow(pnlTableControlPanel)).SizeType = SizeType.AutoSize

                    Else
                        pnlTableControlPanel.Visible = False

                    End If
                End If

                'Take handle of label controls
                objControls = pnlTableControlPanel.Controls.Find("lbl" & MyDataTable.Rows(i)("ControlCode"), True)
                lblLabel = CType(objControls(0), Label)

                'Set visibility to 'True' because when we called SetDefault() we set label text labels to 'GA'
                lblLabel.Visible = True

                'Check if control is to be visible
                If Not MyTempDataTable Is Nothing Then

                    If MyTempDataTable.Rows.Count > 0 Then

                        lblLabel.Text = MyTempDataTable.Rows(0)("ControlText") & ""
                        ' The label Tag carries the validation flag that the combo handlers
                        ' compare with "N".
                        lblLabel.Tag = MyTempDataTable.Rows(0)("ControlValidation") & ""
                        If CInt(GetClassFileVersion.ToString.Replace(".", "")) > 2207 Then lblLabel.TextAlign = ContentAlignment.MiddleLeft

                        If MyTempDataTable.Rows(0)("ControlVisibleText") = "N" Then lblLabel.Visible = False
                    End If
                Else

                    If MyDataTable.Rows(i)("ControlVisible") = "Y" Then

                        lblLabel.Text = MyDataTable.Rows(i)("ControlLabel")
                        lblLabel.Tag = "Y"
                        If CInt(GetClassFileVersion.ToString.Replace(".", "")) > 2207 Then lblLabel.TextAlign = ContentAlignment.MiddleLeft
                    Else
                        lblLabel.Visible = False
                    End If
                End If

                If Not MyTempDataTable Is Nothing Then

                    If MyTempDataTable.Rows.Count > 0 Then

                        'Toggle the Visibility
                        ToggleControlVisibility(MyTempDataTable.Rows(0)("ControlTypeText"), MyTempDataTable.Rows(0)("ControlTypeText"), MyDataTable.Rows(i)("ControlCode"))

                        SetControlVisibility(MyTempDataTable.Rows(0)("ControlVisibleText"))

                        'Set Date Format of Drop Down
                        ControlDropDownValue(MyTempDataTable.Rows(0)("ControlDropDwonValue") & "", MyTempDataTable.Rows(0)("ControlTypeText"))

                        'Set textbox control starting property
                        ControlTextBox(MyTempDataTable.Rows(0)("ControlTypeText"))

                        'Set datepicker control starting property
                        ControlDatePicker(MyTempDataTable.Rows(0)("ControlTypeText"), MyTempDataTable.Rows(0)("ControlDropDwonValue") & "")

                    End If
                Else

                    ToggleControlVisibility(MyDataTable.Rows(i)("ControlType"), MyDataTable.Rows(i)("ControlType"), MyDataTable.Rows(i)("ControlCode"))

                    SetControlVisibility(MyDataTable.Rows(i)("ControlVisible"))

                    'Set Date Format of Drop Down
                    ControlDropDownValue((MyDataTable.Rows(i)("DropDownValue") & "").ToString, MyDataTable.Rows(i)("ControlType"))

                    'Set textbox control starting property
                    ControlTextBox(MyDataTable.Rows(i)("ControlType"))

                    'Set datepicker control starting property
                    ControlDatePicker(MyDataTable.Rows(i)("ControlType"), MyDataTable.Rows(i)("DropDownValue") & "")
                End If
            Next

            pnlNoSelection.Visible = False
            tblControls.Visible = True

            'Dispose the datatable
            If Not MyDataTable Is Nothing Then MyDataTable.Dispose()

            If intApplicationType = 11 Then

                'hide the tags(cmbTags) combobox
                cmbTAGS.Visible = False

                'show the button(btnSelectTag) for selecting tags
                btnSelectTag.Visible = True

                'show the lbltxtTagCount label which shows tag count
                lbltxtTagCount.Visible = True
            End If


            'Populate the Unit Values 
            If pnlU.Visible Then
                PopulateUnit()
            Else
                ' Without a unit panel, report names load with no unit filter.
                PopulateReportName()
            End If

            'Populate Shift Value
            If pnlSH.Visible Then PopulateShift()

            EnableESignatureControls(True)

        Catch ex As Exception
            tblControls.Visible = False
            pnlNoSelection.Visible = True
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub ToggleControlVisibility(ByVal strControlType As String, ByVal strControlTypeCode As String, ByVal strControlCode As String)

        'Based on 'ControlType' setting visibility of respective control on collection form
        If strControlType = "TD" Then
            'Find Textbox control
            objControls = pnlTableControlPanel.Controls.Find("txt" & strControlCode, True)
            If Not objControls Is Nothing AndAlso objControls.Length > 0 Then objControls(0).Visible = False

            'Find Drop down control
            objControls = pnlTableControlPanel.Controls.Find("cmb" & strControlCode, True)

        ElseIf strControlType = "TT" Then
            'Find Drop down control
            objControls = pnlTableControlPanel.Controls.Find("cmb" & strControlCode, True)
            If Not objControls Is Nothing AndAlso objControls.Length > 0 Then objControls(0).Visible = False

            'Find textbox control
            objControls = pnlTableControlPanel.Controls.Find("txt" & strControlCode, True)
        ElseIf (strControlType = "DT") Or (strControlType = "DTT") Then
            'Find Datepicker control
            objControls = pnlTableControlPanel.Controls.Find("dtp" & strControlCode, True)
        End If

    End Sub

    ''' <summary>
    ''' Set visiblity if Realtime/End of Batch/Both
    ''' </summary>
    Private Sub SetControlVisibility(ByVal strControlVisible As String)

        ' Nothing to set when the caller's last search found no control.
        If objControls Is Nothing OrElse objControls.Length = 0 Then Exit Sub

        ' Only "N" hides the control. Any other value, including empty, shows it.
        If strControlVisible = "N" Then
            objControls(0).Visible = False
        Else
            objControls(0).Visible = True

        End If


    End Sub

End Class
