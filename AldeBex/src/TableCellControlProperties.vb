' Shows a modal property grid for editing a report table, one of its cells, or a control inside a
' cell, then writes the edits to the SQLite configuration database and mirrors them on the live
' TableLayoutPanel in the designer. The caller constructs the object, sets the public fields
' (TableId, CellId, ControlId, RowNo, ColumnNo, PropertyType, objControl, ReportSection, Title)
' and then calls ShowProperties. ShowProperties picks one of the nested property classes and
' filters which grid categories appear. The OK button sends control by PropertyType to the table,
' single-cell, all-cells or control save routine. Cell saves chain into SaveControlProperties and
' finish in SetTableProperties. These routines share strQuery, CellId, ControlId and
' flpFlowLayoutPanel as instance state, so the order of the calls decides which ids and panel each
' step sees.
Imports AldeBex_Class
Imports AldeBex_Functions
Imports System.Data.SQLite
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Security.Permissions
Imports System.ComponentModel.Design

Public Class TableCellControlProperties

    ''' <summary>
    ''' Dialog built anew by each ShowProperties call. btnOK_Click closes it and clears the
    ''' reference after a completed save.
    ''' </summary>
    Private frmProps As Form = Nothing
    ''' <summary>
    ''' Created once per instance and reused by every ShowProperties call, which replaces its
    ''' SelectedObject and, in most branches, its BrowsableAttributes.
    ''' </summary>
    Private grdProps As New PropertyGrid
    ''' <summary>
    ''' Set only when PropertyType is "Table"; btnOK_Click and SaveTableProperties read it.
    ''' </summary>
    Private objTableProperties As TableProperties
    ''' <summary>
    ''' Set in every non-table branch of ShowProperties; all cell and control save routines read
    ''' their values from it.
    ''' </summary>
    Private objCellControlProperties As CellControlProperties
    ''' <summary>
    ''' Shared SQL text buffer. Each save routine rebuilds it completely before running it, so its
    ''' previous contents never carry over.
    ''' </summary>
    Private strQuery As String
    Private strPropertiesReportType As String
    Private strPropertiesUnitId As String
    Private strViewQuery As String
    ''' <summary>
    ''' Integer sizes derived from 100 divided by a row or column count. Assigning the Double
    ''' quotient rounds it, so 100 / 3 = 33.33 is stored as 33.
    ''' </summary>
    Private intRowHeight As Integer
    Private intColumnWidth As Integer
    Private frmCurrent As Form = Nothing
    Private strLogFile As String = String.Empty
    Private strFonts As String
    Private strCellPadding As String
    Private strDateFormat As String
    Private strFormulaField As String
    ''' <summary>
    ''' Class-level loop counter and row style that SetTableProperties uses while it resets every
    ''' row height.
    ''' </summary>
    Private RowLoop As Integer
    Private ColLoop As Integer
    Private objRowStyle As RowStyle
    ''' <summary>
    ''' Category filter that the property grid pairs with Browsable(True) to decide which properties
    ''' it lists.
    ''' </summary>
    Private myfilterattribute As Attribute
    Private chkUpdateCell As New CheckBox
    Private blnUpdateCell As Boolean = False
    ''' <summary>
    ''' Lets the user widen a save to a whole table or row. ShowProperties sets its caption and
    ''' enabled state, and btnOK_Click and SaveCellProperties read Checked.
    ''' </summary>
    Public chkCellPropetiesToAllCells As New CheckBox
    ''' <summary>
    ''' Starts as False and is only ever set to True, in the cell and control branches of
    ''' ShowProperties. For a table edit on a fresh instance the checkbox therefore stays disabled.
    ''' </summary>
    Public blnCellPropetiesToAllCells As Boolean = False
    ''' <summary>
    ''' The table being edited. The cell save routines cast it straight to TableLayoutPanel, and
    ''' TableProperties binds its row and column counts to it.
    ''' </summary>
    Public objControl As Control
    ''' <summary>
    ''' Reused scratch table for lookups in btnOK_Click. Each query overwrites it.
    ''' </summary>
    Dim MyDatatable As DataTable
    Dim MyReportDataTable As DataTable
    Dim MyCellDataTable As DataTable
    Dim MyControlDataTable As DataTable

    ''' <summary>
    ''' Turns a Font into a string for the database, and back. The nested classes use their own
    ''' converter instances to read those strings.
    ''' </summary>
    Dim cvt = New FontConverter

    Dim bgColors(,) As System.Drawing.Color = {
        {SystemColors.Control, SystemColors.Control},
        {System.Drawing.SystemColors.Control, System.Drawing.SystemColors.Control}}

    ''' <summary>
    ''' Zero-based grid position of the selected cell. It is used both as the TableLayoutPanel
    ''' column/row index and as the RowNo/ColumnNo value stored in the cell row.
    ''' </summary>
    Public RowNo As Integer
    Public ColumnNo As Integer

    ''' <summary>
    ''' Identity fields that the caller fills in before ShowProperties. ShowProperties and
    ''' btnOK_Click check the values "Table", "TableCell", "AddControl" and "CellProperties" of
    ''' PropertyType, and treat any value containing "ctl_" as a control edit.
    ''' </summary>
    Public TableId As Long
    Public ReportId As Long
    Public ReportSection As String
    Public Title As String
    Public PropertyType As String
    Public TableIndex As Integer
    ''' <summary>
    ''' Zero means "no cell record yet". SaveCellProperties then inserts one and stores the new id
    ''' back here.
    ''' </summary>
    Public CellId As Long
    ''' <summary>
    ''' Zero means "no control record yet". SaveControlProperties then inserts one and stores the
    ''' new id back here.
    ''' </summary>
    Public ControlId As Long

    Dim lblLabel As Label
    Dim flpFlowLayoutPanel As FlowLayoutPanel
    Dim flpSectionFlowPanel As FlowLayoutPanel

    ''' <summary>
    ''' Stores only the owner form and the report context. Everything else the dialog needs comes
    ''' from the public fields the caller sets afterwards.
    ''' </summary>
    Public Sub New(ByRef Form As Form, lngReportId As Long, strPropReportType As String, strUnitId As String)
        Me.frmCurrent = Form
        Me.ReportId = lngReportId
        Me.strPropertiesReportType = strPropReportType
        Me.strPropertiesUnitId = strUnitId
    End Sub

    ''' <summary>
    ''' Builds the grid, OK button and checkbox, then blocks in ShowDialog until the form closes.
    ''' Dialog size comes from intPropsWidth and intPropsHeight, so the grid and button positions
    ''' are derived from those two values.
    ''' </summary>
    Public Sub ShowProperties()
        Dim btnApply As New Button

        frmProps = New Form

        With grdProps
            .Size = New Size(intPropsWidth - 25, intPropsHeight - 100)
            .Location = New Point(5, 5)
            .BackColor = Color.WhiteSmoke
            .Text = ""
            .HelpVisible = True
            .ToolbarVisible = True

            ' The branches are checked in order, so a positive ControlId wins whatever
            ' PropertyType is, and shows only the ControlProperties category. The fourth branch
            ' (no cell, no control) sets no filter, so the grid keeps whatever filter an earlier
            ' call on this instance left, or the default.
            If ControlId > 0 Then
                objCellControlProperties = New CellControlProperties(TableId, CellId, ControlId, frmProps)
                .SelectedObject = objCellControlProperties
                myfilterattribute = New CategoryAttribute("ControlProperties")
                ' The grid lists a property only if it carries every attribute in the collection.
                ' Here that means the named category and being browsable.
                grdProps.BrowsableAttributes = New AttributeCollection(New Attribute() {myfilterattribute, New BrowsableAttribute(True)})
                blnCellPropetiesToAllCells = True
            ElseIf CellId > 0 And ControlId = 0 And PropertyType = "TableCell" Then
                objCellControlProperties = New CellControlProperties(TableId, CellId, ControlId, frmProps)
                .SelectedObject = objCellControlProperties
                myfilterattribute = New CategoryAttribute("CellProperties")
                grdProps.BrowsableAttributes = New AttributeCollection(New Attribute() {myfilterattribute, New BrowsableAttribute(True)})
                blnCellPropetiesToAllCells = True
            ElseIf CellId > 0 And ControlId = 0 And PropertyType = "AddControl" Then
                objCellControlProperties = New CellControlProperties(TableId, CellId, ControlId, frmProps)
                .SelectedObject = objCellControlProperties
                myfilterattribute = New CategoryAttribute("ControlProperties")
                blnCellPropetiesToAllCells = True
                grdProps.BrowsableAttributes = New AttributeCollection(New Attribute() {myfilterattribute, New BrowsableAttribute(True)})
            ElseIf CellId = 0 And ControlId = 0 And (PropertyType = "AddControl" Or PropertyType = "TableCell") Then
                objCellControlProperties = New CellControlProperties(TableId, CellId, ControlId, frmProps)
                .SelectedObject = objCellControlProperties
                blnCellPropetiesToAllCells = True
            ElseIf PropertyType = "Table" Then
                ' TableProperties loads the table row from the database using the id embedded in
                ' the panel name.
                objTableProperties = New TableProperties(objControl)
                .SelectedObject = objTableProperties
            End If
        End With

        With btnApply
            .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
            .Size = New Size(50, 25)
            .Location = New Point(intPropsWidth - 70, intPropsHeight - 90)
            .BackColor = Color.Gainsboro
            .Text = "OK"
        End With

        With chkCellPropetiesToAllCells
            .Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            .BackColor = Color.Transparent
            .Size = New Size(275, 25)
            .Location = New Point(10, intPropsHeight - 90)
            .Text = "Apply properties to all cells of table"
            ' Enabled only after a cell or control branch above has set the flag.
            .Enabled = blnCellPropetiesToAllCells
        End With

        ' Replaces the caption set just above. In add-control mode the checkbox fills the whole
        ' row instead of updating the whole table.
        If PropertyType = "AddControl" Then
            chkCellPropetiesToAllCells.Text = "Add controls and Apply properties to all cells of row"
        Else
            chkCellPropetiesToAllCells.Text = "Apply properties to all cells of table"
        End If

        ' The handler takes no parameters; Visual Basic's relaxed delegate conversion still lets
        ' it handle Click. A new button, and so a single handler, is created on each call.
        AddHandler btnApply.Click, AddressOf btnOK_Click

        With frmProps
            .Text = Title
            .Size = New Size(intPropsWidth, intPropsHeight)
            .BackColor = Color.White
            .Controls.AddRange(New Control() {grdProps, btnApply, chkCellPropetiesToAllCells})
            ' Owner plus CenterParent centers the dialog over frmCurrent and keeps it above that
            ' form.
            .Owner = frmCurrent
            .StartPosition = FormStartPosition.CenterParent
            .WindowState = FormWindowState.Normal
            .FormBorderStyle = FormBorderStyle.SizableToolWindow
            ' Modal. If the user closes the window without pressing OK, no save routine runs.
            .ShowDialog()
        End With
    End Sub

    ''' <summary>
    ''' Checks the input, then runs the save that matches PropertyType. Each validation failure
    ''' exits before the close at the end, so the dialog stays open for the user to correct the
    ''' value.
    ''' </summary>
    Private Sub btnOK_Click()
        If PropertyType = "Table" Then
            If TypeOf objControl Is TableLayoutPanel = False Then
                MsgBox("UNABLE TO IDENTITY SELECTED TABLE CONTROL", MsgBoxStyle.Information)
                Exit Sub
            Else
                ' Tables whose tag reads "EVT" (trimmed, in any case) must name a StartSourceId
                ' that exists in Source_Config before anything is saved.
                If objControl.Tag.ToString.Trim.ToUpper = "EVT" Then
                    If objTableProperties.StartSourceId > 0 Then
                        strQuery = "SELECT * FROM Source_Config WHERE SourceId=" & objTableProperties.StartSourceId
                        MyDatatable = GetSQLiteDataTable(strQuery, strConfigDBName, True)
                        If IsNothing(MyDatatable) = True Or MyDatatable.Rows.Count = 0 Then
                            MsgBox("SOURCEID NOT EXIST IN DATABASE, PLEASE ENTER CORRECT SOURCEID", MsgBoxStyle.Information)
                            Exit Sub
                        End If
                    Else
                        MsgBox("PLEASE ENTER SOURCEID, MANDATORY FOR EVENT TABLE", MsgBoxStyle.Information)
                        Exit Sub
                    End If
                End If

                ' Reached only for a TableLayoutPanel that passed the event-table check, or that
                ' is not an event table.
                SaveTableProperties()

            End If

        ElseIf PropertyType = "CellProperties" Or PropertyType = "AddControl" Or PropertyType = "TableCell" Then
            ' A Double zero formats as "0", so this catches a width that was never entered or was
            ' loaded as 0.
            If objCellControlProperties.CellWidth.ToString = "0" Then
                MsgBox("PLEASE ENTER CELL WIDTH", MsgBoxStyle.Information)
                Exit Sub
            End If

            If PropertyType = "AddControl" Then
                ' Fill mode creates one cell per table column in RowNo, each with its own control.
                If chkCellPropetiesToAllCells.Checked Then
                    Dim lngColCount As Integer = 0

                    strQuery = "SELECT * FROM Reports_Tables WHERE tableid=" & TableId
                    MyDatatable = GetSQLiteDataTable(strQuery, strConfigDBName, True)
                    If MyDatatable.Rows.Count > 0 Then
                        lngColCount = MyDatatable.Rows(0).Item("TableCols")
                        ' The late-bound product checks that equal-width columns fit in 100
                        ' percent. A width of 25 with 4 columns gives 100 and passes; with 5
                        ' columns it gives 125 and is rejected.
                        If objCellControlProperties.CellWidth.ToString * MyDatatable.Rows(0).Item("TableCols") > 100 Then
                            MsgBox("ALL COLUMNS TOTAL WIDTH CANNOT EXCEED 100", MsgBoxStyle.Information)
                            Exit Sub
                        End If

                        ' Any existing cell record in this row blocks the fill, so the routine
                        ' never mixes new cells with old ones in one row.
                        strQuery = "SELECT * FROM Reports_Tables_Cells WHERE tableid=" & TableId & " and RowNo=" & RowNo
                        MyDatatable = GetSQLiteDataTable(strQuery, strConfigDBName, True)
                        If MyDatatable.Rows.Count > 0 Then
                            MsgBox("CONTROLS ALREADY EXISTS IN THIS ROW ,SO CANNOT INSERT CONTROL IN ALL CELLS", MsgBoxStyle.Information)
                            Exit Sub
                        Else
                            ' For each column, ColumnNo is moved and CellId is reset to 0, so
                            ' SaveCellProperties takes its insert path. Because the box is
                            ' checked, SaveCellProperties also resets ControlId, so each cell gets
                            ' its own control. If Reports_Tables has no row for TableId, nothing
                            ' is saved but the dialog still closes.
                            For i As Integer = 0 To lngColCount - 1
                                ColumnNo = i
                                CellId = Nothing
                                SaveCellProperties()
                            Next
                        End If
                    End If
                Else
                    ' Single-cell add. It inserts a cell when CellId is 0, otherwise it adds a
                    ' control to the existing cell's panel.
                    SaveCellProperties()
                End If


            End If

            ' Table-cell edits go either to the one selected cell or, when the box is checked, to
            ' every cell record of the table. The same 100-percent width rule is applied first.
            If PropertyType = "TableCell" And chkCellPropetiesToAllCells.Checked = False Then
                SaveCellProperties()
            End If

            If PropertyType = "TableCell" And chkCellPropetiesToAllCells.Checked = True Then
                strQuery = "SELECT * FROM Reports_Tables WHERE tableid=" & TableId
                MyDatatable = GetSQLiteDataTable(strQuery, strConfigDBName, True)
                If MyDatatable.Rows.Count > 0 Then
                    If objCellControlProperties.CellWidth.ToString * MyDatatable.Rows(0).Item("TableCols") > 100 Then
                        MsgBox("ALL COLUMNS TOTAL WIDTH CANNOT EXCEED 100", MsgBoxStyle.Information)
                        Exit Sub
                    End If

                    SaveAllCellProperties()
                End If
            End If

        ElseIf PropertyType.ToString.Contains("ctl_") = True Then
            ' Control-only edit. It passes no panel, because with an existing ControlId the update
            ' path looks the label up by name instead.
            SaveControlProperties(Nothing)
        End If

        ' Reached only when every check passed. The field is cleared so the next ShowProperties
        ' builds a fresh form.
        frmProps.Close()
        frmProps = Nothing
    End Sub

    ''' <summary>
    ''' Applies the grid's table settings to the panel's row and column styles, then writes them to
    ''' Reports_Tables. ProcessStep records the stage reached, and the error caption shows it as
    ''' "PS-n", so a failure can be traced to the layout, row, column or database stage.
    ''' </summary>
    Private Sub SaveTableProperties()
        ProcessStep = 0
        If TypeOf objControl Is TableLayoutPanel Then
            Dim objTable As TableLayoutPanel
            Try

                objTable = TryCast(objControl, TableLayoutPanel)

                ' The TableProperties count properties read and write this same panel, so the grid
                ' has already resized it. These assignments keep the value it already has.
                objTable.RowCount = objTableProperties.RowCount
                objTable.ColumnCount = objTableProperties.ColumnCount
                ' With 4 rows and 5 columns, rows become 25 pixels high (absolute) and columns 20
                ' percent wide. A count of 0 gives an infinite quotient; converting it to Integer
                ' throws, and the message appears with step 0.
                intRowHeight = 100 / objTableProperties.RowCount
                intColumnWidth = 100 / objTableProperties.ColumnCount

                ProcessStep = 1
                For i As Integer = 0 To objTableProperties.RowCount - 1
                    ' Existing styles are reused in index order and missing ones are appended.
                    ' Styles past the new count are left in the collection.
                    If objTable.RowStyles.Count > i Then
                        objTable.RowStyles.Item(i).SizeType = SizeType.Absolute
                        objTable.RowStyles.Item(i).Height = intRowHeight
                    Else
                        objTable.RowStyles.Add(New RowStyle(SizeType.Absolute, intRowHeight))
                    End If
                Next

                ProcessStep = 2
                For intCol As Integer = 0 To objTableProperties.ColumnCount - 1
                    If objTable.ColumnStyles.Count > intCol Then
                        objTable.ColumnStyles.Item(intCol).SizeType = SizeType.Percent
                        objTable.ColumnStyles.Item(intCol).Width = intColumnWidth
                    Else
                        objTable.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, intColumnWidth))
                    End If
                Next

                ProcessStep = 3

                With Me
                    ' Single statement covering every table setting. Enum properties are stored
                    ' through GetEnumDescription and colors by their Name. Fonts become
                    ' FontConverter strings, which the TableProperties constructor parses back.
                    ' Quotes in the custom function text are doubled and the title goes through
                    ' ReplaceStr1.
                    strQuery = "UPDATE Reports_Tables SET TableSrNo='" & objTableProperties.TableIndex & "',TableRows='" & objTableProperties.RowCount & "',TableCols='" & objTableProperties.ColumnCount & "'
                   ,TableTitle='" & ReplaceStr1(objTableProperties.Text) & "',PageBreakAfter=" & GetEnumDescription(objTableProperties.PageBreak) & ",SpacingBefore=" & objTableProperties.SpacingBefore & ",SpacingAfter=" & objTableProperties.SpacingAfter & ",TableBorder=" & GetEnumDescription(objTableProperties.TableBorder) & ",TitleBgColor='" & objTableProperties.TitleBgColor.Name & "',TitleBorder=" & GetEnumDescription(objTableProperties.TitleBorder) & ",TitleColor='" & objTableProperties.TitleColor.Name & "',TitleFonts='" & Me.cvt.ConvertToString(objTableProperties.TitleFonts) & "',TtitleAlignment=" & objTableProperties.TtitleAlignment & " ,SummarySectionDisplay='" & GetEnumDescription(objTableProperties.SummarySectionDisplay) & "'
                     ,TableFlowBreak='" & objTableProperties.TableFlowBreak & "'
                     ,SplitColRowsCount='" & objTableProperties.SplitTableRowCount & "'
                     ,PivotDateCols='" & objTableProperties.PivotDateCols & "',Table_Width_Type='" & GetEnumDescription(objTableProperties.TableWidthType) & "',StartSourceId=" & objTableProperties.StartSourceId & " ,CustomFunction='" & Replace(objTableProperties.CustomFunction, "'", "''") & "' ,CustomFunction_Parameter='" & Replace(objTableProperties.CustomFunctionParameter, "'", "''") & "',ChangeValue_ColumnNo=" & objTableProperties.ChangeValueColumnNo & "
                   , ModifedBy='" & strLoginName & "',ModifedDate='" & TranslateDateTime(Now.ToString) & "' WHERE TableId=" & Me.TableId
                    UpdateSQLLiteTabelQuery(Me.strQuery, strConfigDBName, True)
                    ' Only Break_1 is pushed to the section's FlowLayoutPanel here. Lookup or
                    ' flow-break errors are swallowed, so the database update above still stands.
                    If objTableProperties.TableFlowBreak = Table_Flow_Break.Break_1 Then
                        Try
                            flpSectionFlowPanel = Report_Config.Controls.Find("flp" & Me.ReportSection, True)(0)
                            flpSectionFlowPanel.SetFlowBreak(objTable, True)
                        Catch ex As Exception
                        End Try
                    End If
                End With

            Catch ex As Exception
                ' The caption includes the stage number, so the message can be tied to the loop or
                ' query that failed.
                MsgBox(ex.Message, MsgBoxStyle.Information, strApplicationName & " PS-" & ProcessStep.ToString)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Inserts a new cell record plus its panel when CellId is 0; otherwise it updates the existing
    ''' cell (table-cell edits only). Both paths then hand the cell's panel to
    ''' SaveControlProperties. Afterwards it recomputes the table width from its column percentages
    ''' and reapplies the row and column styles. The section panel "flp" + ReportSection must exist,
    ''' because Find(...)(0) throws when nothing matches.
    ''' </summary>
    Private Sub SaveCellProperties()
        Dim intTotalWidth As Integer = 0
        Dim objTable As TableLayoutPanel = CType(objControl, TableLayoutPanel)
        Dim TablePanel As FlowLayoutPanel = Report_Config.Controls.Find("flp" & ReportSection, True)(0)

        ' Padding is flattened to "Left,Top,Right,Bottom". For example, Padding(2,0,2,0) becomes
        ' "2,0,2,0", which the CellControlProperties constructor splits back by position.
        strCellPadding = objCellControlProperties.CellPadding.Left
        strCellPadding = strCellPadding & "," & objCellControlProperties.CellPadding.Top
        strCellPadding = strCellPadding & "," & objCellControlProperties.CellPadding.Right
        strCellPadding = strCellPadding & "," & objCellControlProperties.CellPadding.Bottom

        If objCellControlProperties Is Nothing Then
            MsgBox("UNABLE TO IDENTIFY PROPERTIES. PLEASE TRY AGAIN", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' Insert path. InsertSQLLiteRecordQuery returns the new CellId. A return of 0 stops here,
        ' before any control is added to the table.
        If CellId = 0 Then

            flpFlowLayoutPanel = New FlowLayoutPanel

            Me.strQuery = "INSERT INTO Reports_Tables_Cells (TableId,ReportId,RowNo,RowSpan,ColumnNo,ColSpan,CellBgColor,CellBorder,CellAlignment,CellWidth, CellHeight,CellPadding,ControlAlignment,CellRotation,CreatedBy,ModifedBy,CellLeading,CellTextRise)"
            strQuery = strQuery & " VALUES (" & Me.TableId & "," & Me.ReportId & "," & Me.RowNo & ""
            strQuery = strQuery & ",'" & objCellControlProperties.CellRowSpan & "'"
            strQuery = strQuery & "," & Me.ColumnNo & ",'" & objCellControlProperties.CellColSpan & "'"
            strQuery = strQuery & ",'" & objCellControlProperties.BackColor.Name & "'"
            strQuery = strQuery & ",'" & GetEnumDescription(objCellControlProperties.CellBorder) & "'"
            strQuery = strQuery & ",'" & objCellControlProperties.CellAlignment & "'"
            strQuery = strQuery & ",'" & objCellControlProperties.CellWidth & "'"
            strQuery = strQuery & ",'" & objCellControlProperties.CellHeight & "'"
            strQuery = strQuery & ",'" & strCellPadding & "'"
            strQuery = strQuery & ",'" & objCellControlProperties.ControlAligment & "'"
            strQuery = strQuery & ",'" & objCellControlProperties.CellRotation & "'"
            strQuery = strQuery & ",'" & strLoginName & "','" & strLoginName & "','" & objCellControlProperties.CellLeading & "','" & objCellControlProperties.CellTextRise & "')"
            Me.CellId = InsertSQLLiteRecordQuery(Me.strQuery, strConfigDBName, True)
            If CellId = 0 Then Exit Sub

            flpFlowLayoutPanel.BorderStyle = BorderStyle.None
            ' Named "flp_" + CellId, which ties the on-screen panel to its database record.
            flpFlowLayoutPanel.Name = "flp_" & Me.CellId
            flpFlowLayoutPanel.Anchor = AnchorStyles.Top
            flpFlowLayoutPanel.FlowDirection = FlowDirection.TopDown

            ' A row style is appended on each insert. The selected row is then fixed at 75 pixels
            ' and the column set to CellWidth percent. ColumnStyles must already hold an entry at
            ' ColumnNo, or Item throws. SetTableProperties later overwrites the row height.
            objTable.RowStyles.Add(New RowStyle())
            objTable.ColumnStyles.Item(ColumnNo).SizeType = SizeType.Percent
            objTable.RowStyles.Item(RowNo).SizeType = SizeType.Absolute
            objTable.RowStyles.Item(RowNo).Height = 75
            objTable.ColumnStyles.Item(ColumnNo).Width = objCellControlProperties.CellWidth
            ' The shared designer MouseDown handler lets the new cell be selected like the
            ' existing ones.
            AddHandler flpFlowLayoutPanel.MouseDown, AddressOf Report_Config.ControlMouseDown

            ' Places the panel at the zero-based column and row the record was stored with.
            objTable.Controls.Add(flpFlowLayoutPanel, ColumnNo, RowNo)

            flpFlowLayoutPanel.Height = objTable.Height - 10

            ' In row-fill mode, each new cell must get a new control insert rather than an update
            ' of the control created for the previous column.
            If chkCellPropetiesToAllCells.Checked Then
                Me.ControlId = Nothing
            End If
            ' For "AddControl" this inserts the control record and its label into the new panel.
            ' For "TableCell" SaveControlProperties returns at once.
            Me.SaveControlProperties(flpFlowLayoutPanel)
        Else
            If CellId <> 0 Then
                ' Only table-cell edits rewrite the cell record. Add-control on an existing cell
                ' leaves it unchanged and only adds the control.
                If PropertyType = "TableCell" Then
                    Me.strQuery = "UPDATE Reports_Tables_Cells SET CellBgColor='" & objCellControlProperties.BackColor.Name & "'"
                    strQuery = strQuery & ",CellBorder='" & GetEnumDescription(objCellControlProperties.CellBorder) & "'"
                    strQuery = strQuery & ",CellAlignment='" & objCellControlProperties.CellAlignment & "'"
                    strQuery = strQuery & ",CellRotation='" & objCellControlProperties.CellRotation & "'"
                    strQuery = strQuery & ",CellWidth='" & objCellControlProperties.CellWidth & "'"
                    strQuery = strQuery & ",CellHeight='" & objCellControlProperties.CellHeight & "'"
                    strQuery = strQuery & ",CellPadding='" & strCellPadding & "'"
                    strQuery = strQuery & ",RowSpan='" & objCellControlProperties.CellRowSpan & "'"
                    strQuery = strQuery & ",ColSpan='" & objCellControlProperties.CellColSpan & "'"
                    strQuery = strQuery & ",ControlAlignment='" & objCellControlProperties.ControlAligment & "'"
                    strQuery = strQuery & ",CellLeading='" & objCellControlProperties.CellLeading & "'"
                    strQuery = strQuery & ",CellTextRise='" & objCellControlProperties.CellTextRise & "'"
                    strQuery = strQuery & " WHERE CellId=" & Me.CellId
                    UpdateSQLLiteTabelQuery(Me.strQuery, strConfigDBName, True)
                End If

                ' The existing cell's panel is found by grid position, not by name, and must be at
                ' ColumnNo, RowNo for the label to be added.
                flpFlowLayoutPanel = objTable.GetControlFromPosition(ColumnNo, RowNo)

                SaveControlProperties(flpFlowLayoutPanel)
            End If
        End If

        ' Sums the column percentages. For example, 30 + 30 + 40 = 100 makes the table as wide as
        ' the section panel, and 25 + 25 = 50 makes it half as wide. An exception resets the
        ' running sum to 0.
        For intCol As Integer = 0 To objTable.ColumnCount - 1
            Try
                intTotalWidth += objTable.ColumnStyles.Item(intCol).Width
            Catch ex As Exception
                intTotalWidth = 0
            End Try
        Next

        ' A zero total leaves the current table width unchanged.
        If (intTotalWidth > 0) Then
            objTable.Width = TablePanel.Width * (intTotalWidth / 100)
        End If

        ' Runs last, so its row heights of 100 / RowCount replace the 75-pixel height set on
        ' insert.
        SetTableProperties(objTable)
        bgColors(0, 1) = Color.Red
    End Sub

    ''' <summary>
    ''' Writes the dialog's cell settings to every cell record of the table in one UPDATE, then
    ''' recomputes the table width. On screen, SetTableProperties resizes only the selected column;
    ''' the other columns keep their current styles until the table is reloaded.
    ''' </summary>
    Private Sub SaveAllCellProperties()
        Dim intTotalWidth As Integer = 0
        Dim objTable As TableLayoutPanel = CType(objControl, TableLayoutPanel)
        Dim TablePanel As FlowLayoutPanel = Report_Config.Controls.Find("flp" & ReportSection, True)(0)

        strCellPadding = objCellControlProperties.CellPadding.Left
        strCellPadding = strCellPadding & "," & objCellControlProperties.CellPadding.Top
        strCellPadding = strCellPadding & "," & objCellControlProperties.CellPadding.Right
        strCellPadding = strCellPadding & "," & objCellControlProperties.CellPadding.Bottom

        ' Reached only after the padding has already been read from the same object.
        If objCellControlProperties Is Nothing Then
            MsgBox("UNABLE TO IDENTIFY PROPERTIES. PLEASE TRY AGAIN", MsgBoxStyle.Information)
            Exit Sub
        End If

        If PropertyType = "TableCell" Then
            Me.strQuery = "UPDATE Reports_Tables_Cells SET CellBgColor='" & objCellControlProperties.BackColor.Name & "'"
            strQuery = strQuery & ",CellBorder='" & GetEnumDescription(objCellControlProperties.CellBorder) & "'"
            strQuery = strQuery & ",CellAlignment='" & objCellControlProperties.CellAlignment & "'"
            strQuery = strQuery & ",CellRotation='" & objCellControlProperties.CellRotation & "'"
            strQuery = strQuery & ",CellWidth='" & objCellControlProperties.CellWidth & "'"
            strQuery = strQuery & ",CellHeight='" & objCellControlProperties.CellHeight & "'"
            strQuery = strQuery & ",CellPadding='" & strCellPadding & "'"
            strQuery = strQuery & ",RowSpan='" & objCellControlProperties.CellRowSpan & "'"
            strQuery = strQuery & ",ColSpan='" & objCellControlProperties.CellColSpan & "'"
            strQuery = strQuery & ",ControlAlignment='" & objCellControlProperties.ControlAligment & "'"
            strQuery = strQuery & ",CellLeading='" & objCellControlProperties.CellLeading & "'"
            strQuery = strQuery & ",CellTextRise='" & objCellControlProperties.CellTextRise & "'"
            ' Filtering on TableId alone means all cells, including their RowSpan and ColSpan,
            ' receive the selected cell's values.
            strQuery = strQuery & " WHERE TableId=" & Me.TableId
            UpdateSQLLiteTabelQuery(Me.strQuery, strConfigDBName, True)
        End If


        flpFlowLayoutPanel = objTable.GetControlFromPosition(ColumnNo, RowNo)

        For intCol As Integer = 0 To objTable.ColumnCount - 1
            Try
                intTotalWidth += objTable.ColumnStyles.Item(intCol).Width
            Catch ex As Exception
                intTotalWidth = 0
            End Try
        Next

        ' Same width rule as in SaveCellProperties: the table takes the summed column percentage
        ' of the section panel's width.
        If (intTotalWidth > 0) Then
            objTable.Width = TablePanel.Width * (intTotalWidth / 100)
        End If

        SetTableProperties(objTable)
        bgColors(0, 1) = Color.Red
    End Sub

    ''' <summary>
    ''' Creates or updates the control shown inside a cell panel, together with its tags row and its
    ''' label. Table-cell edits never touch controls. With ControlId 0 it inserts both records and
    ''' adds a new label to objPanel, so objPanel must not be Nothing on that path. With an existing
    ''' ControlId it updates both records and the label already on the designer form.
    ''' </summary>
    Private Sub SaveControlProperties(objPanel As FlowLayoutPanel)

        If PropertyType = "TableCell" Then Exit Sub
        ' Insert path. The control record's new id is stored in ControlId and then used as the key
        ' for the tags row and the label name.
        If Me.ControlId = 0 Then
            Me.strQuery = "INSERT INTO Reports_Tables_Cells_Controls (CellId,ReportId,ControlType)"
            strQuery = strQuery & " VALUES (" & Me.CellId & "," & Me.ReportId & "," & objCellControlProperties.ControlType & ")"
            Me.ControlId = InsertSQLLiteRecordQuery(Me.strQuery, strConfigDBName, True)

            Me.strQuery = "INSERT INTO Reports_Tables_Cells_Controls_Tags("
            Me.strQuery = Me.strQuery & "ControlId,ReportId,ControlText,ControlColor,ControlFonts,ControlFormat)"
            Me.strQuery = Me.strQuery & " VALUES (" & Me.ControlId & "," & Me.ReportId
            ' Text is trimmed and passed through ReplaceStr1, the color is stored by name, the
            ' font as a FontConverter string, and the date format as text.
            Me.strQuery = Me.strQuery & ",'" & ReplaceStr1(objCellControlProperties.Text.Trim) & "'"
            Me.strQuery = Me.strQuery & ",'" & objCellControlProperties.ForeColor.Name & "'"
            Me.strQuery = Me.strQuery & ",'" & Me.cvt.ConvertToString(objCellControlProperties.Fonts) & "'"
            Me.strQuery = Me.strQuery & ",'" & ReplaceStr1(objCellControlProperties.DateFormat) & "')"
            InsertSQLLiteRecordQuery(Me.strQuery, strConfigDBName, True)

            lblLabel = New Label
            ' "lbl_" + ControlId is the name the update path later searches for.
            lblLabel.Name = "lbl_" & ControlId.ToString
            lblLabel.AutoSize = True
            ' An empty text falls back to the control type's display name from GetControlType, so
            ' the label is never blank.
            If objCellControlProperties.Text <> String.Empty Then
                lblLabel.Text = objCellControlProperties.Text
            Else
                lblLabel.Text = GetControlType(objCellControlProperties.ControlType)
            End If

            ' Same designer MouseDown handler as the cell panels, so clicking the label selects
            ' it.
            AddHandler lblLabel.MouseDown, AddressOf Report_Config.ControlMouseDown
            objPanel.Controls.Add(lblLabel)
        Else

            Dim intRecords As Integer = 0
            ' Update path. Only the control type is changed in the control record; the visible
            ' settings live in the tags row.
            Me.strQuery = " UPDATE Reports_Tables_Cells_Controls Set ControlType='" & objCellControlProperties.ControlType & "'"
            strQuery = strQuery & " WHERE ControlId = " & Me.ControlId

            lblLabel = New Label
            ' The label is searched for across all of frmCurrent by name. If it is missing,
            ' indexing (0) throws. The label text changes on screen before the database update
            ' below runs.
            lblLabel = frmCurrent.Controls.Find("lbl_" & ControlId.ToString, True)(0)

            If objCellControlProperties.Text <> String.Empty Then
                lblLabel.Text = objCellControlProperties.Text
            Else
                lblLabel.Text = GetControlType(objCellControlProperties.ControlType)
            End If

            intRecords = UpdateSQLLiteTabelQuery(Me.strQuery, strConfigDBName, True)
            ' The tags row is rewritten only if exactly one control record was updated, so a
            ' missing ControlId changes nothing in the tags.
            If intRecords = 1 Then
                Me.strQuery = "UPDATE Reports_Tables_Cells_Controls_Tags SET "
                Me.strQuery = Me.strQuery & " ControlText='" & ReplaceStr1(objCellControlProperties.Text.Trim) & "'"
                Me.strQuery = Me.strQuery & ",ControlColor='" & objCellControlProperties.ForeColor.Name & "'"
                Me.strQuery = Me.strQuery & ",ControlFonts='" & Me.cvt.ConvertToString(objCellControlProperties.Fonts) & "'"
                Me.strQuery = Me.strQuery & ",ControlText='" & ReplaceStr1(objCellControlProperties.Text.Trim) & "'"
                Me.strQuery = Me.strQuery & ",ControlFormat = '" & ReplaceStr1(objCellControlProperties.DateFormat) & "'"
                Me.strQuery = Me.strQuery & ",ModifedBy = '" & strLoginName & "'"
                ' Only tags rows with no UnitId are rewritten; rows that carry a UnitId value keep
                ' their own settings.
                Me.strQuery = Me.strQuery & " WHERE ControlId=" & Me.ControlId & " AND UnitId IS NULL"
                UpdateSQLLiteTabelQuery(Me.strQuery, strConfigDBName, True)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the selected column to CellWidth percent and makes every row the same absolute height
    ''' of 100 / RowCount. For example, 4 rows become 25 pixels each. Rows without a style get a new
    ''' one, so each row ends with a style.
    ''' </summary>
    Private Sub SetTableProperties(Table As TableLayoutPanel)
        Table.ColumnStyles.Item(ColumnNo).SizeType = SizeType.Percent
        Table.ColumnStyles.Item(ColumnNo).Width = objCellControlProperties.CellWidth
        Dim objControlCell As Control = Table.GetControlFromPosition(ColumnNo, RowNo)
        intRowHeight = 100 / Table.RowCount

        For RowLoop = 0 To Table.RowCount - 1
            ' If() evaluates only the chosen branch, so Item is never called past the end of
            ' RowStyles.
            objRowStyle = If(RowLoop < Table.RowStyles.Count, Table.RowStyles.Item(RowLoop), Nothing)
            If objRowStyle Is Nothing Then
                objRowStyle = New RowStyle
                objRowStyle.SizeType = SizeType.Absolute
                objRowStyle.Height = intRowHeight
                Table.RowStyles.Add(objRowStyle)
            Else
                objRowStyle.SizeType = SizeType.Absolute
                objRowStyle.Height = intRowHeight
            End If
        Next

        ' Forces a repaint so the new sizes show at once.
        Table.Refresh()
    End Sub

    Private Sub Table_CellPaint(sender As Object, e As TableLayoutCellPaintEventArgs)
        If e.Row = Me.RowNo And e.Column = Me.ColumnNo Then
        End If
    End Sub

    ''' <summary>
    ''' Scales a Size by a percentage: Size(200, 50) at 150 gives (300, 75). A value of exactly 1
    ''' returns the size unchanged; any other value is divided by 100. CInt rounds halves to even,
    ''' so 25 at 50 percent gives 12.
    ''' </summary>
    Public Shared Function Scale(size As Size, scalePercent As Single) As Size
        If Math.Abs(scalePercent - 1.0F) < Single.Epsilon Then Return size
        Dim newHeight = CInt(size.Height * (scalePercent / 100))
        Dim newWidth = CInt(size.Width * (scalePercent / 100))
        Return New Size(newWidth, newHeight)
    End Function

    ''' <summary>
    ''' Grid object for a whole table. The constructor loads the Reports_Tables row and uses the
    ''' defaults below when the panel is Nothing or no row matches. RowCount and ColumnCount pass
    ''' straight through to the live panel, while the other properties are plain fields that
    ''' SaveTableProperties writes back.
    ''' </summary>
    Private Class TableProperties
        Dim _Table As TableLayoutPanel
        Dim Table_Index As Integer
        Dim Table_Border As Integer = 0
        Dim Table_Title As String = String.Empty
        Dim MyDataTable As DataTable
        Dim Spacing_Before As Integer = 5
        Dim Spacing_After As Integer = 0
        Dim Table_Page_Break As Integer = 0
        Dim Split_Col_Rows_Count As Integer = 25
        Dim Pivot_Date_Cols As Integer = 1
        Dim Summary_Section As Summary_Display = Summary_Display.Top
        Dim TableFlow_Break As Table_Flow_Break = Table_Flow_Break.No_Break
        Dim Table_Width_Type As Table_Width_Type = Table_Width_Type.Auto
        Dim Start_SourceId As Integer = 0
        Dim Custom_Function As String = String.Empty
        Dim Custom_Function_Parameter As String = String.Empty
        Dim ChangeValue_ColumnNo As Integer = 0

        Dim Title_BgColor As Color = Color.White
        Dim Title_Border As Cell_Border = Cell_Border.BOX
        Dim Ttitle_Alignment As ContentAlignment = ContentAlignment.MiddleLeft
        Dim Title_Fonts As Font = New Font("Arial", 10, FontStyle.Regular)
        Dim Title_Color As Color = Color.Black

        Dim cvt = New FontConverter


        Public Sub New(ByRef objTableLayoutPanel As TableLayoutPanel)
            _Table = objTableLayoutPanel
            If _Table Is Nothing = False Then
                ' The record id is taken from the panel name by removing "tbl_", so a panel named
                ' "tbl_12" loads TableId 12.
                MyDataTable = GetSQLiteDataTable("SELECT * FROM Reports_Tables WHERE TableId=" & _Table.Name.ToString.Replace("tbl_", String.Empty), strConfigDBName, True)
                If MyDataTable.Rows.Count > 0 Then
                    ' Concatenating with "" turns a DBNull column into an empty string instead of
                    ' throwing.
                    Me.Text = MyDataTable.Rows(0).Item("TableTitle") & ""
                    Me.Table_Index = MyDataTable.Rows(0).Item("TableSrNo")
                    Me.Table_Border = MyDataTable.Rows(0).Item("TableBorder")
                    Me.Table_Page_Break = MyDataTable.Rows(0).Item("PageBreakAfter")
                    Me.Split_Col_Rows_Count = MyDataTable.Rows(0).Item("SplitColRowsCount")
                    Me.Pivot_Date_Cols = MyDataTable.Rows(0).Item("PivotDateCols")
                    Me.Spacing_After = MyDataTable.Rows(0).Item("SpacingAfter")
                    Me.Spacing_Before = MyDataTable.Rows(0).Item("SpacingBefore")
                    Me.SummarySectionDisplay = GetEnumSummaryDisplay(MyDataTable.Rows(0).Item("SummarySectionDisplay") & "")
                    ' The stored integer is converted straight into the flow-break enum.
                    Me.TableFlow_Break = MyDataTable.Rows(0).Item("TableFlowBreak")
                    Me.TableWidthType = GetEnumTableWidthType(MyDataTable.Rows(0).Item("Table_Width_Type") & "")
                    Me.Start_SourceId = MyDataTable.Rows(0).Item("StartSourceId")
                    Me.Custom_Function = MyDataTable.Rows(0).Item("CustomFunction") & ""
                    Me.Custom_Function_Parameter = MyDataTable.Rows(0).Item("CustomFunction_Parameter") & ""
                    Me.ChangeValue_ColumnNo = MyDataTable.Rows(0).Item("ChangeValue_ColumnNo")

                    ' An empty column keeps the default color. Otherwise the name saved through
                    ' Color.Name is turned back into a color with Color.FromName.
                    If MyDataTable.Rows(0).Item("TitleBgColor") & "" <> String.Empty Then
                        Me.Title_BgColor = Color.FromName(MyDataTable.Rows(0).Item("TitleBgColor"))
                    Else
                        Me.Title_BgColor = Color.White
                    End If

                    If MyDataTable.Rows(0).Item("TitleBorder") & "" <> String.Empty Then
                        Me.Title_Border = GetEnumCellBorder(MyDataTable.Rows(0).Item("TitleBorder"))
                    Else
                        Me.Title_Border = Cell_Border.BOX
                    End If

                    If MyDataTable.Rows(0).Item("TitleColor") & "" <> String.Empty Then
                        Me.Title_Color = Color.FromName(MyDataTable.Rows(0).Item("TitleColor"))
                    Else
                        Me.Title_Color = Color.Black
                    End If


                    If MyDataTable.Rows(0).Item("TitleFonts") & "" <> String.Empty Then
                        ' Parses the string written by FontConverter.ConvertToString in
                        ' SaveTableProperties. TryCast gives Nothing if the result is not a Font.
                        Me.Title_Fonts = TryCast(Me.cvt.ConvertFromString(MyDataTable.Rows(0).Item("TitleFonts").ToString), Font)
                    Else
                        Me.Title_Fonts = New Font("Arial", 10, FontStyle.Regular)
                    End If

                    If MyDataTable.Rows(0).Item("TtitleAlignment") & "" <> String.Empty Then
                        Me.Ttitle_Alignment = MyDataTable.Rows(0).Item("TtitleAlignment")
                    Else
                        Me.Ttitle_Alignment = ContentAlignment.MiddleLeft
                    End If

                End If
            End If

        End Sub

        ''' <summary>
        ''' Setting this in the grid resizes the live panel at once, before OK, and the change stays
        ''' even if the dialog is closed without saving.
        ''' </summary>
        <System.ComponentModel.Description("Defines the Table Rows"),
      System.ComponentModel.Category("Display")>
        Public Property RowCount() As Integer
            Get
                Return _Table.RowCount
            End Get
            Set(ByVal value As Integer)
                _Table.RowCount = value
            End Set
        End Property

        <System.ComponentModel.Description("Defines the Table Columns"),
        System.ComponentModel.Category("Display")>
        Public Property ColumnCount() As Integer
            Get
                Return _Table.ColumnCount
            End Get
            Set(ByVal value As Integer)
                _Table.ColumnCount = value
            End Set
        End Property

        ''' <summary>
        ''' Stored as an Integer but exposed as the Table_Border enum, so the grid offers the enum
        ''' names.
        ''' </summary>
        <System.ComponentModel.Description("Defines the Table Border"), System.ComponentModel.Category("Display")>
        Public Property TableBorder() As Table_Border
            Get
                Return Table_Border
            End Get
            Set(ByVal value As Table_Border)
                Table_Border = value
            End Set
        End Property

        <System.ComponentModel.Description("Defines the Table Sr. No."), System.ComponentModel.Category("Display")>
        Public Property TableIndex() As Integer
            Get
                Return Table_Index
            End Get
            Set(ByVal value As Integer)
                Table_Index = value
            End Set
        End Property

        <System.ComponentModel.Description("Defines Row Span for the Selected Cell"),
      System.ComponentModel.Category("Display")>
        Public Property SpacingBefore() As Integer
            Get
                Return Spacing_Before
            End Get
            Set(ByVal value As Integer)
                Spacing_Before = value
            End Set
        End Property

        <System.ComponentModel.Description("Defines Spacing After "),
     System.ComponentModel.Category("Display")>
        Public Property SpacingAfter() As Integer
            Get
                Return Spacing_After
            End Get
            Set(ByVal value As Integer)
                Spacing_After = value
            End Set
        End Property

        <System.ComponentModel.Description("Defines the Page After the selected Table"),
      System.ComponentModel.Category("Display")>
        Public Property PageBreak() As Page_Break
            Get
                Return Table_Page_Break
            End Get
            Set(ByVal value As Page_Break)
                Table_Page_Break = value
            End Set
        End Property

        <System.ComponentModel.Description("Application to Summary Section "),
    System.ComponentModel.Category("Display")>
        Public Property SummarySectionDisplay() As Summary_Display
            Get
                Return Summary_Section
            End Get
            Set(ByVal value As Summary_Display)
                Summary_Section = value
            End Set
        End Property

        <System.ComponentModel.Description("Defines the Flow Break After Table. Applicable only when Section Control Aligment is Horizontal"),
        System.ComponentModel.Category("Display")>
        Public Property TableFlowBreak() As Table_Flow_Break
            Get
                Return TableFlow_Break
            End Get
            Set(ByVal value As Table_Flow_Break)
                TableFlow_Break = value
            End Set
        End Property

        <System.ComponentModel.Description("Defines No. of Rows for Split Table"),
      System.ComponentModel.Category("Display")>
        Public Property SplitTableRowCount() As Integer
            Get
                Return Split_Col_Rows_Count
            End Get
            Set(ByVal value As Integer)
                Split_Col_Rows_Count = value
            End Set
        End Property

        <System.ComponentModel.Description("Defines No. of Cols for Date & Time for Pivot Date Table"),
      System.ComponentModel.Category("Display")>
        Public Property PivotDateCols() As Integer
            Get
                Return Pivot_Date_Cols
            End Get
            Set(ByVal value As Integer)
                Pivot_Date_Cols = value
            End Set
        End Property

        <System.ComponentModel.Description("Applicable When Filter Tag's "),
        System.ComponentModel.Category("Display")>
        Public Property TableWidthType() As Table_Width_Type
            Get
                Return Table_Width_Type
            End Get
            Set(ByVal value As Table_Width_Type)
                Table_Width_Type = value
            End Set
        End Property

        <System.ComponentModel.Description("Defines Start SourceId "),
    System.ComponentModel.Category("Display")>
        Public Property StartSourceId() As Integer
            Get
                Return Start_SourceId
            End Get
            Set(ByVal value As Integer)
                Start_SourceId = value
            End Set
        End Property

        <System.ComponentModel.Description("Defines Custom Function Name "),
        System.ComponentModel.Category("Display"),
        Editor(GetType(MultiLineString), GetType(UITypeEditor))>
        Public Property CustomFunction() As String
            Get
                Return Custom_Function
            End Get
            Set(ByVal value As String)
                Custom_Function = value
            End Set
        End Property

        <System.ComponentModel.Description("In Order To Define Kindly Refer CustomFunction.txt File In Application Root Folder "),
        System.ComponentModel.Category("Display"),
        Editor(GetType(MultiLineString), GetType(UITypeEditor))>
        Public Property CustomFunctionParameter() As String
            Get
                Return Custom_Function_Parameter
            End Get
            Set(ByVal value As String)
                Custom_Function_Parameter = value
            End Set
        End Property

        <System.ComponentModel.Description("Enter Column No. Which is First Record Display In Output On Every Value Change "),
      System.ComponentModel.Category("Display")>
        Public Property ChangeValueColumnNo() As Integer
            Get
                Return ChangeValue_ColumnNo
            End Get
            Set(ByVal value As Integer)
                ChangeValue_ColumnNo = value
            End Set
        End Property


