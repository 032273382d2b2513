' Collects a signer's domain or local Windows credentials, checks them with
' System.DirectoryServices.AccountManagement against the group configured for the current signing
' level, and records the signature in the E_Signature_Log table. Timer1_Tick prepares the control.
' It works out the current level from the loaded log row, applies that level's comment mode, fills
' the comment and domain lists, and may prefill the user name. cmdValidateUser_Click then
' validates the input, picks the level and group, and authenticates the signer. It then inserts a
' new log row for level 1, or updates the loaded row's level-2 or level-3 columns and mirrors the
' change into Reports_ESignature_Log. Row 0 of ReportFormDataTable and ApplicationSetup_DT is read
' without row checks in the click handler, so both need a row before it runs.
Imports System.DirectoryServices
Imports System.DirectoryServices.AccountManagement
Imports System.Runtime.InteropServices
Imports System.Security.Principal
Imports ZalnoLix.clsCryptography
Imports ZalnoLix.modDeclaration
Imports ZalnoLix.modGeneralFunctions
Imports ZalnoLix.modProjectFuntion
Imports ZalnoLix.modStructures
Imports ZalnoLix.modReportFunctions
Imports ZalnoLix.modSQL
Imports ZalnoLix.modSQLite
Imports AldeBex_Functions.modGeneralFunctions

