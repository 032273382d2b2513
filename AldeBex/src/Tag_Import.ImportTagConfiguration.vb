Imports AldeBex_Class
Imports AldeBex_Functions

Partial Public Class Tag_Import
    Inherits System.Windows.Forms.Form

#Region "Function"
    ''' <summary>
    ''' Builds a fresh MyTagDataTable with one row for each row of MyControls_Tags_Graph. The column
    ''' order must stay in step with the positions Import_Graph_Tag_Mapping reads back (0
    ''' ControlTagId, 1 GraphTagId, 2 UnitId, 4 ProductId, 8 TagPath, 9–11 series fields). Each
    ''' TagConfigId is turned into its TagPath through MyTagConfigurationDataTable. The function
    ''' returns Nothing when MyControls_Tags_Graph is Nothing or when an exception occurs, and
    ''' exceptions are also logged.
    ''' </summary>
    Private Function Download_Graph_Tag_Mapping() As DataTable
        Download_Graph_Tag_Mapping = Nothing
        Try
            MyTagDataTable = New  _
               DataTable
            ' Typed columns keep the ids as Int64 and the titles, paths and series fields as
            ' strings in the returned table.
            MyTagDataTable.Columns.Add("ControlTagId", System.Type.GetType("System.Int64"))
            MyTagDataTable.Columns.Add("GraphTagId", System.Type.GetType("System.Int64"))
            MyTagDataTable.Columns.Add("UnitId", System.Type.GetType("System.Int64"))
            MyTagDataTable.Columns.Add("UnitName", System.Type.GetType("System.String"))
            MyTagDataTable.Columns.Add("ProductId", System.Type.GetType("System.Int64"))
            MyTagDataTable.Columns.Add("ProductName", System.Type.GetType("System.String"))
            MyTagDataTable.Columns.Add("GraphControlTitle", System.Type.GetType("System.String"))
            MyTagDataTable.Columns.Add("GraphTitle", System.Type.GetType("System.String"))
            MyTagDataTable.Columns.Add("TagPath", System.Type.GetType("System.String"))
            MyTagDataTable.Columns.Add("Series_Title", System.Type.GetType("System.String"))
            MyTagDataTable.Columns.Add("Series_Color", System.Type.GetType("System.String"))
            MyTagDataTable.Columns.Add("Series_Axsis", System.Type.GetType("System.String"))
            'Create Row
            If ( _
            MyControls_Tags_Graph Is Nothing) Then
                ' This exit happens before the function result is assigned, so Nothing is returned
                ' even though MyTagDataTable already has its columns.
                Exit Function
            End If
            For i As Integer = 0 To MyControls_Tags_Graph.Rows.Count - 1
                ' Rows.Add() with no arguments appends an empty row, which is then filled through
                ' the last row index.
                MyTagDataTable.Rows.Add()
                MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ControlTagId") = MyControls_Tags_Graph.Rows(i)("ControlTagId")
                MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("UnitId") = MyControls_Tags_Graph.Rows(i)("UnitId")
                MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("UnitName") = MyControls_Tags_Graph.Rows(i)("UnitName")
                MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ProductId") = MyControls_Tags_Graph.Rows(i)("ProductId")
                MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ProductName") = MyControls_Tags_Graph.Rows(i)("ProductName")
                ' Concatenating with "" turns DBNull into an empty string, so a missing GraphTagId
                ' is caught by this test and written as 0. Import_Graph_Tag_Mapping then treats
                ' that 0 as a new series.
                If (MyControls_Tags_Graph.Rows(i)("GraphTagId") & "") <> String.Empty Then
                    MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("GraphTagId") = MyControls_Tags_Graph.Rows(i)("GraphTagId")
                Else
                    MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("GraphTagId") = 0
                End If
                MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("GraphControlTitle") = _
                MyControls_Tags_Graph.Rows(i)("ControlText") & ""
                MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("GraphTitle") = _
                MyControls_Tags_Graph.Rows(i)("GraphTitle") & ""
                'get tag path
                Try
                    ' When the TagConfigId is empty, or no configuration row matches and
                    ' CopyToDataTable throws, the TagPath cell is left empty rather than failing
                    ' the whole table.
                    If (MyControls_Tags_Graph.Rows(i)("TagConfigId") & "") <> String.Empty Then
                        If (Not MyTempDataTable Is Nothing) Then
                            MyTempDataTable.Dispose()
                        End If
                        MyTempDataTable = MyTagConfigurationDataTable.Select( _
                                "TagConfigId" & "=" & MyControls_Tags_Graph.Rows(i)("TagConfigId")).CopyToDataTable
                        MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("TagPath") = _
                                 MyTempDataTable.Rows(0)("TagPath") & ""
                    Else
                        MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("TagPath") = String.Empty
                    End If
                Catch ex As Exception
                    MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("TagPath") = String.Empty
                End Try
                MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("Series_Title") = _
                                    MyControls_Tags_Graph.Rows(i)("Series_Title") & ""
                MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("Series_Color") = _
                                      MyControls_Tags_Graph.Rows(i)("Series_Color") & ""
                MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("Series_Axsis") = _
                                  MyControls_Tags_Graph.Rows(i)("Series_Axsis") & ""
            Next
            If Not (MyTagDataTable Is Nothing) Then
                ' AcceptChanges marks every built row Unchanged before the table is returned.
                MyTagDataTable.AcceptChanges()
            End If
            Download_Graph_Tag_Mapping = MyTagDataTable
        Catch ex As Exception
            WriteErrorLogFile("Download_Graph_Tag_Mapping: " & ex.Message)
        End Try

    End Function
