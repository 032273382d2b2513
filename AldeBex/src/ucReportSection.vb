' Moves one or more report tables into another report section. On load, the section list is filled
' from the tab pages of Report_Config's tbReport; each tab's title is shown and the key comes from
' GetReportSection. The button runs one UPDATE per table id and, on success, redraws the chosen
' section.
Imports AldeBex_Class
Public Class ucReportSection
    Public lngRecordId As Long
    Public strTableIds As String
    Public intActiveIndex As Integer

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Visible = False
    End Sub

    Private Sub cmdTable_Click(sender As Object, e As EventArgs) Handles cmdTable.Click
        If cmbReportSection.SelectedIndex < 0 Then
            MsgBox("PLEASE SELECT REPORT SECTION", MsgBoxStyle.Information) : cmbReportSection.Focus() : Exit Sub
        End If

        Dim SearchValue() As String = strTableIds.Split(",")

        Dim iCntr As Integer
        Dim strSQL As String = String.Empty
        For iCntr = 0 To SearchValue.Length - 1
            ' Statements are joined with semicolons and sent in a single call.
            If strSQL <> String.Empty Then : strSQL = strSQL & ";" : End If
            ' Single quotes in the section key are doubled so the SQL string literal stays intact.
            strSQL = strSQL & "UPDATE Reports_Tables Set ReportSection='" & Replace(CStr(cmbReportSection.SelectedValue), "'", "''") & "' WHERE ReportId=" & lngRecordId & " AND TableId = " & SearchValue(iCntr)
        Next

        If UpdateSQLLiteTabelQuery(strSQL, strConfigDBName, True) = 1 Then
            MsgBox("CONTROLS MOVED SUCESSFULLY", MsgBoxStyle.Information)
            Me.Visible = False
            ' The selected index is passed so the redraw shows the section the tables were moved
            ' to.
            Report_Config.DisplayOperation(cmbReportSection.SelectedIndex)
        End If

    End Sub

    Private Sub ucReportSection_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PopulateReportSection(cmbReportSection)
    End Sub

    Public Sub PopulateReportSection(ByVal cmbObj As ComboBox)

        Try
            cmbObj.Items.Clear()

            Dim Dict As Dictionary(Of String, String) = New Dictionary(Of String, String)

            Dim Ctrls As Control()
            Ctrls = Report_Config.Controls.Find("tbReport", True)
            Dim tbReport As TabControl = Ctrls(0)

            ' The last tab page is skipped. A repeated section key makes Dict.Add throw, and the
            ' Catch swallows it.
            For iCnt As Integer = 0 To tbReport.TabCount - 2
                Dict.Add(GetReportSection(iCnt), tbReport.TabPages(iCnt).Text)
            Next

            cmbObj.DataSource = New BindingSource(Dict, Nothing)
            cmbObj.DisplayMember = "Value"
            cmbObj.ValueMember = "Key"

            ' intActiveIndex must be set before Load; an index out of range throws and is
            ' swallowed.
            cmbObj.SelectedIndex = intActiveIndex

        Catch ex As Exception : End Try
    End Sub

End Class
