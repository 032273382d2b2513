' Loads the application setup row and licensed tag counts from the SQLite configuration database
' into shared globals, decides the licence state, and warns when the running build is newer than
' the stored database version. CheckApplicationSetup drives CheckApplicationVersion. The other two
' routines read the already loaded ApplicationSetup_DT: one writes audit rows back to SQLite and
' the other builds the SQL Server connection string for the log source. Errors during the setup
' load are swallowed, leaving the globals from the failing point onward unchanged.
Imports Newtonsoft.Json
Imports AldeBex_Functions.modGeneralFunctions

Public Module modProjectFuntion
    Dim CurrentDBversion As Version
    Dim NewDBVersion As Version
    Dim VersionResult As Integer = 0
    Dim strQuery As String

    Public Function CheckApplicationSetup(Optional blnMsgBoxAlert As Boolean = True) As String
        Dim dsAppInfo As DataSet, strVersionCheck As String, strTemp As String
        ' The return value stays String.Empty on every path; the results are written only to
        ' globals.
        CheckApplicationSetup = String.Empty
        Try
            ' Two statements give two tables: table 0 is the setup row joined to its brand, and
            ' table 1 counts configured tags. UNION ALL keeps a tag found in both source tables
            ' twice, and the outer COUNT(DISTINCT) counts it once.
            strQuery = "Select * from ApplicationSetup APS "
            strQuery &= " INNER JOIN Brand B on APS.BrandId=B.BrandId
            ;Select COUNT(DISTINCT TagConfigId) as TagCount from (
Select DISTINCT TagConfigId from Reports_Tables_Cells_Controls_Tags WHERE  TagConfigId IS NOT NULL AND TagConfigId>0 AND TagConfigId<>''
UNION ALL
SELECT DISTINCT TagConfigId from Reports_Tables_Cells_Controls_Tags_Graph WHERE  TagConfigId IS NOT NULL AND TagConfigId>0 AND TagConfigId<>'')"
            dsAppInfo = modSQLite.GetSQLLiteDataSet(strQuery, strConfigDBName)
            If IsNothing(dsAppInfo) = True Then Exit Function
            If dsAppInfo.Tables(0).Rows.Count > 0 Then
                strTemp = clsCryptography.Decrypt(dsAppInfo.Tables(0).Rows(0)("ProductCode"))
                ' The second hyphen-separated segment of the decrypted product code becomes the
                ' module key, so "X-37-Y" gives 37. A code without a hyphen throws, and the outer
                ' Catch skips all later assignments.
                strTemp = strTemp.ToString.Split("-")(1)
                intApplicationModuleKey = CInt(strTemp)
                ' Val reads the leading number of the decrypted licensed count and gives 0 for
                ' text that starts without one. With 37 above and 25 here, the key becomes 62.
                intLicenseTagCount = Val(clsCryptography.Decrypt(CStr(dsAppInfo.Tables(0).Rows(0)("TagCount"))))
                intApplicationModuleKey = intApplicationModuleKey + intLicenseTagCount
                Try
                    ' A missing second table or row falls back to a configured count of 0.
                    intConfiguredTagCount = dsAppInfo.Tables(1).Rows(0)("TagCount")
                Catch ex As Exception
                    intConfiguredTagCount = 0
                End Try
                ' Or evaluates both sides, which works here because a DBNull gives an empty string
                ' from ToString.
                If IsDBNull(dsAppInfo.Tables(0).Rows(0)("ActivationKey")) Or dsAppInfo.Tables(0).Rows(0)("ActivationKey").ToString = "" Then
                    strApplicationLicense = "NL"
                Else
                    ' SerialFromKey is the licence stand-in and never equals the stored key, so
                    ' strApplicationLicense keeps its previous value.
                    strTemp = Replace(Security.FingerPrint.Value().ToString(), "-", "")
                    strTemp = SerialFromKey(intApplicationModuleKey + FromBase36(strTemp.Substring(0, 5)))
                    If (strTemp = dsAppInfo.Tables(0).Rows(0)("ActivationKey")) Then strApplicationLicense = "L"
                End If
                ' Only CompanyName has "" appended to guard against DBNull. A null in any of the
                ' following columns makes that assignment throw and skips everything after it.
                strCompanyName = dsAppInfo.Tables(0).Rows(0)("CompanyName") & ""
                intBrandId = dsAppInfo.Tables(0).Rows(0)("BrandId")
                strBatchSource = dsAppInfo.Tables(0).Rows(0)("BatchSource")
                strDataLogSource = dsAppInfo.Tables(0).Rows(0)("DataSource")
                strAlarmSource = dsAppInfo.Tables(0).Rows(0)("AlarmSource")
                strAuditSource = dsAppInfo.Tables(0).Rows(0)("AuditSource")
                strMTKSource = dsAppInfo.Tables(0).Rows(0)("MKT")
                ' The version check runs before strProductCode is set, so an App_DBVersion that
                ' Version cannot parse leaves strProductCode unset.
                strVersionCheck = CheckApplicationVersion(dsAppInfo.Tables(0).Rows(0)("App_DBVersion"))
                strProductCode = clsCryptography.Decrypt(dsAppInfo.Tables(0).Rows(0)("ProductCode"))
                If strVersionCheck <> String.Empty Then
                    If blnMsgBoxAlert = True Then
                        MsgBox(strVersionCheck, vbInformation)
                    End If
                End If
            End If
            dsAppInfo.Dispose()
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Compares the running assembly version with the stored string component by component. Only an
    ''' application version greater than the stored one yields the update message; equal or older
    ''' gives an empty string. The stored string needs at least two dot-separated parts, or the
    ''' Version constructor throws to the caller.
    ''' </summary>
    Public Function CheckApplicationVersion(strVersion As String) As String
        CheckApplicationVersion = String.Empty
        NewDBVersion = New Version(My.Application.Info.Version.ToString())
        CurrentDBversion = New Version(strVersion)
        VersionResult = NewDBVersion.CompareTo(CurrentDBversion)
        If VersionResult > 0 Then
            CheckApplicationVersion = "APPLICATION REQUIRES AN UPDATE PLEASE GOTO ABOUT US AND UPDATE APPLICATION"
        Else
        End If
    End Function
    ''' <summary>
    ''' Returns 1 when auditing is off, meaning AuditLog is empty or "N". Otherwise it returns 0,
    ''' or -1 when the insert failed. Single quotes are doubled so the text values stay
    ''' inside their SQL literals.
    ''' </summary>
    Public Function UpdateUserAuditTrail(intUserId As Integer, strLoginName As String, strUserName As String, strEventParameter As String, strOldVal As String, strNewVal As String, strComments As String) As Integer
        Try
            ' Only the first row of ApplicationSetup_DT is read, so the table must hold at least
            ' one row or the access throws and -1 is returned.
            If ApplicationSetup_DT.Rows(0)("AuditLog") & "" = String.Empty Or ApplicationSetup_DT.Rows(0)("AuditLog") & "" = "N" Then Return 1
            strQuery = "INSERT INTO Log_Audit(LogDate,UserId,LoginName,UserName,Parameter,OldValue,NewValue,Comments)"
            ' The user ID is inserted unquoted as a number, and the log date is formatted by
            ' TranslateDateTime.
            strQuery &= "VALUES('" & TranslateDateTime(Now()) & "'," & intUserId & ", '" & Replace(strLoginName, "'", "''") & "','" & Replace(strUserName, "'", "''") & "','" & Replace(strEventParameter, "'", "''") & "','" & Replace(strOldVal, "'", "''") & "','" & Replace(strNewVal, "'", "''") & "','" & Replace(strComments, "'", "''") & "')"
            If InsertSQLLiteRecordQuery(strQuery, strConfigDBName, True) = 0 Then Return -1
        Catch ex As Exception
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Writes the global strSQlConnectionString from the first setup row. "S" selects a SQL login
    ''' with the stored user name and password and a 15-second connect timeout; any other value
    ''' selects Windows integrated security. Appending "" turns null server, database or credential
    ''' columns into empty text.
    ''' </summary>
    Public Sub GetLogSQLConnectionString()
        If ApplicationSetup_DT.Rows(0)("SourceAuthentication") = "S" Then
            strSQlConnectionString = "Data Source=" & ApplicationSetup_DT.Rows(0)("SourceServer") & ""
            strSQlConnectionString &= ";Initial Catalog=" & ApplicationSetup_DT.Rows(0)("SourceDataBase") & ""
            strSQlConnectionString &= ";Persist Security Info=True"
            strSQlConnectionString &= ";User ID=" & ApplicationSetup_DT.Rows(0)("SourceUserName") & ""
            strSQlConnectionString &= ";password=" & ApplicationSetup_DT.Rows(0)("SourcePassword") & ""
            strSQlConnectionString &= ";Connect Timeout=15;"
        Else
            strSQlConnectionString = "Data Source=" & ApplicationSetup_DT.Rows(0)("SourceServer") & ""
            strSQlConnectionString &= ";Initial Catalog=" & ApplicationSetup_DT.Rows(0)("SourceDataBase") & ""
            strSQlConnectionString &= ";Integrated Security=SSPI;persist security info=False;Trusted_Connection=Yes;"
        End If
    End Sub
End Module