#Region "Table Title Settings"

        <System.ComponentModel.Description("Defines the Title Background Color"),
    System.ComponentModel.Category("Table Title Settings")>
        Public Property TitleBgColor() As Color
            Get
                Return Title_BgColor
            End Get
            Set(ByVal value As Color)
                Title_BgColor = value
            End Set
        End Property

        <System.ComponentModel.Description("Defines the Title Cell Border"),
        System.ComponentModel.Category("Table Title Settings")>
        Public Property TitleBorder() As Cell_Border
            Get
                Return Title_Border
            End Get
            Set(ByVal value As Cell_Border)
                Title_Border = value
            End Set
        End Property

        <System.ComponentModel.Description("Defines the Title Content Alignment"),
    System.ComponentModel.Category("Table Title Settings")>
        Public Property TtitleAlignment() As ContentAlignment
            Get
                Return Ttitle_Alignment
            End Get
            Set(ByVal value As ContentAlignment)
                Ttitle_Alignment = value
            End Set
        End Property

        <System.ComponentModel.Description("Defines the Title Content Fonts"),
    System.ComponentModel.Category("Table Title Settings")>
        Public Property TitleFonts() As Font
            Get
                Return Title_Fonts
            End Get
            Set(ByVal value As Font)
                Title_Fonts = value
            End Set
        End Property

        <System.ComponentModel.Description("Defines the Title Content Fore Color"),
    System.ComponentModel.Category("Table Title Settings")>
        Public Property TitleColor() As Color
            Get
                Return Title_Color
            End Get
            Set(ByVal value As Color)
                Title_Color = value
            End Set
        End Property


        <System.ComponentModel.Description("Defines Title Text"),
    System.ComponentModel.Category("Table Title Settings"),
    Editor(GetType(MultiLineString), GetType(UITypeEditor))>
        Public Property Text() As String
            Get
                Return Table_Title
            End Get
            Set(ByVal value As String)
                Table_Title = value
            End Set
        End Property

