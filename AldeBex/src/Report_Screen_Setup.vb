Imports AldeBex_Class.modSQLite
Imports AldeBex_Class.modProjectFuntion
''' <summary>
''' Edits two kinds of settings kept in the config SQLite database. The first is per-report-type
''' overrides of control sections in Reports_Screen. The second is the application-wide header
''' colors and sort order in ApplicationSetup. Loading is deferred to Timer1_Tick, which fills the
''' report type and color lists, creates the font editor and shows the stored ApplicationSetup
''' values. Picking a report type refills cmbSection. Picking a section loads the editor from the
''' Reports_Screen override when one exists, otherwise from the Reports_Screen_Lookup defaults.
''' cmdUpdate and cmdReportScreen each read the current row before writing, and after a successful
''' write they pass that row to Update_AuditLog so it can log old and new values. cmdReset deletes
''' all overrides for the selected report type.
''' </summary>
Public Class Report_Screen_Setup
    ''' <summary>
    ''' MyDatatable is reused: Timer1_Tick fills it with the ApplicationSetup row, and cmdUpdate
    ''' fills it with the existing Reports_Screen override for the chosen type and section.
    ''' </summary>
    Dim MyDatatable, dtSectionDetail As DataTable
    Dim MyReports_Screen_Lookup, MyReports_Screen As DataTable
    Dim frmWait As ucWait
    ''' <summary>
    ''' Set to False once Timer1_Tick has applied the stored ApplicationSetup values.
    ''' </summary>
    Dim blnDisplayOperation As Boolean
    Dim ucfonts As ucFonts
    Dim pnlTableControlPanel As Panel
    ''' <summary>
    ''' Inside Update_AuditLog, the optional parameter of the same name hides this field.
    ''' </summary>
    Dim strReportType As String = String.Empty
    ''' <summary>
    ''' Population is handed to Timer1_Tick, which runs after the load event returns and shows
    ''' frmWait while the combos are filled.
    ''' </summary>
    Private Sub Report_Screen_Setup_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FormSettings(Me)
        frmWait = DirectCast(AddPleaseWaitControl(Me), ucWait)
        Timer1.Enabled = True
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub cmdUpdate_Click(sender As Object, e As EventArgs) Handles cmdUpdate.Click

        Dim strQuery As String = String.Empty


        ' Index 0 counts as no selection, the same as -1, so a placeholder first entry is never
        ' saved.
        If cmbReportType.SelectedIndex <= 0 Then
            MsgBox("PLEASE SELECT REPORT TYPE", MsgBoxStyle.Information)
            cmbReportType.Focus()
            Exit Sub
        End If

        If cmbSection.SelectedIndex <= 0 Then
            MsgBox("PLEASE SELECT CONTROL SECTION", MsgBoxStyle.Information)
            cmbSection.Focus()
            Exit Sub
        End If
        If txtSectionText.Text.Trim() = String.Empty Then
            MsgBox("PLEASE ENTER DISPLAY TEXT", MsgBoxStyle.Information)
            txtSectionText.Focus()
            Exit Sub
        End If
        If cmbControlType.SelectedIndex <= 0 Then
            MsgBox("PLEASE SELECT CONTROL TYPE", MsgBoxStyle.Information)
            cmbControlType.Focus()
            Exit Sub
        End If
        Try
            ' The override row is identified by report type plus section id. Only the first
            ' matching row's ScreenId is used for the update below.
            strQuery = " SELECT * FROM Reports_Screen WHERE ReportType='" & cmbReportType.SelectedValue & "'"

            strQuery &= " AND ReportScreenLockUpId=" & cmbSection.SelectedValue

            MyDatatable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)


            ' An existing override for this type and section is updated in place; otherwise a new
            ' Reports_Screen row is inserted with the same columns.
            If MyDatatable IsNot Nothing AndAlso MyDatatable.Rows.Count > 0 Then
                ' Free text goes through ReplaceStr1 before being quoted into the SQL. Combo
                ' values and the Y/N flags are inserted as they are.
                strQuery = "Update Reports_Screen SET ControlText=" & "'" & ReplaceStr1(txtSectionText.Text.Trim()) & "'"
                strQuery &= ",ControlTypeText='" & cmbControlType.SelectedValue & "'"
                strQuery &= ",ControlVisibleText=" & "'" & IIf(optYes.Checked = True, "Y", "N") & "'"
                strQuery &= ",ControlValidation=" & "'" & IIf(optControlValidation_Y.Checked = True, "Y", "N") & "'"
                strQuery &= ",ControlDropDwonValue=" & "'" & ReplaceStr1(txtControlDropDwonValue.Text) & "'"
                strQuery &= " WHERE ScreenId=" & MyDatatable.Rows(0)("ScreenId")
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True)

                ' The audit entry and message follow only when the update reports at least one
                ' changed row. At that point MyDatatable still holds the values read before the
                ' update, so Update_AuditLog can log what changed.
                If UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True) > 0 Then
                    GetApplicationSetup()
                    Update_AuditLog(MyDatatable, "F", cmbReportType.SelectedItem.value, cmbSection.Text, False)
                    MsgBox("RECORDS UPDATE SUCESSFULLY", MsgBoxStyle.Information)
                End If
            Else
                strQuery = " INSERT INTO Reports_Screen(ReportScreenLockUpId,ReportType,ControlText,ControlTypeText,ControlVisibleText,ControlValidation,ControlDropDwonValue)"
                strQuery &= " VALUES(" & cmbSection.SelectedValue & ",'" & cmbReportType.SelectedValue & "',"
                strQuery &= " '" & ReplaceStr1(txtSectionText.Text.Trim()) & "'"
                strQuery &= ",'" & cmbControlType.SelectedValue & "'"
                strQuery &= ",'" & IIf(optYes.Checked = True, "Y", "N") & "'"
                strQuery &= ",'" & IIf(optControlValidation_Y.Checked = True, "Y", "N") & "'"
                strQuery &= ",'" & ReplaceStr1(txtControlDropDwonValue.Text) & "')"
                ' The insert's return value is shown in txtRecodId. Val turns a non-numeric or
                ' empty result into 0, which is treated as failure and skips the audit and
                ' message.
                txtRecodId.Text = InsertSQLLiteRecordQuery(strQuery, strConfigDBName, True)
                If Val(txtRecodId.Text) > 0 Then
                    ' isInsert is True, so Update_AuditLog logs only new values with an empty old
                    ' value and does not read MyDt.
                    Update_AuditLog(MyDatatable, "F", cmbReportType.SelectedItem.value, cmbSection.Text, True)
                    MsgBox("RECORDS UPDATE SUCESSFULLY", MsgBoxStyle.Information)
                End If
            End If
        Catch ex As Exception
            ' Any exception in either the update or the insert branch ends up in this single
            ' failure message.
            MsgBox("RECORDS UPDATE FAILED", MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' The timer disables itself first, so each enabling runs this once. cmdRefresh_Click
    ''' re-enables it to reload the stored settings.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

        Timer1.Enabled = False
        DisplayPleaseWaitControl(frmWait, True)
        Delay(1)
        PopulateReportType(cmbReportType)
        PopulateColor(cmbLogoSectionColor)
        PopulateColor(cmbReportTypeColor)
        PopulateColor(cmbControlSectionColor)

        ucfonts = AddFontsUserControl(Me)

        Try
            ' Only the first ApplicationSetup row is used. An empty table makes Rows(0) throw, and
            ' the Catch below then hides the wait control and shows the message.
            MyDatatable = GetSQLiteDataTable("Select * from ApplicationSetup", strConfigDBName, True, Nothing)

            If IsNothing(MyDatatable) Then
                DisplayPleaseWaitControl(frmWait, False)
                Exit Sub
            End If
            ' FindStringExact returns -1 for a stored color name that is not in the list, which
            ' leaves that combo with no selection.
            cmbControlSectionColor.SelectedIndex = cmbControlSectionColor.FindStringExact(MyDatatable.Rows(0)("ControlSectionColor"))
            cmbLogoSectionColor.SelectedIndex = cmbLogoSectionColor.FindStringExact(MyDatatable.Rows(0)("LogoSectionColor"))
            cmbReportTypeColor.SelectedIndex = cmbReportTypeColor.FindStringExact(MyDatatable.Rows(0)("ReportTypeColor"))

            ' "A" selects index 0 and any other stored value selects index 1. cmdReportScreen
            ' writes these back as "A" and "S".
            If MyDatatable.Rows(0)("SortRecordBy") = "A" Then
                cmbSort.SelectedIndex = 0
            Else
                cmbSort.SelectedIndex = 1
            End If

            blnDisplayOperation = False
        Catch ex As Exception
            Delay(1)
            DisplayPleaseWaitControl(frmWait, False)
            MsgBox(ex.Message, MsgBoxStyle.Information)
            Exit Sub
        End Try
        DisplayPleaseWaitControl(frmWait, False)
    End Sub
    ''' <summary>
    ''' strSection "A" compares the ApplicationSetup colors and sort order with MyDt.Rows(0). "F"
    ''' audits one control section, either logging only new values for an insert or comparing each
    ''' field with MyDt.Rows(0) for an update. Exceptions only show a message, after the database
    ''' write has already succeeded.
    ''' </summary>
    Private Sub Update_AuditLog(ByVal MyDt As DataTable, ByVal strSection As String, Optional ByVal strReportType As String = "", Optional ByVal strControl As String = "", Optional ByVal isInsert As Boolean = False)

        Try

            If strSection = "A" Then
                If cmbLogoSectionColor.SelectedItem <> MyDt.Rows(0)("LogoSectionColor") Then
                    UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Header Section Color", MyDt.Rows(0)("LogoSectionColor"), cmbLogoSectionColor.SelectedItem, "")
                End If

                If cmbControlSectionColor.SelectedItem <> MyDt.Rows(0)("ControlSectionColor") Then
                    UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Control Section Color", MyDt.Rows(0)("ControlSectionColor"), cmbControlSectionColor.SelectedItem, "")
                End If
                If cmbReportTypeColor.SelectedItem <> MyDt.Rows(0)("ReportTypeColor") Then
                    UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Report Type Color", MyDt.Rows(0)("ReportTypeColor"), cmbReportTypeColor.SelectedItem, "")
                End If
                ' The sort code is derived here exactly as cmdReportScreen writes it, so an
                ' unchanged index logs nothing. Old and new values are logged as display text,
                ' such as "Name" for "A".
                If IIf(cmbSort.SelectedIndex = 0, "A", "S") <> MyDt.Rows(0)("SortRecordBy") Then
                    UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Sort Records By", IIf(MyDt.Rows(0)("SortRecordBy") = "A", "Name", "Sr.No"), cmbSort.SelectedItem, "")
                End If

            End If

            If strSection = "F" Then
                If isInsert = True Then
                    UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Report Type " & strReportType & " - Control Section " & strControl & " (Display Text)", "", ReplaceStr(txtSectionText.Text.Trim()), "")
                    ' The Display and Validation choices are logged only while their panels are
                    ' enabled.
                    If pnlDisplay.Enabled Then
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Report Type " & strReportType & " - Control Section " & strControl & " (Display)", "", IIf(optYes.Checked = True, "Yes", "No"), "")
                    End If

                    If Panel1.Enabled Then
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Report Type " & strReportType & " - Control Section " & strControl & " (Validation)", "", IIf(optControlValidation_Y.Checked = True, "Yes", "No"), "")
                    End If

                    UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Report Type " & strReportType & " - Control Section " & strControl & " (Control Type)", "", ReplaceStr(cmbControlType.Text.Trim()), "")
                    If txtControlDropDwonValue.Text.Trim() <> "" Then
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Report Type " & strReportType & " - Control Section " & strControl & " (Drop Dwon Value)", "", ReplaceStr(txtControlDropDwonValue.Text.Trim()), "")
                    End If
                Else

                    ' The trimmed form text is compared with the stored text; ReplaceStr is
                    ' applied only to the value written to the trail.
                    If txtSectionText.Text.Trim() <> MyDt.Rows(0)("ControlText") Then
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Report Type " & strReportType & " - Control Section " & strControl & " (Display Text)", MyDt.Rows(0)("ControlText"), ReplaceStr(txtSectionText.Text.Trim()), "")
                    End If
                    If pnlDisplay.Enabled = True Then
                        If IIf(optYes.Checked = True, "Y", "N") <> MyDt.Rows(0)("ControlVisibleText") Then
                            UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Report Type " & strReportType & " - Control Section " & strControl & " (Display)", IIf(MyDt.Rows(0)("ControlVisibleText") = "Y", "Yes", "No"), IIf(optYes.Checked = True, "Yes", "No"), "")
                        End If
                    End If
                    If Panel1.Enabled = True Then
                        If IIf(optControlValidation_Y.Checked = True, "Y", "N") <> MyDt.Rows(0)("ControlValidation") Then
                            UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Report Type " & strReportType & " - Control Section " & strControl & " (Validation)", IIf(MyDt.Rows(0)("ControlValidation") = "Y", "Yes", "No"), IIf(optControlValidation_Y.Checked = True, "Yes", "No"), "")
                        End If
                    End If

                    If cmbControlType.SelectedValue <> MyDt.Rows(0)("ControlTypeText") Then
                        ' The old code is logged as a readable name: "DT" gives "Date & Time",
                        ' "TD" gives "Dropdown", "TN" gives "Text Numeric", and any other code
                        ' gives "Text Box".
                        strOld_ControlType = IIf(MyDt.Rows(0)("ControlTypeText") = "DT", "Date & Time", IIf(MyDt.Rows(0)("ControlTypeText") = "TD", "Dropdown", IIf(MyDt.Rows(0)("ControlTypeText") = "TN", "Text Numeric", "Text Box")))
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Report Type " & strReportType & " - Control Section " & strControl & " (Control Type)", strOld_ControlType, ReplaceStr(cmbControlType.Text.Trim()), "")
                    End If

                    If txtControlDropDwonValue.Text.Trim() <> MyDt.Rows(0)("ControlDropDwonValue") Then
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Report Type " & strReportType & " - Control Section " & strControl & " (Drop Dwon Value)", MyDt.Rows(0)("ControlDropDwonValue"), ReplaceStr(txtControlDropDwonValue.Text.Trim()), "")
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' No Handles clause here. When it is called, it reloads the sections for the current report
    ''' type and re-runs Timer1_Tick to restore the stored colors and sort order.
    ''' </summary>
    Private Sub cmdRefresh_Click(sender As Object, e As EventArgs)
        If MsgBox("ARE YOU SURE YOU WANT TO DISCARD CHANGES", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        Else
            cmbReportType_SelectedIndexChanged(cmbReportType, e)
            Timer1.Enabled = True
        End If
    End Sub

    Private Sub cmbReportType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbReportType.SelectedIndexChanged

        Dim chkCheckbox As CheckBox
        Dim cmbDropdown As ComboBox

        ' Resetting cmbSection to its first entry raises cmbSection_SelectedIndexChanged, which
        ' clears the editor fields.
        If cmbReportType.SelectedIndex <= 0 Then
            If cmbSection.Items.Count > 0 Then
                cmbSection.SelectedIndex = 0
            End If
            Exit Sub
        End If
        Try
            chkCheckbox = New CheckBox
            cmbDropdown = New ComboBox

            ' ReportType holds a comma-separated list of type ids. Wrapping both sides in commas
            ' matches whole ids only: for "1,3" and selected type 3, ",1,3," is LIKE "%,3,%",
            ' while "13" does not match. A blank ReportType matches every type.
            strQuery = "SELECT RLS.ReportScreenLockUpId,RLS.ControlLabel FROM Reports_Screen_Lookup RLS
            WHERE ((',' || RLS.ReportType || ',') like '%," & cmbReportType.SelectedValue.ToString() & ",%' 
            OR RLS.ReportType = '')
            ORDER BY RLS.ReportScreenLockUpId"
            AldeBex_Class.modGeneralFunctions.PopulateDropDown(strQuery, cmbSection, strConfigDBName, "Control Section")

            If MyDatatable IsNot Nothing Then
                MyDatatable.Dispose()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try

    End Sub

    ''' <summary>
    ''' All three font buttons open the same ucfonts control on a different ApplicationSetup column.
    ''' ucfonts is created in Timer1_Tick, so that must have run before any of these buttons is
    ''' clicked.
    ''' </summary>
    Private Sub cmdCompanyFontDetails_Click(sender As Object, e As EventArgs) Handles cmdCompanyFontDetails.Click
        ucfonts.Visible = True
        ucfonts.lblTitle.Text = "Company Font Settings"
        ucfonts.DisplayData("CompanyFontDetails", "ApplicationSetup", String.Empty)
        ucfonts.BringToFront()
    End Sub

    Private Sub cmdReportTypeFont_Click(sender As Object, e As EventArgs) Handles cmdReportTypeFont.Click
        ucfonts.Visible = True
        ucfonts.lblTitle.Text = "Report Type Settings"
        ucfonts.DisplayData("ReportTypeFontDetails", "ApplicationSetup", String.Empty)
        ucfonts.BringToFront()
    End Sub

    Private Sub cmbControlFontDetails_Click(sender As Object, e As EventArgs) Handles cmbControlFontDetails.Click
        ucfonts.Visible = True
        ucfonts.lblTitle.Text = "Control Section Font Settings"
        ucfonts.DisplayData("ControlFontDetails", "ApplicationSetup", String.Empty)
        ucfonts.BringToFront()
    End Sub

    Private Sub cmdReportScreen_Click(sender As Object, e As EventArgs) Handles cmdReportScreen.Click
        ' The row is read before the update and stored in the shared ApplicationSetup_DT, so the
        ' audit can compare the old colors and sort order with the new ones.
        AldeBex_Class.modDeclaration.ApplicationSetup_DT = GetSQLiteDataTable("Select * from ApplicationSetup", strConfigDBName, True, Nothing)
        ' The UPDATE has no WHERE clause and changes every ApplicationSetup row. Success is
        ' counted only when exactly one row is affected.
        strQuery = "Update ApplicationSetup Set " _
            & " LogoSectionColor = '" & cmbLogoSectionColor.Text.Trim() & "'" _
            & " ,ReportTypeColor = '" & cmbReportTypeColor.Text.Trim() & "'" _
            & " ,ControlSectionColor = '" & cmbControlSectionColor.Text.Trim() & "'" _
            & " ,SortRecordBy = '" & IIf(cmbSort.SelectedIndex = 0, "A", "S") & "'" _
            & " ,ModifedDate = '" & AldeBex_Functions.modGeneralFunctions.TranslateDateTime(Now.ToString) _
            & "',ModifedBy = '" & ReplaceStr1(strLoginName) & "'"
        If UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True) = 1 Then
            Update_AuditLog(AldeBex_Class.modDeclaration.ApplicationSetup_DT, "A", "", "", False)
            MsgBox("SETTINGS UPDATED SUCESSFULLY", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub cmdReset_Click(sender As Object, e As EventArgs) Handles cmdReset.Click
        ' Only index 0 is checked here; cmdUpdate also rejects -1.
        If cmbReportType.SelectedIndex = 0 Then
            MsgBox("PLEASE SELECT REPORT TYPE", MsgBoxStyle.Information)
            Exit Sub
        End If
        If MsgBox("ARE YOU SURE YOU WANT TO RESET CUSTOM SETTING FOR THE SELECTED REPORT TYPE TO DEFAULT SETTING", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        Else
            ' Every override for the report type is deleted, so its sections fall back to
            ' Reports_Screen_Lookup defaults. The audit entry and message follow only when the
            ' delete reports exactly one row.
            If UpdateSQLLiteTabelQuery("DELETE FROM Reports_Screen WHERE ReportType='" & cmbReportType.SelectedValue & "'", strConfigDBName, True) = 1 Then
                UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Reset Record for " & cmbReportType.SelectedItem.value & " Report", "", "", "")
                MsgBox("SETTING FOR SELECTED REPORT TYPE RESTORED TO DEFAULT SETTINGS", MsgBoxStyle.Information)
            End If
        End If
    End Sub

    Private Sub cmbControlType_SelectedIndexChanged(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' strQuery is shared scratch space for several handlers. strOld_ControlType holds the readable
    ''' old control type for the audit trail.
    ''' </summary>
    Dim strOld_ControlType, strQuery As String

    ''' <summary>
    ''' The editor is cleared before anything is loaded, so choosing the placeholder leaves it
    ''' empty.
    ''' </summary>
    Private Sub cmbSection_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSection.SelectedIndexChanged
        txtRecodId.Text = String.Empty
        txtSectionText.Text = String.Empty
        optYes.Checked = True
        cmbControlType.DataSource = Nothing
        txtControlDropDwonValue.Text = String.Empty

        If cmbSection.SelectedIndex <= 0 Then
            txtSectionText.Text = String.Empty
            Exit Sub
        End If
        ' Only Rows(0) of this result is read, for its ControlLabel, ControlVisible and
        ' ControlType default columns.
        strQuery = "Select * FROM Reports_Screen_Lookup RLS
        Left Outer Join Reports_Screen RS WHERE RLS.ReportScreenLockUpId=" & cmbSection.SelectedValue
        MyReports_Screen_Lookup = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)

        ' This is the override row for the chosen section under the selected report type; it may
        ' be absent.
        strQuery = "Select * FROM Reports_Screen RS
        WHERE RS.ReportScreenLockUpId=" & cmbSection.SelectedValue & " AND ReportType='" & cmbReportType.SelectedValue.ToString() & "'"
        MyReports_Screen = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)

        If MyReports_Screen_Lookup IsNot Nothing AndAlso MyReports_Screen_Lookup.Rows.Count > 0 Then

            If MyReports_Screen IsNot Nothing AndAlso MyReports_Screen.Rows.Count > 0 Then
                txtRecodId.Text = MyReports_Screen.Rows(0)("ScreenId") & ""
            Else
                txtRecodId.Text = ""
            End If

            ' For each field, a non-empty override value wins and otherwise the lookup default is
            ' used. Appending "" turns a DBNull column into an empty string before the comparison.
            If MyReports_Screen IsNot Nothing AndAlso MyReports_Screen.Rows.Count > 0 AndAlso MyReports_Screen.Rows(0)("ControlText") & "" <> String.Empty Then
                txtSectionText.Text = MyReports_Screen.Rows(0)("ControlText").ToString()
            Else
                txtSectionText.Text = MyReports_Screen_Lookup.Rows(0)("ControlLabel").ToString()
            End If

            If MyReports_Screen IsNot Nothing AndAlso MyReports_Screen.Rows.Count > 0 AndAlso MyReports_Screen.Rows(0)("ControlVisibleText") & "" <> String.Empty Then
                If MyReports_Screen.Rows(0)("ControlVisibleText") = "Y" Then
                    optYes.Checked = True
                    optNo.Checked = False
                Else
                    optYes.Checked = False
                    optNo.Checked = True
                End If
            Else
                If MyReports_Screen_Lookup.Rows(0)("ControlVisible") & "" = "Y" Then
                    optYes.Checked = True
                    optNo.Checked = False
                Else
                    optYes.Checked = False
                    optNo.Checked = True
                End If
            End If

            ' The control type list is filled from the lookup's ControlType before a value is
            ' selected, so the selection below can only pick from that list.
            PopulateScreenControlType(cmbControlType, MyReports_Screen_Lookup.Rows(0)("ControlType"))
            If MyReports_Screen IsNot Nothing AndAlso MyReports_Screen.Rows.Count > 0 Then
                ' Validation has no lookup default. Without an override row it is always set to
                ' No.
                If MyReports_Screen.Rows(0)("ControlValidation").ToString() = "Y" Then
                    optControlValidation_Y.Checked = True
                    optControlValidation_N.Checked = False
                Else
                    optControlValidation_Y.Checked = False
                    optControlValidation_N.Checked = True
                End If
            Else
                optControlValidation_Y.Checked = False
                optControlValidation_N.Checked = True
            End If

            If MyReports_Screen IsNot Nothing AndAlso MyReports_Screen.Rows.Count > 0 AndAlso MyReports_Screen.Rows(0)("ControlTypeText") & "" <> String.Empty Then
                cmbControlType.SelectedValue = MyReports_Screen.Rows(0)("ControlTypeText")
            Else
                cmbControlType.SelectedValue = MyReports_Screen_Lookup.Rows(0)("ControlType")
            End If

            ' When neither the override nor the default value is in the list, the first item is
            ' selected.
            If cmbControlType.SelectedValue = Nothing And cmbControlType.Items.Count > 0 Then
                cmbControlType.SelectedIndex = 0
            End If

            ' The drop-down values are loaded only when the override row also has a
            ' ControlTypeText.
            If MyReports_Screen IsNot Nothing AndAlso MyReports_Screen.Rows.Count > 0 AndAlso MyReports_Screen.Rows(0)("ControlTypeText") & "" <> String.Empty Then
                txtControlDropDwonValue.Text = MyReports_Screen.Rows(0)("ControlDropDwonValue") & ""
            Else
                txtControlDropDwonValue.Text = ""
            End If
        Else
            ' With no lookup row for the section, the control type list is filled with an empty
            ' type and all other fields stay cleared.
            PopulateScreenControlType(cmbControlType, String.Empty)
        End If


    End Sub

    ''' <summary>
    ''' Owner-draw handler shared by the three color combos; each item's text is a color name that
    ''' Color.FromName turns into the swatch color. For bounds 20 pixels tall, the black outline is
    ''' 15 pixels high at Top+2 and the fill is 14 pixels high at Top+3, just inside it. The name is
    ''' drawn at x=35, to the right of the 30-pixel swatch.
    ''' </summary>
    Private Sub cmbLogoSectionColor_DrawItem(sender As Object, e As DrawItemEventArgs) Handles cmbLogoSectionColor.DrawItem, cmbReportTypeColor.DrawItem, cmbControlSectionColor.DrawItem
        ' Index -1 comes when there is no item to draw, for example an empty list.
        If e.Index = -1 Then
            Return
        End If

        Dim cmbLogoSectionColor As ComboBox = DirectCast(sender, ComboBox)
        ' Fill Rectangle with dynamic color
        Dim brush As New System.Drawing.SolidBrush(Color.FromName(cmbLogoSectionColor.Items(e.Index)))

        e.Graphics.DrawRectangle(Pens.Black, e.Bounds.Left + 2, e.Bounds.Top + 2, 30, e.Bounds.Height - 5)
        e.Graphics.FillRectangle(brush, e.Bounds.Left + 3, e.Bounds.Top + 3, 29, e.Bounds.Height - 6)
        ' Me.cmbLogoSectionColor names the form's control, not the local variable, so all three
        ' combos draw their text in that control's font.
        e.Graphics.DrawString(cmbLogoSectionColor.Items(e.Index), Me.cmbLogoSectionColor.Font, Brushes.Black, 35, e.Bounds.Top + 2)
        ' The brush is created and disposed on every item draw.
        brush.Dispose()

    End Sub
End Class
