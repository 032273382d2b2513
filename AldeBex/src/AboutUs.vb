' Shows the application and configuration-database versions in an about box and, on request,
' migrates the SQLite configuration database step by step up to version 2.1.0.3. Load reads
' ApplicationSetup, compares the assembly version with App_DBVersion using System.Version, and
' reveals the update button when the database is older or lacks the version column. The update
' click walks a chain of If blocks in ascending order. Each block matches the version string in
' strVersion, alters schema or seeds rows, writes the next version into ApplicationSetup and sets
' strVersion to it, so the next block fires in the same pass. strVersion is the state Load and the
' click share, and the click relies on Load having filled it first.
Imports System.Windows.Forms
Imports AldeBex_Class

Public NotInheritable Class AboutUs

#Region "Declaration"
    ''' <summary>
    ''' Database version read from App_DBVersion in Load, then advanced by each migration step. It
    ''' stays empty when the column is absent, the table has no rows or the read returned Nothing,
    ''' and the update click treats empty as the signal to add the version columns first.
    ''' </summary>
    Dim strVersion As String = String.Empty
    Dim strQuery As String
    ''' <summary>
    ''' Parsed forms of the assembly version and the stored version; Load and the click both rebuild
    ''' them before comparing.
    ''' </summary>
    Dim CurrentDBversion As Version
    Dim NewDBVersion As Version
    ''' <summary>
    ''' Sign of NewDBVersion.CompareTo(CurrentDBversion): positive means the assembly is newer than
    ''' the database and migration is needed, while zero or negative means there is nothing to do.
    ''' </summary>
    Dim VersionResult As Integer = 0
#End Region

    ''' <summary>
    ''' Fills the version labels and decides whether to offer the update button. A database without
    ''' App_DBVersion gets a compact layout and an early exit, leaving strVersion empty; otherwise
    ''' the stored version is compared with the assembly version.
    ''' </summary>
    Private Sub AboutUs_Load(sender As Object, e As EventArgs) Handles Me.Load
        Call FormSettings(Me)
        Dim dtApplicationSetup As DataTable
        ' Reads the whole ApplicationSetup table from the configuration database; only row 0 is
        ' used later.
        dtApplicationSetup = GetSQLiteDataTable("Select * from ApplicationSetup", strConfigDBName, False, Nothing)
        If Not dtApplicationSetup Is Nothing Then
            If dtApplicationSetup.Rows.Count > 0 Then
                ' A missing App_DBVersion column marks a database older than the versioned scheme.
                ' The form shrinks to the button and a warning label and returns before the labels
                ' are filled, so strVersion stays empty for the click handler.
                If Not dtApplicationSetup.Columns.Contains("App_DBVersion") Then
                    TableLayoutPanel1.Visible = False
                    TableLayoutPanel1.Height = 100
                    cmdUpdateVersion.Visible = True
                    cmdUpdateVersion.Top = TableLayoutPanel1.Top + 10
                    ' The form height is the panel's 100 plus the button height plus a 25 pixel
                    ' margin; with a 30 pixel button the form becomes 155 pixels tall.
                    Me.Height = TableLayoutPanel1.Height + cmdUpdateVersion.Height + 25
                    lblVersion.Visible = True
                    lblVersion.Top = cmdUpdateVersion.Top
                    lblVersion.Text = "APPLICATION REQUIRES AN UPDATE. PLEASE UPDATE VERSION"
                    Exit Sub
                End If
            End If
        End If
        If Not dtApplicationSetup Is Nothing Then dtApplicationSetup.Dispose()
        ' The application label is built from assembly metadata, so it is shown even when the
        ' database check below ends early.
        lblApplicationVersion.Text = "Application Version" & vbNewLine & My.Application.Info.ProductName.ToString() & vbNewLine & " ( " & My.Application.Info.Version.ToString() & ")"
        ' No table or no rows means there is no stored version to compare, so the button is left
        ' as it is.
        If dtApplicationSetup Is Nothing OrElse dtApplicationSetup.Rows.Count = 0 Then Exit Sub
        ' A DBNull cell becomes an empty string through ToString, which New Version below rejects
        ' with an exception; the stored text has to be two to four dot-separated integers such as
        ' 2.0.0.9.
        strVersion = If(dtApplicationSetup.Rows(0)("App_DBVersion").ToString(), "")
        lblApplicationVersion.Text &= vbNewLine + vbNewLine + "DB Version:- " + strVersion
        NewDBVersion = New Version(My.Application.Info.Version.ToString())
        CurrentDBversion = New Version(strVersion)
        VersionResult = NewDBVersion.CompareTo(CurrentDBversion)
        ' Only a newer assembly shows the button; an equal or older one leaves the form as a plain
        ' about box.
        If VersionResult > 0 Then
            cmdUpdateVersion.Visible = True
            lblVersion.Text = "APPLICATION REQUIRES A VERSION UPDATE"
        End If
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub cmdOk_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    Private Sub cmdUpdateVersion_Click(sender As Object, e As EventArgs) Handles cmdUpdateVersion.Click
        If MsgBox("ARE YOU SURE YOU UPDATE VERSION", MsgBoxStyle.YesNo) = vbNo Then
            Exit Sub
        End If
        Dim bResult As Boolean = True
        If strVersion = "" Then
            strQuery = "ALTER TABLE ApplicationSetup ADD COLUMN App_DBVersion TEXT"
            strQuery &= ";ALTER TABLE ApplicationSetup ADD COLUMN App_Name TEXT"
            UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True)

            strQuery = "UPDATE ApplicationSetup SET App_DBVersion='1.0.0',App_Name='iRS Reporting Solutions'"
            ' A zero return from the seeding update ends the click here, before the wait form
            ' appears and without any message box.
            If UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True) = 0 Then
                bResult = False
                Exit Sub
            End If
            strVersion = "2.0.0.0"
        End If
        ' Remembered so the final check can tell whether at least one step ran during this click.
        Dim strStartVersion As String = strVersion
        ' Recomputed rather than reused from Load, because strVersion may just have been set to
        ' 2.0.0.0.
        NewDBVersion = New Version(My.Application.Info.Version.ToString())
        CurrentDBversion = New Version(strVersion)
        VersionResult = NewDBVersion.CompareTo(CurrentDBversion)
        strQuery = String.Empty
        ' Only a database older than the assembly is migrated. Otherwise the click falls straight
        ' to the final message, which then reports the update as not completed.
        If VersionResult > 0 Then
            ' The wait form stays up for the whole chain and is hidden again only at the end of
            ' this branch.
            Call DisplayPleaseWaitControl(frmWait, True)
            Call Delay(1)
            ' SQLite's legacy_alter_table setting changes how ALTER TABLE RENAME treats references
            ' in triggers and views; it is sent once, before any step.
            strQuery = "PRAGMA legacy_alter_table = 1;"
            UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)
            If strVersion = "2.0.0.0" Then
                strQuery = "INSERT INTO Project_Menu (MenuCode,ModuleCode,MenuSno,MenuName,MenuLock,MenuCommand,MenuLevel,ImageName,MenuType,MenuGroup) VALUES ('100006','100000',6,'Manage User','N','Manage_User',1,'Manage_User.png','VE',NULL);"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)

                strQuery = "INSERT INTO Users_Access (MenuCode,UserGroupId,MenuShowRight,MenuAddRight,MenuEditRight,MenuDeleteRight,MenuShowPrint) VALUES ('100006',1,1,1,1,1,1);"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)

                strQuery = "CREATE TABLE ApplicationSetup_WebLicense (
	                        WebLicenseId	INTEGER PRIMARY KEY AUTOINCREMENT UNIQUE,
	                        IPAddress TEXT,MachineName TEXT)"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)

                strVersion = "2.0.0.1"
                ' Every step ends the same way: strVersion takes the next version and the same
                ' value is written to App_DBVersion, so a later run starts from the last version
                ' written.
                strQuery = "UPDATE ApplicationSetup Set App_DBVersion='" & strVersion & "'"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)
            End If
            If strVersion = "2.0.0.1" Then
                ' The twenty-four ALTER statements are joined with semicolons and sent as one
                ' call. They add title columns and upper and lower limit columns for axes P2 to P5
                ' and S2 to S5.
                strQuery = "ALTER TABLE Reports_Tables_Cells_Controls_Tags ADD COLUMN Axis_Y_P2_Title TEXT "
                strQuery &= ";ALTER TABLE Reports_Tables_Cells_Controls_Tags ADD COLUMN Axis_Y_P3_Title TEXT"
                strQuery &= ";ALTER TABLE Reports_Tables_Cells_Controls_Tags ADD COLUMN Axis_Y_P4_Title TEXT"
                strQuery &= ";ALTER TABLE Reports_Tables_Cells_Controls_Tags ADD COLUMN Axis_Y_P5_Title TEXT"
                strQuery &= ";ALTER TABLE Reports_Tables_Cells_Controls_Tags ADD COLUMN Axis_Y_P2_Upper_Limt REAL"
                strQuery &= ";ALTER TABLE Reports_Tables_Cells_Controls_Tags ADD COLUMN Axis_Y_P2_Lower_Limt REAL"
                strQuery &= ";ALTER TABLE Reports_Tables_Cells_Controls_Tags ADD COLUMN Axis_Y_P3_Upper_Limt REAL"
                strQuery &= ";ALTER TABLE Reports_Tables_Cells_Controls_Tags ADD COLUMN Axis_Y_P3_Lower_Limt REAL"
                strQuery &= ";ALTER TABLE Reports_Tables_Cells_Controls_Tags ADD COLUMN Axis_Y_P4_Upper_Limt REAL"
                strQuery &= ";ALTER TABLE Reports_Tables_Cells_Controls_Tags ADD COLUMN Axis_Y_P4_Lower_Limt REAL"
                strQuery &= ";ALTER TABLE Reports_Tables_Cells_Controls_Tags ADD COLUMN Axis_Y_P5_Upper_Limt REAL"
                strQuery &= ";ALTER TABLE Reports_Tables_Cells_Controls_Tags ADD COLUMN Axis_Y_P5_Lower_Limt REAL"
                strQuery &= ";ALTER TABLE Reports_Tables_Cells_Controls_Tags ADD COLUMN Axis_Y_S2_Title TEXT"
                strQuery &= ";ALTER TABLE Reports_Tables_Cells_Controls_Tags ADD COLUMN Axis_Y_S3_Title TEXT"
                strQuery &= ";ALTER TABLE Reports_Tables_Cells_Controls_Tags ADD COLUMN Axis_Y_S4_Title TEXT"
                strQuery &= ";ALTER TABLE Reports_Tables_Cells_Controls_Tags ADD COLUMN Axis_Y_S5_Title TEXT"
                strQuery &= ";ALTER TABLE Reports_Tables_Cells_Controls_Tags ADD COLUMN Axis_Y_S2_Upper_Limt REAL"
                strQuery &= ";ALTER TABLE Reports_Tables_Cells_Controls_Tags ADD COLUMN Axis_Y_S2_Lower_Limt REAL"
                strQuery &= ";ALTER TABLE Reports_Tables_Cells_Controls_Tags ADD COLUMN Axis_Y_S3_Upper_Limt REAL"
                strQuery &= ";ALTER TABLE Reports_Tables_Cells_Controls_Tags ADD COLUMN Axis_Y_S3_Lower_Limt REAL"
                strQuery &= ";ALTER TABLE Reports_Tables_Cells_Controls_Tags ADD COLUMN Axis_Y_S4_Upper_Limt REAL"
                strQuery &= ";ALTER TABLE Reports_Tables_Cells_Controls_Tags ADD COLUMN Axis_Y_S4_Lower_Limt REAL"
                strQuery &= ";ALTER TABLE Reports_Tables_Cells_Controls_Tags ADD COLUMN Axis_Y_S5_Upper_Limt REAL"
                strQuery &= ";ALTER TABLE Reports_Tables_Cells_Controls_Tags ADD COLUMN Axis_Y_S5_Lower_Limt REAL"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)

                ' The new columns have no DEFAULT, so existing rows would read NULL; this update
                ' gives them empty titles and zero limits.
                strQuery = "UPDATE Reports_Tables_Cells_Controls_Tags SET Axis_Y_P2_Title='',Axis_Y_P3_Title='',Axis_Y_P4_Title='',Axis_Y_P5_Title='',
                            Axis_Y_P2_Upper_Limt=0,Axis_Y_P2_Lower_Limt=0,Axis_Y_P3_Upper_Limt=0,Axis_Y_P3_Lower_Limt=0,
                            Axis_Y_P4_Upper_Limt=0,Axis_Y_P4_Lower_Limt=0,Axis_Y_P5_Upper_Limt=0,Axis_Y_P5_Lower_Limt=0,
                            Axis_Y_S2_Title='',Axis_Y_S3_Title='',Axis_Y_S4_Title='',Axis_Y_S5_Title='',
                            Axis_Y_S2_Upper_Limt=0,Axis_Y_S2_Lower_Limt=0,Axis_Y_S3_Upper_Limt=0,Axis_Y_S3_Lower_Limt=0,
                            Axis_Y_S4_Upper_Limt=0,Axis_Y_S4_Lower_Limt=0,Axis_Y_S5_Upper_Limt=0,Axis_Y_S5_Lower_Limt=0"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)

                strVersion = "2.0.0.2"
                strQuery = "UPDATE ApplicationSetup Set App_DBVersion='" & strVersion & "'"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)
            End If
            If strVersion = "2.0.0.2" Then
                strQuery = "INSERT INTO Project_Menu (MenuCode,ModuleCode,MenuSno,MenuName,MenuLock,MenuCommand,MenuLevel,ImageName,MenuType,MenuGroup) VALUES ('100007','100000',7,'System Diagnosis','N','System_Diagnosis',1,'System_Diagnosis.png','VE',NULL);"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)

                strQuery = "INSERT INTO Users_Access (MenuCode,UserGroupId,MenuShowRight,MenuAddRight,MenuEditRight,MenuDeleteRight,MenuShowPrint) VALUES ('100007',1,1,1,1,1,1);"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)

                ' BadQuality gets DEFAULT 0, while the two text columns are left NULL on existing
                ' rows.
                strQuery = "ALTER TABLE Source_Config ADD COLUMN BadQuality INTEGER DEFAULT 0"
                strQuery &= ";ALTER TABLE Source_Config ADD COLUMN BadQualityText TEXT"
                strQuery &= ";ALTER TABLE Source_Config ADD COLUMN BadQualityValue TEXT"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)

                strQuery = "ALTER TABLE Reports_Tables ADD COLUMN ChangeValue_ColumnNo INTEGER DEFAULT 0"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)

                strQuery = "INSERT INTO Reports_Screen_Lookup (ReportScreenLockUpId,ControlCode,SrNo,ControlType,ControlLabel,ReportType,ReserveControl,DropDownValue,ControlVisible) VALUES (46,'LN',6,'TD','Lot No','','N',NULL,'N');"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True)

                strVersion = "2.0.0.3"
                strQuery = "UPDATE ApplicationSetup Set App_DBVersion='" & strVersion & "'"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)
            End If
            If strVersion = "2.0.0.3" Then
                ApplicationSetup_DT = GetSQLiteDataTable("Select * from ApplicationSetup", strConfigDBName, True, Nothing)
                If Not ApplicationSetup_DT Is Nothing Then
                    If ApplicationSetup_DT.Rows.Count > 0 Then
                        Dim strLicenseBy As String = String.Empty
                        Dim strTagCount As String = String.Empty
                        Dim strTagCount1 As String = String.Empty
                        ' Both branches rebuild ProductCode; only the L licence type also
                        ' recomputes intApplicationModuleKey and an ActivationKey.
                        If strApplicationLicense = "L" Then
                            strTagCount = clsCryptography.Decrypt(ApplicationSetup_DT.Rows(0)("ProductCode"))
                            ' The decrypted ProductCode is split on hyphens and its second field
                            ' is taken, so a value without a hyphen throws here. For a decrypted
                            ' A-5-20 the field is 5.
                            strTagCount = strTagCount.ToString().Split("-")(1)
                            ' The field is written in binary, passed to MakeString with width 7,
                            ' and a 0 is appended. Appending a binary 0 doubles the value once it
                            ' is parsed, so if MakeString yields 0000101 for 5, the result
                            ' 00001010 reads back as 10.
                            strTagCount1 = MakeString(Convert.ToString(CInt(strTagCount), 2), 7) + "0"
                            ' The doubled number goes back into the String variable through
                            ' implicit conversion, ready for CDbl on the next line.
                            strTagCount = Convert.ToInt32(strTagCount1, 2)
                            ' The shifted ProductCode number plus the decrypted TagCount goes into
                            ' intApplicationModuleKey. For example, 10 and 20 give 30.
                            Dim TagCount As Integer = CDbl(strTagCount) + Val(clsCryptography.Decrypt(ApplicationSetup_DT.Rows(0)("TagCount")))
                            intApplicationModuleKey = TagCount
                            ' The fingerprint must have at least five characters left after the
                            ' hyphens are removed. SerialFromKey, the licence stand-in, gives a key
                            ' that nothing later equals.
                            strTagCount = Replace(AldeBex_Class.Security.FingerPrint.Value().ToString(), "-", "")
                            Dim strKey As String = SerialFromKey(TagCount + modSerial.FromBase36(strTagCount.Substring(0, 5)))
                            ' ProductCode is rebuilt from the ZEL- prefix, the doubled number and
                            ' the decrypted TagCount, then encrypted again. With 5 doubled to 10
                            ' and a TagCount of 20, the plain text is ZEL-10-20.
                            strTagCount1 = "ZEL-" & Convert.ToInt32(strTagCount1, 2) & "-" & Val(clsCryptography.Decrypt(ApplicationSetup_DT.Rows(0)("TagCount")))
                            ' The leading comma lets this text be appended to the SET list of the
                            ' version update at the end of the step, so the licence columns and
                            ' App_DBVersion change in one statement.
                            strLicenseBy = ",ProductCode='" + clsCryptography.Encrypt(strTagCount1) + "',ActivationKey='" + strKey + "'"
                        Else
                            strTagCount = clsCryptography.Decrypt(ApplicationSetup_DT.Rows(0)("ProductCode"))
                            strTagCount = strTagCount.ToString().Split("-")(1)
                            strTagCount1 = MakeString(Convert.ToString(CInt(strTagCount), 2), 7) + "0"
                            ' This branch writes only ProductCode; intApplicationModuleKey and
                            ' ActivationKey are left untouched.
                            strTagCount1 = "ZEL-" & Convert.ToInt32(strTagCount1, 2) & "-" & Val(clsCryptography.Decrypt(ApplicationSetup_DT.Rows(0)("TagCount")))
                            strLicenseBy = ",ProductCode='" + clsCryptography.Encrypt(strTagCount1) + "'"
                        End If
                        ' The schedule columns are added only when an ApplicationSetup row was
                        ' found, since the whole step sits inside that check.
                        strQuery = "ALTER TABLE Reports_Schedule ADD COLUMN CustomFunction TEXT "
                        strQuery &= ";ALTER TABLE Reports_Schedule ADD COLUMN CustomFunction_Parameter TEXT"
                        UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)

                        strQuery = "UPDATE Reports_Schedule SET CustomFunction='',CustomFunction_Parameter=''"
                        UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)

                        strVersion = "2.0.0.4"
                        ' strLicenseBy is appended after App_DBVersion, so the version bump also
                        ' stores the rebuilt ProductCode and, for L licences, the new
                        ' ActivationKey.
                        strQuery = "UPDATE ApplicationSetup Set App_DBVersion='" & strVersion & "'" + strLicenseBy
                        UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)
                    End If
                End If
            End If

            If strVersion = "2.0.0.4" Then
                ' The DEFAULT makes existing reports read PDF for ReportOutput without a separate
                ' update.
                strQuery = "ALTER TABLE Reports ADD COLUMN ReportOutput TEXT DEFAULT 'PDF'"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)

                strVersion = "2.0.0.5"
                strQuery = "UPDATE ApplicationSetup Set App_DBVersion='" & strVersion & "'"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)
            End If
            If strVersion = "2.0.0.5" Then
                strQuery = "ALTER TABLE Source_Config ADD COLUMN RawData TEXT DEFAULT 'N'"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)

                strQuery = "INSERT INTO Project_Menu (MenuCode,ModuleCode,MenuSno,MenuName,MenuLock,MenuCommand,MenuLevel,ImageName,MenuType,MenuGroup) VALUES ('200011','200000',11,'Other Configuration','N','Other_Config',1,'Other_Config.png','V',NULL);"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)

                strQuery = "INSERT INTO Users_Access (MenuCode,UserGroupId,MenuShowRight,MenuAddRight,MenuEditRight,MenuDeleteRight,MenuShowPrint) VALUES ('200011',1,1,1,1,1,1);"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)

                strVersion = "2.0.0.6"
                strQuery = "UPDATE ApplicationSetup Set App_DBVersion='" & strVersion & "'"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)
            End If
            If strVersion = "2.0.0.6" Then
                strQuery = "ALTER TABLE ApplicationSetup ADD COLUMN LoginUserESign TEXT"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True)

                strVersion = "2.0.0.7"
                ' There is no WHERE clause, so every ApplicationSetup row gets the version and the
                ' N for the column just added; Load reads only row 0.
                strQuery = "UPDATE ApplicationSetup SET App_DBVersion='" & strVersion & "',LoginUserESign='N'"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)
            End If
            If strVersion = "2.0.0.7" Then
                ApplicationSetup_DT = GetSQLiteDataTable("Select * from ApplicationSetup", strConfigDBName, True, Nothing)
                If Not ApplicationSetup_DT Is Nothing Then
                    If ApplicationSetup_DT.Rows.Count > 0 Then
                        Dim strLicenseBy As String = String.Empty
                        Dim strTagCount As String = String.Empty
                        Dim strTagCount1 As String = String.Empty
                        If strApplicationLicense = "L" Then
                            strTagCount = clsCryptography.Decrypt(ApplicationSetup_DT.Rows(0)("ProductCode"))
                            strTagCount = strTagCount.ToString().Split("-")(1)
                            strTagCount1 = MakeString(Convert.ToString(CInt(strTagCount), 2), 8) + "0"
                            strTagCount = Convert.ToInt32(strTagCount1, 2)
                            Dim TagCount As Integer = CDbl(strTagCount) + Val(clsCryptography.Decrypt(ApplicationSetup_DT.Rows(0)("TagCount")))
                            intApplicationModuleKey = TagCount
                            strTagCount = Replace(AldeBex_Class.Security.FingerPrint.Value().ToString(), "-", "")
                            Dim strKey As String = SerialFromKey(TagCount + modSerial.FromBase36(strTagCount.Substring(0, 5)))
                            strTagCount1 = "ZEL-" & Convert.ToInt32(strTagCount1, 2) & "-" & Val(clsCryptography.Decrypt(ApplicationSetup_DT.Rows(0)("TagCount")))
                            strLicenseBy = ",ProductCode='" + clsCryptography.Encrypt(strTagCount1) + "',ActivationKey='" + strKey + "'"
                        Else
                            strTagCount = clsCryptography.Decrypt(ApplicationSetup_DT.Rows(0)("ProductCode"))
                            strTagCount = strTagCount.ToString().Split("-")(1)
                            strTagCount1 = MakeString(Convert.ToString(CInt(strTagCount), 2), 8) + "0"
                            strTagCount1 = "ZEL-" & Convert.ToInt32(strTagCount1, 2) & "-" & Val(clsCryptography.Decrypt(ApplicationSetup_DT.Rows(0)("TagCount")))
                            strLicenseBy = ",ProductCode='" + clsCryptography.Encrypt(strTagCount1) + "'"
                        End If
                        strVersion = "2.0.0.8"
                        strQuery = "UPDATE ApplicationSetup Set App_DBVersion='" & strVersion & "'" + strLicenseBy
                        UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)
                    End If
                End If
            End If
            If strVersion = "2.0.0.8" Then
                ' Adds the signature level, three group columns, three label columns and a
                ' validation flag to Reports in one call; existing reports read NULL for all of
                ' them.
                strQuery = "ALTER TABLE Reports ADD COLUMN ESignatureLevel INTEGER"
                strQuery &= ";ALTER TABLE Reports ADD COLUMN ESignatureGroup1 TEXT"
                strQuery &= ";ALTER TABLE Reports ADD COLUMN ESignatureGroup2 TEXT"
                strQuery &= ";ALTER TABLE Reports ADD COLUMN ESignatureGroup3 TEXT"
                strQuery &= ";ALTER TABLE Reports ADD COLUMN ESignatureGroupLabel1 TEXT"
                strQuery &= ";ALTER TABLE Reports ADD COLUMN ESignatureGroupLabel2 TEXT"
                strQuery &= ";ALTER TABLE Reports ADD COLUMN ESignatureGroupLabel3 TEXT"
                strQuery &= ";ALTER TABLE Reports ADD COLUMN ValidateESignature TEXT"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True)

                ' Lookup id 52 is inserted before the Reports_Screen row that refers to it for
                ' report type BH.
                strQuery = "INSERT INTO Reports_Screen_Lookup (ReportScreenLockUpId,ControlCode,SrNo,ControlType,ControlLabel,ReportType,ReserveControl,DropDownValue,ControlVisible) VALUES(52,'ST',2,'BT','Manual Batch Time','','N',NULL,'N');"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)
                strQuery = "INSERT INTO Reports_Screen (ReportType,ReportScreenLockUpId,ControlText,ControlTypeText,ControlVisibleText,ControlDropDwonValue,ControlValidation) VALUES('BH',52,'Start Time','BT','N','','N');"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)
                strVersion = "2.0.0.9"
                strQuery = "UPDATE ApplicationSetup SET App_DBVersion='" & strVersion & "'"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)
            End If
            If strVersion = "2.0.0.9" Then
                strQuery = "ALTER TABLE ApplicationSetup ADD COLUMN ValidatePrint TEXT"
                strQuery &= ";ALTER TABLE ApplicationSetup ADD COLUMN Display_Draft_Watermark TEXT"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True)

                strQuery = "ALTER TABLE ApplicationSetup ADD COLUMN ValidateGroupLocal TEXT"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True)

                ' Called before each log database change. The ALTER that follows goes through
                ' strSQlConnectionString and UpdateSQLTabelQuery rather than the SQLite helper,
                ' and it adds NVARCHAR columns.
                GetLogSQLConnectionString()
                strQuery = "ALTER TABLE E_Signature_Log ADD  LotId NVARCHAR(200)"
                strQuery &= ";ALTER TABLE E_Signature_Log ADD LotNo NVARCHAR(200)"
                UpdateSQLTabelQuery(strQuery, strSQlConnectionString, True)
                strVersion = "2.0.0.10"
                ' The three columns added above get N here, in the same statement that records
                ' 2.0.0.10.
                strQuery = "UPDATE ApplicationSetup SET App_DBVersion='" & strVersion & "',ValidatePrint='N',Display_Draft_Watermark='N',ValidateGroupLocal='N'"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)
            End If
            If strVersion = "2.0.0.10" Then
                ' Menus 100004 to 100007 each move down one slot, to 5, 6, 7 and 8, which frees
                ' position 4 for the new menu 100008 inserted next.
                strQuery = "UPDATE Project_Menu set MenuSno=8 WHERE Menucode=100007"
                strQuery &= ";UPDATE Project_Menu set MenuSno=7 WHERE Menucode=100006"
                strQuery &= ";UPDATE Project_Menu set MenuSno=6 WHERE Menucode=100005"
                strQuery &= ";UPDATE Project_Menu set MenuSno=5 WHERE Menucode=100004"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True)

                strQuery = "INSERT INTO Project_Menu (MenuCode,ModuleCode,MenuSno,MenuName,MenuLock,MenuCommand,MenuLevel,ImageName,MenuType,MenuGroup) VALUES ('100008','100000',4,'Esignature Comment','N','Esignature_Comment','1','','VE',NULL);"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)
                strQuery = "INSERT INTO Users_Access (MenuCode,UserGroupId,MenuShowRight,MenuAddRight,MenuEditRight,MenuDeleteRight,MenuShowPrint) VALUES ('100008',1,1,1,1,1,1);"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)

                ' PRIMARY KEY(CommentId AUTOINCREMENT) gives new comments increasing ids, and
                ' CreateDate and ModifedDate default to the current timestamp.
                strQuery = "CREATE TABLE Esignature_Comment (CommentId INTEGER UNIQUE,Comment TEXT,Esignature_Group TEXT,
                            CreateDate TEXT DEFAULT CURRENT_TIMESTAMP,CreatedBy TEXT,ModifedDate TEXT DEFAULT CURRENT_TIMESTAMP,
                            ModifedBy TEXT,PRIMARY KEY(CommentId AUTOINCREMENT));"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)

                strQuery = "ALTER TABLE ApplicationSetup ADD COLUMN ESignatureComment1 TEXT"
                strQuery &= ";ALTER TABLE ApplicationSetup ADD COLUMN ESignatureComment2 TEXT"
                strQuery &= ";ALTER TABLE ApplicationSetup ADD COLUMN ESignatureComment3 TEXT"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True)

                GetLogSQLConnectionString()
                strQuery = "ALTER TABLE E_Signature_Log ADD CommentsCategory_L1 NVARCHAR(500) NULL"
                strQuery &= ";ALTER TABLE E_Signature_Log ADD CommentsCategory_L2 NVARCHAR(500) NULL"
                strQuery &= ";ALTER TABLE E_Signature_Log ADD CommentsCategory_L3 NVARCHAR(500) NULL"
                UpdateSQLTabelQuery(strQuery, strSQlConnectionString, True)
                strVersion = "2.0.0.11"
                ' The three comment settings start at '0' and are written together with the
                ' version.
                strQuery = "UPDATE ApplicationSetup SET App_DBVersion='" & strVersion & "',ESignatureComment1='0',ESignatureComment2='0',ESignatureComment3='0'"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)
            End If
            If strVersion = "2.0.0.11" Then
                strQuery = "ALTER TABLE ApplicationSetup ADD COLUMN AllowSave TEXT"
                strQuery &= ";ALTER TABLE ApplicationSetup ADD COLUMN AllowPrint TEXT"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True)

                strVersion = "2.0.0.12"
                strQuery = "UPDATE ApplicationSetup SET App_DBVersion='" & strVersion & "',AllowSave='Y',AllowPrint='Y'"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)
            End If
            If strVersion = "2.0.0.12" Then
                strQuery = "ALTER TABLE Source_Config ADD COLUMN LogInterval TEXT DEFAULT 'M'"
                strQuery &= ";ALTER TABLE Source_Config ADD COLUMN SourceFilter TEXT"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)
                ' LogInterval already reads M through its DEFAULT; SourceFilter has none, so this
                ' update is what turns its NULLs into empty strings.
                strQuery = "UPDATE Source_Config SET LogInterval='M',SourceFilter=''"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)

                strVersion = "2.0.0.13"
                strQuery = "UPDATE ApplicationSetup SET App_DBVersion='" & strVersion & "'"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)
            End If
            If strVersion = "2.0.0.13" Then
                strQuery = "INSERT INTO Project_Menu (MenuCode,ModuleCode,MenuSno,MenuName,MenuLock,MenuCommand,MenuLevel,ImageName,MenuType,MenuGroup) VALUES ('200012','200000',12,'Tag Grouping','Y','Tag_Grouping',1,'Category.png','V',NULL);"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)

                strQuery = "INSERT INTO Users_Access (MenuCode,UserGroupId,MenuShowRight,MenuAddRight,MenuEditRight,MenuDeleteRight,MenuShowPrint) VALUES ('200012',1,1,1,1,1,1);"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)

                strQuery = "ALTER TABLE Reports_Tables_Cells ADD COLUMN CellLeading NUMERIC DEFAULT 0"
                strQuery &= ";ALTER TABLE Reports_Tables_Cells ADD COLUMN CellTextRise NUMERIC DEFAULT 5"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)
                ' Sets existing cells to the same values as the column defaults, 0 and 5.
                strQuery = "UPDATE Reports_Tables_Cells SET CellLeading=0,CellTextRise=5"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)

                strVersion = "2.1.0.0"
                strQuery = "UPDATE ApplicationSetup Set App_DBVersion='" & strVersion & "'"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)
            End If
            If strVersion = "2.1.0.0" Then
                ' Tag groups are cascade-deleted with their unit or source, but SQLite applies
                ' these cascades only on connections that have foreign_keys enabled.
                strQuery = "CREATE TABLE Tag_Grouping (GroupingId INTEGER UNIQUE,SourceId INTEGER,UnitId INTEGER,TagConfigIds TEXT,
                            CreateDate TEXT DEFAULT CURRENT_TIMESTAMP,CreatedBy TEXT,ModifiedDate TEXT DEFAULT CURRENT_TIMESTAMP,
                            ModifiedBy TEXT,PRIMARY KEY(GroupingId AUTOINCREMENT),FOREIGN KEY(UnitId) REFERENCES Units(UnitId) ON DELETE CASCADE,
                            FOREIGN KEY(SourceId) REFERENCES Source_Config(SourceId) ON DELETE CASCADE);"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)

                strVersion = "2.1.0.1"
                strQuery = "UPDATE ApplicationSetup Set App_DBVersion='" & strVersion & "'"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)
            End If
            If strVersion = "2.1.0.1" Then
                strQuery = "CREATE TABLE ReportPlugin (PluginId	INTEGER,OEMName TEXT,ClientCode TEXT,Command TEXT,CreatedBy TEXT,
	                        CreatedDate TEXT,ModifiedBy TEXT,ModifiedDate TEXT,PRIMARY KEY(PluginId AUTOINCREMENT));"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)

                strQuery = "INSERT INTO Project_Menu (MenuCode,ModuleCode,MenuSno,MenuName,MenuLock,MenuCommand,MenuLevel,ImageName,MenuType,MenuGroup) VALUES ('500003','500000',2,'Report Plugins','N','Report_Plugins',1,'ReportPlugins.png','ALL',NULL);"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)

                strQuery = "INSERT INTO Users_Access (MenuCode,UserGroupId,MenuShowRight,MenuAddRight,MenuEditRight,MenuDeleteRight,MenuShowPrint) VALUES ('500003',1,1,1,1,1,1);"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)

                strVersion = "2.1.0.2"
                strQuery = "UPDATE ApplicationSetup Set App_DBVersion='" & strVersion & "'"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)
            End If
            If strVersion = "2.1.0.2" Then
                strQuery = "ALTER TABLE ApplicationSetup ADD COLUMN AutoSaveReport TEXT"
                strQuery &= ";ALTER TABLE ApplicationSetup ADD COLUMN DataCaching TEXT"
                strQuery &= ";ALTER TABLE ApplicationSetup ADD COLUMN LogIntervalFilter TEXT"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, True)

                strVersion = "2.1.0.3"
                strQuery = "UPDATE ApplicationSetup SET App_DBVersion='" & strVersion & "',AutoSaveReport='N',LogIntervalFilter='N',DataCaching='N'"
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)
            End If
            ' Hidden after the last block, whether or not every step advanced.
            Call DisplayPleaseWaitControl(frmWait, False)
        End If
        If strVersion <> strStartVersion AndAlso strVersion = "2.1.0.3" Then
            MsgBox("VERSION UPDATED SCUSSFULLY", MsgBoxStyle.Information)
        Else
            MsgBox("VERSION UPDATE NOT COMPLETED", MsgBoxStyle.Exclamation)
        End If
    End Sub

End Class
