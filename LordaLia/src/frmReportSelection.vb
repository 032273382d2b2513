Imports ZalnoLix.modSQL

''' <summary>
''' The lot selection dialog of Report_Builder: runs the lot query on the source's SQL Server and,
''' when it finds more than one lot, lets the user pick one.
''' </summary>
Public Class frmReportSelection
    Private MyTempDataTable As DataTable

    ''' <summary>
    ''' Returns the picked row as a one-row table. With one lot or none, or when the dialog is
    ''' closed without a pick, every row of the query comes back. Errors come back in OutEx.
    ''' </summary>
    Public Function SelectTempDataTable(ByVal strQuery As String, ByVal strConnectionString As String, ByVal blnShowMessage As Boolean, ByRef OutEx As Exception) As DataTable
        MyTempDataTable = GetSQLDataTable(strQuery, strConnectionString, blnShowMessage, OutEx)
        If MyTempDataTable Is Nothing OrElse MyTempDataTable.Rows.Count <= 1 Then Return MyTempDataTable
        grdSelection.DataSource = MyTempDataTable
        If ShowDialog() <> DialogResult.OK OrElse grdSelection.CurrentRow Is Nothing Then Return MyTempDataTable
        Dim MySelectedDataTable As DataTable = MyTempDataTable.Clone
        MySelectedDataTable.ImportRow(CType(grdSelection.CurrentRow.DataBoundItem, DataRowView).Row)
        Return MySelectedDataTable
    End Function

    Private Sub cmdSelect_Click(sender As Object, e As EventArgs) Handles cmdSelect.Click, grdSelection.CellDoubleClick
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
