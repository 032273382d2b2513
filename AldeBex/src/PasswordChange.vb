Imports AldeBex_Class
Imports AldeBex_Functions

''' <summary>
''' Settings, Change Password: the logged-in user's old password is checked as at login, and the new
''' one is stored encrypted the same way.
''' </summary>
Public Class PasswordChange
    Private Sub PasswordChange_Load(sender As Object, e As EventArgs) Handles Me.Load
        FormSettings(Me)
        lblFormName.Text = Me.Text
    End Sub

    Private Sub cmdUpdate_Click(sender As Object, e As EventArgs) Handles cmdUpdate.Click
        If txtOldPassword.Text = String.Empty Then
            MsgBox("PLEASE ENTER OLD PASSWORD", MsgBoxStyle.Information)
            txtOldPassword.Focus()
            Exit Sub
        End If
        ' The new password is trimmed only for this test, so one made only of spaces is refused,
        ' while one with leading or trailing spaces is stored as typed.
        If txtNewPassword.Text.Trim = String.Empty Then
            MsgBox("PLEASE ENTER NEW PASSWORD", MsgBoxStyle.Information)
            txtNewPassword.Focus()
            Exit Sub
        End If
        If txtNewPassword.Text <> txtConfirmPassword.Text Then
            MsgBox("NEW PASSWORD AND CONFIRM PASSWORD DO NOT MATCH", MsgBoxStyle.Information)
            txtConfirmPassword.Focus()
            Exit Sub
        End If
        ' The old password is checked against the logged-in login name rather than anything typed
        ' on this form.
        If CheckLoginPassword(strLoginName, txtOldPassword.Text) = False Then
            txtOldPassword.Focus()
            Exit Sub
        End If
        ' Only exactly one updated row counts as success; any other result leaves the form open
        ' with no message.
        If ExecuteSQLiteQuery("Update Users Set UserPassword=@p0 Where UserId=@p1", Params(clsCryptography.Encrypt(txtNewPassword.Text).ToString, intUserId)) = 1 Then
            ' Masked values go into the audit trail, so no password text is recorded.
            UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Password", "********", "********", AldeBex_Class.modDeclaration.strRecordUpdate)
            MsgBox("PASSWORD CHANGED SUCESSFULLY", MsgBoxStyle.Information)
            Me.Close()
        End If
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
