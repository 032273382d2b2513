Imports System.Windows.Forms

<Collection("AldeBex")>
Public Class AldeBexShellTests

    <Fact>
    Public Sub Login_OpensTheMenuAndTheUnlicensedDashboard()
        AldeBexUi.Prepare()
        Dim frmMain = AldeBexUi.Login()
        AldeBexUi.Pump()
        Assert.True(frmMain.Visible)
        Assert.Equal("1", AldeBex.modDeclaration.strUserGroupID)
        Assert.Contains(frmMain.MenuStrip1.Items.Cast(Of ToolStripItem), Function(i) i.Text.Trim = "Administration")
        Assert.Equal("UNLICENSED", frmMain.lblLicensed.Text)
        Assert.True(frmMain.tmrActivationCount.Enabled)
        ' The caption holds the remaining time, shown here as 90.
        Assert.Contains("TIME LEFT: 90", frmMain.Text)
        Assert.True(AldeBexUi.OpenMenu("Units").Visible)
        ' A width over 100 means the MDI client area was laid out, not left collapsed.
        Assert.True(frmMain.Controls.OfType(Of MdiClient).First.Width > 100)
    End Sub

    <Fact>
    Public Sub Login_RefusesAWrongPassword()
        AldeBexUi.Prepare()
        Dim frmLogin As New AldeBex.LoginForm
        frmLogin.Show()
        frmLogin.txtLoginName.Text = "admin"
        frmLogin.txtPassword.Text = "wrong"
        frmLogin.cmdLogin.PerformClick()
        AldeBexUi.Pump()
        Assert.Contains("INVALID LOGIN PASSWORD", AldeBexUi.Messages)
        ' The login form stays open after the refusal, so the user can try again.
        Assert.True(frmLogin.Visible)
        ' The test disposes the form itself, since no successful login closed it.
        frmLogin.Dispose()
    End Sub

    <Fact>
    Public Sub ChangePassword_StoresTheNewPasswordForTheNextLogin()
        AldeBexUi.Prepare()
        AldeBexUi.Login()
        AldeBexUi.SettingsItem("Change Password").PerformClick()
        ' Settings opens the form as its default instance, so the test takes it from My.Forms.
        Dim frmPassword As AldeBex.PasswordChange = AldeBex.My.MyProject.Forms.PasswordChange
        frmPassword.txtOldPassword.Text = "admin"
        frmPassword.txtNewPassword.Text = "secret"
        frmPassword.txtConfirmPassword.Text = "secret"
        frmPassword.cmdUpdate.PerformClick()
        AldeBexUi.Pump()
        Assert.Contains("PASSWORD CHANGED SUCESSFULLY", AldeBexUi.Messages)
        ' The new password is checked through the program's own login check, as the next login
        ' would check it.
        Assert.True(AldeBex.mobProjectRelatedFunction.CheckLoginPassword("admin", "secret"))
    End Sub

    <Fact>
    Public Sub AboutUs_UpgradesAnOlderDatabase()
        AldeBexUi.Prepare()
        AldeBexUi.Login()
        ' The version is lowered after login, so the About screen sees an older database when it
        ' opens.
        ZalnoLix.modSQLite.UpdateSQLLiteTabelQuery("Update ApplicationSetup Set App_DBVersion='2.1.0.2'", "Config_DB.db", False)
        AldeBexUi.SettingsItem("About Us").PerformClick()
        Dim frmAbout As AldeBex.AboutUs = AldeBex.My.MyProject.Forms.AboutUs
        ' The upgrade button shows only if About Us detects the older version.
        Assert.True(frmAbout.cmdUpdateVersion.Visible)
        frmAbout.cmdUpdateVersion.PerformClick()
        AldeBexUi.Pump()
        Assert.Equal("2.1.0.3", AldeBexUi.Query("Select App_DBVersion From ApplicationSetup").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub Activation_RefusesTheKeySerialFromKeyGaveAndTheCopyStaysUnlicensed()
        AldeBexUi.Prepare()
        Dim frmActivation As New AldeBex.Activation
        frmActivation.Show()
        ' The first five characters of the product key, without hyphens, are read as a base-36
        ' number.
        Dim strProductKey As String = Replace(frmActivation.txtProductKey.Text, "-", "").Substring(0, 5)
        frmActivation.txtActivationKey.Text = ZalnoLix.modSerial.SerialFromKey(CInt(ZalnoLix.modSerial.FromBase36(strProductKey)))
        frmActivation.cmdActivate.PerformClick()
        AldeBexUi.Pump()
        frmActivation.Dispose()
        Assert.Contains("INVALID ACTIVATION KEY.", AldeBexUi.Messages)
        ' A refused key leaves ActivationKey empty, and appending "" also turns a NULL into "".
        Assert.Equal("", AldeBexUi.Query("Select ActivationKey From ApplicationSetup").Rows(0)(0) & "")
        ZalnoLix.modProjectFuntion.CheckApplicationSetup(False)
        Dim strKey As String = ZalnoLix.modSerial.SerialFromKey(ZalnoLix.modDeclaration.intApplicationModuleKey + ZalnoLix.modSerial.FromBase36(strProductKey))
        ' This key is written straight into the table, without the Activation screen.
        ZalnoLix.modSQLite.UpdateSQLLiteTabelQuery("Update ApplicationSetup Set ActivationKey='" & strKey & "'", "Config_DB.db", False)
        ZalnoLix.modProjectFuntion.CheckApplicationSetup(False)
        ' Even with that key stored, the setup still reads as unlicensed, "NL".
        Assert.Equal("NL", ZalnoLix.modDeclaration.strApplicationLicense)
    End Sub

    <Fact>
    Public Sub LogOut_ShowsTheLoginAgain()
        AldeBexUi.Prepare()
        Dim frmMain = AldeBexUi.Login()
        AldeBexUi.SettingsItem("Log Out").PerformClick()
        AldeBexUi.Pump()
        ' Log Out disposes the main window instead of hiding it.
        Assert.True(frmMain.IsDisposed)
        ' Single fails if Log Out left no login form or more than one.
        Dim frmLogin = Application.OpenForms.OfType(Of AldeBex.LoginForm).Single
        Assert.True(frmLogin.Visible)
        frmLogin.Dispose()
    End Sub
End Class
