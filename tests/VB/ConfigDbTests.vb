Imports System.IO
Imports ZalnoLix

''' <summary>
''' Opens a copy of the shipped bin/Data/Config_DB.db through ZalnoLix.modSQLite and finds the seed the
''' programs start from: the login, a menu entry for every command MDIParent1 dispatches, and the setup row.
''' </summary>
Public Class ConfigDbTests
    ''' <summary>
    ''' Each of these commands is one that MDIParent1 dispatches, and the seed must have a menu
    ''' entry for every one.
    ''' </summary>
    Private Shared ReadOnly strCommands As String() = {"OPC_Config", "ReportConfig", "UserConfig", "Report_Plugins",
        "Application_Setup", "Report_Module_Setup", "Report_Screen_Setup", "ESignature_Config", "Esignature_Comment",
        "SQL_Config", "CSV_Config", "Tag_Config", "Tag_Import", "Tag_Config_Manage", "Units", "Units_Sub", "Products",
        "SMTP_Config", "Schedule_Config", "Shift_Master", "Manage_User", "System_Diagnosis", "SQL_Monitoring",
        "Other_Config", "Tag_Grouping"}

    ''' <summary>
    ''' Each test works on its own temporary copy, so tests that change the database never touch the
    ''' shipped file or each other. The path ends with the directory separator, in the same form
    ''' AldeBexUi.Prepare uses.
    ''' </summary>
    Private Shared Sub UseCopy()
        Dim strDir As String = Path.Combine(Path.GetTempPath(), "ConfigDbTests_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(strDir)
        File.Copy(Path.Combine(TestHome.RepoBin, "Data", "Config_DB.db"), Path.Combine(strDir, "Config_DB.db"))
        modDeclaration.strDBPath = strDir & Path.DirectorySeparatorChar
    End Sub

    <Fact>
    Public Sub LoginAdminIsActiveWithEncryptedPassword()
        UseCopy()
        ' The inner join also requires that the admin's group exists, so a user without a group
        ' would give zero rows.
        Dim dtUser As DataTable = modSQLite.GetSQLiteDataTable("SELECT U.*, G.GroupName FROM Users U INNER JOIN Users_Group G ON G.UserGroupId=U.UserGroupId WHERE LoginName='admin'", "Config_DB.db", False)
        Assert.Equal(1, dtUser.Rows.Count)
        ' Comparing against a fresh Encrypt("admin") works only because the same input always
        ' gives the same stored text.
        Assert.Equal(clsCryptography.Encrypt("admin"), dtUser.Rows(0)("UserPassword").ToString())
        Assert.Equal(0L, CLng(dtUser.Rows(0)("UserStatus"))) ' enmUserStatus.Active
    End Sub

    <Fact>
    Public Sub EveryDispatchedCommandHasAShownMenuWithAllRights()
        UseCopy()
        ' An entry counts only if both the menu and its module are unlocked, it sits at level 1,
        ' and the admin's group holds all five rights on it.
        Dim dtMenu As DataTable = modSQLite.GetSQLiteDataTable("SELECT PM.MenuCommand FROM Project_Menu PM INNER JOIN Project_Module M ON M.ModuleCode=PM.ModuleCode " &
            "INNER JOIN Users_Access UA ON UA.MenuCode=PM.MenuCode INNER JOIN Users U ON U.UserGroupId=UA.UserGroupId " &
            "WHERE U.LoginName='admin' AND PM.MenuLock='N' AND M.ModuleLock='N' AND PM.MenuLevel=1 AND UA.MenuShowRight=1 " &
            "AND UA.MenuAddRight=1 AND UA.MenuEditRight=1 AND UA.MenuDeleteRight=1 AND UA.MenuShowPrint=1", "Config_DB.db", False)
        Dim lstFound As List(Of String) = dtMenu.AsEnumerable().Select(Function(r) r("MenuCommand").ToString()).ToList()
        ' Except leaves the commands that were not found, so an empty result means every command
        ' is present. Extra menu entries and repeated rows do not fail the test.
        Assert.Empty(strCommands.Except(lstFound))
    End Sub

    <Fact>
    Public Sub ApplicationSetupReadsAsUnlicensedProduct()
        UseCopy()
        ' Setting "L" first shows that CheckApplicationSetup itself writes "NL", not that the
        ' value was left from before.
        modDeclaration.strApplicationLicense = "L"
        modProjectFuntion.CheckApplicationSetup(False)
        Assert.Equal("NL", modDeclaration.strApplicationLicense)
        Assert.Equal(100, modDeclaration.intLicenseTagCount)
        Assert.Equal(607, modDeclaration.intApplicationModuleKey)
        Assert.Equal("2.1.0.3", modSQLite.GetSQLiteDataString("SELECT App_DBVersion FROM ApplicationSetup", "Config_DB.db", False))
    End Sub
End Class
