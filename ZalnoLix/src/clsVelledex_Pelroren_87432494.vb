Imports AldeBex_Functions

Public Class clsVelledex_Pelroren_87432494
    Dim dr As DataRow
    Dim strMergeTableIds() As String
    Dim strQuery As String
    Dim LoopIndex, LoopIndex1 As Integer
    Dim dtFromTable As DataTable
    Dim dtToTable As DataTable

    ''' <summary>
    ''' strTableIds carries five values: [0] the table holding batch rows, [1] the TagConfigId that
    ''' names the batch column, [2] the batch value, [3] the log table and [4] the step in minutes.
    ''' The function reads the batch's StartTime and EndTime and steps through that span. At each
    ''' step it keeps the first log row at or after that time, in table order. It returns rows in
    ''' the log table's schema, or Nothing on any early exit or error.
    ''' </summary>
    Public Function Velledex_Pelroren_Batch(ByVal strTableIds As String, ByVal DS As DataSet) As DataTable
        Try
            If DS Is Nothing Then
                ' Jumping to End_Lbl leaves the return value unassigned, so the caller gets
                ' Nothing.
                GoTo End_Lbl
            ElseIf DS.Tables(0).Rows.Count <= 0 Then
                GoTo End_Lbl
            End If

            strMergeTableIds = strTableIds.Split(",")
            If strMergeTableIds.Length <= 0 Then
                GoTo End_Lbl
            ElseIf strMergeTableIds.Length < 5 Then
                WriteErrorLogFileXml("Velledex_Pelroren_Batch", String.Empty, "TOTAL NO. OF CUSTOM PARAMTERS SHOULD BE 5 , AND YOU HAVE SENT " & strMergeTableIds.Length.ToString & " PARAMETERS", String.Empty, String.Empty, TranslateDateTime(Now), String.Empty)
                GoTo End_Lbl
            End If

            Dim BatchId As String = ""
            Dim StartTime As String = ""

            If dtFromTable IsNot Nothing Then dtFromTable = Nothing
            If dtToTable IsNot Nothing Then dtToTable = Nothing

            dtFromTable = DS.Tables(strMergeTableIds(0))
            dtToTable = DS.Tables(strMergeTableIds(3))

            If dtToTable.Rows.Count = 0 Then
                WriteErrorLogFileXml("Velledex_Pelroren_Batch", String.Empty, "Velledex_Pelroren_Batch:- NO DATA FOUND", String.Empty, String.Empty, TranslateDateTime(Now), String.Empty)
                GoTo End_Lbl
            End If

            ' Clone copies only the log table's schema, and the result is built in the function's
            ' own return variable.
            Velledex_Pelroren_Batch = dtToTable.Clone
            Dim FromDate As DateTime
            Dim ToDate As DateTime

            Try
                dr = Reports_Tag_DataTable.Select("TagConfigId=" & strMergeTableIds(1)).FirstOrDefault
                Dim BatchDataColumnId = dr("TagId").ToString

                ' BatchId receives the matching row's StartTime and StartTime receives its
                ' EndTime; these become FromDate and ToDate. No matching row makes CopyToDataTable
                ' throw.
                BatchId = dtFromTable.Select(BatchDataColumnId & "='" & strMergeTableIds(2).ToString & "'").CopyToDataTable.Rows(0)("StartTime").ToString
                StartTime = dtFromTable.Select(BatchDataColumnId & "='" & strMergeTableIds(2).ToString & "'").CopyToDataTable.Rows(0)("EndTime").ToString

                FromDate = CDate(BatchId)
                ToDate = CDate(StartTime)

                ' An interval of "0" or "-5" throws here, which is logged below and returns
                ' Nothing.
                If CDbl(strMergeTableIds(4)) <= 0 Then
                    Throw New ArgumentException("INTERVAL PARAMETER SHOULD BE GREATER THAN 0")
                End If

                ' The end is inclusive. For example, 10:00 to 10:30 with a 15-minute interval
                ' samples 10:00, 10:15 and 10:30. The same row is imported twice when no newer row
                ' lies between steps.
                While FromDate <= ToDate
                    Try
                        dr = dtToTable.Select("LogDateTime >= '" & FromDate.ToString & "'").FirstOrDefault
                        If dr IsNot Nothing Then
                            Velledex_Pelroren_Batch.ImportRow(dr)
                        End If
                        FromDate = FromDate.AddMinutes(CDbl(strMergeTableIds(4)))
                    Catch ex2 As Exception
                        WriteErrorLogFileXml("Velledex_Pelroren_Batch", "Inside while loop", ex2.Message, String.Empty, String.Empty, TranslateDateTime(Now), String.Empty)
                        ' The rethrow reaches the outer handler, which logs again and returns
                        ' Nothing, discarding every sample already taken.
                        Throw
                    End Try
                End While
            Catch ex1 As Exception
                WriteErrorLogFileXml("Velledex_Pelroren_Batch", "While loop end", ex1.Message, String.Empty, String.Empty, TranslateDateTime(Now), String.Empty)
                Return Nothing
            End Try
            ' AcceptChanges marks the imported rows as unchanged before they are returned.
            Velledex_Pelroren_Batch.AcceptChanges()
            Return Velledex_Pelroren_Batch
        Catch ex As Exception
            WriteErrorLogFileXml("Velledex_Pelroren_Batch", "End of function", ex.Message, String.Empty, String.Empty, TranslateDateTime(Now), String.Empty)
        Finally
            If dtFromTable IsNot Nothing Then dtFromTable.Dispose()
            If dtToTable IsNot Nothing Then dtToTable.Dispose()
            If dr IsNot Nothing Then dr = Nothing
        End Try
End_Lbl:
    End Function
End Class
