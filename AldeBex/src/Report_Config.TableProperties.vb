Imports Microsoft.VisualBasic.ApplicationServices
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports AldeBex_Class
Imports AldeBex_Functions
Imports System.Drawing.Printing
Imports Microsoft.Win32
Imports System.IO

Partial Public Class Report_Config
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' One handler serves every menu entry. The entry's name prefix picks the tag, graph, filter or
    ''' table property editor.
    ''' </summary>
    Private Sub mnuTableProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAddControl.Click, mnuTableCell.Click, mnuTable.Click

        ' Contains, not StartsWith, picks the branch, and the tag test runs first. A name
        ' containing "tag_", "al_" or "au_" goes here even if it also contains "gl_" or "whr_".
        If sender.name.ToString.Contains("tag_") Or sender.name.ToString.Contains("al_") Or sender.name.ToString.Contains("au_") Then
            '
            'Get corresponding lable control for the corresponding tag selected

            strControlName = sender.name.ToString.Replace("tag_", "lbl_").Replace("al_", "lbl_").Replace("au_", "lbl_").Replace("gl_", "lbl_")
            'Show ucTagConfig Control
            objTagConfig.Visible = True
            objTagConfig.frmActiveForm = Me
            'Set The tag label control
            objTagConfig.lblTagLabel = DirectCast(tbReport.SelectedTab.Controls.Find(strControlName, True)(0), Label)
            'Set the control id name-Could be tag id or field Id
            objTagConfig.lngControlId = CLng(strControlName.Replace("lbl_", String.Empty))
            objTagConfig.lngRecordId = Me.lngRecordId
            objTagConfig.intControlType = CInt(sender.Tag)
            'Identify the Tag Group
            objTagConfig.strTagGroup = CType(cmbReportType.SelectedValue, String)
            'Set Property Label With Id of Control
            'Id of Control used to identify it in TagConfig table
            objTagConfig.lblReportName.Text = "Control Id: -" & CType(objTagConfig.lngControlId, String)
            'Set the type of control as being a graph control
            objGraph.intControlType = Control_Type.Graph
            objTagConfig.strReportType = CType(cmbReportType.SelectedValue, String)
            'Loads Resposible Controls
            objTagConfig.Timer1.Enabled = True
            objTagConfig.BringToFront()

        ElseIf sender.name.ToString.Contains("gl_") Then

            ' The rest of the name after "gl_" must be numeric, or CLng throws.
            objGraph.lngControlId = CLng(sender.name.ToString.Replace("gl_", String.Empty))
            objGraph.lngRecordId = Me.lngRecordId
            objGraph.intControlType = Control_Type.Graph
            objGraph.strReportType = CType(cmbReportType.SelectedValue, String)
            objGraph.Location = New Point(5, 8)
            objGraph.Visible = True
            objGraph.Timer1.Enabled = True
            objGraph.BringToFront()

        ElseIf sender.name.ToString.Contains("whr_") Then


            'Show ucTagConfig Control
            objWhereClause.Visible = True
            objWhereClause.frmActiveForm = Me
            objWhereClause.txtTableId.Text = sender.name.ToString.Replace("whr_", String.Empty)

            ' This matches on the item's ToString, which for a menu item is its Text, not its
            ' Name.
            If sender.ToString.Contains("Event_Start_Time") Then
                objWhereClause.Name = "Event_Start_Time"
                objWhereClause.Tag = "EventStartTime"
            ElseIf sender.ToString.Contains("Event_End_Time") Then
                objWhereClause.Name = "Event_End_Time"
                objWhereClause.Tag = "EventEndTime"
            Else
                objWhereClause.Name = "RC"
            End If
            'Loads Resposible Controls
            objWhereClause.Timer1.Enabled = True
            objWhereClause.BringToFront()

        Else

            Dim strUnit As String = String.Empty

            'Where no sure if it is a control,cell or table that was right clicked on
            objPropertiesClass = New TableCellControlProperties(Me, lngRecordId, CType(cmbReportType.SelectedValue, String), CType(cmbUnit.SelectedValue, String))
            ' The section is set before branching because a new properties object is built on
            ' every click that reaches here.
            objPropertiesClass.ReportSection = GetReportSection()

            'Check if its a control has been clicked on
            If sender.name.ToString.Contains("ctl_") Then

                'Show ucTagConfig Control
                objTagConfig.Visible = True
                objTagConfig.frmActiveForm = Me

                objTagConfig.lngRecordId = Me.lngRecordId

                objTagConfig.lngControlId = CLng(sender.name.Replace("ctl_", String.Empty))

                'Set Property label With Id of Control
                objTagConfig.lblReportName.Text = "Control Id: -" & CType(objTagConfig.lngControlId, String)

                objTagConfig.intControlType = CInt(sender.Tag)

                objTagConfig.strReportType = CType(cmbReportType.SelectedValue, String)
                ' A label named lbl_<id> must exist on the selected tab, or indexing the empty
                ' Find result throws.
                objTagConfig.lblTagLabel = DirectCast(tbReport.SelectedTab.Controls.Find(sender.name.Replace("ctl_", "lbl_"), True)(0), Label)

                'Loads Resposible Controls
                objTagConfig.Timer1.Enabled = True
                objTagConfig.BringToFront()

            Else

                'Rather than using MouseDown or MouseClick or MouseDoubleClick
                'In Class Controls allow for only 1 event to registered either KeyDown or KeyUp like the Add Control

                If sender.name.ToString.Contains("mnuTable") Or sender.name.ToString.Contains("mnuAddControl") Or sender.name.ToString.Contains("mnuTableCell") Then

                    'This object identifies the class object to be added to the TableCellControl Class
                    objPropertiesClass.objControl = tblLayout

                    ' tblLayout must already be set to a panel named tbl_<number>.
                    objPropertiesClass.TableId = CLng(tblLayout.Name.ToString.Replace("tbl_", String.Empty))
                    'This is the label that shows on the popup window
                    'Country and Product to Tables and cells

                    objPropertiesClass.Title = GetReportSectionTitle()

                    objPropertiesClass.Title += ": - Tbl Id:- " + objPropertiesClass.TableId.ToString


                    'Sets the cellid with the flow layout control name because right click happens on a control

                    If CellId <> 0 Then

                        ' cellPos holds the row in X and the column in Y, as GetRowColIndex
                        ' returns them, so GetControlFromPosition below takes Y as column and X as
                        ' row.
                        objPropertiesClass.RowNo = cellPos.X
                        objPropertiesClass.ColumnNo = cellPos.Y
                        objPropertiesClass.CellId = CellId
                        objPropertiesClass.Title += ",CellId: -" + CellId.ToString

                    Else

                        ' The result is Nothing when mouseDownLocation is outside every cell, and
                        ' then no control is looked up.
                        Dim cellPosHit As Point? = GetRowColIndex(tblLayout)
                        cellPos = cellPosHit.GetValueOrDefault()
                        objPropertiesClass.RowNo = cellPos.X
                        objPropertiesClass.ColumnNo = cellPos.Y
                        control = If(cellPosHit.HasValue, tblLayout.GetControlFromPosition(cellPos.Y, cellPos.X), Nothing)

                        If control IsNot Nothing Then

                            If TypeOf control Is FlowLayoutPanel Then

                                ' Only FlowLayoutPanel cells named flp_<number> give a cell id.
                                ' Any other control leaves CellId at the new object's default.
                                objPropertiesClass.CellId = CLng(control.Name.ToString.Replace("flp_", String.Empty))

                            End If

                        Else

                            objPropertiesClass.CellId = 0
                            objPropertiesClass.ControlId = 0

                        End If

                    End If

                End If


                ' The menu name minus "mnu" names the editor, for example mnuTableCell gives
                ' "TableCell".
                objPropertiesClass.PropertyType = sender.Name.ToString().Replace("mnu", String.Empty)

                'Show the Properties generate the report if saved
                objPropertiesClass.ShowProperties()

            End If
        End If

    End Sub

    Private Sub tblLayout_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim lngTableId As String = sender.name.ToString.Replace("tbl_", String.Empty)

        If strTableIds = String.Empty Then

            strTableIds = lngTableId
            DirectCast(sender, TableLayoutPanel).BackColor = Color.LightGray

        Else

            ' Wrapping both sides in commas matches whole ids only, so 1 does not match inside
            ' "12,3".
            If Not ("," & strTableIds & ",").Contains("," & lngTableId & ",") Then

                strTableIds = strTableIds & "," & lngTableId
                DirectCast(sender, TableLayoutPanel).BackColor = Color.LightGray

            Else

                'If Table was already selected - Table is removed from Selection Group
                strTableIds = ("," & strTableIds & ",").Replace("," & lngTableId & ",", ",").Trim(","c)

                DirectCast(sender, TableLayoutPanel).BackColor = Color.White

            End If


        End If
    End Sub
    Private Sub tblLayout_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim cellPosClick As Point = GetIndex(sender, New Point(e.X, e.Y))
        DirectCast(sender, TableLayoutPanel).BackColor = Color.White

    End Sub

    ''' <summary>
    ''' Returns (column, row), the reverse of GetRowColIndex. Boundaries belong to the left or upper
    ''' cell: with widths {50, 50}, X=60 gives column 1, X=50 gives 0 and X=0 gives -1. Only the
    ''' vertical scroll offset is added.
    ''' </summary>
    Public Function GetIndex(ByVal tlp As TableLayoutPanel, ByVal point As Point) As Point?

        'Make sure the point is a point on the table - If not return Nothing
        If point.X > tlp.Width OrElse point.Y > tlp.Height Then Return Nothing

        'Create variables to track the size of the cumulative rows and columns
        Dim columnWidth As Integer = 0
        Dim rowHeight As Integer = 0

        'Obtain the column width and row height
        Dim columns As Integer() = tlp.GetColumnWidths()
        Dim rows As Integer() = tlp.GetRowHeights()

        'Store the column number 
        Dim columnNumber = 0

        'Find the column number
        While columnNumber < columns.Length AndAlso point.X > columnWidth
            columnWidth += columns(columnNumber)
            columnNumber += 1
        End While

        'Correct column number number
        columnNumber -= 1

        'Store the row number
        Dim rowNumber = 0

        'Find the row number
        While rowNumber < rows.Length AndAlso point.Y + tlp.VerticalScroll.Value > rowHeight
            rowHeight += rows(rowNumber)
            rowNumber += 1
        End While

        'Correct end
        rowNumber -= 1

        'Return the row and column number
        Return New Point(columnNumber, rowNumber)

    End Function

    ''' <summary>
    ''' Returns (row, column) for the cell under mouseDownLocation, or Nothing when it is in no
    ''' cell. It also leaves introw and intcolumn at the last indexes reached.
    ''' </summary>
    Private Function GetRowColIndex(ByVal tlp As TableLayoutPanel) As Point?

        Dim y As Integer = 0
        introw = 0
        Dim rowHeights As Integer() = tlp.GetRowHeights()
        Dim rowCounter As Integer = 0

        While (rowCounter < rowHeights.Length)

            Dim rowHeight As Integer = rowHeights(rowCounter)
            intcolumn = 0

            Dim x As Integer = 0
            Dim columnWidths As Integer() = tlp.GetColumnWidths()
            Dim columnCounter As Integer = 0

            While (columnCounter < columnWidths.Length)

                Dim columnWidth As Integer = columnWidths(columnCounter)
                Dim cellRectangle As Rectangle = New Rectangle(x, y, columnWidth, rowHeight)

                If cellRectangle.Contains(New Point(mouseDownLocation.X, mouseDownLocation.Y)) Then

                    System.Diagnostics.Trace.WriteLine(String.Format("row {0}, column {1} was clicked", introw, intcolumn))
                    Return New Point(introw, intcolumn)

                End If

                x += columnWidth
                columnCounter += 1
                intcolumn += 1

            End While

            y += rowHeight
            rowCounter += 1
            introw += 1

        End While

        Return Nothing

    End Function

    Private Sub tbReport_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbReport.SelectedIndexChanged

        ' Tab index 7 is the preview tab, so moving tabs changes which one triggers a build.
        If tbReport.SelectedIndex = 7 Then

            pnlWait.Visible = True
            Delay(1)
            ' Clearing the table first means the sample header row is rebuilt on every preview.
            ReportFormDataTable = Nothing

            If ReportFormDataTable Is Nothing Then

                CreateReportFormDataTable()
                ReportFormDataTable.Rows.Add()
                ReportFormDataTable.Rows(0).Item("ReportName") = lstReports.GetItemText(lstReports.SelectedItem)
                ReportFormDataTable.Rows(0).Item("ReportCode") = "ReportCode"
                ReportFormDataTable.Rows(0).Item("BatchNo") = "BatchNoValue"
                ReportFormDataTable.Rows(0).Item("FromDateTime") = Now.ToString
                ReportFormDataTable.Rows(0).Item("ToDateTime") = Now.ToString
                ReportFormDataTable.Rows(0).Item("Unit_Name") = "Unit Name"
                ReportFormDataTable.Rows(0).Item("Unit_Code") = "Unit Code"
                ReportFormDataTable.Rows(0).Item("Sub_Unit_Name") = "Sub Unit Name"
                ReportFormDataTable.Rows(0).Item("Sub_Unit_Code") = "Sub Unit  Code"
                ReportFormDataTable.Rows(0).Item("ProductName") = "Product Name"
                ReportFormDataTable.Rows(0).Item("ProductCode") = "Product Code"
                ReportFormDataTable.Rows(0).Item("CurrentUser") = GetCurrentUserName()
                ReportFormDataTable.Rows(0).Item("LogInterval") = "1"
                ReportFormDataTable.Rows(0).Item("TagConfigIds") = ""
                ReportFormDataTable.Rows(0).Item("GraphFilterOption") = "N"
                ReportFormDataTable.AcceptChanges()

            End If

            ' A preview still being built from an earlier selection is left to finish.
            If Not bgPreviewReport.IsBusy Then bgPreviewReport.RunWorkerAsync()

        Else
            'Remove the Highlight of the table Selected if and the table is unselected.

            If strTableIds <> String.Empty Then

                strTemp = strTableIds.Split(","c)

                For intCounter As Integer = 0 To strTemp.Length - 1

                    ' Each stored id must still have a tbl_ panel. Find returns an empty array
                    ' rather than Nothing, so indexing it throws otherwise.
                    Dim arrCtrl() As Control = tbReport.Controls.Find("tbl_" + strTemp(intCounter), True)

                    If arrCtrl IsNot Nothing Then

                        DirectCast(arrCtrl(0), TableLayoutPanel).BackColor = Color.White

                    End If

                Next

                ' Leaving for any non-preview tab always drops the whole table selection.
                strTableIds = String.Empty

            End If

            tbReport.TabPages(tbReport.SelectedIndex).Focus()

        End If

    End Sub

    Private Sub bgPreviewReport_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgPreviewReport.RunWorkerCompleted

        ' Disposing the old browser also removes it from pnlWebBrowser, so panels do not pile up
        ' across previews.
        If objWebBrowser IsNot Nothing Then
            If Not (objWebBrowser.IsDisposed) Then
                objWebBrowser.Dispose()
            End If
        End If

        'web browser file path
        objWebBrowser = New WebBrowser
        pnlWebBrowser.Controls.Add(objWebBrowser)

        objWebBrowser.Dock = DockStyle.Fill
        objWebBrowser.Show()

        If File.Exists(pdfPath) Then

            ' The fragment asks the PDF viewer to hide its toolbar and navigation panes and open
            ' at 100% zoom.
            objWebBrowser.Navigate(pdfPath & "#toolbar=0&navpanes=0&zoom=100%")
            ' Mono's WebBrowser shows no PDF: the desktop's viewer opens it, or the message names it.
            If Type.GetType("Mono.Runtime") IsNot Nothing Then
                Try
                    Process.Start(pdfPath)
                Catch ex As Exception
                    MsgBox("REPORT PREVIEW SAVED AS " & pdfPath, MsgBoxStyle.Information)
                End Try
            End If

        Else

            DisplayPleaseWaitControl(frmWait, False)
            pnlWait.Visible = False
            MsgBox("UNABLE TO OPEN REPORT", MsgBoxStyle.Information)
            Exit Sub
        End If

        objWebBrowser.Focus()
        ' The wait panel is hidden only after navigation starts. The missing-file path hides it
        ' above and exits without reaching this line.
        pnlWait.Visible = False


    End Sub


End Class