#End Region
#Region "subs"
    ''' <summary>
    ''' Imports the tag-configuration sheet into Tag_Configuration for the source in
    ''' strSource_Report_Id. Columns are read by position: 0 TagConfigId, 1 TagGroup, 2 TagName, 3
    ''' TagPath, 4 TagId, 5 Tag Status. A blank or 0 TagConfigId inserts a new tag, and any other
    ''' value updates that tag. Rows that fail a check go to MyErrorDataTable with their reason.
    ''' Problems with the file itself are shown in a message box and stop the import before any row
    ''' is written.
    ''' </summary>
    Private Sub Import_Tag_Configuration()
        Dim myRowIndex As Integer
        'get data from excel
        MyExcelDataTable = objNPOI_Excel.GetDataTableFromExcel(strExcelFilePath, "SourceId")
        ' A Nothing result means the sheet could not be read; objNPOI_Excel.strExcelError holds
        ' the reason that is shown.
        If (MyExcelDataTable Is Nothing) Then
            MsgBox(objNPOI_Excel.strExcelError, MsgBoxStyle.Information)
            Exit Sub
        End If
        'check content
        If Not (MyExcelDataTable.Columns.Count() = 6) Then
            ' The sheet must have exactly six columns and at least one data row. Otherwise its
            ' table is disposed and the import ends.
            If (Not MyExcelDataTable Is Nothing) Then
                MyExcelDataTable.Dispose()
            End If
            MsgBox(("INVALID FILE FORMAT SHEET SHOULD HAVE SIX COLUMNS"), MsgBoxStyle.Information)
            Exit Sub
        End If
        If (MyExcelDataTable.Rows.Count = 0) Then
            If (Not MyExcelDataTable Is Nothing) Then
                MyExcelDataTable.Dispose()
            End If
            MsgBox(
            "SELECTED FILE HAS NO RECORDS For IMPORTING DATA",
            MsgBoxStyle.Information)
            Exit Sub
        End If
        'create error datatable
        MyErrorDataTable = MyExcelDataTable.Clone()
        'add collome name error
        MyErrorDataTable.Columns.Add("ImportError", System.Type.GetType("System.String"))
        ' The error table is cloned before ImportError exists, and the column is then added to
        ' both tables. Both therefore share one schema, and ImportRow copies the message along
        ' with the sheet values.
        MyExcelDataTable.Columns.Add("ImportError", System.Type.GetType("System.String"))
        MyExcelDataTable.AcceptChanges()
        MyErrorDataTable.AcceptChanges()
        ' Writes a start marker to the error log; each insert below also logs its TagName.
        WriteErrorLogFile(("Import_Tag_Configuration"))
        'get selected source type
        MyTempDataTable = GetSQLiteDataTable(
          "Select SourceType From Source_Config Where SourceId=" & Me.strSource_Report_Id,
              strConfigDBName, True, Nothing)
        ' The source type is looked up once for strSource_Report_Id and kept in strSourceType,
        ' which every insert and update below writes. Without a source type the import stops.
        If (MyTempDataTable Is Nothing OrElse
            MyTempDataTable.Rows.Count = 0) Then
            If (Not MyExcelDataTable Is Nothing) Then
                MyExcelDataTable.Dispose()
            End If
            If (Not MyTempDataTable Is Nothing) Then
                MyTempDataTable.Dispose()
            End If
            MsgBox(("UNABLE To Get SOURCE TYPE"),
                MsgBoxStyle.Information)
            Exit Sub
        End If
        If (Not MyTempDataTable Is Nothing AndAlso
            MyTempDataTable.Rows.Count > 0) Then
            Me.strSourceType = CStr(MyTempDataTable.Rows(0)("SourceType"))
        End If
        If (Not MyTempDataTable Is Nothing) Then
            MyTempDataTable.Dispose()
        End If
        'loop thrugh import data
        For myRowIndex = 0 To MyExcelDataTable.Rows.Count - 1
            ' Each row reports its position to BackgroundWorker1 through UpdateProgressBar. An
            ' exception marks only that row and processing continues.
            Try
                'update porogressbar
                UpdateProgressBar(myRowIndex, MyExcelDataTable.Rows.Count, BackgroundWorker1)
                'check tag path
                If (MyExcelDataTable.Rows(myRowIndex).Item(3).ToString.Trim = String.Empty) Then
                    ' The TagPath in column 3 is required, because it is the key for the duplicate
                    ' check and the default TagName.
                    MyExcelDataTable.Rows(myRowIndex).Item("ImportError") = "Tag Path cannot be blank"
                    MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(myRowIndex))
                    Continue For
                End If
                ' A TagConfigId, when present, must be numeric because it later goes through CLng
                ' and is placed unquoted in the SQL.
                If (MyExcelDataTable.Rows(myRowIndex).Item(0).ToString() <> String.Empty) Then
                    If Not (IsNumeric(MyExcelDataTable.Rows(myRowIndex).Item(0))) Then
                        MyExcelDataTable.Rows(myRowIndex).Item("ImportError") = "TagConfigId should be numeric value"
                        MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(myRowIndex))
                        Continue For
                    End If
                End If
                'check if already exist
                strQuery = "Select TagConfigId From Tag_Configuration WHERE " &
               "TagPath='" & MyExcelDataTable.Rows(myRowIndex).Item(3).ToString.Trim.Replace("'", "''") & "'" &
               " AND SourceId=" & Me.strSource_Report_Id
                ' When the row names an existing TagConfigId, that id is excluded, so a tag
                ' keeping its own path is not reported as a duplicate. For example, row 12 with
                ' path X passes if only tag 12 has X. A new row (blank or 0) with path X fails if
                ' any tag of this source already has X.
                If (MyExcelDataTable.Rows(myRowIndex).Item(0).ToString() <> String.Empty AndAlso MyExcelDataTable.Rows(myRowIndex).Item(0).ToString() <> 0) Then
                    strQuery = strQuery & " AND TagConfigId <> " & CLng(MyExcelDataTable.Rows(myRowIndex).Item(0))
                End If
                If Not (MyTempDataTable Is Nothing) Then
                    MyTempDataTable.Dispose()
                End If
                MyTempDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, False, Nothing)
                If (Not MyTempDataTable Is Nothing AndAlso
                    MyTempDataTable.Rows.Count > 0) Then
                    MyExcelDataTable.Rows(myRowIndex).Item("ImportError") = "Tag Path Already Exsit"
                    MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(myRowIndex))
                    If Not (MyTempDataTable Is Nothing) Then
                        MyTempDataTable.Dispose()
                    End If
                    Continue For
                End If
                ' The tag group in column 1 is required and must match one of the listed codes
                ' exactly, case included.
                If (MyExcelDataTable.Rows(myRowIndex).Item(1).ToString.Trim <> String.Empty) Then
                    ' The groups Tag_Config gives tags (PopulateReportType), so a TCD export comes back.
                    If Not {"DL", "BH", "AL", "AU", "MKT", "SH", "AAU"}.Contains(MyExcelDataTable.Rows(myRowIndex).Item(1) & "") Then
                        MyExcelDataTable.Rows(myRowIndex).Item("ImportError") = "Invalid Value for Tag Group"
                        MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(myRowIndex))
                        Continue For
                    End If
                Else
                    MyExcelDataTable.Rows(myRowIndex).Item("ImportError") = "Tag Group Cannot be Blank"
                    MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(myRowIndex))
                    Continue For
                End If
                ' Tag Status in column 5 is optional. When given, its text must be exactly "0" or
                ' "1", so "1.0" passes IsNumeric but is still rejected.
                If (MyExcelDataTable.Rows(myRowIndex).Item(5).ToString() <> String.Empty) Then
                    If Not (IsNumeric(MyExcelDataTable.Rows(myRowIndex).Item(5))) Then
                        MyExcelDataTable.Rows(myRowIndex).Item("ImportError") = "Tag Status should be numeric value"
                        MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(myRowIndex))
                        Continue For
                    ElseIf (MyExcelDataTable.Rows(myRowIndex).Item(5).ToString() <> "0" And
                        MyExcelDataTable.Rows(myRowIndex).Item(5).ToString() <> "1") Then
                        MyExcelDataTable.Rows(myRowIndex).Item("ImportError") = "Tag Status should have value either 0 or 1"
                        MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(myRowIndex))
                        Continue For
                    End If
                End If
                ' A blank TagName takes the TagPath value.
                If (MyExcelDataTable.Rows(myRowIndex).Item(2).ToString.Trim = String.Empty) Then
                    MyExcelDataTable.Rows(myRowIndex).Item(2) = MyExcelDataTable.Rows(myRowIndex).Item(3)
                End If
                ' A zero or blank TagConfigId means insert. SourceId and SourceType come from the
                ' form's fields, and strLoginName fills both CreatedBy and ModifedBy.
                If (MyExcelDataTable.Rows(myRowIndex).Item(0).ToString() = "0" OrElse MyExcelDataTable.Rows(myRowIndex).Item(0).ToString() = String.Empty) Then
                    WriteErrorLogFile("Insert " & MyExcelDataTable.Rows(myRowIndex).Item(2))
                    'insert
                    strQuery = "Insert into Tag_Configuration(SourceId,SourceType,TagGroup,TagName,TagPath,TagId,CreatedBy,ModifedBy)"

                    strQuery = strQuery & " VALUES ('" & Me.strSource_Report_Id &
                    "','" & Me.strSourceType & "'"

                    strQuery = strQuery & ",'" & MyExcelDataTable.Rows(myRowIndex).Item(1) & "'"
                    strQuery = strQuery & ",'" & ReplaceStr1(CStr(MyExcelDataTable.Rows(myRowIndex).Item(2))) & "'"
                    strQuery = strQuery & ",'" & ReplaceStr1(CStr(MyExcelDataTable.Rows(myRowIndex).Item(3))) & "'"
                    strQuery = strQuery & ",'" & ReplaceStr1(CStr(MyExcelDataTable.Rows(myRowIndex).Item(4) & "")) & "'"

                    strQuery = strQuery & ",'" & ReplaceStr1(strLoginName & "") & "'" &
                               ",'" & ReplaceStr1(strLoginName & "") & "')"

                    ' A return of 0 from the insert is treated as failure, and the row is
                    ' reported.
                    If (InsertSQLLiteRecordQuery(strQuery, strConfigDBName, False) = 0) Then
                        MyExcelDataTable.Rows(myRowIndex).Item("ImportError") = ("Error Saving Record")
                        MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(myRowIndex))
                        Continue For
                    End If
                Else
                    'check if already exist 
                    strQuery = "Select TagConfigID From Tag_Configuration Where TagConfigID = " & CLng(MyExcelDataTable.Rows(myRowIndex).Item(0))
                    ' For an update, the TagConfigID must already exist in Tag_Configuration; an
                    ' empty result rejects the row as "Invalid Tag Config Id".
                    MyTempDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, False, Nothing)
                    If (Not MyTempDataTable Is Nothing AndAlso
                       MyTempDataTable.Rows.Count = 0) Then
                        MyExcelDataTable.Rows(myRowIndex).Item("ImportError") = "Invalid Tag Config Id"
                        MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(myRowIndex))
                        If Not (MyTempDataTable Is Nothing) Then
                            MyTempDataTable.Dispose()
                        End If
                        Continue For
                    End If
                    If Not (MyTempDataTable Is Nothing) Then
                        MyTempDataTable.Dispose()
                    End If
                    ' The update rewrites source, group, name, path and TagId, and stamps
                    ' ModifedDate and ModifedBy, on that TagConfigID row only.
                    strQuery = "Update Tag_Configuration Set " &
                      "SourceID='" & Me.strSource_Report_Id & "'"
                    strQuery = strQuery & ",SourceType='" & Me.strSourceType & "'"
                    strQuery = strQuery & ",TagGroup='" & MyExcelDataTable.Rows(myRowIndex).Item(1) & "'"

                    strQuery = strQuery & ",TagGroup='" & MyExcelDataTable.Rows(myRowIndex).Item(1) & "'"

                    strQuery = strQuery & ",TagName='" & ReplaceStr1(CStr(MyExcelDataTable.Rows(myRowIndex).Item(2))) & "'"
                    strQuery = strQuery & ",TagPath='" & ReplaceStr1(CStr(MyExcelDataTable.Rows(myRowIndex).Item(3))) & "'"
                    strQuery = strQuery & ",TagId='" & ReplaceStr1(CStr(MyExcelDataTable.Rows(myRowIndex).Item(4) & "")) & "'"

                    strQuery = strQuery & " ,ModifedDate = '" & TranslateDateTime(Now.ToString) & "'" &
                               ",ModifedBy = '" & ReplaceStr1(strLoginName) & "'" &
                               " Where TagConfigID = " & CLng(MyExcelDataTable.Rows(myRowIndex).Item(0)) & ""
                    If (UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False) = 0) Then
                        MyExcelDataTable.Rows(myRowIndex).Item("ImportError") = ("Error Updating Record")
                        MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(myRowIndex))
                        Continue For
                    End If
                End If
            Catch ex As Exception
                ' The message is set before ImportRow, so the error copy carries it.
                MyExcelDataTable.Rows(myRowIndex).Item("ImportError") = "For loop Error: - " & ex.Message
                MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(myRowIndex))
            End Try
        Next
    End Sub
