' Shows a product key built from the machine fingerprint and lets the user activate, continue as a
' trial, or exit. Activation recomputes the expected key from the first five dash-free characters
' of that product key and compares it with the entered key. On a match, the key is saved to
' ApplicationSetup in the configuration database and the application restarts. Continuing closes
' this form before showing LoginForm.
Imports AldeBex_Class.modSerial
Imports AldeBex_Class.modSQLite

Public NotInheritable Class Activation
    Private Sub frmActivation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        pnlSoftKey.Visible = True
        ' cmdActivate_Click later reads this box back, so the expected activation key follows
        ' whatever text it holds.
        txtProductKey.Text = AldeBex_Class.Security.FingerPrint.Value().ToString

        lblApplicationName.Text = strApplicationName
        If IO.File.Exists(Application.StartupPath & "\Images\Activation.jpg") = True Then
            ' The existence check uses backslashes as written, while the load path swaps them for
            ' the platform separator.
            BackgroundImage = Image.FromFile((Application.StartupPath & "\Images\Activation.jpg").Replace("\", IO.Path.DirectorySeparatorChar))
        End If
    End Sub
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        ' This ends the whole application, not just this form.
        Application.Exit()
    End Sub

    Private Sub cmdContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdContinue.Click
        ' Answering No leaves this form open with nothing changed.
        If MsgBox("APPLICATION WILL BE CLOSED IN 1 HOUR AS IT IS A UNREGISTERED VERSION. " & vbNewLine & vbNewLine & " ARE YOU SURE YOU WANT TO CONTINUE?", MsgBoxStyle.YesNo) = vbNo Then Exit Sub
        Me.Close()
        LoginForm.Show()
    End Sub

    Private Sub cmdActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdActivate.Click
        Try
            If txtActivationKey.Text = "" Then
                MsgBox("PLEASE ENTER ACTIVATION KEY", MsgBoxStyle.Information)
                txtActivationKey.Focus()
                Exit Sub
            End If
            Dim strActivationKey As String
            ' Dashes are stripped first so the five characters taken next are key characters only.
            strActivationKey = Replace(txtProductKey.Text, "-", "")
            ' SerialFromKey is the licence stand-in, so no entered key matches. A product key
            ' shorter than five characters without dashes, or an out-of-range value, throws and
            ' ends in the catch below.
            strActivationKey = SerialFromKey(CInt(FromBase36(strActivationKey.Substring(0, 5))))

            ' The entered key is compared as typed, with no trimming or dash removal.
            If strActivationKey <> txtActivationKey.Text.ToString Then
                MsgBox("INVALID ACTIVATION KEY.", MsgBoxStyle.Information)
                Exit Sub
            Else
                Dim lngReturn As Long
                ' Single quotes are doubled so the SQL literal stays well formed, and with no
                ' WHERE clause every ApplicationSetup row gets the key.
                lngReturn = UpdateSQLLiteTabelQuery("UPDATE ApplicationSetup SET ActivationKey='" & Replace(txtActivationKey.Text, "'", "''") & "'", strConfigDBName, True)
                ' Only a return of 1 counts as success; any other value ends silently.
                If lngReturn = 1 Then
                    MsgBox("ACTIVATION DONE SUCCESSFULLY.", MsgBoxStyle.Information)
                    System.Windows.Forms.Application.Restart()
                End If
            End If

        Catch ex As Exception
            ' Any exception, including a failed database update, ends with this one message.
            MsgBox("ACTIVATION ERROR.PLEASE TRY AGAIN", MsgBoxStyle.Information)
            Exit Sub
        End Try
    End Sub

    Private Sub cmdActivate_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdActivate.MouseHover
        ToolTip1.SetToolTip(cmdActivate, "ACTIVATE")
    End Sub

    Private Sub cmdContinue_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdContinue.MouseHover
        ToolTip1.SetToolTip(cmdContinue, "CONTINUE TRIAL")
    End Sub

    Private Sub cmdClose_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.MouseHover
        ToolTip1.SetToolTip(cmdClose, "CLOSE")
    End Sub
End Class