#End Region


    End Class


    ''' <summary>
    ''' Grid object for a cell and the control it holds. With a ControlId it loads the control and
    ''' its tags. With only a CellId it loads the cell record. Otherwise every value keeps the
    ''' defaults below, with width 0. Its "CellProperties" and "ControlProperties" categories match
    ''' the filters chosen in ShowProperties.
    ''' </summary>
    Private Class CellControlProperties

        Dim Table As TableLayoutPanel
        Dim Cell_BackColor As Color = Color.White
        Dim Cell_Alignment As ContentAlignment = ContentAlignment.MiddleLeft
        Dim Cell_Padding As New Padding(0, 0, 0, 0)
        ''' <summary>
        ''' Width and height are percentages. SaveCellProperties writes the width into the column
        ''' style's percent width.
        ''' </summary>
        Dim MyCellWidth As Double
        Dim MyCellHeight As Double
        Dim MyCellTextRise As Double
        Dim MyCellLeading As Double
        Dim MyControlType As Control_Type
        Dim MyControl_Alignment As Control_Aligment = Control_Aligment.Vertical
        Dim lngRecordId As Long
        Dim Fore_Color As Color = Color.Black
        Dim Text_Fonts As Font = New Font("Arial", 10, FontStyle.Regular)
        Dim MyCellBorder As Cell_Border = Cell_Border.BOX
        ''' <summary>
        ''' Default date and time pattern, replaced by ControlFormat when a control is loaded.
        ''' </summary>
        Dim Date_Time As String = "dd/MM/yyyy HH:mm:ss"
        Dim strFormulaField() As String
        Dim Text_String As String = String.Empty
        Dim Text_Formula As String = String.Empty
        Dim Text_Color_Formula As String = String.Empty
        Dim Text_Font_Formula As String = String.Empty
        Dim Cell_RowSpan As Integer = 0
        Dim Cell_ColSpan As Integer = 0
        Dim Cell_Rotation As Integer = 0
        Dim MyDataTable As DataTable
        Dim strQuery As String
        Dim multiLineStr As String = String.Empty
        Dim frmgrid As Form
        Dim cvt = New FontConverter
        Public Sub New(TableId As Long, CellId As Long, ControlId As Long, ObjCurrentForm As Form)
            frmgrid = ObjCurrentForm

            If ControlId > 0 Then
                ' The left outer join keeps a control that has no tags row, so the control type
                ' still loads.
                Me.strQuery = "SELECT * From Reports_Tables_Cells_Controls RCC LEFT OUTER JOIN 
                Reports_Tables_Cells_Controls_Tags RCCT ON RCC.ControlId=RCCT.ControlId
                WHERE RCC.ControlId=" & ControlId.ToString
                MyDataTable = GetSQLiteDataTable(Me.strQuery, strConfigDBName, True)
                If MyDataTable.Rows.Count > 0 Then
                    Me.MyControlType = MyDataTable.Rows(0).Item("ControlType")
                    Me.Fore_Color = Color.FromName(MyDataTable.Rows(0).Item("ControlColor"))

                    ' Parses the stored FontConverter string back into a Font.
                    Me.Text_Fonts = TryCast(Me.cvt.ConvertFromString(MyDataTable.Rows(0).Item("ControlFonts").ToString), Font)
                    Me.Text = MyDataTable.Rows(0).Item("ControlText") & ""
                    Me.Date_Time = MyDataTable.Rows(0).Item("ControlFormat") & ""
                    ' The text, font and color formulas, as every writer stores them.
                    Me.strFormulaField = {MyDataTable.Rows(0).Item("ReplaceTextCondition") & "", MyDataTable.Rows(0).Item("ReplaceFontCondition") & "", MyDataTable.Rows(0).Item("ReplaceColorCondition") & ""}
                    ' The array built above always has three entries, so all three guards pass and
                    ' each formula is taken by position.
                    If strFormulaField.Length >= 1 Then
                        Text_Formula = strFormulaField(0)
                    End If

                    If strFormulaField.Length >= 2 Then
                        Text_Font_Formula = strFormulaField(1)
                    End If

                    If strFormulaField.Length >= 3 Then
                        Text_Color_Formula = strFormulaField(2)
                    End If
                End If

                ' The loaded DataTable is no longer needed once its values have been copied into
                ' the fields.
                If Me.MyDataTable Is Nothing = False Then
                    Me.MyDataTable.Dispose()
                End If
            End If

            ' Cell values load only when no control id is given. When a control is opened, the
            ' cell fields keep their defaults, including width 0.
            If CellId > 0 And ControlId = 0 Then

                Me.strQuery = "SELECT * From Reports_Tables_Cells WHERE CellId=" & CellId.ToString
                MyDataTable = GetSQLiteDataTable(Me.strQuery, strConfigDBName, True)
                If MyDataTable.Rows.Count > 0 Then
                    Me.Cell_RowSpan = MyDataTable.Rows(0).Item("RowSpan")
                    Me.Cell_ColSpan = MyDataTable.Rows(0).Item("ColSpan")
                    Me.Cell_BackColor = Color.FromName(MyDataTable.Rows(0).Item("CellBgColor"))
                    Me.MyCellBorder = GetEnumCellBorder(MyDataTable.Rows(0).Item("CellBorder"))
                    Me.Cell_Alignment = MyDataTable.Rows(0).Item("CellAlignment")
                    Me.Cell_Rotation = MyDataTable.Rows(0).Item("CellRotation")
                    Me.MyCellWidth = MyDataTable.Rows(0).Item("CellWidth")
                    Me.MyCellHeight = MyDataTable.Rows(0).Item("CellHeight")
                    ' Splits the "Left,Top,Right,Bottom" text written by SaveCellProperties and
                    ' converts each part to an integer. A value with fewer than four parts makes
                    ' the index throw.
                    Me.Cell_Padding.Left = MyDataTable.Rows(0).Item("CellPadding").ToString.Split(",")(0)
                    Me.Cell_Padding.Top = MyDataTable.Rows(0).Item("CellPadding").ToString.Split(",")(1)
                    Me.Cell_Padding.Right = MyDataTable.Rows(0).Item("CellPadding").ToString.Split(",")(2)
                    Me.Cell_Padding.Bottom = MyDataTable.Rows(0).Item("CellPadding").ToString.Split(",")(3)
                    Me.MyControl_Alignment = MyDataTable.Rows(0).Item("ControlAlignment")
                    Me.MyCellLeading = MyDataTable.Rows(0).Item("CellLeading")
                    Me.MyCellTextRise = MyDataTable.Rows(0).Item("CellTextRise")
                End If
            End If


        End Sub

        <System.ComponentModel.Description("Defines the TableLayoutPanel's backcolor."), System.ComponentModel.Category("CellProperties")>
        Public Property BackColor() As Color
            Get
                Return Cell_BackColor
            End Get
            Set(ByVal value As Color)
                Cell_BackColor = value
            End Set
        End Property

        ''' <summary>
        ''' Percent of the table width. btnOK_Click rejects 0 and rejects widths that, multiplied by
        ''' the column count, exceed 100 when the edit is widened to all cells.
        ''' </summary>
        <System.ComponentModel.Description("Determines the form's Width of Cell in (%)"), System.ComponentModel.Category("CellProperties")>
        Public Property CellWidth() As Double
            Get
                Return MyCellWidth
            End Get
            Set(ByVal value As Double)
                MyCellWidth = value
            End Set
        End Property

        <System.ComponentModel.Description("Determines the form's Height of Cell in (%)"), System.ComponentModel.Category("CellProperties")>
        Public Property CellHeight() As Double
            Get
                Return MyCellHeight
            End Get
            Set(ByVal value As Double)
                MyCellHeight = value
            End Set
        End Property

        <System.ComponentModel.Description("Determines the Cell Padding"), System.ComponentModel.Category("CellProperties")>
        Public Property CellPadding() As Padding
            Get
                Return Cell_Padding
            End Get
            Set(ByVal value As Padding)
                Cell_Padding = value
            End Set
        End Property

        <System.ComponentModel.Description("Determines the Control Aligment in Cell in Case Multiple Controls"), System.ComponentModel.Category("CellProperties")>
        Public Property ControlAligment() As Control_Aligment
            Get
                Return MyControl_Alignment
            End Get
            Set(ByVal value As Control_Aligment)
                MyControl_Alignment = value
            End Set
        End Property

        ''' <summary>
        ''' The only control-category property that also appears outside the tags row:
        ''' SaveControlProperties stores it in the control record itself.
        ''' </summary>
        <System.ComponentModel.Description("Defines Control to be Placed in Selected Cell"),
        System.ComponentModel.Category("ControlProperties")>
        Public Property ControlType() As Control_Type
            Get
                Return MyControlType
            End Get
            Set(ByVal value As Control_Type)
                MyControlType = value
            End Set
        End Property

        <System.ComponentModel.Description("Defines Control Aligment in selected Cell"),
     System.ComponentModel.Category("CellProperties")>
        Public Property CellAlignment() As ContentAlignment
            Get
                Return Cell_Alignment
            End Get
            Set(ByVal value As ContentAlignment)
                Cell_Alignment = value
            End Set
        End Property

        ''' <summary>
        ''' Degrees of rotation; 270 turns the cell content vertical.
        ''' </summary>
        <System.ComponentModel.Description("Defines Cell Content Rotaiton to make it Vertical Enter 270"),
     System.ComponentModel.Category("CellProperties")>
        Public Property CellRotation() As Integer
            Get
                Return Cell_Rotation
            End Get
            Set(ByVal value As Integer)
                Cell_Rotation = value
            End Set
        End Property

        <System.ComponentModel.Description("Defines Cell merging next Row or Column"),
        System.ComponentModel.Category("CellProperties")>
        Public Property CellBorder() As Cell_Border
            Get
                Return MyCellBorder
            End Get
            Set(ByVal value As Cell_Border)
                MyCellBorder = value
            End Set
        End Property

        ''' <summary>
        ''' Saved unchanged into the RowSpan column; nothing in the shown save code applies it to
        ''' the TableLayoutPanel.
        ''' </summary>
        <System.ComponentModel.Description("Defines Row Span for the Selected Cell"),
     System.ComponentModel.Category("CellProperties")>
        Public Property CellRowSpan() As Integer
            Get
                Return Cell_RowSpan
            End Get
            Set(ByVal value As Integer)
                Cell_RowSpan = value
            End Set
        End Property

        <System.ComponentModel.Description("Defines Col Span for the Selected Cell"),
     System.ComponentModel.Category("CellProperties")>
        Public Property CellColSpan() As Integer
            Get
                Return Cell_ColSpan
            End Get
            Set(ByVal value As Integer)
                Cell_ColSpan = value
            End Set
        End Property


        <System.ComponentModel.Description("Determines the vertical position of text within the Cell"), System.ComponentModel.Category("CellProperties")>
        Public Property CellLeading() As Double
            Get
                Return MyCellLeading
            End Get
            Set(value As Double)
                MyCellLeading = value
            End Set
        End Property

        <System.ComponentModel.Description("Determines the position of text within the Cell"), System.ComponentModel.Category("CellProperties")>
        Public Property CellTextRise() As Double
            Get
                Return MyCellTextRise
            End Get
            Set(ByVal value As Double)
                MyCellTextRise = value
            End Set
        End Property
