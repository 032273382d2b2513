''' <summary>
''' Numbers consecutive runs of report rows in which one configured tag holds a target value.
''' GetCustomizeCycleData takes a tag specification and, for a "|"-separated list, lets
''' GetInputUnitwise pick the entry for the report's unit. It then looks up the tag's TagId in the
''' configuration database and writes a running counter into a "Value" column. Both methods read the
''' report's first row from ReportFormDataTable and share the class-level array fields.
''' GetInputUnitwise reassigns strArr2, which its caller passes in, while the parameter keeps the
''' original array.
''' </summary>
Public Class CalvoTro_SterilizationTimer


    Dim strArr() As String, strArr2() As String
    Dim strQuery As String
    Dim OutEx As Exception = Nothing
    Dim IntIndex As Integer
    Dim dr As DataRow
    Dim DT_Reports_Tables_Cells_Controls_Tags As DataTable

    Public Function GetCustomizeCycleData(ByVal DT As DataTable, ByVal strWinccQuery As String, ByVal strWinccConnectionString As String, ByVal strTagId As String) As DataTable
        Try
            If DT IsNot Nothing AndAlso DT.Rows.Count > 0 Then

                'UnitWise Based
                If strTagId Is Nothing Then Return DT.Copy()
                ' When no entry matches, GetInputUnitwise returns an empty string, which splits
                ' into one element, so the length check below skips tagging and DT comes back
                ' unchanged.
                strArr2 = strTagId.Split("|")
                If strArr2.Length > 1 Then
                    strArr = GetInputUnitwise(strArr2).Split(",")
                Else
                    strArr = strTagId.Split(",")
                End If

                If strTagId IsNot Nothing Then
                    ' Entry fields: index 1 is the TagConfigId to look up and index 2 the value
                    ' that counts as a hit.
                    If strTagId.Length > 0 AndAlso strArr.Length > 1 Then

                        strQuery = ("SELECT RTCCT.*,TC.TagName,TC.TagPath,TC.TagId FROM Reports_Tables_Cells_Controls_Tags RTCCT Left Outer Join 
                    Tag_Configuration TC on TC.TagConfigId=RTCCT.TagConfigId
                    where TC.TagConfigId=" + strArr(1) + " And ReportId=" & ReportFormDataTable.Rows(0)("ReportId"))
                        DT_Reports_Tables_Cells_Controls_Tags = GetSQLiteDataTable(strQuery, strConfigDBName, True, OutEx)

                        If DT_Reports_Tables_Cells_Controls_Tags IsNot Nothing Then
                            If Not DT.Columns.Contains("Value") Then
                                DT.Columns.Add("Value", GetType(Int16))
                                DT.AcceptChanges()
                            End If

                            Dim intConditionHit As Integer = 1

                            Try
                                If DT.Rows.Count > 0 Then
                                    For Each dr In DT.Rows
                                        IntIndex = DT.Rows.IndexOf(dr)
                                        ' DT columns are named by TagId in square brackets.
                                        ' Matching rows get 1, 2, 3… while a run lasts, and any
                                        ' other row gets 0 and restarts the count, so tag values
                                        ' 5,5,3,5 with target 5 yield 1,2,0,1.
                                        If dr("[" & CInt(DT_Reports_Tables_Cells_Controls_Tags.Rows(0)("TagId")) & "]") = CInt(strArr(2)) Then
                                            DT.Rows(IntIndex)("Value") = intConditionHit
                                            intConditionHit = intConditionHit + 1
                                        Else
                                            DT.Rows(IntIndex)("Value") = 0
                                            intConditionHit = 1
                                        End If
                                    Next
                                    DT.AcceptChanges()
                                End If
                            Catch ex As Exception
                                ' Errors here are discarded, so rows numbered before a failure
                                ' keep their values and DT is still returned.
                                ex.ToString()
                            End Try
                        End If
                    End If
                End If
                Return DT.Copy()
            End If
        Catch ex As Exception
            WriteErrorLogFile("GetCustomizeCycleData:- " & ex.Message)
        Finally
            If dr IsNot Nothing Then
                dr = Nothing
            End If
        End Try
        ' Reached when DT is Nothing or empty, or after an error is logged.
        Return Nothing
    End Function

    Private Function GetInputUnitwise(ByVal strInputArray() As String) As String
        GetInputUnitwise = String.Empty

        If ReportFormDataTable IsNot Nothing AndAlso ReportFormDataTable.Rows.Count > 0 Then
            For intCount As Integer = 0 To strInputArray.Length - 1
                strArr2 = strInputArray(intCount).ToString.Split(",")

                ' The first entry whose leading field equals the report's UnitId or Sub_UnitId
                ' wins, and with no report row or no match the result stays empty.
                If ReportFormDataTable.Rows(0)("UnitId") = strArr2(0) Or ReportFormDataTable.Rows(0)("Sub_UnitId") = strArr2(0) Then
                    GetInputUnitwise = strInputArray(intCount)
                    Exit For
                End If
            Next
        End If
    End Function

End Class
