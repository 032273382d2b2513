' Fills the report builder's filter controls from the first row of Reports_ESignature_Log, so a
' report can be shown again with the criteria that were stored for it. Each group of controls is
' handled on its own: the date range, batch and lot numbers, the checked lists of batch events and
' tags, the seven add-on fields, and the log interval. For each group, the code fills whichever of
' the combo box or the text box is visible. Errors in several groups are caught and ignored, so a
' missing column or control leaves that group unchanged. Once filled, EnableESignatureControls is
' called with False.
Imports System.DirectoryServices
Imports System.DirectoryServices.AccountManagement
Imports ExcelDataReader
Imports Microsoft.Win32
Imports Microsoft.Win32.TaskScheduler
Imports Proficy.Historian.ClientAccess.API
Imports ZalnoLix.clsDataObj
Imports ZalnoLix.modDeclaration
Imports ZalnoLix.modGenericFunctions
Imports ZalnoLix.modEnumerations
Imports AldeBex_Functions.modStringFunctions
Imports AldeBex_Functions.modDateFunctions
Imports AldeBex_Functions.modArrayListDataTableFunctions
Imports AldeBex_Functions.modBuiltInReportFunctions
Imports AldeBex_Functions.modFileFolderFunctions
Imports BradaRo.modBTRFunctions
Imports System.Security.Cryptography


