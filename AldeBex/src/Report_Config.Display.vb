' Builds the report designer view of one report from the SQLite configuration database and lets
' the user add tables and rubber-band select them. DisplayOperation clears every section panel,
' then for each tab page reads that section's tables, their cells and each cell's controls, and
' rebuilds them as nested TableLayoutPanel, FlowLayoutPanel and Label controls.
' cmdDynamicTable_Click writes a ready-made 2x2 table with four cells, controls and tags, then
' calls DisplayOperation to show it. The flpPH mouse and paint handlers share the selectionStart,
' selectionEnd, selection and blnmouseDown fields to draw a dashed drag rectangle and find the
' tables it touches.
Imports AldeBex_Class

Partial Public Class Report_Config
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Goes backwards because disposing a WinForms control also removes it from its parent's
    ''' Controls, which would shift the later indexes in a forward loop. Clear alone would only
    ''' detach the children without disposing them.
    ''' </summary>
    Private Sub ClearAndDispose(ByVal panel As Control)
        For i As Integer = panel.Controls.Count - 1 To 0 Step -1
            panel.Controls(i).Dispose()
        Next
        panel.Controls.Clear()
    End Sub

    ''' <summary>
    ''' The index chosen by the caller is selected only after every section has been rebuilt.
    ''' </summary>
    Public Sub DisplayOperation(Optional ByVal intActivePageIndex As Integer = 0)
        ClearAndDispose(flpPH)
        ClearAndDispose(flpPHL)
        ClearAndDispose(flpPHR)
        ClearAndDispose(flpRH)
        ClearAndDispose(flpDS)
        ClearAndDispose(flpRF)
        ClearAndDispose(flpPF)
        strTableIds = String.Empty
        ReportFormDataTable = Nothing

        Dim MyTabPage As TabPage
        Dim MyFLPanel As FlowLayoutPanel = Nothing
        Dim MyFLPanelCell As FlowLayoutPanel
        Dim MyTLPanel As TableLayoutPanel = Nothing
        Dim colWidth As Integer
        ' intVisibleTabs is the last tab index to load, inclusive: 0 To 6 covers seven tab pages,
        ' and the web report type covers only 0 To 2. tbReport must have at least that many pages.
        Dim intVisibleTabs As Integer = 6

        If intApplicationType = modDeclaration.enmApplicationType.Web_Report_Applicaiton Then
            intVisibleTabs = 2
        End If

        For p = 0 To intVisibleTabs
            ' The section key is the tab name without "tp", so a tab named tpPH matches rows whose
            ' ReportSection is 'PH'.
            strQuery = "Select * FROM Reports_Tables RT INNER JOIN Reports R On R.ReportId=RT.ReportId   
            WHERE RT.ReportId=" & lngRecordId & " AND ReportSection='" & tbReport.TabPages(p).Name.Replace("tp", String.Empty) & "' Order By ReportSection,TableSrNo"
            MyTableDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
            For index1 = 0 To MyTableDataTable.Rows.Count - 1
                ' The tab page and flow panel are found by name from the row's section, "tp" and
                ' "flp" plus the key. If either is missing, Find returns an empty array and (0)
                ' throws.
                MyTabPage = DirectCast(tbReport.Controls.Find("tp" & MyTableDataTable.Rows(index1).Item("ReportSection"), True)(0), TabPage)
                MyFLPanel = DirectCast(MyTabPage.Controls.Find("flp" & MyTableDataTable.Rows(index1).Item("ReportSection"), True)(0), FlowLayoutPanel)
                ' The column name is built from the section, so for PH the value comes from
                ' PHControlFlow. Appending "" turns DBNull into an empty string, so anything other
                ' than "H" gives top-down flow. Every table row in the section sets this again, so
                ' the last row's value is the one that applies.
                If MyTableDataTable.Rows(index1).Item(MyTableDataTable.Rows(index1).Item("ReportSection") & "ControlFlow") & "" = "H" Then
                    MyFLPanel.FlowDirection = FlowDirection.LeftToRight
                Else
                    MyFLPanel.FlowDirection = FlowDirection.TopDown
                End If

                intTableSrNo = MyTableDataTable.Rows(index1).Item("TableSrNo")

                AddTable(MyTabPage, MyTableDataTable.Rows(index1).Item("TableId"), MyTableDataTable.Rows(index1).Item("TableType"), MyTableDataTable.Rows(index1).Item("TableRows"), MyTableDataTable.Rows(index1).Item("TableCols"))
                ' Expects AddTable to have placed a TableLayoutPanel named tbl_ plus the TableId
                ' inside the section panel. Later steps hang cells and tooltips on it.
                MyTLPanel = DirectCast(MyFLPanel.Controls.Find("tbl_" & MyTableDataTable.Rows(index1).Item("TableId"), True)(0), TableLayoutPanel)

                ' This table tooltip text is reused as the first part of every cell and label
                ' tooltip in the table.
                strTempString = "Table: Srno:" & MyTableDataTable.Rows(index1).Item("TableSrNo")
                If MyTableDataTable.Rows(index1).Item("TableTitle") & "" <> String.Empty Then
                    strTempString = strTempString & vbNewLine & MyTableDataTable.Rows(index1).Item("TableTitle") & ""
                End If

                ToolTip1.SetToolTip(MyTLPanel, strTempString)

                ' A flow break makes the next table in the section panel start a new row or
                ' column.
                If MyTableDataTable.Rows(index1).Item("TableFlowBreak") = "1" Then
                    MyFLPanel.SetFlowBreak(MyTLPanel, True)
                End If

                MyCellDataTable = GetSQLiteDataTable("Select * FROM Reports_Tables_Cells WHERE TableId=" & MyTableDataTable.Rows(index1).Item("TableId"), strConfigDBName, True, Nothing)

                ' colWidth adds up CellWidth for the row-0 cells only and treats the total as a
                ' percentage of the section panel's width.
                colWidth = 0

                For index2 = 0 To MyCellDataTable.Rows.Count - 1
                    MyControlDataTable = GetSQLiteDataTable("Select * FROM Reports_Tables_Cells_Controls WHERE CellId=" & MyCellDataTable.Rows(index2).Item("CellId"), strConfigDBName, True, Nothing)
                    MyFLPanelCell = New FlowLayoutPanel
                    MyFLPanelCell.BorderStyle = BorderStyle.None
                    MyFLPanelCell.Name = "flp_" & MyCellDataTable.Rows(index2).Item("CellId")
                    MyFLPanelCell.Anchor = AnchorStyles.Top
                    MyFLPanelCell.FlowDirection = FlowDirection.TopDown
                    ' Each cell panel is kept 10 pixels shorter than the table that holds it.
                    MyFLPanelCell.Height = MyTLPanel.Height - 10

                    strTempString1 = "Cell Id:" & MyCellDataTable.Rows(index2).Item("CellId") & vbNewLine & "Col No:" & MyCellDataTable.Rows(index2).Item("ColumnNo") & vbNewLine & "Row No:" & MyCellDataTable.Rows(index2).Item("RowNo")
                    strTempString1 = strTempString & vbNewLine & strTempString1
                    AddHandler MyFLPanelCell.MouseDown, AddressOf ControlMouseDown
                    ToolTip1.SetToolTip(MyFLPanelCell, strTempString1)

                    ' The stored ColumnNo and RowNo give the cell's grid position in the table.
                    MyTLPanel.Controls.Add(MyFLPanelCell, MyCellDataTable.Rows(index2).Item("ColumnNo"), MyCellDataTable.Rows(index2).Item("RowNo"))

                    If MyCellDataTable.Rows(index2).Item("RowNo") = 0 Then colWidth = colWidth + MyCellDataTable.Rows(index2).Item("CellWidth")

                    For index3 = 0 To MyControlDataTable.Rows.Count - 1
                        lblLabel = New Label
                        lblLabel.Name = "lbl_" & MyControlDataTable(index3).Item("ControlId").ToString
                        lblLabel.AutoSize = True

                        ' The label's Tag keeps the raw ControlType value.
                        lblLabel.Tag = MyControlDataTable(index3).Item("ControlType").ToString

                        ToolTip1.SetToolTip(lblLabel, strTempString1)
                        AddHandler lblLabel.MouseDown, AddressOf ControlMouseDown

                        ' The LEFT OUTER JOIN keeps tag rows that have no Tag_Configuration match,
                        ' with a null TagPath. ORDER BY UnitId DESC LIMIT 1 keeps only the row
                        ' with the highest UnitId.
                        strQuery = "Select  ControlText,TagPath From Reports_Tables_Cells_Controls_Tags CCT
                            LEFT OUTER JOIN Tag_Configuration TC ON CCT.TagConfigId=TC.TagConfigId
                            WHERE ControlId=" & MyControlDataTable(index3).Item("ControlId").ToString & " ORDER BY  UnitId DESC LIMIT 1"

                        MyTempDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)

                        ' The label text comes from the first non-empty of TagPath and
                        ' ControlText, and otherwise from GetControlType. A control with no tag
                        ' row also falls back to GetControlType.
                        If MyTempDataTable.Rows.Count > 0 Then
                            If MyTempDataTable.Rows(0).Item("TagPath") & "" <> String.Empty Then
                                lblLabel.Text = MyTempDataTable.Rows(0).Item("TagPath")
                            ElseIf MyTempDataTable.Rows(0).Item("ControlText") & "" <> String.Empty Then
                                lblLabel.Text = MyTempDataTable.Rows(0).Item("ControlText")
                            Else
                                lblLabel.Text = GetControlType(MyControlDataTable(index3).Item("ControlType"))
                            End If
                        Else
                            lblLabel.Text = GetControlType(MyControlDataTable(index3).Item("ControlType"))
                        End If

                        If Not MyTempDataTable Is Nothing Then MyTempDataTable.Dispose()

                        MyFLPanelCell.Controls.Add(lblLabel)
                    Next
                Next


                ' Example: row-0 widths of 30 and 20 give 50, so an 800-pixel section panel makes
                ' the table 800 * 0.5 = 400 wide. With no row-0 cells, the table keeps its current
                ' width.
                If colWidth > 0 AndAlso Not MyTLPanel Is Nothing Then
                    MyTLPanel.Width = MyFLPanel.Width * (colWidth / 100)
                End If
            Next
        Next
        tbReport.SelectedIndex = intActivePageIndex
    End Sub

    Private Sub cmdDynamicTable_Click(sender As Object, e As EventArgs) Handles cmdDynamicTable.Click
        ' A zero lngRecordId means no report is loaded, so no table can be attached.
        If lngRecordId = 0 Then
            MsgBox("PLEASE SELECT OR CREATE REPORT", MsgBoxStyle.Information)
            cmdReports.Focus()
            Exit Sub
        End If

        ' The button's Tag is passed as the table type. The inserts below use intTempRecordId as
        ' the TableId, so they depend on that field holding the new table's id when AddTable
        ' returns.
        AddTable(tbReport.SelectedTab, 0, sender.Tag, 2, 2)

        ' Creates cell (row 0, column 0). Each cell's id from InsertSQLLiteRecordQuery becomes the
        ' CellId of its control, and that control's id becomes the ControlId of its tag row. Each
        ' of the four cells has CellWidth 50, so the two row-0 cells add up to 100 and
        ' DisplayOperation sizes the table to the full panel width.
        strQuery = "INSERT INTO Reports_Tables_Cells (TableId, ReportId, RowNo, RowSpan, ColumnNo, ColSpan, CellBgColor, CellBorder, CellAlignment, CellWidth, CellHeight, CellPadding, ControlAlignment, CellRotation, CreatedBy, ModifedBy, CellLeading, CellTextRise) VALUES (" & intTempRecordId & "," & lngRecordId & ",0,'0',0,'0','White','15','16','50','0','0,0,0,0','0','0','admin','admin','0','0')"
        CellId = InsertSQLLiteRecordQuery(strQuery, strConfigDBName, True)
        strQuery = "INSERT INTO Reports_Tables_Cells_Controls (CellId, ReportId, ControlType) VALUES (" & CellId & "," & lngRecordId & ",380)"
        ControlId = InsertSQLLiteRecordQuery(strQuery, strConfigDBName, True)
        strQuery = "INSERT INTO Reports_Tables_Cells_Controls_Tags(ControlId, ReportId, ControlText, ControlColor, ControlFonts, ControlFormat) VALUES (" & ControlId & "," & lngRecordId & ",'Log DateTime','Black','Arial, 10pt','dd/MM/yyyy HH:mm:ss')"
        InsertSQLLiteRecordQuery(strQuery, strConfigDBName, True)

        ' Cell (row 0, column 1), with the caption Tag.
        strQuery = "INSERT INTO Reports_Tables_Cells (TableId, ReportId, RowNo, RowSpan, ColumnNo, ColSpan, CellBgColor, CellBorder, CellAlignment, CellWidth, CellHeight, CellPadding, ControlAlignment, CellRotation, CreatedBy, ModifedBy, CellLeading, CellTextRise) VALUES (" & intTempRecordId & "," & lngRecordId & ",0,'0',1,'0','White','15','16','50','0','0,0,0,0','0','0','admin','admin','0','0')"
        CellId = InsertSQLLiteRecordQuery(strQuery, strConfigDBName, True)
        strQuery = "INSERT INTO Reports_Tables_Cells_Controls (CellId, ReportId, ControlType) VALUES (" & CellId & "," & lngRecordId & ",380)"
        ControlId = InsertSQLLiteRecordQuery(strQuery, strConfigDBName, True)
        strQuery = "INSERT INTO Reports_Tables_Cells_Controls_Tags(ControlId, ReportId, ControlText, ControlColor, ControlFonts, ControlFormat) VALUES (" & ControlId & "," & lngRecordId & ",'Tag','Black','Arial, 10pt','dd/MM/yyyy HH:mm:ss')"
        InsertSQLLiteRecordQuery(strQuery, strConfigDBName, True)

        ' Second row: cell (1, 0) and then cell (1, 1), each with an empty ControlText and its own
        ' ControlType.
        strQuery = "INSERT INTO Reports_Tables_Cells (TableId, ReportId, RowNo, RowSpan, ColumnNo, ColSpan, CellBgColor, CellBorder, CellAlignment, CellWidth, CellHeight, CellPadding, ControlAlignment, CellRotation, CreatedBy, ModifedBy, CellLeading, CellTextRise) VALUES (" & intTempRecordId & "," & lngRecordId & ",1,'0',0,'0','White','15','16','50','0','0,0,0,0','0','0','admin','admin','0','0')"
        CellId = InsertSQLLiteRecordQuery(strQuery, strConfigDBName, True)
        strQuery = "INSERT INTO Reports_Tables_Cells_Controls (CellId, ReportId, ControlType) VALUES (" & CellId & "," & lngRecordId & ",221)"
        ControlId = InsertSQLLiteRecordQuery(strQuery, strConfigDBName, True)
        strQuery = "INSERT INTO Reports_Tables_Cells_Controls_Tags(ControlId, ReportId, ControlText, ControlColor, ControlFonts, ControlFormat) VALUES (" & ControlId & "," & lngRecordId & ",'','Black','Arial, 10pt','dd/MM/yyyy HH:mm:ss')"
        InsertSQLLiteRecordQuery(strQuery, strConfigDBName, True)

        strQuery = "INSERT INTO Reports_Tables_Cells (TableId, ReportId, RowNo, RowSpan, ColumnNo, ColSpan, CellBgColor, CellBorder, CellAlignment, CellWidth, CellHeight, CellPadding, ControlAlignment, CellRotation, CreatedBy, ModifedBy, CellLeading, CellTextRise) VALUES (" & intTempRecordId & "," & lngRecordId & ",1,'0',1,'0','White','15','16','50','0','0,0,0,0','0','0','admin','admin','0','0')"
        CellId = InsertSQLLiteRecordQuery(strQuery, strConfigDBName, True)
        strQuery = "INSERT INTO Reports_Tables_Cells_Controls (CellId, ReportId, ControlType) VALUES (" & CellId & "," & lngRecordId & ",342)"
        ControlId = InsertSQLLiteRecordQuery(strQuery, strConfigDBName, True)
        strQuery = "INSERT INTO Reports_Tables_Cells_Controls_Tags(ControlId, ReportId, ControlText, ControlColor, ControlFonts, ControlFormat) VALUES (" & ControlId & "," & lngRecordId & ",'','Black','Arial, 10pt','dd/MM/yyyy HH:mm:ss')"
        InsertSQLLiteRecordQuery(strQuery, strConfigDBName, True)
        ' Rebuilds the whole view from the database so the new table appears, then selects tab
        ' index 1.
        DisplayOperation(1)
    End Sub

    Public Sub FlowLayoutPanel_Click(sender As Object, e As EventArgs)
        ' The sender must be a cell whose parent is a TableLayoutPanel, otherwise DirectCast
        ' throws.
        Dim tableLayout As TableLayoutPanel = DirectCast(sender.Parent, TableLayoutPanel)
        Dim index As Point = GetRowColIndex(tableLayout).Value

        ' Shows the X and Y of the returned point, followed by the sender's Name.
        MessageBox.Show("Cell chosen: (" + index.X.ToString() + ", " + index.Y.ToString() + ")" + sender.Name)
    End Sub

