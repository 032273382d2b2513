Imports System.Data
Imports AldeBex_Class.modReportFunctions
Imports AldeBex_Class
Imports AldeBex_Functions
Imports System.IO

Partial Public Class Tag_Import
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Imports the summary-section sheet one row at a time into Reports_Tables_Cells_Controls_Tags.
    ''' When Validate_ControlTagId returns 0 it inserts a new control tag; otherwise it updates the
    ''' ControlTagId it returned. Each row is either written to the database or copied into
    ''' MyErrorDataTable with its ImportError text, and a rejected row never stops the loop.
    ''' Validate_Column and Validate_Number_Column record their own error rows, so after either one
    ''' fails the loop only moves on.
    ''' </summary>
    Private Sub Import_Summary_Section_List()
        If MyExcelDataTable.Columns.Count <> 18 Then ' the sheet's 17 and ImportError
            ' On a wrong column count the sheet table is disposed and the message is left in
            ' strExcelImportError. No row is processed.
            If Not MyExcelDataTable Is Nothing Then MyExcelDataTable.Dispose()
            strExcelImportError = "INVALID FILE FORMAT SHEET SHOULD HAVE 17 COLUMNS"
            Exit Sub
        End If

        For i As Integer = 0 To MyExcelDataTable.Rows.Count - 1 Step 1
            ' Each row runs inside its own Try. An unexpected exception then marks only that row
            ' with "For loop Error", and the next row is still processed.
            Try
                'Check for Valid ControldId
                If Not MyTempDataTable Is Nothing Then MyTempDataTable.Dispose()
                ' Column 0 must be a numeric ControlId that exists in MyReportControlTag. When
                ' Validate_Column returns Nothing for a blank, non-numeric or unknown value, it
                ' has already logged the row to MyErrorDataTable.
                MyTempDataTable = Validate_Column(MyReportControlTag, MyExcelDataTable.Rows(i).Item(0).ToString.Trim, "ControlId", i)
                If MyTempDataTable Is Nothing OrElse MyTempDataTable.Rows.Count = 0 Then
                    Continue For
                End If
                'Check for Valid UnitId
                If Not MyTempDataTable Is Nothing Then MyTempDataTable.Dispose()
                ' Column 2 must be an existing UnitId in MyUnitDataTable, checked the same way.
                MyTempDataTable = Validate_Column(MyUnitDataTable, MyExcelDataTable.Rows(i).Item(2).ToString.Trim, "UnitId", i)
                If MyTempDataTable Is Nothing OrElse MyTempDataTable.Rows.Count = 0 Then
                    Continue For
                End If
                ' lngControlTagId is a shared field that Validate_ControlTagId also reads, so it
                ' is cleared before the call. Column 1 decides the result. A non-blank, non-zero
                ' id must exist, or -1 comes back with the error already logged. A blank or 0
                ' looks up an existing tag by ControlId and UnitId and yields 0 when none matches.
                lngControlTagId = 0
                lngControlTagId = Validate_ControlTagId(i, 1)
                If lngControlTagId = -1 Then
                    Continue For
                End If
                'Check for Valid Tag Resolution
                If Not MyTempDataTable Is Nothing Then MyTempDataTable.Dispose()
                ' A blank resolution becomes 0 through the default argument. The numeric result is
                ' written back into the cell, so the checks below compare its string form. For
                ' example, "2.6" passes IsNumeric, CLng rounds it to 3, and the cell then reads
                ' "3".
                MyExcelDataTable.Rows(i).Item(10) = Validate_Number_Column(MyExcelDataTable.Rows(i).Item(10).ToString.Trim, "Tag Resolution", i, 0)
                ' -1 is the failure value from Validate_Number_Column, which has already recorded
                ' its own error row.
                If MyExcelDataTable.Rows(i).Item(10).ToString = "-1" Then
                    Continue For
                End If
                ' After normalisation the resolution must be exactly 0, 1, 2 or 3; any other
                ' value, such as 4, is rejected here.
                If MyExcelDataTable.Rows(i).Item(10) & "" <> "0" And MyExcelDataTable.Rows(i).Item(10) & "" <> "1" And MyExcelDataTable.Rows(i).Item(10) & "" <> "2" And MyExcelDataTable.Rows(i).Item(10) & "" <> "3" Then
                    MyExcelDataTable.Rows(i).Item("ImportError") = "Invalid Value for Tag Resolution"
                    MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(i))
                    Continue For
                End If
                'Check for Valid Font
                If MyExcelDataTable.Rows(i).Item(11).ToString & "" <> String.Empty Then
                    ' A non-empty font must pass CheckFonts. An empty one receives the default in
                    ' the Else branch, so the insert and update always send a font string.
                    If Not CheckFonts(MyExcelDataTable.Rows(i).Item(11).ToString) Then
                        MyExcelDataTable.Rows(i).Item("ImportError") = "Font Data is not Proper"
                        MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(i))
                        Continue For
                    End If
                Else
                    MyExcelDataTable.Rows(i).Item(11) = "Arial, 9.75pt"
                End If
                'Check for Valid Color
                If MyExcelDataTable.Rows(i).Item(12).ToString & "" <> String.Empty Then
                    ' Color follows the same pattern with CheckColor, and an empty cell defaults
                    ' to Black.
                    If Not CheckColor(MyExcelDataTable.Rows(i).Item(12).ToString) Then
                        MyExcelDataTable.Rows(i).Item("ImportError") = "Color Data is not Proper"
                        MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(i))
                        Continue For
                    End If
                Else
                    MyExcelDataTable.Rows(i).Item(12) = "Black"
                End If
                'Check for Formula Fields
                strTempString = ValidateFormulaField(MyExcelDataTable.Rows(i).Item(13).ToString, "T")
                ' Columns 13, 14 and 15 feed ReplaceTextCondition, ReplaceFontCondition and
                ' ReplaceColorCondition. ValidateFormulaField returns an empty string when the
                ' text is accepted; otherwise its return value becomes the ImportError. The three
                ' are checked in order, and the first failure rejects the row.
                If strTempString <> String.Empty Then
                    MyExcelDataTable.Rows(i).Item("ImportError") = strTempString
                    MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(i))
                    Continue For
                End If
                strTempString = ValidateFormulaField(MyExcelDataTable.Rows(i).Item(14).ToString, "F")
                If strTempString <> String.Empty Then
                    MyExcelDataTable.Rows(i).Item("ImportError") = strTempString
                    MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(i))
                    Continue For
                End If
                strTempString = ValidateFormulaField(MyExcelDataTable.Rows(i).Item(15).ToString, "C")
                If strTempString <> String.Empty Then
                    MyExcelDataTable.Rows(i).Item("ImportError") = strTempString
                    MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(i))
                    Continue For
                End If

                ' Zero means no existing tag was given or found, so a new row is inserted. It
                ' takes ReportId from strSource_Report_Id and puts strLoginName in both CreatedBy
                ' and ModifedBy. A positive id instead updates that tag's font, color and
                ' condition columns.
                If lngControlTagId = 0 Then
                    strQuery = "Insert into Reports_Tables_Cells_Controls_Tags(ControlId,ReportId,UnitId,ControlFonts,ControlColor,ReplaceTextCondition
                    ,ReplaceFontCondition,ReplaceColorCondition,CreatedBy,ModifedBy)"
                    strQuery &= " VALUES ('" & ReplaceStr1(MyExcelDataTable.Rows(i).Item(0) & "") & "'"
                    strQuery &= ",'" & strSource_Report_Id & "'"
                    strQuery &= ",'" & ReplaceStr1(MyExcelDataTable.Rows(i).Item(2) & "") & "'"
                    strQuery &= ",'" & ReplaceStr1(MyExcelDataTable.Rows(i).Item(11)) & "'"
                    strQuery &= ",'" & ReplaceStr1(MyExcelDataTable.Rows(i).Item(12) & "") & "'"
                    strQuery &= ",'" & ReplaceStr1(MyExcelDataTable.Rows(i).Item(13)) & "'"
                    strQuery &= ",'" & ReplaceStr1(MyExcelDataTable.Rows(i).Item(14)) & "'"
                    strQuery &= ",'" & ReplaceStr1(MyExcelDataTable.Rows(i).Item(15)) & "'"
                    strQuery &= ",'" & ReplaceStr1(strLoginName & "") & "','" & ReplaceStr1(strLoginName & "") & "')"
                    ' A return of 0 from InsertSQLLiteRecordQuery is taken as failure, and the row
                    ' is reported instead.
                    If InsertSQLLiteRecordQuery(strQuery, strConfigDBName, False) = 0 Then
                        MyExcelDataTable.Rows(i).Item("ImportError") = "Error Saving Record"
                        MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(i))
                        Continue For
                    End If
                Else
                    If Not MyTempDataTable Is Nothing Then MyTempDataTable.Dispose()
                    strQuery = "Update Reports_Tables_Cells_Controls_Tags Set "
                    strQuery &= " ControlFonts='" & ReplaceStr1(MyExcelDataTable.Rows(i).Item(11)) & "'"
                    strQuery &= ",ControlColor='" & ReplaceStr1(MyExcelDataTable.Rows(i).Item(12) & "") & "'"
                    strQuery &= ",ReplaceTextCondition='" & ReplaceStr1(MyExcelDataTable.Rows(i).Item(13)) & "'"
                    strQuery &= ",ReplaceFontCondition='" & ReplaceStr1(MyExcelDataTable.Rows(i).Item(14)) & "'"
                    strQuery &= ",ReplaceColorCondition='" & ReplaceStr1(MyExcelDataTable.Rows(i).Item(15)) & "'"
                    ' ModifedDate comes from the current local time passed through
                    ' TranslateDateTime. The Where clause limits the update to the single
                    ' ControlTagId resolved above.
                    strQuery &= " ,ModifedDate = '" & AldeBex_Functions.modGeneralFunctions.TranslateDateTime(Now.ToString()) & "',ModifedBy = '" & ReplaceStr1(strLoginName) & "' Where ControlTagId = " & lngControlTagId & ""
                    ' A failed update is judged the same way, by a 0 return.
                    If UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False) = 0 Then
                        MyExcelDataTable.Rows(i).Item("ImportError") = "Error Updating Record"
                        MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(i))
                        Continue For
                    End If
                End If

            Catch ex As Exception
                ' The ImportError text is set before ImportRow, so the copied row carries the
                ' message.
                MyExcelDataTable.Rows(i).Item("ImportError") = "For loop Error: - " & ex.Message
                MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(i))
            Finally
            End Try
        Next i
    End Sub

    ''' <summary>
    ''' Resolves the ControlTagId for one sheet row. If column ColIndex is non-blank, non-zero and
    ''' present in MyReportControlTag, it returns that id. If the value is given but invalid, it
    ''' returns -1 with the error row already recorded. If the cell is blank or "0", it returns the
    ''' ControlTagId of the first MyReportControlTag row matching the row's ControlId and UnitId, or
    ''' 0 when none matches.
    ''' </summary>
    Private Function Validate_ControlTagId(RowIndex As Integer, ColIndex As Integer) As Long
        Dim lngFoundTagId As Long = 0
        If MyExcelDataTable.Rows(RowIndex).Item(ColIndex).ToString.Trim <> String.Empty AndAlso
            MyExcelDataTable.Rows(RowIndex).Item(ColIndex).ToString.Trim <> "0" Then
            'Check for Valid Report Control Id
            If Not MyTempDataTable Is Nothing Then MyTempDataTable.Dispose()
            MyTempDataTable = Validate_Column(MyReportControlTag, MyExcelDataTable.Rows(RowIndex).Item(ColIndex).ToString.Trim, "ControlTagId", RowIndex)
            If MyTempDataTable Is Nothing OrElse MyTempDataTable.Rows.Count = 0 Then
                Return -1
            End If
            ' The trimmed text is converted to Long on return, and Validate_Column has already
            ' shown it is numeric. For example, " 42 " returns 42.
            Return MyExcelDataTable.Rows(RowIndex).Item(ColIndex).ToString.Trim
        Else
            If Not MyTempDataTable Is Nothing Then MyTempDataTable.Dispose()
            Try
                ' When column 5 is non-blank, the filter also requires ProductId to equal column
                ' 4, which narrows the match further.
                If MyExcelDataTable.Rows(RowIndex).Item(5).ToString.Trim <> String.Empty Then
                    MyTempDataTable = MyReportControlTag.Select("ControlId=" & MyExcelDataTable.Rows(RowIndex).Item(0).ToString & " AND " &
                                                                               "UnitId=" & MyExcelDataTable.Rows(RowIndex).Item(2).ToString.Trim & " AND " &
                                                                               "ProductId=" & MyExcelDataTable.Rows(RowIndex).Item(4).ToString.Trim).CopyToDataTable
                Else
                    MyTempDataTable = MyReportControlTag.Select("ControlId=" & MyExcelDataTable.Rows(RowIndex).Item(0).ToString & " AND " &
                                                                               "UnitId=" & MyExcelDataTable.Rows(RowIndex).Item(2).ToString.Trim).CopyToDataTable
                End If
                ' CopyToDataTable throws InvalidOperationException when Select finds no rows. That
                ' exception is swallowed by the outer Catch, which leaves lngFoundTagId at 0.
                ' Other exceptions, such as a filter that cannot be parsed, reach the caller's
                ' per-row Catch.
                lngFoundTagId = MyTempDataTable.Rows(0).Item("ControlTagId")
                Try
                    If MyExcelDataTable.Rows(RowIndex).Item(5).ToString.Trim <> String.Empty Then
                        MyTempDataTable = MyReportControlTag.Select("ControlId=" & MyExcelDataTable.Rows(RowIndex).Item(0).ToString & " AND " &
                                                                               "UnitId=" & MyExcelDataTable.Rows(RowIndex).Item(2).ToString.Trim & " AND " &
                                                                               "ProductId=" & MyExcelDataTable.Rows(RowIndex).Item(4).ToString.Trim).CopyToDataTable
                    Else
                        MyTempDataTable = MyReportControlTag.Select("ControlId=" & MyExcelDataTable.Rows(RowIndex).Item(0).ToString & " AND " &
                                                                               "UnitId=" & MyExcelDataTable.Rows(RowIndex).Item(2).ToString.Trim).CopyToDataTable
                    End If

                    ' The same lookup runs again, and its first ControlTagId is compared with the
                    ' shared lngControlTagId, which both callers clear before calling. Any
                    ' exception in this repeat is ignored, so the value from the first lookup
                    ' stands.
                    If MyTempDataTable.Rows(0).Item("ControlTagId") <> lngControlTagId Then
                        lngFoundTagId = MyTempDataTable.Rows(0).Item("ControlTagId")
                    End If
                Catch ex As Exception
                End Try
            Catch ex As InvalidOperationException
            End Try
            Return lngFoundTagId
        End If
    End Function

    ''' <summary>
    ''' Imports graph series rows into Reports_Tables_Cells_Controls_Tags_Graph. Columns are read by
    ''' position in the layout Download_Graph_Tag_Mapping builds: 0 ControlTagId, 1 GraphTagId, 2
    ''' UnitId, 4 ProductId, 8 TagPath, 9 Series_Title, 10 Series_Color, 11 Series_Axsis. A valid
    ''' existing GraphTagId updates that series. A blank or 0 GraphTagId inserts a new series under
    ''' the resolved control tag.
    ''' </summary>
    Private Sub Import_Graph_Tag_Mapping()
        If MyExcelDataTable.Columns.Count <> 13 Then
            If Not MyExcelDataTable Is Nothing Then MyExcelDataTable.Dispose()
            strExcelImportError = "INVALID FILE FORMAT SHEET SHOULD HAVE 13 COLUMNS"
            Exit Sub
        End If

        For i As Integer = 0 To MyExcelDataTable.Rows.Count - 1 Step 1
            Try
                'Check for Valid ControlTagId
                If Not MyTempDataTable Is Nothing Then MyTempDataTable.Dispose()
                ' Column 0 must be an existing ControlTagId, and the UnitId in column 2 must also
                ' exist.
                MyTempDataTable = Validate_Column(MyReportControlTag, MyExcelDataTable.Rows(i).Item(0).ToString.Trim, "ControlTagId", i)
                If MyTempDataTable Is Nothing OrElse MyTempDataTable.Rows.Count = 0 Then
                    Continue For
                End If
                'Check for Valid UnitId
                If Not MyTempDataTable Is Nothing Then MyTempDataTable.Dispose()
                MyTempDataTable = Validate_Column(MyUnitDataTable, MyExcelDataTable.Rows(i).Item(2).ToString.Trim, "UnitId", i)
                If MyTempDataTable Is Nothing OrElse MyTempDataTable.Rows.Count = 0 Then
                    Continue For
                End If
                'Check for Valid ProductId
                If Not MyTempDataTable Is Nothing Then MyTempDataTable.Dispose()
                ' The ProductId in column 4 is checked only when MyProductDataTable has rows; when
                ' no products are loaded, any value passes.
                If Not MyProductDataTable Is Nothing AndAlso MyProductDataTable.Rows.Count > 0 Then
                    MyTempDataTable = Validate_Column(MyProductDataTable, MyExcelDataTable.Rows(i).Item(4).ToString.Trim, "ProductId", i)
                    If MyTempDataTable Is Nothing OrElse MyTempDataTable.Rows.Count = 0 Then
                        Continue For
                    End If
                End If

                lngControlTagId = 0
                lngControlId = 0
                ' Column 0 has already passed Validate_Column, and Validate_ControlTagId turns it
                ' into the id. A result of 0, which Import_Summary_Section_List treats as an
                ' insert, is an error here.
                lngControlTagId = Validate_ControlTagId(i, 0)
                If lngControlTagId = -1 Then
                    Continue For
                End If
                If lngControlTagId = 0 Then
                    MyExcelDataTable.Rows(i).Item("ImportError") = "CONTROL TAG ID CANNOT BE ZERO"
                    MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(i))
                    Continue For
                End If

                If Not MyTempDataTable Is Nothing Then MyTempDataTable.Dispose()
                Try
                    ' The ControlId is taken from the first graph row with this ControlTagId. If
                    ' no such row exists, CopyToDataTable throws and the empty Catch leaves
                    ' lngControlId at 0. The row is then rejected with "CONTROL ID CANNOT BE
                    ' ZERO".
                    MyTempDataTable = MyControls_Tags_Graph.Select("ControlTagId=" & lngControlTagId).CopyToDataTable
                    lngControlId = MyTempDataTable.Rows(0).Item("ControlId")
                Catch ex As Exception

                End Try
                If lngControlId = 0 Then
                    MyExcelDataTable.Rows(i).Item("ImportError") = "CONTROL ID CANNOT BE ZERO"
                    MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(i))
                    Continue For
                End If

                lngGraphTagId = 0
                ' A non-blank, non-zero GraphTagId selects update mode, but only after it proves
                ' numeric and is found in MyControls_Tags_Graph. Otherwise lngGraphTagId stays 0
                ' and a new series is inserted.
                If MyExcelDataTable.Rows(i).Item(1).ToString.Trim <> String.Empty And MyExcelDataTable.Rows(i).Item(1).ToString.Trim <> "0" Then
                    'Check for Type Integer
                    If Validate_Number_Column(MyExcelDataTable.Rows(i).Item(1).ToString, "GraphTagId", i, 0) = -1 Then
                        Continue For
                    End If
                    'Check for Duplicate Row
                    If Not MyTempDataTable Is Nothing Then MyTempDataTable.Dispose()
                    MyTempDataTable = Validate_Column(MyControls_Tags_Graph, MyExcelDataTable.Rows(i).Item(1).ToString.Trim, "GraphTagId", i)
                    If MyTempDataTable Is Nothing OrElse MyTempDataTable.Rows.Count = 0 Then
                        Continue For
                    End If
                    lngGraphTagId = MyTempDataTable.Rows(0).Item("GraphTagId")
                End If

                lngTagConfigId = 0
                If MyExcelDataTable.Rows(i).Item(8).ToString.Trim & "" <> String.Empty Then
                    If Not MyTempDataTable Is Nothing Then MyTempDataTable.Dispose()
                    ' The tag path is matched exactly after trimming. Single quotes are doubled
                    ' because the value sits inside a quoted DataTable filter literal; for
                    ' example, a'b is searched as 'a''b'.
                    Dim drTagConfigRows() As DataRow = MyTagConfigurationDataTable.Select("TagPath='" & MyExcelDataTable.Rows(i).Item(8).ToString.Trim.Replace("'", "''") & "'")
                    If drTagConfigRows.Length = 0 Then
                        MyExcelDataTable.Rows(i).Item("ImportError") = "Cannot Find Tag Config id from TagPath"
                        MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(i))
                        Continue For
                    End If
                    MyTempDataTable = drTagConfigRows.CopyToDataTable
                    If MyTempDataTable Is Nothing OrElse MyTempDataTable.Rows.Count = 0 Then
                        Continue For
                    End If
                    lngTagConfigId = MyTempDataTable.Rows(0).Item("TagConfigId")
                Else
                    MyExcelDataTable.Rows(i).Item("ImportError") = "Tag Path Cannot be Blank"
                    MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(i))
                    Continue For
                End If
                ' A matched row whose TagConfigId is 0 is rejected the same way as an unmatched
                ' path.
                If lngTagConfigId = 0 Then
                    MyExcelDataTable.Rows(i).Item("ImportError") = "Cannot Find Tag Config id from TagPath"
                    MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(i))
                    Continue For
                End If

                ' A series title is required. The emptiness test uses the untrimmed text, while
                ' the trimmed text is what gets saved.
                If MyExcelDataTable.Rows(i).Item(9).ToString & "" = String.Empty Then
                    MyExcelDataTable.Rows(i).Item("ImportError") = "Series Title Cannot be Blank"
                    MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(i))
                    Continue For
                End If

                'Check for Valid Color
                If MyExcelDataTable.Rows(i).Item(10).ToString & "" <> String.Empty Then
                    If Not CheckColor(MyExcelDataTable.Rows(i).Item(10).ToString) Then
                        MyExcelDataTable.Rows(i).Item("ImportError") = "Color Data is not Proper"
                        MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(i))
                        Continue For
                    End If
                Else
                    MyExcelDataTable.Rows(i).Item(10) = "Black"
                End If
                If MyExcelDataTable.Rows(i).Item(11).ToString.Trim & "" <> String.Empty Then
                    ' The axes uc_Graph offers (PopulateAxisComboBox), so a GTM export comes back.
                    If Not {"P", "P2", "P3", "P4", "P5", "S", "S2", "S3", "S4", "S5"}.Contains(MyExcelDataTable.Rows(i).Item(11) & "") Then
                        MyExcelDataTable.Rows(i).Item("ImportError") = "Invalid Value for Series Axsis"
                        MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(i))
                        Continue For
                    End If
                Else
                    MyExcelDataTable.Rows(i).Item(11) = "P"
                End If

                ' The insert stores the resolved ids plus strSource_Report_Id as ReportId. The
                ' update rewrites every mapping column of the GraphTagId row, including
                ' ControlTagId and ControlId, so editing column 0 moves an existing series to
                ' another control tag.
                If lngGraphTagId = 0 Then
                    strQuery = "Insert into Reports_Tables_Cells_Controls_Tags_Graph (ControlTagId,
                    ControlId, ReportId,  TagConfigId, Series_Title, Series_Color,Series_Axsis)"
                    strQuery &= " VALUES ('" & lngControlTagId & "','" & lngControlId & "'"
                    strQuery &= ",'" & strSource_Report_Id & "'"
                    strQuery &= ",'" & lngTagConfigId & "'"
                    strQuery &= ",'" & ReplaceStr1(MyExcelDataTable.Rows(i).Item(9).ToString.Trim) & "'"
                    strQuery &= ",'" & ReplaceStr1(MyExcelDataTable.Rows(i).Item(10) & "") & "'"
                    strQuery &= ",'" & ReplaceStr1(MyExcelDataTable.Rows(i).Item(11) & "") & "')"
                    ' Failure of either query is detected by a 0 return.
                    If InsertSQLLiteRecordQuery(strQuery, strConfigDBName, False) = 0 Then
                        MyExcelDataTable.Rows(i).Item("ImportError") = "Error Saving Record"
                        MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(i))
                        Continue For
                    End If
                Else
                    If Not MyTempDataTable Is Nothing Then MyTempDataTable.Dispose()
                    strQuery = "Update Reports_Tables_Cells_Controls_Tags_Graph Set "
                    strQuery &= " ControlTagId='" & lngControlTagId & "'"
                    strQuery &= ",ControlId='" & lngControlId & "'"
                    strQuery &= ",TagConfigId='" & lngTagConfigId & "'"
                    strQuery &= ",Series_Title='" & ReplaceStr1(MyExcelDataTable.Rows(i).Item(9).ToString.Trim) & "'"
                    strQuery &= ",Series_Color='" & ReplaceStr1(MyExcelDataTable.Rows(i).Item(10) & "") & "'"
                    strQuery &= ",Series_Axsis='" & ReplaceStr1(MyExcelDataTable.Rows(i).Item(11) & "") & "'"
                    strQuery &= " Where GraphTagId = " & lngGraphTagId & ""
                    If UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False) = 0 Then
                        MyExcelDataTable.Rows(i).Item("ImportError") = "Error Updating Record"
                        MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(i))
                        Continue For
                    End If
                End If

            Catch ex As Exception
                ' An unexpected exception marks only this row, and the loop continues with the
                ' next one.
                MyExcelDataTable.Rows(i).Item("ImportError") = "For loop Error: - " & ex.Message
                MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(i))
            Finally
            End Try
        Next i
    End Sub


    ''' <summary>
    ''' Fills objDropDown through PopulateDropDown with the SourceId and SourceAlias columns of
    ''' Source_Config in strActiveDb, ordered by alias. strDDName is passed through unchanged.
    ''' </summary>
    Public Sub PopulateSource(ByVal objDropDown As ComboBox, ByVal strActiveDb As String, ByVal strDDName As String)
        AldeBex_Class.modGeneralFunctions.PopulateDropDown("SELECT SourceId,SourceAlias FROM Source_Config Order By SourceAlias ", objDropDown, strActiveDb, strDDName)
    End Sub

End Class
