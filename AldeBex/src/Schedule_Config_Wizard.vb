Imports AldeBex_Class
Imports AldeBex_Functions

''' <summary>
''' Opened by Schedule_Config after a schedule is saved: the unit / sub unit, product, log interval
''' and graph filter (GraphFilterOption, as Report_Builder sets it) passes of the schedule, kept as
''' Reports_Schedule_Details rows, which the scheduler reads one report run per row for each report of
''' the schedule.
''' </summary>
Public Class Schedule_Config_Wizard
    Dim strScheduleId As String
    Dim MyDetailTable As DataTable

    Public Sub BindData(ByVal MyReportDataTable As DataTable, ByVal strReportIds As String, ByVal strSchedule_Id As String, ByVal strReportType As String)
        strScheduleId = strSchedule_Id
        ' The report names of the schedule, for the caption line.
        Dim strReports As String = String.Empty
        If MyReportDataTable IsNot Nothing AndAlso strReportIds & "" <> String.Empty Then
            For Each MyDataRow As DataRow In MyReportDataTable.Rows
                If Array.IndexOf(strReportIds.Split(","), MyDataRow(0).ToString) >= 0 Then strReports &= IIf(strReports = String.Empty, "", ", ") & MyDataRow(1)
            Next
        End If
        txtReports.Text = strReports
        lblFormName.Text = Me.Text & " (" & strReportType & ")"
        ' As Report_Builder, the Data Log and Log Trend boxes are offered only for a report whose Graph
        ' Filter (Report Configuration) is Yes.
        Dim MyFilterTable As DataTable = GetSQLiteDataTable("Select ReportId From Reports Where GraphFilterOption='Y' And ','||@p0||',' Like '%,'||ReportId||',%'", strConfigDBName, True, Nothing, Params(strReportIds & ""))
        Dim blnFilter As Boolean = MyFilterTable IsNot Nothing AndAlso MyFilterTable.Rows.Count > 0
        Label5.Visible = blnFilter
        chkDataLog.Visible = blnFilter
        chkGraph.Visible = blnFilter
        MyDetailTable = GetSQLiteDataTable("Select D.UnitId,D.Sub_UnitId,D.ProductId,IfNull(SU.UnitName,U.UnitName) As Unit,P.ProductName As Product,D.LogIntervalType,D.LogInterval,D.GraphFilterOption,D.TagConfigIds From Reports_Schedule_Details D Left Outer Join Units U On U.UnitId=D.UnitId Left Outer Join Units SU On SU.UnitId=D.Sub_UnitId Left Outer Join Products P On P.ProductId=D.ProductId Where D.ScheduleId=@p0", strConfigDBName, True, Nothing, Params(Val(strScheduleId)))
        grdDetails.DataSource = MyDetailTable
    End Sub

    ''' <summary>
    ''' The ids stay hidden; the grid makes its columns again once the dialog shows.
    ''' </summary>
    Private Sub grdDetails_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles grdDetails.DataBindingComplete
        For Each strColumn As String In {"UnitId", "Sub_UnitId", "ProductId", "TagConfigIds"}
            If grdDetails.Columns.Contains(strColumn) Then grdDetails.Columns(strColumn).Visible = False
        Next
    End Sub

    Private Sub Schedule_Config_Wizard_Load(sender As Object, e As EventArgs) Handles Me.Load
        FormSettings(Me)
        GetApplicationSetup()
        PopulateUnitSubUnitCombo(cmbUnit, lblUnit.Text)
        cmbLogIntervalType.Items.AddRange({"M", "S"})
        cmbLogIntervalType.SelectedIndex = 0
        txtLogInterval.Text = "1"
    End Sub

    Private Sub cmbUnit_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbUnit.SelectedIndexChanged
        PopulateProduct(cmbProduct, cmbUnit.SelectedValue & "", lblProduct.Text)
    End Sub

    Private Sub txtLogInterval_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtLogInterval.KeyPress
        If Asc(e.KeyChar) <> 8 AndAlso Not Char.IsDigit(e.KeyChar) Then e.Handled = True
    End Sub

    ''' <summary>
    ''' A sub unit is kept with its parent unit in UnitId and itself in Sub_UnitId.
    ''' </summary>
    Private Sub cmdAdd_Click(sender As Object, e As EventArgs) Handles cmdAdd.Click
        If MyDetailTable Is Nothing Then Exit Sub
        If Val(txtLogInterval.Text) <= 0 Then
            MsgBox("PLEASE ENTER LOG INTERVAL", MsgBoxStyle.Information)
            txtLogInterval.Focus()
            Exit Sub
        End If
        Dim MyDataRow As DataRow = MyDetailTable.NewRow()
        If Val(cmbUnit.SelectedValue & "") > 0 Then
            Dim MyUnitTable As DataTable = GetSQLiteDataTable("Select UnitId,GroupLevel,UnitGroupId From Units Where UnitId=@p0", strConfigDBName, True, Nothing, Params(Val(cmbUnit.SelectedValue)))
            If MyUnitTable IsNot Nothing AndAlso MyUnitTable.Rows.Count > 0 Then
                If Val(MyUnitTable.Rows(0)("GroupLevel") & "") = 1 Then
                    MyDataRow("UnitId") = MyUnitTable.Rows(0)("UnitGroupId")
                    MyDataRow("Sub_UnitId") = MyUnitTable.Rows(0)("UnitId")
                Else
                    MyDataRow("UnitId") = MyUnitTable.Rows(0)("UnitId")
                End If
            End If
            MyDataRow("Unit") = cmbUnit.Text
        End If
        If Val(cmbProduct.SelectedValue & "") > 0 Then
            MyDataRow("ProductId") = cmbProduct.SelectedValue
            MyDataRow("Product") = cmbProduct.Text
        End If
        MyDataRow("LogIntervalType") = cmbLogIntervalType.Text
        MyDataRow("LogInterval") = Val(txtLogInterval.Text)
        ' As Report_Builder builds it: "", "D", "G" or "DG"; the engine keeps the data tables (DAT, SUT,
        ' SPT, DPT) only with "D" and the graph tables (STD) only with "G", and every table with "".
        MyDataRow("GraphFilterOption") = IIf(chkDataLog.Visible And chkDataLog.Checked, "D", "") & IIf(chkGraph.Visible And chkGraph.Checked, "G", "")
        MyDetailTable.Rows.Add(MyDataRow)
    End Sub

    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click
        ' The bound DataRows are deleted, so that Save leaves them out (under Mono, Rows.Remove only took
        ' the row off the screen).
        For Each grdRow As DataGridViewRow In grdDetails.SelectedRows.Cast(Of DataGridViewRow).ToList()
            CType(grdRow.DataBoundItem, DataRowView).Row.Delete()
        Next
    End Sub

    ''' <summary>
    ''' The rows of the schedule are written anew.
    ''' </summary>
    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        If MyDetailTable Is Nothing Then Exit Sub
        If ExecuteSQLiteQuery("Delete From Reports_Schedule_Details Where ScheduleId=@p0", Params(Val(strScheduleId))) = 0 Then Exit Sub
        For Each MyDataRow As DataRow In MyDetailTable.Rows
            If MyDataRow.RowState = DataRowState.Deleted Then Continue For
            If ExecuteSQLiteQuery("Insert Into Reports_Schedule_Details (ScheduleId,UnitId,Sub_UnitId,ProductId,TagConfigIds,LogIntervalType,LogInterval,GraphFilterOption) Values (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7)",
                                  Params(Val(strScheduleId), MyDataRow("UnitId"), MyDataRow("Sub_UnitId"), MyDataRow("ProductId"), MyDataRow("TagConfigIds") & "", MyDataRow("LogIntervalType"), MyDataRow("LogInterval"), MyDataRow("GraphFilterOption"))) = 0 Then Exit Sub
        Next
        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Schedule Details", "", txtReports.Text, AldeBex_Class.modDeclaration.strRecordUpdate)
        MsgBox("RECORD UPDATED SUCESSFULLY", MsgBoxStyle.Information)
        Me.Close()
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
