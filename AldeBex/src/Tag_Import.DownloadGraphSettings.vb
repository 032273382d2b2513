' Builds one flat table of chart settings for the source report, with a row for every combination
' of graph control, unit and product, read from the SQLite configuration database named by
' strConfigDBName. Download_Graph_Settings first checks that tags and units exist and narrows the
' units to those stored on the report. It then loads every graph control in the report's DS
' section and crosses the distinct controls with the units and with the products that list each
' unit. For each row it takes the matching settings row with the highest ControlTagId and copies
' its fields, putting defaults in some blank fields. It works through form-level fields of
' Tag_Import (query strings, DataTables, loop counters and MyProductDataTable, which is only read
' here) and returns Nothing whenever a step stops early or throws.
Imports AldeBex_Class

Partial Public Class Tag_Import
    Inherits Form

    ''' <summary>
    ''' Returns MyTagDataTable, holding one row per control, unit and product with ids, names and
    ''' copied graph settings, or Nothing after any early exit or exception.
    ''' </summary>
    Private Function Download_Graph_Settings() As DataTable
        ' Set first so that every Exit Function and the silent outer Catch return Nothing; only
        ' the Return at the end yields a table.
        Download_Graph_Settings = Nothing
        Try
            ' Tag_Configuration is read only to confirm that tags exist; this method uses the
            ' result for nothing else except disposing it on the early exits.
            strQuery = "Select * from Tag_Configuration"

            MyTagConfigurationDataTable = modSQLite.GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)

            ' A failed query (Nothing) and an empty Tag_Configuration both stop here with a
            ' message, so no graph rows are built without configured tags.
            If MyTagConfigurationDataTable Is Nothing OrElse MyTagConfigurationDataTable.Rows.Count = 0 Then
                MsgBox("TAGS ARE NOT CONFIGURED YET", MsgBoxStyle.Information)
                If MyTagConfigurationDataTable IsNot Nothing Then MyTagConfigurationDataTable.Dispose()
                Exit Function
            End If

            ' A new output table on each call. Most setting columns take the same-named column of
            ' the graph query below, but GraphControlTitle takes ControlText and Axis_X_TagPath
            ' takes TC.TagPath; the ids and names come from the unit and product tables.
            MyTagDataTable = New DataTable
            MyTagDataTable.Columns.Add("ControlId", GetType(Int64))
            MyTagDataTable.Columns.Add("ControlTagId", GetType(Int64))
            MyTagDataTable.Columns.Add("UnitId", GetType(Int64))
            MyTagDataTable.Columns.Add("UnitName", GetType(String))
            MyTagDataTable.Columns.Add("ProductId", GetType(Int64))
            MyTagDataTable.Columns.Add("ProductName", GetType(String))
            MyTagDataTable.Columns.Add("GraphControlTitle", GetType(String))
            MyTagDataTable.Columns.Add("GraphType", GetType(String))
            MyTagDataTable.Columns.Add("GraphTitle", GetType(String))
            MyTagDataTable.Columns.Add("Axis_Y_P_Limit_Display", GetType(Int16))
            MyTagDataTable.Columns.Add("Axis_Y_P_Title", GetType(String))
            MyTagDataTable.Columns.Add("Axis_Y_P_Upper_Limt", GetType(Double))
            MyTagDataTable.Columns.Add("Axis_Y_P_Lower_Limt", GetType(Double))
            MyTagDataTable.Columns.Add("Axis_Y_S_Limit_Display", GetType(Int16))
            MyTagDataTable.Columns.Add("Axis_Y_S_Title", GetType(String))
            MyTagDataTable.Columns.Add("Axis_Y_S_Upper_Limt", GetType(Double))
            MyTagDataTable.Columns.Add("Axis_Y_S_Lower_Limt", GetType(Double))
            MyTagDataTable.Columns.Add("Axis_X_Title", GetType(String))
            MyTagDataTable.Columns.Add("Axis_X_TagPath", GetType(String))
            MyTagDataTable.Columns.Add("Upper_Safety_Limit_Title", GetType(String))
            MyTagDataTable.Columns.Add("Upper_Safety_Limit", GetType(Double))
            MyTagDataTable.Columns.Add("Lower_Safety_Limit_Title", GetType(String))
            MyTagDataTable.Columns.Add("Lower_Safety_Limit", GetType(Double))
            MyTagDataTable.Columns.Add("Display_Legends", GetType(Int16))
            MyTagDataTable.Columns.Add("LegendFont", GetType(String))
            MyTagDataTable.Columns.Add("Legend_Display_Position", GetType(Int16))
            MyTagDataTable.Columns.Add("LegendTextColor", GetType(String))
            MyTagDataTable.Columns.Add("Axis_X_Label_Angle", GetType(Int16))
            MyTagDataTable.Columns.Add("Axis_X_MajorGrid_Interval", GetType(Double))
            MyTagDataTable.Columns.Add("Axis_X_MinorGrid_Interval", GetType(Double))
            MyTagDataTable.Columns.Add("Axis_X_Label_Font", GetType(String))
            MyTagDataTable.Columns.Add("Axis_Y_P_Label_Font", GetType(String))
            MyTagDataTable.Columns.Add("Axis_Y_S_Label_Font", GetType(String))
            MyTagDataTable.Columns.Add("Axis_X_Title_Font", GetType(String))
            MyTagDataTable.Columns.Add("Axis_Y_P_Title_Font", GetType(String))
            MyTagDataTable.Columns.Add("Axis_Y_S_Title_Font", GetType(String))
            MyTagDataTable.Columns.Add("Legend_Alignment", GetType(Int16))
            MyTagDataTable.Columns.Add("Ledgend_Border_Color", GetType(String))
            MyTagDataTable.Columns.Add("Legend_Border_Width", GetType(Double))

            ' Val reads the leading number of the text, so "12" gives 12 and text with no leading
            ' number gives 0, which matches no report; only the number enters the SQL.
            strQuery = "Select UnitId from Reports Where ReportId=" & CLng(Val(strSource_Report_Id))
            MyTempDataTable = modSQLite.GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)

            strUnitIds = String.Empty
            ' A query result with no rows makes Rows(0) throw, which reaches the outer Catch and
            ' returns Nothing. A Nothing result leaves strUnitIds empty, so the filter below
            ' becomes "UnitId in ()" and fails with the filtering message.
            If MyTempDataTable IsNot Nothing Then strUnitIds = MyTempDataTable.Rows(0)("UnitId")

            ' The unit list comes from the shared query builder, run against the same database;
            ' only its UnitId and UnitName columns are read later.
            strQuery = mobProjectRelatedFunction.PopulateUnitQuery()
            MyUnitDataTable = modSQLite.GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)

            ' Without units the crossing below would add no rows, so the method stops here,
            ' disposes the tables it has loaded and returns Nothing.
            If MyUnitDataTable Is Nothing OrElse MyUnitDataTable.Rows.Count = 0 Then
                MsgBox("UNIT Not CONFIGURED", MsgBoxStyle.Information)
                If MyTagConfigurationDataTable IsNot Nothing Then MyTagConfigurationDataTable.Dispose()
                If MyTagDataTable IsNot Nothing Then MyTagDataTable.Dispose()
                If MyUnitDataTable IsNot Nothing Then MyUnitDataTable.Dispose()
                Exit Function
            End If

            ' The literal "All" keeps every unit; any other value is used verbatim as a list for
            ' an IN filter.
            If strUnitIds <> "All" Then
                If MyUnitDataTable IsNot Nothing AndAlso MyUnitDataTable.Rows.Count > 0 Then
                    Try
                        ' For strUnitIds "1,4" the filter is "UnitId in (1,4)" and keeps units 1
                        ' and 4. If no unit matches, CopyToDataTable throws, and the Catch shows
                        ' the message and returns Nothing.
                        MyUnitDataTable = MyUnitDataTable.Select("UnitId in (" & strUnitIds & ")").CopyToDataTable
                    Catch ex As Exception
                        MsgBox("ERROR FILTERING UNIT" & vbCrLf & ex.Message, MsgBoxStyle.Information)
                        Exit Function
                    End Try
                End If
            End If

            ' The inner joins tie each control to its cell and table. The left outer joins keep
            ' graph controls that have no tag, with TagPath NULL; a control with several tags
            ' returns one row per tag. ColumnNo, RowNo, TableId and the table columns are selected
            ' but not read in this method.
            strQuery = "Select RTCC.ControlId,ControlTagId,ControlVisibility,ControlFormat," &
                         vbCrLf & "                        ControlFonts,ControlColor,ControlText,UnitId,ProductId," &
                         vbCrLf & "                        GraphType,GraphTitle,Axis_Y_P_Limit_Display," &
                         vbCrLf & "                        Axis_Y_P_Title,Axis_Y_P_Upper_Limt,Axis_Y_P_Lower_Limt,Axis_Y_S_Limit_Display," &
                         vbCrLf & "                        Axis_Y_S_Title,Axis_Y_S_Upper_Limt,Axis_Y_S_Lower_Limt," &
                         vbCrLf & "                        Axis_X_Title,TC.TagPath," &
                         vbCrLf & "                        Upper_Safety_Limit,Upper_Safety_Limit_Title,Lower_Safety_Limit,Lower_Safety_Limit_Title," &
                         vbCrLf & "                        Display_Legends,LegendFont,Legend_Display_Position,LegendTextColor," &
                         vbCrLf & "                        Axis_X_Label_Angle,Axis_X_MajorGrid_Interval,Axis_X_MinorGrid_Interval,Axis_X_Label_Font,Axis_Y_P_Label_Font,Axis_Y_S_Label_Font," &
                         vbCrLf & "                        Axis_X_Title_Font,Axis_Y_P_Title_Font,Axis_Y_S_Title_Font,Legend_Alignment,Ledgend_Border_Color,Legend_Border_Width," &
                         vbCrLf & "                        ColumnNo,RowNo,RT.TableId,TableType,SummaryTableRows,SummarySectionDisplay" &
                         vbCrLf & "                        From Reports_Tables_Cells_Controls RTCC" &
                         vbCrLf & "                        INNER JOIN Reports_Tables_Cells RTC On RTC.CellId=RTCC.CellId" &
                         vbCrLf & "                        INNER JOIN Reports_Tables RT On RT.TableId=RTC.TableId" &
                         vbCrLf & "                        LEFT OUTER JOIN Reports_Tables_Cells_Controls_Tags RTCCT" &
                         vbCrLf & "                        ON RTCCT.ControlId=RTCC.ControlId" &
                         vbCrLf & "                        LEFT OUTER JOIN Tag_Configuration TC On TC.TagConfigId=RTCCT.TagConfigId" &
                         vbCrLf & "                        WHERE RT.ReportId=" & CLng(Val(strSource_Report_Id)) & " AND ReportSection='DS'" &
                         vbCrLf & "                        AND (ControlType='" & Control_Type.Graph & "')"

            MyReportTagDataTable = modSQLite.GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)

            ' Only a Nothing result stops here. An empty result continues, the loops below do
            ' nothing, and the caller gets an empty table that still has all its columns.
            If MyReportTagDataTable Is Nothing Then
                If MyTagConfigurationDataTable IsNot Nothing Then MyTagConfigurationDataTable.Dispose()
                If MyTagDataTable IsNot Nothing Then MyTagDataTable.Dispose()
                If MyUnitDataTable IsNot Nothing Then MyUnitDataTable.Dispose()
                If MyReportTagDataTable IsNot Nothing Then MyReportTagDataTable.Dispose()
                Exit Function
            End If

            ' Distinct ControlId values, so each control is crossed with the units once even when
            ' the query returned one row for each of its tags.
            MyTempDataTable = MyReportTagDataTable.DefaultView.ToTable(True, New String() {"ControlId"})

            ' Output rows = controls × sum over units of max(products listing the unit, 1). For 2
            ' controls, unit A with 3 products and unit B with none, that is 2 × (3 + 1) = 8 rows.
            For i = 0 To MyTempDataTable.Rows.Count - 1
                For intRowNum = 0 To MyUnitDataTable.Rows.Count - 1
                    Try
                        ' With no product table, the count stays 0 and the inner loop runs once,
                        ' giving a row with ProductId 0 and an empty ProductName.
                        If MyProductDataTable Is Nothing OrElse MyProductDataTable.Rows.Count = 0 Then
                            intProductLoopCount = 0
                        Else
                            ' Wrapping the stored list in commas matches whole ids only. UnitIds
                            ' "3,5,12" becomes ",3,5,12," and matches "%,5,%", while "15" would
                            ' not match.
                            strQuery1 = "(',' +  UnitIds + ',') like '%," & MyUnitDataTable.Rows(intRowNum)("UnitId") & ",%'"
                            MyFilteredProductDataTable = MyProductDataTable.Select(strQuery1).CopyToDataTable
                            ' Count minus one, because the For loop below includes both of its
                            ' bounds.
                            intProductLoopCount = MyFilteredProductDataTable.Rows.Count - 1
                        End If
                    Catch ex As Exception
                        ' When no product lists this unit, CopyToDataTable throws. The count then
                        ' falls back to 0 and the filtered table to Nothing, so the unit still
                        ' gets one row with ProductId 0.
                        intProductLoopCount = 0
                        MyFilteredProductDataTable = Nothing
                    End Try

                    For intProductRow = 0 To intProductLoopCount
                        ' Rows.Add() with no values appends a blank row, and every write that
                        ' follows targets that last row through Rows.Count - 1.
                        MyTagDataTable.Rows.Add()
                        MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ControlId") = MyTempDataTable.Rows(i)("ControlId")

                        MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("UnitId") = MyUnitDataTable.Rows(intRowNum)("UnitId")
                        MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("UnitName") = MyUnitDataTable.Rows(intRowNum)("UnitName")
                        If MyFilteredProductDataTable IsNot Nothing AndAlso MyFilteredProductDataTable.Rows.Count > 0 Then
                            MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ProductId") = MyFilteredProductDataTable.Rows(intProductRow)("ProductId")
                            MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ProductName") = MyFilteredProductDataTable.Rows(intProductRow)("ProductName")
                        Else
                            ' ProductId 0 feeds the settings filter below, so such a row can only
                            ' match settings whose ProductId is 0 or NULL.
                            MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ProductId") = 0
                            MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ProductName") = String.Empty
                        End If
                        Try
                            ' For control 7, unit 2 and product 5, this matches settings rows of
                            ' control 7 whose UnitId is 2, 0 or NULL and whose ProductId is 5, 0
                            ' or NULL. A 0 or NULL in the data acts as a wildcard.
                            strQuery = "ControlId=" & MyTempDataTable.Rows(i)("ControlId") & " And (UnitId=" & MyUnitDataTable.Rows(intRowNum)("UnitId") & " Or UnitId Is NULL Or UnitId=0) And (ProductId=" & MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ProductId") & " Or ProductId Is NULL Or ProductId=0)"
                            ' Sorted by ControlTagId descending, Rows(0) below is the match with
                            ' the highest ControlTagId. The choice rests only on that order, not
                            ' on whether the unit or product match is exact.
                            MyReportControlTag = MyReportTagDataTable.Select(strQuery, "ControlTagId Desc").CopyToDataTable

                        Catch ex As Exception
                            ' An empty Select makes CopyToDataTable throw. This row then keeps only its
                            ' ids and names, with ControlTagId 0 and every setting column left DBNull.
                            MyReportControlTag = Nothing
                        End Try

                        If MyReportControlTag Is Nothing Then
                            MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ControlTagId") = 0
                        Else
                            ' Appending "" turns DBNull into an empty string, so one test covers
                            ' both NULL and blank values. The same pattern is used for every field
                            ' below.
                            If (MyReportControlTag.Rows(0)("ControlTagId") & "") <> String.Empty Then
                                MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ControlTagId") = MyReportControlTag.Rows(0)("ControlTagId")
                            Else
                                MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("ControlTagId") = 0
                            End If
                            'Graph Control Title
                            MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("GraphControlTitle") = MyReportControlTag.Rows(0)("ControlText") & ""
                            'Graph Type
                            If (MyReportControlTag.Rows(0)("GraphType") & "") <> String.Empty Then
                                MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("GraphType") = MyReportControlTag.Rows(0)("GraphType")
                            Else
                                ' A blank GraphType is stored as "L". The other tested fields fall
                                ' back to 0, except Display_Legends, which falls back to 1.
                                MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("GraphType") = "L"
                            End If
                            'Graph Title
                            MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("GraphTitle") = MyReportControlTag.Rows(0)("GraphTitle") & ""
                            'Axis_Y_P_Limit_Display
                            If (MyReportControlTag.Rows(0)("Axis_Y_P_Limit_Display") & "") <> String.Empty Then
                                MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("Axis_Y_P_Limit_Display") = MyReportControlTag.Rows(0)("Axis_Y_P_Limit_Display")
                            Else
                                MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("Axis_Y_P_Limit_Display") = 0
                            End If
                            'Axis_Y_P_Title
                            MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("Axis_Y_P_Title") = MyReportControlTag.Rows(0)("Axis_Y_P_Title") & ""
                            'Axis_Y_P_Upper_Limt
                            If (MyReportControlTag.Rows(0)("Axis_Y_P_Upper_Limt") & "") <> String.Empty Then
                                ' A stored 0 and a missing limit both end up as 0 in the output,
                                ' so readers of this table cannot tell them apart.
                                MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("Axis_Y_P_Upper_Limt") = MyReportControlTag.Rows(0)("Axis_Y_P_Upper_Limt")
                            Else
                                MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("Axis_Y_P_Upper_Limt") = 0
                            End If
                            'Axis_Y_P_Lower_Limt
                            If (MyReportControlTag.Rows(0)("Axis_Y_P_Lower_Limt") & "") <> String.Empty Then
                                MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("Axis_Y_P_Lower_Limt") = MyReportControlTag.Rows(0)("Axis_Y_P_Lower_Limt")
                            Else
                                MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("Axis_Y_P_Lower_Limt") = 0
                            End If
                            'Axis_Y_S_Limit_Display
                            If (MyReportControlTag.Rows(0)("Axis_Y_S_Limit_Display") & "") <> String.Empty Then
                                MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("Axis_Y_S_Limit_Display") = MyReportControlTag.Rows(0)("Axis_Y_S_Limit_Display")
                            Else
                                MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("Axis_Y_S_Limit_Display") = 0
                            End If
                            'Axis_Y_S_Title
                            MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("Axis_Y_S_Title") = MyReportControlTag.Rows(0)("Axis_Y_S_Title") & ""
                            'Axis_Y_S_Upper_Limt
                            If (MyReportControlTag.Rows(0)("Axis_Y_S_Upper_Limt") & "") <> String.Empty Then
                                MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("Axis_Y_S_Upper_Limt") = MyReportControlTag.Rows(0)("Axis_Y_S_Upper_Limt")
                            Else
                                MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("Axis_Y_S_Upper_Limt") = 0
                            End If
                            'Axis_Y_S_Lower_Limt
                            If (MyReportControlTag.Rows(0)("Axis_Y_S_Lower_Limt") & "") <> String.Empty Then
                                MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("Axis_Y_S_Lower_Limt") = MyReportControlTag.Rows(0)("Axis_Y_S_Lower_Limt")
                            Else
                                MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("Axis_Y_S_Lower_Limt") = 0
                            End If
                            'Axis_X_Title
                            MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("Axis_X_Title") = MyReportControlTag.Rows(0)("Axis_X_Title") & ""
                            'Axis_X_TagPath
                            MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("Axis_X_TagPath") = MyReportControlTag.Rows(0)("TagPath") & ""
                            'Upper_Safety_Limit
                            If (MyReportControlTag.Rows(0)("Upper_Safety_Limit") & "") <> String.Empty Then
                                ' The safety limits follow the same rule: the value is copied when
                                ' present and set to 0 when blank. Their titles are copied as
                                ' text, with NULL becoming "".
                                MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("Upper_Safety_Limit") = MyReportControlTag.Rows(0)("Upper_Safety_Limit")
                            Else
                                MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("Upper_Safety_Limit") = 0
                            End If
                            'Upper_Safety_Limit_Title
                            MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("Upper_Safety_Limit_Title") = MyReportControlTag.Rows(0)("Upper_Safety_Limit_Title") & ""
                            'Lower_Safety_Limit
                            If (MyReportControlTag.Rows(0)("Lower_Safety_Limit") & "") <> String.Empty Then
                                MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("Lower_Safety_Limit") = MyReportControlTag.Rows(0)("Lower_Safety_Limit")
                            Else
                                MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("Lower_Safety_Limit") = 0
                            End If
                            'Lower_Safety_Limit_Title
                            MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("Lower_Safety_Limit_Title") = MyReportControlTag.Rows(0)("Lower_Safety_Limit_Title") & ""
                            'Display_Legends
                            If (MyReportControlTag.Rows(0)("Display_Legends") & "") <> String.Empty Then
                                MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("Display_Legends") = MyReportControlTag.Rows(0)("Display_Legends")
                            Else
                                ' Legends are shown by default when the flag is blank. From
                                ' LegendFont onward no field has a blank test; each value is
                                ' copied as text and converted to its column's declared type when
                                ' it is stored.
                                MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("Display_Legends") = 1
                            End If
                            'LegendFont
                            MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("LegendFont") = MyReportControlTag.Rows(0)("LegendFont") & ""

                            'Legend_Display_Position
                            MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("Legend_Display_Position") = MyReportControlTag.Rows(0)("Legend_Display_Position") & ""
                            'LegendTextColor
                            MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("LegendTextColor") = MyReportControlTag.Rows(0)("LegendTextColor") & ""
                            'Axis_X_Label_Angle
                            MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("Axis_X_Label_Angle") = MyReportControlTag.Rows(0)("Axis_X_Label_Angle") & ""
                            'Axis_X_MajorGrid_Interval 
                            MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("Axis_X_MajorGrid_Interval") = MyReportControlTag.Rows(0)("Axis_X_MajorGrid_Interval") & ""
                            'Axis_X_MinorGrid_Interval 
                            MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("Axis_X_MinorGrid_Interval") = MyReportControlTag.Rows(0)("Axis_X_MinorGrid_Interval") & ""
                            'Axis_X_Label_Font
                            MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("Axis_X_Label_Font") = MyReportControlTag.Rows(0)("Axis_X_Label_Font") & ""
                            'Axis_Y_P_Label_Font
                            MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("Axis_Y_P_Label_Font") = MyReportControlTag.Rows(0)("Axis_Y_P_Label_Font") & ""
                            'Axis_Y_S_Label_Font
                            MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("Axis_Y_S_Label_Font") = MyReportControlTag.Rows(0)("Axis_Y_S_Label_Font") & ""
                            'Axis_X_Title_Font
                            MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("Axis_X_Title_Font") = MyReportControlTag.Rows(0)("Axis_X_Title_Font") & ""
                            'Axis_Y_P_Title_Font
                            MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("Axis_Y_P_Title_Font") = MyReportControlTag.Rows(0)("Axis_Y_P_Title_Font") & ""
                            'Axis_Y_S_Title_Font
                            MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("Axis_Y_S_Title_Font") = MyReportControlTag.Rows(0)("Axis_Y_S_Title_Font") & ""
                            'Legend_Alignment
                            MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("Legend_Alignment") = MyReportControlTag.Rows(0)("Legend_Alignment") & ""
                            'Ledgend_Border_Color
                            MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("Ledgend_Border_Color") = MyReportControlTag.Rows(0)("Ledgend_Border_Color") & ""
                            'Legend_Border_Width
                            MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("Legend_Border_Width") = MyReportControlTag.Rows(0)("Legend_Border_Width") & ""

                        End If

                    Next
                Next
            Next
            ' AcceptChanges marks every added row as Unchanged, so a later GetChanges or
            ' data-adapter update on this table sees no pending inserts.
            If MyTagDataTable IsNot Nothing Then MyTagDataTable.AcceptChanges()
            ' The form field itself is returned, so the caller and the form share one table
            ' instance until the next call replaces the field.
            Return MyTagDataTable
        Catch ex As Exception

        End Try
    End Function


End Class
