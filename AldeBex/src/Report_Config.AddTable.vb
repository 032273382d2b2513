' Lets the report designer add grid tables to the selected report section tab and builds the
' right-click menu used to edit them. The button handler asks for column and row counts, works out
' the real row count from the button's Tag, and passes it to AddTable. AddTable saves a
' Reports_Tables record in the SQLite config database, unless an existing id is given, and places
' a TableLayoutPanel named "tbl_" plus that id in the tab's flow panel. It also hooks
' ControlMouseDown, which rebuilds the context menu from the cell and control records on a right
' click. Form fields such as lngRecordId, intTableSrNo, intTempRecordId, tblLayout, control,
' cellPos and CellId carry state between these steps, and lngRecordId must be nonzero before any
' table is added.
Imports System.Data.SQLite
Imports OpcNetApi
Imports ClosedXML.Excel
Imports NPOI
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util
Imports AldeBex_Class

Partial Public Class Report_Config
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared by all seven table buttons. Each button's Tag (DAT, SUT, MKT, SPT, EVT or another
    ''' value) becomes the table type passed to AddTable. Nothing is created until a report record
    ''' is selected.
    ''' </summary>
    Private Sub cmdTable_Click(sender As Object, e As EventArgs) Handles cmdTable.Click, cmdSummaryTable.Click, cmdDataTable.Click, cmdMKTTable.Click, cmdSplitTable.Click, cmdPivotDate.Click, cmdEventTable.Click
        If lngRecordId = 0 Then
            MsgBox("PLEASE SELECT OR CREATE REPORT", MsgBoxStyle.Information)
            cmdReports.Focus()
            Exit Sub
        End If

        Dim rows As String = "1"
        Dim cols As String = "1"
        PivotDateCols = 0
        Dim PivotDateRows As String = String.Empty
        If sender.Name = "cmdAlarm" Then
            cols = InputBox("Enter No of Columns: -", "Enter Columns", 5)
        Else
            cols = InputBox("Enter No of Columns: -", "Enter Columns", 1)
        End If
        ' Cancelling the InputBox returns an empty string, which aborts without creating anything.
        ' Non-numeric input also aborts.
        If cols = String.Empty Then Exit Sub
        If Not IsNumeric(cols) Then
            MsgBox("PLEASE ENTER NUMBERIC VALUES", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' Only these four buttons ask for a row count. The other buttons keep rows at "1" unless
        ' the Tag switch below replaces it.
        If (sender.name.ToString = "cmdTable") Or (sender.name.ToString = "cmdSummaryTable") Or (sender.name.ToString = "cmdSplitTable") Or (sender.name.ToString = "cmdDataTable") Then
            If sender.name.ToString = "cmdSummaryTable" Then
                strSummaryTableHeaderRows = InputBox("Enter No of Header Rows: -", "Enter Rows", 1)
                rows = InputBox("Enter No of Summary Rows: -", "Enter Rows", 1)
            ElseIf sender.name.ToString = "cmdSplitTable" Then
                rows = InputBox("Enter No of Split Section: -", "Enter Split Section", 1)
            ElseIf sender.name.ToString = "cmdDataTable" Then
                rows = InputBox("Enter No of Header Rows: -", "Enter Rows", 1)
            Else
                rows = InputBox("Enter No of Rows: -", "Enter Rows", 1)
            End If
            If rows = String.Empty Then Exit Sub
            If Not IsNumeric(rows) Then
                MsgBox("PLEASE ENTER NUMBERIC VALUES", MsgBoxStyle.Information)
                Exit Sub
            End If
        End If

        ' Turns the entered count into the grid's actual row count. DAT adds one row to the header
        ' rows, so 2 becomes 3. SUT keeps the entered summary count in strSummaryTableRows for the
        ' INSERT. With more than one header row it adds the header rows plus one, so 4 summary and
        ' 2 header rows give 7; otherwise it adds 2, so 4 gives 6. SPT doubles the split sections,
        ' so 3 gives 6. MKT and EVT are fixed at 2 rows.
        If sender.Tag = "DAT" Then
            rows = Convert.ToInt32(rows) + 1
        ElseIf sender.Tag = "SUT" Then
            strSummaryTableRows = rows
            If Val(strSummaryTableHeaderRows) > 1 Then
                rows = Val(rows) + Val(strSummaryTableHeaderRows) + 1
            Else
                rows = Val(rows) + 2
            End If
        ElseIf sender.Tag = "MKT" Then
            rows = 2
        ElseIf sender.Tag = "SPT" Then
            rows = Val(rows) * 2
        ElseIf sender.Tag = "EVT" Then
            rows = 2
        End If

        ' TableId 0 tells AddTable to insert a new database record rather than rebuild a saved
        ' one.
        AddTable(tbReport.SelectedTab, 0, sender.Tag, CInt(rows), CInt(cols))
    End Sub
    ''' <summary>
    ''' Maps the selected tab index to the section code stored in Reports_Tables.ReportSection. Web
    ''' report applications have three sections and other applications seven. An index with no match
    ''' returns an empty string.
    ''' </summary>
    Private Function GetReportSection() As String

        GetReportSection = String.Empty
        If intApplicationType = modDeclaration.enmApplicationType.Web_Report_Applicaiton Then
            If tbReport.SelectedIndex = 0 Then
                GetReportSection = "RH"
            End If
            If tbReport.SelectedIndex = 1 Then
                GetReportSection = "DS"
            End If
            If tbReport.SelectedIndex = 2 Then
                GetReportSection = "RF"
            End If
        Else
            If tbReport.SelectedIndex = 0 Then
                GetReportSection = "PH"
            End If
            If tbReport.SelectedIndex = 1 Then
                GetReportSection = "PHL"
            End If
            If tbReport.SelectedIndex = 2 Then
                GetReportSection = "PHR"
            End If
            If tbReport.SelectedIndex = 3 Then
                GetReportSection = "RH"
            End If
            If tbReport.SelectedIndex = 4 Then
                GetReportSection = "DS"
            End If
            If tbReport.SelectedIndex = 5 Then
                GetReportSection = "RF"
            End If
            If tbReport.SelectedIndex = 6 Then
                GetReportSection = "PF"
            End If
        End If
    End Function
    ''' <summary>
    ''' Maps the selected tab index to a section display title, following the same application-type
    ''' split. An index with no match returns an empty string.
    ''' </summary>
    Private Function GetReportSectionTitle() As String

        GetReportSectionTitle = String.Empty
        If intApplicationType = modDeclaration.enmApplicationType.Web_Report_Applicaiton Then
            If tbReport.SelectedIndex = 0 Then
                GetReportSectionTitle = "Report Header"
            End If
            If tbReport.SelectedIndex = 1 Then
                GetReportSectionTitle = "Log Section"
            End If
            If tbReport.SelectedIndex = 2 Then
                GetReportSectionTitle = "Report Footer"
            End If
        Else
            If tbReport.SelectedIndex = 0 Then
                GetReportSectionTitle = "Page Header"
            End If
            If tbReport.SelectedIndex = 1 Then
                GetReportSectionTitle = "Report Header"
            End If
            If tbReport.SelectedIndex = 2 Then
                GetReportSectionTitle = "Log Section"
            End If
            If tbReport.SelectedIndex = 3 Then
                GetReportSectionTitle = "Report Footer"
            End If
            If tbReport.SelectedIndex = 4 Then
                GetReportSectionTitle = "Page Footer"
            End If
        End If
    End Function
    ''' <summary>
    ''' Finds the tab's flow panel by replacing "tp" with "flp" in the tab name; Find(...)(0) throws
    ''' if no such panel exists. It counts the "tbl_" tables already inside, starting from 1, so the
    ''' result is the serial number for the next table: with two tables present it returns 3.
    ''' </summary>
    Private Function GetTableCount(objTabPage As TabPage) As Integer
        GetTableCount = 1
        Dim objFlowLayoutPanel As FlowLayoutPanel = objTabPage.Controls.Find(objTabPage.Name.ToString.Replace("tp", "flp"), True)(0)
        For Each tblLayout As Control In objFlowLayoutPanel.Controls
            If tblLayout.Name.StartsWith("tbl_") Then GetTableCount = GetTableCount + 1
        Next
    End Function
    ''' <summary>
    ''' With TableId 0 it inserts a new Reports_Tables row and uses the returned id. Otherwise it
    ''' rebuilds the panel for an existing id, and in that case intTableSrNo is left as it was.
    ''' </summary>
    Public Sub AddTable(ByVal tbPage As TabPage, ByVal TableId As Long, ByVal strTableType As String, Optional intRows As Integer = 1, Optional intCols As Integer = 1)
        'Store Table Information in Database
        If TableId = 0 Then
            intTableSrNo = GetTableCount(tbPage)
            strQuery = " INSERT INTO Reports_Tables(ReportId, TableType, ReportSection, TableSrNo, TableRows, TableCols,SummaryTableRows)"
            ' Only the table type is quote-escaped. The other values are numbers or fixed section
            ' codes.
            strQuery = strQuery & " VALUES (" & lngRecordId & ",'" & Replace(strTableType, "'", "''") & "','" & GetReportSection() & "'," & intTableSrNo & "," & intRows & "," & intCols & ""
            ' SummaryTableRows holds the entered summary row count only for summary tables; every
            ' other type stores 0.
            If strTableType = "SUT" Then
                strQuery = strQuery & "," & Val(strSummaryTableRows) & ")"
            Else
                strQuery = strQuery & ",0)"
            End If
            ' The value returned by the insert becomes the table's record id. A 0 means the insert
            ' failed.
            intTempRecordId = InsertSQLLiteRecordQuery(strQuery, strConfigDBName, True)
        Else
            intTempRecordId = TableId
        End If
        ' No panel is built without a valid record id.
        If intTempRecordId = 0 Then Exit Sub
        ' Create a TableLayoutPanel control

        tblLayout = New TableLayoutPanel()
        tblLayout.RowCount = intRows
        tblLayout.ColumnCount = intCols
        tblLayout.Tag = intTableSrNo
        ' The panel height gives each row 75 pixels, matching the RowHeight used below.
        tblLayout.Height = 75 * intRows
        objFlowLayoutPanel = tbPage.Controls.Find(tbPage.Name.Replace("tp", "flp"), True)(0)

        tblLayout.RowStyles.Add(New RowStyle(SizeType.Absolute))
        tblLayout.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        ' The "tbl_" prefix plus record id ties the panel to its database row. GetTableCount,
        ' ControlMouseDown and the delete and where-condition menu names all depend on this
        ' prefix.
        tblLayout.Name = "tbl_" & intTempRecordId
        ' This overwrites the serial number set in Tag earlier, so Tag ends up holding the table
        ' type; ControlMouseDown reads it to detect EVT tables.
        tblLayout.Tag = strTableType
        tblLayout.CellBorderStyle = TableLayoutPanelCellBorderStyle.[Single]

        Dim RowHeight As Integer = 75
        ' The percentage is stored in an Integer, so it is rounded: 3 columns give 33 each. IIf
        ' prevents division by zero when there are no columns.
        Dim ColWidth As Integer = 100 / IIf(intCols = 0, 1, intCols)
        ' Reuses the style entries that already exist, such as the one added above, and appends
        ' the rest, so every row gets an absolute 75 pixel style.
        For ctr As Integer = 0 To tblLayout.RowCount - 1
            If tblLayout.RowStyles.Count > ctr Then
                tblLayout.RowStyles(ctr).SizeType = SizeType.Absolute
                tblLayout.RowStyles(ctr).Height = RowHeight
            Else
                tblLayout.RowStyles.Add(New RowStyle(SizeType.Absolute, RowHeight))
            End If
        Next
        ' Each column gets an equal percentage share, reusing the existing style entries before
        ' appending new ones.
        For selCol As Integer = 0 To tblLayout.ColumnCount - 1
            If tblLayout.ColumnStyles.Count > selCol Then
                tblLayout.ColumnStyles(selCol).SizeType = SizeType.Percent
                tblLayout.ColumnStyles(selCol).Width = ColWidth
            Else
                tblLayout.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, ColWidth))
            End If
        Next
        ' The table is 100 pixels narrower than the flow panel, and Left puts half of that gap, 50
        ' pixels, on the left side.
        tblLayout.Width = objFlowLayoutPanel.Width - 100
        tblLayout.Left = (objFlowLayoutPanel.Width - tblLayout.Width) / 2
        ' Left and double clicks go to the table handlers, and MouseDown drives the right-click
        ' menu built in ControlMouseDown.
        AddHandler tblLayout.MouseClick, AddressOf Me.tblLayout_MouseClick
        AddHandler tblLayout.MouseDoubleClick, AddressOf Me.tblLayout_MouseDoubleClick
        AddHandler tblLayout.MouseDown, AddressOf Me.ControlMouseDown
        objFlowLayoutPanel.Controls.Add(tblLayout)
    End Sub

    ''' <summary>
    ''' Every press stores the mouse location. A left press does nothing more. A right press
    ''' rebuilds the dynamic part of contextProperties for the table or cell under the pointer and
    ''' attaches it to the table.
    ''' </summary>
    Public Sub ControlMouseDown(sender As Object, e As MouseEventArgs)
        mouseDownLocation = New Point(e.X, e.Y)

        Dim intLeft = 0
        Dim ControlType As Integer = 0
        ' introw stays -1 while the menu is being built and is set to 0 once a right click has
        ' been handled.
        introw = -1
        Select Case e.Button
            Case MouseButtons.Left   ' left button
            'Do nothing
            Case MouseButtons.Right   ' right button
                CellId = 0
                Dim ctr As Integer
                ' Loops backwards so RemoveAt does not shift items that have not been checked yet.
                ' It removes the "mnu_" control items and the fixed-text items added by the
                ' previous right click, and leaves any other menu items in place.
                For ctr = contextProperties.Items.Count - 1 To 0 Step -1
                    If contextProperties.Items(ctr).Name.ToString.Contains("mnu_") Then
                        contextProperties.Items.RemoveAt(ctr)
                    ElseIf contextProperties.Items(ctr).Text = "Delete Table" Then
                        contextProperties.Items.RemoveAt(ctr)
                    ElseIf contextProperties.Items(ctr).Text = "Delete Row" Then
                        contextProperties.Items.RemoveAt(ctr)
                    ElseIf contextProperties.Items(ctr).Text = "Delete Column" Then
                        contextProperties.Items.RemoveAt(ctr)
                    ElseIf contextProperties.Items(ctr).Text = "Where Condition Setting" Then
                        contextProperties.Items.RemoveAt(ctr)
                    ElseIf contextProperties.Items(ctr).Text = "Where Condition For Event_Start_Time" Then
                        contextProperties.Items.RemoveAt(ctr)
                    ElseIf contextProperties.Items(ctr).Text = "Where Condition For Event_End_Time" Then
                        contextProperties.Items.RemoveAt(ctr)
                    End If
                Next
                ' Finds the table and cell from the sender. If the sender is the table, it
                ' hit-tests for the cell. If it is a cell panel ("flp_"), its parent is the table.
                ' If it is a label ("lbl_"), its parent is the cell and the cell's parent is the
                ' table.
                If sender.Name.ToString.Contains("tbl_") Then
                    tblLayout = sender
                    Dim cellPosHit As Point? = GetRowColIndex(tblLayout)
                    cellPos = cellPosHit.GetValueOrDefault()
                    ' GetControlFromPosition takes the column first, so cellPos holds the row in X
                    ' and the column in Y, the same order used when cellPos is read from RowNo and
                    ' ColumnNo below. An empty cell or a missed hit gives Nothing.
                    control = If(cellPosHit.HasValue, tblLayout.GetControlFromPosition(cellPos.Y, cellPos.X), Nothing)
                ElseIf sender.Name.ToString.Contains("flp_") Then
                    control = sender
                    tblLayout = sender.Parent
                ElseIf sender.Name.ToString.Contains("lbl_") Then
                    control = sender.Parent
                    tblLayout = control.Parent
                End If


                If control IsNot Nothing Then

                    mnuTableCell.Visible = True
                    ' The cell id is the cell panel's name without "flp_". The LEFT JOIN returns
                    ' the cell row even when the cell has no controls; in that case ControlId and
                    ' ControlType are null.
                    strQuery = "Select ControlId,ControlType,RowNo,ColumnNo,ControlId  
                    FROM Reports_Tables_Cells RTC 
                    LEFT OUTER JOIN Reports_Tables_Cells_Controls RTCC ON RTC.CellId=RTCC.CellId
                    WHERE RTC.CellId=" & control.Name.ToString.Replace("flp_", String.Empty) & " Order By ControlId"
                    MyDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
                    If MyDataTable.Rows.Count > 0 Then
                        ' CellId is set only when the cell record exists, so it stays 0 otherwise.
                        CellId = control.Name.ToString.Replace("flp_", String.Empty)
                        cellPos = New Point(MyDataTable.Rows(0)("RowNo"), MyDataTable.Rows(0)("ColumnNo"))
                        ' A null ControlType falls back to TextLabel.
                        If MyDataTable.Rows(0)("ControlType") & "" <> String.Empty Then
                            ControlType = MyDataTable.Rows(0)("ControlType")
                        Else
                            ControlType = Control_Type.TextLabel
                        End If
                    End If

                    ' Builds one menu item per control in the cell. For a row without a control,
                    ' converting the null ControlType throws inside the Try and the empty Catch
                    ' skips it, so no item is added for it.
                    For intCtr As Integer = 0 To MyDataTable.Rows.Count - 1
                        ObjToolStripMenuItem = New ToolStripMenuItem
                        If MyDataTable(intCtr)("ControlId") & "" <> String.Empty Then
                            ' Reads only the most recent tag row of the control. The item text
                            ' prefers TagPath, then ControlText, then the control type name.
                            strQuery = "Select  ControlText,TagPath From Reports_Tables_Cells_Controls_Tags CCT
                            LEFT OUTER JOIN Tag_Configuration TC ON CCT.TagConfigId=TC.TagConfigId
                            WHERE ControlId=" & MyDataTable(intCtr)("ControlId").ToString & " ORDER BY  ControlTagId DESC LIMIT 1"
                            MyTempDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
                            If MyTempDataTable.Rows.Count > 0 Then
                                If MyTempDataTable.Rows(0)("TagPath") & "" <> String.Empty Then
                                    ObjToolStripMenuItem.Text = MyTempDataTable.Rows(0)("TagPath")
                                ElseIf MyTempDataTable.Rows(0)("ControlText") & "" <> String.Empty Then
                                    ObjToolStripMenuItem.Text = MyTempDataTable.Rows(0)("ControlText")
                                Else
                                    ObjToolStripMenuItem.Text = GetControlType(MyDataTable.Rows(intCtr)("ControlType").ToString)
                                End If
                            Else
                                ObjToolStripMenuItem.Text = GetControlType(MyDataTable.Rows(intCtr)("ControlType").ToString)
                            End If
                            If MyTempDataTable IsNot Nothing Then MyTempDataTable.Dispose()
                            ' The "mnu_" prefix lets the next right click find and remove this
                            ' item.
                            ObjToolStripMenuItem.Name = "mnu_" & MyDataTable.Rows(intCtr)("ControlId").ToString()
                        End If


                        Try
                            ControlType = MyDataTable.Rows(intCtr)("ControlType")
                            ObjSubMenuItem = New ToolStripMenuItem
                            If ControlType = Control_Type.Graph Then
                                ObjSubMenuItem.Text = " Graph Settings"
                            Else
                                ObjSubMenuItem.Text = " Update Settings"
                            End If
                            ' The name prefix (al_, au_, gl_, tag_ or ctl_) plus the ControlId
                            ' tells mnuTableProperties_Click which settings dialog to open and for
                            ' which control; Tag carries the numeric type.
                            If ControlType = Control_Type.AlarmTag Then
                                ObjSubMenuItem.Name = "al_" & MyDataTable.Rows(intCtr)("ControlId").ToString
                            ElseIf ControlType = Control_Type.AuditTag Then
                                ObjSubMenuItem.Name = "au_" & MyDataTable.Rows(intCtr)("ControlId").ToString
                            ElseIf ControlType = Control_Type.Graph Then
                                ObjSubMenuItem.Name = "gl_" & MyDataTable.Rows(intCtr)("ControlId").ToString
                            ElseIf ControlType = Control_Type.TagId Then
                                ObjSubMenuItem.Name = "tag_" & MyDataTable.Rows(intCtr)("ControlId").ToString
                            Else
                                ObjSubMenuItem.Name = "ctl_" & MyDataTable.Rows(intCtr)("ControlId").ToString
                            End If
                            ObjSubMenuItem.Tag = MyDataTable.Rows(intCtr)("ControlType").ToString
                            AddHandler ObjSubMenuItem.Click, AddressOf Me.mnuTableProperties_Click
                            ObjToolStripMenuItem.DropDownItems.Add(ObjSubMenuItem)

                            ObjSubMenuItem = New ToolStripMenuItem
                            ObjSubMenuItem.Text = "Delete Control"
                            ' The "del_" prefix marks a control deletion for
                            ' mnuDeleteControl_Click.
                            ObjSubMenuItem.Name = "del_" & MyDataTable.Rows(intCtr)("ControlId").ToString
                            AddHandler ObjSubMenuItem.Click, AddressOf Me.mnuDeleteControl_Click
                            ObjToolStripMenuItem.DropDownItems.Add(ObjSubMenuItem)
                            contextProperties.Items.Add(ObjToolStripMenuItem)
                        Catch ex As Exception

                        End Try

                    Next
                Else
                    ' Hides the cell menu when the click did not resolve to a cell.
                    mnuTableCell.Visible = False
                End If

                ''Condition setting for Event List Table
                ObjSubMenuItem = New ToolStripMenuItem
                ' Added for every table. The name replaces "tbl_" with "whr_", so the handler
                ' receives the table's record id.
                ObjSubMenuItem.Text = "Where Condition Setting"
                ObjSubMenuItem.Name = tblLayout.Name.ToString.Replace("tbl_", "whr_")
                AddHandler ObjSubMenuItem.Click, AddressOf Me.mnuTableProperties_Click
                contextProperties.Items.Add(ObjSubMenuItem)

                ' Event tables get two extra where-condition items. Both share the same "whr_"
                ' name and differ only in their Text.
                If tblLayout.Tag.ToString.Trim.ToUpper = "EVT" Then
                    'if table type = Event List Table Then
                    ObjSubMenuItem = New ToolStripMenuItem
                    ObjSubMenuItem.Text = "Where Condition For Event_Start_Time"
                    ObjSubMenuItem.Name = tblLayout.Name.ToString.Replace("tbl_", "whr_")
                    AddHandler ObjSubMenuItem.Click, AddressOf Me.mnuTableProperties_Click
                    contextProperties.Items.Add(ObjSubMenuItem)

                    ObjSubMenuItem = New ToolStripMenuItem
                    ObjSubMenuItem.Text = "Where Condition For Event_End_Time"
                    ObjSubMenuItem.Name = tblLayout.Name.ToString.Replace("tbl_", "whr_")
                    AddHandler ObjSubMenuItem.Click, AddressOf Me.mnuTableProperties_Click
                    contextProperties.Items.Add(ObjSubMenuItem)
                End If

                ObjSubMenuItem = New ToolStripMenuItem
                ObjSubMenuItem.Text = "Delete Table"
                ' The menu name is the table name itself, "tbl_" plus its id. The row and column
                ' items below prefix the cell name with "R_" or "C_", so mnuDeleteControl_Click
                ' can tell the three deletions apart.
                ObjSubMenuItem.Name = tblLayout.Name.ToString
                AddHandler ObjSubMenuItem.Click, AddressOf Me.mnuDeleteControl_Click
                contextProperties.Items.Add(ObjSubMenuItem)

                If control IsNot Nothing Then
                    ObjSubMenuItem = New ToolStripMenuItem
                    ObjSubMenuItem.Text = "Delete Row"
                    ObjSubMenuItem.Name = "R_" & control.Name.ToString
                    AddHandler ObjSubMenuItem.Click, AddressOf Me.mnuDeleteControl_Click
                    contextProperties.Items.Add(ObjSubMenuItem)

                    ObjSubMenuItem = New ToolStripMenuItem
                    ObjSubMenuItem.Text = "Delete Column"
                    ObjSubMenuItem.Name = "C_" & control.Name.ToString
                    AddHandler ObjSubMenuItem.Click, AddressOf Me.mnuDeleteControl_Click
                    contextProperties.Items.Add(ObjSubMenuItem)
                End If

                ' The rebuilt menu is attached to the resolved table so it opens for this right
                ' click.
                tblLayout.ContextMenuStrip = contextProperties
                introw = 0
        End Select
    End Sub

End Class
