Imports AldeBex_Class.modSQLite
Imports System.Data.OleDb
Imports OpcNetApi
Imports System.IO
Imports Microsoft.Win32.TaskScheduler
Imports System.Data.SqlClient ' Namespace for SQL Server
Imports System.Data.SQLite
Imports Proficy.Historian.ClientAccess.API
Imports AldeBex_Class
Imports AldeBex_Functions
Imports ClosedXML.Excel
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.XSSF.UserModel
Imports DataTable = System.Data.DataTable
Partial Public Class Tag_Import
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the "Tag_Mapping" sheet of the chosen workbook and, row by row, validates each entry
    ''' against lookup tables held on the form, then inserts or updates a row in
    ''' Reports_Tables_Cells_Controls_Tags in the SQLite config database. Checks run in a fixed
    ''' order: control, existing control-tag id, unit, product, tag path, then the flag, font, color
    ''' and condition columns. The first failure writes a message to ImportError, copies the row to
    ''' MyErrorDataTable and moves to the next row. After the tag row is saved, the header cell of
    ''' the same table column is found in MyReportTableHeaderDataTable, and its text from column 6
    ''' is inserted or updated for the same unit and product. The form fields read here, such as
    ''' MyReportControlTag, MyUnitDataTable, MyTagConfigurationDataTable,
    ''' MyReportTableHeaderDataTable, strSource_Report_Id and strLoginName, must be filled before
    ''' the call, and MyErrorDataTable is left holding every rejected row.
    ''' </summary>
    Private Sub Import_Tag_Mapping()
        ' A Nothing result means the sheet could not be read, and the reason is taken from
        ' strExcelError and shown below.
        MyExcelDataTable = objNPOI_Excel.GetDataTableFromExcel(strExcelFilePath, 
                                                                             "Tag_Mapping")
        If MyExcelDataTable Is Nothing Then
            MsgBox(objNPOI_Excel.strExcelError, MsgBoxStyle.Information)
            Exit Sub
        End If
        ' The sheet layout is fixed at 17 columns because the loop reads every field by position
        ' (0, 2, 4, 6 to 15), so an extra or missing column would shift every value.
        If MyExcelDataTable.Columns.Count <> 17 Then
            If Not MyExcelDataTable Is Nothing Then
                MyExcelDataTable.Dispose()
            End If
            MsgBox("INVALID FILE FORMAT SHEET SHOULD HAVE 17 COLUMNS", MsgBoxStyle.Information)
            Exit Sub
        Else
            If MyExcelDataTable.Rows.Count = 0 Then
                If Not MyExcelDataTable Is Nothing Then
                    MyExcelDataTable.Dispose()
                End If
                MsgBox("SELECTED FILE HAS NO RECORDS For IMPORTING DATA", MsgBoxStyle.Information)
                Exit Sub
            End If
        End If
        ' Clone copies only the schema, so the error table starts empty with the same columns.
        ' ImportError is added to both tables so that a message can be set on the source row
        ' before ImportRow copies it across with that message.
        MyErrorDataTable = MyExcelDataTable.Clone
        MyErrorDataTable.Columns.Add("ImportError", GetType(String))
        MyExcelDataTable.Columns.Add("ImportError", GetType(String))
        MyExcelDataTable.AcceptChanges()
        MyErrorDataTable.AcceptChanges()
        ' Each row is handled on its own, and the Try around the body records any unexpected
        ' exception on that row, so one bad row never stops the rows after it.
        For intRowNo As Integer = 0 To MyExcelDataTable.Rows.Count - 1
            Try
                'Validate ControlId
                If MyExcelDataTable.Rows(intRowNo)(0).ToString & "" = String.Empty Then
                    ' A blank ControlId rejects the row at once, because every later lookup
                    ' depends on it.
                    MyExcelDataTable.Rows(intRowNo)("ImportError") = "ControlId Column Cannot be Blank"
                    MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(intRowNo))
                    If Not MyTempDataTable Is Nothing Then
                        MyTempDataTable.Dispose()
                    End If
                    Continue For
                End If
                If MyExcelDataTable.Rows(intRowNo)(0).ToString & "" <> String.Empty Then
                    ' IsNumeric accepts any numeric text, so a value such as 12.5 also passes this
                    ' check and is then looked up as text.
                    If Not IsNumeric(MyExcelDataTable.Rows(intRowNo)(0)) Then
                        MyExcelDataTable.Rows(intRowNo)("ImportError") = "ControlId should be numeric value"
                        MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(intRowNo))
                        Continue For
                    End If
                End If
                If Not MyTempDataTable Is Nothing Then
                    MyTempDataTable.Dispose()
                End If
                ' The trimmed ControlId is looked up in MyReportControlTag. A Nothing or empty
                ' result means the control was not matched, and the row is skipped without a
                ' message being set here.
                MyTempDataTable = Validate_Column(MyReportControlTag,
                                                  MyExcelDataTable.Rows(intRowNo)(0).ToString.Trim, "ControlId", intRowNo)
                If MyTempDataTable Is Nothing Then
                    Continue For
                End If
                If MyTempDataTable.Rows.Count = 0 Then
                    Continue For
                End If
                ' The control's table and column, which the header text below is looked up by.
                lngTableId = MyTempDataTable.Rows(0)("TableId") : intColNo = MyTempDataTable.Rows(0)("ColumnNo") : strTableType = MyTempDataTable.Rows(0)("TableType") & ""
                ' Val turns a blank or non-numeric SummaryTableRows into 0, and appending "" turns
                ' a DBNull SummarySectionDisplay into an empty string. Both values choose the
                ' header row further down.
                intSummaryTableRows = Val(MyTempDataTable.Rows(0)("SummaryTableRows") & "") : strSummarySectionDisplay = MyTempDataTable.Rows(0)("SummarySectionDisplay") & ""
                lngControlTagId = 0
                ' The result has three meanings: -1 rejects the row, 0 means no existing tag so an
                ' Insert is done below, and a positive value is the ControlTagId to Update.
                lngControlTagId = Validate_ControlTagId(intRowNo, 1)
                If lngControlTagId = -1 Then
                    Continue For
                End If
                If Not MyTempDataTable Is Nothing Then
                    MyTempDataTable.Dispose()
                End If
                ' Column 2 holds the UnitId. It is checked against MyUnitDataTable and later
                ' written into both the tag row and the header row.
                MyTempDataTable = Validate_Column(MyUnitDataTable,
                                                  MyExcelDataTable.Rows(intRowNo)(2).ToString.Trim, "UnitId", intRowNo)
                If MyTempDataTable Is Nothing Then
                    Continue For
                End If
                If MyTempDataTable.Rows.Count = 0 Then
                    Continue For
                End If
                If Not MyTempDataTable Is Nothing Then
                    MyTempDataTable.Dispose()
                End If
                'Validate Product Id
                If Not MyProductDataTable Is Nothing Then
                    ' The product in column 4 is checked only when a product table is loaded and
                    ' has rows; otherwise column 4 goes into the queries unchecked.
                    If MyProductDataTable.Rows.Count > 0 Then
                        MyTempDataTable = Validate_Column(MyProductDataTable,
                                                      MyExcelDataTable.Rows(intRowNo)(4).ToString.Trim, "ProductId", intRowNo)
                        If MyTempDataTable Is Nothing Then
                            Continue For
                        End If
                        If MyTempDataTable.Rows.Count = 0 Then
                            Continue For
                        End If
                    End If
                End If
                ' This is reset for each row so that a TagConfigId from an earlier row cannot
                ' carry over.
                lngTagConfigId = 0
                If Not MyExcelDataTable.Rows(intRowNo)(7).ToString.Trim & "" = String.Empty Then
                    If Not MyTempDataTable Is Nothing Then
                        MyTempDataTable.Dispose()
                    End If
                    Try
                        ' Single quotes are doubled so a quote inside the path does not end the
                        ' filter literal. CopyToDataTable throws when nothing matches, which the
                        ' Catch turns into "Invalid Tag Path". When several rows share a path, the
                        ' first one's TagConfigId is used.
                        MyTempDataTable = MyTagConfigurationDataTable.Select("TagPath='" &
                                                                    MyExcelDataTable.Rows(intRowNo)(7).ToString.Trim.Replace("'", "''") & "'").CopyToDataTable
                    Catch ex As Exception
                        MyTempDataTable = Nothing
                        MyExcelDataTable.Rows(intRowNo)("ImportError") = "Invalid Tag Path"
                        MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(intRowNo))
                    End Try
                    If MyTempDataTable Is Nothing Then
                        Continue For
                    End If
                    If MyTempDataTable.Rows.Count = 0 Then
                        Continue For
                    End If
                    lngTagConfigId = MyTempDataTable.Rows(0)("TagConfigId")
                Else
                    MyExcelDataTable.Rows(intRowNo)("ImportError") = "Tag Path Cannot be Blank"
                    MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(intRowNo))
                    Continue For
                End If
                ' This catches a matched tag row whose TagConfigId is 0, which cannot be linked.
                If lngTagConfigId = 0 Then
                    MyExcelDataTable.Rows(intRowNo)("ImportError") = "Cannot Find Tag Config id from TagPath"
                    MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(intRowNo))
                    Continue For
                End If
                'validate Tag Access
                If Not MyExcelDataTable.Rows(intRowNo)(8).ToString.Trim & "" = String.Empty Then
                    ' The value must be exactly "N" or "S", compared case-sensitively and
                    ' untrimmed, although the blank test above trims. A blank value becomes "N".
                    If (MyExcelDataTable.Rows(intRowNo)(8) & "" <> "N") _
                        And (MyExcelDataTable.Rows(intRowNo)(8) & "" <> "S") Then
                        MyExcelDataTable.Rows(intRowNo)("ImportError") = "Invalid Value for Tag Type"
                        MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(intRowNo))
                        Continue For
                    End If
                Else
                    ' The default is written back into the row so that the Insert or Update below
                    ' stores "N" rather than an empty value.
                    MyExcelDataTable.Rows(intRowNo)(8) = "N"
                End If
                'validate Tag Visible
                If Not MyExcelDataTable.Rows(intRowNo)(9).ToString & "" = String.Empty Then
                    ' A blank visibility value is allowed and stored as empty. Otherwise the text
                    ' must be exactly "0" or "1", so a value such as 1.0 is rejected even though
                    ' it is numeric.
                    If Not IsNumeric(MyExcelDataTable.Rows(intRowNo)(9)) Then
                        MyExcelDataTable.Rows(intRowNo)("ImportError") = "Tag Status should be numeric value"
                        MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(intRowNo))
                        Continue For
                    Else
                        If (MyExcelDataTable.Rows(intRowNo)(9).ToString <> "0") And
                            (MyExcelDataTable.Rows(intRowNo)(9).ToString <> "1") Then
                            MyExcelDataTable.Rows(intRowNo)("ImportError") = "Tag Visible should have value either 0 or 1"
                            MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(intRowNo))
                            Continue For
                        End If
                    End If
                End If
                'Validate Tag Resolution
                If Not MyExcelDataTable.Rows(intRowNo)(10).ToString & "" = String.Empty Then
                    ' Column 10 follows the same rules as visibility but allows the text 0, 1, 2
                    ' or 3. A blank value is kept as empty.
                    If Not IsNumeric(MyExcelDataTable.Rows(intRowNo)(10)) Then
                        MyExcelDataTable.Rows(intRowNo)("ImportError") = "Tag Resolution should be numeric value"
                        MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(intRowNo))
                        Continue For
                    Else
                        If (MyExcelDataTable.Rows(intRowNo)(10).ToString <> "0") And
                            (MyExcelDataTable.Rows(intRowNo)(10).ToString <> "1") And
                            (MyExcelDataTable.Rows(intRowNo)(10).ToString <> "2") And
                            (MyExcelDataTable.Rows(intRowNo)(10).ToString <> "3") Then
                            MyExcelDataTable.Rows(intRowNo)("ImportError") = "Tag Visible should have value either 0 or 1 or 2 or 3"
                            MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(intRowNo))
                            Continue For
                        End If
                    End If
                End If
                'Validate Control Fonts
                If Not MyExcelDataTable.Rows(intRowNo)(11).ToString & "" = String.Empty Then
                    ' A non-blank font must pass CheckFonts. A blank font is replaced with "Arial,
                    ' 9.75pt" so that every saved row has a font.
                    If Not CheckFonts(MyExcelDataTable.Rows(intRowNo)(11)) Then
                        MyExcelDataTable.Rows(intRowNo)("ImportError") = "Invalid Font Style"
                        MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(intRowNo))
                        Continue For
                    End If
                Else
                    MyExcelDataTable.Rows(intRowNo)(11) = "Arial, 9.75pt"
                End If
                'Validate Control Color
                If Not MyExcelDataTable.Rows(intRowNo)(12).ToString & "" = String.Empty Then
                    ' A non-blank color must pass CheckColor. A blank color is replaced with
                    ' "Black" before saving.
                    If Not CheckColor(MyExcelDataTable.Rows(intRowNo)(12)) Then
                        MyExcelDataTable.Rows(intRowNo)("ImportError") = "Invalid Font Color"
                        MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(intRowNo))
                        Continue For
                    End If
                Else
                    MyExcelDataTable.Rows(intRowNo)(12) = "Black"
                End If
                'Validate Replace Text Condition
                strTempString = ValidateFormulaField(MyExcelDataTable.Rows(intRowNo)(13).ToString, "T")
                If strTempString <> String.Empty Then
                    MyExcelDataTable.Rows(intRowNo)("ImportError") = strTempString
                    MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(intRowNo))
                    Continue For
                End If
                'Validate Replace Font Condition
                strTempString = ValidateFormulaField(MyExcelDataTable.Rows(intRowNo)(14).ToString, "F")
                If strTempString <> String.Empty Then
                    MyExcelDataTable.Rows(intRowNo)("ImportError") = strTempString
                    MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(intRowNo))
                    Continue For
                End If
                'Validate Replace Color Condition
                strTempString = ValidateFormulaField(MyExcelDataTable.Rows(intRowNo)(15).ToString, "C")
                If strTempString <> String.Empty Then
                    MyExcelDataTable.Rows(intRowNo)("ImportError") = strTempString
                    MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(intRowNo))
                    Continue For
                End If
                ' Get the Row No for Data Filters 
                If Not MyTempDataTable1 Is Nothing Then
                    MyTempDataTable1.Dispose()
                End If
                ' This chooses which header row of the column to look in. DAT tables use row 0.
                ' SUT tables use row 0 when SummarySectionDisplay is "B", and otherwise the row
                ' just after the summary rows; for example, SummaryTableRows = 3 gives row 3.
                If strTableType = "DAT" Then
                    intDataFilterRowNo = 0
                ElseIf strTableType = "SUT" Then
                    If strSummarySectionDisplay = "B" Then
                        intDataFilterRowNo = 0
                    Else
                        intDataFilterRowNo = intSummaryTableRows
                    End If
                End If
                Try
                    ' This looks for the header cell in the same table, column and row whose unit
                    ' matches or is NULL and whose product matches or is 0. Sorting by
                    ' ControlTagId DESC puts a header cell that already has a tag id ahead of one
                    ' with a null id, so row 0 is the header to update when one exists.
                    MyTempDataTable1 = MyReportTableHeaderDataTable.Select _
        ("TableId=" & lngTableId & " AND ColumnNo=" & intColNo & " AND RowNo=" & intDataFilterRowNo & " And (UnitId=" _
         & MyExcelDataTable.Rows(intRowNo)(2).ToString.Trim & " or UnitId IS NULL)" _
         & " And (ProductId=" & MyExcelDataTable.Rows(intRowNo)(4).ToString.Trim &
         " or ProductId=0)", "ControlTagId DESC").CopyToDataTable
                    ' Values are appended to "" so that a DBNull ControlId or ControlTagId reads
                    ' as 0 rather than throwing on conversion.
                    If MyTempDataTable1.Rows(0)("ControlId") & "" <> String.Empty Then
                        lngHeaderControlId = MyTempDataTable1.Rows(0)("ControlId")
                    Else
                        lngHeaderControlId = 0
                    End If
                    If MyTempDataTable1.Rows(0)("ControlTagId") & "" <> String.Empty Then
                        lngHeaderControlTagId = MyTempDataTable1.Rows(0)("ControlTagId")
                    Else
                        lngHeaderControlTagId = 0
                    End If
                Catch ex As Exception
                    Try
                        ' When the unit/product filter finds nothing, CopyToDataTable throws and
                        ' this fallback ignores unit and product. It takes the first header cell's
                        ' ControlId with tag id 0, so a new header text row is inserted for this
                        ' unit and product.
                        MyTempDataTable1 = MyReportTableHeaderDataTable.Select _
           ("TableId=" & lngTableId & " AND ColumnNo=" & intColNo & " AND RowNo=" & intDataFilterRowNo & "",
            "ControlTagId DESC").CopyToDataTable
                        lngHeaderControlId = MyTempDataTable1.Rows(0)("ControlId")
                        lngHeaderControlTagId = 0
                    Catch exy As Exception
                        ' When no header cell exists at all, both ids stay 0, and no header text
                        ' is written for this row.
                        lngHeaderControlId = 0
                        lngHeaderControlTagId = 0
                    End Try
                End Try
                '****************************
                'Save the data into Control Tag Index
                '******************************
                If lngControlTagId = 0 Then
                    strQuery = "Insert into Reports_Tables_Cells_Controls_Tags(ControlId,ReportId,UnitId,ProductId,TagConfigId,TagType,ControlVisibility" &
                    vbCrLf & "                     ,ControlFormat,ControlFonts,ControlColor,ReplaceTextCondition,ReplaceFontCondition,ReplaceColorCondition,CreatedBy,ModifedBy)"
                    strQuery = strQuery & " VALUES ('" & ReplaceStr1(MyExcelDataTable.Rows(intRowNo)(0) & "") & "'"
                    strQuery = strQuery & ",'" & strSource_Report_Id & "'"
                    strQuery = strQuery & ",'" & ReplaceStr1(MyExcelDataTable.Rows(intRowNo)(2) & "") & "'"
                    strQuery = strQuery & ",'" & ReplaceStr1(MyExcelDataTable.Rows(intRowNo)(4) & "") & "'"
                    strQuery = strQuery & ",'" & lngTagConfigId & "'"
                    strQuery = strQuery & ",'" & ReplaceStr1(MyExcelDataTable.Rows(intRowNo)(8) & "") & "'"
                    strQuery = strQuery & ",'" & MyExcelDataTable.Rows(intRowNo)(9) & "" & "'"
                    strQuery = strQuery & ",'" & MyExcelDataTable.Rows(intRowNo)(10) & "" & "'"
                    strQuery = strQuery & ",'" & ReplaceStr1(MyExcelDataTable.Rows(intRowNo)(11) & "") & "'"
                    strQuery = strQuery & ",'" & ReplaceStr1(MyExcelDataTable.Rows(intRowNo)(12) & "") & "'"
                    strQuery = strQuery & ",'" & ReplaceStr1(MyExcelDataTable.Rows(intRowNo)(13) & "") & "'"
                    strQuery = strQuery & ",'" & ReplaceStr1(MyExcelDataTable.Rows(intRowNo)(14) & "") & "'"
                    strQuery = strQuery & ",'" & ReplaceStr1(MyExcelDataTable.Rows(intRowNo)(15) & "") & "'"
                    strQuery = strQuery & ",'" & ReplaceStr1(strLoginName & "") & "'"
                    strQuery = strQuery & ",'" & ReplaceStr1(strLoginName & "") & "')"
                    If InsertSQLLiteRecordQuery(strQuery, strConfigDBName, False) = 0 Then
                        MyExcelDataTable.Rows(intRowNo)("ImportError") = "Error Saving Record"
                        MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(intRowNo))
                        Continue For
                    End If
                Else
                    'Update Data to Reports_Tables_Cells_Controls_Tags
                    If MyTempDataTable IsNot Nothing Then
                        MyTempDataTable.Dispose()
                    End If
                    ' The existing row is updated by its ControlTagId with every mapped column and
                    ' a ModifedDate built from TranslateDateTime(Now). TagConfigId is written
                    ' unquoted because it is numeric.
                    strQuery = "Update Reports_Tables_Cells_Controls_Tags Set TagConfigId=" & lngTagConfigId
                    strQuery = strQuery & ",UnitId='" & ReplaceStr1(MyExcelDataTable.Rows(intRowNo)(2) & "") & "'"
                    strQuery = strQuery & ",ProductId='" & ReplaceStr1(MyExcelDataTable.Rows(intRowNo)(4) & "") & "'"
                    strQuery = strQuery & ",TagType='" & ReplaceStr1(MyExcelDataTable.Rows(intRowNo)(8) & "") & "'"
                    strQuery = strQuery & ",ControlVisibility='" & ReplaceStr1(MyExcelDataTable.Rows(intRowNo)(9) & "") & "'"
                    strQuery = strQuery & ",ControlFormat='" & ReplaceStr1(MyExcelDataTable.Rows(intRowNo)(10) & "") & "'"
                    strQuery = strQuery & ",ControlFonts='" & ReplaceStr1(MyExcelDataTable.Rows(intRowNo)(11)) & "'"
                    strQuery = strQuery & ",ControlColor='" & ReplaceStr1(MyExcelDataTable.Rows(intRowNo)(12) & "") & "'"
                    strQuery = strQuery & ",ReplaceTextCondition='" & ReplaceStr1(MyExcelDataTable.Rows(intRowNo)(13) & "") & "'"
                    strQuery = strQuery & ",ReplaceFontCondition='" & ReplaceStr1(MyExcelDataTable.Rows(intRowNo)(14) & "") & "'"
                    strQuery = strQuery & ",ReplaceColorCondition='" & ReplaceStr1(MyExcelDataTable.Rows(intRowNo)(15) & "") & "'"
                    strQuery = strQuery & " ,ModifedDate = '" &
                        TranslateDateTime(Now.ToString) & "',ModifedBy = '" & ReplaceStr1(strLoginName) &
                        "' Where ControlTagId = " & lngControlTagId
                    ' A return value of 0 from UpdateSQLLiteTabelQuery is treated as a failure.
                    ' The row is then recorded and skipped, so its header text is not written.
                    If UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False) = 0 Then
                        MyExcelDataTable.Rows(intRowNo)("ImportError") = "Error Updating Record"
                        MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(intRowNo))
                        Continue For
                    End If
                End If
                ' Save the Header Control Tag Index
                If lngHeaderControlTagId = 0 And lngHeaderControlId > 0 Then
                    strQuery = "Insert into Reports_Tables_Cells_Controls_Tags(ControlId,ReportId,UnitId,ProductId" &
                vbCrLf & "                    ,ControlText,ControlFonts,ControlColor,CreatedBy,ModifedBy)"
                    strQuery = strQuery & " VALUES ('" & lngHeaderControlId & "'"
                    strQuery = strQuery & ",'" & strSource_Report_Id & "'"
                    strQuery = strQuery & ",'" & ReplaceStr1(MyExcelDataTable.Rows(intRowNo)(2) & "") & "'"
                    strQuery = strQuery & ",'" & ReplaceStr1(MyExcelDataTable.Rows(intRowNo)(4) & "") & "'"
                    strQuery = strQuery & ",'" & ReplaceStr1(MyExcelDataTable.Rows(intRowNo)(6) & "") & "'"
                    strQuery = strQuery & ",'" & ReplaceStr1(MyTempDataTable1.Rows(0)("ControlFonts") & "") & "'"
                    strQuery = strQuery & ",'" & ReplaceStr1(MyTempDataTable1.Rows(0)("ControlColor") & "") & "'"
                    strQuery = strQuery & ",'" & ReplaceStr1(strLoginName & "") & "'"
                    strQuery = strQuery & ",'" & ReplaceStr1(strLoginName & "") & "')"
                    ' If this insert fails, the row is added to the error table even though its
                    ' tag row above has already been saved. No Continue For follows, so processing
                    ' goes on to the cleanup.
                    If InsertSQLLiteRecordQuery(strQuery, strConfigDBName, False) = 0 Then
                        MyExcelDataTable.Rows(intRowNo)("ImportError") = "Error Saving Header Text Record"
                        MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(intRowNo))
                    End If
                ElseIf lngHeaderControlTagId > 0 And lngHeaderControlId > 0 Then
                    ' An existing header tag row gets the new unit, product and ControlText,
                    ' keeping the font and color of the matched header cell.
                    strQuery = "Update Reports_Tables_Cells_Controls_Tags Set UnitId='" & ReplaceStr1(MyExcelDataTable.Rows(intRowNo)(2) & "") & "'"
                    strQuery = strQuery & ",ProductId='" & ReplaceStr1(MyExcelDataTable.Rows(intRowNo)(4) & "") & "'"
                    strQuery = strQuery & ",ControlText='" & ReplaceStr1(MyExcelDataTable.Rows(intRowNo)(6) & "") & "'"
                    strQuery = strQuery & ",ControlFonts='" & ReplaceStr1(MyTempDataTable1.Rows(0)("ControlFonts") & "") & "'"
                    strQuery = strQuery & ",ControlColor='" & ReplaceStr1(MyTempDataTable1.Rows(0)("ControlColor") & "") & "'"
                    strQuery = strQuery & " ,ModifedDate = '" &
                        TranslateDateTime(Now.ToString) & "',ModifedBy = '" & ReplaceStr1(strLoginName) &
                        "' Where ControlTagId = " & lngHeaderControlTagId
                    If UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False) = 0 Then
                        MyExcelDataTable.Rows(intRowNo)("ImportError") = "Error Header Text"
                        MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(intRowNo))
                        Continue For
                    End If
                End If
                ' MyTempDataTable1 is disposed at the end of each row so that the next row's
                ' header lookup starts fresh.
                If Not MyTempDataTable1 Is Nothing Then
                    MyTempDataTable1.Dispose()
                End If
            Catch ex As Exception
                ' Any exception not handled above, such as a missing column in a lookup row, is
                ' stored with its message so the row still appears in the error table.
                MyExcelDataTable.Rows(intRowNo)("ImportError") = "For loop Error: - " & ex.Message
                MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(intRowNo))
                Continue For
            End Try
        Next
    End Sub


End Class