#End Region
#Region "Validation"
    ''' <summary>
    ''' Parses a numeric sheet cell for the row at lngRowIndex. A blank value is an error when
    ''' lngDefaultValue is -1 and otherwise becomes that default. A non-numeric value is an error.
    ''' On error the row is logged to MyErrorDataTable and -1 is returned, so -1 also acts as the
    ''' failure signal. Examples: "" with default 0 gives 0, "7" gives 7, and "x" gives -1.
    ''' </summary>
    Private Function Validate_Number_Column(ByVal strValue As String, ByVal strColName As String, ByVal lngRowIndex As Long, Optional ByVal lngDefaultValue As Long = -1) As Long
        If (strValue = String.Empty And lngDefaultValue = -1) Then
            MyExcelDataTable.Rows(lngRowIndex).Item("ImportError") = strColName & " Column Cannot be Blank"
            MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(lngRowIndex))
            Return -1
        ElseIf (strValue = String.Empty And Not (lngDefaultValue = -1)) Then
            strValue = CStr(lngDefaultValue)
        End If
        If Not (IsNumeric(strValue)) Then
            MyExcelDataTable.Rows(lngRowIndex).Item("ImportError") = strColName & " Column Cannot be Blank"
            MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(lngRowIndex))
            Return -1
        Else
            ' CLng rounds a fractional value, so "2.6" returns 3.
            Return CLng(strValue)
        End If
    End Function

    ''' <summary>
    ''' Looks up strId in column strColName of MyDataValidateDataTable and returns a copy of the
    ''' matching rows. A blank, non-numeric or unmatched id returns Nothing after the row has been
    ''' logged to MyErrorDataTable with a message naming strColName. Callers therefore only test for
    ''' Nothing or zero rows and skip to the next row.
    ''' </summary>
    Private Function Validate_Column(ByVal MyDataValidateDataTable As DataTable, ByVal strId As String, ByVal strColName As String, ByVal lngRowIndex As Long) As DataTable
        Validate_Column = Nothing
        If (strId = String.Empty) Then
            MyExcelDataTable.Rows(lngRowIndex).Item("ImportError") = strColName & " Column Cannot be Blank"
            MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(lngRowIndex))
        Else
            If (strId <> String.Empty) Then
                If Not (IsNumeric(strId)) Then
                    MyExcelDataTable.Rows(lngRowIndex).Item("ImportError") = strColName & " should be numeric value"
                    MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(lngRowIndex))
                    Exit Function
                End If
            End If
            Try
                ' CopyToDataTable throws when no rows match. The empty Catch leaves the result
                ' Nothing, which the check below reports as not existing.
                Validate_Column = MyDataValidateDataTable.Select(strColName & " = '" & strId & "'").CopyToDataTable
            Catch ex As Exception
            End Try
            If (Validate_Column Is Nothing OrElse
                Validate_Column.Rows.Count = 0) Then
                MyExcelDataTable.Rows(lngRowIndex).Item("ImportError") = strColName & " does not Exsit"
                MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(lngRowIndex))
            End If
        End If
    End Function
#End Region
End Class
