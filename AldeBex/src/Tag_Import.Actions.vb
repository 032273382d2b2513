' Handles the form's Excel import and export of tag lists, tag mappings, summary section lists and
' graph settings, all kept in the SQLite configuration database. Picking an action rebuilds the
' action-type list, and picking an action type sets the grid columns and refills cmbSource.
' Picking an entry in cmbSource stores its value in strSource_Report_Id. The background worker
' then loads lookup tables, reads the workbook when importing, and branches on strActionType and
' strAction to a download or import routine. Every query below places strSource_Report_Id into its
' SQL text, so a source or report must be chosen before the worker starts.
Imports System.ComponentModel
Imports System.Data.SQLite
Imports ClosedXML.Excel
Imports Microsoft.Win32
Imports System.Data.OleDb
Imports AldeBex_Class
Imports AldeBex_Class.clsNPOI_Excel
Imports NPOI.SS.UserModel

Partial Public Class Tag_Import
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on the worker thread. It fills the form-level lookup tables first and ends with the
    ''' dispatch on strActionType and strAction, so these tables are loaded before any download or
    ''' import routine is called.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object,
                                         ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        MyUnitDataTable = GetSQLiteDataTable("SELECT * FROM Units ORDER BY UnitName", strConfigDBName, True)
        MyProductDataTable = GetSQLiteDataTable("SELECT * FROM Products ORDER BY ProductName", strConfigDBName, True)
        MyTagConfigurationDataTable = GetSQLiteDataTable("SELECT * FROM Tag_Configuration ORDER BY TagName,TagPath", strConfigDBName, True)

        ' Lists every control of the chosen report with its cell and table. The LEFT OUTER JOIN
        ' keeps controls that have no tag row, with null tag columns. strSource_Report_Id is
        ' concatenated into the text as a bare number.
        strQuery = "SELECT RT.TableId,TableType,ReportSection,TableSrNo,TableCols,SummaryTableRows,SummarySectionDisplay"
        strQuery = strQuery & " ,RTC.CellId,RowNo,ColumnNo,ControlType"
        strQuery = strQuery & " ,RTCCT.* FROM Reports_Tables_Cells_Controls RTCC"
        strQuery = strQuery & " INNER JOIN Reports_Tables_Cells RTC ON RTC.CellId=RTCC.CellId"
        strQuery = strQuery & " INNER JOIN Reports_Tables RT ON RT.TableId=RTC.TableId"
        strQuery = strQuery & " LEFT OUTER JOIN Reports_Tables_Cells_Controls_Tags RTCCT ON RTCC.ControlId=RTCCT.ControlId WHERE RTCC.ReportId=" & strSource_Report_Id

        MyReportControlTag = GetSQLiteDataTable(strQuery, strConfigDBName, True)

        ' Graph tags of the report. The INNER JOIN on Units drops tags whose UnitId matches no
        ' unit. The outer joins keep tags that have no graph series or no product. Rows are
        ' ordered by control, unit and product.
        strQuery = "SELECT RTCCT.ControlTagId,RTCCT.ControlId,RTCCT.UnitId,GraphTagId,GraphTitle,
            RTCCTG.TagConfigId,Series_Title,Series_Color,Series_Axsis,U.UnitName,RTCCT.ControlText,RTCCT.ProductId,P.ProductName
            FROM Reports_Tables_Cells_Controls_Tags RTCCT
            INNER JOIN Reports_Tables_Cells_Controls RTCC
            ON RTCC.ControlId=RTCCT.ControlId
            LEFT OUTER JOIN Reports_Tables_Cells_Controls_Tags_Graph RTCCTG
            ON RTCCT.ControlTagId=RTCCTG.ControlTagId
            INNER JOIN Units U On U.UnitId=RTCCT.UnitId
            LEFT OUTER JOIN Products P On P.ProductId=RTCCT.ProductId
            WHERE RTCCT.ReportId=" & strSource_Report_Id & "
            And ControlType=" & Control_Type.Graph & " Order By RTCCT.ControlId,U.UnitName,P.ProductName"


        MyControls_Tags_Graph = GetSQLiteDataTable(strQuery, strConfigDBName, True)

        ' Text-label controls in report section 'DS', each with its tag row if one exists. Labels
        ' without tags still appear because of the outer join.
        strQuery = "Select RTCC.ControlId,ControlTagId,ControlText,UnitId,ProductId,ColumnNo,RowNo,RT.TableId,TableType
                        ,ControlColor,ControlFonts,RTC.CellId
                        From Reports_Tables_Cells_Controls RTCC
                        INNER JOIN Reports_Tables_Cells RTC On RTC.CellId=RTCC.CellId
                        INNER JOIN Reports_Tables RT On RT.TableId=RTC.TableId
                        LEFT OUTER JOIN Reports_Tables_Cells_Controls_Tags RTCCT
                        ON RTCCT.ControlId=RTCC.ControlId
                        WHERE RT.ReportId=" & strSource_Report_Id & " AND ReportSection='DS'
                        AND (ControlType='" & Control_Type.TextLabel & "')"
        MyReportTableHeaderDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True)

        ' strAction "1" pairs with the Import_* calls in the dispatch below, so the workbook is
        ' read only on that path.
        If strAction = "1" Then
            MyExcelDataTable = objNPOI_Excel.GetDataTableFromExcel(strExcelFilePath, strSheetName)
            ' A failed read copies the helper's error text into strExcelImportError and ends the
            ' worker, so nothing is dispatched.
            If MyExcelDataTable Is Nothing Then
                WriteErrorLogFile("MyExcelDataTable Is Nothing" & strAction)
                strExcelImportError = objNPOI_Excel.strExcelError
                Exit Sub
            End If

            ' A sheet with no data rows counts as an error. The worker stops here, just as it does
            ' for a failed read.
            If MyExcelDataTable.Rows.Count = 0 Then
                If MyExcelDataTable IsNot Nothing Then MyExcelDataTable.Dispose()
                WriteErrorLogFile("SELECTED FILE HAS NO RECORDS FOR IMPORTING DATA")
                strExcelImportError = "SELECTED FILE HAS NO RECORDS FOR IMPORTING DATA"
                Exit Sub
            End If
            ' Clone copies only the schema, so the error table starts with no rows. ImportError is
            ' added to each table after cloning, which leaves exactly one such column in both.
            MyErrorDataTable = MyExcelDataTable.Clone()
            MyErrorDataTable.Columns.Add("ImportError", GetType(String))
            MyExcelDataTable.Columns.Add("ImportError", GetType(String))
            MyExcelDataTable.AcceptChanges()
            MyErrorDataTable.AcceptChanges()
        End If

        ' TCD and TCT appear only in the export list and TC only in the import list, so these
        ' three branches do not test strAction. Combinations not listed here do nothing.
        If strActionType = "TM" And strAction = "0" Then
            DownloadTagConfigurationFile("Y", Download_Tag_Maping_List("RT"))
        ElseIf strActionType = "SSL" And strAction = "0" Then
            DownloadTagConfigurationFile("Y", Download_Tag_Maping_List("SS"))
        ElseIf strActionType = "TCD" Then
            ' For tag lists, cmbSource is bound to Source_Config, so strSource_Report_Id holds a
            ' SourceId here.
            MyTagDataTable = GetSQLiteDataTable("Select TagConfigId,TagGroup,TagName,TagPath,TagId,TagStatus from Tag_Configuration WHERE SourceId=" & strSource_Report_Id & " ORDER BY TagName", strConfigDBName, True)
            DownloadTagConfigurationFile("Y", MyTagDataTable)
        ElseIf strActionType = "TCT" Then

            ' "N" makes DownloadTagConfigurationFile skip every write.
            DownloadTagConfigurationFile("N", Nothing)
        ElseIf strActionType = "GS" And strAction = "0" Then
            DownloadTagConfigurationFile("Y", Download_Graph_Settings)
        ElseIf strActionType = "GTM" And strAction = "0" Then
            DownloadTagConfigurationFile("Y", Download_Graph_Tag_Mapping)
        ElseIf strActionType = "TM" And strAction = "1" Then
            Import_Tag_Mapping()
        ElseIf strActionType = "TC" And strAction = "1" Then
            WriteErrorLogFile("Import_Tag_Configuration")
            Import_Tag_Configuration()
        ElseIf strActionType = "GS" And strAction = "1" Then
            Import_Graph_Settings()
        ElseIf strActionType = "GTM" And strAction = "1" Then
            Import_Graph_Tag_Mapping()
        ElseIf strActionType = "SSL" And strAction = "1" Then
            Import_Summary_Section_List()

        End If

    End Sub
    ''' <summary>
    ''' The path box is cleared on every change, including a change back to the placeholder at index
    ''' 0. The placeholder leaves strSource_Report_Id unchanged.
    ''' </summary>
    Private Sub cmbSource_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSource.SelectedIndexChanged
        txtExcelFilePath.Text = String.Empty

        If cmbSource.SelectedIndex = 0 Then Exit Sub

        strSource_Report_Id = cmbSource.SelectedValue

    End Sub

    ''' <summary>
    ''' Index 0 means export. The flag stays set while PopulateActionType rebinds cmbActionType. The
    ''' SelectedIndexChanged events raised by that rebinding then only reset cmbSource and the path,
    ''' and do not rebuild the grid.
    ''' </summary>
    Private Sub cmbAction_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbAction.SelectedIndexChanged
        blnActionChangeEvent = True
        If cmbAction.SelectedIndex = 0 Then
            PopulateActionType("E")
            cmdProcessFile.Text = "Download Data"
        Else
            PopulateActionType("I")
            cmdProcessFile.Text = "Process Data"
        End If
        blnActionChangeEvent = False
    End Sub

    Private Sub cmdSelectPath_Click(sender As Object, e As EventArgs) Handles cmdSelectPath.Click
        ' Export asks for a destination folder. Import asks for a single workbook and stores its
        ' full path in strDestinationFilePath and its bare name in strSourceFileName.
        If cmbAction.SelectedIndex = 0 Then ' Export
            GetSelectedFolderPath()
        Else ' Import
            With OpenFileDialog1
                .InitialDirectory = "C:"
                .FileName = ""
                .Multiselect = False
                .Filter = "Excel Files(.xlsx)|*.xlsx|Excel Files(.xls)|*.xls|Excel Files(*.xlsm)|*.xlsm"
                If .ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub
            End With
            txtExcelFilePath.Text = OpenFileDialog1.FileName
            strDestinationFilePath = txtExcelFilePath.Text
            strSourceFileName = OpenFileDialog1.SafeFileName
        End If
    End Sub
    ''' <summary>
    ''' The dictionary keys are the action-type codes that DoWork tests, and the empty key sits at
    ''' index 0 as a placeholder. Dictionary.Add throws on a duplicate key, and the catch then
    ''' leaves the combo box as it was.
    ''' </summary>
    Private Sub PopulateActionType(ByVal strType As String)
        Try
            Dim actionTypeDictionary = New Dictionary(Of String, String)()
            actionTypeDictionary.Add("", "Select Action Type")
            If strType = "I" Then
                actionTypeDictionary.Add("TC", "Tag List")
                actionTypeDictionary.Add("TM", "Tag Mapping List")
                actionTypeDictionary.Add("SSL", "Summary Section List")
                actionTypeDictionary.Add("GS", "Graph Settings")
                actionTypeDictionary.Add("GTM", "Graph Tag Mapping")
            ElseIf strType = "E" Then
                actionTypeDictionary.Add("TCT", "Tag List Without Data")
                actionTypeDictionary.Add("TCD", "Tag List With Data")
                actionTypeDictionary.Add("TM", "Tag Mapping List")
                actionTypeDictionary.Add("SSL", "Summary Section List")
                actionTypeDictionary.Add("GS", "Graph Settings")
                actionTypeDictionary.Add("GTM", "Graph Tag Mapping")
            End If
            ' A BindingSource over a dictionary lists KeyValuePair items, which is why the Key and
            ' Value properties serve as the value and display members.
            cmbActionType.DataSource = New BindingSource(actionTypeDictionary, Nothing)
            cmbActionType.DisplayMember = "Value"
            cmbActionType.ValueMember = "Key"
            cmbActionType.SelectedIndex = 0
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' While cmbAction is being handled, only a reset takes place. Otherwise the grid is cleared
    ''' and strColumName and strColumnWidth are set for the chosen type; InitializeGrid reads both
    ''' arrays.
    ''' </summary>
    Private Sub cmbActionType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbActionType.SelectedIndexChanged
        If blnActionChangeEvent Then
            cmbSource.DataSource = Nothing
            txtExcelFilePath.Text = String.Empty
            Exit Sub
        Else
            grdErrorGrid.DataSource = Nothing
        End If
        If cmbActionType.SelectedValue = "TC" Or cmbActionType.SelectedValue = "TCD" Or cmbActionType.SelectedValue = "TCT" Then    ' TAG LIST
            strColumName = {"TagConfigId", "TagGroup", "TagName", "TagPath", "TagId", "TagStatus"}
            strColumnWidth = {"75", "75", "200", "200", "75", "75"}

        ElseIf cmbActionType.SelectedValue = "TM" Or cmbActionType.SelectedValue = "TM" Or cmbActionType.SelectedValue = "SSL" Then

            strColumName = {"ControlId", "ControlTagId", "UnitId", "UnitName", "ProductId", "ProductName", "Tag Header Text", "TagPath", "TagType", "TagVisible",
                "TagResolution", "Tag Font", "Tag Color", "Text Formula", "Font Formula", "Color Formula", "Tag text"}
            strColumnWidth = {"75", "75", "75", "125", "75", "125", "125", "150", "75", "75", "75", "100", "75", "125", "125", "125", "125"}
        ElseIf cmbActionType.SelectedValue = "GS" Then                                      ' Graph Settings
            strColumName = {"ControlId", "ControlTagId", "UnitId", "UnitName", "ProductId", "ProductName", "Graph Control", "GraphType", "GraphTitle", "Y P Display",
                "Y P Title", "Y P UL", "Y P LL", "Y S Display", "Y S Title", "Y S UL", "Y S LL", "X Title", "X Axsis TagPath", "UL Safety Title", "UL Safety Limit",
                "LL Safety Title", "LL Safety Limit", "Legends", "Legend Font", "Legend Display Position", "Legend Text Color", "Axis X Label Angle",
                "Axis X MajorGrid Interval", "Axis X MinorGrid Interval", "Axis X Label Font", "Axis Y P Label Font", "Axis Y S Label Font",
                "Axis X Title Font", "Axis Y P Title Font", "Axis Y S Title Font", "Legend Alignment",
                "Legend Border Color", "Legend Border Width"}

            strColumnWidth = {"75", "75", "75", "125", "75", "125", "125", "150", "75", "75", "125", "75", "125", "75", "75", "75", "125", "75", "75", "125",
                "150", "125", "75", "125", "75", "75", "125", "75", "75", "75", "75", "75", "125", "125", "125",
                "125", "125", "125", "75", "75", "75"}
        ElseIf cmbActionType.SelectedValue = "GTM" Then                                      ' Graph Tag Mapping
            strColumName = {"ControlTagId", "GraphTagId", "UnitId", "UnitName", "ProductId", "ProductName", "Graph Control", "TagPath",
                            "Series Title", "Series Color", "Series Axsis"}

            strColumnWidth = {"75", "75", "75", "125", "75", "125", "125", "150", "125", "125", "125"}
        End If

        InitializeGrid()
        ' Tag-list types list data sources. All other types list reports, leaving out report types
        ' AU and AL. In either case the selected value later becomes strSource_Report_Id.
        If cmbActionType.SelectedValue = "TC" Or cmbActionType.SelectedValue = "TCD" Or cmbActionType.SelectedValue = "TCT" Then    ' TAG LIST
            lblSource.Text = "Source"
            PopulateDropDown("Select SourceId, SourceAlias FROM Source_Config Order By SourceAlias ", cmbSource, strConfigDBName, "Source")
        Else
            lblSource.Text = "Report"
            PopulateDropDown("SELECT ReportId,ReportName From Reports Where ReportType Not in ('AU','AL') Order By ReportName",
                                      cmbSource, strConfigDBName, "Report")
        End If

    End Sub

    ''' <summary>
    ''' The Excel helper is created before the action index is set. A change of index raises
    ''' cmbAction_SelectedIndexChanged, which loads the export action types.
    ''' </summary>
    Private Sub ImportExcel_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FormSettings(Me)
        objNPOI_Excel = New clsNPOI_Excel()
        cmbAction.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Files are written only when strDataOption is "Y". The target path is the chosen folder, a
    ''' backslash and strDestiantioFileName.
    ''' </summary>
    Private Sub DownloadTagConfigurationFile(ByVal strDataOption As String, ByVal DT As DataTable)
        If strDataOption = "Y" Then
            ' For the mapping and graph sheets, the same workbook also gets a "Tag_Path" sheet
            ' listing the configured tags, taken from the table DoWork loaded.
            If strSheetName = "Tag_Mapping" Or strSheetName = "Graph_Settings" Or strSheetName = "Graph_Tag_Mapping" Then
                objNPOI_Excel.WriteExcelWithNPOI(strDestinationFilePath & "\" & strDestiantioFileName, strSheetName, DT, Nothing, BackgroundWorker1)
                ' ToTable with distinct False keeps every row and only the four named columns, in
                ' that order. The reduced table replaces the form-level one.
                If MyTagConfigurationDataTable IsNot Nothing Then MyTagConfigurationDataTable = New DataView(MyTagConfigurationDataTable).ToTable("Selected", False, "TagConfigId", "TagName", "TagPath", "TagId")
                ' The column names are passed explicitly for the Tag_Path sheet, while the main
                ' sheet passes Nothing.
                Dim myColumns() As String = MyTagConfigurationDataTable.Columns.Cast(Of DataColumn).Select(Function(dc) dc.ColumnName()).ToArray()
                objNPOI_Excel.WriteExcelWithNPOI(strDestinationFilePath & "\" & strDestiantioFileName, "Tag_Path", MyTagConfigurationDataTable, myColumns, BackgroundWorker1)

            Else
                objNPOI_Excel.WriteExcelWithNPOI(strDestinationFilePath & "\" & strDestiantioFileName, strSheetName, DT, Nothing, BackgroundWorker1)
            End If
        End If
    End Sub
    ''' <summary>
    ''' strDestinationFilePath is emptied before the dialog opens. On Cancel, the text box keeps its
    ''' previous value.
    ''' </summary>
    Private Sub GetSelectedFolderPath()
        strDestinationFilePath = String.Empty
        With FolderBrowserDialog1
            ' Browsing is rooted at the Desktop with C:\ preselected. The selected folder goes
            ' only into the text box.
            .RootFolder = Environment.SpecialFolder.Desktop
            .SelectedPath = "c:\"
            .Description = "SELECT DESTINATION DIRECTORY"

            If .ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub
            txtExcelFilePath.Text = .SelectedPath
        End With
    End Sub
End Class
