' Builds the tag mapping table for a report form: for each distinct report control of the
' requested kind, it adds one row per unit and, where products apply, one per unit-and-product
' pair. Each row holds the tag path, formatting and display text. The method reads and overwrites
' form-level fields rather than passing values in, including MyTagConfigurationDataTable,
' MyReportControlTag, MyProductDataTable, MyReportTableHeaderDataTable, strSource_Report_Id and
' strConfigDBName. Those fields must be loaded before it is called. Lookups that find no rows go
' through CopyToDataTable, which throws on an empty row set, so each fallback from specific to
' generic data is written as a nested Try/Catch.
Imports Microsoft.Win32.TaskScheduler
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.IO
Imports AldeBex_Class
Imports AldeBex_Class.modReportFunctions
Imports AldeBex_Class.modSQLite
Imports System.Runtime.InteropServices
Imports System.Net.Mail
Partial Public Class Tag_Import
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' strType picks the control family: "RT" picks tag, alarm, audit and batch controls, and any
    ''' other value picks the aggregate controls. "RT" also resolves header text and "SS" replaces
    ''' the text with the control-type name. The function returns the filled MyTagDataTable, or
    ''' Nothing whenever it stops early.
    ''' </summary>
    Private Function Download_Tag_Maping_List(ByVal strType As String) As DataTable
        ' Any exception that reaches the outer Catch is swallowed, so the caller receives Nothing
        ' and no message is shown.
        Try
            ' Without tag configuration no tag path can be resolved, so the method stops here. An
            ' existing but empty configuration table is disposed before returning Nothing.
            If MyTagConfigurationDataTable Is Nothing OrElse MyTagConfigurationDataTable.Rows.Count = 0 Then
                MsgBox("TAGS ARE NOT CONFIGURED YET", MsgBoxStyle.Information)
                If Not (MyTagConfigurationDataTable Is Nothing) Then
                    MyTagConfigurationDataTable.Dispose()
                End If
                Exit Function
            End If

            ' The result table is re-created on every call, replacing whatever the field held. The
            ' integer and string column types matter later, since values assigned to
            ' ControlVisibility and ControlFormat must fit Int16.
            MyTagDataTable = New DataTable
            MyTagDataTable.Columns.Add("ControlId", GetType(Int64))
            MyTagDataTable.Columns.Add("ControlTagId", GetType(Int64))
            MyTagDataTable.Columns.Add("UnitId", GetType(Int64))
            MyTagDataTable.Columns.Add("UnitName", GetType(String))
            MyTagDataTable.Columns.Add("ProductId", GetType(Int64))
            MyTagDataTable.Columns.Add("ProductName", GetType(String))
            MyTagDataTable.Columns.Add("ControlText", GetType(String))
            MyTagDataTable.Columns.Add("TagPath", GetType(String))
            MyTagDataTable.Columns.Add("TagType", GetType(String))
            MyTagDataTable.Columns.Add("ControlVisibility", GetType(Int16))
            MyTagDataTable.Columns.Add("ControlFormat", GetType(Int16))
            MyTagDataTable.Columns.Add("ControlFonts", GetType(String))
            MyTagDataTable.Columns.Add("ControlColor", GetType(String))
            MyTagDataTable.Columns.Add("ReplaceTextCondition", GetType(String))
            MyTagDataTable.Columns.Add("ReplaceFontCondition", GetType(String))
            MyTagDataTable.Columns.Add("ReplaceColorCondition", GetType(String))

            'Get Report Configuration Data
            strQuery = "Select UnitId,ProductId from Reports Where ReportId='" & Replace(strSource_Report_Id, "'", "''") & "'"
            ' Single quotes in the report id are doubled so that it stays one SQL literal; for
            ' example, A'1 becomes 'A''1'.
            MyTempDataTable = modSQLite.GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
            ' Both filters are reset before reading. If the query returns Nothing they stay empty.
            ' Rows(0) is read directly, so an empty result throws and ends up in the outer Catch.
            strUnitIds = String.Empty : strProductIds = String.Empty
            If Not (MyTempDataTable Is Nothing) Then
                'Get Unit Filter
                strUnitIds = MyTempDataTable.Rows(0)("UnitId")
                'Get Product Filter
                strProductIds = MyTempDataTable.Rows(0)("ProductId")
            End If

            'Get Control Property Configuration Data
            strQuery = PopulateUnitQuery()
            ' The candidate units come from the configuration database. With none configured,
            ' every table built so far is disposed and the method returns Nothing.
            MyUnitDataTable = modSQLite.GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
            If MyUnitDataTable Is Nothing OrElse MyUnitDataTable.Rows.Count = 0 Then
                MsgBox("UNIT Not CONFIGURED", MsgBoxStyle.Information)
                If Not (MyTagConfigurationDataTable Is Nothing) Then
                    MyTagConfigurationDataTable.Dispose()
                End If
                If Not (MyTagDataTable Is Nothing) Then
                    MyTagDataTable.Dispose()
                End If
                If Not (MyUnitDataTable Is Nothing) Then
                    MyUnitDataTable.Dispose()
                End If
                Exit Function
            End If
            ' "All" means no unit restriction. Any other value is spliced as a list into an IN
            ' filter; for example, "3,5" gives UnitId in (3,5).
            If strUnitIds <> "All" Then
                If Not MyUnitDataTable Is Nothing Then
                    If MyUnitDataTable.Rows.Count > 0 Then
                        ' A malformed list, or a list that matches no unit, makes Select or
                        ' CopyToDataTable throw. The user then sees the message and Nothing is
                        ' returned.
                        Try
                            MyUnitDataTable = MyUnitDataTable.Select("UnitId in (" & strUnitIds & ")").CopyToDataTable
                        Catch ex As Exception
                            MsgBox("ERROR FILTERING UNIT" & vbCrLf & ex.Message, MsgBoxStyle.Information)
                            Exit Function
                        End Try
                    End If
                End If
            End If

            strQuery = String.Empty
            ' The filter compares ControlType with the string form of each Control_Type member,
            ' combined with Or. The parentheses keep the group self-contained.
            If strType = "RT" Then
                strQuery &= " (ControlType='" & Control_Type.TagId & "' Or ControlType='" & Control_Type.AlarmTag & "' Or ControlType='" & Control_Type.AuditTag & "'
                        Or ControlType='" & Control_Type.Batch_Tag & "')"
            Else
                strQuery &= " (ControlType='" & Control_Type.AvgValue & "' Or ControlType='" & Control_Type.MaxValue & "' Or ControlType='" & Control_Type.MinValue & "'
                        Or ControlType='" & Control_Type.SumValue & "' Or ControlType='" & Control_Type.MKTValue & "')"
            End If

            ' Rows are taken in table, row and column order. If no control matches,
            ' CopyToDataTable throws and the outer Catch returns Nothing.
            MyReportTagDataTable = MyReportControlTag.Select(strQuery, "TableSrNo,RowNo,ColumnNo").CopyToDataTable
            If Not (MyReportTagDataTable Is Nothing) Then
                ' The view is sorted before the distinct projection, so the ControlId list below
                ' follows the report layout order.
                MyReportTagDataTable.DefaultView.Sort = "TableSrNo,RowNo,ColumnNo"
                'Get Distinct ControlId
                MyTempDataTable = MyReportTagDataTable.DefaultView.ToTable(True, "ControlId")
                ' Loop nesting fixes the output order: by control, then by unit, then by product.
                For IntControlLoop As Integer = 0 To MyTempDataTable.Rows.Count - 1
                    With MyUnitDataTable
                        For intRowNum = 0 To .Rows.Count - 1
                            Try
                                ' intProductLoopCount is an inclusive upper bound. Setting it to 0
                                ' with no filtered products still gives exactly one pass, which
                                ' produces a unit-only row with ProductId 0.
                                If MyProductDataTable Is Nothing OrElse MyProductDataTable.Rows.Count = 0 Then
                                    intProductLoopCount = 0
                                Else
                                    ' UnitIds holds a comma-separated list, so both sides are
                                    ' wrapped in commas to match whole ids only. For example,
                                    ' ",2,7,12," matches "%,7,%", while unit 1 does not falsely
                                    ' match ",12,".
                                    strQuery1 = "(',' +  UnitIds + ',') like '%," & MyUnitDataTable.Rows(intRowNum)("UnitId") & ",%'"
                                    If strProductIds <> String.Empty Then
                                        strQuery1 &= " AND ProductId IN (" & strProductIds & ")"
                                    End If
                                    MyFilteredProductDataTable = MyProductDataTable.Select(strQuery1).CopyToDataTable
                                    ' Three matched products give a bound of 2, so the loop runs
                                    ' over rows 0 to 2.
                                    intProductLoopCount = MyFilteredProductDataTable.Rows.Count - 1
                                End If
                            Catch ex As Exception
                                ' No product matches for this unit, so CopyToDataTable throws. The
                                ' filtered table is cleared so the row is treated as unit-only.
                                intProductLoopCount = 0
                                MyFilteredProductDataTable = Nothing
                            End Try
                            With MyFilteredProductDataTable
                                For intProductRow = 0 To intProductLoopCount
                                    ' A blank row is appended and then filled field by field
                                    ' through the last-row index, so only the newest row is
                                    ' written.
                                    MyTagDataTable.Rows.Add()
                                    'Populate Control ID
                                    MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ControlId") = MyTempDataTable.Rows(IntControlLoop)("ControlId")
                                    MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("UnitId") = MyUnitDataTable.Rows(intRowNum)("UnitId")
                                    MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("UnitName") = MyUnitDataTable.Rows(intRowNum)("UnitName")
                                    ' If a product is present, the product-specific tag row is
                                    ' looked up first.
                                    If Not MyFilteredProductDataTable Is Nothing AndAlso MyFilteredProductDataTable.Rows.Count > 0 Then
                                        MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ProductId") = MyFilteredProductDataTable.Rows(intProductRow)("ProductId")
                                        MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ProductName") = MyFilteredProductDataTable.Rows(intProductRow)("ProductName")
                                        Try
                                            'Check Product Condition
                                            strQuery = "ControlId=" & MyTempDataTable.Rows(IntControlLoop)("ControlId") & " AND (UnitId=" & MyUnitDataTable.Rows(intRowNum)("UnitId") & ")  AND (ProductId=" & MyFilteredProductDataTable.Rows(intProductRow)("ProductId") & ")"
                                            ' Sorting by ControlTagId descending makes Rows(0) the
                                            ' highest-numbered match whenever several tag rows
                                            ' qualify.
                                            MyTempDataTable1 = MyReportTagDataTable.Select(strQuery, "ControlTagId Desc").CopyToDataTable

                                        Catch ex As Exception
                                            ' If no exact unit-and-product match exists, the
                                            ' lookup falls back to the generic tag row, where the
                                            ' unit is null or 0 and the product is 0. If that also
                                            ' finds nothing, the row gets defaults.
                                            strQuery = "ControlId=" & MyTempDataTable.Rows(IntControlLoop)("ControlId") & " AND (UnitId IS NULL or UnitId = 0) AND (ProductId = 0)"
                                            Try
                                                MyTempDataTable1 = MyReportTagDataTable.Select(strQuery, "ControlTagId Desc").CopyToDataTable
                                            Catch ex1 As Exception
                                                MyTempDataTable1 = Nothing
                                            End Try
                                        End Try
                                    Else
                                        MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ProductId") = 0
                                        MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ProductName") = String.Empty
                                        Try
                                            'Check Product Condition
                                            strQuery = "ControlId=" & MyTempDataTable.Rows(IntControlLoop)("ControlId") & " AND (UnitId=" & MyUnitDataTable.Rows(intRowNum)("UnitId") & ")"
                                            MyTempDataTable1 = MyReportTagDataTable.Select(strQuery, "ControlTagId Desc").CopyToDataTable

                                        Catch ex As Exception
                                            strQuery = "ControlId=" & MyTempDataTable.Rows(IntControlLoop)("ControlId") & " AND (UnitId IS NULL or UnitId = 0)"
                                            Try
                                                MyTempDataTable1 = MyReportTagDataTable.Select(strQuery, "ControlTagId Desc").CopyToDataTable
                                            Catch ex1 As Exception
                                                MyTempDataTable1 = Nothing
                                            End Try
                                        End Try
                                    End If
                                    ' If no tag row matched at any level, the defaults below are
                                    ' written: tag type "N", visible, format 0, Arial 9.75pt
                                    ' black, and empty text and conditions.
                                    If MyTempDataTable1 Is Nothing Then
                                        'Populate Control Tag ID

                                        MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ControlTagId") = 0
                                        'Populate TAG PATH
                                        MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("TagPath") = String.Empty
                                        'Populate Tag Type
                                        MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("TagType") = "N"
                                        'Populate TAg visibility
                                        MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ControlVisibility") = 1
                                        'Populate Format
                                        MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ControlFormat") = 0
                                        'Populate Control Font
                                        MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ControlFonts") = "Arial, 9.75pt"
                                        'Populate Control Color
                                        MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ControlColor") = "Black"
                                        'Populate Control Text
                                        MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ControlText") = String.Empty
                                        'Populate Replace Text Condition
                                        MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ReplaceTextCondition") = String.Empty
                                        'Populate Replace Font Condition
                                        MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ReplaceFontCondition") = String.Empty
                                        'Populate Replace Color Condition
                                        MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ReplaceColorCondition") = String.Empty
                                    Else
                                        'Populate Control Tag ID
                                        MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ControlTagId") = MyTempDataTable1.Rows(0)("ControlTagId")

                                        'Populate TAG PATH
                                        Try
                                            ' Concatenating with "" turns a DBNull TagConfigId
                                            ' into an empty string, which yields an empty path. A
                                            ' config id with no configuration row throws, and the
                                            ' Catch also leaves the path empty.
                                            If (MyTempDataTable1.Rows(0)("TagConfigId") & "") <> String.Empty Then
                                                MyTempDataTable2 = MyTagConfigurationDataTable.Select("TagConfigId=" & MyTempDataTable1.Rows(0)("TagConfigId")).CopyToDataTable
                                                MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("TagPath") = MyTempDataTable2.Rows(0)("TagPath")
                                            Else
                                                MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("TagPath") = String.Empty
                                            End If
                                        Catch ex As Exception
                                            MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("TagPath") = String.Empty
                                        End Try

                                        'Populate Tag Type
                                        MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("TagType") = MyTempDataTable1.Rows(0)("TagType")
                                        'Populate TAG visibility
                                        MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ControlVisibility") = MyTempDataTable1.Rows(0)("ControlVisibility")
                                        'Populate Format
                                        If IsNumeric(MyTempDataTable1.Rows(0)("ControlFormat")) Then
                                            MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ControlFormat") = MyTempDataTable1.Rows(0)("ControlFormat")
                                        Else
                                            MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ControlFormat") = 0
                                        End If
                                        'Populate Control Font
                                        MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ControlFonts") = MyTempDataTable1.Rows(0)("ControlFonts")
                                        'Populate Control Color
                                        MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ControlColor") = MyTempDataTable1.Rows(0)("ControlColor")
                                        'Populate Replace Text Condition
                                        MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ReplaceTextCondition") = MyTempDataTable1.Rows(0)("ReplaceTextCondition") & ""
                                        'Populate Replace Font Condition
                                        MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ReplaceFontCondition") = MyTempDataTable1.Rows(0)("ReplaceFontCondition") & ""
                                        'Populate Replace Color Condition
                                        MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ReplaceColorCondition") = MyTempDataTable1.Rows(0)("ReplaceColorCondition") & ""
                                        If strType = "RT" Then
                                            ' MyTempDataTable2 may still hold the
                                            ' tag-configuration lookup, so it is disposed before
                                            ' being reused for the header lookup.
                                            If Not (MyTempDataTable2 Is Nothing) Then
                                                MyTempDataTable2.Dispose()
                                            End If
                                            ' intDataFilterRowNo chooses which header row supplies
                                            ' the text. For DAT tables it is row 0. For SUT tables
                                            ' it is row 0 when SummarySectionDisplay is "B" or
                                            ' "BS", and SummaryTableRows otherwise. For SPT tables
                                            ' it is the row above the control; for example, RowNo
                                            ' 4 gives row 3. Any other table type keeps the value
                                            ' already held in the field.
                                            If MyTempDataTable1.Rows(0)("TableType") = "DAT" Then
                                                intDataFilterRowNo = 0
                                            ElseIf MyTempDataTable1.Rows(0)("TableType") = "SUT" Then
                                                If MyTempDataTable1.Rows(0)("SummarySectionDisplay") = "B" Or MyTempDataTable1.Rows(0)("SummarySectionDisplay") = "BS" Then
                                                    intDataFilterRowNo = 0
                                                Else
                                                    intDataFilterRowNo = MyTempDataTable1.Rows(0)("SummaryTableRows")
                                                End If
                                            ElseIf MyTempDataTable1.Rows(0)("TableType") = "SPT" Then
                                                intDataFilterRowNo = MyTempDataTable1.Rows(0)("RowNo") - 1
                                            End If
                                            ' The product-specific header path runs only when the
                                            ' bound is above 0, that is, when at least two
                                            ' products matched. With exactly one product, the
                                            ' unit-level lookup in the Else branch is used.
                                            If intProductLoopCount > 0 Then
                                                'Filtered by Product Id
                                                'If not Found Then Get Data from Table Header where UnitId is Null
                                                Try
                                                    ' Header text is looked up in three steps: first for
                                                    ' this unit and product, then for the generic header
                                                    ' with no unit and product 0, and finally the
                                                    ' control's own ControlText.
                                                    MyTempDataTable2 = MyReportTableHeaderDataTable.Select("TableId=" & MyTempDataTable1.Rows(0)("TableId") & " And 
                                        ColumnNo=" & MyTempDataTable1.Rows(0)("ColumnNo") & " AND RowNo=" & intDataFilterRowNo & " And UnitId=" & MyUnitDataTable.Rows(intRowNum)("UnitId") & " And ProductId=" & MyFilteredProductDataTable.Rows(intProductRow)("ProductId")).CopyToDataTable
                                                    MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ControlText") = MyTempDataTable2.Rows(0)("ControlText")
                                                Catch ex As Exception
                                                    Try
                                                        MyTempDataTable2 = MyReportTableHeaderDataTable.Select("TableId=" & MyTempDataTable1.Rows(0)("TableId") & " And 
                                            ColumnNo=" & MyTempDataTable1.Rows(0)("ColumnNo") & " AND RowNo=" & intDataFilterRowNo & " And (UnitId IS NULL or UnitId = 0) And (ProductId = 0)").CopyToDataTable
                                                        MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ControlText") = MyTempDataTable2.Rows(0)("ControlText")
                                                    Catch ex1 As Exception
                                                        MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ControlText") = MyTempDataTable1.Rows(0)("ControlText") & ""
                                                    End Try
                                                End Try
                                            Else
                                                Try
                                                    'Check Table Tag Unit Wise
                                                    MyTempDataTable2 = MyReportTableHeaderDataTable.Select("TableId=" & MyTempDataTable1.Rows(0)("TableId") & " And 
                                ColumnNo=" & MyTempDataTable1.Rows(0)("ColumnNo") & " AND RowNo=" & intDataFilterRowNo & " And UnitId=" & MyUnitDataTable.Rows(intRowNum)("UnitId")).CopyToDataTable
                                                    MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ControlText") = MyTempDataTable2.Rows(0)("ControlText")
                                                Catch ex As Exception
                                                    Try
                                                        MyTempDataTable2 = MyReportTableHeaderDataTable.Select("TableId=" & MyTempDataTable1.Rows(0)("TableId") & " And 
                                ColumnNo=" & MyTempDataTable1.Rows(0)("ColumnNo") & " AND RowNo=" & intDataFilterRowNo & " And (UnitId IS NULL or UnitId = 0)").CopyToDataTable
                                                        MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ControlText") = MyTempDataTable2.Rows(0)("ControlText")
                                                    Catch ex1 As Exception
                                                        MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ControlText") = MyTempDataTable1.Rows(0)("ControlText") & ""
                                                    End Try
                                                End Try
                                            End If
                                        End If
                                        ' For "SS", any text set earlier is overwritten with the
                                        ' value GetControlType returns for the control's type.
                                        ' Other non-"RT" types leave ControlText unassigned.
                                        If strType = "SS" Then
                                            MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ControlText") = modReportFunctions.GetControlType(MyTempDataTable1.Rows(0)("ControlType"))
                                        End If
                                    End If
                                Next
                            End With
                        Next

                    End With
                Next

                'Return Report Control Tag
                If Not (MyTagDataTable Is Nothing) Then
                    ' All added rows are marked Unchanged, so the returned table reports no
                    ' pending changes.
                    MyTagDataTable.AcceptChanges()
                End If
                Return MyTagDataTable
            Else
                ' This branch releases the tables built so far and returns Nothing.
                If Not (MyTagConfigurationDataTable Is Nothing) Then
                    MyTagConfigurationDataTable.Dispose()
                End If
                If Not (MyTagDataTable Is Nothing) Then
                    MyTagDataTable.Dispose()
                End If
                If Not (MyUnitDataTable Is Nothing) Then
                    MyUnitDataTable.Dispose()
                End If
                If Not (MyReportTagDataTable Is Nothing) Then
                    MyReportTagDataTable.Dispose()
                End If
                Exit Function
            End If
        Catch ex As Exception

        End Try
    End Function

End Class
