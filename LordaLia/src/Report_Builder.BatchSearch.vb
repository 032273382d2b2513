' Handles the batch and lot search buttons on the report builder form. It first checks that each
' visible selection combo has a choice, then picks the tag rows for batch or lot numbers and hands
' control to the populate routine matching the first row's SourceType. The clicked button's name
' decides the path: "BATCH" also clears the error log, and "LOT" adds one more required selection.
' The please-wait display is hidden again whether the search succeeds or throws.
Imports ZalnoLix
Imports AldeBex_Function
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports Microsoft.Win32.TaskScheduler
Imports System.Security.Permissions
Imports System.Data.OleDb
Imports System.Object
Imports ExcelDataReader


Partial Public Class Report_Builder
    Inherits System.Windows.Forms.Form

    Private Sub cmdSearchBatch_Click(sender As Object, e As EventArgs) Handles cmdSearchBatch.Click, cmdSearchLotNo.Click
        ' Reset on every click, before any check can exit, so a refused search still leaves it
        ' empty.
        strBatchSource = String.Empty
        If pnlU.Visible Then
            ' An index below zero means nothing is chosen; each check stops at the first gap and
            ' focuses that combo.
            If cmbU.SelectedIndex < 0 Then
                MsgBox("PLEASE SELECT " & lblU.Text.ToUpper, MsgBoxStyle.Information)
                cmbU.Focus()
                Exit Sub
            End If
        End If
        If pnlSU.Visible Then
            If cmbSU.SelectedIndex < 0 Then
                MsgBox("PLEASE SELECT " & lblSU.Text.ToUpper, MsgBoxStyle.Information)
                cmbSU.Focus()
                Exit Sub
            End If
        End If
        If pnlPR.Visible Then
            If cmbPR.SelectedIndex < 0 Then
                MsgBox("PLEASE SELECT " & lblPR.Text.ToUpper, MsgBoxStyle.Information)
                cmbPR.Focus()
                Exit Sub
            End If
        End If

        ' A hidden cmbRN blocks the search outright rather than being skipped like the panels
        ' above.
        If cmbRN.Visible = False Then
            MsgBox(lblRN.Text.ToUpper & " SELECTION MISSING", MsgBoxStyle.Information)
            Exit Sub
        Else
            ' Here, and for cmbBHN, index 0 is also rejected, so the first list entry never counts
            ' as a selection.
            If cmbRN.SelectedIndex <= 0 Then
                MsgBox("PLEASE SELECT " & lblRN.Text.ToUpper, MsgBoxStyle.Information)
                cmbRN.Focus()
                Exit Sub
            End If

        End If

        ' Only lot searches require a cmbBHN choice, and only while its panel is visible.
        If sender.name.ToString.ToUpper.Contains("LOT") Then
            If pnlBHN.Visible Then
                If cmbBHN.SelectedIndex <= 0 Then
                    MsgBox("PLEASE SELECT " & lblBHN.Text.ToUpper, MsgBoxStyle.Information)
                    cmbBHN.Focus()
                    Exit Sub
                End If
            End If

        End If

        DisplayPleaseWaitControl(frmWait, True)
        modGeneralFunctions.Delay(1)
        If sender.name.ToString.ToUpper.Contains("BATCH") Then
            ClearErrorLogFile()
        End If
        Try
            If sender.name.ToString.ToUpper.Contains("BATCH") Then
                ' When no tag row has a matching ControlType, CopyToDataTable throws; the Catch
                ' below reports that as the source not being defined.
                MySourceTypeDataTable = Reports_Tag_DataTable.Select("ControlType=" & Control_Type.BatchNo & " OR ControlType=" & Control_Type.BatchId).CopyToDataTable
            ElseIf sender.name.ToString.ToUpper.Contains("LOT") Then
                MySourceTypeDataTable = Reports_Tag_DataTable.Select("ControlType=" & Control_Type.LotNo & " OR ControlType=" & Control_Type.LotId).CopyToDataTable
            End If

            ' Only the first matching row's SourceType is consulted; a type not listed here does
            ' nothing and simply closes the wait display.
            If MySourceTypeDataTable.Rows(0).Item("SourceType") = "OPC HDA" Then
                '--- Velledex Historian
                Batch_No_Populate_Velledex_Historian()
            ElseIf MySourceTypeDataTable.Rows(0).Item("SourceType") = "SQL" Or MySourceTypeDataTable.Rows(0).Item("SourceType") = "SQL_CSV" Then
                ' Only the SQL and SQL_CSV sources branch on batch versus lot; the other sources
                ' call a single routine for both buttons.
                If sender.name.ToString.ToUpper.Contains("BATCH") Then
                    Batch_No_Populate_SQLDB(MySourceTypeDataTable.Rows(0))
                ElseIf sender.name.ToString.ToUpper.Contains("LOT") Then
                    Lot_No_Populate_SQLDB(MySourceTypeDataTable.Rows(0))
                End If
            ElseIf MySourceTypeDataTable.Rows(0).Item("SourceType") = "PROFICY HISTORIAN" Then
                Batch_No_Populate_Proficy_Historian()
            ElseIf MySourceTypeDataTable.Rows(0).Item("SourceType") = "MS ACCESS" Then
                Batch_No_Populate_MS_ACCESS()
            End If
            DisplayPleaseWaitControl(frmWait, False)
        Catch ex As Exception
            ' Any exception from the populate routines also arrives here and is reported under the
            ' same source-not-defined message.
            DisplayPleaseWaitControl(frmWait, False)
            If sender.name.ToString.ToUpper.Contains("BATCH") Then
                MsgBox("BATCH NO SOURCE NOT DEFINED" & vbCrLf & ex.Message, MsgBoxStyle.Information)
            ElseIf sender.name.ToString.ToUpper.Contains("LOT") Then
                MsgBox("LOT NO SOURCE NOT DEFINED!" & vbCrLf & ex.Message, MsgBoxStyle.Information)
            End If
        End Try

    End Sub



End Class
