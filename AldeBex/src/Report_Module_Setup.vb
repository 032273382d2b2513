Imports System.Windows.Forms
Imports System.Data
Imports System.Data.SqlClient
Imports Aldebex_Class
Imports System.IO
Imports Aldebex_Functions

''' <summary>
''' Loads, edits and saves the single setup row of the local SQLite configuration database: licensed
''' report modules, tag count, display and logging flags, SQL Server connection details, and the
''' captions of modules and unit/product menus. Load starts Timer1, whose tick fills the form, and
''' blnDisplayOperation stays True meanwhile so the change handlers do not rebuild the product code.
''' Changing a module box, the tag count, the client installation or the unit count rebuilds the
''' product code from a bit string of the module boxes and clears the activation key. cmdUpdate then
''' checks any entered key against one derived from the machine fingerprint, saves, creates the SQL
''' Server log database when SQL logging applies, audits every changed value and reloads the setup.
''' A temporary-license file in the startup folder holds the creation or extension date, and the
''' license button follows a five-day and then a two-day window.
''' </summary>
Public Class Report_Module_Setup

    ''' <summary>
    ''' Scratch table reused by Timer1_Tick for three queries in turn; each result is disposed
    ''' before the next query replaces it.
    ''' </summary>
    Private myDatatable As DataTable
    Private frmWait As ucWait
    ''' <summary>
    ''' True while Timer1_Tick copies stored values into the controls, so chkBatch_CheckedChanged
    ''' ignores the change events this raises and does not clear the stored activation key.
    ''' </summary>
    Private blnDisplayOperation As Boolean
    ''' <summary>
    ''' Module bit string, one character per module box in the order Batch, DataLog, MKT, Alarm,
    ''' Audit, Shift, ESignature, BackupUtility, ReportSchedular; the same positions are used when
    ''' reading, building and auditing.
    ''' </summary>
    Private strModuleString As String = String.Empty
    Private txtTextBox As TextBox
    Private strQuery As String
    Private strMessage As String
    Private strTempLicenseFile As Object = ""
    Private MyModuleDataTable As DataTable = Nothing
    ''' <summary>
    ''' Snapshot of Reports_Modules taken before saving, so Update_AuditLog can compare the old
    ''' module names with the edited text boxes.
    ''' </summary>
    Private Modules_dt As DataTable = Nothing
    ''' <summary>
    ''' Snapshot of the three unit/sub-unit/product menu rows taken before saving, for the same
    ''' old-versus-new audit comparison.
    ''' </summary>
    Private Menu_dt As DataTable = Nothing
    ''' <summary>
    ''' Fingerprint shown when the form was filled; Update_AuditLog compares it with txtProductKey
    ''' to log a product key change.
    ''' </summary>
    Private strOld_ProductKey As String

#Region "Activation Key Functions"

    ''' <summary>
    ''' Sets up layout and the wait control and enables Timer1, so the data load happens on the
    ''' first tick after the form is shown rather than inside Load.
    ''' </summary>
    Private Sub Application_Setup_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        FormSettings(Me)

        frmWait = AddPleaseWaitControl(Me)

        Timer1.Enabled = True

        ' For the web report application type, the SQL and settings groups are hidden, the save
        ' panel moves up, and the first three layout rows collapse to zero height so the form can
        ' shrink to 470 pixels without gaps.
        If intApplicationType = modDeclaration.enmApplicationType.Web_Report_Applicaiton Then

            pnlSave.Location = New Point(262, 359)

            grpLevel3.Visible = False
            grpSQL.Visible = False
            pnlSettings.Visible = False

            Me.Height = 470

            For i As Integer = 0 To 2
                TableLayoutPanel1.RowStyles(i).SizeType = SizeType.Absolute
                TableLayoutPanel1.RowStyles(i).Height = 0
            Next

        End If

        ' Expected activation key: the fingerprint without dashes, whose first five characters are
        ' read as base 36, added to the module key and passed to SerialFromKey. The module key
        ' here is whatever intApplicationModuleKey holds before Timer1 has run.
        Dim strProductKey As String = Replace(Aldebex_Class.Security.FingerPrint.Value().ToString(), "-", "")
        strProductKey = SerialFromKey(CInt(Aldebex_Class.modDeclaration.intApplicationModuleKey + FromBase36(strProductKey.Substring(0, 5))))

        ' A stored key matching the derived key hides the temporary-license button; otherwise the
        ' button is shown and CheckTempLicense sets its text and enabled state from the license
        ' file.
        If strProductKey = ApplicationSetup_DT.Rows(0)("ActivationKey") Then
            btnCreateTempLiscence.Visible = False
        Else
            btnCreateTempLiscence.Visible = True
            CheckTempLicense()
        End If

    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Validates, saves every setup value, then saves module names and menu captions, audits the
    ''' differences and reloads the setup. All checks happen before anything is written, so an early
    ''' exit leaves the database untouched.
    ''' </summary>
    Private Sub cmdUpdate_Click(sender As Object, e As EventArgs) Handles cmdUpdate.Click

        ' SQL server, user and password are only required when the SQL group is enabled, which
        ' SQLPanelStatus ties to E-signature, audit log or print log being on.
        If grpSQL.Enabled = True Then

            If cmbSQLServer.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER SQL SERVER NAME", MsgBoxStyle.Information)
                cmbSQLServer.Focus()
                Exit Sub
            End If

            ' An empty database name is replaced with a fixed default instead of being rejected.
            If txtDatabase.Text.Trim = String.Empty Then
                txtDatabase.Text = "GARRODEX_Audit_Log"
            End If

            ' Authentication index 1 is SQL Server login and needs both user name and password;
            ' index 0 is Windows authentication and needs neither.
            If cmbAuthentication.SelectedIndex = 1 Then
                If txtSQLUserName.Text.Trim = String.Empty Then
                    MsgBox("PLEASE ENTER SQL DATABASE USER NAME", MsgBoxStyle.Information)
                    txtSQLUserName.Focus()
                    Exit Sub
                End If

                If txtSQLPassword.Text.Trim = String.Empty Then
                    MsgBox("PLEASE ENTER SQL DATABASE PASSWORD", MsgBoxStyle.Information)
                    txtSQLPassword.Focus()
                    Exit Sub
                End If
            End If

        End If

        ' An empty activation key skips the check and is saved as empty. A non-empty key must
        ' equal the key derived from txtProductKey and the current intApplicationModuleKey, which
        ' SetReportModules or Timer1_Tick last set from the module boxes and tag count.
        If txtActivationKey.Text <> String.Empty Then
            Dim strProductKey As String = Replace(txtProductKey.Text, "-", "")
            strProductKey = SerialFromKey(CInt(Aldebex_Class.modDeclaration.intApplicationModuleKey + FromBase36(strProductKey.Substring(0, 5))))
            If strProductKey <> txtActivationKey.Text.ToString Then
                MsgBox("INVALID ACTIVATION KEY.", MsgBoxStyle.Information)
                Exit Sub
            End If
        End If

        ' Tag count, e-signature flag, product code, unit count and client installation are stored
        ' encrypted; the Y/N flags and SQL details are stored as plain text.
        Dim SrcPassword As String = clsCryptography.Encrypt(cmbTagCount.Text)
        Dim strEsignature As String = clsCryptography.Encrypt(IIf(chkESignature.Checked = True, "Y", "N"))

        ' Both snapshots are read before the update runs, so they hold the pre-save values that
        ' Update_AuditLog compares against.
        Modules_dt = GetSQLiteDataTable("Select * from Reports_Modules", modDeclaration.strConfigDBName, True, Nothing)

        Menu_dt = GetSQLiteDataTable("Select * from Project_Menu Where MenuCommand In ('Units','Units_Sub','Products')", modDeclaration.strConfigDBName, True, Nothing)

        ' Each combo with index 0 is stored as "Y" and any other index as "N"; authentication
        ' index 0 becomes "W", otherwise "S". Text values from the SQL fields pass through
        ' ReplaceStr1 before being embedded in the statement.
        Dim strqry As String = "Update ApplicationSetup Set ProductCode='" & clsCryptography.Encrypt(txtProductCode.Text) & "', TagCount='" & SrcPassword & "',UnitSubUnitCount='" & clsCryptography.Encrypt(cmbUnitSubUnitCount.Text) & "'
            ,ESignature='" & strEsignature & "',ClientInstallation='" & clsCryptography.Encrypt(cmbClientInstallation.Text) & "', ActivationKey='" & txtActivationKey.Text & "',FullScreenApperance='" & IIf(cmbFullScreenApperance.SelectedIndex = 0, "Y", "N") & "',AllowResize='" & IIf(cmbAllowResize.SelectedIndex = 0, "Y", "N") & "'" &
                          ",AuditLog='" & IIf(cmbAuditLog.SelectedIndex = 0, "Y", "N") & "'" & ",PrintLog='" & IIf(cmbPrintLog.SelectedIndex = 0, "Y", "N") & "',
             SourceAuthentication ='" & IIf(cmbAuthentication.SelectedIndex = 0, "W", "S") & "',
             SourceServer ='" & ReplaceStr1(cmbSQLServer.Text.Trim) & "',
             SourceDataBase ='" & ReplaceStr1(txtDatabase.Text) & "',
             SourceUserName ='" & ReplaceStr1(txtSQLUserName.Text) & "',
             SourcePassword ='" & ReplaceStr1(txtSQLPassword.Text) & "',
             SourcePort = '" & ReplaceStr1(txtPort.Text.Trim) & "'" & ",AllowSave='" & IIf(cmbAllowSave.SelectedIndex = 0, "Y", "N") & "'" & ",AllowPrint='" & IIf(cmbAllowPrint.SelectedIndex = 0, "Y", "N") & "'"

        ' A return of 1 from UpdateSQLLiteTabelQuery counts as success; any other result skips
        ' table creation, module names, menus and the audit without a message.
        If UpdateSQLLiteTabelQuery(strqry, modDeclaration.strConfigDBName, True) = 1 Then

            ' The SQL Server database and log tables are created only when SQL logging is enabled,
            ' using the connection values just validated.
            If grpSQL.Enabled = True Then
                CreateSQLDataBaseTable()
            End If

            ' The module-name updates are appended to the setup statement already run, so the
            ' second call writes the setup row again along with the six ReportType rows.
            strqry = strqry & ";Update Reports_Modules Set ModuleName= '" & ReplaceStr1(txtDL.Text.Trim) & "' where ReportType='DL';"
            strqry = strqry & ";Update Reports_Modules Set  ModuleName='" & ReplaceStr1(txtBH.Text.Trim) & "' where ReportType='BH';"
            strqry = strqry & ";Update Reports_Modules Set ModuleName='" & ReplaceStr1(txtSH.Text.Trim) & "' where ReportType='SH';"
            strqry = strqry & ";Update Reports_Modules Set ModuleName='" & ReplaceStr1(txtAL.Text.Trim) & "' where ReportType='AL';"
            strqry = strqry & "; Update Reports_Modules Set ModuleName='" & ReplaceStr1(txtAU.Text.Trim) & "' where ReportType='AU';"
            strqry = strqry & ";Update Reports_Modules Set ModuleName= '" & ReplaceStr1(txtMKT.Text.Trim) & "' where ReportType='MKT';"

            If UpdateSQLLiteTabelQuery(strqry, modDeclaration.strConfigDBName, True) = 1 Then
                ' The unit, sub-unit and product classifications are the names of their menu entries.
                ExecuteSQLiteQuery("Update Project_Menu Set MenuName=CASE MenuCommand WHEN 'Units' THEN @p0 WHEN 'Units_Sub' THEN @p1 ELSE @p2 END Where MenuCommand In ('Units','Units_Sub','Products')", Params(txtUnit.Text.Trim, txtSubUnit.Text.Trim, txtProduct.Text.Trim))

                ' Must run before GetApplicationSetup: it reads ApplicationSetup_DT and the
                ' snapshots as the old values, and compares them with the controls as the new
                ' values.
                Update_AuditLog(ApplicationSetup_DT, Modules_dt, Menu_dt)

                ' Runs only after the audit, so the comparison above saw the setup row as it was
                ' loaded before this save.
                GetApplicationSetup()

                MsgBox("RECORDS UPDATED SUCCESSFULLY", MsgBoxStyle.Information)

            End If
        End If

    End Sub

    ''' <summary>
    ''' Fills every control from the configuration database. Timer1 is turned off first so the fill
    ''' runs once per enable, from Load or from cmdRefresh.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

        Timer1.Enabled = False

        ' The wait control is shown, and Delay gives it time to appear before the queries block
        ' the thread.
        DisplayPleaseWaitControl(frmWait, True)

        Delay(1)

        Try

            ' Each Reports_Modules row fills the text box named "txt" plus its ReportType, so "DL"
            ' fills txtDL. A ReportType without a matching box makes Find return nothing, and
            ' indexing it throws into the Catch below.
            myDatatable = GetSQLiteDataTable("Select * from Reports_Modules", modDeclaration.strConfigDBName, True, Nothing)

            For i As Integer = 0 To myDatatable.Rows.Count - 1
                txtTextBox = CType(TableLayoutPanel1.Controls.Find("txt" & myDatatable.Rows(i)("ReportType"), True)(0), TextBox)
                txtTextBox.Text = myDatatable.Rows(i)("ModuleName")
            Next

            myDatatable.Dispose()

            myDatatable = GetSQLiteDataTable("Select * from ApplicationSetup", modDeclaration.strConfigDBName, True, Nothing)

            ' ApplicationSetup_DT is replaced with the freshly read row, which Load, cmdUpdate and
            ' Update_AuditLog treat as the current stored setup.
            ApplicationSetup_DT = myDatatable

            If IsNothing(myDatatable) Then
                DisplayPleaseWaitControl(frmWait, False)
                Exit Sub
            End If

            ' Suppresses chkBatch_CheckedChanged while the combos and check boxes are set, so
            ' loading stored values does not clear the activation key or rebuild the product code.
            blnDisplayOperation = True

            txtProductCode.Text = clsCryptography.Decrypt(myDatatable.Rows(0)("ProductCode"))

            ' An empty stored unit count selects index 4 of the combo; otherwise the decrypted
            ' value is located with FindString.
            If myDatatable.Rows(0)("UnitSubUnitCount") & "" = String.Empty Then
                cmbUnitSubUnitCount.SelectedIndex = 4
            Else
                cmbUnitSubUnitCount.SelectedIndex = cmbUnitSubUnitCount.FindString(clsCryptography.Decrypt(myDatatable.Rows(0)("UnitSubUnitCount")))
            End If

            If myDatatable.Rows(0)("FullScreenApperance") = "Y" Then
                cmbFullScreenApperance.SelectedIndex = 0
            Else
                cmbFullScreenApperance.SelectedIndex = 1
            End If

            If myDatatable.Rows(0)("AllowResize") = "Y" Then
                cmbAllowResize.SelectedIndex = 0
            Else
                cmbAllowResize.SelectedIndex = 1
            End If


            If myDatatable.Rows(0)("AuditLog") = "Y" Then
                cmbAuditLog.SelectedIndex = 0
            Else
                cmbAuditLog.SelectedIndex = 1
            End If

            If myDatatable.Rows(0)("PrintLog") = "Y" Then
                cmbPrintLog.SelectedIndex = 0
            Else
                cmbPrintLog.SelectedIndex = 1
            End If

            If myDatatable.Rows(0)("AllowSave") = "Y" Then
                cmbAllowSave.SelectedIndex = 0
            Else
                cmbAllowSave.SelectedIndex = 1
            End If


            If myDatatable.Rows(0)("AllowPrint") = "Y" Then
                cmbAllowPrint.SelectedIndex = 0
            Else
                cmbAllowPrint.SelectedIndex = 1
            End If

            ' The product code has the form prefix-module-tagcount, so the second dash field is
            ' the module number. For example a code ending in "-448-100" gives 448.
            intApplicationModuleKey = txtProductCode.Text.ToString().Split("-"c)(1)

            strModuleString = intApplicationModuleKey

            cmbClientInstallation.SelectedIndex = cmbClientInstallation.FindString(clsCryptography.Decrypt(myDatatable.Rows(0)("ClientInstallation")))
            cmbTagCount.SelectedIndex = cmbTagCount.FindString(clsCryptography.Decrypt(myDatatable.Rows(0)("TagCount")))

            ' The module key adds the numeric tag count, so module 448 with tag count 100 gives
            ' 548, the same value SetReportModules produces for those settings.
            intApplicationModuleKey = intApplicationModuleKey + Val(cmbTagCount.Text)

            ' Dots are removed from App_DBVersion and the result is compared as a number: "20.03"
            ' becomes 2003 and gives a seven-character bit string, up to 2007 gives eight
            ' characters (adds Backup Utility), and 2008 and above gives nine (adds Report
            ' Scheduler).
            If myDatatable.Rows(0)("App_DBVersion").ToString.Replace(".", "") < 2004 Then
                strModuleString = MakeString(Convert.ToString(Convert.ToInt32(strModuleString), 2), 7)
            ElseIf myDatatable.Rows(0)("App_DBVersion").ToString.Replace(".", "") < 2008 Then
                strModuleString = MakeString(Convert.ToString(Convert.ToInt32(strModuleString), 2), 8)
                chkBackupUtility.Checked = False
                If strModuleString.Substring(7, 1) = "1" Then
                    chkBackupUtility.Checked = True
                End If
            Else
                strModuleString = MakeString(Convert.ToString(Convert.ToInt32(strModuleString), 2), 9)
                chkBackupUtility.Checked = False
                If strModuleString.Substring(7, 1) = "1" Then
                    chkBackupUtility.Checked = True
                End If
                chkReportSchedular.Checked = False
                If strModuleString.Substring(8, 1) = "1" Then
                    chkReportSchedular.Checked = True
                End If
            End If

            ' Characters 0 to 6 of the bit string map, in order, to Batch, DataLog, MKT, Alarm,
            ' Audit, Shift and E-Signature. For module 448 the binary is "111000000", which ticks
            ' Batch, DataLog and MKT only.
            chkBatch.Checked = False
            If strModuleString.Substring(0, 1) = "1" Then
                chkBatch.Checked = True
            End If

            chkDataLog.Checked = False
            If strModuleString.Substring(1, 1) = "1" Then
                chkDataLog.Checked = True
            End If

            chkMKT.Checked = False
            If strModuleString.Substring(2, 1) = "1" Then
                chkMKT.Checked = True
            End If

            chkAlarm.Checked = False
            If strModuleString.Substring(3, 1) = "1" Then
                chkAlarm.Checked = True
            End If

            chkAudit.Checked = False
            If strModuleString.Substring(4, 1) = "1" Then
                chkAudit.Checked = True
            End If

            chkShift.Checked = False
            If strModuleString.Substring(5, 1) = "1" Then
                chkShift.Checked = True
            End If

            chkESignature.Checked = False
            If strModuleString.Substring(6, 1) = "1" Then
                chkESignature.Checked = True
            End If

            ' Same rule as SQLPanelStatus: the SQL group is enabled when E-signature is ticked or
            ' the audit or print log combo is at index 0.
            grpSQL.Enabled = False

            If chkESignature.Checked = True Or cmbAuditLog.SelectedIndex = 0 Or cmbPrintLog.SelectedIndex = 0 Then
                grpSQL.Enabled = True
            End If

            ' "W" selects Windows authentication; any other value, including an empty one, selects
            ' SQL login.
            If myDatatable.Rows(0)("SourceAuthentication") & String.Empty = "W" Then
                cmbAuthentication.SelectedIndex = 0
            Else
                cmbAuthentication.SelectedIndex = 1
            End If

            cmbSQLServer.Text = myDatatable.Rows(0)("SourceServer") & ""
            txtDatabase.Text = myDatatable.Rows(0)("SourceDataBase") & ""
            txtSQLUserName.Text = myDatatable.Rows(0)("SourceUserName") & ""
            txtSQLPassword.Text = myDatatable.Rows(0)("SourcePassword") & ""
            txtPort.Text = myDatatable.Rows(0)("SourcePort") & ""

            DisplayPleaseWaitControl(frmWait, True)

            Delay(0.5)

            ' The product key is always the current machine fingerprint, not a stored value, and
            ' the same value is kept in strOld_ProductKey for the audit comparison.
            txtProductKey.Text = Aldebex_Class.Security.FingerPrint.Value().ToString()
            strOld_ProductKey = Aldebex_Class.Security.FingerPrint.Value().ToString()

            ' Loaded last among the setup fields because, with blnDisplayOperation set, no later
            ' change handler clears it.
            txtActivationKey.Text = myDatatable.Rows(0)("ActivationKey")

            myDatatable.Dispose()

            ' Of the rows loaded here, only those with MenuCommand Units, Units_Sub or Products
            ' fill the caption boxes, and the MenuCode of each is kept in the box's Tag.
            myDatatable = GetSQLiteDataTable("Select * from Project_Menu Where MenuCommand In ('Units','Units_Sub','Products')", modDeclaration.strConfigDBName, True, Nothing)

            If IsNothing(myDatatable) Then
                DisplayPleaseWaitControl(frmWait, False)
                Exit Sub
            End If

            For myRow As Integer = 0 To myDatatable.Rows.Count - 1

                If myDatatable.Rows(myRow)("MenuCommand").ToString() & "" = "Units" Then
                    txtUnit.Text = myDatatable.Rows(myRow)("MenuName").ToString() & ""
                    txtUnit.Tag = myDatatable.Rows(myRow)("MenuCode").ToString() & ""
                End If

                If myDatatable.Rows(myRow)("MenuCommand").ToString() & "" = "Units_Sub" Then
                    txtSubUnit.Text = myDatatable.Rows(myRow)("MenuName").ToString() & ""
                    txtSubUnit.Tag = myDatatable.Rows(myRow)("MenuCode").ToString() & ""
                End If

                If myDatatable.Rows(myRow)("MenuCommand").ToString() & "" = "Products" Then
                    txtProduct.Text = myDatatable.Rows(myRow)("MenuName").ToString() & ""
                    txtProduct.Tag = myDatatable.Rows(myRow)("MenuCode").ToString() & ""
                End If

            Next

            myDatatable.Dispose()

            ' Cleared only on a complete load. A query that returns no table exits early with the
            ' flag still set, so later box changes do not rebuild the product code.
            blnDisplayOperation = False

        Catch ex As Exception

            Delay(1)

            DisplayPleaseWaitControl(frmWait, False)

            MsgBox(ex.Message, MsgBoxStyle.Information)

        End Try

        ' The wait control is hidden again on every path, after both the early exits and the error
        ' message.
        DisplayPleaseWaitControl(frmWait, False)

    End Sub

    ''' <summary>
    ''' Sets the temporary-license button from the first line of the license file in the startup
    ''' folder. If there is no file, the button keeps its existing state.
    ''' </summary>
    Private Sub CheckTempLicense()
        Try

            Dim strFileName As String = Application.StartupPath & "\PeltetraLT.dll"

            If File.Exists(strFileName) Then

                Dim strDate As String

                Dim oTextRead As New StreamReader(strFileName)

                strDate = oTextRead.ReadLine()

                oTextRead.Close()

                Dim dtLicenseDate As Date
                Dim strLicenseDate As String()

                ' The decrypted line has the form "date|E" after an extension and just the date
                ' before one; the "E" test selects which window applies.
                If clsCryptography.Decrypt(strDate).Contains("E").ToString Then

                    strLicenseDate = clsCryptography.Decrypt(strDate).ToString.Split("|")

                    dtLicenseDate = CDate(strLicenseDate(0).ToString.Replace("E", ""))

                    btnCreateTempLiscence.Enabled = True

                    btnCreateTempLiscence.Text = "Extend License"

                    ' Extended license: the button is always disabled, and its text changes to
                    ' "Temporary License Expired" once two or more days have passed since the
                    ' extension date.
                    If Not DateDiff(DateInterval.Day, dtLicenseDate, Now.Date) < 2 Then

                        btnCreateTempLiscence.Enabled = False

                        btnCreateTempLiscence.Text = "Temporary License Expired"

                    ElseIf DateDiff(DateInterval.Day, dtLicenseDate, Now.Date) < 2 Then
                        btnCreateTempLiscence.Enabled = False
                    End If
                Else
                    ' Unextended license: the button turns into an enabled "Extend License" from
                    ' day five onward. A file created on day 10 keeps it disabled through day 14
                    ' and enables it on day 15.
                    If Not clsCryptography.Decrypt(strDate).Contains("E").ToString Then

                        dtLicenseDate = clsCryptography.Decrypt(strDate)

                        If Not DateDiff(DateInterval.Day, dtLicenseDate, Now.Date) < 5 Then

                            btnCreateTempLiscence.Enabled = True

                            btnCreateTempLiscence.Text = "Extend License"

                        ElseIf DateDiff(DateInterval.Day, dtLicenseDate, Now.Date) < 5 Then

                            btnCreateTempLiscence.Enabled = False

                        End If

                    End If
                End If

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region

#Region "Authentication Modules Visibility"

    ''' <summary>
    ''' Discards edits after confirmation by re-enabling Timer1, whose next tick reloads every
    ''' control from the database.
    ''' </summary>
    Private Sub cmdRefresh_Click(sender As Object, e As EventArgs) Handles cmdRefresh.Click

        If MsgBox("ARE YOU SURE YOU WANT TO DISCARD CHANGES", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If

        Timer1.Enabled = True

    End Sub

#End Region

#Region "Modules Visibility"

    ''' <summary>
    ''' Shared handler for all module boxes and the tag count, client installation and unit count
    ''' combos. A change rebuilds the product code, which clears the activation key, then
    ''' re-evaluates whether the SQL group is needed.
    ''' </summary>
    Private Sub chkBatch_CheckedChanged(sender As Object, e As EventArgs) Handles chkDataLog.CheckedChanged, chkBatch.CheckedChanged, chkShift.CheckedChanged, chkESignature.CheckedChanged, chkAudit.CheckedChanged, chkAlarm.CheckedChanged, chkMKT.CheckedChanged, cmbTagCount.SelectedIndexChanged, cmbClientInstallation.SelectedIndexChanged, cmbUnitSubUnitCount.SelectedIndexChanged, chkBackupUtility.CheckedChanged, chkReportSchedular.CheckedChanged

        ' Changes raised while Timer1_Tick loads the stored values are ignored.
        If blnDisplayOperation Then
            Exit Sub
        End If

        DisplayPleaseWaitControl(frmWait, True)

        Delay(1)

        SetReportModules()

        SQLPanelStatus()

        DisplayPleaseWaitControl(frmWait, False)

    End Sub

    ''' <summary>
    ''' Handles the same event as chkBatch_CheckedChanged but has no body; the product code rebuild
    ''' comes from the shared handler.
    ''' </summary>
    Private Sub cmbUnitSubUnitCount_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbUnitSubUnitCount.SelectedIndexChanged

    End Sub

