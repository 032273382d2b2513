' Validates the chosen source and path, then either exports a blank template or checks an import
' file's name, and finally hands the work to a background worker by way of a timer tick. For
' export (action index 0), a sample workbook picked by action type is copied from the Sample
' folder under the startup path into the selected folder, under a name built from source text,
' action type and source value. For import (index 1), the selected file's name must end in
' _<actiontype>_<source>.<ext>, the same pattern export writes. Both branches set strSheetName,
' and the tick copies the control values into shared fields that the worker reads.
Imports System.ComponentModel
Imports AldeBex_Class
Partial Public Class Tag_Import
    Inherits System.Windows.Forms.Form

    Private Sub btnProcessFile_Click(sender As Object, e As EventArgs) Handles cmdProcessFile.Click
        Try
            ' Index 0 is rejected as well as -1 (nothing selected), so the first entry never
            ' counts as a valid source.
            If cmbSource.SelectedIndex <= 0 Then
                MsgBox("PLEASE SELECT SOURCE TYPE", MsgBoxStyle.Information)
                cmbSource.Focus()
                Exit Sub
            End If
            If txtExcelFilePath.Text = String.Empty Then
                MsgBox("PLEASE SELECT PATH", MsgBoxStyle.Information)
                cmdSelectPath.Focus()
                Exit Sub
            End If

            If cmbAction.SelectedIndex = 0 Then
                ' For example, cleaned source text "Boiler", action type "TM" and source value "3"
                ' give "Boiler_TM_3.xlsx"; the import branch parses this pattern back.
                strDestiantioFileName = modGeneralFunctions.RemoveIllegalFileNameChars(cmbSource.Text, "") &
                                        "_" & cmbActionType.SelectedValue &
                                        "_" & cmbSource.SelectedValue &
                                        ".xlsx"
                ' TM and SSL share one template, as do TCD and TCT; any other value keeps the file
                ' and sheet names left by an earlier run.
                If cmbActionType.SelectedValue = "TM" Or cmbActionType.SelectedValue = "SSL" Then
                    strSourceFileName = "Tag_Mapping.xlsx"
                    strSheetName = "Tag_Mapping"
                ElseIf cmbActionType.SelectedValue = "TCD" Or cmbActionType.SelectedValue = "TCT" Then
                    strSourceFileName = "Tag_List.xlsx"
                    strSheetName = "SourceId"
                ElseIf cmbActionType.SelectedValue = "GS" Then
                    strSourceFileName = "Graph_Settings.xlsx"
                    strSheetName = "Graph_Settings"
                ElseIf cmbActionType.SelectedValue = "GTM" Then
                    strSourceFileName = "Graph_Tag_Mapping.xlsx"
                    strSheetName = "Graph_Tag_Mapping"
                End If
                strSourceFilePath = Application.StartupPath & "\Sample\"
                If IO.File.Exists(strSourceFilePath & strSourceFileName) = False Then
                    MsgBox("TEMPLATE FILE DOES NOT EXISTS", MsgBoxStyle.Information)
                    Exit Sub
                End If
                strDestinationFilePath = txtExcelFilePath.Text
                Try
                    ' File.Copy without the overwrite flag throws if the target exists, so a
                    ' same-named file is deleted first.
                    If IO.File.Exists(strDestinationFilePath & "\" & strDestiantioFileName) = True Then

                        IO.File.Delete(strDestinationFilePath & "\" & strDestiantioFileName)
                    End If
                    IO.File.Copy(strSourceFilePath & strSourceFileName, strDestinationFilePath & "\" & strDestiantioFileName)
                    ' The audit entry is written only after the copy has succeeded.
                    Call modProjectFuntion.UpdateUserAuditTrail(intUserId, strLoginName, strUserName, cmbAction.Text, "", ReplaceStr1(cmbSource.Text.Trim) & " Export Data Successfully", String.Empty)
                Catch ex As Exception
                    MsgBox("UNABLE TO COPY TEMPLATE IN SELECTED FOLDER" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                    Exit Sub
                End Try
            End If

            If cmbAction.SelectedIndex = 1 Then
                strSourceFileName = txtExcelFilePath.Text
                ' Only the last two pieces are checked, so underscores earlier in the path are
                ' allowed; "C:\x\Boiler_TM_3.xlsx" splits into "C:\x\Boiler", "TM" and "3.xlsx".
                strTempStringArray = strSourceFileName.Split(New Char() {"_"c})
                If strTempStringArray Is Nothing OrElse strTempStringArray.Length < 2 Then
                    MsgBox("FILE NAME IS INVLAID", MsgBoxStyle.Information)
                    Exit Sub
                End If
                ' Pieces containing "TC" use a substring test rather than equality against the
                ' selected action type.
                If strTempStringArray(strTempStringArray.Length - 2).Contains("TC") Then
                    If strTempStringArray(strTempStringArray.Length - 2).Contains(cmbActionType.SelectedValue) = False Then
                        MsgBox("FILE NAME AND ACTION TYPE MISMATCH", MsgBoxStyle.Information)
                        Exit Sub
                    End If
                Else
                    If strTempStringArray(strTempStringArray.Length - 2) <> cmbActionType.SelectedValue Then
                        MsgBox("FILE NAME AND ACTION TYPE MISMATCH", MsgBoxStyle.Information)
                        Exit Sub
                    End If
                End If
                ' The text before the first dot is the source value, so "3.xlsx" yields "3".
                If strTempStringArray(strTempStringArray.Length - 1).ToString.Split(".")(0) <> cmbSource.SelectedValue Then
                    MsgBox("FILE NAME AND SOURCE MISMATCH", MsgBoxStyle.Information)
                    Exit Sub
                End If
                If cmbActionType.SelectedValue = "TM" Or cmbActionType.SelectedValue = "SSL" Then
                    strSheetName = "Tag_Mapping"
                ElseIf cmbActionType.SelectedValue = "TCD" Or cmbActionType.SelectedValue = "TCT" Then
                    strSheetName = "SourceId"
                ElseIf cmbActionType.SelectedValue = "GS" Then
                    strSheetName = "Graph_Settings"
                ElseIf cmbActionType.SelectedValue = "GTM" Then
                    strSheetName = "Graph_Tag_Mapping"
                End If
            End If
            ' The button is disabled to block a second run, and the wait control is added hidden;
            ' Timer1's tick shows it after this handler returns.
            Me.BackColor = Color.FromArgb(intToolBarR, intToolBarG, intToolBarB)
            Timer1.Enabled = True
            cmdProcessFile.Enabled = False
            frmWait = New ucWait
            Me.Controls.Add(frmWait)
            ' Centres the wait control: Width - Width/2 - controlWidth/2, for example 800 - 400 -
            ' 100 = 300 for a 200-wide control.
            frmWait.Location = New System.Drawing.Point(Me.Width - (Me.Width / 2) - (frmWait.Width / 2), Me.Height - (Me.Height / 2) - (frmWait.Height / 2))
            frmWait.Visible = False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Try
            ' Stopping the timer first makes the tick run only once per click.
            Timer1.Enabled = False
            frmWait.Visible = True
            frmWait.BringToFront()
            Delay(1)
            ' Control values are copied into fields here, on the UI thread, so the worker does not
            ' have to read controls from its own thread; strAction holds the index as text, "0" or
            ' "1".
            strActionType = cmbActionType.SelectedValue
            strAction = cmbAction.SelectedIndex.ToString
            strExcelFilePath = txtExcelFilePath.Text
            BackgroundWorker1.RunWorkerAsync()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
            ' On failure, the button is re-enabled and the wait control hidden, since no worker
            ' run will restore them.
            cmdProcessFile.Enabled = True
            frmWait.Visible = False
        End Try
    End Sub
End Class
