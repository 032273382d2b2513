Imports AldeBex.modFunctions
Imports System.Net.Mail
Imports System.Data.OleDb
Imports AldeBex_Class.modDeclaration
Imports AldeBex_Class.modSQLite
Imports AldeBex_Class.modProjectFuntion
Imports AldeBex_Functions.modGeneralFunctions


Public Class SMTP_Config
    ''' <summary>
    ''' Holds the SMTP_Config rows as last loaded. cmdUpdate_Click reads row 0 of it to find which
    ''' fields changed, so it is expected to be loaded with at least one row before a save.
    ''' </summary>
    Dim myDatatable As DataTable
    ''' <summary>
    ''' Wait overlay, created in the load handler, shown while the table loads and while the test
    ''' mail is being sent.
    ''' </summary>
    Friend frmWait As ucWait
    ''' <summary>
    ''' Cleared before each send and set by DoWork to the full exception text when sending fails.
    ''' RunWorkerCompleted reads it to choose which message to show.
    ''' </summary>
    Dim strEmailError As String

    ''' <summary>
    ''' Creates the wait overlay and then enables Timer1, so loading the data happens on the first
    ''' timer tick instead of inside Load.
    ''' </summary>
    Private Sub SMTP_Config_Load(sender As Object, e As EventArgs) Handles Me.Load
        FormSettings(Me)
        frmWait = New ucWait
        Me.Controls.Add(frmWait)
        ' Me.Width - Me.Width / 2 is half the form width, and half the overlay width is taken from
        ' it. For example, a 600-wide form and a 200-wide overlay give X = 300 - 100 = 200.
        frmWait.Location = New Point With {.X = (Me.Width - Me.Width / 2) - (frmWait.Width / 2), .Y = (Me.Height - Me.Height / 2) - (frmWait.Height / 2)}
        frmWait.Visible = False
        Timer1.Enabled = True
    End Sub
    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
    Private Sub cmdUpdate_Click(sender As Object, e As EventArgs) Handles cmdUpdate.Click
        If ValidateSMTP() = False Then Exit Sub
        ' Each text value passes through ReplaceStr1 before being joined into the SQL. The two
        ' option groups are stored as '1' or '0', and every save also writes the modification date
        ' and the login name.
        Dim str As String = "Update SMTP_Config SET " _
                    & " SMTPEmail='" & ReplaceStr1(txtSMTPEmail.Text.Trim) & "' " _
                    & ",SMTPAddress='" & ReplaceStr1(txtSMTPAddress.Text.Trim) & "' " _
                    & ",SMTPUserName='" & ReplaceStr1(txtSMTPUserName.Text.Trim) & "' " _
                    & ",SMTPPassword='" & ReplaceStr1(txtSMTPPassword.Text.Trim) & "' " _
                    & ",SMTPPort='" & ReplaceStr1(txtSMTPPort.Text.Trim) & "' " _
                    & ",SMTPSignature='" & ReplaceStr1(txtSMTPSignature.Text.Trim) & "' " _
                    & ",SMTPAuthentication='" & IIf(optAuthenticationYes.Checked, 1, 0) & "'" _
                    & " ,SMTPSSL='" & IIf(optSSLYes.Checked, 1, 0) & "'" _
                    & " ,ModifedDate = '" & TranslateDateTime(Now.ToString) & "',ModifedBy = '" & ReplaceStr1(strLoginName) & "'"

        ' Audit entries are written only when the update call returns 1. Each field is compared
        ' with row 0 of the table loaded before the save, and an entry with the old and new values
        ' is logged for each field that differs. The password entry masks both values.
        If UpdateSQLLiteTabelQuery(str, strConfigDBName, True) = 1 Then
            If ReplaceStr1(txtSMTPEmail.Text.Trim) <> myDatatable.Rows(0)("SMTPEmail") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "SMTP Email", myDatatable.Rows(0)("SMTPEmail") & "", ReplaceStr1(txtSMTPEmail.Text.Trim), strRecordUpdate)
            If ReplaceStr1(txtSMTPAddress.Text.Trim) <> myDatatable.Rows(0)("SMTPAddress") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "SMTP Address", myDatatable.Rows(0)("SMTPAddress") & "", ReplaceStr1(txtSMTPAddress.Text.Trim), strRecordUpdate)
            If ReplaceStr1(txtSMTPUserName.Text.Trim) <> myDatatable.Rows(0)("SMTPUserName") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "SMTP UserName", myDatatable.Rows(0)("SMTPUserName") & "", ReplaceStr1(txtSMTPUserName.Text.Trim), strRecordUpdate)
            If ReplaceStr1(txtSMTPPassword.Text.Trim) <> myDatatable.Rows(0)("SMTPPassword") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "SMTP Password", "*****", "*****", strRecordUpdate)
            If ReplaceStr1(txtSMTPPort.Text.Trim) <> myDatatable.Rows(0)("SMTPPort") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "SMTP Port", myDatatable.Rows(0)("SMTPPort") & "", ReplaceStr1(txtSMTPPort.Text.Trim), strRecordUpdate)
            If ReplaceStr1(txtSMTPSignature.Text.Trim) <> myDatatable.Rows(0)("SMTPSignature") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "SMTP Signature", myDatatable.Rows(0)("SMTPSignature") & "", ReplaceStr1(txtSMTPSignature.Text.Trim), strRecordUpdate)
            If IIf(optAuthenticationYes.Checked, 1, 0) <> myDatatable.Rows(0)("SMTPAuthentication") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "SMTP Authentication", myDatatable.Rows(0)("SMTPAuthentication") & "", IIf(optAuthenticationYes.Checked, 1, 0), strRecordUpdate)
            If IIf(optSSLYes.Checked, 1, 0) <> myDatatable.Rows(0)("SMTPSSL") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "SMTP SSL", myDatatable.Rows(0)("SMTPSSL") & "", IIf(optSSLYes.Checked, 1, 0), strRecordUpdate)
            ' Reloads the table so the next save compares against what was just written. If the
            ' reload returns Nothing, the previous table is kept.
            Dim dtReloaded As DataTable = GetSQLiteDataTable("Select * from SMTP_Config", strConfigDBName, True, Nothing)
            If Not IsNothing(dtReloaded) Then myDatatable = dtReloaded
            MsgBox("RECORD UPDATED SUCESSFULLY", MsgBoxStyle.Information, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Checks the fields in form order. At the first empty one it shows a message, focuses that
    ''' field and returns False. Username and password are required only when authentication is Yes.
    ''' Returns True only when every check passes.
    ''' </summary>
    Private Function ValidateSMTP() As Boolean
        Dim blnReturnValue As Boolean = False
        If txtSMTPEmail.Text.Trim = String.Empty Then
            MsgBox("PLEASE ENTER SMTP EMAIL", MsgBoxStyle.Information, Nothing)
            txtSMTPEmail.Focus()
            Exit Function
        End If
        If txtSMTPAddress.Text.Trim = String.Empty Then
            MsgBox("PLEASE ENTER SMTP ADDRESS", MsgBoxStyle.Information, Nothing)
            txtSMTPAddress.Focus()
            Exit Function
        End If
        If optAuthenticationYes.Checked = True Then
            If txtSMTPUserName.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER SMTP USER NAME", MsgBoxStyle.Information, Nothing)
                txtSMTPUserName.Focus()
                Exit Function
            End If
            If txtSMTPPassword.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER SMTP PASSWORD", MsgBoxStyle.Information, Nothing)
                txtSMTPPassword.Focus()
                Exit Function
            End If
        End If
        ' The port counts as missing when it is blank or exactly "0".
        If txtSMTPPort.Text.Trim = String.Empty Or txtSMTPPort.Text = "0" Then
            MsgBox("PLEASE ENTER SMTP PORT", MsgBoxStyle.Information, Nothing)
            txtSMTPPort.Focus()
            Exit Function
        End If
        If txtSMTPSignature.Text.Trim = String.Empty Then
            MsgBox("PLEASE ENTER EMAIL SIGNATURE", MsgBoxStyle.Information, Nothing)
            txtSMTPSignature.Focus()
            Exit Function
        End If
        blnReturnValue = True
        Return blnReturnValue
    End Function
    ''' <summary>
    ''' Fills the form from SMTP_Config. It disables the timer first, so it runs once each time Load
    ''' or cmdRefresh_Click enables the timer.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        frmWait.Visible = True
        frmWait.BringToFront()

        Delay(1.0)
        Try
            myDatatable = GetSQLiteDataTable("Select * from SMTP_Config", strConfigDBName, True, Nothing)
            ' When the query returns Nothing, the overlay is hidden and the form keeps the values
            ' it already had.
            If IsNothing(myDatatable) Then frmWait.Visible = False : Exit Sub
            ' Every pass reads row 0, so the fields show the first row's values. With zero rows
            ' nothing is filled.
            For intRows As Integer = 0 To myDatatable.Rows.Count - 1
                lblLastModification.Text = "Last Modifed By: - " & myDatatable.Rows(0)("ModifedBy") & " on " & myDatatable.Rows(0)("ModifedDate")
                txtSMTPEmail.Text = myDatatable.Rows(0)("SMTPEmail") & String.Empty
                txtSMTPAddress.Text = myDatatable.Rows(0)("SMTPAddress") & String.Empty
                txtSMTPUserName.Text = myDatatable.Rows(0)("SMTPUserName") & String.Empty
                txtSMTPPassword.Text = myDatatable.Rows(0)("SMTPPassword") & String.Empty
                ' A stored 0 selects No and any other value selects Yes. Setting Checked raises
                ' the CheckedChanged handlers below, which change the read-only state of the
                ' username and password boxes.
                If myDatatable.Rows(0)("SMTPAuthentication") = 0 Then
                    optAuthenticationNo.Checked = True
                Else
                    optAuthenticationYes.Checked = True
                End If
                txtSMTPPort.Text = myDatatable.Rows(0)("SMTPPort") & String.Empty
                If myDatatable.Rows(0)("SMTPSSL") = 0 Then
                    optSSLNo.Checked = True
                Else
                    optSSLYes.Checked = True
                End If
                txtSMTPSignature.Text = myDatatable.Rows(0)("SMTPSignature") & String.Empty

            Next
            txtSMTPEmail.Focus()
        Catch ex As Exception
            frmWait.Visible = False
            MsgBox(ex.Message, MsgBoxStyle.Information, Nothing)
        End Try
        frmWait.Visible = False
    End Sub

    ''' <summary>
    ''' After a Yes answer, the timer load runs again and replaces any unsaved edits with the stored
    ''' values.
    ''' </summary>
    Private Sub cmdRefresh_Click(sender As Object, e As EventArgs) Handles cmdRefresh.Click
        If MsgBox("ARE YOU SURE YOU WANT TO DISCARD CHANGES", MsgBoxStyle.YesNo, Nothing) = MsgBoxResult.No Then Exit Sub
        Timer1.Enabled = True
    End Sub

    Private Sub optAuthenticationYes_CheckedChanged(sender As Object, e As EventArgs) Handles optAuthenticationYes.CheckedChanged
        txtSMTPUserName.ReadOnly = False
        txtSMTPPassword.ReadOnly = False
    End Sub

    ''' <summary>
    ''' Choosing No makes the credential boxes read-only and empties them, so a later save stores
    ''' empty credentials.
    ''' </summary>
    Private Sub optAuthenticationNo_CheckedChanged(sender As Object, e As EventArgs) Handles optAuthenticationNo.CheckedChanged
        txtSMTPUserName.ReadOnly = True
        txtSMTPPassword.ReadOnly = True
        txtSMTPUserName.Text = String.Empty
        txtSMTPPassword.Text = String.Empty
    End Sub
    ''' <summary>
    ''' Sends a test mail using the values currently on the form, not the saved ones. It first runs
    ''' the same validation as a save and also requires a recipient.
    ''' </summary>
    Private Sub cmdSendMail_Click(sender As Object, e As EventArgs) Handles cmdSendMail.Click
        If ValidateSMTP() = False Then Exit Sub
        If txtEmailAddress.Text = String.Empty Then
            MsgBox("PLEASE ENTER EMAIL ADDRESS", MsgBoxStyle.Information, Nothing)
            txtEmailAddress.Focus()
            Exit Sub
        End If
        strEmailError = String.Empty
        frmWait.Visible = True
        ' The control values are copied into a string array on the UI thread, because DoWork runs
        ' on a worker thread. DoWork reads them by index: 0 user, 1 password, 2 port, 3 host, 4
        ' recipients, 5 sender, 6 signature, 7 authentication flag, 8 SSL flag.
        BackgroundWorker1.RunWorkerAsync(New String() {txtSMTPUserName.Text, txtSMTPPassword.Text, txtSMTPPort.Text, txtSMTPAddress.Text, txtEmailAddress.Text, txtSMTPEmail.Text, txtSMTPSignature.Text, optAuthenticationYes.Checked.ToString, optSSLYes.Checked.ToString})
    End Sub
    ''' <summary>
    ''' Builds and sends the message on the worker thread. A failure inside the Try is stored in
    ''' strEmailError instead of being raised. The message and the client are disposed in the
    ''' Finally block.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim mailMsg As New MailMessage
        Dim smtpMail As New SmtpClient
        Dim args As String() = DirectCast(e.Argument, String())
        ' Credentials are set only when the authentication flag, passed as the text "True" or
        ' "False", converts to True.
        If CBool(args(7)) = True Then smtpMail.Credentials = New System.Net.NetworkCredential(args(0), args(1))
        ' The port text is converted to a number implicitly. This line and the CBool calls sit
        ' outside the Try, so an exception here reaches RunWorkerCompleted through e.Error.
        smtpMail.Port = args(2)
        smtpMail.Host = args(3)
        If CBool(args(8)) = True Then
            smtpMail.EnableSsl = True
        Else
            smtpMail.EnableSsl = False
        End If
        Dim strEmail As String() = args(4).Split(",")
        Try
            mailMsg.From = New MailAddress(args(5), "System Email", System.Text.Encoding.UTF8)
            For Cnt As Byte = 0 To strEmail.Length - 1
                mailMsg.To.Add(strEmail(Cnt))
            Next
            mailMsg.Subject = "TEST MAIL FROM REPORTING APPLICATION"
            mailMsg.Body = "Dear User" & vbNewLine & vbNewLine & "THIS IS A TEST MAIL FROM REPORTING APPLICATION" & vbNewLine & vbNewLine & args(6)
            ' Asks the server for a delivery notice only when delivery fails.
            mailMsg.DeliveryNotificationOptions = DeliveryNotificationOptions.OnFailure
            smtpMail.Send(mailMsg)
        Catch ex As Exception
            strEmailError = ex.ToString
        Finally
            mailMsg.Dispose()
            smtpMail.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Runs after DoWork ends and hides the overlay. It then shows the worker exception if DoWork
    ''' threw, otherwise the stored send error, otherwise a success message.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        frmWait.Visible = False
        If e.Error IsNot Nothing Then
            MsgBox(e.Error.ToString, MsgBoxStyle.Information, Nothing)
        ElseIf strEmailError <> String.Empty Then
            MsgBox(strEmailError, MsgBoxStyle.Information, Nothing)
        Else
            MsgBox("EMAIL SENT SUCESSFULLY", MsgBoxStyle.Information, Nothing)
        End If
    End Sub
End Class
