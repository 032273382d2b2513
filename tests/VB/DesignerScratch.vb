Imports System.IO
Imports System.Windows.Forms

<Collection("AldeBex")>
Public Class DesignerScratch
    Shared Sub Shot(strName As String)
        AldeBexUi.Pump(300)
        Process.Start("import", "-window root /tmp/dz/" & strName & ".png").WaitForExit()
    End Sub
    Shared Sub Log(s As String)
        IO.File.AppendAllText("/tmp/dz/msgs", s & vbLf)
    End Sub

    <Fact>
    Public Sub Explore()
        IO.File.WriteAllText("/tmp/dz/msgs", "")
        AldeBexUi.Prepare()
        AldeBexUi.Login()
        Dim frmConfig As AldeBex.Report_Config = AldeBexUi.OpenMenu("ReportConfig")
        AldeBexUi.Pump(1500)
        frmConfig.cmbReportType.SelectedValue = "DL"
        AldeBexUi.Pump()
        frmConfig.cmdReports.PerformClick()
        AldeBexUi.Pump(800)
        Shot("rc2")
        Dim ucReport As AldeBex.uc_Reports = frmConfig.Controls.OfType(Of AldeBex.uc_Reports).First
        ucReport.txtReportName.Text = "Plant Log"
        ucReport.txtReportAlias.Text = "Plant Log"
        ucReport.txtReportCode.Text = "PL-1"
        ucReport.txtReportSrNo.Text = "1"
        ucReport.txtPageMarginLeft.Text = "20" : ucReport.txtPageMarginRight.Text = "20" : ucReport.txtPageMarginTop.Text = "20" : ucReport.txtPageMarginBottom.Text = "20"
        ucReport.optUnitYes.Checked = True
        ucReport.cmbPaperOrientation.SelectedIndex = 0
        ucReport.cmbPaperSize.Text = "A4"
        Shot("rc3")
        ucReport.btnSave.PerformClick()
        AldeBexUi.Pump(800)
        Log(String.Join(vbLf, AldeBexUi.Messages))
        Shot("rc4")
        frmConfig.tbReport.SelectedIndex = 4
        DesignerUi.Answer(DesignerUi.Typed("2"), DesignerUi.Typed("1"))
        frmConfig.cmdDataTable.PerformClick()
        AldeBexUi.Pump(800)
        Shot("rc5")
        Log(String.Join(vbLf, AldeBexUi.Messages) & vbLf & String.Join(vbLf, AldeBexUi.Query("select * from Reports_Tables").Rows.Cast(Of DataRow).Select(Function(r) r("TableId") & " " & r("TableType") & " " & r("TableRows") & "x" & r("TableCols"))))
        Dim tbl As TableLayoutPanel = frmConfig.flpDS.Controls.OfType(Of TableLayoutPanel).First
        Dim mnu As ContextMenuStrip = frmConfig.contextProperties
        DesignerUi.Raise(frmConfig, "ControlMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 10, 10, 0))
        Log("menu: " & String.Join(",", mnu.Items.Cast(Of ToolStripItem).Select(Function(i) i.Name & "=" & i.Text & i.Visible)))
        DesignerUi.Answer(Sub(f)
                              Log("dialog " & f.GetType.FullName & " " & f.Text & " " & String.Join(",", DesignerUi.AllControls(f).Select(Function(c) c.GetType.Name)))
                              Dim g As PropertyGrid = DesignerUi.AllControls(f).OfType(Of PropertyGrid).First
                              Dim o = g.SelectedObject
                              o.ControlType = ZalnoLix.modStructures.Control_Type.TextLabel
                              o.Text = "Temperature"
                              o.CellWidth = 40
                              Shot("rc6")
                              DesignerUi.AllControls(f).OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                          End Sub)
        frmConfig.mnuAddControl.PerformClick()
        AldeBexUi.Pump(800)
        Shot("rc7")
        Log(String.Join(vbLf, AldeBexUi.Messages))
        Log(String.Join(vbLf, AldeBexUi.Query("select * from Reports_Tables_Cells_Controls_Tags").Rows.Cast(Of DataRow).Select(Function(r) r("ControlTagId") & " " & r("ControlId") & " " & r("ControlText"))))
    End Sub
End Class
