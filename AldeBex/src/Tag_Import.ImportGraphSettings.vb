Imports Microsoft.VisualBasic.FileIO
Imports System.IO
Imports Microsoft.Win32.TaskScheduler
Imports AldeBex_Class
Imports AldeBex_Functions

Imports ClosedXML 'Excel Packake
Imports ClosedXML.Excel 'Excel Packake

Partial Public Class Tag_Import
    Inherits Form


    ''' <summary>
    ''' Checks each row of a 40-column graph-settings sheet held in MyExcelDataTable and saves the
    ''' rows that pass into Reports_Tables_Cells_Controls_Tags in the SQLite database named by
    ''' strConfigDBName. Each row first goes through lookups against MyReportControlTag,
    ''' MyUnitDataTable, MyProductDataTable and MyTagConfigurationDataTable. It then goes through
    ''' text and number checks on the axis, safety-limit and legend columns, and the first check
    ''' that fails ends work on that row. A row that fails a check made here gets an ImportError
    ''' message and is copied into MyErrorDataTable. Every other row is inserted when
    ''' Validate_ControlTagId returns 0, or else updates the record whose id it returns.
    ''' MyTempDataTable is shared scratch space that each lookup disposes and replaces, and a sheet
    ''' of the wrong shape is reported only through strExcelImportError.
    ''' </summary>
    Private Sub Import_Graph_Settings()
        ' Column positions 0 to 38 are read by index below, so a sheet of any other width is
        ' rejected as a whole before any row is processed.
        If MyExcelDataTable.Columns.Count <> 40 Then
            ' The sheet table is released here, so the caller must rely on strExcelImportError
            ' rather than on MyExcelDataTable after this exit.
            If MyExcelDataTable IsNot Nothing Then MyExcelDataTable.Dispose()
            strExcelImportError = "INVALID FILE FORMAT SHEET SHOULD HAVE 40 COLUMNS"
            Exit Sub
        End If
        ' Each row is handled on its own, so a rejected row does not stop the ones after it.
        ' Continue For is the only way out of a row once it has failed.
        For i As Integer = 0 To MyExcelDataTable.Rows.Count - 1
            ' Any exception inside a row, from a lookup, a conversion or the database call, is
            ' caught per row at the bottom of the loop.
            Try

                ' *************************************************************************Check For Control Id
                If MyTempDataTable IsNot Nothing Then MyTempDataTable.Dispose()
                ' Validate_Column gets the reference table, the trimmed cell text, the key column
                ' name and the row index. It returns a table of matching rows, and the first of
                ' these supplies the ControlId.
                MyTempDataTable = Validate_Column(MyReportControlTag, MyExcelDataTable.Rows(i)(0).ToString.Trim, "ControlId", i)
                ' When a lookup gives Nothing or no rows, the row is dropped here with no
                ' ImportError set in this method.
                If MyTempDataTable Is Nothing Then Continue For
                If MyTempDataTable.Rows.Count = 0 Then Continue For
                lngControlId = MyTempDataTable.Rows(0)("ControlId")
                ' The scratch table is disposed before it is reused for the unit lookup, so each
                ' lookup owns MyTempDataTable only until the next one.
                If MyTempDataTable IsNot Nothing Then MyTempDataTable.Dispose()
                'Validate Unit
                ' *************************************************************************Validate Unit Id
                MyTempDataTable = Validate_Column(MyUnitDataTable, MyExcelDataTable.Rows(i)(2).ToString.Trim, "UnitId", i)
                ' Column 2 is the unit key. An unknown unit drops the row before any graph fields
                ' are looked at.
                If MyTempDataTable Is Nothing Then Continue For
                If MyTempDataTable.Rows.Count = 0 Then Continue For
                ' Only the existence of the unit is needed; nothing from the matched row is kept.
                If MyTempDataTable IsNot Nothing Then MyTempDataTable.Dispose()
                'Validate Product
                If MyProductDataTable IsNot Nothing AndAlso MyProductDataTable.Rows.Count > 0 Then
                    ' *************************************************************************Validate Product Id
                    MyTempDataTable = Validate_Column(MyProductDataTable, MyExcelDataTable.Rows(i)(4).ToString.Trim, "ProductId", i)
                    ' The product in column 4 is checked only when a product table with rows is
                    ' loaded. Otherwise column 4 goes into the query unchecked.
                    If MyTempDataTable Is Nothing Then Continue For
                    If MyTempDataTable.Rows.Count = 0 Then Continue For
                End If
                'Validate if Control Tag Already Exists
                lngControlTagId = 0
                ' The result picks the branch further down: -1 drops the row, 0 leads to an
                ' INSERT, and any other value is the ControlTagId used in the UPDATE's Where
                ' clause.
                lngControlTagId = Validate_ControlTagId(i, 1)
                If lngControlTagId = -1 Then Continue For

                'NOW IF WE NEED TO ADD A GRAPH CONTROL
                If MyExcelDataTable.Rows(i)(7).ToString.Trim = String.Empty Then
                    'ADD DEFAULT
                    MyExcelDataTable.Rows(i)(7) = "L"
                Else
                    ' The blank test trims, but this test does not and is case-sensitive. So "l"
                    ' or " L" is rejected, while an empty cell was already turned into "L" above
                    ' and is written as that.
                    If MyExcelDataTable.Rows(i)(7) & "" <> "L" And MyExcelDataTable.Rows(i)(7) & "" <> "B" Then
                        'Error Invalid Values Entered fro Graph Control
                        MyExcelDataTable.Rows(i)("ImportError") = ("Invalid Value for Graph Control")
                        ' ImportRow copies the row, including the ImportError text just set, into
                        ' MyErrorDataTable, and the sheet row stays where it is.
                        MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(i))
                        Continue For
                    End If
                End If
                'CHECK LIMIT DDPLAY
                If Me.Validate_Number_Column(MyExcelDataTable.Rows(i)(9).ToString & "", "Y Primary Axsis Display", i, 0) = -1 Then Continue For
                ' The primary Y title is not trimmed, so a cell holding only spaces passes this
                ' check.
                If MyExcelDataTable.Rows(i)(10).ToString & "" = String.Empty Then
                    'Error Invalid Values Entered fro Graph Control
                    MyExcelDataTable.Rows(i)("ImportError") = ("Y Primary Axsis Title Cannot be Blank")
                    MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(i))
                    Continue For
                End If
                ' The upper and lower limits are checked on their own; nothing here compares them
                ' with each other, so a lower limit above the upper one is accepted.
                If Me.Validate_Number_Column(MyExcelDataTable.Rows(i)(11).ToString & "", "Y Primary Axsis Upper Limit", i, 0) = -1 Then Continue For
                If Me.Validate_Number_Column(MyExcelDataTable.Rows(i)(12).ToString & "", "Y Primary Axsis Lower Limit", i, 0) = -1 Then Continue For

                'CHECK LIMIT DDPLAY
                If Me.Validate_Number_Column(MyExcelDataTable.Rows(i)(13).ToString & "", "Y Secondary Axsis Display", i, 0) = -1 Then Continue For
                ' Only the exact text "0" switches off the secondary-axis checks. Any other value
                ' that passed the number check, for example "1", makes its title and both limits
                ' required.
                If MyExcelDataTable.Rows(i)(13).ToString <> "0" Then
                    If MyExcelDataTable.Rows(i)(14).ToString & "" = String.Empty Then
                        'Error Invalid Values Entered fro Graph Control
                        MyExcelDataTable.Rows(i)("ImportError") = ("Y Secondary Axsis Title Cannot be Blank")
                        MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(i))
                        Continue For
                    End If
                    ' When the secondary axis is off, columns 15 and 16 are still written to the
                    ' database as they are, without a number check.
                    If Me.Validate_Number_Column(MyExcelDataTable.Rows(i)(15).ToString & "", "Y Secondary Axsis Upper Limit", i, 0) = -1 Then Continue For
                    If Me.Validate_Number_Column(MyExcelDataTable.Rows(i)(16).ToString & "", "Y Secondary Axsis Lower Limit", i, 0) = -1 Then Continue For
                End If
                ' The X axis title in column 17 is always required, whatever the primary and
                ' secondary display settings are.
                If MyExcelDataTable.Rows(i)(17).ToString & "" = String.Empty Then
                    'Error Invalid Values Entered fro Graph Control
                    MyExcelDataTable.Rows(i)("ImportError") = ("X Axsis Title Cannot be Blank")
                    MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(i))
                    Continue For
                End If
                ' It is reset for every row so that a tag id found for an earlier row is not
                ' written for a row whose column 18 is blank.
                lngTagConfigId = 0
                If MyExcelDataTable.Rows(i)(18).ToString & "" <> String.Empty Then
                    ' The previous lookup's table is released before Select replaces it.
                    If MyTempDataTable IsNot Nothing Then MyTempDataTable.Dispose()
                    Try
                        ' Single quotes in the path are doubled so that the DataTable filter
                        ' expression stays valid. When no row matches, CopyToDataTable throws,
                        ' which sends control to the Catch below. With duplicate paths, the first
                        ' match supplies the id.
                        MyTempDataTable = MyTagConfigurationDataTable.Select("TagPath='" & MyExcelDataTable.Rows(i)(18).ToString.Trim.Replace("'", "''") & "'").CopyToDataTable()
                        lngTagConfigId = MyTempDataTable.Rows(0)("TagConfigId")
                    Catch ex As Exception
                        ' Setting the table to Nothing is how the check after the Try learns that
                        ' the path lookup failed.
                        MyTempDataTable = Nothing
                        MyExcelDataTable.Rows(i)("ImportError") = "Invalid Tag Path"
                        MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(i))
                    End Try
                    ' The error for a bad path has already been recorded in the Catch, so the row
                    ' is only skipped here.
                    If MyTempDataTable Is Nothing Then Continue For
                    If MyTempDataTable.Rows.Count = 0 Then Continue For
                End If
                ' The upper safety limit in column 20 is checked for a number only when its title
                ' in column 19 is filled in. A limit given without a title goes into the query
                ' unchecked.
                If MyExcelDataTable.Rows(i)(19).ToString & "" <> String.Empty Then
                    If Me.Validate_Number_Column(MyExcelDataTable.Rows(i)(20).ToString & "", "Upper Safety Limit", i, 0) = -1 Then Continue For
                End If
                ' Same rule as the upper limit: column 22 is checked only when the title in column
                ' 21 is present.
                If MyExcelDataTable.Rows(i)(21).ToString & "" <> String.Empty Then
                    If Me.Validate_Number_Column(MyExcelDataTable.Rows(i)(22).ToString & "", "Lower Safety Limit", i, 0) = -1 Then Continue For
                End If
                ' This is the only number check here that passes 1 rather than 0 as the last
                ' argument.
                If Me.Validate_Number_Column(MyExcelDataTable.Rows(i)(23).ToString & "", "Display Ledgends", i, 1) = -1 Then Continue For

                ' The column list and the VALUES parts built below must stay in the same order: 38
                ' columns in all. Sheet columns 0, 2, 4 and 7 to 17 come first, then the tag id,
                ' then columns 19 to 23, then the login name twice, then columns 24 to 38.
                If lngControlTagId = 0 Then
                    'No Control Tag Exists so now Insert new row
                    strQuery = "Insert into Reports_Tables_Cells_Controls_Tags(ControlId,ReportId,UnitId,ProductId,GraphType,GraphTitle,Axis_Y_P_Limit_Display
                    ,Axis_Y_P_Title,Axis_Y_P_Upper_Limt,Axis_Y_P_Lower_Limt,Axis_Y_S_Limit_Display,
                    Axis_Y_S_Title,Axis_Y_S_Upper_Limt,Axis_Y_S_Lower_Limt,Axis_X_Title,TagConfigId,
                    Upper_Safety_Limit_Title,Upper_Safety_Limit,
                    Lower_Safety_Limit_Title,Lower_Safety_Limit,Display_Legends,
                    CreatedBy,ModifedBy,LegendFont,Legend_Display_Position,LegendTextColor,
                    Axis_X_Label_Angle,Axis_X_MajorGrid_Interval,Axis_X_MinorGrid_Interval,Axis_X_Label_Font,Axis_Y_P_Label_Font,Axis_Y_S_Label_Font,
                    Axis_X_Title_Font,Axis_Y_P_Title_Font,Axis_Y_S_Title_Font,Legend_Alignment,Ledgend_Border_Color,Legend_Border_Width)"

                    'CONTROL ID
                    strQuery &= " VALUES ('" & ReplaceStr1(MyExcelDataTable.Rows(i)(0) & "") & "'"
                    'REPORT ID
                    strQuery &= ",'" & strSource_Report_Id & "'"
                    'UNIT ID
                    strQuery &= ",'" & ReplaceStr1(MyExcelDataTable.Rows(i)(2) & "") & "'"
                    'PRODUCT ID
                    strQuery &= ",'" & ReplaceStr1(MyExcelDataTable.Rows(i)(4) & "") & "'"
                    'GRAPH TYPE
                    strQuery &= ",'" & MyExcelDataTable.Rows(i)(7) & "'"
                    'GRAPH TITLE
                    strQuery &= ",'" & ReplaceStr1(MyExcelDataTable.Rows(i)(8) & "") & "'"
                    'Axis_Y_ LIMIT DISPLAY
                    strQuery &= ",'" & ReplaceStr1(MyExcelDataTable.Rows(i)(9) & "") & "'"
                    'Axis_Y_ Y Axis Label 
                    strQuery &= ",'" & (ReplaceStr1(MyExcelDataTable.Rows(i)(10))) & "'"
                    'Axis_Y_ UPPER LIMIT 
                    strQuery &= ",'" & ReplaceStr1(MyExcelDataTable.Rows(i)(11) & "") & "'"
                    'Axis_Y_ LOWER LIMIT 
                    strQuery &= ",'" & ReplaceStr1(MyExcelDataTable.Rows(i)(12) & "") & "'"
                    'Axis_Y_ LIMIT DISPLAY
                    strQuery &= ",'" & ReplaceStr1(MyExcelDataTable.Rows(i)(13) & "") & "'"
                    'Axis_Y_ Y Axis Label 
                    strQuery &= ",'" & (ReplaceStr1(MyExcelDataTable.Rows(i)(14))) & "'"
                    'Axis_Y_ UPPER LIMIT 
                    strQuery &= ",'" & ReplaceStr1(MyExcelDataTable.Rows(i)(15) & "") & "'"
                    'Axis_Y_ LOWER LIMIT 
                    strQuery &= ",'" & ReplaceStr1(MyExcelDataTable.Rows(i)(16) & "") & "'"

                    'Axis_Y_ X Axis Label
                    strQuery &= ",'" & (ReplaceStr1(MyExcelDataTable.Rows(i)(17))) & "'"
                    'TAG CONFIG ID
                    strQuery &= ",'" & IIf(lngTagConfigId = 0, DBNull.Value, lngTagConfigId) & "'"
                    'Upper Safety Limit Title
                    strQuery &= ",'" & ReplaceStr1(MyExcelDataTable.Rows(i)(19) & "") & "'"
                    'Upper_Safety_Limit
                    strQuery &= ",'" & (ReplaceStr1(MyExcelDataTable.Rows(i)(20))) & "'"
                    'Lower Safety Limit Title
                    strQuery &= ",'" & ReplaceStr1(MyExcelDataTable.Rows(i)(21) & "") & "'"
                    'Lower_Safety_Limit
                    strQuery &= ",'" & (ReplaceStr1(MyExcelDataTable.Rows(i)(22))) & "'"
                    'Display_Legends
                    strQuery &= ",'" & ReplaceStr1(MyExcelDataTable.Rows(i)(23) & "") & "'"
                    'CREATED/Mofified BY
                    strQuery &= ",'" & ReplaceStr1(strLoginName & "") & "','" & ReplaceStr1(strLoginName & "") & "'"

                    ' Columns 24 to 38 map one by one, in order, to LegendFont through
                    ' Legend_Border_Width in the column list above, so adding or moving a sheet
                    ' column means editing both lists.
                    strQuery &= ",'" & ReplaceStr1(MyExcelDataTable.Rows(i)(24) & "") & "'"
                    strQuery &= ",'" & ReplaceStr1(MyExcelDataTable.Rows(i)(25) & "") & "'"
                    strQuery &= ",'" & ReplaceStr1(MyExcelDataTable.Rows(i)(26) & "") & "'"
                    strQuery &= ",'" & ReplaceStr1(MyExcelDataTable.Rows(i)(27) & "") & "'"
                    strQuery &= ",'" & ReplaceStr1(MyExcelDataTable.Rows(i)(28) & "") & "'"
                    strQuery &= ",'" & ReplaceStr1(MyExcelDataTable.Rows(i)(29) & "") & "'"
                    strQuery &= ",'" & ReplaceStr1(MyExcelDataTable.Rows(i)(30) & "") & "'"
                    strQuery &= ",'" & ReplaceStr1(MyExcelDataTable.Rows(i)(31) & "") & "'"
                    strQuery &= ",'" & ReplaceStr1(MyExcelDataTable.Rows(i)(32) & "") & "'"
                    strQuery &= ",'" & ReplaceStr1(MyExcelDataTable.Rows(i)(33) & "") & "'"
                    strQuery &= ",'" & ReplaceStr1(MyExcelDataTable.Rows(i)(34) & "") & "'"
                    strQuery &= ",'" & ReplaceStr1(MyExcelDataTable.Rows(i)(35) & "") & "'"
                    strQuery &= ",'" & ReplaceStr1(MyExcelDataTable.Rows(i)(36) & "") & "'"
                    strQuery &= ",'" & ReplaceStr1(MyExcelDataTable.Rows(i)(37) & "") & "'"
                    ' This last value closes the VALUES parenthesis. Sheet columns 1, 3, 5 and 6
                    ' are not written by the insert, and column 18 goes in only as the looked-up
                    ' TagConfigId.
                    strQuery &= ",'" & ReplaceStr1(MyExcelDataTable.Rows(i)(38) & "") & "')"


                    ' A return of 0 counts as a failed insert. The row then gets an error, and the
                    ' loop moves on without retrying.
                    If modSQLite.InsertSQLLiteRecordQuery(strQuery, strConfigDBName, False) = 0 Then
                        'Error Whele Inserting records in Sq Lite Database
                        MyExcelDataTable.Rows(i)("ImportError") = ("Error Saving Record")
                        MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(i))
                        Continue For
                    End If
                Else
                    'Control Tag  Exists So now we need to update
                    If MyTempDataTable IsNot Nothing Then MyTempDataTable.Dispose()
                    'control Id -0
                    'REPORT ID -1
                    strQuery = "Update Reports_Tables_Cells_Controls_Tags Set "
                    'UNIT ID
                    strQuery &= " UnitId='" & ReplaceStr1(MyExcelDataTable.Rows(i)(2) & "") & "'"
                    'PRODUCT ID
                    strQuery &= ",ProductId='" & ReplaceStr1(MyExcelDataTable.Rows(i)(4) & "") & "'"
                    'GRAPH TYPE
                    strQuery &= ",GraphType='" & ReplaceStr1(MyExcelDataTable.Rows(i)(7) & "") & "'"
                    'GRAPH TITLE
                    strQuery &= ",GraphTitle='" & ReplaceStr1(MyExcelDataTable.Rows(i)(8) & "") & "'"
                    'Axis_Y_ LIMIT DISPLAY
                    strQuery &= ",Axis_Y_P_Limit_Display='" & ReplaceStr1(MyExcelDataTable.Rows(i)(9) & "") & "'"
                    'Axis_Y_ Y Axis Label 
                    strQuery &= ",Axis_Y_P_Title='" & ReplaceStr1(MyExcelDataTable.Rows(i)(10)) & "'"
                    'Axis_Y_ UPPER LIMIT 
                    strQuery &= ",Axis_Y_P_Upper_Limt='" & ReplaceStr1(MyExcelDataTable.Rows(i)(11) & "") & "'"
                    'Axis_Y_ LOWER LIMIT 
                    strQuery &= ",Axis_Y_P_Lower_Limt='" & ReplaceStr1(MyExcelDataTable.Rows(i)(12) & "") & "'"
                    'Axis_Y_ LIMIT DISPLAY
                    strQuery &= ",Axis_Y_S_Limit_Display='" & ReplaceStr1(MyExcelDataTable.Rows(i)(13) & "") & "'"
                    'Axis_Y_ Y Axis Label 
                    strQuery &= ",Axis_Y_S_Title='" & ReplaceStr1(MyExcelDataTable.Rows(i)(14)) & "'"
                    'Axis_Y_ UPPER LIMIT 
                    strQuery &= ",Axis_Y_S_Upper_Limt='" & ReplaceStr1(MyExcelDataTable.Rows(i)(15) & "") & "'"
                    'Axis_Y_ LOWER LIMIT 
                    strQuery &= ",Axis_Y_S_Lower_Limt='" & ReplaceStr1(MyExcelDataTable.Rows(i)(16) & "") & "'"

                    'Axis_Y_ X Axis Label
                    strQuery &= ",Axis_X_Title='" & ReplaceStr1(MyExcelDataTable.Rows(i)(17)) & "'"
                    'TAG CONFIG ID
                    strQuery &= ",TagConfigId='" & IIf(lngTagConfigId = 0, DBNull.Value, lngTagConfigId) & "'"
                    'Upper Safety Limit Title
                    strQuery &= ",Upper_Safety_Limit_Title='" & ReplaceStr1(MyExcelDataTable.Rows(i)(19)) & "'"
                    'Upper_Safety_Limit
                    strQuery &= ",Upper_Safety_Limit='" & ReplaceStr1(MyExcelDataTable.Rows(i)(20) & "") & "'"
                    'Lower Safety Limit Title
                    strQuery &= ",Lower_Safety_Limit_Title='" & ReplaceStr1(MyExcelDataTable.Rows(i)(21)) & "'"
                    'Lower_Safety_Limit
                    strQuery &= ",Lower_Safety_Limit='" & ReplaceStr1(MyExcelDataTable.Rows(i)(22) & "") & "'"
                    'Display_Legends
                    strQuery &= ",Display_Legends='" & ReplaceStr1(MyExcelDataTable.Rows(i)(23) & "") & "'"

                    ' Only the update stamps ModifedDate, with the current time passed through
                    ' TranslateDateTime. The insert writes the login name to CreatedBy and
                    ' ModifedBy but no date.
                    strQuery &= " ,ModifedDate = '" & TranslateDateTime(Now.ToString()) & "',ModifedBy = '" & ReplaceStr1(strLoginName) & "'"

                    ' Columns 24 to 38 follow the same order as in the insert, so the two lists
                    ' have to be changed together.
                    strQuery &= ",LegendFont='" & ReplaceStr1(MyExcelDataTable.Rows(i)(24) & "") & "'"
                    strQuery &= ",Legend_Display_Position='" & ReplaceStr1(MyExcelDataTable.Rows(i)(25) & "") & "'"
                    strQuery &= ",LegendTextColor='" & ReplaceStr1(MyExcelDataTable.Rows(i)(26) & "") & "'"
                    strQuery &= ",Axis_X_Label_Angle='" & ReplaceStr1(MyExcelDataTable.Rows(i)(27) & "") & "'"
                    strQuery &= ",Axis_X_MajorGrid_Interval='" & ReplaceStr1(MyExcelDataTable.Rows(i)(28) & "") & "'"
                    strQuery &= ",Axis_X_MinorGrid_Interval='" & ReplaceStr1(MyExcelDataTable.Rows(i)(29) & "") & "'"
                    strQuery &= ",Axis_X_Label_Font='" & ReplaceStr1(MyExcelDataTable.Rows(i)(30) & "") & "'"
                    strQuery &= ",Axis_Y_P_Label_Font='" & ReplaceStr1(MyExcelDataTable.Rows(i)(31) & "") & "'"
                    strQuery &= ",Axis_Y_S_Label_Font='" & ReplaceStr1(MyExcelDataTable.Rows(i)(32) & "") & "'"
                    strQuery &= ",Axis_X_Title_Font='" & ReplaceStr1(MyExcelDataTable.Rows(i)(33) & "") & "'"
                    strQuery &= ",Axis_Y_P_Title_Font='" & ReplaceStr1(MyExcelDataTable.Rows(i)(34) & "") & "'"
                    strQuery &= ",Axis_Y_S_Title_Font='" & ReplaceStr1(MyExcelDataTable.Rows(i)(35) & "") & "'"
                    strQuery &= ",Legend_Alignment='" & ReplaceStr1(MyExcelDataTable.Rows(i)(36) & "") & "'"
                    strQuery &= ",Ledgend_Border_Color='" & ReplaceStr1(MyExcelDataTable.Rows(i)(37) & "") & "'"
                    strQuery &= ",Legend_Border_Width='" & ReplaceStr1(MyExcelDataTable.Rows(i)(38) & "") & "'"

                    ' ControlTagId is the id returned by Validate_ControlTagId. ControlId and
                    ' ReportId are not in the Set list, so an existing record keeps them.
                    strQuery &= "  Where ControlTagId = " & lngControlTagId & ""

                    ' A return of 0 counts as a failed update, which is recorded in the same way
                    ' as a failed insert.
                    If modSQLite.UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False) = 0 Then
                        'Error Saving Record in Sq Lite Database
                        MyExcelDataTable.Rows(i)("ImportError") = ("Error Updating Record")
                        MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(i))
                        Continue For
                    End If
                End If

            Catch ex As Exception
                ' Writing the message needs an ImportError column on the sheet table. After the
                ' row is recorded, the loop goes on with the next row.
                MyExcelDataTable.Rows(i)("ImportError") = ("For loop Error: - " & ex.Message)
                MyErrorDataTable.ImportRow(MyExcelDataTable.Rows(i))
            End Try
        Next
    End Sub
End Class