#Region "ControlProperties"


        <System.ComponentModel.Description("Defines Controls Color"),
       System.ComponentModel.Category("ControlProperties")>
        Public Property ForeColor() As Color
            Get
                Return Fore_Color
            End Get
            Set(ByVal value As Color)
                Fore_Color = value
            End Set
        End Property

        <System.ComponentModel.Description("Defines Controls Fonts"),
       System.ComponentModel.Category("ControlProperties")>
        Public Property Fonts() As Font
            Get
                Return Text_Fonts
            End Get
            Set(ByVal value As Font)
                Text_Fonts = value
            End Set
        End Property

        <System.ComponentModel.Description("Defines Cell Date & Time Format"),
       System.ComponentModel.Category("ControlProperties")>
        Public Property DateFormat() As String
            Get
                Return Date_Time
            End Get
            Set(ByVal value As String)
                Date_Time = value
            End Set
        End Property


        ''' <summary>
        ''' Label text in the designer and ControlText in the tags row. When it is empty, the label
        ''' shows the control type name instead.
        ''' </summary>
        <System.ComponentModel.Description("Defines Text Cell"),
       System.ComponentModel.Category("ControlProperties"),
        Editor(GetType(MultiLineString), GetType(UITypeEditor))>
        Public Property Text() As String
            Get
                Return Text_String
            End Get
            Set(ByVal value As String)
                Text_String = value
            End Set
        End Property

#End Region

    End Class


End Class
