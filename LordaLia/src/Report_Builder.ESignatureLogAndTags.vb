' Opens the e-signature log window for the current report, asks before exiting the application,
' and loads report lists and tag metadata from the SQLite configuration database. Each query is
' built by joining strings with combo box values, run through GetSQLiteDataTable against
' strConfigDBName, and then written to the XML log whether it succeeded or not. After a failure,
' OutEx is reset to Nothing. The shared fields strQuery, MyDataTable and OutEx are reused by every
' method, so each call overwrites what the previous one left behind. PopulateBatchEvents and
' PopulateTagDataTable read cmbRN.SelectedItem, so a report must already be chosen from the list
' that PopulateReportName fills.
Imports AldeBex_Functions.modGeneralFunctions
Imports ZalnoLix.clsCryptography
Imports ZalnoLix.modDeclaration
Imports ZalnoLix.modSQLite
Imports ZalnoLix.modProjectFuntion
Partial Public Class Report_Builder
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' One handler serves three buttons, and the sender decides the user level. The index check
    ''' rejects both "no selection" (-1) and the placeholder row at index 0 that PopulateReportName
    ''' inserts.
    ''' </summary>
    Private Sub cmdESignatureLog_Click(sender As Object, e As EventArgs) Handles cmdESignatureLog.Click, cmdLevel2.Click, cmdLevel3.Click
        If cmbRN.SelectedIndex <= 0 Then
            MsgBox("PLEASE SELECT REPORT FROM LIST", MsgBoxStyle.Information)
            cmbRN.Focus()
            Exit Sub
        End If

        frmESignature_Log.strFromDate = TranslateDateTime(dtpFD.Value)
        frmESignature_Log.strTodate = TranslateDateTime(dtpTD.Value)
        frmESignature_Log.intESignatureLevel = intESignatureLevel
        ' strTitle is set from the button caption only when CheckApplicationVersion returns a
        ' non-empty string. Otherwise the log form keeps whatever title it already had.
        If CheckApplicationVersion("1.1.0.0") <> String.Empty Then frmESignature_Log.strTitle = sender.Text.ToString()

        ' The level is reset to 1 on every click so a level from an earlier click does not carry
        ' over. cmdLevel2 gives 2, cmdLevel3 gives 3, and cmdESignatureLog stays at 1.
        intESignatureUserLevel = 1
        If sender.name = "cmdLevel2" Then intESignatureUserLevel = 2
        If sender.name = "cmdLevel3" Then intESignatureUserLevel = 3

        frmESignature_Log.strReportType = strReportType
        frmESignature_Log.strReportName = cmbRN.Text
        frmESignature_Log.lngReportId = cmbRN.SelectedItem.Value
        ' Both ids are cleared first so that at most one carries a value. The sub-unit is used
        ' when its panel is visible, and the unit only when the sub-unit panel is hidden.
        ' ProductId, ShiftId, DisplayBatch and DisplayLot are assigned only when their panels are
        ' visible, so otherwise they keep the values the log form already holds.
        frmESignature_Log.UnitId = 0

        frmESignature_Log.Sub_UnitId = 0

        If pnlSU.Visible Then
            frmESignature_Log.Sub_UnitId = CInt(cmbSU.SelectedItem.value)
        ElseIf pnlSU.Visible = False And pnlU.Visible Then
            frmESignature_Log.UnitId = CInt(cmbU.SelectedItem.value)
        End If

        If pnlPR.Visible Then
            frmESignature_Log.ProductId = CInt(cmbPR.SelectedItem.value)
        End If

        If pnlSH.Visible Then
            frmESignature_Log.ShiftId = CInt(cmbSH.SelectedItem.value)
        End If

        If pnlBHN.Visible Then
            frmESignature_Log.DisplayBatch = True
        End If

        If pnlLN.Visible Then
            frmESignature_Log.DisplayLot = True
        End If

        ' Dropping TopMost lets the log form appear above this form. Timer1 is started before the
        ' form is shown and brought to the front.
        TopMost = False
        frmESignature_Log.Timer1.Enabled = True

        frmESignature_Log.BringToFront()
        frmESignature_Log.Visible = True
    End Sub


    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Try
            ' Only a Yes answer reaches Application.Exit. Any exception here is swallowed.
            If MsgBox("ARE YOU SURE YOU WANT TO EXIT APPLICATION", MsgBoxStyle.YesNo, strApplicationName) = MsgBoxResult.No Then Exit Sub
            Application.Exit()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Fills cmbTBLT with the tables of the selected report that have a non-empty title, ordered by
    ''' TableSrNo. The list is cleared first, so an empty or failed result leaves it empty rather
    ''' than stale.
    ''' </summary>
    Private Sub PopulateBatchEvents()
        Try
            cmbTBLT.Items.Clear()
            strQuery = "SELECT TableId,TableTitle FROM Reports_Tables WHERE ReportId=" & cmbRN.SelectedItem.Value & " AND TableTitle <> '' Order By TableSrNo"
            MyDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, OutEx)

            If OutEx IsNot Nothing Then
                ' Both branches write a log entry. The last argument carries the error message on
                ' failure and an empty string on success.
                WriteErrorLogFileXml("Batch", "SQLite", "Batch Events", Encrypt(strConfigDBName), Encrypt(strQuery), cmbRN.SelectedItem.Value, OutEx.Message)
                OutEx = Nothing
            Else
                WriteErrorLogFileXml("Batch", "SQLite", "Batch Events", Encrypt(strConfigDBName), Encrypt(strQuery), cmbRN.SelectedItem.Value, String.Empty)
            End If

            If MyDataTable Is Nothing OrElse MyDataTable.Rows.Count = 0 Then
                MsgBox("NO " & lblTBLT.Text.ToUpper & " HAS BEEN CONFIGURED YET!!!!!" & vbNewLine & "PLEASE CONFIGURE INTO CONFIG APP", MsgBoxStyle.Information, strApplicationName)
                Exit Sub
            End If

            For i As Integer = 0 To MyDataTable.Rows.Count - 1
                Dim oitem As New CCBoxItem(CStr(MyDataTable.Rows(i).Item("TableTitle")), CStr(MyDataTable.Rows(i).Item("TableId")))
                cmbTBLT.Items.Add(oitem)
            Next

            ' The display settings are applied only after at least one row was added, because the
            ' empty case has already exited.
            cmbTBLT.MaxDropDownItems = 5
            cmbTBLT.DisplayMember = "Name"
            cmbTBLT.ValueMember = "val"
            cmbTBLT.ValueSeparator = ", "
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "GETTING BATCH EVENTS")
        End Try
    End Sub

    ''' <summary>
    ''' Loads every tag bound to the selected report's cell controls, together with every
    ''' graph-series tag, as one UNION ALL result in Reports_Tag_DataTable. The two SELECT lists
    ''' have the same shape: ControlText in the first takes the position of Series_Title in the
    ''' second, which UNION ALL requires.
    ''' </summary>
    Private Sub PopulateTagDataTable()
        Try
            strUnitQuery = String.Empty
            strQuery = "SELECT RTCCT.ControlTagId,RTCCT.TagConfigId,RTCCT.UnitId,RTCCT.ProductId,ControlType,TagPath,TagId,TagGroup,RTCCT.ControlText,
            SC.*,RT.*,RTC.RowNo,RTC.ColumnNo,RT.ReportSection,RT.SummaryTableRows,SummarySectionDisplay,RTCCT.ControlFormat,RTCCT.ControlDataPosition,RTCCT.DataPosition_Condition,RTCCT.TagType,RTCCT.ControlId
            FROM Reports_Tables_Cells_Controls_Tags RTCCT 
            INNER JOIN Reports_Tables_Cells_Controls RTCC ON  RTCCT.ControlId=RTCC.ControlId
            INNER JOIN Reports_Tables_Cells RTC ON RTCC.CellId = RTC.CellId
            INNER JOIN Reports_Tables RT ON RTC.TableId = RT.TableId
            INNER JOIN Tag_Configuration TC ON RTCCT.TagConfigId = TC.TagConfigId
            INNER JOIN Source_Config SC ON SC.SourceId=TC.SourceId
            WHERE RTCC.ReportId=" & cmbRN.SelectedItem.Value & " AND (RTCCT.TagConfigId NOT NULL OR RTCCT.TagConfigId <> 0)"

            ' The sub-unit combo takes precedence over the unit combo. Rows for the chosen unit
            ' and rows with no unit (NULL, '0' or '') are both kept. For example, sub-unit value 5
            ' keeps UnitId=5 and unassigned rows. When neither combo is visible, only unassigned
            ' rows remain.
            If cmbSU.Visible Then
                strUnitQuery &= " AND (RTCCT.UnitId=" & cmbSU.SelectedItem.Value & "
                Or (RTCCT.UnitId  Is NULL Or RTCCT.UnitId='0' or RTCCT.UnitId=''))"
            ElseIf cmbSU.Visible = False And cmbU.Visible Then
                strUnitQuery &= " And (RTCCT.UnitId=" & cmbU.SelectedItem.Value & "
                Or (RTCCT.UnitId  Is NULL Or RTCCT.UnitId='0' or RTCCT.UnitId=''))"
            Else
                strUnitQuery &= " And (RTCCT.UnitId Is NULL Or RTCCT.UnitId ='0' or RTCCT.UnitId='')"
            End If

            ' The product filter is strict: unlike the unit filter, there is no fallback to rows
            ' without a product.
            If cmbPR.Visible Then
                strUnitQuery &= " AND RTCCT.ProductId=" & cmbPR.SelectedItem.Value
            End If

            strGraphQuery = String.Empty
            strGraphQuery &= " Select RTCCG.GraphTagId,RTCCG.TagConfigId,RTCCT.UnitId,RTCCT.ProductId,ControlType,TagPath,TagId,TagGroup,RTCCG.Series_Title,
            SC.*,RT.*,RTC.RowNo,RTC.ColumnNo,RT.ReportSection,RT.SummaryTableRows,SummarySectionDisplay,RTCCT.ControlFormat,RTCCT.ControlDataPosition,RTCCT.DataPosition_Condition,RTCCT.TagType,RTCCT.ControlId
            FROM Reports_Tables_Cells_Controls_Tags_Graph RTCCG 
            INNER JOIN Reports_Tables_Cells_Controls_Tags RTCCT ON RTCCT.ControlTagId=RTCCG.ControlTagId
            INNER JOIN Reports_Tables_Cells_Controls RTCC ON RTCC.ControlId=RTCCT.ControlId
            INNER JOIN Reports_Tables_Cells RTC ON RTC.CellId=RTCC.CellId
            INNER JOIN Reports_Tables RT ON RT.TableId=RTC.TableId
            INNER JOIN Tag_Configuration TC ON RTCCG.TagConfigId = TC.TagConfigId
           INNER JOIN Source_Config SC ON SC.SourceId=TC.SourceId
            WHERE RTCC.ReportId=" & cmbRN.SelectedItem.Value & " AND (RTCCG.TagConfigId NOT NULL OR RTCCG.TagConfigId <> 0)"

            strGraphUnitQuery = String.Empty

            ' The graph half filters on RTCCT, the parent tag row of each series, so each graph
            ' series follows its parent control's unit and product.
            If cmbSU.Visible Then
                strGraphUnitQuery &= " AND (RTCCT.UnitId=" & cmbSU.SelectedItem.Value & "
                Or (RTCCT.UnitId  IS NULL OR RTCCT.UnitId='0' or RTCCT.UnitId=''))"
            ElseIf cmbSU.Visible = False And cmbU.Visible Then
                strGraphUnitQuery &= " AND  (RTCCT.UnitId=" & cmbU.SelectedItem.Value & "
                Or (RTCCT.UnitId  IS NULL OR RTCCT.UnitId='0' or RTCCT.UnitId=''))"
            Else
                strGraphUnitQuery &= " AND (RTCCT.UnitId  IS NULL OR RTCCT.UnitId='0' or RTCCT.UnitId='')"
            End If

            If cmbPR.Visible Then
                strGraphUnitQuery &= " AND RTCCT.ProductId=" & cmbPR.SelectedItem.Value
            End If

            ' The ORDER BY applies to the whole union, so tags and graph series come out
            ' interleaved by table, row and column.
            Reports_Tag_DataTable = GetSQLiteDataTable(strQuery & strUnitQuery & " UNION ALL " & strGraphQuery & strGraphUnitQuery & " ORDER BY TableSrNo,RowNo,ColumnNo", strConfigDBName, True, OutEx)

            If OutEx IsNot Nothing Then
                WriteErrorLogFileXml("Report Data", "SQLite", "Reports_Tag_DataTable_1", Encrypt(strConfigDBName), Encrypt(strQuery & strUnitQuery & " UNION ALL " & strGraphQuery & strGraphUnitQuery & " ORDER BY TableSrNo,RowNo,ColumnNo"), cmbRN.SelectedItem.Value, OutEx.Message)
                OutEx = Nothing
            Else
                WriteErrorLogFileXml("Report Data", "SQLite", "Reports_Tag_DataTable_1", Encrypt(strConfigDBName), Encrypt(strQuery & strUnitQuery & " UNION ALL " & strGraphQuery & strGraphUnitQuery & " ORDER BY TableSrNo,RowNo,ColumnNo"), cmbRN.SelectedItem.Value, String.Empty)
            End If

            ' If the filtered query found nothing, it is rerun with only unassigned-unit rows and
            ' no product filter. This retry is logged under the "_2" label to tell it apart from
            ' the first attempt.
            If Reports_Tag_DataTable.Rows.Count = 0 Then
                strUnitQuery = " AND (RTCCT.UnitId  IS NULL OR RTCCT.UnitId='0' or RTCCT.UnitId='')"
                strGraphUnitQuery = " AND (RTCCT.UnitId  IS NULL OR RTCCT.UnitId='0' or RTCCT.UnitId='')"
                Reports_Tag_DataTable = GetSQLiteDataTable(strQuery & strUnitQuery & " UNION ALL " & strGraphQuery & strGraphUnitQuery & " ORDER BY TableSrNo,RowNo,ColumnNo", strConfigDBName, True, OutEx)
                If OutEx IsNot Nothing Then
                    WriteErrorLogFileXml("Report Data", "SQLite", "Reports_Tag_DataTable_2", Encrypt(strConfigDBName), Encrypt(strQuery & strUnitQuery & " UNION ALL " & strGraphQuery & strGraphUnitQuery & " ORDER BY TableSrNo,RowNo,ColumnNo"), cmbRN.SelectedItem.Value, OutEx.Message)
                    OutEx = Nothing
                Else
                    WriteErrorLogFileXml("Report Data", "SQLite", "Reports_Tag_DataTable_2", Encrypt(strConfigDBName), Encrypt(strQuery & strUnitQuery & " UNION ALL " & strGraphQuery & strGraphUnitQuery & " ORDER BY TableSrNo,RowNo,ColumnNo"), cmbRN.SelectedItem.Value, String.Empty)
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "GETTING TAG DETAILS")
        End Try
    End Sub

    ''' <summary>
    ''' Lists active reports (ReportStatus = 0) of strReportType in ReportSrNo order. When given,
    ''' the optional unit and product ids narrow the list. Single quotes are doubled so the values
    ''' stay inside their SQL literals.
    ''' </summary>
    Private Sub PopulateReportName(Optional UnitId As String = "", Optional ProductId As String = "")
        Try
            If cmbRN.Items.Count > 0 Then cmbRN.Items.Clear()
            strQuery = "SELECT ReportId,ReportAlias,ReportCode FROM Reports WHERE ReportType='" & Replace(strReportType, "'", "''") & "' AND ReportStatus = 0"

            If UnitId <> String.Empty Then
                ' The column is wrapped in commas so LIKE matches whole list entries only. For
                ' example, with Unitid "3,12", the argument "12" matches ",3,12," but "2" does
                ' not. A UnitId of 'All' matches any unit.
                strQuery &= " AND ((',' || Unitid || ',') like '%," & Replace(UnitId, "'", "''") & ",%' Or UnitId='All')"
            End If

            If ProductId <> String.Empty Then
                ' Product matching uses the same comma wrapping but has no 'All' option.
                strQuery &= " AND ((',' || ProductId || ',') like '%," & Replace(ProductId, "'", "''") & ",%')"
            End If

            strQuery &= " ORDER BY ReportSrNo"

            MyDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, OutEx)

            If OutEx IsNot Nothing Then
                WriteErrorLogFileXml("Report Data", "SQLite", "Populate Report Name", Encrypt(strConfigDBName), Encrypt(strQuery), String.Empty, OutEx.Message)
                OutEx = Nothing
            Else
                WriteErrorLogFileXml("Report Data", "SQLite", "Populate Report Name", Encrypt(strConfigDBName), Encrypt(strQuery), String.Empty, String.Empty)
            End If

            ' The placeholder has Value 0 and always sits at index 0, which is why callers treat
            ' SelectedIndex <= 0 as "nothing chosen". It is added even when the query failed.
            cmbRN.Items.Add(New With {.Text = "SELECT " & lblRN.Text.ToUpper, .Value = 0, .Tag = String.Empty})
            If MyDataTable IsNot Nothing Then
                For i As Int32 = 0 To MyDataTable.Rows.Count - 1
                    cmbRN.Items.Add(New With {.Text = MyDataTable.Rows(i).Item("ReportAlias"), .Value = MyDataTable.Rows(i).Item("ReportId"), .Tag = MyDataTable.Rows(i).Item("ReportCode")})
                Next
                cmbRN.DisplayMember = "Text"
                cmbRN.ValueMember = "Value"
            End If

            ' With exactly one real report, it is selected automatically. Otherwise the
            ' placeholder is selected and the user must choose.
            If cmbRN.Items.Count = 2 Then
                cmbRN.SelectedIndex = 1
            Else
                cmbRN.SelectedIndex = 0
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "GETTING REPORT NAME")
        End Try
    End Sub

End Class
