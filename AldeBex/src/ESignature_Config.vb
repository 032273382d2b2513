' Loads and edits the e-signature settings held in the ApplicationSetup table of the configuration
' SQLite database named by strConfigDBName. Loading the form enables Timer1, and its first tick
' reads the table and fills the controls from the first row. Changing the level combo enables only
' the group boxes up to that level. The Update button validates the group fields, writes every
' setting back with one UPDATE statement, and logs each changed setting to the user audit trail by
' comparing a snapshot taken just before the write. myDatatable is shared by the tick, the update
' and the audit steps.
Imports System.Data.SQLite
Imports AldeBex_Class
Imports AldeBex_Functions

Public Class ESignature_Config


    Private myReader As SQLiteDataReader
    ''' <summary>
    ''' Filled by the tick for display, then read again by cmdUpdate just before the UPDATE, so that
    ''' UpdateAuditLog sees the values as they were before the change.
    ''' </summary>
    Private myDatatable As DataTable
    ''' <summary>
    ''' Wait control added at load, then shown and hidden around the tick's database read.
    ''' </summary>
    Dim frmWait As ucWait

    ''' <summary>
    ''' The settings are not read here; the handler only enables Timer1, and its tick does the read.
    ''' </summary>
    Private Sub Application_Setup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormSettings(Me)
        frmWait = AddPleaseWaitControl(Me)
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Levels add up: index 2 checks the group name and display name of levels 1 and 2. For
    ''' example, with level 2 and a blank txtEsignatureGroup2, the message appears, that box gets
    ''' focus, False is returned and the level 3 boxes are never checked.
    ''' </summary>
    Private Function ValidateApplicationSetup() As Boolean
        ' Set to False first so that each early Exit Function returns False.
        ValidateApplicationSetup = False

        'validation for groups
        If cmbESignatureLevel.SelectedIndex >= 1 Then
            If txtEsignatureGroup1.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER GROUP NAME", vbOKOnly + vbInformation)
                txtEsignatureGroup1.Focus()
                Exit Function
            End If
            If txtEsignatureGroupLabel1.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER GROUP DISPLAY NAME", vbOKOnly + vbInformation)
                txtEsignatureGroupLabel1.Focus()
                Exit Function
            End If
        End If

        If cmbESignatureLevel.SelectedIndex >= 2 Then
            If txtEsignatureGroup2.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER GROUP NAME", vbOKOnly + vbInformation)
                txtEsignatureGroup2.Focus()
                Exit Function
            End If
            If txtEsignatureGroupLabel2.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER GROUP DISPLAY NAME", vbOKOnly + vbInformation)
                txtEsignatureGroupLabel2.Focus()
                Exit Function
            End If
        End If

        If cmbESignatureLevel.SelectedIndex >= 3 Then
            If txtEsignatureGroup3.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER GROUP NAME", vbOKOnly + vbInformation)
                txtEsignatureGroup3.Focus()
                Exit Function
            End If
            If txtEsignatureGroupLabel3.Text.Trim = String.Empty Then
                MsgBox("PLEASE ENTER GROUP DISPLAY NAME", vbOKOnly + vbInformation)
                txtEsignatureGroupLabel3.Focus()
                Exit Function
            End If
        End If

        ' Reached only when every box required by the selected level has non-blank trimmed text.
        ValidateApplicationSetup = True

    End Function

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Steps run in this order: validate, snapshot the old row, UPDATE, audit against the snapshot,
    ''' GetApplicationSetup, then the message.
    ''' </summary>
    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click

        ' When validation fails, nothing is written or logged.
        If ValidateApplicationSetup() = False Then Exit Sub

        Dim strQuery As String

        ' The snapshot must be read before the UPDATE; read afterwards, it would already hold the
        ' new values and the audit would find no differences.
        myDatatable = GetSQLiteDataTable("Select * from ApplicationSetup", strConfigDBName)

        ' Level and comment settings are stored as combo indexes, and each Yes/No combo is stored
        ' as "Y" for index 0 and "N" otherwise. Trimmed texts pass through ReplaceStr1. There is
        ' no WHERE clause, so every row of ApplicationSetup gets these values. Group texts above
        ' the chosen level are saved as well.
        strQuery = "Update ApplicationSetup Set  ESignatureLevel='" & cmbESignatureLevel.SelectedIndex & "'" &
                                                    " ,EsignatureGroup1='" & ReplaceStr1(txtEsignatureGroup1.Text.Trim) & "'" &
                                                     " ,EsignatureGroupLabel1 = '" & ReplaceStr1(txtEsignatureGroupLabel1.Text.Trim) & "'" &
                                                      " ,EsignatureGroup2='" & ReplaceStr1(txtEsignatureGroup2.Text.Trim) & "'" &
                                                       " ,EsignatureGroupLabel2 = '" & ReplaceStr1(txtEsignatureGroupLabel2.Text.Trim) & "'" &
                                                        " ,EsignatureGroup3='" & ReplaceStr1(txtEsignatureGroup3.Text.Trim) & "'" &
                                                         " ,EsignatureGroupLabel3 = '" & ReplaceStr1(txtEsignatureGroupLabel3.Text.Trim) & "'," &
                                                          "ValidateESiganture='" & IIf(cmbValidateESiganture.SelectedIndex = 0, "Y", "N") & "'" &
                                                          " ,ModifedDate = '" & TranslateDateTime(Now.ToString) & "'" &
                                                            ",ModifedBy = '" & ReplaceStr1(strLoginName) & "'" &
                                                              ",LoginUserESign='" & IIf(cmbLoginUser.SelectedIndex = 0, "Y", "N") & "'" &
                                                            ",ValidatePrint='" & IIf(cmbValidatePrint.SelectedIndex = 0, "Y", "N") & "'" &
                                                            ",Display_Draft_Watermark='" & IIf(cmbDisplayDraftMode.SelectedIndex = 0, "Y", "N") & "'" &
                                                            ",ValidateGroupLocal='" & IIf(cmbValidateGroupLocal.SelectedIndex = 0, "Y", "N") & "'" &
                                                           ",ESignatureComment1='" & cmbESignatureComment1.SelectedIndex & "'" &
                                                            ",ESignatureComment2='" & cmbESignatureComment2.SelectedIndex & "'" &
                                                            ",ESignatureComment3='" & cmbESignatureComment3.SelectedIndex & "'" &
                                                               ",AutoSaveReport='" & IIf(cmbAutoSaveReport.SelectedIndex = 0, "Y", "N") & "'" &
                                            ",LogIntervalFilter='" & IIf(cmbLogIntervalFilter.SelectedIndex = 0, "Y", "N") & "'"
        modSQLite.UpdateSQLLiteTabelQuery(strQuery, strConfigDBName)

        ' The audit runs after the write and gets the snapshot taken before it.
        UpdateAuditLog(myDatatable)
        ' GetApplicationSetup runs only after both the write and the audit entries.
        GetApplicationSetup()

        MsgBox("RECORD UPDATED SUCESSFULLY", vbOKOnly + vbInformation)

    End Sub

    ''' <summary>
    ''' Compares row 0 of the snapshot with the current controls and writes one UpdateUserAuditTrail
    ''' entry, with a caption, old value and new value, for each setting that differs. For a Yes/No
    ''' setting, the stored Y/N is shown as Yes/No and the new value is the combo's selected item
    ''' text. For example, ValidatePrint stored as "Y" with the combo on "No" logs "Validate Print",
    ''' "Yes", "No".
    ''' </summary>
    Private Sub UpdateAuditLog(ByVal dt As DataTable)

        ' An exception here, such as Rows(0) on an empty table, shows its message and skips the
        ' remaining checks; entries already written stay.
        Try
            If dt.Rows(0)("ValidateESiganture") <> IIf(cmbValidateESiganture.SelectedItem = "Yes", "Y", "N") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Validate E-Signature", IIf(dt.Rows(0)("ValidateESiganture") = "Y", "Yes", "No"), cmbValidateESiganture.SelectedItem, "")
            If dt.Rows(0)("LoginUserESign") <> IIf(cmbLoginUser.SelectedItem = "Yes", "Y", "N") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Only Login User E-Signature", IIf(dt.Rows(0)("LoginUserESign") = "Y", "Yes", "No"), cmbLoginUser.SelectedItem, "")
            If dt.Rows(0)("AutoSaveReport") <> IIf(cmbAutoSaveReport.SelectedItem = "Yes", "Y", "N") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Auto Save Report", IIf(dt.Rows(0)("AutoSaveReport") = "Y", "Yes", "No"), cmbAutoSaveReport.SelectedItem, "")
            If dt.Rows(0)("ValidatePrint") <> IIf(cmbValidatePrint.SelectedItem = "Yes", "Y", "N") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Validate Print", IIf(dt.Rows(0)("ValidatePrint") = "Y", "Yes", "No"), cmbValidatePrint.SelectedItem, "")
            If dt.Rows(0)("LogIntervalFilter") <> IIf(cmbLogIntervalFilter.SelectedItem = "Yes", "Y", "N") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Log Interval Filter", IIf(dt.Rows(0)("LogIntervalFilter") = "Y", "Yes", "No"), cmbLogIntervalFilter.SelectedItem, "")
            If dt.Rows(0)("Display_Draft_Watermark") <> IIf(cmbDisplayDraftMode.SelectedItem = "Yes", "Y", "N") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Display Draft Mode For E-Signature Missing", IIf(dt.Rows(0)("Display_Draft_Watermark") = "Y", "Yes", "No"), cmbDisplayDraftMode.SelectedItem, "")
            If dt.Rows(0)("ValidateGroupLocal") <> IIf(cmbValidateGroupLocal.SelectedItem = "Yes", "Y", "N") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Validate Group Local", IIf(dt.Rows(0)("ValidateGroupLocal") = "Y", "Yes", "No"), cmbValidateGroupLocal.SelectedItem, "")


            ' Level and comment settings are compared and logged as indexes, for example old 1 and
            ' new 2.
            If dt.Rows(0)("ESignatureLevel") <> cmbESignatureLevel.SelectedIndex Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "E-Signature Level", dt.Rows(0)("ESignatureLevel"), cmbESignatureLevel.SelectedIndex, "")
            ' Group texts are compared after trimming, and the new value is logged through
            ' ReplaceStr.
            If txtEsignatureGroup1.Text.Trim <> dt.Rows(0)("EsignatureGroup1") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "E-Signature Level 1 - User Group Name", dt.Rows(0)("EsignatureGroup1"), ReplaceStr(txtEsignatureGroup1.Text.Trim), "")
            If txtEsignatureGroupLabel1.Text.Trim <> dt.Rows(0)("EsignatureGroupLabel1") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "E-Signature Level 1 - Group Display Name", dt.Rows(0)("EsignatureGroupLabel1"), ReplaceStr(txtEsignatureGroupLabel1.Text.Trim), "")
            If txtEsignatureGroup2.Text.Trim <> dt.Rows(0)("EsignatureGroup2") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "E-Signature Level 2 - User Group Name", dt.Rows(0)("EsignatureGroup2"), ReplaceStr(txtEsignatureGroup2.Text.Trim), "")
            If txtEsignatureGroupLabel2.Text.Trim <> dt.Rows(0)("EsignatureGroupLabel2") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "E-Signature Level 2 - Group Display Name", dt.Rows(0)("EsignatureGroupLabel2"), ReplaceStr(txtEsignatureGroupLabel2.Text.Trim), "")
            If txtEsignatureGroup3.Text.Trim <> dt.Rows(0)("EsignatureGroup3") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "E-Signature Level 3 - User Group Name", dt.Rows(0)("EsignatureGroup3"), ReplaceStr(txtEsignatureGroup3.Text.Trim), "")
            If txtEsignatureGroupLabel3.Text.Trim <> dt.Rows(0)("EsignatureGroupLabel3") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "E-Signature Level 3 - Group Display Name", dt.Rows(0)("EsignatureGroupLabel3"), ReplaceStr(txtEsignatureGroupLabel3.Text.Trim), "")

            ' Each comment combo's index is checked against the stored comment value, one entry
            ' per level that changed.
            If cmbESignatureComment1.SelectedIndex <> dt.Rows(0)("ESignatureComment1") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "E-Signature Level 1 - Comment ", dt.Rows(0)("ESignatureComment1"), cmbESignatureComment1.SelectedIndex, "")
            If cmbESignatureComment2.SelectedIndex <> dt.Rows(0)("ESignatureComment2") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "E-Signature Level 2 - Comment ", dt.Rows(0)("ESignatureComment2"), cmbESignatureComment2.SelectedIndex, "")
            If cmbESignatureComment3.SelectedIndex <> dt.Rows(0)("ESignatureComment3") Then UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "E-Signature Level 3 - Comment ", dt.Rows(0)("ESignatureComment3"), cmbESignatureComment3.SelectedIndex, "")

        Catch ex As Exception
            MsgBox(ex.Message, vbOKOnly + vbInformation)
        End Try

    End Sub

    ''' <summary>
    ''' Turns itself off first, so each enabling of Timer1 produces a single load.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Timer1.Enabled = False
        DisplayPleaseWaitControl(frmWait, True)
        Delay(1)

        Try

            ' The table is read again here rather than reused.
            myDatatable = GetSQLiteDataTable("Select * from ApplicationSetup", strConfigDBName)

            ' If nothing comes back, the wait control is hidden and the controls keep their
            ' current values.
            If IsNothing(myDatatable) Then
                DisplayPleaseWaitControl(frmWait, False)
                Exit Sub
            End If
            ' Every pass reads row 0, so the controls end up showing the first row. With zero rows
            ' the body never runs and the controls keep their designer values.
            For i As Integer = 0 To (myDatatable.Rows.Count - 1) 'Transfer to Variable from Table
                ' Everything is re-enabled first so that only the decoded ESignature check below
                ' decides whether the panels stay disabled.
                pnlLevel.Enabled = True
                grpLevel1.Enabled = True
                grpLevel2.Enabled = True
                grpLevel3.Enabled = True
                lblESignatureAlert.Visible = False
                ' The ESignature column is passed through clsCryptography.Decrypt; a result of "N"
                ' locks the level panel and the group boxes and shows the alert label.
                If clsCryptography.Decrypt(myDatatable.Rows(0)("ESignature")) = "N" Then
                    pnlLevel.Enabled = False
                    grpLevel1.Enabled = False
                    grpLevel2.Enabled = False
                    grpLevel3.Enabled = False
                    lblESignatureAlert.Visible = True

                End If

                ' When this changes the index, cmbESignatureLevel_SelectedIndexChanged runs and
                ' re-sets the group boxes for the level, overriding the enables set above.
                cmbESignatureLevel.SelectedIndex = myDatatable.Rows(0)("ESignatureLevel")
                txtEsignatureGroup1.Text = myDatatable.Rows(0)("EsignatureGroup1") & String.Empty
                txtEsignatureGroupLabel1.Text = myDatatable.Rows(0)("EsignatureGroupLabel1") & String.Empty
                txtEsignatureGroup2.Text = myDatatable.Rows(0)("EsignatureGroup2") & String.Empty
                txtEsignatureGroupLabel2.Text = myDatatable.Rows(0)("EsignatureGroupLabel2") & String.Empty
                txtEsignatureGroup3.Text = myDatatable.Rows(0)("EsignatureGroup3") & String.Empty
                txtEsignatureGroupLabel3.Text = myDatatable.Rows(0)("EsignatureGroupLabel3") & String.Empty

                ' "Y" selects index 0 and any other value selects index 1, the same mapping
                ' cmdUpdate uses when saving.
                If myDatatable.Rows(0)("ValidateESiganture") = "Y" Then cmbValidateESiganture.SelectedIndex = 0 Else cmbValidateESiganture.SelectedIndex = 1
                If myDatatable.Rows(0)("AutoSaveReport") = "Y" Then cmbAutoSaveReport.SelectedIndex = 0 Else cmbAutoSaveReport.SelectedIndex = 1
                If myDatatable.Rows(0)("LoginUserESign") = "Y" Then cmbLoginUser.SelectedIndex = 0 Else cmbLoginUser.SelectedIndex = 1
                If myDatatable.Rows(0)("LogIntervalFilter") = "Y" Then cmbLogIntervalFilter.SelectedIndex = 0 Else cmbLogIntervalFilter.SelectedIndex = 1
                If myDatatable.Rows(0)("ValidatePrint") = "Y" Then cmbValidatePrint.SelectedIndex = 0 Else cmbValidatePrint.SelectedIndex = 1
                If myDatatable.Rows(0)("Display_Draft_Watermark") = "Y" Then cmbDisplayDraftMode.SelectedIndex = 0 Else cmbDisplayDraftMode.SelectedIndex = 1
                If myDatatable.Rows(0)("ValidateGroupLocal") = "Y" Then cmbValidateGroupLocal.SelectedIndex = 0 Else cmbValidateGroupLocal.SelectedIndex = 1

                ' Comment settings are restored directly as combo indexes.
                cmbESignatureComment1.SelectedIndex = myDatatable.Rows(0)("ESignatureComment1")
                cmbESignatureComment2.SelectedIndex = myDatatable.Rows(0)("ESignatureComment2")
                cmbESignatureComment3.SelectedIndex = myDatatable.Rows(0)("ESignatureComment3")
            Next

            ' The wait control is hidden on both the success path and the error path.
            DisplayPleaseWaitControl(frmWait, False)
        Catch ex As Exception
            DisplayPleaseWaitControl(frmWait, False)
            MsgBox(ex.Message, vbOKOnly + vbInformation)
        End Try

    End Sub

    ''' <summary>
    ''' Reads ESignature from ApplicationSetup_DT rather than from myDatatable. When it decodes to
    ''' "N", all group boxes, pnlLevel and pnlSave are disabled whatever the level.
    ''' </summary>
    Private Sub cmbESignatureLevel_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbESignatureLevel.SelectedIndexChanged
        If clsCryptography.Decrypt(ApplicationSetup_DT.Rows(0)("ESignature")) = "N" Then
            grpLevel1.Enabled = False
            grpLevel2.Enabled = False
            grpLevel3.Enabled = False
            pnlLevel.Enabled = False
            pnlSave.Enabled = False
        Else
            ' Otherwise, the boxes up to the level stay enabled: index 0 leaves none, 1 leaves
            ' group 1, 2 leaves groups 1 and 2, and 3 or higher leaves all three. pnlLevel and
            ' pnlSave are not re-enabled on this branch.
            grpLevel1.Enabled = True
            grpLevel2.Enabled = True
            grpLevel3.Enabled = True

            If cmbESignatureLevel.SelectedIndex = 0 Then
                grpLevel1.Enabled = False
                grpLevel2.Enabled = False
                grpLevel3.Enabled = False
            End If

            If cmbESignatureLevel.SelectedIndex = 1 Then
                grpLevel2.Enabled = False
                grpLevel3.Enabled = False
            End If

            If cmbESignatureLevel.SelectedIndex = 2 Then
                grpLevel3.Enabled = False
            End If
        End If
    End Sub

End Class
