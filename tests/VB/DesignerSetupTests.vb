Imports System.Windows.Forms

''' <summary>The setup screens of the report designer: Report_Module_Setup and Report_Screen_Setup.</summary>
<Collection("AldeBex")>
Public Class DesignerSetupTests

    <Fact>
    Public Sub ReportModuleSetup_SavesModuleNamesSwitchesAndTheLogDatabaseOnItsSqlServer()
        AldeBexUi.Prepare()
        AldeBexUi.Login()
        Dim frmSetup As AldeBex.Report_Module_Setup = AldeBexUi.OpenMenu("Report_Module_Setup")
        AldeBexUi.Pump()
        ' The listener lives only inside the Using block, so the contact check has to run before
        ' End Using.
        Using objServer As New SqlServerPort
            frmSetup.txtDL.Text = "Plant Log"
            frmSetup.txtUnit.Text = "Reactors"
            ' Index 1 is stored as AllowPrint "N" and index 0 as AuditLog "Y", as the checks below
            ' show.
            frmSetup.cmbAllowPrint.SelectedIndex = 1
            frmSetup.cmbAuditLog.SelectedIndex = 0
            frmSetup.cmbAuthentication.SelectedIndex = 1
            ' "host,port" is the SQL Server form of naming a server with an explicit TCP port;
            ' here it points at the local listener's port.
            frmSetup.cmbSQLServer.Text = "127.0.0.1," & objServer.Port
            frmSetup.txtSQLUserName.Text = "sa"
            frmSetup.txtSQLPassword.Text = "secret"
            frmSetup.cmdUpdate.PerformClick()
            AldeBexUi.Pump()
            DesignerUi.AssertMessage("RECORDS UPDATED SUCCESSFULLY")
            ' A pre-login count above zero shows that the update tried to reach the given server.
            Assert.True(objServer.PreLogins > 0)
        End Using
        ' The module name is stored per report type, so this reads the DL row.
        Assert.Equal("Plant Log", AldeBexUi.Query("Select ModuleName From Reports_Modules Where ReportType='DL'").Rows(0)(0))
        ' The unit name is stored as the menu name of the Units command.
        Assert.Equal("Reactors", AldeBexUi.Query("Select MenuName From Project_Menu Where MenuCommand='Units'").Rows(0)(0))
        Dim drSetup As DataRow = AldeBexUi.Query("Select * From ApplicationSetup").Rows(0)
        ' SourceDataBase is checked against a fixed database name, which must match what the
        ' update stores.
        Assert.Equal({"N", "Y", "GARRODEX_Audit_Log", ""}, {drSetup("AllowPrint"), drSetup("AuditLog"), drSetup("SourceDataBase"), drSetup("ActivationKey")})
        frmSetup.Close()
    End Sub

    <Fact>
    Public Sub ReportScreenSetup_SavesAFieldOfAReportTypeResetsItAndSavesTheColours()
        AldeBexUi.Prepare()
        AldeBexUi.Login()
        Dim frmScreen As AldeBex.Report_Screen_Setup = AldeBexUi.OpenMenu("Report_Screen_Setup")
        AldeBexUi.Pump()
        frmScreen.cmbReportType.SelectedValue = "DL"
        ' FindStringExact gives -1 and clears the section when no item is exactly "Unit".
        frmScreen.cmbSection.SelectedIndex = frmScreen.cmbSection.FindStringExact("Unit")
        frmScreen.txtSectionText.Text = "Reactor"
        ' optNo is stored as ControlVisibleText "N".
        frmScreen.optNo.Checked = True
        frmScreen.cmdUpdate.PerformClick()
        AldeBexUi.Pump()
        Dim drScreen As DataRow = AldeBexUi.Query("Select * From Reports_Screen Where ReportType='DL'").Rows(0)
        ' ReportScreenLockUpId is converted to text, since its stored type is not fixed here.
        Assert.Equal({"Reactor", "N", "3"}, {drScreen("ControlText"), drScreen("ControlVisibleText"), drScreen("ReportScreenLockUpId").ToString})
        ' Reset removes every Reports_Screen row of the selected type, DL here.
        frmScreen.cmdReset.PerformClick()
        AldeBexUi.Pump()
        Assert.Equal(0, AldeBexUi.Query("Select * From Reports_Screen Where ReportType='DL'").Rows.Count)

        frmScreen.cmbLogoSectionColor.SelectedIndex = frmScreen.cmbLogoSectionColor.FindStringExact("Red")
        ' The logo colour is saved by cmdReportScreen, before the font overlay is opened.
        frmScreen.cmdReportScreen.PerformClick()
        frmScreen.cmdCompanyFontDetails.PerformClick()
        Dim ucFont As AldeBex.ucFonts = frmScreen.Controls.OfType(Of AldeBex.ucFonts).First
        ' Only the font colour is changed; the other parts of the stored font details keep their
        ' values.
        ucFont.cmbFontColors.SelectedIndex = ucFont.cmbFontColors.FindStringExact("Navy")
        ucFont.cmdSave.PerformClick()
        AldeBexUi.Pump()
        Dim drSetup As DataRow = AldeBexUi.Query("Select * From ApplicationSetup").Rows(0)
        Assert.Equal("Red", drSetup("LogoSectionColor"))
        ' The font details are stored as three parts joined by "|": the font, then Navy as the
        ' chosen colour, then White.
        Assert.Equal("Microsoft Sans Serif, 15.75pt, style=Bold|Navy|White", drSetup("CompanyFontDetails"))
        frmScreen.Close()
    End Sub
End Class