#End Region

#Region "SQL Export Settings"

    ''' <summary>
    ''' Creates the SQL Server log database and the E-signature, audit and print log tables. Each
    ''' step's errors, such as the database or a table already existing, are swallowed, so saving
    ''' again continues past steps that were already done.
    ''' </summary>
    Private Sub CreateSQLDataBaseTable()

        ' The first connection targets the master database, because the target database may not
        ' exist yet.
        GetSQLConnectionString("Master")

        Dim sqlCon = New SqlConnection(strSQlConnectionString)

        ' The name is bracket-quoted with any "]" doubled, so a name containing a closing bracket
        ' stays inside the identifier.
        Dim strCreateQuery As String = "CREATE database [" & txtDatabase.Text.Replace("]", "]]") & "]"

        Dim flag = New SqlCommand(strCreateQuery, sqlCon)

        Try

            flag.Connection.Open()

            flag.ExecuteNonQuery()

            flag.Connection.Close()

        Catch Exp As Exception
        End Try

        ' Second connection, opened on the target database. The three CREATE TABLE commands run in
        ' sequence on it, each in its own Try so one failure does not stop the others.
        Try

            GetSQLConnectionString(txtDatabase.Text)

            Dim Sql_Con As New SqlConnection(strSQlConnectionString)

            Sql_Con.Open()

            Try
                strQuery = Create_E_Signature_Log_Table()

                flag = New SqlCommand(strQuery, Sql_Con)

                flag.ExecuteNonQuery()
            Catch ex As Exception
                If Not flag Is Nothing Then flag.Dispose()
            End Try

            Try
                Try
                    strQuery = Create_Log_Audit_Table()

                    flag = New SqlCommand(strQuery, Sql_Con)

                    flag.ExecuteNonQuery()
                Catch ex As Exception
                End Try
            Finally
                If Not flag Is Nothing Then flag.Dispose()
            End Try
            Try
                Try
                    strQuery = Create_Log_Print_Table()

                    flag = New SqlCommand(strQuery, Sql_Con)

                    flag.ExecuteNonQuery()
                Catch ex As Exception
                End Try
            Finally
                If Not flag Is Nothing Then flag.Dispose()
            End Try

            ' The connection is closed only if it is still open; when Open itself fails, the outer
            ' Catch skips this block.
            If (Sql_Con IsNot Nothing) AndAlso (Sql_Con.State = ConnectionState.Open) Then
                Sql_Con.Close()
                Sql_Con.Dispose()
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Writes the shared strSQlConnectionString rather than returning a value; every SqlConnection
    ''' in this form is built right after a call to it.
    ''' </summary>
    Private Sub GetSQLConnectionString(ByVal strDataBaseName As String)

        ' Index 1 builds a SQL-login string with the entered user and password; any other index
        ' builds a Windows integrated-security string.
        If cmbAuthentication.SelectedIndex = 1 Then
            strSQlConnectionString = "Data Source=" & cmbSQLServer.Text & ";Initial Catalog=" & strDataBaseName & ";Persist Security Info=True;User ID=" & txtSQLUserName.Text & ";password=" & txtSQLPassword.Text & ";Connect Timeout=15;"
        Else
            strSQlConnectionString = "Data Source=" & cmbSQLServer.Text & ";Initial Catalog=" & strDataBaseName & ";Integrated Security=SSPI;persist security info=False;Trusted_Connection=Yes;"
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the module bit string from the check boxes, the module key and the product code,
    ''' and clears the activation key, since any old key was derived from the previous module key.
    ''' </summary>
    Private Sub SetReportModules()

        strModuleString = String.Empty

        ' The first box becomes the most significant bit. With Batch, DataLog and MKT ticked the
        ' string is "111000000", which is 448 in binary.
        strModuleString = strModuleString & IIf(chkBatch.Checked = True, 1, 0).ToString
        strModuleString = strModuleString & IIf(chkDataLog.Checked = True, 1, 0).ToString
        strModuleString = strModuleString & IIf(chkMKT.Checked = True, 1, 0).ToString
        strModuleString = strModuleString & IIf(chkAlarm.Checked = True, 1, 0).ToString
        strModuleString = strModuleString & IIf(chkAudit.Checked = True, 1, 0).ToString
        strModuleString = strModuleString & IIf(chkShift.Checked = True, 1, 0).ToString
        strModuleString = strModuleString & IIf(chkESignature.Checked = True, 1, 0).ToString
        strModuleString = strModuleString & IIf(chkBackupUtility.Checked = True, 1, 0).ToString
        strModuleString = strModuleString & IIf(chkReportSchedular.Checked = True, 1, 0).ToString

        ' Module number plus numeric tag count: 448 with tag count "100" gives 548, which
        ' cmdUpdate uses to derive the expected activation key.
        intApplicationModuleKey = ((Convert.ToInt32(strModuleString, 2)) + Val(cmbTagCount.Text))

        ' The product code stores the module number and the tag count text separately, so
        ' Timer1_Tick can read the module number back from the second dash field.
        txtProductCode.Text = "GARRODEX-" & Convert.ToInt32(strModuleString, 2) & "-" & cmbTagCount.Text
        txtProductKey.Text = Aldebex_Class.Security.FingerPrint.Value().ToString()
        txtActivationKey.Text = String.Empty

    End Sub

    ''' <summary>
    ''' DDL for the e-signature log: report, unit, sub-unit, product, batch, shift and lot context,
    ''' seven add-on columns, and three approval levels each with time, user and comments.
    ''' </summary>
    Private Function Create_E_Signature_Log_Table()
        Return "CREATE TABLE [dbo].[E_Signature_Log](
	[ESignatureLogId] [bigint] IDENTITY(1,1) NOT NULL,
	[LogType] [nvarchar](50) NULL,
	[ReportName] [nvarchar](100) NULL,
	[ReportId] [bigint] NULL,
	[UnitId] [bigint] NULL,
	[Unit_Name] [nvarchar](100) NULL,
	[Unit_Code] [nvarchar](100) NULL,
	[Unit_Desc] [nvarchar](100) NULL,
	[Sub_UnitId] [bigint] NULL,
	[Sub_Unit_Name] [nvarchar](100) NULL,
	[Sub_Unit_Code] [nvarchar](100) NULL,
	[Sub_Unit_Desc] [nvarchar](100) NULL,
	[ProductId] [bigint] NULL,
	[ProductName] [nvarchar](100) NULL,
	[ProductCode] [nvarchar](100) NULL,
	[BatchId] [nvarchar](200) NULL,
	[BatchNo] [nvarchar](200) NULL,
	[BatchSize] [nvarchar](100) NULL,
	[BatchEvents] [nvarchar](200) NULL,
	[ShiftId] [bigint] NULL,
	[ShiftName] [nvarchar](100) NULL,

    [TagConfigIds] [nvarchar](4000) NULL,
    [GraphFilterOption] [nvarchar](4000) NULL,
    [LogInterval] [nvarchar](4000) NULL,


	[Addon1] [nvarchar](100) NULL,
	[Addon2] [nvarchar](100) NULL,
	[Addon3] [nvarchar](100) NULL,
	[Addon4] [nvarchar](100) NULL,
	[Addon5] [nvarchar](100) NULL,
	[Addon6] [nvarchar](100) NULL,
	[Addon7] [nvarchar](100) NULL,
	[FromDateTime] [datetime] NULL,
	[ToDateTime] [datetime] NULL,
	[LogDateTime_L1] [datetime] NULL,
	[UserId_L1] [nvarchar](100) NULL,
	[UserName_L1] [nvarchar](100) NULL,
	[LoginName_L1] [nvarchar](100) NULL,
	[Comments_L1] [nvarchar](500) NULL,
	[LogDateTime_L2] [datetime] NULL,
	[UserId_L2] [nvarchar](100) NULL,
	[UserName_L2] [nvarchar](100) NULL,
	[LoginName_L2] [nvarchar](100) NULL,
	[Comments_L2] [nvarchar](500) NULL,
	[LogDateTime_L3] [datetime] NULL,
	[UserId_L3] [nvarchar](100) NULL,
	[UserName_L3] [nvarchar](100) NULL,
	[LoginName_L3] [nvarchar](100) NULL,
	[Comments_L3] [nvarchar](500) NULL,
    [LotId] [nvarchar](200) NULL,
	[LotNo] [nvarchar](200) NULL,
    [CommentsCategory_L1] [nvarchar](500) NULL,
    [CommentsCategory_L2] [nvarchar](500) NULL,
    [CommentsCategory_L3] [nvarchar](500) NULL
) ON [PRIMARY]"
    End Function

    ''' <summary>
    ''' Turning the audit or print log on or off immediately re-evaluates whether the SQL group is
    ''' enabled.
    ''' </summary>
    Private Sub cmbAuditLog_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbAuditLog.SelectedIndexChanged, cmbPrintLog.SelectedIndexChanged
        SQLPanelStatus()
    End Sub

#End Region

#Region "Update Audit Trail"
    ''' <summary>
    ''' Writes one audit-trail entry for each setting whose saved value differs from the control,
    ''' passing old and new values. Any exception ends the method silently, so entries after the
    ''' failing comparison are not written.
    ''' </summary>
    Private Sub Update_AuditLog(AppSetup_dt As DataTable, Modules_dt As DataTable, Menu_dt As DataTable)
        Try
            ' Module name boxes are matched to snapshot rows by ReportType, as in Timer1_Tick.
            For i As Integer = 0 To Modules_dt.Rows.Count - 1
                txtTextBox = CType(TableLayoutPanel1.Controls.Find("txt" & Modules_dt.Rows(i)("ReportType"), True)(0), TextBox)
                If txtTextBox.Text <> Modules_dt.Rows(i)("ModuleName") Then
                    UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Module Name", Modules_dt.Rows(i)("ModuleName"), ReplaceStr1(txtTextBox.Text.Trim), "")
                End If
            Next

            ' Module bits are recovered from the stored product code, in the same way Timer1_Tick
            ' reads them, so each box can be compared with its old bit.
            intApplicationModuleKey = clsCryptography.Decrypt(AppSetup_dt.Rows(0)("ProductCode")).ToString().Split("-"c)(1).ToString
            strModuleString = intApplicationModuleKey

            ' The bit-string width follows the same App_DBVersion thresholds as Timer1_Tick, so
            ' bit 7 and bit 8 refer to the same modules in both methods.
            If CInt(ApplicationSetup_DT.Rows(0)("App_DBVersion").ToString.Replace(".", "")) < 2004 Then
                strModuleString = MakeString(Convert.ToString(Convert.ToInt32(strModuleString), 2), 7)
            ElseIf CInt(ApplicationSetup_DT.Rows(0)("App_DBVersion").ToString.Replace(".", "")) < 2008 Then
                strModuleString = MakeString(Convert.ToString(Convert.ToInt32(strModuleString), 2), 8)
            Else
                strModuleString = MakeString(Convert.ToString(Convert.ToInt32(strModuleString), 2), 9)
            End If

            ' CBool turns the "1" or "0" character into a Boolean; a mismatch logs the module,
            ' named by its caption, with its old and new visibility.
            If CBool(strModuleString.Substring(0, 1)) <> chkBatch.Checked Then
                UpdateUserAuditTrail(intUserId, strLoginName, strUserName, txtBH.Text & " Module Visibility", IIf(strModuleString.Substring(0, 1) = 1, "True", "False"), chkBatch.Checked, "")
            End If

            If CBool(strModuleString.Substring(1, 1)) <> chkDataLog.Checked Then
                UpdateUserAuditTrail(intUserId, strLoginName, strUserName, txtDL.Text & " Module Visibility", IIf(strModuleString.Substring(1, 1) = 1, "True", "False"), chkDataLog.Checked, "")
            End If

            If CBool(strModuleString.Substring(2, 1)) <> chkMKT.Checked Then
                UpdateUserAuditTrail(intUserId, strLoginName, strUserName, txtMKT.Text & " Module Visibility", IIf(strModuleString.Substring(2, 1) = 1, "True", "False"), chkMKT.Checked, "")
            End If

            If CBool(strModuleString.Substring(3, 1)) <> chkAlarm.Checked Then
                UpdateUserAuditTrail(intUserId, strLoginName, strUserName, txtAL.Text & " Module Visibility", IIf(strModuleString.Substring(3, 1) = 1, "True", "False"), chkAlarm.Checked, "")
            End If

            If CBool(strModuleString.Substring(4, 1)) <> chkAudit.Checked Then
                UpdateUserAuditTrail(intUserId, strLoginName, strUserName, txtAU.Text & " Module Visibility", IIf(strModuleString.Substring(4, 1) = 1, "True", "False"), chkAudit.Checked, "")
            End If

            If CBool(strModuleString.Substring(5, 1)) <> chkShift.Checked Then
                UpdateUserAuditTrail(intUserId, strLoginName, strUserName, txtSH.Text & " Module Visibility", IIf(strModuleString.Substring(5, 1) = 1, "True", "False"), chkShift.Checked, "")
            End If

            If CBool(strModuleString.Substring(6, 1)) <> chkESignature.Checked Then
                UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "E-Signature Module Visibility", IIf(strModuleString.Substring(6, 1) = 1, "True", "False"), chkESignature.Checked, "")
            End If

            If CBool(strModuleString.Substring(7, 1)) <> chkBackupUtility.Checked Then
                UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Backup And Truncate Module Visibility", IIf(strModuleString.Substring(7, 1) = 1, "True", "False"), chkBackupUtility.Checked, "")
            End If

            If CBool(strModuleString.Substring(8, 1)) <> chkReportSchedular.Checked Then
                UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Report Schedular Module Visibility", IIf(strModuleString.Substring(8, 1) = 1, "True", "False"), chkReportSchedular.Checked, "")
            End If

            ' Tag count, unit count and client installation are stored encrypted, so they are
            ' decrypted before comparing with the selected combo item.
            If cmbTagCount.SelectedItem <> clsCryptography.Decrypt(AppSetup_dt.Rows(0)("TagCount")) Then
                UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "No. of Tags", clsCryptography.Decrypt(AppSetup_dt.Rows(0)("TagCount")), cmbTagCount.SelectedItem, "")
            End If

            If cmbUnitSubUnitCount.SelectedItem <> clsCryptography.Decrypt(AppSetup_dt.Rows(0)("UnitSubUnitCount")) Then
                UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Unit / Sub Unit Count", clsCryptography.Decrypt(AppSetup_dt.Rows(0)("UnitSubUnitCount")), cmbUnitSubUnitCount.SelectedItem, "")
            End If

            If cmbClientInstallation.SelectedItem <> clsCryptography.Decrypt(AppSetup_dt.Rows(0)("ClientInstallation")) Then
                UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Client Installation", clsCryptography.Decrypt(AppSetup_dt.Rows(0)("ClientInstallation")), cmbClientInstallation.SelectedItem, "")
            End If

            ' Since SetReportModules rebuilds the product code whenever a module box or the tag
            ' count changes, such an edit also produces an entry here.
            If txtProductCode.Text <> clsCryptography.Decrypt(AppSetup_dt.Rows(0)("ProductCode")) Then
                UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Product Code", clsCryptography.Decrypt(AppSetup_dt.Rows(0)("ProductCode")), ReplaceStr(txtProductCode.Text), "")
            End If

            ' Compared with the fingerprint recorded when the form was filled, not with a database
            ' value.
            If strOld_ProductKey <> txtProductKey.Text.Trim Then
                UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Product Key", strOld_ProductKey, ReplaceStr(txtProductKey.Text.Trim), "")
            End If

            ' Both sides are plain text, because the activation key is stored unencrypted.
            If txtActivationKey.Text.Trim <> AppSetup_dt.Rows(0)("ActivationKey") Then
                UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Activation Key", AppSetup_dt.Rows(0)("ActivationKey"), ReplaceStr(txtActivationKey.Text.Trim), "")
            End If


            If IIf(cmbFullScreenApperance.SelectedIndex = 0, "Y", "N") <> AppSetup_dt.Rows(0)("FullScreenApperance") Then
                UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Full Screen Apperance", IIf(AppSetup_dt.Rows(0)("FullScreenApperance") = "Y", "Yes", "No"), cmbFullScreenApperance.SelectedItem, "")
            End If

            If IIf(cmbAllowResize.SelectedIndex = 0, "Y", "N") <> AppSetup_dt.Rows(0)("AllowResize") Then
                UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "All Resizing", IIf(AppSetup_dt.Rows(0)("AllowResize") = "Y", "Yes", "No"), cmbAllowResize.SelectedItem, "")
            End If

            If IIf(cmbAuditLog.SelectedIndex = 0, "Y", "N") <> AppSetup_dt.Rows(0)("AuditLog") Then
                UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Audit Log", IIf(AppSetup_dt.Rows(0)("AuditLog") = "Y", "Yes", "No"), cmbAuditLog.SelectedItem, "")
            End If

            If IIf(cmbPrintLog.SelectedIndex = 0, "Y", "N") <> AppSetup_dt.Rows(0)("PrintLog") Then
                UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Print Log", IIf(AppSetup_dt.Rows(0)("PrintLog") = "Y", "Yes", "No"), cmbPrintLog.SelectedItem, "")
            End If

            If IIf(cmbAllowSave.SelectedIndex = 0, "Y", "N") <> AppSetup_dt.Rows(0)("AllowSave") Then
                UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Allow Save", IIf(AppSetup_dt.Rows(0)("AllowSave") = "Y", "Yes", "No"), cmbAllowSave.SelectedItem, "")
            End If
            If IIf(cmbAllowPrint.SelectedIndex = 0, "Y", "N") <> AppSetup_dt.Rows(0)("AllowPrint") Then
                UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Allow Print", IIf(AppSetup_dt.Rows(0)("AllowPrint") = "Y", "Yes", "No"), cmbAllowPrint.SelectedItem, "")
            End If

            ' Each menu row is matched by MenuCommand to its caption box and audited as the unit,
            ' sub-unit or product classification.
            For myRow As Integer = 0 To Menu_dt.Rows.Count - 1

                If Menu_dt.Rows(myRow)("MenuCommand").ToString() = "Units" Then
                    If txtUnit.Text.Trim <> Menu_dt.Rows(myRow)("MenuName").ToString() & "" Then
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Unit Classification", Menu_dt.Rows(myRow)("MenuName"), ReplaceStr(txtUnit.Text.Trim), "")
                    End If
                End If

                If Menu_dt.Rows(myRow)("MenuCommand").ToString() & "" = "Units_Sub" Then
                    If txtSubUnit.Text.Trim <> Menu_dt.Rows(myRow)("MenuName").ToString() Then
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Sub Unit Classification", Menu_dt.Rows(myRow)("MenuName"), ReplaceStr(txtSubUnit.Text.Trim), "")
                    End If
                End If

                If Menu_dt.Rows(myRow)("MenuCommand").ToString() & "" = "Products" Then
                    If txtProduct.Text.Trim <> Menu_dt.Rows(myRow)("MenuName").ToString() Then
                        UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Product Classification", Menu_dt.Rows(myRow)("MenuName"), ReplaceStr(txtProduct.Text.Trim), "")
                    End If
                End If

            Next

            ' SQL connection settings are audited only while the SQL group is enabled, matching
            ' when cmdUpdate validates and creates the database.
            If grpSQL.Enabled = True Then

                If IIf(cmbAuthentication.SelectedIndex = 0, "W", "S") <> AppSetup_dt.Rows(0)("SourceAuthentication") Then
                    UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "SQL Authentication", IIf(AppSetup_dt.Rows(0)("SourceAuthentication") = "W", "Windows", "SQL"), cmbAuthentication.SelectedItem, "")
                End If

                If cmbSQLServer.Text.Trim <> AppSetup_dt.Rows(0)("SourceServer") Then
                    UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "SQL Server", AppSetup_dt.Rows(0)("SourceServer"), ReplaceStr(cmbSQLServer.Text.Trim), "")
                End If

                If txtDatabase.Text.Trim <> AppSetup_dt.Rows(0)("SourceDataBase") Then
                    UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Database Name", AppSetup_dt.Rows(0)("SourceDataBase"), ReplaceStr(txtDatabase.Text.Trim), "")
                End If

                If txtSQLUserName.Text.Trim <> AppSetup_dt.Rows(0)("SourceUserName") Then
                    UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "SQL User Name", AppSetup_dt.Rows(0)("SourceUserName"), ReplaceStr(txtSQLUserName.Text.Trim), "")
                End If

                ' A password change is logged with both values masked, so the password text never
                ' appears in the audit trail.
                If txtSQLPassword.Text.Trim <> AppSetup_dt.Rows(0)("SourcePassword") Then
                    UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "SQL Password", "********", "********", "")
                End If

                If txtPort.Text.Trim <> AppSetup_dt.Rows(0)("SourcePort") Then
                    UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "SQL Port", AppSetup_dt.Rows(0)("SourcePort"), ReplaceStr(txtPort.Text.Trim), "")
                End If

            End If

            ' The module key was replaced above with the stored module number; adding the tag
            ' count gives it the same module-plus-tag-count form it had before.
            intApplicationModuleKey = intApplicationModuleKey + Val(cmbTagCount.Text)


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Overwrites the license file in the startup folder with the given text; any write error is
    ''' swallowed, and the next CheckTempLicense reflects whatever the file then contains.
    ''' </summary>
    Sub CreateTempLicenseFile(ByVal strMsg As String)
        Try

            Try

                Dim textWriter As StreamWriter

                Dim strFileName As String = Application.StartupPath & "\PeltetraLT.dll"

                textWriter = File.CreateText(strFileName)
                textWriter.Write(strMsg)
                textWriter.Close()

            Catch ex As Exception
            End Try

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Creates or extends the temporary license, but only while strApplicationLicense is "NL". The
    ''' button state is always refreshed through CheckTempLicense afterwards.
    ''' </summary>
    Private Sub btnCreateTempLiscence_Click(sender As Object, e As EventArgs) Handles btnCreateTempLiscence.Click

        Dim strFileName As String = Application.StartupPath & "\PeltetraLT.dll"
        Dim strDate As String
        Dim dtLicenseDate As Date
        Dim strLicenseDate As String()

        ' With no file yet, the encrypted current date in yyyy-MM-dd form starts the five-day
        ' period and the license state becomes "L".
        If strApplicationLicense = "NL" And Not System.IO.File.Exists(strFileName) Then

            If MsgBox("ARE YOU SURE YOU WANT TO CREATE TEMPORARY LICENSE ? ", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

            CreateTempLicenseFile(clsCryptography.Encrypt(Format(Now.Date, "yyyy-MM-dd")))

            strApplicationLicense = "L"

            MsgBox("TEMPORARY LICENSE ACTIVATED SUCCESSFULLY AND IT WILL BE ACTIVATED FOR 5 DAYS.", MsgBoxStyle.OkOnly)

        ElseIf strApplicationLicense = "NL" And System.IO.File.Exists(strFileName) Then

            ' With a file present, a decrypted line already containing "|" means the license was
            ' extended once, and no second extension is offered.
            Dim oTextRead As New StreamReader(strFileName)

            strDate = oTextRead.ReadLine()

            oTextRead.Close()

            If clsCryptography.Decrypt(strDate).ToString.Contains("|") Then
                Exit Sub
            End If

            strLicenseDate = clsCryptography.Decrypt(strDate).ToString.Split("|")

            dtLicenseDate = CDate(strLicenseDate(0).ToString.Replace("|", ""))

            ' An extension is only allowed once five or more days have passed since the original
            ' date; it writes today's date with "|E", which CheckTempLicense reads as the two-day
            ' window.
            If Not DateDiff(DateInterval.Day, dtLicenseDate, Now.Date) < 5 Then

                If MsgBox("ARE YOU SURE YOU WANT TO EXTEND TEMPORARY LICENSE ? ", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

                CreateTempLicenseFile(clsCryptography.Encrypt(Format(Now.Date, "yyyy-MM-dd") & "|E"))

                strApplicationLicense = "L"

                MsgBox("TEMPORARY LICENSE EXTENDED SUCCESSFULLY FOR 2 MORE DAYS.", MsgBoxStyle.OkOnly)
            End If

        End If

        CheckTempLicense()

    End Sub

    ''' <summary>
    ''' Lists SQL Server instances found on the network into the server combo.
    ''' </summary>
    Private Sub cmdSQLServer_Click(sender As Object, e As EventArgs) Handles cmdSQLServer.Click
        Try

            cmbSQLServer.Items.Clear()

            DisplayPleaseWaitControl(frmWait, True)
            Delay(1)

            Dim strList As DataTable = System.Data.Sql.SqlDataSourceEnumerator.Instance.GetDataSources()

            For Each drServer As DataRow In strList.Rows
                ' When the instance name equals the server name, only that name is added;
                ' otherwise the entry is "server\instance".
                If drServer("InstanceName").ToString() = drServer("ServerName").ToString() Then
                    cmbSQLServer.Items.Add(drServer("InstanceName"))
                Else
                    cmbSQLServer.Items.Add(drServer("ServerName") & "\" & drServer("InstanceName"))
                End If
            Next

            DisplayPleaseWaitControl(frmWait, False)

        Catch ex As Exception
            DisplayPleaseWaitControl(frmWait, False)

            MsgBox(ex.Message, MsgBoxStyle.Information)

        End Try
    End Sub

    ''' <summary>
    ''' Windows authentication (index 0) clears the user name and password and makes them read-only;
    ''' SQL login makes them editable again.
    ''' </summary>
    Private Sub cmbAuthentication_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbAuthentication.SelectedIndexChanged
        If cmbAuthentication.SelectedIndex = 0 Then
            txtSQLUserName.Text = String.Empty
            txtSQLPassword.Text = String.Empty

            txtSQLPassword.ReadOnly = True
            txtSQLUserName.ReadOnly = True
        Else
            txtSQLPassword.ReadOnly = False
            txtSQLUserName.ReadOnly = False
        End If
    End Sub

    ''' <summary>
    ''' DDL for the audit table: one row per logged parameter, with user, date, old value, new value
    ''' and comments.
    ''' </summary>
    Private Function Create_Log_Audit_Table()
        Return "CREATE TABLE [dbo].[Log_Audit](
	        [LogAuditId] [bigint] IDENTITY(1,1) NOT NULL,
	        [LogDate] [datetime] NULL,
	        [UserId] [bigint] NULL,
	        [LoginName] [nvarchar](50) NULL,
	        [UserName] [nvarchar](100) NULL,
	        [Parameter] [nvarchar](100) NULL,
	        [OldValue] [nvarchar](500) NULL,
	        [NewValue] [nvarchar](500) NULL,
	        [Comments] [nvarchar](500) NULL
        ) ON [PRIMARY]"
    End Function

    ''' <summary>
    ''' Uses the same validation as cmdUpdate, then opens and closes a connection to the entered
    ''' database to report whether it is reachable.
    ''' </summary>
    Private Sub cmdConnectivitySQL_Click(sender As Object, e As EventArgs) Handles cmdConnectivitySQL.Click
        If cmbSQLServer.Text.Trim = String.Empty Then
            MsgBox("PLEASE ENTER SQL SERVER NAME", MsgBoxStyle.Information)
            cmbSQLServer.Focus()
            Exit Sub
        End If

        If cmbAuthentication.SelectedIndex = 1 Then
            If txtSQLUserName.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER SQL DATABASE USER NAME", MsgBoxStyle.Information)
                txtSQLUserName.Focus()
                Exit Sub
            End If

            If txtSQLPassword.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER SQL DATABASE PASSWORD", MsgBoxStyle.Information)
                txtSQLPassword.Focus()
                Exit Sub
            End If
        End If

        ' The entered database must already exist for this test to succeed; unlike saving, it does
        ' not create it.
        GetSQLConnectionString(txtDatabase.Text)

        Try
            Dim sqlConn As SqlConnection
            sqlConn = New SqlConnection(strSQlConnectionString)

            sqlConn.Open()
            sqlConn.Close()

            MsgBox("DATABASE CONNECTION SUCCESSFUL", MsgBoxStyle.Information, strApplicationName)

        Catch ex As Exception
            Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Information, "CANNOT CONNECT DATABASE")
        End Try
    End Sub

    ''' <summary>
    ''' DDL for the print log: the report type and id with unit, sub-unit, product, batch and shift
    ''' context, seven add-on columns and the reported time range.
    ''' </summary>
    Private Function Create_Log_Print_Table()


        Return "CREATE TABLE [dbo].[Log_Print](
	    [LogPrintId] [bigint] IDENTITY(1,1) NOT NULL,
	    [LogDate] [datetime] NULL,
	    [UserId] [bigint] NULL,
	    [LoginName] [nvarchar](50) NULL,
	    [UserName] [nvarchar](100) NULL,
	    [ReportType] [nvarchar](10) NULL,
	    [ReportId] [bigint] NULL,
	    [UnitId] [bigint] NULL,
	    [Unit_Name] [nvarchar](100) NULL,
	    [Unit_Code] [nvarchar](100) NULL,
	    [Unit_Desc] [nvarchar](100) NULL,
	    [Sub_UnitId] [bigint] NULL,
	    [Sub_Unit_Name] [nvarchar](100) NULL,
	    [Sub_Unit_Code] [nvarchar](100) NULL,
	    [Sub_Unit_Desc] [nvarchar](100) NULL,
	    [ProductId] [bigint] NULL,
	    [ProductName] [nvarchar](100) NULL,
	    [ProductCode] [nvarchar](100) NULL,
	    [BatchId] [nvarchar](200) NULL,
	    [BatchNo] [nvarchar](200) NULL,
	    [BatchSize] [nvarchar](100) NULL,
	    [BatchEvents] [nvarchar](200) NULL,
	    [ShiftId] [bigint] NULL,
	    [ShiftName] [nvarchar](100) NULL,
	    [Addon1] [nvarchar](100) NULL,
	    [Addon2] [nvarchar](100) NULL,
	    [Addon3] [nvarchar](100) NULL,
	    [Addon4] [nvarchar](100) NULL,
	    [Addon5] [nvarchar](100) NULL,
	    [Addon6] [nvarchar](100) NULL,
	    [Addon7] [nvarchar](100) NULL,
	    [FromDateTime] [datetime] NULL,
	    [ToDateTime] [datetime] NULL
    ) ON [PRIMARY]"
    End Function

    ''' <summary>
    ''' SQL logging is needed when E-signature is ticked or the print or audit log combo is at index
    ''' 0 ("Y"); otherwise the SQL group is disabled and cmdUpdate neither validates it nor creates
    ''' the database.
    ''' </summary>
    Private Sub SQLPanelStatus()

        grpSQL.Enabled = False
        If (chkESignature.Checked = True Or cmbPrintLog.SelectedIndex = 0 Or cmbAuditLog.SelectedIndex = 0) Then
            grpSQL.Enabled = True
        End If
    End Sub

#End Region

End Class
