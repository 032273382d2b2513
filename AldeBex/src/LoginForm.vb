Imports AldeBex_Class
Imports AldeBex_Functions

''' <summary>
''' SplashScreen shows this once the database opens, and Log Out shows a new one. A good login sets
''' the session globals (the group id as the number the menu query takes) and opens MDIParent1.
''' </summary>
Public Class LoginForm
    Dim blnLoggedIn As Boolean

    Private Sub LoginForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        FormSettings(Me)
        Me.Top = (Screen.PrimaryScreen.WorkingArea.Height - Me.Height) / 2
        Me.Left = (Screen.PrimaryScreen.WorkingArea.Width - Me.Width) / 2
    End Sub

    Private Sub cmdLogin_Click(sender As Object, e As EventArgs) Handles cmdLogin.Click
        If txtLoginName.Text.Trim = String.Empty Then
            MsgBox("PLEASE ENTER LOGIN NAME", MsgBoxStyle.Information)
            txtLoginName.Focus()
            Exit Sub
        End If
        ' CheckLoginPassword shows its own message for an unknown name, a locked account or a wrong
        ' password.
        If CheckLoginPassword(txtLoginName.Text, txtPassword.Text) = False Then
            txtPassword.Text = String.Empty
            txtPassword.Focus()
            Exit Sub
        End If
        Dim MyDataTable As DataTable = GetSQLiteDataTable("Select UserId,UserName,LoginName,UserGroupId From Users Where LoginName=@p0", strConfigDBName, True, Nothing, Params(ReplaceStr(txtLoginName.Text)))
        If MyDataTable Is Nothing OrElse MyDataTable.Rows.Count = 0 Then Exit Sub
        intUserId = MyDataTable.Rows(0).Item("UserId")
        strUserName = MyDataTable.Rows(0).Item("UserName") & ""
        strLoginName = MyDataTable.Rows(0).Item("LoginName") & ""
        intGroupId = MyDataTable.Rows(0).Item("UserGroupId")
        strUserGroupID = intGroupId.ToString
        MyDataTable.Dispose()
        strApplicationName = GetSQLiteDataString("Select ApplicationName From ApplicationSetup", strConfigDBName)
        blnLoggedIn = True
        MDIParent1.Show()
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        End
    End Sub

    ''' <summary>
    ''' The splash screen only hides itself, so closing the login without logging in ends the program.
    ''' </summary>
    Private Sub LoginForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If blnLoggedIn = False AndAlso e.CloseReason = CloseReason.UserClosing Then End
    End Sub
End Class
