' Saves the text box contents as the custom function in Reports_Schedule, shows whether the update
' worked, then closes the application.
Imports System.Windows.Forms
Imports ZalnoLix.modSQLite
Imports ZalnoLix.modDeclaration
Public Class Custom_Function
    Private Sub btn_Update_Click(sender As Object, e As EventArgs) Handles btn_Update.Click
        Try
            ' Single quotes are doubled to stay inside the SQL literal; with no WHERE clause,
            ' every row gets this value.
            Dim strUpdateQuery As String = "Update Reports_Schedule set CustomFunction='" + Txt_function.Text.Trim.Replace("'", "''") + "'"
            Dim Result As Integer = UpdateSQLLiteTabelQuery(strUpdateQuery, strConfigDBName, True)
            ' Any result other than 1 is reported as failure.
            If Result = 1 Then
                MsgBox("Record Updated Successfully.")
            Else
                MsgBox("Failed To Update Record.")
            End If
            Application.Exit()
        Catch ex As Exception
            MsgBox(ex.Message, vbInformation)
        End Try


    End Sub
End Class
