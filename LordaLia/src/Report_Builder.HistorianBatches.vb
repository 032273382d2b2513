' Fills three pickers on the report form: tag events from the report configuration, and batch
' numbers from one of two historians. PopulateTagsEvents filters the shared Reports_Tag_DataTable
' to the 'DS' section and the visible unit and product choices. For each report table it then
' queries the SQLite configuration database for header texts, relabels the tag rows with them, and
' loads the usable rows into cmbTAGS. Both batch methods follow one path: pick the batch-tag rows,
' connect to the first row's SourceServer, read values between dtpFD and dtpTD, log the attempt,
' drop empty samples, and list the distinct values in cmbBHN behind a prompt item. They share
' form-level fields (MyDataTable, MyTagDataTable, strQuery, OutEx and others), which each call
' overwrites.
Imports ZalnoLix.modDeclaration
Imports ZalnoLix.modStructures
Imports ZalnoLix.modSQLite
Imports AldeBex_Functions.modGeneralFunctions
Partial Public Class Report_Builder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds cmbTAGS on every call, and shows a not-configured message, leaving the list empty,
    ''' when no tag rows survive the filtering.
    ''' </summary>
    Private Sub PopulateTagsEvents()
        Dim intI As Integer
        Try
            ' Clearing first keeps repeated calls from appending the same tags twice.
            If cmbTAGS.Items.Count > 0 Then
                cmbTAGS.Items.Clear()
            End If
            ' A missing source table leaves MyDataTable as Nothing, so the check further down
            ' shows the not-configured message.
            If Reports_Tag_DataTable Is Nothing Then
                MyDataTable = Nothing
            Else
                Try
                    ' The filter always starts with the 'DS' section. cmbSU takes priority when
                    ' its panel is visible, otherwise cmbU is used, and product is added only when
                    ' pnlPR is visible; for example, unit 3 and product 7 give "ReportSection='DS'
                    ' AND UnitId=3 AND ProductId=7".
                    strQuery = "ReportSection='DS'"
                    If pnlSU.Visible = True Then
                        strQuery = strQuery & " AND UnitId=" & cmbSU.SelectedItem.Value
                    ElseIf pnlSU.Visible = False And pnlU.Visible = True Then
                        strQuery = strQuery & " AND UnitId=" & cmbU.SelectedItem.Value
                    End If
                    If pnlPR.Visible = True Then
                        strQuery = strQuery & " AND ProductId=" & cmbPR.SelectedItem.Value
                    End If
                    ' CopyToDataTable throws when Select matches no rows; the catch below turns
                    ' that into Nothing and so into the not-configured message.
                    MyDataTable = Reports_Tag_DataTable.Select(strQuery).CopyToDataTable
                    ' One pass of the loop below runs for each distinct TableId among the filtered
                    ' rows.
                    MyTempDataTable = MyDataTable.DefaultView.ToTable(True, "TableId")
                    For intI = 0 To MyTempDataTable.Rows.Count - 1
                        ' These rows are sorted by ColumnNo, so Rows(0) holds this table's lowest
                        ' tag column, which bounds both queries below.
                        MyTempDataTable1 = MyDataTable.Select("TableId=" & MyTempDataTable.Rows(intI).Item("TableId"), "ColumnNo").CopyToDataTable
                        ' The first branch returns data controls at or right of that column, with
                        ' their cell position and unit.
                        strQuery = "Select DISTINCT ControlTagId,ControlText,RowNo,ColumnNo,ControlType,RTCCT.UnitId
                        From Reports_Tables_Cells_Controls_Tags RTCCT
                        INNER JOIN Reports_Tables_Cells_Controls RTCC ON RTCC.ControlId=RTCCT.ControlId
                        INNER JOIN Reports_Tables_Cells RTC ON RTC.CellId=RTCC.CellId
                        INNER JOIN Reports_Tables RT ON RT.TableId=RTC.TableId
                        Where RT.TableId=" & MyTempDataTable.Rows(intI).Item("TableId") & " AND ReportSection ='DS' And (ControlType=" & Control_Type.DataControl & ") AND ColumnNo >= " & MyTempDataTable1.Rows(0).Item("ColumnNo")
                        strQuery += vbCrLf & " UNION ALL"
                        ' The second branch returns graph tags of graph-point controls; in a
                        ' SQLite UNION the result takes the first branch's column names, so
                        ' GraphTagId and Series_Title arrive as ControlTagId and ControlText.
                        strQuery = strQuery & vbCrLf & "Select DISTINCT GraphTagId,Series_Title,RowNo,ColumnNo,ControlType,RTCCT.UnitId
                        From Reports_Tables_Cells_Controls_Tags_Graph RTCCTG
                        INNER JOIN Reports_Tables_Cells_Controls_Tags RTCCT
                        ON RTCCTG.ControlTagId=RTCCT.ControlTagId
                        INNER JOIN Reports_Tables_Cells_Controls RTCC ON RTCC.ControlId=RTCCT.ControlId
                        INNER JOIN Reports_Tables_Cells RTC ON RTC.CellId=RTCC.CellId
                        INNER JOIN Reports_Tables RT ON RT.TableId=RTC.TableId
                        Where RT.TableId=" & MyTempDataTable.Rows(intI).Item("TableId") & " AND ReportSection ='DS' And (ControlType=" & Control_Type.DataGraphPoint & ") AND ColumnNo >= " & MyTempDataTable1.Rows(0).Item("ColumnNo")
                        ' Wrapping the union as subquery MT lets one UnitId filter and one ORDER
                        ' BY apply to both branches.
                        strQuery = "SELECT * FROM ( " & vbCrLf & strQuery & vbCrLf & ")MT"
                        strUnitQuery = ""
                        ' The unit choice mirrors the filter above; with no unit panel visible
                        ' only controls without a unit are read.
                        If pnlSU.Visible = True Then
                            strUnitQuery = " WHERE (UnitId=" & cmbSU.SelectedItem.Value & ")"
                        ElseIf pnlSU.Visible = False And pnlU.Visible = True Then
                            strUnitQuery = " WHERE (UnitId=" & cmbU.SelectedItem.Value & ")"
                        Else
                            strUnitQuery = " WHERE (UnitId IS NULL OR UnitId=0 OR UnitId='')"
                        End If
                        strUnitQuery = strQuery & strUnitQuery & "  Order By RowNo,ColumnNo"
                        MyTempDataTable2 = GetSQLiteDataTable(strUnitQuery, strConfigDBName, True, Nothing)
                        ' If the unit-specific query returns no rows, it is retried for controls
                        ' without a unit, so configuration without per-unit headers still supplies
                        ' labels.
                        If MyTempDataTable2 Is Nothing OrElse MyTempDataTable2.Rows.Count = 0 Then
                            strUnitQuery = " WHERE (UnitId IS NULL OR UnitId=0 OR UnitId='')"
                            strUnitQuery = strQuery & strUnitQuery & "  Order By  RowNo,ColumnNo"
                            MyTempDataTable2 = GetSQLiteDataTable(strUnitQuery, strConfigDBName, True, Nothing)
                        End If
                        If MyTempDataTable2 IsNot Nothing Then
                            ' Each returned row relabels at most one tag row. When no tag row
                            ' matches, MyDataRow(0) throws, and the empty catch skips just that
                            ' row.
                            For intRowIndex = 0 To MyTempDataTable2.Rows.Count - 1
                                Try
                                    ' Graph points are matched by ControlTagId. Data controls are
                                    ' matched by the same column and the row below, e.g. a header
                                    ' at RowNo 2, ColumnNo 5 labels the tag row at RowNo 3,
                                    ' ColumnNo 5.
                                    If MyTempDataTable2.Rows(intRowIndex).Item("ControlType") = Control_Type.DataGraphPoint Then
                                        MyDataRow = MyDataTable.Select("TableId=" & MyTempDataTable.Rows(intI).Item("TableId") & " And ControlTagId=" & MyTempDataTable2.Rows(intRowIndex).Item("ControlTagId"))
                                    Else
                                        MyDataRow = MyDataTable.Select("TableId=" & MyTempDataTable.Rows(intI).Item("TableId") & " And ColumnNo=" & MyTempDataTable2.Rows(intRowIndex).Item("ColumnNo") & "And RowNo=" & MyTempDataTable2.Rows(intRowIndex).Item("RowNo") + 1)
                                    End If
                                    If MyTempDataTable2.Rows(intRowIndex).Item("ControlType") = Control_Type.DataGraphPoint Then
                                        ' For graph points the series title only decides whether "
                                        ' (Trend) " is appended to the tag row's existing text;
                                        ' the title itself is not copied.
                                        If MyTempDataTable2.Rows(intRowIndex).Item("ControlText") & "" <> String.Empty Then
                                            MyDataTable.Rows(MyDataTable.Rows.IndexOf(MyDataRow(0)))("ControlText") = MyDataTable.Rows(MyDataTable.Rows.IndexOf(MyDataRow(0)))("ControlText") & " (Trend) "
                                        End If
                                    Else
                                        ' Data controls replace the tag text with the header text,
                                        ' line breaks turned into spaces so it fits on one list
                                        ' line.
                                        MyDataTable.Rows(MyDataTable.Rows.IndexOf(MyDataRow(0)))("ControlText") = MyTempDataTable2.Rows(intRowIndex).Item("ControlText").ToString.Replace(vbCrLf, " ") & ""
                                    End If
                                Catch ex As Exception
                                End Try
                            Next
                        End If
                    Next
                Catch ex As Exception
                    MyDataTable = Nothing
                End Try
            End If
            ' This also catches an empty filter result and any failure inside the inner Try.
            If MyDataTable Is Nothing OrElse MyDataTable.Rows.Count = 0 Then
                MsgBox("NO " & lblTAGS.Text.ToUpper & " HAS BEEN Not CONFIGURED YET!!!!!" & vbCrLf & _
                       "PLEASE CONFIGURE INTO CONFIG APP", MsgBoxStyle.Information, strApplicationName)
                Exit Sub
            End If
            For intI = 0 To MyDataTable.Rows.Count - 1
                ' Rows with empty text, or with text containing "@Formula", are not offered.
                If (MyDataTable.Rows(intI).Item("ControlText") & "") <> String.Empty And (MyDataTable.Rows(intI).Item("ControlText").ToString.Contains("@Formula") = False) Then
                    ' The item value packs ColumnNo|RowNo|TableId|ControlTagId, e.g. "5|3|12|40",
                    ' so callers can split it back on "|".
                    item = New CCBoxItem(MyDataTable.Rows(intI).Item("ControlText") & "", MyDataTable.Rows(intI).Item("ColumnNo").ToString & "|" & MyDataTable.Rows(intI).Item("RowNo").ToString & "|" & MyDataTable.Rows(intI).Item("TableId").ToString & "|" & MyDataTable.Rows(intI).Item("ControlTagId").ToString)
                    cmbTAGS.Items.Add(item)
                End If
            Next
            ' cmbTAGS shows each item's Name and returns its val; selected values are joined with
            ' ", ".
            cmbTAGS.MaxDropDownItems = 5
            cmbTAGS.DisplayMember = "Name"
            cmbTAGS.ValueMember = "val"
            cmbTAGS.ValueSeparator = ", "
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "GETTING TAG PARAMETERS")
        End Try
    End Sub

    ''' <summary>
    ''' Lists batch numbers read through an OPC HDA connection for the chosen date range.
    ''' </summary>
    Private Sub Batch_No_Populate_Velledex_Historian()
        Dim HDAServer As Opc.Hda.Server = Nothing
        Dim strErrorSection(0) As String
        Try
            Try
                Try
                    ' Isnull counts a missing TagConfigId as 0, so only batch tags with a
                    ' configured id are kept. No match makes CopyToDataTable throw, which becomes
                    ' Nothing here.
                    MyDataTable = Reports_Tag_DataTable.Select("ControlType=" & Control_Type.Batch_Tag & " And Isnull(TagConfigId, 0) <> 0").CopyToDataTable
                Catch ex As Exception
                    MyDataTable = Nothing
                End Try
                If MyDataTable Is Nothing Then
                    Call DisplayPleaseWaitControl(frmWait, False)
                    MsgBox("UNABLE TO GET BATCH TAG DETAILS", MsgBoxStyle.Information)
                    Exit Sub
                End If
                clsHDA = New ZalnoLix.clsOPCHDA
                ' Only the first row's SourceServer is connected, though every selected row is
                ' passed to ReadTagValue. A failed connection leaves silently, and Finally has
                ' nothing to disconnect.
                HDAServer = clsHDA.ConnectOPCServer(MyDataTable.Rows(0)("SourceServer"), True)
                If HDAServer Is Nothing Then
                    Exit Sub
                End If
                ' The read errors come back through OutEx rather than as an exception.
                MyTagDataTable = clsHDA.ReadTagValue(MyDataTable, TranslateDateTime(dtpFD.Value), TranslateDateTime(dtpTD.Value), 60, HDAServer, Nothing, String.Empty, True, String.Empty, OutEx)
                ' A log entry is written whether the read fails or not; it has an empty message on
                ' success. strQuery is logged as it stands in the shared field, since this method
                ' never assigns it. OutEx is reset so a later read does not see this error.
                If OutEx IsNot Nothing Then
                    Call WriteErrorLogFileXml("Batch", "OPC", "BatchNo", ZalnoLix.clsCryptography.Encrypt(MyDataTable.Rows(0)("SourceServer").ToString), ZalnoLix.clsCryptography.Encrypt(strQuery), TranslateDateTime(dtpFD.Value) & "," & TranslateDateTime(dtpTD.Value), OutEx.Message)
                    OutEx = Nothing
                Else
                    Call WriteErrorLogFileXml("Batch", "OPC", "BatchNo", ZalnoLix.clsCryptography.Encrypt(MyDataTable.Rows(0)("SourceServer").ToString), ZalnoLix.clsCryptography.Encrypt(strQuery), TranslateDateTime(dtpFD.Value) & "," & TranslateDateTime(dtpTD.Value), "")
                End If
                If MyTagDataTable Is Nothing Then
                    Call DisplayPleaseWaitControl(frmWait, False)
                    MsgBox("UNABLE To Get BATCH DETAILS For THE DEFINED TAG " & vbCrLf & MyDataTable.Rows(0)("TagPath"), MsgBoxStyle.Information)
                    Exit Sub
                End If
                ' Samples with an empty value are dropped. If none are left, an empty table with
                ' the same columns is kept so the no-batches message below is shown.
                Dim drBatchRows() As System.Data.DataRow = MyTagDataTable.Select("TagValue IS NOT NULL AND TagValue <> ''")
                MyTagDataTable = If(drBatchRows.Length > 0, drBatchRows.CopyToDataTable, MyTagDataTable.Clone)
                ' Distinct TagValue gives each batch once; samples A, A, B produce two list
                ' entries.
                MyBatchDataTable = MyTagDataTable.DefaultView.ToTable(True, "TagValue")
                If MyBatchDataTable Is Nothing OrElse MyBatchDataTable.Rows.Count = 0 Then
                    Call DisplayPleaseWaitControl(frmWait, False)
                    MsgBox("NO BATCHES FOUND FOR THE SELECTED FILTER", MsgBoxStyle.Information)
                    cmdSearchBatch.Focus()
                    Exit Sub
                End If
                If cmbBHN.Items.Count > 0 Then
                    cmbBHN.Items.Clear()
                End If
                ' Index 0 is a prompt with Value 0. The items are anonymous objects bound through
                ' their Text and Value properties.
                cmbBHN.Items.Add(New With {.Text = "SELECT " & lblBHN.Text.ToUpper, .Value = 0, .Tag = String.Empty})
                For intI As Integer = 0 To MyBatchDataTable.Rows.Count - 1
                    cmbBHN.Items.Add(New With {.Text = MyBatchDataTable.Rows(intI)("TagValue"), .Value = MyBatchDataTable.Rows(intI)("TagValue"), .Tag = String.Empty})
                Next
                cmbBHN.DisplayMember = "Text"
                cmbBHN.ValueMember = "Value"
                ' A count of 2 means exactly one batch was found, so it is preselected; otherwise
                ' the prompt stays selected.
                If cmbBHN.Items.Count = 2 Then
                    cmbBHN.SelectedIndex = 1
                Else
                    cmbBHN.SelectedIndex = 0
                End If
                Call SetDropDownWidth(cmbBHN)
            Catch ex As Exception
                ' Any failure hides the wait control before reporting, as the early exits above
                ' do.
                Call DisplayPleaseWaitControl(frmWait, False)
                MsgBox("ERROR GETING BATCH NO" & vbCrLf & ex.Message)
            End Try
        Finally
            ' Finally runs on every path, including each Exit Sub, so a connection made above is
            ' always released.
            If HDAServer IsNot Nothing Then
                HDAServer.Disconnect()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the OPC HDA version, against a Proficy Historian connection. Samples carry
    ''' their reading in a Value column, and ReadTagValue takes one argument fewer.
    ''' </summary>
    Private Sub Batch_No_Populate_Proficy_Historian()
        Dim ServerConnectionPROFICY_HISTORIAN As Proficy.Historian.ClientAccess.API.ServerConnection = Nothing
        Dim strErrorSection(0) As String
        Try
            Try
                Try
                    ' No matching batch-tag row makes CopyToDataTable throw, which becomes Nothing
                    ' here and leads to the message below.
                    MyDataTable = Reports_Tag_DataTable.Select("ControlType=" & Control_Type.Batch_Tag & " And Isnull(TagConfigId, 0) <> 0").CopyToDataTable
                Catch ex As Exception
                    MyDataTable = Nothing
                End Try
                If MyDataTable Is Nothing Then
                    Call DisplayPleaseWaitControl(frmWait, False)
                    MsgBox("UNABLE TO GET BATCH TAG DETAILS", MsgBoxStyle.Information)
                    Exit Sub
                End If
                clsPROFICY_HISTORIAN = New ZalnoLix.clsPROFICY_HISTORIAN
                ' As above, only the first row's SourceServer is used, and a failed connection
                ' exits without a message.
                ServerConnectionPROFICY_HISTORIAN = clsPROFICY_HISTORIAN.ConnectPROFICY_HISTORIANServer(MyDataTable.Rows(0)("SourceServer"), True)
                If ServerConnectionPROFICY_HISTORIAN Is Nothing Then
                    Exit Sub
                End If
                ' OutEx carries any read error back instead of an exception.
                MyTagDataTable = clsPROFICY_HISTORIAN.ReadTagValue(MyDataTable, TranslateDateTime(dtpFD.Value), TranslateDateTime(dtpTD.Value), 60, ServerConnectionPROFICY_HISTORIAN, Nothing, String.Empty, True, OutEx)
                ' The log entry is written with "PROFICY_HISTORIAN" as its source, with or without
                ' an error message.
                If OutEx IsNot Nothing Then
                    Call WriteErrorLogFileXml("Batch", "PROFICY_HISTORIAN", "BatchNo", ZalnoLix.clsCryptography.Encrypt(MyDataTable.Rows(0)("SourceServer").ToString), ZalnoLix.clsCryptography.Encrypt(strQuery), TranslateDateTime(dtpFD.Value) & "," & TranslateDateTime(dtpTD.Value), OutEx.Message)
                    OutEx = Nothing
                Else
                    Call WriteErrorLogFileXml("Batch", "PROFICY_HISTORIAN", "BatchNo", ZalnoLix.clsCryptography.Encrypt(MyDataTable.Rows(0)("SourceServer").ToString), ZalnoLix.clsCryptography.Encrypt(strQuery), TranslateDateTime(dtpFD.Value) & "," & TranslateDateTime(dtpTD.Value), "")
                End If
                If MyTagDataTable Is Nothing Then
                    Call DisplayPleaseWaitControl(frmWait, False)
                    MsgBox("UNABLE To Get BATCH DETAILS For THE DEFINED TAG " & vbCrLf & MyDataTable.Rows(0)("TagPath"), MsgBoxStyle.Information)
                    Exit Sub
                End If
                ' Empty samples are dropped. With none left, an empty clone keeps the Value
                ' column, so the no-batches message is shown.
                Dim drBatchRows() As System.Data.DataRow = MyTagDataTable.Select("Value IS NOT NULL AND Value <> ''")
                MyTagDataTable = If(drBatchRows.Length > 0, drBatchRows.CopyToDataTable, MyTagDataTable.Clone)
                ' Distinct values give each batch once in the list.
                MyBatchDataTable = MyTagDataTable.DefaultView.ToTable(True, "Value")
                If MyBatchDataTable Is Nothing OrElse MyBatchDataTable.Rows.Count = 0 Then
                    Call DisplayPleaseWaitControl(frmWait, False)
                    MsgBox("NO BATCHES FOUND FOR THE SELECTED FILTER", MsgBoxStyle.Information)
                    cmdSearchBatch.Focus()
                    Exit Sub
                End If
                If cmbBHN.Items.Count > 0 Then
                    cmbBHN.Items.Clear()
                End If
                cmbBHN.Items.Add(New With {.Text = "SELECT " & lblBHN.Text.ToUpper, .Value = 0, .Tag = String.Empty})
                For intI As Integer = 0 To MyBatchDataTable.Rows.Count - 1
                    cmbBHN.Items.Add(New With {.Text = MyBatchDataTable.Rows(intI)("Value"), .Value = MyBatchDataTable.Rows(intI)("Value"), .Tag = String.Empty})
                Next
                cmbBHN.DisplayMember = "Text"
                cmbBHN.ValueMember = "Value"
                ' Exactly one batch beside the prompt is preselected.
                If cmbBHN.Items.Count = 2 Then
                    cmbBHN.SelectedIndex = 1
                Else
                    cmbBHN.SelectedIndex = 0
                End If
                Call SetDropDownWidth(cmbBHN)
            Catch ex As Exception
                Call DisplayPleaseWaitControl(frmWait, False)
                MsgBox("ERROR GETING BATCH NO" & vbCrLf & ex.Message)
            End Try
        Finally
            ' Disconnects on every exit path once a connection exists.
            If ServerConnectionPROFICY_HISTORIAN IsNot Nothing Then
                ServerConnectionPROFICY_HISTORIAN.Disconnect()
            End If
        End Try
    End Sub
End Class