Partial Public Class Report_Builder
    Inherits System.Windows.Forms.Form

    Public Sub GetESignatureDetails()
        Dim iCnt As Integer
        If Reports_ESignature_Log Is Nothing Then Exit Sub
        dtpFD.Value = CDate(Reports_ESignature_Log.Rows(0).Item("FromDateTime"))
        dtpTD.Value = CDate(Reports_ESignature_Log.Rows(0).Item("ToDateTime"))
        ' Appending "" turns a DBNull cell into an empty string, so a null BatchNo skips this
        ' whole block, including the start and end times below.
        If Reports_ESignature_Log.Rows(0).Item("BatchNo") & "" <> String.Empty Then
            If cmbBHN.Visible Then

                If cmbBHN.Items.Count > 0 Then cmbBHN.Items.Clear()
                ' Index 0 holds a placeholder item, so index 1 is the first log row's batch.
                ' Setting it inside Try means a failed selection is ignored.
                cmbBHN.Items.Add(New With {.Text = "SELECT " & lblBHN.Text.ToUpper, .Value = 0, .Tag = String.Empty})
                For iCnt = 0 To Reports_ESignature_Log.Rows.Count - 1
                    cmbBHN.Items.Add(New With {.Text = Reports_ESignature_Log.Rows(iCnt).Item("BatchNo"), .Value = Reports_ESignature_Log.Rows(iCnt).Item("BatchNo")})
                Next
                cmbBHN.DisplayMember = "Text"
                cmbBHN.ValueMember = "Value"
                Try
                    cmbBHN.SelectedIndex = 1
                Catch
                End Try
            Else
                txtBHN.Text = Reports_ESignature_Log.Rows(0).Item("BatchNo")
            End If
            ' The start and end time pickers get the same stored datetimes as dtpFD and dtpTD, but
            ' only when a batch number is present.
            dtpST.Text = Reports_ESignature_Log(0)("FromDateTime").ToString
            dtpET.Text = Reports_ESignature_Log(0)("ToDateTime").ToString
        End If
        Try
            If Reports_ESignature_Log.Rows(0).Item("LotNo") & "" <> String.Empty Then
                If cmbLN.Visible Then
                    If cmbLN.Items.Count > 0 Then cmbLN.Items.Clear()
                    cmbLN.Items.Add(New With {.Text = "SELECT " & lblLN.Text.ToUpper, .Value = 0})
                    For iCnt = 0 To Reports_ESignature_Log.Rows.Count - 1
                        cmbLN.Items.Add(New With {.Text = Reports_ESignature_Log.Rows(iCnt).Item("LotNo"), .Value = Reports_ESignature_Log.Rows(iCnt).Item("LotNo")})
                    Next
                    cmbLN.DisplayMember = "Text"
                    cmbLN.ValueMember = "Value"
                    cmbLN.SelectedIndex = 1
                Else
                    txtLN.Text = Reports_ESignature_Log.Rows(0).Item("LotNo")
                End If
            End If
        Catch ex As Exception
        End Try
        If cmbTBLT.Visible Then
            If cmbTBLT.Items.Count > 0 Then
                ' Every item is unchecked first, so only the stored events stay checked
                ' afterwards.
                txtTBLT.Text = ""
                Dim x As Integer = cmbTBLT.Items.Count - 1
                For i = 0 To x
                    cmbTBLT.SetItemChecked(i, False)
                Next
                If Reports_ESignature_Log(0)("BatchEvents") & "" <> String.Empty Then
                    ' BatchEvents holds comma-separated item values. The outer loop follows the
                    ' stored order, so the text box lists matches in that order. For example,
                    ' "E2,E1" with items E1 and E2 gives "E2,E1". A value stored twice is added
                    ' twice.
                    Dim ssSplit() As String = Reports_ESignature_Log(0)("BatchEvents").ToString.Split(",")
                    For i = 0 To ssSplit.Length - 1
                        For j = 0 To cmbTBLT.Items.Count - 1
                            If CStr(cmbTBLT.Items(j).value.ToString) = CStr(Reports_ESignature_Log(0)("BatchEvents").ToString.Split(",")(i)) Then
                                cmbTBLT.SetItemChecked(j, True)
                                If txtTBLT.Text <> String.Empty Then txtTBLT.Text = txtTBLT.Text & ","
                                txtTBLT.Text = txtTBLT.Text & cmbTBLT.Items(j).value.ToString
                            End If
                        Next
                    Next
                End If
            End If
        End If
        If cmbTAGS.Visible Then
            If cmbTAGS.Items.Count > 0 Then
                txtTAGS.Text = ""
                Dim x As Integer = cmbTAGS.Items.Count - 1
                For i = 0 To x
                    cmbTAGS.SetItemChecked(i, False)
                Next
                If Reports_ESignature_Log(0)("TagConfigIds") & "" <> String.Empty Then
                    Dim ssSplit() As String = Reports_ESignature_Log(0)("TagConfigIds").ToString.Split(",")
                    For i = 0 To ssSplit.Length - 1
                        For j = 0 To cmbTAGS.Items.Count - 1
                            ' Unlike the event list, these values are compared without CStr, so
                            ' the late-bound equality decides the match.
                            If cmbTAGS.Items(j).value = Reports_ESignature_Log(0)("TagConfigIds").ToString.Split(",")(i) Then
                                cmbTAGS.SetItemChecked(j, True)
                                If txtTAGS.Text <> String.Empty Then txtTAGS.Text = txtTAGS.Text & ","
                                txtTAGS.Text = txtTAGS.Text & cmbTAGS.Items(j).value
                            End If
                        Next
                    Next
                End If
            End If
        End If

        ' Add-on field i uses panel pnlAFi, text box txtAFi and combo cmbAFi, and reads its value
        ' from column Addon i. Any error skips only that field.
        For i = 1 To 7
            Try
                pnlTableControlPanel = tblControls.Controls.Find(String.Concat("pnlAF", CStr(i)), True)(0)
                If pnlTableControlPanel IsNot Nothing Then
                    If pnlTableControlPanel.Visible Then
                        txtTextBox = pnlTableControlPanel.Controls.Find(String.Concat("txtAF", i.ToString), True)(0)
                        If txtTextBox.Visible Then
                            txtTextBox.Text = Reports_ESignature_Log(0)(String.Concat("Addon", CStr(i))).ToString
                        Else
                            objComBoBox = pnlTableControlPanel.Controls.Find(String.Concat("cmbAF", i.ToString), True)(0)
                            ' FindStringExact gives -1 when nothing matches, which clears the
                            ' combo's selection.
                            objComBoBox.SelectedIndex = objComBoBox.FindStringExact(Reports_ESignature_Log(0)(String.Concat("Addon", CStr(i))).ToString)
                        End If
                    End If
                End If
            Catch ex As Exception
            End Try
        Next
        Try
            If cmbLI.Visible Then
                If Reports_ESignature_Log(0)("LogInterval") & "" <> String.Empty Then
                    ' LogInterval is read as "amount (unit)". For "5 (Min)", FindString is given
                    ' "5", which matches by prefix, and "MIN" in the unit picks minutes. Any other
                    ' unit picks seconds. Without a "(", Split(1) throws, so the selection already
                    ' made stays but the unit option is left unchanged.
                    cmbLI.SelectedIndex = cmbLI.FindString(Reports_ESignature_Log(0)("LogInterval").ToString.Split("(")(0).ToString.Trim)
                    If Reports_ESignature_Log(0)("LogInterval").ToString.Split("(")(1).ToString.ToUpper.Contains("MIN") Then
                        optMins.Checked = True
                    Else : optSec.Checked = True
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
        EnableESignatureControls(False)
        ' When AllowResize is exactly "N", the form is kept above other windows.
        If ApplicationSetup_DT.Rows(0)("AllowResize") & "" = "N" Then Me.TopMost = True
    End Sub


End Class
