' FILLS THE BATCH NUMBER DROP-DOWN FROM A MICROSOFT ACCESS SOURCE. IT PICKS THE BATCH-TYPE TAG
' ROWS FROM THE SHARED REPORT TAG TABLE AND USES THE FIRST ROW'S SOURCE TO BUILD A CONNECTION
' STRING. IT THEN RUNS THAT ROW'S CUSTOM QUERY, OR A SELECT OVER ITS DATA TABLE, AND LOADS THE
' RESULT INTO CMBBHN AFTER A PLACEHOLDER ENTRY. FORM FIELDS CARRY STATE BETWEEN THE STEPS, AND
' OUTEX IS CLEARED AFTER EACH LOGGED FAILURE SO THE NEXT CHECK STARTS CLEAN.
Imports System.Data.OleDb
Imports ZalnoLix
Imports ZalnoLix.modStrings
Imports ZalnoLix.modAccess
Imports ZalnoLix.modExcel
Imports ZalnoLix.modDeclaration
Imports ZalnoLix.modReportFunctions
Imports ZalnoLix.clsCryptography
Imports AldeBex_Functions.modGeneralFunctions

Partial Public Class Report_Builder
    Inherits System.Windows.Forms.Form

#Region "BATCH"
#Region "MICROSOFT ACCESS"
    Private Sub Batch_No_Populate_MS_ACCESS()
        Try
            Try
                'GET ALL THE BATCH CONTROLS FOR THE SELECTED SOURCE
                MyDataTable = Reports_Tag_DataTable.Select("ControlType=" & Control_Type.BatchNo & " OR ControlType=" & Control_Type.BatchId).CopyToDataTable()
            Catch ex As Exception
                ' COPYTODATATABLE THROWS WHEN NO TAG ROW MATCHES, SO A SOURCE WITH NO BATCH TAGS
                ' ENDS UP HERE AS NOTHING.
                MyDataTable = Nothing
            End Try

            If MyDataTable Is Nothing Then
                'FOR SOME REASON FAILED TO GET BATCH TAG FROM THE SELECTED SOURCE
                DisplayPleaseWaitControl(frmWait, False)
                MsgBox("UNABLE TO GET BATCH TAG DETAILS", vbInformation)
                Exit Sub
            End If
            ' ONLY THE FIRST MATCHING TAG ROW IS USED, AND ANY FURTHER ROWS ARE IGNORED.
            strSQlConnectionString = GetAccessConnectionString(MyDataTable.Rows(0).Item("SourceId"), OutEx)
            ' THE LOG ENTRY IS WRITTEN EITHER WAY. AN EMPTY MESSAGE MARKS A SUCCESSFUL CONNECTION
            ' LOOKUP.
            If OutEx IsNot Nothing Then
                WriteErrorLogFileXml("Batch", MyDataTable.Rows(0).Item("SourceAlias").ToString, "BatchNo",
                                        clsCryptography.Encrypt(strSQlConnectionString), String.Empty, MyDataTable.Rows(0).Item("SourceId"),
                                        OutEx.Message)
                OutEx = Nothing
            Else
                WriteErrorLogFileXml("Batch", MyDataTable.Rows(0).Item("SourceAlias").ToString, "BatchNo",
                                        clsCryptography.Encrypt(strSQlConnectionString), String.Empty, MyDataTable.Rows(0).Item("SourceId"),
                                        String.Empty)
            End If

            strQuery = String.Empty

            ' APPENDING "" TURNS A NULL CUSTOMQUERY INTO AN EMPTY STRING, SO THE CHECK FALLS
            ' THROUGH TO THE PLAIN TABLE SELECT.
            If MyDataTable.Rows(0).Item("CustomQuery") & "" <> String.Empty Then
                If MyDataTable.Rows(0).Item("CustomQuery").ToString.Contains(";") Then
                    ' ONLY THE TEXT BEFORE THE FIRST SEMICOLON IS USED, SO "A;B" PASSES JUST "A".
                    strQuery = ReportCustomQuery(MyDataTable.Rows(0).Item("CustomQuery").ToString.Split(";")(0))
                Else
                    strQuery = ReportCustomQuery(MyDataTable.Rows(0).Item("CustomQuery"))
                End If
                WriteErrorLogFile(clsCryptography.Encrypt(strSQlConnectionString))
            Else
                strQuery = "Select * from " & MyDataTable.Rows(0).Item("DataTable") & ""
            End If

            ' GETACCESSDATATABLE REPORTS ITS FAILURE THROUGH OUTEX. THE LOG BELOW THEN INCLUDES
            ' THE ENCRYPTED QUERY.
            MyBatchDataTable = GetAccessDataTable(strQuery, strSQlConnectionString, False, OutEx)
            If OutEx IsNot Nothing Then
                WriteErrorLogFileXml("Batch", MyDataTable.Rows(0).Item("SourceAlias").ToString, "BatchNo",
                                        clsCryptography.Encrypt(strSQlConnectionString), clsCryptography.Encrypt(strQuery), String.Empty,
                                        OutEx.Message)
                OutEx = Nothing
            Else
                WriteErrorLogFileXml("Batch", MyDataTable.Rows(0).Item("SourceAlias").ToString, "BatchNo",
                                        clsCryptography.Encrypt(strSQlConnectionString), clsCryptography.Encrypt(strQuery), String.Empty,
                                        String.Empty)
            End If

            ' ONLY A NOTHING RESULT STOPS HERE. AN EMPTY TABLE CARRIES ON AND LEAVES JUST THE
            ' PLACEHOLDER IN THE LIST.
            If MyBatchDataTable Is Nothing Then
                'FOR SOME REASON FAILED TO GET BATCHES FROM THE SELECTED SOURCE
                DisplayPleaseWaitControl(frmWait, False)
                MsgBox("NO BATCHES FOUND FOR THE SELECTED FILTER", vbInformation)
                cmdSearchBatch.Focus()
                Exit Sub
            End If
            If cmbBHN.Items.Count > 0 Then
                cmbBHN.Items.Clear()
            End If

            ' INDEX 0 IS THE PLACEHOLDER, WITH VALUE 0 AND AN EMPTY TAG.
            cmbBHN.Items.Add(New With {.Text = "SELECT " & lblBHN.Text.ToUpper, .Value = 0, .Tag = String.Empty})
            For i As Integer = 0 To MyBatchDataTable.Rows.Count - 1
                ' EACH ENTRY SHOWS THE BATCH NUMBER, USES THE BATCH ID AS ITS VALUE AND KEEPS THE
                ' BATCH START TIME IN TAG.
                cmbBHN.Items.Add(New With {.Text = MyBatchDataTable.Rows(i).Item("BatchNo"), .Value = MyBatchDataTable.Rows(i).Item("BatchId"), .Tag = MyBatchDataTable.Rows(i).Item("BatchStartTime")})
            Next
            cmbBHN.DisplayMember = "Text"
            cmbBHN.ValueMember = "Value"
            ' A COUNT OF 2 MEANS THERE IS EXACTLY ONE BATCH, SO IT IS PRESELECTED. OTHERWISE THE
            ' PLACEHOLDER IS SELECTED.
            If cmbBHN.Items.Count = 2 Then
                cmbBHN.SelectedIndex = 1
            Else
                cmbBHN.SelectedIndex = 0
            End If
            SetDropDownWidth(cmbBHN)
        Catch ex As Exception
            ' THE WAIT FORM IS HIDDEN BEFORE THE MESSAGE IS SHOWN, SO IT DOES NOT STAY OPEN BEHIND
            ' THE ERROR.
            DisplayPleaseWaitControl(frmWait, False)
            MsgBox("ERROR GETING BATCH NO" & vbCrLf & ex.Message)
        End Try
    End Sub

#End Region
#End Region

End Class