#Region "Mouse Events"

    ''' <summary>
    ''' Checks only the direct children of flpPH that are TableLayoutPanels, against the current
    ''' selection rectangle. Ids becomes a comma-separated list of names, such as "tbl_5,tbl_9".
    ''' </summary>
    Private Sub GetSelectedTables()
        Dim MainTable As List(Of TableLayoutPanel) = New List(Of TableLayoutPanel)
        Dim Ids As String = String.Empty
        For Each ctrl As Control In flpPH.Controls
            If TypeOf ctrl Is TableLayoutPanel Then
                Dim tblPanel As TableLayoutPanel = DirectCast(ctrl, TableLayoutPanel)

                If selection.IntersectsWith(ctrl.Bounds) Then
                    If Ids <> String.Empty Then
                        Ids = Ids & ","
                    End If
                    MainTable.Add(tblPanel)
                    Ids = Ids & ctrl.Name.ToString
                End If
            End If
        Next
    End Sub

    Private Sub flpPH_MouseDown(sender As Object, e As MouseEventArgs) Handles flpPH.MouseDown
        ' The start point is the cursor position converted to the panel's client area, not
        ' e.Location, so it matches the table bounds and the panel's paint.
        selectionStart = flpPH.PointToClient(Control.MousePosition)
        ' This flag lets MouseMove update the selection and Paint draw it only while the button is
        ' held.
        blnmouseDown = True
    End Sub

    Private Sub flpPH_MouseUp(sender As Object, e As MouseEventArgs) Handles flpPH.MouseUp
        ' The flag is cleared before the repaint, so the dashed rectangle disappears. The hit test
        ' then uses the final rectangle.
        blnmouseDown = False
        SetSelectionRect()
        Invalidate()
        flpPH.Invalidate()

        GetSelectedTables()
    End Sub

    Private Sub flpPH_MouseMove(sender As Object, e As MouseEventArgs) Handles flpPH.MouseMove
        If blnmouseDown Then
            ' Both the form and the panel are invalidated so the rectangle is redrawn at its new
            ' size on every move.
            selectionEnd = flpPH.PointToClient(Control.MousePosition)
            SetSelectionRect()
            Invalidate()
            flpPH.Invalidate()
        End If
    End Sub


    Private Sub flpPH_Paint(sender As Object, e As PaintEventArgs) Handles flpPH.Paint
        MyBase.OnPaint(e)

        ' The dashed outline is drawn only while a drag is in progress.
        If blnmouseDown Then
            Using p As New Pen(Color.Black, 1)
                p.DashStyle = Drawing2D.DashStyle.Dash
                e.Graphics.DrawRectangle(p, selection)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Normalises the rectangle so its width and height are never negative, whatever the drag
    ''' direction. Example: start (100,40) and end (60,90) give x 60, y 40, width 40, height 50.
    ''' </summary>
    Private Sub SetSelectionRect()
        Dim x As Integer = If(selectionStart.X > selectionEnd.X, selectionEnd.X, selectionStart.X)
        Dim y As Integer = If(selectionStart.Y > selectionEnd.Y, selectionEnd.Y, selectionStart.Y)
        Dim w As Integer = If(selectionStart.X > selectionEnd.X, selectionStart.X - selectionEnd.X, selectionEnd.X - selectionStart.X)
        Dim h As Integer = If(selectionStart.Y > selectionEnd.Y, selectionStart.Y - selectionEnd.Y, selectionEnd.Y - selectionStart.Y)

        selection = New Rectangle(x, y, w, h)
    End Sub


    Private Sub Report_Config_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        ' Closing this form makes the parent window's dashboard table visible again.
        MDIParent1.tblDashBoard.Visible = True
    End Sub
#End Region


End Class
