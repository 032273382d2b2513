Imports ZalnoLix.modDeclaration

Partial Public Class Report_Builder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lists the custom functions of the selected report's tables, with their parameters, in the
    ''' custom function panel. Reports_Tag_DataTable holds them from PopulateTagDataTable.
    ''' </summary>
    Private Sub GetCustomFunctions()
        Try
            If cmbCF.Items.Count > 0 Then cmbCF.Items.Clear()
            If Reports_Tag_DataTable Is Nothing Then Exit Sub
            For Each MyRow As DataRow In Reports_Tag_DataTable.DefaultView.ToTable(True, "CustomFunction", "CustomFunction_Parameter").Rows
                If MyRow("CustomFunction") & "" = String.Empty Then Continue For
                cmbCF.Items.Add(New With {.Text = MyRow("CustomFunction") & IIf(MyRow("CustomFunction_Parameter") & "" = String.Empty, "", " (" & MyRow("CustomFunction_Parameter") & ")"), .Value = MyRow("CustomFunction").ToString, .Tag = MyRow("CustomFunction_Parameter") & ""})
            Next
            cmbCF.DisplayMember = "Text"
            cmbCF.ValueMember = "Value"
            If cmbCF.Items.Count > 0 Then cmbCF.SelectedIndex = 0
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "GETTING CUSTOM FUNCTIONS")
        End Try
    End Sub

End Class
