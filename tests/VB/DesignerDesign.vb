Imports System.Windows.Forms

''' <summary>The steps of designing a report in Report_Config, as a user takes them with mouse and keyboard.</summary>
Public Module DesignerDesign

    ''' <summary>New report of the chosen type through uc_Reports (all units, portrait, A4).</summary>
    Public Function NewReport(ByVal frmConfig As AldeBex.Report_Config, ByVal strType As String, ByVal strName As String) As Long
        frmConfig.cmbReportType.SelectedValue = strType
        AldeBexUi.Pump()
        frmConfig.cmdReports.PerformClick()
        AldeBexUi.Pump()
        Dim ucReport As AldeBex.uc_Reports = frmConfig.Controls.OfType(Of AldeBex.uc_Reports).First
        ucReport.txtReportName.Text = strName : ucReport.txtReportAlias.Text = strName
        ucReport.txtReportCode.Text = strName.Substring(0, 2) : ucReport.txtReportSrNo.Text = "1"
        ucReport.txtPageMarginLeft.Text = "20" : ucReport.txtPageMarginRight.Text = "20" : ucReport.txtPageMarginTop.Text = "20" : ucReport.txtPageMarginBottom.Text = "20"
        ucReport.optUnitYes.Checked = True
        ucReport.cmbPaperOrientation.SelectedIndex = 0
        ucReport.cmbPaperSize.Text = "A4"
        ucReport.btnSave.PerformClick()
        AldeBexUi.Pump()
        frmConfig.lstReports.SelectedIndex = frmConfig.lstReports.FindStringExact(strName)
        AldeBexUi.Pump()
        Return AldeBexUi.Query("Select ReportId From Reports Where ReportName='" & strName & "'").Rows(0)(0)
    End Function

    ''' <summary>A table button of the section tab shown, answering its column and row prompts.</summary>
    Public Function AddTable(ByVal frmConfig As AldeBex.Report_Config, ByVal intTab As Integer, ByVal cmdTable As Button, ByVal ParamArray strAnswers As String()) As TableLayoutPanel
        frmConfig.tbReport.SelectedIndex = intTab
        AldeBexUi.Pump()
        DesignerUi.Answer(strAnswers.Select(Function(s) DesignerUi.Typed(s)).ToArray)
        cmdTable.PerformClick()
        AldeBexUi.Pump()
        Return DesignerUi.AllControls(frmConfig.tbReport.SelectedTab).OfType(Of TableLayoutPanel).Last
    End Function

    ''' <summary>A right-click at a cell of a table, which builds the table's context menu.</summary>
    Public Sub RightClick(ByVal frmConfig As AldeBex.Report_Config, ByVal tblTable As TableLayoutPanel, ByVal intRow As Integer, ByVal intCol As Integer)
        Dim intX As Integer = tblTable.GetColumnWidths().Take(intCol).Sum + 5
        Dim intY As Integer = tblTable.GetRowHeights().Take(intRow).Sum + 5
        frmConfig.ControlMouseDown(tblTable, New MouseEventArgs(MouseButtons.Right, 1, intX, intY, 0))
    End Sub

    ''' <summary>A right-click on a control's label.</summary>
    Public Sub RightClickControl(ByVal frmConfig As AldeBex.Report_Config, ByVal lngControlId As Long)
        Dim lblControl As Label = DesignerUi.AllControls(frmConfig.tbReport.SelectedTab).OfType(Of Label).First(Function(l) l.Name = "lbl_" & lngControlId)
        frmConfig.ControlMouseDown(lblControl, New MouseEventArgs(MouseButtons.Right, 1, 2, 2, 0))
    End Sub

    ''' <summary>An item of the context menu built by the last right-click, by its text.</summary>
    Public Function MenuItem(ByVal frmConfig As AldeBex.Report_Config, ByVal strText As String) As ToolStripMenuItem
        Return frmConfig.contextProperties.Items.OfType(Of ToolStripMenuItem).SelectMany(Function(i) {i}.Concat(i.DropDownItems.OfType(Of ToolStripMenuItem))).First(Function(i) i.Text.Trim = strText)
    End Function

    ''' <summary>Add Controls on an empty cell: the property grid set as the user sets it, then OK.</summary>
    Public Function AddControl(ByVal frmConfig As AldeBex.Report_Config, ByVal tblTable As TableLayoutPanel, ByVal intRow As Integer, ByVal intCol As Integer,
                               ByVal intType As ZalnoLix.modStructures.Control_Type, ByVal strText As String) As Long
        RightClick(frmConfig, tblTable, intRow, intCol)
        DesignerUi.Answer(Sub(frmProps)
                              Dim objProps As Object = DesignerUi.AllControls(frmProps).OfType(Of PropertyGrid).First.SelectedObject
                              objProps.ControlType = intType
                              objProps.Text = strText
                              objProps.CellWidth = 40
                              DesignerUi.AllControls(frmProps).OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                          End Sub)
        frmConfig.mnuAddControl.PerformClick()
        AldeBexUi.Pump()
        Return AldeBexUi.Query("Select Max(ControlId) From Reports_Tables_Cells_Controls").Rows(0)(0)
    End Function

    ''' <summary>Update Settings of a control: ucTagConfig with the tag picked and two decimals, then Save.</summary>
    Public Function SetTag(ByVal frmConfig As AldeBex.Report_Config, ByVal lngControlId As Long, ByVal strTagPath As String) As AldeBex.ucTagConfig
        RightClickControl(frmConfig, lngControlId)
        MenuItem(frmConfig, "Update Settings").PerformClick()
        AldeBexUi.Pump()
        Dim ucTag As AldeBex.ucTagConfig = frmConfig.Controls.OfType(Of AldeBex.ucTagConfig).First
        ucTag.cmbTag.SelectedValue = AldeBexUi.Query("Select TagConfigId From Tag_Configuration Where TagPath='" & strTagPath & "'").Rows(0)(0)
        ucTag.cmbResolution.SelectedIndex = 2
        ucTag.cmdSave.PerformClick()
        AldeBexUi.Pump()
        Return ucTag
    End Function
End Module
