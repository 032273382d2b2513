' Fills the report form's selection controls from the configuration SQLite database and reacts to
' what the user picks in them. PopulateReportType sizes the rows of tblReportType. The unit,
' sub-unit, shift and product lists are loaded through GetSQLiteDataTable. The methods share the
' form fields strQuery, MyDataTable and strUnitid, so PopulateUnit has to run before
' PopulateSubUnit, which reuses the unit filter it builds. Choices flow downward: picking a
' sub-unit loads products, or report names when the product panel is hidden or no product matches.
' The unit, sub-unit, shift and product lists each start with a "SELECT ..." placeholder whose
' Value is 0, so handlers read SelectedIndex 0 as no choice.
Imports AldeBex_Functions.modFunctions
Imports ZalnoLix
Imports ZalnoLix.modDeclaration
Imports ZalnoLix.modGeneralFunctions
Imports ZalnoLix.modSQLite
Imports ExcelDataReader
Imports System.Data


Imports BradaRo.modBetterTreeViewFunctions
Imports BradaRo
Imports System.Security.Cryptography



Partial Public Class Report_Builder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each click flips dtpTD between its drop-down calendar and spin-button (up-down) editing.
    ''' </summary>
    Private Sub lblTD_Click(sender As Object, e As EventArgs) Handles lblTD.Click
        If dtpTD.ShowUpDown = False Then
            dtpTD.ShowUpDown = True
        Else
            dtpTD.ShowUpDown = False
        End If
    End Sub

    ''' <summary>
    ''' Joins the Value of every checked item into txtTBLT, so checked values A and B give "A, B".
    ''' With nothing checked, the text box becomes empty.
    ''' </summary>
    Private Sub cmbBatchEvents_DropDownClosed(sender As Object, e As EventArgs) Handles cmbTBLT.DropDownClosed
        Dim strTempTBDesc As String = String.Empty
        For Each ci As CCBoxItem In cmbTBLT.CheckedItems
            ' The separator is added only once text exists, so the result never starts with a
            ' comma.
            If strTempTBDesc <> String.Empty Then strTempTBDesc += ", "
            strTempTBDesc += ci.Value
        Next
        txtTBLT.Text = strTempTBDesc
    End Sub

    ''' <summary>
    ''' Same joining as the batch list above, after which focus moves to btnReport.
    ''' </summary>
    Private Sub cmbTAGS_DropDownClosed(sender As Object, e As EventArgs) Handles cmbTAGS.DropDownClosed
        Dim strTagNames As String = String.Empty
        For Each ci As CCBoxItem In cmbTAGS.CheckedItems
            If strTagNames <> String.Empty Then strTagNames += ", "
            strTagNames += ci.Value
        Next
        txtTAGS.Text = strTagNames
        btnReport.Focus()
    End Sub

    ''' <summary>
    ''' One handler serves both radio buttons and rebuilds the cmbLI choices. When
    ''' blnCustomLogInterval is True, the list is left exactly as it is.
    ''' </summary>
    Private Sub optMins_CheckedChanged(sender As Object, e As EventArgs) Handles optMins.CheckedChanged, optSec.CheckedChanged
        If blnCustomLogInterval = False Then
            cmbLI.Items.Clear()
            ' The branch goes by which button raised the event, read late-bound from the Object
            ' sender, not by that button's Checked state.
            If sender.name = "optMins" Then
                cmbLI.Items.Add("1")
                cmbLI.Items.Add("2")
                cmbLI.Items.Add("3")
                cmbLI.Items.Add("4")
                cmbLI.Items.Add("5")
                cmbLI.Items.Add("10")
                cmbLI.Items.Add("15")
                cmbLI.Items.Add("20")
                cmbLI.Items.Add("25")
                cmbLI.Items.Add("30")
                cmbLI.Items.Add("45")
                cmbLI.Items.Add("60")
                cmbLI.Items.Add("75")
                cmbLI.Items.Add("90")
                cmbLI.Items.Add("120")
                cmbLI.Items.Add("180")
                lblMinSec.Text = " (Mins)"
                ' Index 0 makes 1 the default interval after every rebuild.
                cmbLI.SelectedIndex = 0
            Else
                cmbLI.Items.Add("1")
                cmbLI.Items.Add("2")
                cmbLI.Items.Add("3")
                cmbLI.Items.Add("4")
                cmbLI.Items.Add("5")
                cmbLI.Items.Add("6")
                cmbLI.Items.Add("7")
                cmbLI.Items.Add("8")
                cmbLI.Items.Add("9")
                cmbLI.Items.Add("10")
                cmbLI.Items.Add("15")
                cmbLI.Items.Add("20")
                cmbLI.Items.Add("25")
                cmbLI.Items.Add("30")
                cmbLI.Items.Add("45")
                cmbLI.Items.Add("60")
                lblMinSec.Text = " (Secs)"
                cmbLI.SelectedIndex = 0
            End If
        End If
    End Sub


    ''' <summary>
    ''' Gives the report-type buttons percentage row heights in tblReportType. Rows 0 to 5 belong to
    ''' report type codes, rows 6 to 8 to e-signature levels and row 9 to the print/audit log. Row
    ''' 10 takes whatever percentage is left.
    ''' </summary>
    Private Sub PopulateReportType()
        Dim iTotalHt As Integer
        Dim intRowHeight As Double
        Try
            ' Every row starts collapsed, so a report type missing from the query stays hidden.
            For i = 0 To 9
                tblReportType.RowStyles(i).SizeType = SizeType.Percent
                tblReportType.RowStyles(i).Height = 0
            Next
            strQuery = "Select DISTINCT  ReportType From Reports Where ReportStatus=0 Order By ReportType"
            MyDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True)
            If MyDataTable Is Nothing Then
                MsgBox("NO REPORT HAVE BEEN CONGIGURE YET!!!!!" + vbCrLf + "PLEASE CONFIGURE INTO CONFIG APP", vbInformation, strApplicationName)
                Exit Sub
            End If

            iTotalHt = 0
            intRowHeight = 0
            ' intRowHeight first counts the rows to show and then becomes each row's percentage.
            ' Example: 4 report types, e-signature at level 2 and print log on give 4 + 2 + 1 = 7
            ' rows.
            intRowHeight = MyDataTable.Rows.Count
            If strESignature = "Y" Then
                intRowHeight += 1
                If CInt(ApplicationSetup_DT.Rows(0)("ESignatureLevel")) >= 2 Then
                    intRowHeight += 1
                End If
                If CInt(ApplicationSetup_DT.Rows(0)("ESignatureLevel")) >= 3 Then
                    intRowHeight += 1
                End If
            End If
            If ApplicationSetup_DT.Rows(0)("PrintLog") & "" = "Y" Or ApplicationSetup_DT.Rows(0)("AuditLog") & "" = "Y" Then
                intRowHeight += 1
            End If
            ' Dividing 90 keeps at least 10 percent for row 10. With 7 rows, 90 / 7 is about
            ' 12.86, which is capped to 12. With 10 rows, each row gets 9.
            intRowHeight = 90 / intRowHeight
            If intRowHeight > 12 Then
                intRowHeight = 12
            End If

            ' Codes AL, AU, BH, DL, SH and MKT map to rows 0 to 5. A row with any other code gets
            ' no row, yet it still adds to iTotalHt below.
            For i = 0 To MyDataTable.Rows.Count - 1
                If MyDataTable.Rows(i)("ReportType") = "AL" Then
                    'Alarm Related Reports
                    tblReportType.RowStyles(0).SizeType = SizeType.Percent
                    tblReportType.RowStyles(0).Height = intRowHeight
                ElseIf MyDataTable.Rows(i)("ReportType") = "AU" Then
                    'AUDIT TRAIL
                    tblReportType.RowStyles(1).SizeType = SizeType.Percent
                    tblReportType.RowStyles(1).Height = intRowHeight
                ElseIf MyDataTable.Rows(i)("ReportType") = "BH" Then
                    'Batch History Report
                    tblReportType.RowStyles(2).SizeType = SizeType.Percent
                    tblReportType.RowStyles(2).Height = intRowHeight
                ElseIf MyDataTable.Rows(i)("ReportType") = "DL" Then
                    'Data Logged
                    tblReportType.RowStyles(3).SizeType = SizeType.Percent
                    tblReportType.RowStyles(3).Height = intRowHeight
                ElseIf MyDataTable.Rows(i)("ReportType") = "SH" Then
                    tblReportType.RowStyles(4).SizeType = SizeType.Percent
                    tblReportType.RowStyles(4).Height = intRowHeight
                ElseIf MyDataTable.Rows(i)("ReportType") = "MKT" Then
                    'Mean Kinetic Temperature
                    tblReportType.RowStyles(5).SizeType = SizeType.Percent
                    tblReportType.RowStyles(5).Height = intRowHeight
                End If
                ' iTotalHt is an Integer, so each addition rounds. With eight rows of 11.25 the
                ' total goes 11, 22, 33 and so on up to 88, leaving 12 for row 10.
                iTotalHt += intRowHeight
            Next
            'END OF FOR LOOP

            If strESignature = "Y" Then
                ' Row 6 is the first e-signature level. Rows 7 and 8 are added only when
                ' ESignatureLevel reaches 2 or 3.
                tblReportType.RowStyles(6).SizeType = SizeType.Percent
                tblReportType.RowStyles(6).Height = intRowHeight
                iTotalHt += intRowHeight

                If CInt(ApplicationSetup_DT.Rows(0)("ESignatureLevel")) >= 2 Then
                    tblReportType.RowStyles(7).SizeType = SizeType.Percent
                    tblReportType.RowStyles(7).Height = intRowHeight
                    iTotalHt += intRowHeight
                    ' The level button's caption comes from the configured group label followed by
                    ' " Log".
                    cmdLevel2.Text = ApplicationSetup_DT.Rows(0)("ESignatureGroupLabel2") & " Log"
                End If
                If CInt(ApplicationSetup_DT.Rows(0)("ESignatureLevel")) >= 3 Then
                    tblReportType.RowStyles(8).SizeType = SizeType.Percent
                    tblReportType.RowStyles(8).Height = intRowHeight
                    iTotalHt += intRowHeight
                    cmdLevel3.Text = ApplicationSetup_DT.Rows(0)("ESignatureGroupLabel3") & " Log"
                End If
            End If

            ' Appending "" turns a DBNull flag into an empty string, so the comparison simply
            ' fails instead of erroring. Either flag set to Y shows row 9.
            If ApplicationSetup_DT.Rows(0)("PrintLog") & "" = "Y" Or ApplicationSetup_DT.Rows(0)("AuditLog") & "" = "Y" Then
                tblReportType.RowStyles(9).SizeType = SizeType.Percent
                tblReportType.RowStyles(9).Height = intRowHeight
                iTotalHt += intRowHeight
            Else
                tblReportType.RowStyles(intRowIndex).SizeType = SizeType.Percent
                tblReportType.RowStyles(9).Height = 0
            End If
            tblReportType.RowStyles(10).SizeType = SizeType.Percent
            ' Row 10 fills the remainder, so the percentages add up to 100.
            tblReportType.RowStyles(10).Height = 100 - iTotalHt
            cmdClose.Height = 60

        Catch ex As Exception
            MsgBox(ex.Message, vbInformation, "GETTING REPORT TYPE")
        Finally
            ' Finally disposes the shared MyDataTable on every path, including the early Exit Sub.
            MyDataTable?.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs two queries. The first collects the UnitId values of active reports of strReportType
    ''' into strUnitid. The second loads the matching units into cmbU.
    ''' </summary>
    Private Sub PopulateUnit()
        Try
            If cmbU.Items.Count > 0 Then cmbU.Items.Clear()
            strQuery = "Select UnitId FROM Reports R WHERE ReportType ='" + strReportType + "' AND ReportStatus=0"
            MyDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True)

            If MyDataTable Is Nothing OrElse MyDataTable.Rows.Count = 0 Then
                MsgBox("NO UNIT HAS BEEN CONFIGURED YET!!!!!" + vbCrLf + "PLEASE CONFIGURE INTO CONFIG APP", vbInformation, strApplicationName)
                Exit Sub
            End If

            ' strUnitid is a form field, and PopulateSubUnit later appends it as its own filter.
            strUnitid = String.Empty

            ' Builds a comma list; rows holding 3 and 7 give "3,7".
            For x = 0 To MyDataTable.Rows.Count - 1
                If strUnitid <> String.Empty Then strUnitid += ","
                strUnitid = strUnitid & MyDataTable.Rows(x)("UnitId")
            Next

            MyDataTable?.Dispose()

            ' "All" is looked for anywhere in the joined list. If found, every top-level unit
            ' (GroupLevel 0) is loaded.
            If strUnitid.Contains("All") = True Then
                strQuery = "SELECT UnitId,UnitName,UnitCode,UnitDesc,UnitSrNo From Units Where GroupLevel =0"
            Else
                ' Otherwise the query takes the listed top-level units, plus the parent unit of
                ' any listed sub-unit through the self-join on UnitGroupId. UNION drops rows that
                ' appear in both parts.
                strQuery = "SELECT UnitId,UnitName,UnitCode,UnitDesc,UnitSrNo From Units Where (UnitId in (" & strUnitid & ") And GroupLevel =0)"
                strQuery += " UNION "

                strQuery = strQuery & " SELECT DISTINCT U.UnitId,U.UnitName,U.UnitCode,U.UnitDesc,U.UnitSrNo From Units U 
                    INNER JOIN Units SU ON U.UnitId = SU.UnitGroupId WHERE (SU.UnitId in (" & strUnitid & "))"
            End If
            ' Wrapping the union in the derived table MT lets one ORDER BY apply to the combined
            ' rows.
            strQuery = " SELECT * FROM (" & strQuery & ")MT"
            ' SortRecordBy "A" sorts by name; any other value sorts by UnitSrNo.
            If ApplicationSetup_DT.Rows(0)("SortRecordBy") = "A" Then
                strQuery += " Order By UnitName"
            Else
                strQuery += " Order By UnitSrNo"
            End If
            MyDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True)

            cmbU.Items.Add(New With {.Text = "SELECT " & lblU.Text.ToUpper, .Value = 0, .Tag = String.Empty})
            For x = 0 To MyDataTable.Rows.Count - 1
                ' Tag packs "UnitCode^UnitDesc", and appending "" turns nulls into empty text.
                cmbU.Items.Add(New With {.Text = MyDataTable.Rows(x)("UnitName"), .Value = MyDataTable.Rows(x)("Unitid"), .Tag = MyDataTable.Rows(x)("UnitCode") & "" & "^" & MyDataTable.Rows(x)("UnitDesc") & ""})
            Next

            cmbU.DisplayMember = "Text"
            cmbU.ValueMember = "Value"
            ' When exactly one real unit exists, it is selected automatically in place of the
            ' placeholder.
            If cmbU.Items.Count = 2 Then
                cmbU.SelectedIndex = 1
            Else
                cmbU.SelectedIndex = 0
            End If
            SetDropDownWidth(cmbU)
        Catch ex As Exception
            MsgBox(ex.Message, vbInformation, "GETTING UNIT")
        End Try
    End Sub

    ''' <summary>
    ''' Clears the sub-unit, product and report-name lists, then loads the units whose UnitGroupId
    ''' is the selected unit's Value.
    ''' </summary>
    Private Sub PopulateSubUnit()
        Try
            If cmbSU.Items.Count > 0 Then cmbSU.Items.Clear()
            If cmbPR.Items.Count > 0 Then cmbPR.Items.Clear()
            If cmbRN.Items.Count > 0 Then cmbRN.Items.Clear()
            ' If no unit is selected, SelectedItem is Nothing and the late-bound .Value throws;
            ' the Catch then shows the message.
            strQuery = "SELECT UnitId,UnitName,UnitCode,UnitDesc FROM Units WHERE UnitGroupId='" & cmbU.SelectedItem.Value & "'"

            ' Narrows the list to the units gathered by PopulateUnit, unless that list is empty or
            ' contains "All".
            If strUnitid <> String.Empty AndAlso strUnitid.Contains("All") = False Then
                strQuery += " AND (UnitId in (" & strUnitid & "))"
            End If

            If ApplicationSetup_DT.Rows(0)("SortRecordBy") = "A" Then
                strQuery += " Order By UnitName"
            Else
                strQuery += " Order By UnitSrNo"
            End If
            MyDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True)

            cmbSU.Items.Add(New With {.Text = "SELECT " & lblSU.Text.ToUpper, .Value = 0, .Tag = String.Empty})
            For x = 0 To MyDataTable.Rows.Count - 1
                cmbSU.Items.Add(New With {.Text = MyDataTable.Rows(x)("UnitName"), .Value = MyDataTable.Rows(x)("Unitid"), .Tag = MyDataTable.Rows(x)("UnitCode") & "" & "^" & MyDataTable.Rows(x)("UnitDesc") & ""})
            Next
            cmbSU.DisplayMember = "Text"
            cmbSU.ValueMember = "Value"
            If cmbSU.Items.Count = 2 Then
                ' Auto-selecting the only real sub-unit raises cmbSubUnit_SelectedIndexChanged,
                ' which goes on to load products or report names.
                cmbSU.SelectedIndex = 1 'Always selects 1st unit after Select Unit
            Else
                cmbSU.SelectedIndex = 0
            End If
            SetDropDownWidth(cmbSU)

        Catch ex As Exception
            MsgBox(ex.Message, vbInformation, "GETTING UNIT")
        End Try

    End Sub

    ''' <summary>
    ''' Loads every shift, ordered by name. An empty or missing table shows a message and leaves
    ''' cmbSH without even a placeholder.
    ''' </summary>
    Private Sub PopulateShift()
        Try
            If cmbSH.Items.Count > 0 Then cmbSH.Items.Clear()
            strQuery = "SELECT * FROM Shifts Order By ShiftName"
            MyDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True)
            If MyDataTable Is Nothing OrElse MyDataTable.Rows.Count = 0 Then
                MsgBox("NO SHIFT HAS BEEN CONFIGURED YET!!!!!" + vbCrLf + "PLEASE CONFIGURE INTO CONFIG APP", vbInformation, strApplicationName)
                Exit Sub
            End If
            cmbSH.Items.Add(New With {.Text = "SELECT " & lblSH.Text.ToUpper, .Value = 0, .Tag = String.Empty})
            For x = 0 To MyDataTable.Rows.Count - 1
                ' Tag packs "FromTime^ToTime" for later use as the shift's time window.
                cmbSH.Items.Add(New With {.Text = MyDataTable.Rows(x)("ShiftName"), .Value = MyDataTable.Rows(x)("ShiftId"), .Tag = MyDataTable.Rows(x)("FromTime") & "" & "^" & MyDataTable.Rows(x)("ToTime") & ""})
            Next
            cmbSH.DisplayMember = "Text"
            cmbSH.ValueMember = "Value"
            If cmbSH.Items.Count = 2 Then
                cmbSH.SelectedIndex = 1
            Else
                cmbSH.SelectedIndex = 0
            End If
        Catch ex As Exception
            MsgBox(ex.Message, vbInformation, "GETTING UNIT")
        End Try
    End Sub


    ''' <summary>
    ''' Hands the tag-selection form the most specific chosen unit: the sub-unit when its panel is
    ''' visible and set, otherwise the unit. If neither is set, UnitId keeps its earlier value.
    ''' </summary>
    Private Sub btnSelectTag_Click(sender As Object, e As EventArgs) Handles btnSelectTag.Click
        If pnlSU.Visible = True AndAlso cmbSU.SelectedIndex > 0 Then
            frmTagSelection.UnitId = cmbSU.SelectedItem.Value
        ElseIf pnlU.Visible = True AndAlso cmbU.SelectedIndex > 0 Then
            frmTagSelection.UnitId = cmbU.SelectedItem.Value
        End If
        Dim btn As Button = Nothing
        btn = DirectCast(frmTagSelection.Controls.Find("cmdClose", True)(0), Button)
        If btn IsNot Nothing Then btn.Visible = True
        frmTagSelection.BorderStyle = BorderStyle.FixedSingle
        ' The tag form is set to type "R", its close button shown and the form brought to the
        ' front before its tags are loaded.
        frmTagSelection.strType = "R"
        frmTagSelection.BringToFront()
        frmTagSelection.Visible = True
        ' The wait indicator is shown before PopulateTags and hidden after it returns.
        DisplayPleaseWaitControl(frmWait, True)
        Delay(1)
        frmTagSelection.PopulateTags()
        DisplayPleaseWaitControl(frmWait, False)
    End Sub
    ''' <summary>
    ''' Each click flips dtpSD between calendar and up-down editing.
    ''' </summary>
    Private Sub lblST_Click(sender As Object, e As EventArgs) Handles lblST.Click
        If dtpSD.ShowUpDown = False Then
            dtpSD.ShowUpDown = True
        Else
            dtpSD.ShowUpDown = False
        End If
    End Sub

    ''' <summary>
    ''' Each click flips dtpED between calendar and up-down editing.
    ''' </summary>
    Private Sub lblET_Click(sender As Object, e As EventArgs) Handles lblET.Click
        If dtpED.ShowUpDown = False Then
            dtpED.ShowUpDown = True
        Else
            dtpED.ShowUpDown = False
        End If
    End Sub

    ''' <summary>
    ''' Does nothing when no tag rows are loaded, and asks for a lot when cmbLN is still on its
    ''' placeholder or empty.
    ''' </summary>
    Private Sub cmdRMGInterval_Click(sender As Object, e As EventArgs) Handles cmdRMGInterval.Click
        If Reports_Tag_DataTable Is Nothing OrElse Reports_Tag_DataTable.Rows.Count = 0 Then
            Exit Sub
        Else
            If ((cmbLN.SelectedIndex <= 0)) Then
                MsgBox("PLEASE SELECT LOT NO!", MsgBoxStyle.Information)
                Exit Sub
            End If
            Try
                ' If no tag row has this CustomFunction, FirstOrDefault returns Nothing and the
                ' next line throws. The Catch then shows the error message and the interval form
                ' stays hidden.
                myCustomParamRow = Reports_Tag_DataTable.Select("CustomFunction = 'Quadano_Process_RMG'").FirstOrDefault()
                ' The interval form's inputs are all set before CustomFunctionprameter is called,
                ' so they must keep this order.
                frmSolbebex_Log_Interval_RMG.strCustomparameter = myCustomParamRow("CustomFunction_Parameter").ToString
                frmSolbebex_Log_Interval_RMG.strBatchStartDateTime = dtpST.Text.ToString
                frmSolbebex_Log_Interval_RMG.strBatchEndDateTime = dtpET.Text.ToString

                ' The product code comes from the selected item's Tag; the placeholder yields an
                ' empty string. An index of -1 throws, and the Catch reports it.
                frmSolbebex_Log_Interval_RMG.strProductCode = cmbPR.Items(cmbPR.SelectedIndex).Tag.ToString
                frmSolbebex_Log_Interval_RMG.CustomFunctionprameter()
                frmSolbebex_Log_Interval_RMG.BringToFront()
                frmSolbebex_Log_Interval_RMG.Visible = True
            Catch ex As Exception
                MsgBox(ex.Message, vbInformation, strApplicationName)
            End Try

        End If

    End Sub
    Private Sub TableLayoutPanel2_Paint(sender As Object, e As PaintEventArgs)

    End Sub

    Private Sub picRightLogo_Click(sender As Object, e As EventArgs) Handles picRightLogo.Click

    End Sub

    Private Sub cmbTAGS_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTAGS.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Loads products, optionally only those assigned to UnitId; an empty UnitId loads all of them.
    ''' The placeholder is always added first.
    ''' </summary>
    Private Sub PopulateProductName(Optional ByVal UnitId As String = "")
        Try
            If cmbPR.Items.Count > 0 Then cmbPR.Items.Clear()
            strQuery = "SELECT ProductId,ProductName,ProductCode
            FROM Products"
            If UnitId <> String.Empty Then
                ' Wrapping both sides in commas matches whole ids only. UnitIds "1,12" becomes
                ' ",1,12,", which matches UnitId 12 but not UnitId 2.
                strQuery += " Where ',' || UnitIds || ',' like '%," & UnitId & ",%'"
            End If
            strQuery += " Order By ProductName"
            MyDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True)
            cmbPR.Items.Add(New With {.Text = "SELECT " & lblPR.Text.ToUpper, .Value = 0, .Tag = String.Empty})
            If MyDataTable.Rows.Count > 0 Then
                ' Report names are cleared only when their panel is visible, since they depend on
                ' the product about to be chosen.
                If tblControls.Controls.Find("pnlRN", True)(0).Visible = True Then
                    If cmbRN.Items.Count > 0 Then cmbRN.Items.Clear()
                End If
                For x = 0 To MyDataTable.Rows.Count - 1
                    cmbPR.Items.Add(New With {.Text = MyDataTable.Rows(x)("ProductName"), .Value = MyDataTable.Rows(x)("ProductId"), .Tag = MyDataTable.Rows(x)("ProductCode")})
                Next
                cmbPR.DisplayMember = "Text"
                cmbPR.ValueMember = "Value"
                ' Auto-selects the product when it is the only real one.
                If cmbPR.Items.Count = 2 Then
                    cmbPR.SelectedIndex = 1
                Else
                    cmbPR.SelectedIndex = 0
                End If
            Else
                'we are populating Report Name control when the current unit is not assigned to any Product
                PopulateReportName(UnitId, "")
            End If
            SetDropDownWidth(cmbPR)
        Catch ex As Exception
            MsgBox(ex.Message, vbInformation, "GETTING UNIT")
        End Try
    End Sub

    Private Sub cmdLevel3_Click(sender As Object, e As EventArgs) Handles cmdLevel3.Click

    End Sub

    ''' <summary>
    ''' Ignores the placeholder and the cleared state (-1) so that rebuilding the list triggers no
    ''' loading.
    ''' </summary>
    Private Sub cmbSubUnit_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSU.SelectedIndexChanged
        If cmbSU.SelectedIndex <= 0 Then Exit Sub
        EnableESignatureControls(True)
        If tblControls.Controls.Find("pnlPR", True)(0).Visible = True Then
            ' A lblSU Tag of "N" passes an empty unit, which removes the unit filter. IIf
            ' evaluates both arguments, which works here only because the guard above guarantees a
            ' selected item.
            PopulateProductName(IIf(lblSU.Tag = "N", String.Empty, cmbSU.SelectedItem.Value))
        Else
            PopulateReportName(IIf(lblSU.Tag = "N", String.Empty, cmbSU.SelectedItem.Value), "")
        End If

    End Sub

End Class
