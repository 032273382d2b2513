Imports NPOI
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.POIFS.FileSystem
Imports NPOI.XSSF.UserModel
Imports System.IO
Imports System.Data.OleDb
Imports AldeBex_Functions

''' <summary>
''' All working state lives in fields, so calls on one instance share it.
''' </summary>
Public Class clsNPOI_Excel

    Dim DC As DataColumn
    Dim DR As DataRow
    Dim DT As DataTable
    Dim styleObj1 As ICellStyle
    Dim sheet2 As ISheet
    Dim row1 As IRow
    Dim row As IRow
    Dim font1 As IFont
    Dim sourceFile As FileStream
    Dim workbook As IWorkbook = Nothing
    Dim sheet As ISheet
    Dim headers As String() = Nothing
    Dim Newfile As Boolean
    Dim lheader As Boolean = False
    Dim cell As ICell = Nothing
    Dim columnName As String = ""
    Dim styleObj As ICellStyle
    Dim xfile As FileStream
    Dim StartRow As Integer
    Dim intRowLoopIndex As Integer
    Dim intColLoopIndex As Integer
    Public Function AddingRowsToExcel(ByVal newfile As Boolean, ByVal dt As DataTable, ByVal startRow As Integer, ByVal sheet1 As ISheet, ByVal top As BorderStyle, ByVal bottom As BorderStyle, ByVal left As BorderStyle, ByVal right As BorderStyle, ByVal workbook As IWorkbook) As Integer
        columnName = String.Empty
        ' One border style is created for each call; each data cell written by that call gets a
        ' copy of it for its own format and alignment.
        styleObj1 = workbook.CreateCellStyle
        styleObj1.BorderTop = top
        styleObj1.TopBorderColor = IndexedColors.Black.Index
        styleObj1.BorderBottom = bottom
        styleObj1.BottomBorderColor = IndexedColors.Black.Index
        styleObj1.BorderLeft = left
        styleObj1.LeftBorderColor = IndexedColors.Black.Index
        styleObj1.BorderRight = right
        styleObj1.RightBorderColor = IndexedColors.Black.Index
        Dim cellStyles As New Dictionary(Of String, ICellStyle)

        For intRowLoopIndex = 0 To dt.Rows.Count - 1
            Try
                'create row for actual data

                row = sheet1.CreateRow(intRowLoopIndex + startRow)
                For intColLoopIndex = 0 To dt.Columns.Count - 1
                    Try
                        columnName = ""
                        cell = row.CreateCell(intColLoopIndex)
                        columnName = dt.Columns.Item(intColLoopIndex).ToString()
                        ' Every cell first gets its trimmed text. The typed branches below
                        ' overwrite it, so columns that match no branch keep this text.
                        cell.SetCellValue(dt.Rows(intRowLoopIndex)(columnName).ToString.Trim)

                        DC = dt.Columns.Item(intColLoopIndex)
                        DR = dt.Rows(intRowLoopIndex)

                        'HERE IS THE TILE OF FORMATTING DATAROW BASED ON DATATYPE
                        styleObj1.DataFormat =
                                    HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("General")
                        styleObj1.Alignment = HorizontalAlignment.Left

                        Try

                            If DC.DataType.Name.ToLower() = "decimal" Or DC.DataType.Name.ToLower() = "double" Or DC.DataType.Name.ToLower() = "single" Or DC.DataType.Name.ToLower() = "money" Then
                                If IsNumeric(DR(intColLoopIndex).ToString()) Then
                                    styleObj1.Alignment = HorizontalAlignment.Right
                                    ' Numeric text is stored as a double and shown with two
                                    ' decimals, so "12.5" displays as 12.50.
                                    styleObj1.DataFormat = HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00")
                                    cell.SetCellValue(Convert.ToDouble(DR(intColLoopIndex).ToString()))
                                Else
                                    ' Text that is not numeric, including that of DBNull, leaves
                                    ' an empty cell.
                                    cell.SetCellValue("")
                                End If
                            ElseIf DC.DataType.Name.ToLower() = "int64" Or DC.DataType.Name.ToLower() = "int32" Or DC.DataType.Name.ToLower() = "int16" Or DC.DataType.Name.ToLower() = "byte" Or DC.DataType.Name.ToLower() = "int" Then
                                If IsNumeric(DR(intColLoopIndex).ToString()) Then
                                    styleObj1.Alignment = HorizontalAlignment.Right
                                    styleObj1.DataFormat = HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0")
                                    cell.SetCellValue(Convert.ToDouble(DR(intColLoopIndex).ToString()))
                                Else
                                    cell.SetCellValue("")
                                End If
                            ElseIf DC.DataType.Name.ToLower() = "datetime" Or DC.DataType.Name.ToLower() = "date" Then
                                If IsDate(DR(intColLoopIndex).ToString()) Then
                                    styleObj1.Alignment = HorizontalAlignment.Center
                                    styleObj1.DataFormat = HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("d-mmm-yy")
                                    ' The value is stored as an Excel date and shown as d-mmm-yy.
                                    cell.SetCellValue(Convert.ToDateTime(DR(intColLoopIndex).ToString()))
                                Else
                                    cell.SetCellValue("")
                                End If
                            ElseIf DC.DataType.Name.ToLower() = "boolean" Or DC.DataType.Name.ToLower() = "bool" Then
                                ' Booleans keep the text written above, such as "True".
                                styleObj1.Alignment = HorizontalAlignment.Center

                            ElseIf DC.ColumnName.ToString().ToUpper().Contains("DATE") Then
                                If IsDate(DR(intColLoopIndex).ToString()) Then
                                    styleObj1.Alignment = HorizontalAlignment.Center
                                End If
                            ElseIf DC.ColumnName.ToString().ToUpper().Contains("_FORMULA") Then
                                styleObj1.Alignment = HorizontalAlignment.Center
                                Dim formula As String = DR(intColLoopIndex).ToString().Replace("=", "")
                                ' "~" becomes the 1-based Excel row of this cell, so on row.RowNum
                                ' 4 a value "=A~*B~" is written as the formula "A5*B5". Every "="
                                ' is removed, not just the leading one.
                                formula = formula.Replace("~", (row.RowNum + 1).ToString())
                                cell.SetCellFormula(formula)
                            End If
                        Catch ex As Exception
                            ' Failures are logged to a sheet named "sheet2": row 0 for formatting,
                            ' row 1 for the cell, row 2 for the whole row. The column index
                            ' matches the data column.
                            sheet2 = If(workbook.GetSheet("sheet2"), workbook.CreateSheet("sheet2"))
                            Dim r3 As IRow = sheet2.CreateRow(0)
                            cell = r3.CreateCell(intColLoopIndex)
                            cell.SetCellValue(ex.Message)
                        Finally
                        End Try
                        ' The style is applied even when the typed branch above threw.
                        Dim styleKey As String = styleObj1.DataFormat.ToString() & "|" & styleObj1.Alignment.ToString()
                        If Not cellStyles.ContainsKey(styleKey) Then
                            Dim newStyle As ICellStyle = workbook.CreateCellStyle
                            newStyle.CloneStyleFrom(styleObj1)
                            cellStyles(styleKey) = newStyle
                        End If
                        cell.CellStyle = cellStyles(styleKey)
                    Catch ex As Exception
                        sheet2 = If(workbook.GetSheet("sheet2"), workbook.CreateSheet("sheet2"))
                        row1 = sheet2.CreateRow(1)
                        cell = row1.CreateCell(intColLoopIndex)
                        cell.SetCellValue(ex.Message)
                    End Try

                Next
                ' RowNum is 0-based and kept in a field. When dt has no rows, the value from the
                ' previous call is returned.
                RowNum = row.RowNum
            Catch ex As Exception
                sheet2 = If(workbook.GetSheet("sheet2"), workbook.CreateSheet("sheet2"))
                row1 = sheet2.CreateRow(2)
                cell = row1.CreateCell(0)
                cell.SetCellValue(ex.Message)

            End Try
        Next

        Return RowNum

    End Function
    ''' <summary>
    ''' Declared after use, which VB allows. Being a field, its value persists across calls.
    ''' </summary>
    Dim RowNum As Integer = 0

    Public Sub WriteExcelWithNPOI(ByVal DestinationfileName As String, ByVal SheetName As String, ByVal DT As DataTable, ByVal strHeaders() As String, ByVal objBackgroundWorker As System.ComponentModel.BackgroundWorker)

        ' These fields carry over between calls, so they are reset for each write.
        Newfile = False
        StartRow = 0
        lheader = False

        ' For an existing file, data starts at row 1 on the assumption that row 0 holds headers.
        ' Existing rows from there on are replaced.
        If File.Exists(DestinationfileName) Then
            'IF FILE EXISTS SO I AM CREATING WORKBOOK USING FILESTREAM
            sourceFile = New FileStream(DestinationfileName, FileMode.Open, FileAccess.ReadWrite)
            Try
                ' The extension is compared in upper case, so ".xls" and ".XLS" both match.
                If Path.GetExtension(sourceFile.Name).ToUpper = ".XLS" Then
                    workbook = New HSSFWorkbook(sourceFile)
                ElseIf Path.GetExtension(sourceFile.Name).ToUpper = ".XLSX" Then
                    ' A failed parse is passed on to the caller.
                    workbook = New XSSFWorkbook(sourceFile)

                End If
            Finally
                sourceFile.Dispose()
            End Try

            'GET SHEET
            sheet = workbook.GetSheet(SheetName)
            If sheet Is Nothing Then
                sheet = workbook.CreateSheet(SheetName)
                Newfile = True
            Else
                'ALL ROWS INSERTED TO EXCEL SHEET AFTER COLUMNS HEADERS
                StartRow += 1
            End If
        Else
            ''IF FILE NOT EXISTS THEN WE NEED TO CREATE WORKBOOK AND SHEET
            If Path.GetExtension(DestinationfileName).ToUpper = ".XLS" Then
                workbook = New HSSFWorkbook
            ElseIf Path.GetExtension(DestinationfileName).ToUpper = ".XLSX" Then
                workbook = New XSSFWorkbook
            End If
            sheet = workbook.CreateSheet(SheetName)
            Newfile = True
        End If


        'FOR COLUMNHEADERS ROW IS CREATED HERE, 
        'INITIALISE STARTROW TO 1, SO THAT COLUMN HEADERS ROW REMAINS
        'ALL ROWS INSERTED TO EXCEL SHEET AFTER COLUMNS HEADERS
        'FOR NEW SHEET CREATION AS ONLY COLUMNS HEADER INSERTED STARTROW STARTS WITH 1
        If Newfile Then


            ' headers is a field, so when strHeaders is Nothing the value from an earlier call
            ' stays in effect.
            If Not strHeaders Is Nothing Then
                headers = strHeaders
            End If

            'FOR NEW SHEET CREATION THIS WILL BE USED AS NO COLUMNS HEADERS ARE THERE
            row1 = sheet.CreateRow(StartRow)
            StartRow += 1

            If Not headers Is Nothing Then
                ' Custom headers are used only when their count equals the column count exactly.
                ' Otherwise the column names are used.
                If headers.Length = DT.Columns.Count Then
                    lheader = True
                End If
            End If

            cell = Nothing

            'add column headers for created newfile
            For x = 0 To DT.Columns.Count - 1
                UpdateProgressBar(x, DT.Rows.Count, objBackgroundWorker)
                Try
                    cell = row1.CreateCell(x)
                    columnName = String.Empty
                    If lheader = False Then


                        columnName = DT.Columns.Item(x).ToString
                    Else
                        columnName = headers(x).ToString
                    End If

                    'SET VALUE TO THAT CELL
                    cell.SetCellValue(columnName)


                    'HERE IS THE MAGIC OF FORMATTING COLUMN HEADERS
                    'I AM SETTING THE FONT AND ALSO CHANGING BACKGROUND COLOR
                    'AND SETTING BORDER FOR THE COLUMN
                    styleObj = workbook.CreateCellStyle
                    'ASSIGING BORDER TO COLUMN
                    styleObj.BorderRight = BorderStyle.Thin
                    styleObj.RightBorderColor = IndexedColors.Black.Index
                    styleObj.BorderLeft = BorderStyle.Thin
                    styleObj.LeftBorderColor = IndexedColors.Black.Index
                    styleObj.BorderTop = BorderStyle.Thin
                    styleObj.TopBorderColor = IndexedColors.Black.Index
                    styleObj.BorderBottom = BorderStyle.Thin
                    styleObj.BottomBorderColor = IndexedColors.Black.Index
                    'BACKGROUND COLOR FOR COLUMN
                    styleObj.FillForegroundColor = NPOI.HSSF.Util.HSSFColor.Grey40Percent.Index
                    styleObj.FillPattern = FillPattern.SolidForeground
                    ' Locking has no effect until the sheet is protected.
                    styleObj.IsLocked = True
                    'CREATE FONT
                    font1 = workbook.CreateFont()
                    ' Normal weight means header text is not bold.
                    font1.Boldweight = CShort(FontBoldWeight.Normal)
                    'FONT IS ASSIGNED TO STYLE
                    styleObj.SetFont(font1)

                    'STYLE IS ASSIGNED TO COLUMN CELL
                    row1.Cells(x).CellStyle = styleObj
                Catch ex As Exception

                End Try
            Next


        End If


        'THIS LINE CALLS METHOD FOR INSERTING DATA TABLE RECORDS TO EXCEL SHEET FROM cell ZERO
        AddingRowsToExcel(Newfile, DT, StartRow, sheet, (BorderStyle.Thin), (BorderStyle.Thin), (BorderStyle.Thin), (BorderStyle.Thin), workbook)

        ' The workbook is fully in memory, so the file is replaced whole.
        If File.Exists(DestinationfileName) Then
            File.Delete(DestinationfileName)
        End If
        'AT LAST IT WRITEN TO FILESTREAM AND CLOSE IT
        xfile = New FileStream(DestinationfileName, FileMode.Create, FileAccess.Write)
        workbook.Write(xfile)
        xfile.Close()
        ' The source stream was released after parsing; disposing it again has no effect.
        If Not sourceFile Is Nothing Then
            sourceFile.Dispose()
        End If
    End Sub

    Dim wb As XSSFWorkbook
    Dim sh As XSSFSheet
    Public strExcelError As String
    Public Function GetDataTableFromExcel(ByVal Path As String, ByVal strSheetName As String) As DataTable
        strExcelError = String.Empty
        'AM READING FILE HERE FROM PATH USING FILESTREAM
        Using fs As New FileStream(Path, FileMode.Open, FileAccess.Read)
            'CREATING WORKBOOK INSTANCE FROM FILESTREAM (EXCEL FILE)
            wb = Nothing
            Try
                ' Only the .xlsx format is parsed here. Other content fails and the message goes
                ' to strExcelError.
                wb = New XSSFWorkbook(fs)
            Catch ex As Exception
                strExcelError = "OPENING FILE:- " & ex.Message
            End Try

        End Using
        'INIALIZE DATATABLE
        DT = New DataTable
        DT.Rows.Clear()
        DT.Columns.Clear()

        ' An empty table is returned on failure, so callers must check strExcelError to tell it
        ' from an empty sheet.
        If wb Is Nothing Then
            Return DT
        End If

        'GET EXCEL SHEET WHICH IS SPECIFIED BY USER
        sh = wb.GetSheet(strSheetName)

        'INTIALIZE LOOP INDEX WITH ZERO VALUE
        Dim rowindex As Integer = 0
        If sh Is Nothing Then
            strExcelError = "UNABLE TO FIND SHEET NAME"
            Return DT
        End If
        'LOOP UNTILL ROW SHEET ROW HAS NO MORE VALUES
        While Not sh.GetRow(rowindex) Is Nothing
            'TRY CATCH TO HANDLE EXCEPTION CELLS
            Try
                ' The first row only creates columns and its values are not kept. Empty names get
                ' the DataTable default names Column1, Column2 and so on.
                If DT.Columns.Count < sh.GetRow(rowindex).LastCellNum Then

                    'AUTO COLUMN CREATION IF NUMBER OF CELLS IS GREATER THAN COLUMN NUMBER
                    For t = DT.Columns.Count To sh.GetRow(rowindex).LastCellNum - 1
                        DT.Columns.Add("", GetType(String))
                    Next
                End If
                If rowindex > 0 Then
                    'EVERY ROW AFTER THE FIRST IS ADDED TO DATATABLE
                    DT.Rows.Add()
                    For j = 0 To sh.GetRow(rowindex).LastCellNum - 1
                        Try


                            'LOOP THROUGHT ALL COLUMNS
                            cell = sh.GetRow(rowindex).GetCell(j)
                            If Not cell Is Nothing Then

                                ' Formula, boolean and error cells match no branch and stay
                                ' DBNull.
                                If cell.CellType = CellType.Numeric Then

                                    ' Sheet row 0 only created columns, so sheet row n fills table
                                    ' row n-1; sheet row 3 lands in DT.Rows(2).
                                    DT.Rows(rowindex - 1)(j) = sh.GetRow(rowindex).GetCell(j).NumericCellValue

                                ElseIf cell.CellType = CellType.String Then

                                    DT.Rows(rowindex - 1)(j) = sh.GetRow(rowindex).GetCell(j).StringCellValue

                                ElseIf cell.CellType = CellType.Blank Then
                                    DT.Rows(rowindex - 1)(j) = String.Empty
                                End If

                            Else

                                DT.Rows(rowindex - 1)(j) = String.Empty
                            End If
                        Catch ex As Exception
                            ' Only the latest message is kept, because each error overwrites
                            ' strExcelError.
                            strExcelError = "FOR LOOP ERROR: - " & ex.Message
                        End Try
                    Next
                End If
                'INCREMENT ROW NUMBER
                rowindex += 1

            Catch ex As Exception
                strExcelError = "WHILE LOOP ERROR: - " & ex.Message
            End Try
        End While


        Return DT
    End Function

End Class
