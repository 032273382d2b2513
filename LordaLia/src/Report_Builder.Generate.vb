' Handles the generate-report request for the Report_Builder form. The handler first checks the
' form's selections and stops at the first failing check. It then loads the selected report's
' layout rows from the SQLite config database into shared tables, and adds Source_Config settings
' to the tag rows of any "DYT" table. Next it applies a seven-day limit to XLS output under the
' "NL" license and copies every selection into the single row of ReportFormDataTable. It may
' replace the batch times with the first matching E_Signature_Log row. Report_Viewer is created
' last, after all of these shared fields are set.
Imports ZalnoLix
Imports ZalnoLix.modDeclaration
Imports ZalnoLix.modStructures
Imports ZalnoLix.modPDFSecurity
Imports ZalnoLix.modPDFFunction
Imports ZalnoLix.modSQL
Imports ZalnoLix.modSQLite
Imports ZalnoLix.modProjectFuntion
Imports AldeBex_Functions.modGeneralFunctions
Imports BradaRo
Imports LordaLia.modFunctions
Imports System.Data.SqlClient
Partial Public Class Report_Builder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each validation below shows a message, usually moves focus to the offending control, and
    ''' leaves with Exit Sub, so only the first failing rule is reported. No shared table is touched
    ''' until every check has passed.
    ''' </summary>
    Private Sub btnReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReport.Click
        ' Records the start of generation in the XML log, stamped with the current time passed
        ' through TranslateDateTime.
        WriteErrorLogFileXml("Report Processing", String.Empty, "Clicked On Generate Report", String.Empty, String.Empty, TranslateDateTime(Now()), String.Empty)
        ' When cmbBatchDateChange is shown, the edited dtpSD/dtpED texts are copied into
        ' dtpST/dtpET first. The batch and lot date checks, the range check against the Tags and
        ' the stored batch or shift times all read dtpST/dtpET, so they see the edited values.
        If cmdBatchDateChange.Visible Then
            dtpST.Text = dtpSD.Text
            dtpET.Text = dtpED.Text
        End If
        ' For intApplicationType 11, an empty MyTagDataTable on frmTagSelection blocks generation,
        ' whatever the other panels show.
        If intApplicationType = 11 Then
            If frmTagSelection.MyTagDataTable.Rows.Count = 0 Then
                MsgBox("PLEASE SELECT TAGS.", vbInformation)
                Exit Sub
            End If
        End If
        ' A negative second difference means dtpFD is later than dtpTD. Equal values give 0 and
        ' pass, so a zero-length range is accepted.
        If DateDiff(DateInterval.Second, dtpFD.Value, dtpTD.Value) < 0 Then
            MsgBox("FROM DATE CANNOT BE GREATER THEN TO DATE", vbInformation)
            Exit Sub
        End If
        ' The unit, sub-unit and product combos are required only when their panel is visible and
        ' their label's Tag is "Y". An index of 0 counts as no choice, the same as -1.
        If pnlU.Visible Then
            If cmbU.SelectedIndex <= 0 And lblU.Tag = "Y" Then
                MsgBox("PLEASE SELECT " & lblU.Text.ToUpper, vbInformation)
                cmbU.Focus()
                Exit Sub
            End If
        End If
        ' Same rule as the unit check, applied to the sub-unit panel.
        If pnlSU.Visible Then
            If cmbSU.SelectedIndex <= 0 And lblSU.Tag = "Y" Then
                MsgBox("PLEASE SELECT " & lblSU.Text.ToUpper, vbInformation)
                cmbSU.Focus()
                Exit Sub
            End If
        End If
        ' Same rule as the unit check, applied to the product panel.
        If pnlPR.Visible Then
            If cmbPR.SelectedIndex <= 0 And lblPR.Tag = "Y" Then
                MsgBox("PLEASE SELECT " & lblPR.Text.ToUpper, vbInformation)
                cmbPR.Focus()
                Exit Sub
            End If
        End If
        ' Unlike the combos above, cmbRN is checked with < 0, so its first item is a valid report.
        ' Later steps read cmbRN.SelectedItem.Value, so they depend on this check.
        If cmbRN.SelectedIndex < 0 Then
            MsgBox("PLEASE SELECT REPORT FROM LIST", vbInformation)
            cmbRN.Focus()
            Exit Sub
        End If
        ' Batch rules apply only when strReportType is "BH". With cmbBHN shown, a choice above
        ' index 0 is required and dtpST/dtpET must then hold parseable dates. With only txtBHN
        ' shown, text is required only when lblBHN.Tag is "Y".
        If strReportType = "BH" Then
            If cmbBHN.SelectedIndex <= 0 And cmbBHN.Visible = True Then
                MsgBox("PLEASE SELECT BATCH FROM LIST", vbInformation)
                cmbBHN.Focus()
                Exit Sub
            ElseIf txtBHN.Text = String.Empty And cmbBHN.Visible = False And lblBHN.Tag = "Y" Then
                MsgBox("PLEASE ENTER BATCH NO", vbInformation)
                txtBHN.Focus()
                Exit Sub
            ElseIf IsDate(dtpST.Text) = False And cmbBHN.Visible = True Then
                MsgBox("PLEASE SELECT BATCH PROPERLY AS START TIME IS NOT PROPER", vbInformation)
                cmbBHN.Focus()
                Exit Sub
            ElseIf IsDate(dtpET.Text) = False And cmbBHN.Visible = True Then
                MsgBox("PLEASE SELECT BATCH PROPERLY AS END TIME IS NOT PROPER", vbInformation)
                cmbBHN.Focus()
                Exit Sub
            End If
        End If

        ' Lot rules mirror the batch rules but run for every report type. A visible cmbLN needs a
        ' choice above index 0 and valid dtpST/dtpET texts. A hidden cmbLN needs txtLN text only
        ' when lblLN.Tag is "Y".
        If cmbLN.SelectedIndex <= 0 And cmbLN.Visible Then
            MsgBox("PLEASE SELECT LOT NO FROM LIST", vbInformation)
            cmbLN.Focus()
            Exit Sub
        ElseIf txtLN.Text = String.Empty And cmbLN.Visible = False And lblLN.Tag = "Y" Then
            MsgBox("PLEASE ENTER LOT NO", vbInformation)
            txtLN.Focus()
            Exit Sub
        ElseIf IsDate(dtpST.Text) = False And cmbLN.Visible = True Then
            MsgBox("PLEASE SELECT LOT NO PROPERLY AS START TIME IS NOT PROPER", vbInformation)
            cmbLN.Focus()
            Exit Sub
        ElseIf IsDate(dtpET.Text) = False And cmbLN.Visible = True Then
            MsgBox("PLEASE SELECT LOT NO PROPERLY AS END TIME IS NOT PROPER", vbInformation)
            cmbLN.Focus()
            Exit Sub
        End If
        ' The shift combo uses < 0, so index 0 is an acceptable shift. The check is enforced only
        ' when lblSH.Tag is "Y".
        If pnlSH.Visible Then
            If cmbSH.SelectedIndex < 0 And lblSH.Tag = "Y" Then
                MsgBox("PLEASE SELECTE SHIFT FROM LIST", vbInformation)
                cmbSH.Focus()
                Exit Sub
            End If
        End If
        ' ValidateAddon reports its own problems. A False result ends generation here, after the
        ' built-in checks have passed.
        If ValidateAddon() = False Then Exit Sub
        ' When pnlST is shown and the batch bounds are stored in the Tags of dtpST/dtpET, both
        ' dtpSD and dtpED must fall inside those bounds, endpoints included. Example: with Tags of
        ' 08:00 and 12:00, a dtpSD of 07:59 is rejected while 08:00 and 12:00 are accepted.
        If pnlST.Visible Then
            If dtpST.Tag IsNot Nothing Or dtpET.Tag IsNot Nothing Then
                If dtpST.Tag.ToString <> String.Empty Or dtpET.Tag.ToString <> String.Empty Then
                    If Convert.ToDateTime(TranslateDateTime(dtpSD.Text)) < Convert.ToDateTime(dtpST.Tag) Or Convert.ToDateTime(TranslateDateTime(dtpSD.Text)) > Convert.ToDateTime(dtpET.Tag) Then
                        MsgBox("BATCH START DATETIME SHOULD BE BETWEEN ACTUAL BATCH DURATION.", vbInformation)
                        dtpST.Focus()
                        Exit Sub
                    ElseIf Convert.ToDateTime(TranslateDateTime(dtpED.Text)) < Convert.ToDateTime(dtpST.Tag) Or Convert.ToDateTime(TranslateDateTime(dtpED.Text)) > Convert.ToDateTime(dtpET.Tag) Then
                        MsgBox("BATCH END DATETIME SHOULD BE BETWEEN ACTUAL BATCH DURATION.", vbInformation)
                        dtpET.Focus()
                        Exit Sub
                    End If
                End If
            End If
        End If

        ' The outer Try covers all six definition loads and the DYT tag preparation. Any exception
        ' here is shown and stops generation.
        Try
            ' Each load uses the selected report id. Every query writes a log entry with the
            ' database name and query encrypted. On failure the error text is logged, the shared
            ' OutEx is cleared so the next load's check starts clean, and generation stops.
            strQuery = "SELECT * FROM Reports where ReportId=" & cmbRN.SelectedItem.Value.ToString
            Reports_DT = GetSQLiteDataTable(strQuery, strConfigDBName, True, OutEx)
            If OutEx IsNot Nothing Then
                'Write Log
                WriteErrorLogFileXml("Report Data", "SQLite", "Reports_DT", clsCryptography.Encrypt(strConfigDBName), clsCryptography.Encrypt(strQuery), cmbRN.SelectedItem.Value.ToString, OutEx.Message)
                OutEx = Nothing
                Exit Sub
            Else
                WriteErrorLogFileXml("Report Data", "SQLite", "Reports_DT", clsCryptography.Encrypt(strConfigDBName), clsCryptography.Encrypt(strQuery), cmbRN.SelectedItem.Value.ToString, String.Empty)
            End If

            ' Loads the table definitions. The "DYT" test below reads TableType from these rows.
            strQuery = "SELECT * FROM Reports_Tables where ReportId=" & cmbRN.SelectedItem.Value.ToString
            Reports_Tables_DT = GetSQLiteDataTable(strQuery, strConfigDBName, True, OutEx)
            If OutEx IsNot Nothing Then
                'Write Log
                WriteErrorLogFileXml("Report Data", "SQLite", "Reports_Tables_DT", clsCryptography.Encrypt(strConfigDBName), clsCryptography.Encrypt(strQuery), cmbRN.SelectedItem.Value.ToString, OutEx.Message)
                OutEx = Nothing
                Exit Sub
            Else
                WriteErrorLogFileXml("Report Data", "SQLite", "Reports_Tables_DT", clsCryptography.Encrypt(strConfigDBName), clsCryptography.Encrypt(strQuery), cmbRN.SelectedItem.Value.ToString, String.Empty)
            End If

            ' Loads the cell definitions, using the same log-and-stop handling as the previous
            ' loads.
            strQuery = "SELECT * FROM Reports_Tables_Cells where ReportId=" & cmbRN.SelectedItem.Value.ToString
            Reports_Tables_Cells_DT = GetSQLiteDataTable(strQuery, strConfigDBName, True, OutEx)
            If OutEx IsNot Nothing Then
                'Write Log
                WriteErrorLogFileXml("Report Data", "SQLite", "Reports_Tables_Cells_DT", clsCryptography.Encrypt(strConfigDBName), clsCryptography.Encrypt(strQuery), cmbRN.SelectedItem.Value.ToString, OutEx.Message)
                OutEx = Nothing
                Exit Sub
            Else
                WriteErrorLogFileXml("Report Data", "SQLite", "Reports_Tables_Cells_DT", clsCryptography.Encrypt(strConfigDBName), clsCryptography.Encrypt(strQuery), cmbRN.SelectedItem.Value.ToString, String.Empty)
            End If

            ' Loads the control definitions. The tag query below also joins against this table to
            ' obtain each tag's CellId.
            strQuery = "SELECT * FROM Reports_Tables_Cells_Controls where ReportId=" & cmbRN.SelectedItem.Value.ToString
            Reports_Tables_Cells_Controls_DT = GetSQLiteDataTable(strQuery, strConfigDBName, True, OutEx)
            If OutEx IsNot Nothing Then
                'Write Log
                WriteErrorLogFileXml("Report Data", "SQLite", "Reports_Tables_Cells_Controls_DT", clsCryptography.Encrypt(strConfigDBName), clsCryptography.Encrypt(strQuery), cmbRN.SelectedItem.Value.ToString, OutEx.Message)
                OutEx = Nothing
                Exit Sub
            Else
                WriteErrorLogFileXml("Report Data", "SQLite", "Reports_Tables_Cells_Controls_DT", clsCryptography.Encrypt(strConfigDBName), clsCryptography.Encrypt(strQuery), cmbRN.SelectedItem.Value.ToString, String.Empty)
            End If

            ' The left outer joins keep every tag row for the report even when no
            ' Tag_Configuration or control row matches. In that case TagName, TagPath, TagId,
            ' SourceId or CellId are null in the result.
            strQuery = "SELECT RTCCT.*,TC.TagName,TC.TagPath,TC.TagId,RTCC.CellId,TC.SourceId FROM Reports_Tables_Cells_Controls_Tags RTCCT Left Outer Join 
          Tag_Configuration TC on TC.TagConfigId=RTCCT.TagConfigId Left Outer Join Reports_Tables_Cells_Controls RTCC ON RTCC.ControlId=RTCCT.ControlId
          where RTCCT.ReportId=" & cmbRN.SelectedItem.Value.ToString
            Reports_Tables_Cells_Controls_Tags_DT = GetSQLiteDataTable(strQuery, strConfigDBName, True, OutEx)
            If OutEx IsNot Nothing Then
                'Write Log
                WriteErrorLogFileXml("Report Data", "SQLite", "Reports_Tables_Cells_Controls_Tags_DT", clsCryptography.Encrypt(strConfigDBName), clsCryptography.Encrypt(strQuery), cmbRN.SelectedItem.Value.ToString, OutEx.Message)
                OutEx = Nothing
                Exit Sub
            Else
                WriteErrorLogFileXml("Report Data", "SQLite", "Reports_Tables_Cells_Controls_Tags_DT", clsCryptography.Encrypt(strConfigDBName), clsCryptography.Encrypt(strQuery), cmbRN.SelectedItem.Value.ToString, String.Empty)
            End If

            ' Unlike the five loads before it, a failed graph load is only logged and OutEx
            ' cleared. Generation carries on.
            strQuery = "SELECT * FROM Reports_Tables_Cells_Controls_Tags_Graph where ReportId=" & cmbRN.SelectedItem.Value.ToString
            Reports_Tables_Cells_Controls_Graph_DT = GetSQLiteDataTable(strQuery, strConfigDBName, True, OutEx)
            If OutEx IsNot Nothing Then
                'Write Log
                WriteErrorLogFileXml("Report Data", "SQLite", "Reports_Tables_Cells_Controls_Graph_DT", clsCryptography.Encrypt(strConfigDBName), clsCryptography.Encrypt(strQuery), cmbRN.SelectedItem.Value.ToString, OutEx.Message)
                OutEx = Nothing
            Else
                WriteErrorLogFileXml("Report Data", "SQLite", "Reports_Tables_Cells_Controls_Graph_DT", clsCryptography.Encrypt(strConfigDBName), clsCryptography.Encrypt(strQuery), cmbRN.SelectedItem.Value.ToString, String.Empty)
            End If

            Try
                ' Tag enrichment runs only when at least one table definition has TableType "DYT".
                ' Otherwise Reports_Tag_DataTable is left as it was.
                If Reports_Tables_DT.Select("TableType='DYT'").Count > 0 Then
                    Create_DataTable_Design_Virtual()
                    ' Keeps tag rows with a TagConfigId above 0. CopyToDataTable throws when no
                    ' row matches, and the Catch below turns that into a message and stops.
                    Reports_Tag_DataTable = Reports_Tables_Cells_Controls_Tags_DT.Select("TagConfigId > 0").CopyToDataTable
                    Try
                        Dim lngTableId As Long
                        ' Adds sixteen string columns that describe each tag's source and
                        ' placement. TableType, DataTable and StringDataTable are added here but
                        ' are not filled in by this handler.
                        Reports_Tag_DataTable.Columns.Add("SourceType", GetType(String))
                        Reports_Tag_DataTable.Columns.Add("SourceAlias", GetType(String))
                        Reports_Tag_DataTable.Columns.Add("CustomQuery", GetType(String))
                        Reports_Tag_DataTable.Columns.Add("TableType", GetType(String))
                        Reports_Tag_DataTable.Columns.Add("LogInterval", GetType(String))
                        Reports_Tag_DataTable.Columns.Add("PollSimilarDB", GetType(String))
                        Reports_Tag_DataTable.Columns.Add("DateTimeCol", GetType(String))
                        Reports_Tag_DataTable.Columns.Add("TimeOffSet", GetType(String))
                        Reports_Tag_DataTable.Columns.Add("DataTable", GetType(String))
                        Reports_Tag_DataTable.Columns.Add("StringDataTable", GetType(String))
                        Reports_Tag_DataTable.Columns.Add("SourceServer", GetType(String))
                        Reports_Tag_DataTable.Columns.Add("SplitDataLimit", GetType(String))
                        Reports_Tag_DataTable.Columns.Add("BadQuality", GetType(String))
                        Reports_Tag_DataTable.Columns.Add("StartSourceId", GetType(String))
                        Reports_Tag_DataTable.Columns.Add("ReportSection", GetType(String))
                        Reports_Tag_DataTable.Columns.Add("TableId", GetType(String))

                        ' Takes TableId from the first "DYT" table only. Every enriched tag row
                        ' receives this one id.
                        lngTableId = Reports_Tables_DT.Select("TableType='DYT'").FirstOrDefault()("TableId")

                        If MyTempDataTable3 IsNot Nothing Then MyTempDataTable3 = Nothing
                        ' ToTable with distinct=True gives one row per SourceId value, so each
                        ' source's configuration is queried once rather than once per tag.
                        ' Example: tags with SourceIds 3, 3 and 5 give two queries.
                        MyTempDataTable3 = Reports_Tag_DataTable.DefaultView.ToTable(True, "SourceId")
                        ' An empty distinct list shows "SOURCE NOT FOUND." and stops before
                        ' anything is written to ReportFormDataTable.
                        If MyTempDataTable3 IsNot Nothing AndAlso MyTempDataTable3.Rows.Count > 0 Then
                            For Each MyRow As Object In MyTempDataTable3.Rows
                                If MyTempDataTable2 IsNot Nothing Then MyTempDataTable2 = Nothing
                                ' Errors from this lookup are not captured, because Nothing is
                                ' passed for the exception. A source with no Source_Config row
                                ' leaves the added columns of its tags unset.
                                strQuery = "SELECT * FROM Source_Config WHERE SourceId=" & MyRow("SourceId")
                                MyTempDataTable2 = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
                                If MyTempDataTable2 IsNot Nothing Then
                                    If MyTempDataTable2.Rows.Count > 0 Then
                                        ' Copies the first Source_Config row onto every tag row
                                        ' sharing that SourceId. StartSourceId takes the config's
                                        ' SourceId, ReportSection is fixed to "DYT", and TableId
                                        ' takes the value read above. The comparison uses VB "="
                                        ' on the two SourceId objects.
                                        Reports_Tag_DataTable.AsEnumerable().Where(Function(r) r("SourceId") = MyRow("SourceId")).ToList().ForEach(Sub(r)
                                                                                                                                                       r("SourceType") = MyTempDataTable2.Rows(0)("SourceType")
                                                                                                                                                       r("SourceAlias") = MyTempDataTable2.Rows(0)("SourceAlias")
                                                                                                                                                       r("CustomQuery") = MyTempDataTable2.Rows(0)("CustomQuery")
                                                                                                                                                       r("LogInterval") = MyTempDataTable2.Rows(0)("LogInterval")
                                                                                                                                                       r("PollSimilarDB") = MyTempDataTable2.Rows(0)("PollSimilarDB")
                                                                                                                                                       r("DateTimeCol") = MyTempDataTable2.Rows(0)("DateTimeCol")
                                                                                                                                                       r("TimeOffSet") = MyTempDataTable2.Rows(0)("TimeOffSet")
                                                                                                                                                       r("SourceServer") = MyTempDataTable2.Rows(0)("SourceServer")
                                                                                                                                                       r("SplitDataLimit") = MyTempDataTable2.Rows(0)("SplitDataLimit")
                                                                                                                                                       r("BadQuality") = MyTempDataTable2.Rows(0)("BadQuality")
                                                                                                                                                       r("StartSourceId") = MyTempDataTable2.Rows(0)("SourceId")
                                                                                                                                                       r("ReportSection") = "DYT"
                                                                                                                                                       r("TableId") = lngTableId
                                                                                                                                                   End Sub)
                                    End If
                                End If
                            Next
                        Else
                            MsgBox("SOURCE NOT FOUND.", vbInformation)
                            Exit Sub
                        End If


                    Catch ex As Exception
                        ' Failures while adding columns or copying source settings are shown as
                        ' critical and end generation.
                        MsgBox(ex.Message, vbCritical)
                        Exit Sub
                    End Try
                End If
            Catch ex As Exception
                ' Failures in the "DYT" test or in CopyToDataTable land here and end generation.
                MsgBox(ex.Message, vbCritical)
                Exit Sub
            End Try
        Catch ex As Exception
            ' Exceptions from the definition loads, such as a missing SelectedItem, are shown and
            ' stop generation.
            MsgBox(ex.Message, vbCritical)
            Exit Sub
        End Try
        ' This demo limit applies only when the report's ReportOutput is "XLS" and
        ' strApplicationLicense is "NL". Any exception in it is logged and ignored, so generation
        ' continues.
        Try
            If Reports_DT IsNot Nothing Then
                If Reports_DT.Rows.Count > 0 Then
                    If Reports_DT.Rows(0)("ReportOutput").ToString.Trim.ToUpper = "XLS" Then
                        If strApplicationLicense = "NL" Then
                            ' For "BH" and "SH" reports with pnlST shown, the age in days is
                            ' counted from dtpST. For other reports it is counted from dtpFD.
                            If Reports_DT.Rows(0)("ReportType").ToString.Trim = "BH" AndAlso pnlST.Visible Then
                                lngDiffCount = DateDiff(DateInterval.Day, Convert.ToDateTime(dtpST.Text), Convert.ToDateTime(
                            DateTime.Now))
                            ElseIf Reports_DT.Rows(0)("ReportType").ToString.Trim = "SH" AndAlso pnlST.Visible Then
                                lngDiffCount = DateDiff(
                            DateInterval.Day, Convert.ToDateTime(dtpST.Text), Convert.ToDateTime(DateTime.Now))
                            Else
                                ' When dtpFD is more than seven days back, the form's range is
                                ' reset to the last six days ending now. lngDiffCount keeps its
                                ' earlier value, so the check below still stops this run. Example:
                                ' a dtpFD ten days back gives 10, moves dtpFD to six days ago and
                                ' shows the demo refusal.
                                lngDiffCount = DateDiff(
                    DateInterval.Day, dtpFD.Value, Convert.ToDateTime(DateTime.Now))
                                If lngDiffCount > 7 Then
                                    dtpFD.Value = Convert.ToDateTime(DateAdd(DateInterval.Day, -6, Convert.ToDateTime(DateTime.Now)))
                                    dtpTD.Value = Convert.ToDateTime(DateTime.Now)
                                End If
                            End If

                            ' Above seven days, the run is refused. Within the limit, a reminder
                            ' is shown and generation continues.
                            If lngDiffCount > 7 Then
                                MsgBox(
                            "APPLICATION RUNNING IN DEMO MODE." & vbNewLine & "CAN NOT ALLOW TO SEE REPORT BEFORE 7 DAYS.", MsgBoxStyle.Information)
                                Exit Sub
                            Else
                                MsgBox("APPLICATION RUNNING IN DEMO MODE." & vbNewLine & "CONTACT VENDOR TO ACTIVATE LICENSE AND AVOID THIS MESSAGE.", MsgBoxStyle.Information)
                            End If

                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ' A license-check failure is only written to the XML log, with the current time. The
            ' report still goes ahead.
            WriteErrorLogFileXml("Report Processing", String.Empty, "Excel Report License Validation", String.Empty, String.Empty, TranslateDateTime(Now()), ex.Message.ToString)
        End Try
        'insert into report_form_datatable
        CreateReportFormDataTable()
        ' CreateReportFormDataTable prepares the table and a single row is added. Every field from
        ' here on is written to row 0, so that row must exist before these assignments.
        ReportFormDataTable.Rows.Add()
        ReportFormDataTable.Rows(0)("FromDateTime") = TranslateDateTime(dtpFD.Value)
        ReportFormDataTable.Rows(0)("ToDateTime") = TranslateDateTime(dtpTD.Value)
        ReportFormDataTable.Rows(0)("ReportId") = cmbRN.SelectedItem.Value
        ReportFormDataTable.Rows(0)("ReportType") = strReportType
        ReportFormDataTable.Rows(0)("ReportTypeTitle") = lblReportTypeTitle.Text
        ReportFormDataTable.Rows(0)("ReportName") = cmbRN.Text
        ' ReportCode comes from the Tag of the selected cmbRN item, or is empty when that Tag is
        ' Nothing.
        ReportFormDataTable.Rows(0)("ReportCode") = IIf(cmbRN.Items.Item(cmbRN.SelectedIndex).Tag Is Nothing, String.Empty, cmbRN.Items.Item(cmbRN.SelectedIndex).Tag)
        ' strQuery is reused here as a scratch string. GraphFilterOption ends up as "", "D", "G"
        ' or "DG", depending on which visible boxes are ticked.
        strQuery = String.Empty
        If chkDataLog.Visible And chkDataLog.Checked Then strQuery = "D"
        If chkGraph.Visible And chkGraph.Checked Then strQuery = strQuery & "G"
        ReportFormDataTable.Rows(0)("GraphFilterOption") = strQuery
        ' SetDateTime is called only when dtpTD is hidden. FromDateTime and ToDateTime were
        ' already written from dtpFD/dtpTD just above.
        If dtpTD.Visible = False Then
            Call SetDateTime()
        End If
        ' When the unit panel is hidden or index 0 or less is chosen, UnitId and Unit_Name are
        ' empty. A non-empty item Tag is split on "^" into code and description. For example,
        ' "U01^Main" gives Unit_Code "U01" and Unit_Desc "Main".
        If pnlU.Visible Then
            If cmbU.SelectedIndex <= 0 Then
                ReportFormDataTable.Rows(0)("UnitId") = String.Empty
                ReportFormDataTable.Rows(0)("Unit_Name") = String.Empty
            Else
                ReportFormDataTable.Rows(0)("UnitId") = cmbU.SelectedItem.Value
                ReportFormDataTable.Rows(0)("Unit_Name") = cmbU.Text
            End If
            ' OrElse stops the Tag from being read when nothing is selected, which would otherwise
            ' index Items with -1. A Tag without "^" leaves only one element, and reading
            ' strStringArray(1) then raises IndexOutOfRangeException.
            strString = If(cmbU.SelectedIndex < 0 OrElse cmbU.Items.Item(cmbU.SelectedIndex).Tag Is Nothing, String.Empty, cmbU.Items.Item(cmbU.SelectedIndex).Tag)
            If strString <> String.Empty Then
                strStringArray = strString.Split("^")
                ReportFormDataTable.Rows(0)("Unit_Code") = strStringArray(0)
                ReportFormDataTable.Rows(0)("Unit_Desc") = strStringArray(1)
            Else
                ReportFormDataTable.Rows(0)("Unit_Code") = String.Empty
                ReportFormDataTable.Rows(0)("Unit_Desc") = String.Empty
            End If
        Else
            ReportFormDataTable.Rows(0)("UnitId") = String.Empty
            ReportFormDataTable.Rows(0)("Unit_Name") = String.Empty
            ReportFormDataTable.Rows(0)("Unit_Code") = String.Empty
            ReportFormDataTable.Rows(0)("Unit_Desc") = String.Empty
        End If
        ' Sub-unit fields follow the same rules as the unit fields, including the "^" split of the
        ' item Tag into code and description.
        If pnlSU.Visible Then
            If cmbSU.SelectedIndex <= 0 Then
                ReportFormDataTable.Rows(0)("Sub_UnitId") = String.Empty
                ReportFormDataTable.Rows(0)("Sub_Unit_Name") = String.Empty
            Else
                ReportFormDataTable.Rows(0)("Sub_UnitId") = cmbSU.SelectedItem.Value
                ReportFormDataTable.Rows(0)("Sub_Unit_Name") = cmbSU.Text
            End If
            ' The Tag is read even for index 0, so a code and description can be stored while
            ' Sub_UnitId stays empty.
            If cmbSU.SelectedIndex < 0 OrElse cmbSU.Items.Item(cmbSU.SelectedIndex).Tag Is Nothing Then
                strString = String.Empty
            Else
                strString = cmbSU.Items.Item(cmbSU.SelectedIndex).Tag
            End If
            If strString <> String.Empty Then
                strStringArray = strString.Split("^")
                ReportFormDataTable.Rows(0)("Sub_Unit_Code") = strStringArray(0)
                ReportFormDataTable.Rows(0)("Sub_Unit_Desc") = strStringArray(1)
            Else
                ReportFormDataTable.Rows(0)("Sub_Unit_Code") = String.Empty
                ReportFormDataTable.Rows(0)("Sub_Unit_Desc") = String.Empty
            End If
        Else
            ReportFormDataTable.Rows(0)("Sub_UnitId") = String.Empty
            ReportFormDataTable.Rows(0)("Sub_Unit_Name") = String.Empty
            ReportFormDataTable.Rows(0)("Sub_Unit_Code") = String.Empty
            ReportFormDataTable.Rows(0)("Sub_Unit_Desc") = String.Empty
        End If
        ' ProductCode is the whole item Tag, with no "^" split, unlike the unit fields.
        If pnlPR.Visible Then
            If cmbPR.SelectedIndex <= 0 Then
                ReportFormDataTable.Rows(0)("ProductId") = String.Empty
                ReportFormDataTable.Rows(0)("ProductName") = String.Empty
            Else
                ReportFormDataTable.Rows(0)("ProductId") = cmbPR.SelectedItem.Value
                ReportFormDataTable.Rows(0)("ProductName") = cmbPR.Text
            End If
            ReportFormDataTable.Rows(0)("ProductCode") = If(cmbPR.SelectedIndex < 0 OrElse cmbPR.Items.Item(cmbPR.SelectedIndex).Tag Is Nothing, String.Empty, cmbPR.Items.Item(cmbPR.SelectedIndex).Tag)
        Else
            ReportFormDataTable.Rows(0)("ProductId") = String.Empty
            ReportFormDataTable.Rows(0)("ProductName") = String.Empty
            ReportFormDataTable.Rows(0)("ProductCode") = String.Empty
        End If
        ' TagConfigIds is copied straight from txtTAGS text and the display name from cmbTAGS.
        ' Both are empty when the panel is hidden.
        If pnlTAGS.Visible Then
            ReportFormDataTable.Rows(0)("TagConfigIds") = txtTAGS.Text
            ReportFormDataTable.Rows(0)("Tag_Name") = CType(cmbTAGS, ComboBox).Text
        Else
            ReportFormDataTable.Rows(0)("TagConfigIds") = String.Empty
            ReportFormDataTable.Rows(0)("Tag_Name") = String.Empty
        End If


        ' A typed batch number gives an empty BatchId. The combo path stores both its text and its
        ' SelectedItem.Value.
        If pnlBHN.Visible Then
            If cmbBHN.Visible = False Then
                ReportFormDataTable.Rows(0)("BatchNo") = txtBHN.Text
                ReportFormDataTable.Rows(0)("BatchId") = String.Empty
            Else
                ReportFormDataTable.Rows(0)("BatchNo") = cmbBHN.Text
                ReportFormDataTable.Rows(0)("BatchId") = cmbBHN.SelectedItem.Value
            End If
        Else
            ReportFormDataTable.Rows(0)("BatchNo") = String.Empty
            ReportFormDataTable.Rows(0)("BatchId") = String.Empty
        End If
        ' Batch times come from dtpST/dtpET when pnlST is shown. Otherwise they take the report
        ' range when a batch control is visible, and are empty when neither applies. The
        ' E-signature step below may replace them.
        If pnlST.Visible Then
            ReportFormDataTable.Rows(0)("BatchStartTime") = TranslateDateTime(dtpST.Text)
            ReportFormDataTable.Rows(0)("BatchEndTime") = TranslateDateTime(dtpET.Text)
        Else
            If txtBHN.Visible Or cmbBHN.Visible Then
                ReportFormDataTable.Rows(0)("BatchStartTime") = TranslateDateTime(dtpFD.Value)
                ReportFormDataTable.Rows(0)("BatchEndTime") = TranslateDateTime(dtpTD.Value)
            Else
                ReportFormDataTable.Rows(0)("BatchStartTime") = String.Empty
                ReportFormDataTable.Rows(0)("BatchEndTime") = String.Empty
            End If
        End If
        ' BatchEvents is the raw txtTBLT text, and BatchEvents_Text is the combo's display text.
        If pnlTBLT.Visible Then
            ReportFormDataTable.Rows(0)("BatchEvents") = txtTBLT.Text
            ReportFormDataTable.Rows(0)("BatchEvents_Text") = CType(cmbTBLT, ComboBox).Text
        Else
            ReportFormDataTable.Rows(0)("BatchEvents") = String.Empty
            ReportFormDataTable.Rows(0)("BatchEvents_Text") = String.Empty
        End If
        ' BatchSize is stored as entered, with no numeric check here.
        If pnlBS.Visible Then
            ReportFormDataTable.Rows(0)("BatchSize") = txtBS.Text
        Else
            ReportFormDataTable.Rows(0)("BatchSize") = String.Empty
        End If
        ' Each add-on field stores trimmed text when its text box is shown, and the untrimmed
        ' combo text otherwise. A hidden panel gives an empty value. AddOn2 to AddOn5 follow the
        ' same pattern.
        If pnlAF1.Visible Then
            If txtAF1.Visible Then
                ReportFormDataTable.Rows(0)("AddOn1") = txtAF1.Text.Trim
            Else
                ReportFormDataTable.Rows(0)("AddOn1") = cmbAF1.Text
            End If
        Else
            ReportFormDataTable.Rows(0)("AddOn1") = String.Empty
        End If
        ' ShiftId is empty when no shift item is selected, while ShiftName and the shift times are
        ' still taken from the controls.
        If pnlSH.Visible Then
            If cmbSH.SelectedItem Is Nothing Then
                ReportFormDataTable.Rows(0)("ShiftId") = String.Empty
            Else
                ReportFormDataTable.Rows(0)("ShiftId") = cmbSH.SelectedItem.Value
            End If
            ReportFormDataTable.Rows(0)("ShiftName") = cmbSH.Text
            ' Shift times reuse dtpST/dtpET, the same controls that feed the batch times.
            ReportFormDataTable.Rows(0)("ShiftStartTime") = TranslateDateTime(dtpST.Text)
            ReportFormDataTable.Rows(0)("ShiftEndTime") = TranslateDateTime(dtpET.Text)
        Else
            ReportFormDataTable.Rows(0)("ShiftId") = String.Empty
            ReportFormDataTable.Rows(0)("ShiftName") = String.Empty
            ReportFormDataTable.Rows(0)("ShiftStartTime") = String.Empty
            ReportFormDataTable.Rows(0)("ShiftEndTime") = String.Empty
        End If
        If pnlAF2.Visible Then
            If txtAF2.Visible Then
                ReportFormDataTable.Rows(0)("AddOn2") = txtAF2.Text.Trim
            Else
                ReportFormDataTable.Rows(0)("AddOn2") = cmbAF2.Text
            End If
        Else
            ReportFormDataTable.Rows(0)("AddOn2") = String.Empty
        End If
        If pnlAF3.Visible Then
            If txtAF3.Visible Then
                ReportFormDataTable.Rows(0)("AddOn3") = txtAF3.Text.Trim
            Else
                ReportFormDataTable.Rows(0)("AddOn3") = cmbAF3.Text
            End If
        Else
            ReportFormDataTable.Rows(0)("AddOn3") = String.Empty
        End If
        If pnlAF4.Visible Then
            If txtAF4.Visible Then
                ReportFormDataTable.Rows(0)("AddOn4") = txtAF4.Text.Trim
            Else
                ReportFormDataTable.Rows(0)("AddOn4") = cmbAF4.Text
            End If
        Else
            ReportFormDataTable.Rows(0)("AddOn4") = String.Empty
        End If
        If pnlAF5.Visible Then
            If txtAF5.Visible Then
                ReportFormDataTable.Rows(0)("AddOn5") = txtAF5.Text.Trim
            Else
                ReportFormDataTable.Rows(0)("AddOn5") = cmbAF5.Text
            End If
        Else
            ReportFormDataTable.Rows(0)("AddOn5") = String.Empty
        End If
        ' AddOn6 and AddOn7 are always stored empty by this handler.
        ReportFormDataTable.Rows(0)("AddOn6") = String.Empty
        ReportFormDataTable.Rows(0)("AddOn7") = String.Empty

        ' LogInterval joins the combo text with the lblMinSec label text. For example, "5"
        ' followed by the label's current text.
        ReportFormDataTable.Rows(0)("LogInterval") = cmbLI.Text & lblMinSec.Text
        ReportFormDataTable.Rows(0)("CurrentUser") = strLoginName
        ReportFormDataTable.Rows(0)("ESignatureLevel") = intESignatureUserLevel
        ReportFormDataTable.Rows(0)("ESignatureLogId") = lngESignatureLogId

        If pnlLN.Visible Then
            If cmbLN.Visible = False Then
                ReportFormDataTable.Rows(0)("LotNo") = txtLN.Text
                ReportFormDataTable.Rows(0)("LotId") = String.Empty
            Else
                ReportFormDataTable.Rows(0)("LotNo") = cmbLN.Text
                ReportFormDataTable.Rows(0)("LotId") = cmbLN.SelectedItem.Value
            End If
        Else
            ReportFormDataTable.Rows(0)("LotNo") = String.Empty
            ReportFormDataTable.Rows(0)("LotId") = String.Empty
        End If
        ' PrintDateTime is the moment the row is built, passed as a string through
        ' TranslateDateTime.
        ReportFormDataTable.Rows(0)("PrintDateTime") = TranslateDateTime(Now().ToString)


        ' AcceptChanges marks the row as unchanged. Fields set after this, such as LogIntervalType
        ' and the E-signature batch times, change it again.
        ReportFormDataTable.AcceptChanges()

        ' intLogInterval is held in seconds. With the minutes option, "5" becomes 300. With
        ' seconds, "5" stays 5. A hidden pnlLI gives 60. The initial 1 is always overwritten.
        ' Non-numeric cmbLI text cannot be multiplied and throws.
        intLogInterval = 1

        If pnlLI.Visible Then
            intLogInterval = IIf(optMins.Checked, cmbLI.Text * 60, cmbLI.Text)
            If optMins.Checked Then
                ReportFormDataTable.Rows(0)("LogIntervalType") = "M"
            Else
                ReportFormDataTable.Rows(0)("LogIntervalType") = "S"
            End If

        Else
            intLogInterval = 60
        End If

        ' Writes every column of the row to the XML log, one entry per column, with DBNull written
        ' as empty.
        If ReportFormDataTable IsNot Nothing Then
            If ReportFormDataTable.Rows.Count > 0 Then
                For Each ColName In ReportFormDataTable.Columns
                    WriteErrorLogFileXml("Report Data", "ReportFormDataTable", ColName.ToString, String.Empty, String.Empty, IIf(IsDBNull(ReportFormDataTable.Rows(0)(ColName.ToString)), String.Empty, ReportFormDataTable.Rows(0)(ColName.ToString)), String.Empty)
                Next
            End If
        End If
        ' The signature-log lookup runs only when the decrypted ESignature setting and the
        ' ValidateESiganture flag are both "Y".
        If clsCryptography.Decrypt(ApplicationSetup_DT.Rows(0)("ESignature")).ToString = "Y" Then
            If ApplicationSetup_DT.Rows(0)("ValidateESiganture") & "" = "Y" Then
                Try
                    Reports_ESignature_Log = Nothing
                    strQuery = "SELECT * FROM E_Signature_Log "
                    ' For "BH" reports the filter is the batch number, and the lot number when
                    ' pnlLN is shown, with single quotes doubled. Other report types must match
                    ' the stored From and To texts exactly.
                    If strReportType = "BH" Then
                        If Not cmbBHN.Visible Then
                            strQuery = strQuery & " WHERE BatchNo='" & txtBHN.Text.Replace("'", "''") & "'"
                        Else
                            strQuery = strQuery & " WHERE BatchNo='" & cmbBHN.Text.Replace("'", "''") & "'"

                        End If
                        If pnlLN.Visible Then
                            If Not cmbLN.Visible Then
                                strQuery = strQuery & " AND LotNo='" & txtLN.Text.Replace("'", "''") & "'"
                            Else
                                strQuery = strQuery & " AND LotNo='" & cmbLN.Text.Replace("'", "''") & "'"
                            End If
                        End If
                    Else
                        strQuery = strQuery & " WHERE FromDateTime='" & TranslateDateTime(ReportFormDataTable.Rows(0)("FromDateTime")) & "' AND ToDateTime='" & TranslateDateTime(
            ReportFormDataTable.Rows(0)("ToDateTime")) & "'"
                    End If
                    ' Sub_UnitId takes precedence. UnitId filters only when no sub-unit was
                    ' stored, so at most one of the two conditions is added.
                    If ReportFormDataTable.Rows(0)("Sub_UnitId") & "" <> String.Empty Then
                        strQuery = strQuery & " AND Sub_UnitId=" & ReportFormDataTable.Rows(0)(
                "Sub_UnitId")
                    ElseIf ReportFormDataTable.Rows(0)("Sub_UnitId") & "" = String.Empty And ReportFormDataTable.Rows(0)(
                "UnitId") & "" <> String.Empty Then
                        strQuery = strQuery & " AND UnitId=" & ReportFormDataTable.Rows(0)("UnitId")
                    End If
                    If ReportFormDataTable.Rows(0)("ProductId") & "" <> String.Empty Then
                        strQuery = strQuery & " AND ProductId=" & ReportFormDataTable.Rows(0)(
                "ProductId")
                    End If
                    If ReportFormDataTable.Rows(0)("ShiftId") & "" <> String.Empty Then
                        strQuery = strQuery & " AND ShiftId=" & ReportFormDataTable.Rows(0)("ShiftId")
                    End If
                    ' ReportId is compared as a quoted literal, unlike the unit, product and shift
                    ' ids, which are appended unquoted.
                    strQuery = strQuery & " AND ReportId='" & ReportFormDataTable.Rows(0)(
            "ReportId") & "'"
                    ' GetLogSQLConnectionString is called first so that strSQlConnectionString is
                    ' set before the SQL Server query runs.
                    GetLogSQLConnectionString()
                    Reports_ESignature_Log = GetSQLDataTable(strQuery, strSQlConnectionString, True, OutEx)
                    ' A query failure is logged with the encrypted connection string and query,
                    ' and OutEx is cleared. Generation is not stopped.
                    If OutEx IsNot Nothing Then
                        'Write Log
                        WriteErrorLogFileXml(
                    "Report Data", "SQL", "Reports_ESignature_Log", clsCryptography.Encrypt(strSQlConnectionString),
                    clsCryptography.Encrypt(
                        strQuery), ReportFormDataTable.Rows(0)("ReportId"), OutEx.Message)
                        OutEx = Nothing
                    Else
                        WriteErrorLogFileXml(
                    "Report Data", "SQL", "Reports_ESignature_Log", clsCryptography.Encrypt(strSQlConnectionString),
                    clsCryptography.Encrypt(strQuery), ReportFormDataTable.Rows(0)("ReportId"), String.Empty)
                    End If
                    ' When a signature entry matches and pnlST is hidden, the batch times are
                    ' taken from the first matching entry's From and To values, replacing those
                    ' set earlier.
                    If Reports_ESignature_Log IsNot Nothing Then
                        If Reports_ESignature_Log.Rows.Count > 0 Then
                            If Not pnlST.Visible Then
                                ReportFormDataTable.Rows(0)("BatchStartTime") = TranslateDateTime(
                        Reports_ESignature_Log.Rows(0)("FromDateTime"))
                                ReportFormDataTable.Rows(0)("BatchEndTime") = TranslateDateTime(
                        Reports_ESignature_Log.Rows(0)("ToDateTime"))
                            End If
                            ReportFormDataTable.AcceptChanges()
                        End If
                    End If
                Catch ex As Exception
                    ' Errors in the signature lookup are shown, but the viewer below still opens
                    ' with whatever the row holds.
                    MsgBox(ex.Message, vbCritical)
                End Try
            End If
        End If

        ' A new Report_Viewer is created on every click, only after all the shared tables and
        ' ReportFormDataTable have been filled. Show is non-modal, so the handler returns at once.
        ' Clearing TopMost and sending the form back lets the viewer appear in front.
        objReportViewer = New Report_Viewer
        Me.TopMost = False
        Me.SendToBack()
        objReportViewer.BringToFront()
        objReportViewer.Show()

    End Sub

End Class
