' Sets up the error grid layouts and the validation helpers for the tag import form, which imports
' or exports spreadsheets through a background worker. Each of three setup methods rebuilds
' grdErrorGrid's columns for one kind of import. Each binds its columns by name to positional
' fields Column1, Column2 and onward, plus ImportError, in whatever table is later set as the
' grid's data source. ValidateFormulaField checks a packed formula string against the
' configuration database and the font or color checks, and it returns the message for the first
' fault it finds. When the worker finishes, the completion handler chooses which outcome to show,
' and the progress label is built from shared fields instead of the event arguments.
Imports System.Data.SQLite
Imports OpcNetApi
Imports System.ComponentModel
Imports System.IO
Imports Microsoft.Win32.TaskScheduler

Imports NPOI.SS.UserModel
Imports NPOI.HSSF.Extractor
Imports NPOI.HSSF.UserModel
Imports System.Data
Imports AldeBex_Class
Imports AldeBex_Class.modReportFunctions
Imports AldeBex_Class.modSQLite
Imports AldeBex_Class.modDeclaration

Partial Public Class Tag_Import
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Gives readable names to the short string codes for the import, export and settings actions;
    ''' as constants in a structure they are read as ActionType.Name without any instance.
    ''' </summary>
    Private Structure ActionType
        Public Const Tag_Configuration_Import As String = "TC"
        Public Const Tag_Mapping_Import As String = "TM"
        Public Const Tag_Configuration_Export As String = "TCD"
        Public Const Tag_Configuration_Blank_Export As String = "TCT"
        Public Const Tag_Mapping_Export As String = "TM"
        Public Const Summary_Section_List As String = "SSL"
        Public Const Graph_Settings As String = "GS"
        Public Const Graph_Tag_Mapping As String = "GTM"
    End Structure

    ''' <summary>
    ''' Lays out the error grid for a tag configuration import: six positional, read-only columns
    ''' followed by the ImportError column.
    ''' </summary>
    Private Sub Initialize_Tag_Configuration_Grid()
        Try
            ' With auto-generation off, setting DataSource shows only the columns defined here, so
            ' extra fields in the bound table stay hidden.
            grdErrorGrid.AutoGenerateColumns = False
            grdErrorGrid.AllowUserToAddRows = False

            ' Clearing first drops the layout of any earlier action, so calling this again, or
            ' after another layout method, never stacks columns.
            grdErrorGrid.Columns.Clear()

            ' This first instance is replaced straight away by a text box column; only the
            ' variable is reused for each column below.
            Dim MyGridColumn As DataGridViewColumn = New DataGridViewColumn()

            MyGridColumn = New DataGridViewTextBoxColumn()
            ' The CR LF pair splits the header over two lines, which keeps a 75-pixel column
            ' header readable.
            MyGridColumn.HeaderText = "Tag" & Chr(13) & Chr(10) & "ConfigId"
            ' DataPropertyName must match a column name in the bound table exactly, so the table
            ' has to carry the sheet fields as Column1, Column2 and so on, in this order.
            MyGridColumn.DataPropertyName = "Column1"
            MyGridColumn.Name = "Column1"
            MyGridColumn.Width = 75
            MyGridColumn.Visible = True
            MyGridColumn.ReadOnly = True
            MyGridColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            MyGridColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            grdErrorGrid.Columns.Add(MyGridColumn)

            MyGridColumn = New DataGridViewTextBoxColumn()
            MyGridColumn.HeaderText = "Tag" & Chr(13) & Chr(10) & "Group"
            MyGridColumn.DataPropertyName = "Column2"
            MyGridColumn.Name = "Column2"
            MyGridColumn.Width = 75
            MyGridColumn.Visible = True
            MyGridColumn.ReadOnly = True
            MyGridColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            MyGridColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            grdErrorGrid.Columns.Add(MyGridColumn)

            MyGridColumn = New DataGridViewTextBoxColumn()
            MyGridColumn.HeaderText = "Tag Name"
            MyGridColumn.DataPropertyName = "Column3"
            MyGridColumn.Name = "Column3"
            MyGridColumn.Width = 150
            MyGridColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            MyGridColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' Wrapping lets long tag names grow the row height rather than being cut off at 150
            ' pixels.
            MyGridColumn.DefaultCellStyle.WrapMode = DataGridViewTriState.True
            MyGridColumn.ReadOnly = True
            grdErrorGrid.Columns.Add(MyGridColumn)

            MyGridColumn = New DataGridViewTextBoxColumn()
            MyGridColumn.HeaderText = "Tag Path"
            MyGridColumn.DataPropertyName = "Column4"
            MyGridColumn.Name = "Column4"
            MyGridColumn.Width = 250
            MyGridColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            MyGridColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            MyGridColumn.DefaultCellStyle.WrapMode = DataGridViewTriState.True
            MyGridColumn.ReadOnly = True
            grdErrorGrid.Columns.Add(MyGridColumn)

            MyGridColumn = New DataGridViewTextBoxColumn()
            MyGridColumn.HeaderText = "Tag" & Chr(13) & Chr(10) & "Id"
            MyGridColumn.DataPropertyName = "Column5"
            MyGridColumn.Name = "Column5"
            MyGridColumn.Width = 100
            MyGridColumn.Visible = True
            MyGridColumn.ReadOnly = True
            MyGridColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            MyGridColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            grdErrorGrid.Columns.Add(MyGridColumn)

            MyGridColumn = New DataGridViewTextBoxColumn()
            MyGridColumn.HeaderText = "Tag" & Chr(13) & Chr(10) & "Status"
            MyGridColumn.DataPropertyName = "Column6"
            MyGridColumn.Name = "Column6"
            MyGridColumn.Width = 75
            MyGridColumn.Visible = True
            MyGridColumn.ReadOnly = True
            MyGridColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            MyGridColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            grdErrorGrid.Columns.Add(MyGridColumn)

            MyGridColumn = New DataGridViewTextBoxColumn()
            MyGridColumn.HeaderText = "Import Error"
            ' ImportError is bound by name and has the same name in all three layouts, so the same
            ' error table shape works for each.
            MyGridColumn.DataPropertyName = "ImportError"
            MyGridColumn.Name = "ImportError"
            MyGridColumn.Width = 200
            MyGridColumn.ReadOnly = True
            MyGridColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            MyGridColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            MyGridColumn.DefaultCellStyle.WrapMode = DataGridViewTriState.True
            grdErrorGrid.Columns.Add(MyGridColumn)

        Catch ex As Exception
            ' Any failure is shown to the user, and columns added before the failure stay in the
            ' grid.
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Lays out the error grid for a tag mapping import: eleven positional, read-only columns
    ''' followed by ImportError, rebuilt from scratch just as in the configuration layout.
    ''' </summary>
    Private Sub Initialize_Tag_Mapping_Grid()
        Try
            grdErrorGrid.AutoGenerateColumns = False
            grdErrorGrid.AllowUserToAddRows = False

            grdErrorGrid.Columns.Clear()

            Dim MyGridColumn As DataGridViewColumn = New DataGridViewColumn()

            MyGridColumn = New DataGridViewTextBoxColumn()
            MyGridColumn.HeaderText = "ControlId"
            MyGridColumn.DataPropertyName = "Column1"
            MyGridColumn.Name = "Column1"
            MyGridColumn.Width = 75
            MyGridColumn.Visible = True
            MyGridColumn.ReadOnly = True
            MyGridColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            MyGridColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            grdErrorGrid.Columns.Add(MyGridColumn)

            MyGridColumn = New DataGridViewTextBoxColumn()
            MyGridColumn.HeaderText = "ControlTagId"
            MyGridColumn.DataPropertyName = "Column2"
            MyGridColumn.Name = "Column2"
            MyGridColumn.Width = 75
            MyGridColumn.Visible = True
            MyGridColumn.ReadOnly = True
            MyGridColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            MyGridColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            grdErrorGrid.Columns.Add(MyGridColumn)

            MyGridColumn = New DataGridViewTextBoxColumn()
            MyGridColumn.HeaderText = "UnitId"
            MyGridColumn.DataPropertyName = "Column3"
            MyGridColumn.Name = "Column3"
            MyGridColumn.Width = 75
            MyGridColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            MyGridColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            MyGridColumn.DefaultCellStyle.WrapMode = DataGridViewTriState.True
            MyGridColumn.ReadOnly = True
            grdErrorGrid.Columns.Add(MyGridColumn)

            MyGridColumn = New DataGridViewTextBoxColumn()
            MyGridColumn.HeaderText = "Unit Name"
            MyGridColumn.DataPropertyName = "Column4"
            MyGridColumn.Name = "Column4"
            MyGridColumn.Width = 150
            MyGridColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            MyGridColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            MyGridColumn.DefaultCellStyle.WrapMode = DataGridViewTriState.True
            MyGridColumn.ReadOnly = True
            grdErrorGrid.Columns.Add(MyGridColumn)

            MyGridColumn = New DataGridViewTextBoxColumn()
            ' The header is split over two lines like the others; the column's width of 150 and
            ' its wrap setting leave room for long header text.
            MyGridColumn.HeaderText = "Tag" & Chr(13) & Chr(10) & "Header Text"
            MyGridColumn.DataPropertyName = "Column5"
            MyGridColumn.Name = "Column5"
            MyGridColumn.Width = 150
            MyGridColumn.Visible = True
            MyGridColumn.ReadOnly = True
            MyGridColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            MyGridColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            MyGridColumn.DefaultCellStyle.WrapMode = DataGridViewTriState.True
            grdErrorGrid.Columns.Add(MyGridColumn)

            MyGridColumn = New DataGridViewTextBoxColumn()
            MyGridColumn.HeaderText = "Tag" & Chr(13) & Chr(10) & "Path"
            MyGridColumn.DataPropertyName = "Column6"
            MyGridColumn.Name = "Column6"
            MyGridColumn.Width = 200
            MyGridColumn.Visible = True
            MyGridColumn.ReadOnly = True
            MyGridColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            MyGridColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            MyGridColumn.DefaultCellStyle.WrapMode = DataGridViewTriState.True
            grdErrorGrid.Columns.Add(MyGridColumn)

            MyGridColumn = New DataGridViewTextBoxColumn()
            MyGridColumn.HeaderText = "Tag" & Chr(13) & Chr(10) & "Type"
            MyGridColumn.DataPropertyName = "Column7"
            MyGridColumn.Name = "Column7"
            MyGridColumn.Width = 50
            MyGridColumn.Visible = True
            MyGridColumn.ReadOnly = True
            MyGridColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            MyGridColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            grdErrorGrid.Columns.Add(MyGridColumn)

            MyGridColumn = New DataGridViewTextBoxColumn()
            MyGridColumn.HeaderText = "Tag" & Chr(13) & Chr(10) & "Visible"
            MyGridColumn.DataPropertyName = "Column8"
            MyGridColumn.Name = "Column8"
            MyGridColumn.Width = 50
            MyGridColumn.Visible = True
            MyGridColumn.ReadOnly = True
            MyGridColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            MyGridColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            grdErrorGrid.Columns.Add(MyGridColumn)

            MyGridColumn = New DataGridViewTextBoxColumn()
            MyGridColumn.HeaderText = "Tag" & Chr(13) & Chr(10) & "Resolution"
            MyGridColumn.DataPropertyName = "Column9"
            MyGridColumn.Name = "Column9"
            MyGridColumn.Width = 75
            MyGridColumn.Visible = True
            MyGridColumn.ReadOnly = True
            MyGridColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            MyGridColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            grdErrorGrid.Columns.Add(MyGridColumn)

            MyGridColumn = New DataGridViewTextBoxColumn()
            MyGridColumn.HeaderText = "Tag" & Chr(13) & Chr(10) & "Font"
            MyGridColumn.DataPropertyName = "Column10"
            MyGridColumn.Name = "Column10"
            MyGridColumn.Width = 100
            MyGridColumn.Visible = True
            MyGridColumn.ReadOnly = True
            MyGridColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            MyGridColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            grdErrorGrid.Columns.Add(MyGridColumn)

            MyGridColumn = New DataGridViewTextBoxColumn()
            MyGridColumn.HeaderText = "Tag" & Chr(13) & Chr(10) & "Color"
            MyGridColumn.DataPropertyName = "Column11"
            MyGridColumn.Name = "Column11"
            MyGridColumn.Width = 50
            MyGridColumn.Visible = True
            MyGridColumn.ReadOnly = True
            MyGridColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            MyGridColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            grdErrorGrid.Columns.Add(MyGridColumn)

            MyGridColumn = New DataGridViewTextBoxColumn()
            MyGridColumn.HeaderText = "Import Error"
            MyGridColumn.DataPropertyName = "ImportError"
            MyGridColumn.Name = "ImportError"
            MyGridColumn.Width = 200
            MyGridColumn.ReadOnly = True
            MyGridColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            MyGridColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            MyGridColumn.DefaultCellStyle.WrapMode = DataGridViewTriState.True
            grdErrorGrid.Columns.Add(MyGridColumn)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a layout from the shared arrays strColumName and strColumnWidth, so those arrays must
    ''' be filled before this is called.
    ''' </summary>
    Private Sub InitializeGrid()
        Try
            grdErrorGrid.AutoGenerateColumns = False
            grdErrorGrid.AllowUserToAddRows = False

            grdErrorGrid.Columns.Clear()

            Dim MyGridColumn As DataGridViewColumn = New DataGridViewColumn()

            ' The two arrays are read in parallel by index. If strColumnWidth is shorter, the
            ' exception is caught below and the grid keeps only the columns added up to that
            ' point.
            For i = 0 To strColumName.Length - 1
                MyGridColumn = New DataGridViewTextBoxColumn()
                MyGridColumn.HeaderText = strColumName(i)
                ' Adding 1 makes the names 1-based: the header at index 0 binds to Column1, and
                ' the header at index 3 binds to Column4.
                MyGridColumn.DataPropertyName = "Column" & i + 1
                MyGridColumn.Name = "Column" & i + 1
                ' The width is taken from the matching entry in strColumnWidth, so each header
                ' gets its own width.
                MyGridColumn.Width = (strColumnWidth(i))
                MyGridColumn.Visible = True
                MyGridColumn.ReadOnly = True
                MyGridColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                MyGridColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                grdErrorGrid.Columns.Add(MyGridColumn)
            Next

            'error column
            MyGridColumn = New DataGridViewTextBoxColumn()
            MyGridColumn.HeaderText = "Import Error"
            MyGridColumn.DataPropertyName = "ImportError"
            MyGridColumn.Name = "ImportError"
            MyGridColumn.Width = 200
            MyGridColumn.ReadOnly = True
            MyGridColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            MyGridColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            MyGridColumn.DefaultCellStyle.WrapMode = DataGridViewTriState.True
            grdErrorGrid.Columns.Add(MyGridColumn)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Returns an empty string when every formula segment passes, or else the message for the first
    ''' failing segment. strType "F" adds a font check and "C" adds a color check; any other value
    ''' skips both checks.
    ''' </summary>
    Private Function ValidateFormulaField(strFormulaField As String, strType As String) As String
        Dim strErrorMsg As String = String.Empty
        Try
            ' Segments are separated by "|". The split result and the temporary values are kept in
            ' shared form-level fields, not in locals.
            strFormulaArray = strFormulaField.Split("|"c)

            For i = 0 To strFormulaArray.Length - 1
                strTempString = strFormulaArray(i)

                ' Empty segments come from leading, trailing or doubled pipes; for example, "A|"
                ' splits into "A" and "", and the "" is skipped.
                If strTempString = String.Empty Then Continue For

                ' RemoveEmptyEntries drops empty fields, so a segment with a blank field produces
                ' fewer parts and fails the length check below.
                strTempStringArray = strTempString.Split(New String() {"^"}, StringSplitOptions.RemoveEmptyEntries)

                ' Each segment needs exactly 11 "^"-separated parts; for example,
                ' "a^b^c^d^e^f^x~12^h^Arial^j^k" has 11 and goes on to the next checks.
                If strTempStringArray.Length <> 11 Then
                    strErrorMsg = "Invalid Formula Length"
                    Exit For
                End If

                ' Only part 6 (zero-based) can hold a reference. In the example above, "x~12"
                ' contains "~", so "12" is looked up.
                If strTempStringArray(6).Contains("~") Then
                    strTempStringArray1 = strTempStringArray(6).Split("~"c)

                    Try
                        ' Only the text after the first "~" is used as the id. Single quotes are
                        ' doubled so that an id containing an apostrophe stays inside the SQL
                        ' string literal.
                        strQuery = "SELECT  TagConfigId From Tag_Configuration WHERE TagConfigId='" & strTempStringArray1(1).Replace("'", "''") & "'"

                        ' The previous lookup table is disposed before the shared field is
                        ' overwritten, so each query does not leave a table behind.
                        If MyTempDataTable IsNot Nothing Then MyTempDataTable.Dispose()
                        MyTempDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, False, Nothing)
                        ' A null result and an empty result are both treated as an unknown
                        ' configuration id.
                        If MyTempDataTable Is Nothing OrElse MyTempDataTable.Rows.Count = 0 Then
                            strErrorMsg = "Invalid Tag Config Id (" & strTempStringArray1(1) & ")"
                            Exit For
                        End If
                    Catch ex2 As Exception
                        ' A failed query stops validation and returns the exception text as the
                        ' error message.
                        strErrorMsg = ex2.Message
                        Exit For

                    End Try
                End If

                If strType = "F" Then
                    ' Part 8 is the value checked; in the example it is "Arial", which CheckFonts
                    ' must accept.
                    If CheckFonts(strTempStringArray(8)) = False Then
                        strErrorMsg = "Invalid Font Style (" & strTempStringArray(8) & ")"
                        Exit For
                    End If
                End If

                If strType = "C" Then
                    ' The same part 8 is checked as a color when strType is "C", so one formula is
                    ' checked either as a font or as a color, never both.
                    If CheckColor(strTempStringArray(8)) = False Then
                        strErrorMsg = "Invalid Font Color (" & strTempStringArray(8) & ")"
                        Exit For
                    End If
                End If
            Next

        Catch ex As Exception

        End Try

        ' Exceptions from the outer block are swallowed, so the caller receives whatever message
        ' had been set before the failure.
        Return strErrorMsg
    End Function

    ''' <summary>
    ''' Runs when the worker finishes and turns the shared outcome fields into a message, an opened
    ''' file or a filled error grid.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Try
            ' Invoke marshals the body onto the form's UI thread before controls are touched.
            Me.Invoke(New MethodInvoker(
                 Sub()
                     ' Re-enabling the button and hiding the wait form come first, so the form is
                     ' usable again whatever the outcome.
                     cmdProcessFile.Enabled = True
                     frmWait.Visible = False

                     ' The first action in the combo produces a file, which is opened as soon as
                     ' the worker completes.
                     If cmbAction.SelectedIndex = 0 Then
                         Try
                             ' Starting a file path opens it with the application associated with
                             ' its extension, which is why failure is reported as Excel not
                             ' starting.
                             Process.Start(IO.Path.Combine(strDestinationFilePath, strDestiantioFileName))
                         Catch ex As Exception
                             MsgBox("CANNOT START EXCEL" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & ex.Message, MsgBoxStyle.Critical)
                         End Try
                     Else
                         ' Errors are checked in order: a spreadsheet reader error first, then an
                         ' import error, and only after both are empty the error table; the first
                         ' one set wins and clears the grid.
                         If objNPOI_Excel.strExcelError <> String.Empty Then
                             MsgBox(objNPOI_Excel.strExcelError, MsgBoxStyle.Information)
                             grdErrorGrid.DataSource = Nothing
                         Else
                             If strExcelImportError <> String.Empty Then
                                 MsgBox(strExcelImportError, MsgBoxStyle.Information)
                                 grdErrorGrid.DataSource = Nothing
                             Else
                                 If Not MyErrorDataTable Is Nothing Then
                                     grdErrorGrid.DataSource = MyErrorDataTable
                                     ' Rows in the error table mean that those rows failed, so
                                     ' they are shown in the grid instead of a success message.
                                     If MyErrorDataTable.Rows.Count > 0 Then
                                         ' AcceptChanges marks the shown rows as unchanged, so
                                         ' later edit tracking starts from this state.
                                         MyErrorDataTable.AcceptChanges()
                                     Else
                                         ' An empty but non-null error table is the only case
                                         ' reported as success, and the only one written to the audit trail.
                                         MsgBox("DATA IMPORTED SUCCESSFULLY", MsgBoxStyle.Information)
                                         Call modProjectFuntion.UpdateUserAuditTrail(intUserId, strLoginName, strUserName, cmbAction.Text, "", ReplaceStr1(cmbSource.Text.Trim) & " Import Data Successfully", String.Empty)
                                     End If
                                 Else
                                     ' A null error table gets neither a success message nor an
                                     ' error list; the grid is simply cleared.
                                     grdErrorGrid.DataSource = Nothing
                                 End If
                             End If
                         End If
                     End If
                 End Sub))
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The label is built from lngProgress and strProgress rather than from e.ProgressPercentage,
    ''' so those fields must be set before progress is reported.
    ''' </summary>
    Private Sub BackgroundWorker1_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        ' A negative value means there is no percentage to show. For example, strProgress "Reading
        ' rows" with lngProgress 40 gives "Reading rows ( 40 %)", while -1 gives just "Reading
        ' rows".
        If lngProgress >= 0 Then
            lblProgress.Text = strProgress & " ( " & lngProgress.ToString & " %)"
        Else
            lblProgress.Text = strProgress
        End If
    End Sub

End Class