Public Class ucESignature
    Private strQuery As String
    Private intESignatureLevel As Integer
    Private strUnitId As String

    ''' <summary>
    ''' Win32 logon type (interactive) and provider (default) values passed to LogonUserA in
    ''' impersonateValidUser.
    ''' </summary>
    Private LOGON32_LOGON_INTERACTIVE As Integer = 2
    Private LOGON32_PROVIDER_DEFAULT As Integer = 0
    ''' <summary>
    ''' Set by impersonateValidUser and undone only by undoImpersonation; Undo on an unset context
    ''' throws.
    ''' </summary>
    Dim impersonationContext As WindowsImpersonationContext
    ''' <summary>
    ''' "L" when the last domain entry (the host name) is chosen, so a machine context is used; "D"
    ''' for every other entry.
    ''' </summary>
    Private strLoginType As String
    Private strLoginUserName As String
    Private strDisplayName As String
    Private strLogingUserGroup As String

    ''' <summary>
    ''' Comma-separated group names for the level being signed, taken from the EsignatureGroupN
    ''' setup column; strUserGroups holds its split and blnGroupMatch the result of the membership
    ''' test.
    ''' </summary>
    Public strUserGroup As String
    Public strUserGroups() As String
    Public blnGroupMatch As Boolean

    Private frmWait As UserControl

    ''' <summary>
    ''' Class-level loop counter shared by the group-matching loops in cmdValidateUser_Click.
    ''' </summary>
    Private intLoop As Integer
    ''' <summary>
    ''' Reused scratch table: holds the comment list from PopulateCommentCategory and later the
    ''' duplicate-signer matches.
    ''' </summary>
    Private MyTempDataTable As DataTable
    ''' <summary>
    ''' Progress marker through the directory lookups; the catch shows it in the message caption so
    ''' a failure can be placed.
    ''' </summary>
    Private intStep As Integer

    ''' <summary>
    ''' Comment mode for the current level: 0 needs free text only, 1 needs a category only, 2 shows
    ''' both with neither required, 3 requires both.
    ''' </summary>
    Private intCommentCategory As Integer
    ''' <summary>
    ''' Level whose comment mode and comment list are shown; recomputed in Timer1_Tick and
    ''' PopulateCommentCategory.
    ''' </summary>
    Private intESignCurrLevel As Integer = 1

    ''' <summary>
    ''' Raised after an update when auto-save is on and the top configured level has just been
    ''' filled.
    ''' </summary>
    Public Event cmdSaveClick As EventHandler
    ''' <summary>
    ''' Returns nonzero on success and hands back a token handle by reference, which the caller must
    ''' release with CloseHandle.
    ''' </summary>
    Public Declare Function LogonUserA Lib "advapi32.dll" (ByVal lpszUsername _
    As String, ByVal lpszDomain As String, ByVal lpszPassword As String,
    ByVal dwLogonType As Integer, ByVal dwLogonProvider As Integer,
    ByRef phToken As IntPtr) As Integer

    ''' <summary>
    ''' Copies a logon token at the requested impersonation level so a WindowsIdentity can be built
    ''' from the copy.
    ''' </summary>
    Public Declare Auto Function DuplicateToken Lib "advapi32.dll" (ByVal ExistingTokenHandle As IntPtr, _
        ByVal ImpersonationLevel As Integer, _
        ByRef DuplicateTokenHandle As IntPtr) As Integer

    ''' <summary>
    ''' Declared As Long; a nonzero result reads as True in the If that calls it.
    ''' </summary>
    Public Declare Auto Function RevertToSelf Lib "advapi32.dll" () As Long

    Public Declare Auto Function CloseHandle Lib "kernel32.dll" (ByVal handle As IntPtr) As Long

    ''' <summary>
    ''' Checks are made in order: domain, user, password, then comment rules. The first failure
    ''' focuses that field and stops, before anything touches the directory or the database.
    ''' </summary>
    Private Sub cmdValidateUser_Click(sender As Object, e As EventArgs) Handles cmdValidateUser.Click

        If cmbDomainName.SelectedIndex < 0 Then
            MsgBox("PLEASE SELECT DOMAIN NAME.", MsgBoxStyle.Information)
            cmbDomainName.Focus()
            Exit Sub
        End If
        If txtUserName.Text = String.Empty Then
            MsgBox("PLEASE ENTER USER NAME.", MsgBoxStyle.Information)
            txtUserName.Focus()
            Exit Sub
        End If
        If txtUserPassword.Text = String.Empty Then
            MsgBox("PLEASE ENTER PASSWORD.", MsgBoxStyle.Information)
            txtUserPassword.Focus()
            Exit Sub
        End If
        ' Modes 0 and 3 need free text.
        If (intCommentCategory = 0) Or (intCommentCategory = 3) Then
            If txtComment.Text = String.Empty Then
                MsgBox("PLEASE ENTER COMMENTS.", MsgBoxStyle.Information)
                txtComment.Focus()
                Exit Sub
            End If
        End If
        If (intCommentCategory = 1) Or (intCommentCategory = 3) Then
            ' Index 0 is the "SELECT ..." placeholder added by PopulateCommentCategory, so an
            ' index below 1 means no real comment was chosen.
            If cmbCommentCategory.SelectedIndex < 1 Then
                MsgBox("PLEASE SELECT COMMENT.", MsgBoxStyle.Information)
                cmbCommentCategory.Focus()
                Exit Sub
            End If
        End If


        intESignatureLevel = ReportFormDataTable.Rows(0)("ESignatureLevel")
        ' Defaults to level 1 with group 1; the block below may raise both to level 2 or 3.
        strUserGroup = ApplicationSetup_DT.Rows(0)("EsignatureGroup1") & ""
        intESignatureUserLevel = 1
        If Reports_ESignature_Log IsNot Nothing AndAlso Reports_ESignature_Log.Rows.Count > 0 Then

            ' Levels 2 and 3 are chosen only when a log row is loaded and setup allows that
            ' level. The first empty login column picks the level and its group setting. In
            ' every other case, including both L2 and L3 already filled, the signer is level 1 and
            ' a new row is inserted.
            If ApplicationSetup_DT.Rows(0)("ESignatureLevel") > 1 Then
                If Reports_ESignature_Log.Rows(0)("LoginName_L2") & "" = String.Empty Then
                    strUserGroup = ApplicationSetup_DT.Rows(0)("EsignatureGroup2") & ""
                    intESignatureUserLevel = 2
                ElseIf ApplicationSetup_DT.Rows(0)("ESignatureLevel") > 2 AndAlso Reports_ESignature_Log.Rows(0)("LoginName_L3") & "" = String.Empty Then
                    strUserGroup = ApplicationSetup_DT.Rows(0)("EsignatureGroup3") & ""
                    intESignatureUserLevel = 3
                End If
            End If

        End If
        ' The wait panel is shown before the directory calls below, which run on the UI thread.
        pnlWait.Visible = True
        pnlWait.BringToFront()
        Delay(1)

        Try
            ' PopulateDomains adds the host name last, so picking the final entry selects local
            ' machine accounts.
            If cmbDomainName.SelectedIndex = cmbDomainName.Items.Count - 1 Then
                strLoginType = "L"
            Else
                strLoginType = "D"
            End If
            ' Both IIf branches pass cmbDomainName.Text as the context name; only the context type
            ' differs between local and domain logins.
            Using domainAuthOperator As New PrincipalContext(IIf(strLoginType = "L", ContextType.Machine, ContextType.Domain), IIf(strLoginType = "L", cmbDomainName.Text, cmbDomainName.Text))
                intStep = 1
                ' Looks the account up by SAM account name; Nothing leads to the INVALID USER NAME
                ' branch.
                Using objUser As UserPrincipal = UserPrincipal.FindByIdentity(domainAuthOperator, IdentityType.SamAccountName, txtUserName.Text)
                    intStep = 2
                    If Not IsNothing(objUser) Then
                        intStep = 3
                        ' The password is checked against the same context the account was found
                        ' in.
                        If Not domainAuthOperator.ValidateCredentials(txtUserName.Text, txtUserPassword.Text) Then
                            pnlWait.Visible = False
                            MsgBox("INVALID USER PASSWORD", MsgBoxStyle.Information, strApplicationName)
                            txtUserPassword.Focus()
                            Exit Sub
                        Else
                            strLoginUserName = objUser.Name
                            strDisplayName = objUser.DisplayName
                            strLogingUserGroup = String.Empty
                            ' "N" compares the names of the user's groups from the login context.
                            ' Any other value looks each configured group up on this machine and
                            ' tests membership.
                            If ApplicationSetup_DT.Rows(0)("ValidateGroupLocal") & "" = "N" Then
                                Dim objUserADGroup As PrincipalSearchResult(Of Principal) = objUser.GetGroups()
                                blnGroupMatch = False
                                ' Split does not trim, so "QA, Admins" yields " Admins" with a
                                ' leading space, which will not equal a group named "Admins".
                                strUserGroups = strUserGroup.Split(",")
                                ' Each of the user's groups is compared upper-cased with each
                                ' configured name. Example: setting "QA,Admins" and a user in
                                ' "admins" gives a match. The first match ends both loops.
                                For lngIndex As Integer = 0 To (objUser.GetGroups().LongCount - 1)
                                    If Not IsNothing(objUserADGroup(lngIndex)) Then
                                        WriteErrorLogFile("Domain Group:-" & objUserADGroup(lngIndex).ToString)
                                        For intLoop = 0 To strUserGroups.Length - 1
                                            WriteErrorLogFile("Application Group:-" & strUserGroups(intLoop).ToString)
                                            If strUserGroups(intLoop).ToString.ToUpper = objUserADGroup(lngIndex).ToString.ToUpper Then
                                                blnGroupMatch = True
                                                Exit For
                                            End If
                                        Next
                                        If blnGroupMatch Then
                                            Exit For
                                        End If
                                    End If
                                Next

                            Else
                                'LOCAL
                                intStep = 4
                                ' Configured groups that do not exist on the machine give Nothing
                                ' and are skipped; the first group the user belongs to ends the
                                ' loop.
                                blnGroupMatch = False
                                strUserGroups = strUserGroup.Split(",")
                                Using principalContextForMachine As New PrincipalContext(ContextType.Machine)
                                intStep = 5
                                For intLoop = 0 To strUserGroups.Length - 1
                                    WriteErrorLogFile("Application Group:-" & strUserGroups(intLoop).ToString)
                                    intStep = 6
                                    Using objADLocalGroup As GroupPrincipal = GroupPrincipal.FindByIdentity(principalContextForMachine, strUserGroups(intLoop).ToString)
                                        WriteErrorLogFile("Local Group:-" & objADLocalGroup?.ToString)
                                        intStep = 7
                                        If Not IsNothing(objADLocalGroup) Then
                                            If Not IsNothing(objUser) Then
                                                intStep = 8
                                                If objUser.IsMemberOf(objADLocalGroup) Then
                                                    blnGroupMatch = True
                                                    Exit For
                                                End If
                                            End If
                                        End If
                                    End Using
                                Next
                                End Using
                            End If

                            ' Neither branch found a match, so the signature is refused and
                            ' nothing is written.
                            If Not blnGroupMatch Then
                                pnlWait.Visible = False
                                MsgBox("INVALID USER GROUP", MsgBoxStyle.Information, strApplicationName)
                                Exit Sub
                            End If
                        End If
                    Else
                        pnlWait.Visible = False
                        MsgBox("INVALID USER NAME", MsgBoxStyle.Information, strApplicationName)
                        Exit Sub
                    End If
                End Using
            End Using
        Catch ex As Exception
            pnlWait.Visible = False
            MsgBox(ex.Message, MsgBoxStyle.Information, "PrincipalContext:" & intStep.ToString)
            Exit Sub
        End Try

        Try
            ' Called before strSQlConnectionString is used by either query below.
            GetLogSQLConnectionString()
            ' Level 1 always creates a new log row; levels 2 and 3 update the row already loaded
            ' in Reports_ESignature_Log.
            If intESignatureUserLevel = 1 Then
                strUnitId = String.Empty
                ' The VALUES list built below must follow this column order exactly; both sides
                ' have 40 entries.
                strQuery = "INSERT INTO [E_Signature_Log]
                    ([LogType],[ReportName],[ReportId]
                    ,[UnitId],[Unit_Name],[Unit_Code],[Unit_Desc]
                    ,[Sub_UnitId],[Sub_Unit_Name],[Sub_Unit_Code],[Sub_Unit_Desc]
                    ,[ProductId],[ProductName],[ProductCode]
                    ,[BatchId],[BatchNo],[BatchSize],[BatchEvents]
                    ,[ShiftId],[ShiftName]
                    ,[TagConfigIds] ,[GraphFilterOption],[LogInterval]
                    ,[Addon1],[Addon2],[Addon3],[Addon4],[Addon5],[Addon6],[Addon7]
                    ,[FromDateTime],[ToDateTime]
                    ,[LogDateTime_L1],[UserId_L1],[UserName_L1],[LoginName_L1],[Comments_L1],[LotId],[LotNo],[CommentsCategory_L1])"
                ' LogType is written empty and ReportId unquoted. CStr on a DBNull column throws,
                ' whereas "& """ turns DBNull into an empty string, so CStr'd columns need values.
                strQuery &= " VALUES ('','" & ReplaceStr1(CStr(ReportFormDataTable.Rows(0)("ReportName"))) & "'
                ," & ReportFormDataTable.Rows(0)("ReportId")
                ' Id columns are quoted as-is, and an empty or null id becomes ''.
                If (ReportFormDataTable.Rows(0)("UnitId") & "") = String.Empty Then
                    strQuery &= ",'" & "'"
                Else
                    strQuery &= ",'" & ReportFormDataTable.Rows(0)("UnitId") & "'"
                End If

                strQuery &= ",'" & ReplaceStr1(CStr(ReportFormDataTable.Rows(0)("Unit_Name"))) & "'"
                strQuery &= ",'" & ReplaceStr1(CStr(ReportFormDataTable.Rows(0)("Unit_Code"))) & "'"
                strQuery &= ",'" & ReplaceStr1(CStr(ReportFormDataTable.Rows(0)("Unit_Desc"))) & "'"
                If (ReportFormDataTable.Rows(0)("Sub_UnitId") & "") = String.Empty Then
                    strQuery &= ",'" & "'"
                Else
                    strQuery &= ",'" & ReportFormDataTable.Rows(0)("Sub_UnitId") & "'"
                End If
                strQuery &= ",'" & ReplaceStr1(ReportFormDataTable.Rows(0)("Sub_Unit_Name") & "") & "'"
                strQuery &= ",'" & ReplaceStr1(CStr(ReportFormDataTable.Rows(0)("Sub_Unit_Code"))) & "'"
                strQuery &= ",'" & ReplaceStr1(CStr(ReportFormDataTable.Rows(0)("Sub_Unit_Desc"))) & "'"

                If (ReportFormDataTable.Rows(0)("ProductId") & "") = String.Empty Then
                    strQuery &= ",'" & "'"
                Else
                    strQuery &= ",'" & ReportFormDataTable.Rows(0)("ProductId") & "'"
                End If
                strQuery &= ",'" & ReplaceStr1(ReportFormDataTable.Rows(0)("ProductName") & "") & "'"
                strQuery &= ",'" & ReplaceStr1(ReportFormDataTable.Rows(0)("ProductCode") & "") & "'"

                strQuery &= ",'" & ReplaceStr1(ReportFormDataTable.Rows(0)("BatchId") & "") & "'"
                strQuery &= ",'" & ReplaceStr1(ReportFormDataTable.Rows(0)("BatchNo") & "") & "'"
                strQuery &= ",'" & ReplaceStr1(ReportFormDataTable.Rows(0)("BatchSize") & "") & "'"
                strQuery &= ",'" & ReplaceStr1(ReportFormDataTable.Rows(0)("BatchEvents") & "") & "'"

                If (ReportFormDataTable.Rows(0)("ShiftId") & "") = String.Empty Then
                    strQuery &= ",'" & "'"
                Else
                    strQuery &= ",'" & ReportFormDataTable.Rows(0)("ShiftId") & "'"
                End If
                strQuery &= ",'" & ReplaceStr1(ReportFormDataTable.Rows(0)("ShiftName") & "") & "'"

                strQuery &= ",'" & ReplaceStr1(ReportFormDataTable.Rows(0)("TagConfigIds") & "") & "'"
                strQuery &= ",'" & ReplaceStr1(ReportFormDataTable.Rows(0)("GraphFilterOption") & "") & "'"
                strQuery &= ",'" & ReplaceStr1(ReportFormDataTable.Rows(0)("LogInterval") & "") & "'"
                strQuery &= ",'" & ReplaceStr1(CStr(ReportFormDataTable.Rows(0)("Addon1"))) & "'"
                strQuery &= ",'" & ReplaceStr1(CStr(ReportFormDataTable.Rows(0)("Addon2"))) & "'"
                strQuery &= ",'" & ReplaceStr1(CStr(ReportFormDataTable.Rows(0)("Addon3"))) & "'"
                strQuery &= ",'" & ReplaceStr1(CStr(ReportFormDataTable.Rows(0)("Addon4"))) & "'"
                strQuery &= ",'" & ReplaceStr1(CStr(ReportFormDataTable.Rows(0)("Addon5"))) & "'"
                strQuery &= ",'" & ReplaceStr1(CStr(ReportFormDataTable.Rows(0)("Addon6"))) & "'"
                strQuery &= ",'" & ReplaceStr1(CStr(ReportFormDataTable.Rows(0)("Addon7"))) & "'"
                ' The range written depends on report type. "BH" prefers batch times and "SH"
                ' prefers shift times, each end falling back to From/To separately. Example: a BH
                ' row with BatchStartTime set and BatchEndTime empty writes BatchStartTime and
                ' ToDateTime.
                If ReportFormDataTable.Rows(0)("ReportType") = "BH" Then
                    If ReportFormDataTable.Rows(0)("BatchStartTime") & "" = String.Empty Then
                        strQuery &= ",'" & TranslateDateTime(ReportFormDataTable.Rows(0)("FromDateTime")) & "'"
                    Else
                        strQuery &= ",'" & TranslateDateTime(ReportFormDataTable.Rows(0)("BatchStartTime")) & "'"
                    End If
                    If ReportFormDataTable.Rows(0)("BatchEndTime") & "" = String.Empty Then
                        strQuery &= ",'" & TranslateDateTime(ReportFormDataTable.Rows(0)("ToDateTime")) & "'"
                    Else
                        strQuery &= ",'" & TranslateDateTime(ReportFormDataTable.Rows(0)("BatchEndTime")) & "'"
                    End If
                ElseIf ReportFormDataTable.Rows(0)("ReportType") = "SH" Then
                    If ReportFormDataTable.Rows(0)("ShiftStartTime") & "" = String.Empty Then
                        strQuery &= ",'" & TranslateDateTime(ReportFormDataTable.Rows(0)("FromDateTime")) & "'"
                    Else
                        strQuery &= ",'" & TranslateDateTime(ReportFormDataTable.Rows(0)("ShiftStartTime")) & "'"
                    End If
                    If ReportFormDataTable.Rows(0)("ShiftEndTime") & "" = String.Empty Then
                        strQuery &= ",'" & TranslateDateTime(ReportFormDataTable.Rows(0)("ToDateTime")) & "'"
                    Else
                        strQuery &= ",'" & TranslateDateTime(ReportFormDataTable.Rows(0)("ShiftEndTime")) & "'"
                    End If
                Else
                    strQuery &= ",'" & TranslateDateTime(ReportFormDataTable.Rows(0)("FromDateTime")) & "'"
                    strQuery &= ",'" & TranslateDateTime(ReportFormDataTable.Rows(0)("ToDateTime")) & "'"
                End If

                ' LogDateTime_L1 is the current time; UserId_L1 is written as an empty string.
                strQuery &= ",'" & TranslateDateTime(Now.ToString) & "',"
                strQuery &= "'','" & ReplaceStr1(strDisplayName) & "'"
                strQuery &= ",'" & ReplaceStr1(txtUserName.Text.Trim) & "'"
                strQuery &= ",'" & ReplaceStr1(txtComment.Text.Trim) & "'"

                strQuery &= ",'" & ReplaceStr1((ReportFormDataTable.Rows(0)("LotId") & "")) & "'"
                strQuery &= ",'" & ReplaceStr1((ReportFormDataTable.Rows(0)("LotNo") & "")) & "'"
                ' Only a real category (index above 0) is stored; otherwise '' closes the VALUES
                ' list.
                If cmbCommentCategory.SelectedIndex > 0 Then
                    strQuery = strQuery & ",'" & ReplaceStr1(cmbCommentCategory.Text.Trim & "") & "')"
                Else
                    strQuery = strQuery & ",'" & "')"
                End If

                ' Success is a return of exactly 1. The parent, assumed to be a Form, is closed
                ' and the control hidden; any other result leaves the control open without a
                ' message.
                If InsertSQLRecordQuery(strQuery, strSQlConnectionString, True) = 1 Then
                    pnlWait.Visible = False
                    MsgBox("E-SIGNATURE For RECORDS DONE SUCESSFULLY", MsgBoxStyle.Information)
                    CType(Me.Parent, Form).Close()

                    Me.Visible = False
                    Report_Builder.tmrFocus.Enabled = True
                End If
            Else
                Try
                    ' Rejects a login name already in any level column. Quotes are doubled for the
                    ' DataTable filter. When no rows match, CopyToDataTable throws, the empty
                    ' Catch swallows it, and signing continues.
                    MyTempDataTable = Reports_ESignature_Log.Select("LoginName_L1='" & txtUserName.Text.Trim.Replace("'", "''") & "' OR LoginName_L2='" & txtUserName.Text.Trim.Replace("'", "''") & "' OR LoginName_L3='" & txtUserName.Text.Trim.Replace("'", "''") & "'").CopyToDataTable
                    If MyTempDataTable.Rows.Count > 0 Then
                        pnlWait.Visible = False
                        MsgBox(" SAME USER CANNOT SIGN MULTIPLE TIMES", MsgBoxStyle.Information, strApplicationName)
                        Exit Sub
                    End If
                Catch ' ignore error
                End Try
                ' If Select threw, this disposes whatever table was left in the field, such as the
                ' comment list.
                If MyTempDataTable IsNot Nothing Then
                    MyTempDataTable.Dispose()
                End If
                ' Column names are built from the level. Example: level 2 sets LogDateTime_L2,
                ' UserName_L2, LoginName_L2, Comments_L2 and, if chosen, CommentsCategory_L2.
                strQuery = "UPDATE E_Signature_Log SET LogDateTime_L" & intESignatureUserLevel.ToString & "='" & TranslateDateTime(Now.ToString) & "'"
                strQuery &= ",UserName_L" & intESignatureUserLevel.ToString & " ='" & ReplaceStr1(strDisplayName) & "'"
                strQuery &= ",LoginName_L" & intESignatureUserLevel.ToString & " ='" & ReplaceStr1(txtUserName.Text.Trim) & "'"
                strQuery &= ",Comments_L" & intESignatureUserLevel.ToString & " ='" & ReplaceStr1(txtComment.Text.Trim) & "'"
                If cmbCommentCategory.SelectedIndex > 0 Then
                    strQuery = strQuery & ",CommentsCategory_L" & intESignatureUserLevel.ToString & " ='" & ReplaceStr1(cmbCommentCategory.Text.Trim) & "'"
                End If
                ' Targets the single loaded row by its ESignatureLogId.
                strQuery = strQuery & " WHERE ESignatureLogId=" & Reports_ESignature_Log.Rows(0)("ESignatureLogId")
                If UpdateSQLTabelQuery(strQuery, strSQlConnectionString, True) > 0 Then
                    pnlWait.Visible = False
                    MsgBox("E-SIGNATURE FOR RECORDS DONE SUCESSFULLY", MsgBoxStyle.Information)
                    ' Copies the same values into the in-memory row and accepts them, so later
                    ' level checks see the new signer without reloading.
                    Reports_ESignature_Log.Rows(0)("LogDateTime_L" & intESignatureUserLevel) = TranslateDateTime(Now.ToString)
                    Reports_ESignature_Log.Rows(0)("UserName_L" & intESignatureUserLevel) = strDisplayName
                    Reports_ESignature_Log.Rows(0)("LoginName_L" & intESignatureUserLevel) = txtUserName.Text.Trim
                    Reports_ESignature_Log.Rows(0)("Comments_L" & intESignatureUserLevel) = txtComment.Text.Trim
                    If cmbCommentCategory.SelectedIndex > 0 Then
                        Reports_ESignature_Log.Rows(0)("CommentsCategory_L" & intESignatureUserLevel) = cmbCommentCategory.Text.Trim
                    End If
                    Reports_ESignature_Log.AcceptChanges()
                    CType(Me.Parent, Form).Close()
                    ' Auto-save needs the decrypted ESignature setting and AutoSaveReport both
                    ' "Y". It then looks at the login column of the highest configured level.
                    ' Example: level 2 configured and L2 just signed raises cmdSaveClick; level 3
                    ' with L3 empty does not.
                    If Decrypt(ApplicationSetup_DT.Rows(0)("ESignature")) = "Y" And ApplicationSetup_DT.Rows(0)("AutoSaveReport") = "Y" Then
                        If (Reports_ESignature_Log IsNot Nothing AndAlso Reports_ESignature_Log.Rows.Count > 0) Then
                            Dim intLevel As Integer = ApplicationSetup_DT.Rows(0)("ESignatureLevel").ToString
                            ' A level of 0 or less exits before the control is hidden and tmrFocus
                            ' is re-enabled.
                            If intLevel <= 0 Then
                                Exit Sub
                            Else
                                Select Case Reports_ESignature_Log.Rows(0)("LoginName_L" & intLevel.ToString).ToString
                                    ' An empty top-level login means more signatures are pending,
                                    ' so no save is raised.
                                    Case ""

                                    Case Else
                                        RaiseEvent cmdSaveClick(sender, Nothing)
                                End Select
                            End If
                        End If
                    End If
                    ' The control is hidden and Report_Builder.tmrFocus re-enabled only after a
                    ' successful update.
                    Me.Visible = False
                    Report_Builder.tmrFocus.Enabled = True
                End If
            End If
        Catch ex As Exception
            pnlWait.Visible = False
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Reverts to the process identity, logs the user on, duplicates the token, and impersonates
    ''' it. Returns True only if AuthenticationOperator also finds the user in strUserGroup. The
    ''' impersonation stays active after return, even when the group test fails, until
    ''' undoImpersonation runs. Both token handles are closed on every path.
    ''' </summary>
    Private Function impersonateValidUser(userName As String, domain As String, password As String) As Boolean
        Dim tokenHandle As IntPtr = IntPtr.Zero
        Dim dupeTokenHandle As IntPtr = IntPtr.Zero
        impersonateValidUser = False
        If RevertToSelf() Then
            If LogonUserA(userName, domain, password, LOGON32_LOGON_INTERACTIVE, LOGON32_PROVIDER_DEFAULT, tokenHandle) <> 0 Then
                If DuplicateToken(tokenHandle, 2, dupeTokenHandle) <> 0 Then
                    Dim newId As New WindowsIdentity(dupeTokenHandle)
                    impersonationContext = newId.Impersonate()
                    WriteErrorLogFile("USER VALID")
                    If impersonationContext IsNot Nothing Then
                        If AuthenticationOperator(strUserGroup, txtUserName.Text) Then
                            impersonateValidUser = True
                        End If
                    Else
                        WriteErrorLogFile("impersonationContext is NOTHING")
                    End If
                End If
            End If
        End If
        If Not dupeTokenHandle.Equals(IntPtr.Zero) Then
            CloseHandle(dupeTokenHandle)
        End If
        If Not tokenHandle.Equals(IntPtr.Zero) Then
            CloseHandle(tokenHandle)
        End If
    End Function
    ''' <summary>
    ''' Throws if impersonationContext was never set.
    ''' </summary>
    Private Sub undoImpersonation()
        impersonationContext.Undo()
    End Sub
    ''' <summary>
    ''' Binds to the named group on this host through the WinNT provider, enumerates its members via
    ''' the ADSI "Members" call, and compares each member's Name with username using =. Any
    ''' exception, such as a missing group, gives False.
    ''' </summary>
    Private Function AuthenticationOperator(groupname As String, username As String) As Boolean
        Dim isInGroup As Boolean = False
        Try
            Dim dirEntry As DirectoryEntry
            dirEntry = New DirectoryEntry("WinNT://" & System.Net.Dns.GetHostName() & "/" & groupname)

            Dim members As Object
            members = dirEntry.Invoke("Members", Nothing)

            Dim member As Object

            For Each member In CType(members, IEnumerable)
                Dim x As New DirectoryEntry(member)
                WriteErrorLogFile(x.Name.ToString)
                If username = x.Name Then
                    isInGroup = True
                    Exit For
                End If
            Next
        Catch ex As Exception

        End Try
        AuthenticationOperator = isInGroup
    End Function
    ''' <summary>
    ''' Only hides the control; unlike a successful signature, it does not close the parent form.
    ''' </summary>
    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Visible = False
    End Sub

    ''' <summary>
    ''' Centres the wait panel; for a 600x400 control and a 200x100 panel, Top is 150 and Left is
    ''' 200.
    ''' </summary>
    Private Sub ucESignature_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        pnlWait.Top = (Me.Height / 2) - (pnlWait.Height / 2)
        pnlWait.Left = (Me.Width / 2) - (pnlWait.Width / 2)
    End Sub
    ''' <summary>
    ''' Disables itself first, so the setup below runs once each time the timer is enabled.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        pnlWait.Visible = True
        pnlWait.BringToFront()
        Delay(1)
        If Not ApplicationSetup_DT Is Nothing AndAlso ApplicationSetup_DT.Rows.Count > 0 Then
            ' The current level is worked out from the loaded log row before its comment mode is
            ' read here.
            If Reports_ESignature_Log IsNot Nothing AndAlso Reports_ESignature_Log.Rows.Count > 0 Then
                ' If all three login columns are filled, no branch matches and intESignCurrLevel
                ' keeps its earlier value.
                If Reports_ESignature_Log.Rows(0)("LoginName_L1") & "" = String.Empty Then
                    intESignCurrLevel = 1
                ElseIf Reports_ESignature_Log.Rows(0)("LoginName_L2") & "" = String.Empty Then
                    intESignCurrLevel = 2
                ElseIf Reports_ESignature_Log.Rows(0)("LoginName_L3") & "" = String.Empty Then
                    intESignCurrLevel = 3
                End If
            Else
                intESignCurrLevel = 1
            End If
            If intESignCurrLevel = 1 Then
                intCommentCategory = ApplicationSetup_DT.Rows(0)("ESignatureComment1")
            ElseIf intESignCurrLevel = 2 Then
                intCommentCategory = ApplicationSetup_DT.Rows(0)("ESignatureComment2")
            ElseIf intESignCurrLevel = 3 Then
                intCommentCategory = ApplicationSetup_DT.Rows(0)("ESignatureComment3")
            End If
            ' Must follow the assignment above, because PopulateCommentCategory returns at once
            ' for mode 0.
            PopulateCommentCategory()
            ' Mode 0 hides the category and moves the comment label and box up into its place.
            If intCommentCategory = 0 Then
                lblCommentCatrgory.Visible = False
                cmbCommentCategory.Visible = False
                lblComment.Top = lblCommentCatrgory.Top
                txtComment.Top = cmbCommentCategory.Top
            ElseIf intCommentCategory = 1 Then
                txtComment.Text = String.Empty
                txtComment.Enabled = False
                txtComment.Visible = False
                lblComment.Visible = False
                If cmbCommentCategory.Items.Count > 0 Then
                    cmbCommentCategory.SelectedIndex = 0
                End If
            ElseIf intCommentCategory = 2 Or intCommentCategory = 3 Then
                cmbCommentCategory.Enabled = True
                txtComment.Enabled = True
                If cmbCommentCategory.Items.Count > 0 Then
                    cmbCommentCategory.SelectedIndex = 0
                End If
            End If
        End If

        ' Runs after comment setup; the domain list determines the local-versus-domain choice used
        ' at validation.
        PopulateDomains()

        Delay(1)

        ' With LoginUserESign "Y", the current application login is prefilled and locked, so only
        ' that user can sign.
        If ApplicationSetup_DT.Rows(0)("LoginUserESign") & "" = "Y" Then
            If strLoginName <> String.Empty Then
                txtUserName.Text = strLoginName
                txtUserName.Enabled = False
            End If
        End If
        pnlWait.Visible = False
    End Sub
    ''' <summary>
    ''' Three independent tries add forest domains, trusted domain targets, then the host name; a
    ''' failure is logged and skipped. With two forest domains and one trust, index 3 is the host
    ''' name and selects a machine context. The first entry is preselected.
    ''' </summary>
    Private Sub PopulateDomains()
        cmbDomainName.Items.Clear()
        Try
            ' get Forest Domains
            Using forest As System.DirectoryServices.ActiveDirectory.Forest = System.DirectoryServices.ActiveDirectory.Forest.GetCurrentForest()
                For Each domain As System.DirectoryServices.ActiveDirectory.Domain In forest.Domains
                    cmbDomainName.Items.Add(domain.Name)
                Next
            End Using
        Catch ex As Exception
            WriteErrorLogFileXml("ESignature", String.Empty, "Populate Domains", String.Empty, String.Empty, String.Empty, ex.Message)
        End Try

        Try
            ' get all trusted Domains
            Dim objDomainInfo As System.DirectoryServices.ActiveDirectory.Domain = System.DirectoryServices.ActiveDirectory.Domain.GetCurrentDomain()
            Dim trusts As System.DirectoryServices.ActiveDirectory.TrustRelationshipInformationCollection = objDomainInfo.GetAllTrustRelationships()

            For Each trust As System.DirectoryServices.ActiveDirectory.TrustRelationshipInformation In trusts
                cmbDomainName.Items.Add(trust.TargetName)
            Next

        Catch ex As Exception
            WriteErrorLogFileXml("ESignature", String.Empty, "Populate Trusted Domains", String.Empty, String.Empty, String.Empty, ex.Message)
        End Try
        Try
            cmbDomainName.Items.Add(System.Net.Dns.GetHostName.ToString)
        Catch ex As Exception
            WriteErrorLogFileXml("ESignature", String.Empty, "Adding Items To Domain Dropdown", String.Empty, String.Empty, String.Empty, ex.Message)
        End Try
        If cmbDomainName.Items.Count > 0 Then
            cmbDomainName.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Finds the user in the local machine's accounts by SAM name with a query-by-example searcher
    ''' and joins the user's group names with commas. On failure it logs the step reached and
    ''' returns what was built so far. Example: an unknown user makes FindOne return Nothing, step 7
    ''' throws, and "" is returned.
    ''' </summary>
    Private Function GetGroups(ByVal userName As String) As String
        Dim objUserPrincipal As UserPrincipal
        Dim result As String = String.Empty
        Dim step1 As String = 0
        Try
            WriteErrorLogFile("USERNAME: " & userName)
            step1 = 1
            Dim domainContext As PrincipalContext = New PrincipalContext(ContextType.Machine)
            step1 = 2
            objUserPrincipal = New UserPrincipal(domainContext)
            step1 = 3
            objUserPrincipal.SamAccountName = userName

            step1 = 4
            Dim searcher As PrincipalSearcher = New PrincipalSearcher(objUserPrincipal)
            step1 = 5
            objUserPrincipal = TryCast(searcher.FindOne(), UserPrincipal)
            step1 = 6
            Try
                WriteErrorLogFile("GROUPS: " & objUserPrincipal.GetGroups.ToString)
            Catch
            End Try
            step1 = 7
            For Each objGroupPrincipal As GroupPrincipal In objUserPrincipal.GetGroups()
                If Not result = String.Empty Then result &= ","
                result &= objGroupPrincipal.ToString
                WriteErrorLogFile("GROUPS: " & objGroupPrincipal.ToString)
            Next
            step1 = 8
        Catch ex As Exception
            WriteErrorLogFile("ERROR GetGroups " & step1 & "  " & ex.Message)
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Fills the category list for the current level. Mode 0 leaves it untouched. Otherwise it
    ''' reloads comments whose Esignature_Group contains the level digit. Example: a group value of
    ''' "1,3" matches levels 1 and 3. With no comments, the user is told and the list stays empty,
    ''' which the callers' Count checks allow for.
    ''' </summary>
    Private Sub PopulateCommentCategory()
        Try
            If intCommentCategory = 0 Then
                Exit Sub
            End If

            If cmbCommentCategory.Items.Count > 0 Then
                cmbCommentCategory.Items.Clear()
            End If
            If Reports_ESignature_Log IsNot Nothing AndAlso Reports_ESignature_Log.Rows.Count > 0 Then
                If Reports_ESignature_Log.Rows(0)("LoginName_L1") & "" = String.Empty Then
                    intESignCurrLevel = 1
                ElseIf Reports_ESignature_Log.Rows(0)("LoginName_L2") & "" = String.Empty Then
                    intESignCurrLevel = 2
                Else
                    If Reports_ESignature_Log.Rows(0)("LoginName_L3") & "" = String.Empty Then
                        intESignCurrLevel = 3
                    End If
                End If
            Else
                intESignCurrLevel = 1
            End If
            strQuery = "Select CommentId,Comment FROM Esignature_Comment WHERE Esignature_Group LIKE '%" & intESignCurrLevel & "%' ORDER BY Comment"
            MyTempDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
            If MyTempDataTable Is Nothing OrElse MyTempDataTable.Rows.Count = 0 Then
                MsgBox("COMMENT HAS BEEN NOT CREATED YET!!!!!" & vbNewLine & "PLEASE CREATE INTO CONFIG APP", MsgBoxStyle.Information, strApplicationName)
                Exit Sub
            End If
            MyTempDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)

            ' The placeholder is always item 0 with Value 0. Items are anonymous objects, so
            ' DisplayMember and ValueMember name their Text and Value properties.
            cmbCommentCategory.Items.Add(New With {.Text = "SELECT " & lblCommentCatrgory.Text.ToUpper, .Value = 0, .Tag = String.Empty})

            For intLoop1 As Integer = 0 To MyTempDataTable.Rows.Count - 1
                cmbCommentCategory.Items.Add(New With {.Text = MyTempDataTable.Rows(intLoop1)("Comment"), .Value = MyTempDataTable.Rows(intLoop1)("CommentId")})
            Next
            cmbCommentCategory.DisplayMember = "Text"
            cmbCommentCategory.ValueMember = "Value"
            ' Two items means the placeholder plus exactly one comment, so that comment is
            ' preselected.
            If cmbCommentCategory.Items.Count = 2 Then
                cmbCommentCategory.SelectedIndex = 1
            Else
                cmbCommentCategory.SelectedIndex = 0
            End If
            SetDropDownWidth(cmbCommentCategory)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "GETTING COMMENT CATEGORY")
        End Try
    End Sub

End Class
