Imports System.Data.SqlClient
Imports Microsoft.Win32.TaskScheduler


Imports ClosedXML.Excel

Imports AldeBex_Functions.modGeneralFunctions
Imports AldeBex_Class.clsRALVIDEX
Imports AldeBex_Class.modSendEmail
Imports AldeBex_Class.modReadExcelFile
Imports System.ComponentModel

''' <summary>
''' Lets a user browse XML error-log files kept in the PdfReport folder beside the executable, view
''' one table of a chosen log, replay a logged query against its source, and export a table to
''' Excel. On load the grid columns are built, the .xml file names are listed in cmbErrorLog, and
''' Timer1 is started. Choosing a file loads it into MyErrorLogDataSet and fills cmbTableName with
''' its table names; cmdErrorLog then binds the named table to grdErrorLog. Double-clicking a log
''' row decrypts its connection string and query, runs them, and shows the result in grdResult on
''' the second tab. Export re-reads the file from disk, so cmbErrorLog and cmbTableName must still
''' name the file and table the user means.
''' </summary>
Public NotInheritable Class System_Diagnosis
    Dim SQLCmd As SqlCommand = New SqlClient.SqlCommand
    Dim SQLDr As SqlClient.SqlDataReader
    Dim SQLGridDr As SqlClient.SqlDataReader
    Dim SQLGridCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand
    Dim strQuery As String = String.Empty
    Dim MyDataSet As DataSet = Nothing
    Dim MyDataTable As DataTable = Nothing
    Dim MyDataAdapter As SqlClient.SqlDataAdapter = Nothing
    Dim MyErrorLogDataSet As DataSet
    Dim Str1 As String = String.Empty
    Dim strDeviceParaName As String = String.Empty
    Dim Shared vpositionMonitoring, hpositionMonitoring As Integer
    Dim screenWidth As Integer
    Dim screenHeight As Integer
    ''' <summary>
    ''' Holds full paths from the last PopulateErrorLogFile call, while the combo holds bare file
    ''' names, so later code rebuilds each path from the folder and the name.
    ''' </summary>
    Dim objFiles As String()

#Region " Form events "

#Region " Form Load Events "
    ''' <summary>
    ''' Any exception here is swallowed, so the form still opens even if grid setup or file listing
    ''' fails.
    ''' </summary>
    Private Sub SystemDiagnosis_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call FormSettings(Me)

            ' initialize grid to view error log
            Call InitializeErrorLogGrid()

            ' read error logfile and populate in combo error log
            Call PopulateErrorLogFile

            Timer1.Enabled = True

        Catch ex As Exception

        End Try
    End Sub

    Public Sub InitializeErrorLogGrid()
        Try
            Dim DateTime As DataGridViewColumn
            Dim Source As DataGridViewColumn
            Dim Parameter As DataGridViewColumn
            Dim ConnectionString As DataGridViewColumn
            Dim Query As DataGridViewColumn
            Dim Value As DataGridViewColumn
            Dim Error_Desc As DataGridViewColumn

            ' Only the seven columns added below are shown; each binds by DataPropertyName to a
            ' column of the loaded XML table, and a table without that column leaves the grid
            ' column blank.
            grdErrorLog.AutoGenerateColumns = False
            grdErrorLog.AllowUserToAddRows = False
            grdErrorLog.SelectionMode = DataGridViewSelectionMode.FullRowSelect

            ' Clearing first lets this method run again without duplicating columns.
            grdErrorLog.Columns.Clear()
            DateTime = New DataGridViewColumn
            DateTime = New DataGridViewTextBoxColumn
            DateTime.HeaderText = "Date Time"
            ' LogDateTime is also the sort key used in cmdErrorLog_Click, so the two must match.
            DateTime.DataPropertyName = "LogDateTime"
            DateTime.Name = "DateTime"
            DateTime.Width = 150
            DateTime.ReadOnly = False
            grdErrorLog.Columns.Add(DateTime)

            Source = New DataGridViewTextBoxColumn
            Source.HeaderText = "Source"
            Source.DataPropertyName = "Source"
            Source.Name = "Source"
            Source.Width = 200
            Source.ReadOnly = False
            grdErrorLog.Columns.Add(Source)

            Parameter = New DataGridViewTextBoxColumn
            Parameter.HeaderText = "Parameter"
            Parameter.DataPropertyName = "Parameter"
            Parameter.Name = "Parameter"
            Parameter.Width = 200
            Parameter.ReadOnly = False
            grdErrorLog.Columns.Add(Parameter)

            ConnectionString = New DataGridViewTextBoxColumn
            ConnectionString.HeaderText = "Connection String"
            ' The double-click handler reads cells by the Names "ConnectionString", "Query",
            ' "Source" and "Value", so those Names must not change.
            ConnectionString.DataPropertyName = "ConnectionString"
            ConnectionString.Name = "ConnectionString"
            ConnectionString.Width = ConnectionString.MinimumWidth
            ConnectionString.ReadOnly = False
            grdErrorLog.Columns.Add(ConnectionString)

            Query = New DataGridViewTextBoxColumn
            Query.HeaderText = "Query"
            Query.DataPropertyName = "Query"
            Query.Name = "Query"
            Query.Width = Query.MinimumWidth
            Query.ReadOnly = False
            grdErrorLog.Columns.Add(Query)

            Value = New DataGridViewTextBoxColumn
            Value.HeaderText = "Value"
            Value.DataPropertyName = "Value"
            Value.Name = "Value"
            Value.Width = 200
            Value.ReadOnly = False
            grdErrorLog.Columns.Add(Value)

            Error_Desc = New DataGridViewTextBoxColumn
            Error_Desc.HeaderText = "Error Description"
            Error_Desc.DataPropertyName = "Error"
            Error_Desc.Name = "Error"
            Error_Desc.Width = 350
            Error_Desc.ReadOnly = False
            grdErrorLog.Columns.Add(Error_Desc)

            ' Wrapping plus row auto-sizing lets long error text show in full within the fixed
            ' 350-pixel column.
            grdErrorLog.RowsDefaultCellStyle.WrapMode = DataGridViewTriState.True
            grdErrorLog.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders
        Catch ex As Exception

        End Try
    End Sub

    Private Sub PopulateErrorLogFile()
        ' When the folder is missing the combo is left as it was and no selection is made.
        If Not System.IO.Directory.Exists(Application.StartupPath & "\PdfReport\") Then
            Exit Sub
        End If

        objFiles = System.IO.Directory.GetFiles(Application.StartupPath & "\PdfReport\", "*.xml")

        cmbErrorLog.Items.Clear()
        ' Index 0 is a placeholder; every handler treats an index of 0 or less as no file chosen.
        cmbErrorLog.Items.Add("Select Error Log File")

        For Each File In objFiles
            Try
                cmbErrorLog.Items.Add(System.IO.Path.GetFileName(File))
            Catch ex As Exception
            End Try
        Next

        ' This raises SelectedIndexChanged, which returns at once because the index is 0.
        cmbErrorLog.SelectedIndex = 0
    End Sub

    Public Sub PopulateServiceStatusGrid()
        Try
        Catch ex As Exception
        Finally
        End Try
    End Sub

    Private Sub SetDetailsGridPosition()
        ' Each control is inset from its container, e.g. a 1920x1080 screen gives a 1420x780 group
        ' box, a 1395x680 tab control and a 1385x650 result grid.
        GroupBox1.Width = screenWidth - 500
        GroupBox1.Height = screenHeight - 300
        tbMain.Width = GroupBox1.Width - 25
        tbMain.Height = GroupBox1.Height - 100
        grdResult.Width = tbMain.Width - 10
        grdResult.Height = tbMain.Height - 30
    End Sub

#End Region

#End Region

#Region " Procedure and functions "

    Public Sub PopulateEquipmentGrid()
        Try
        Catch ex As Exception
        Finally
        End Try
    End Sub

    Private Sub cmdExport_Click(sender As Object, e As EventArgs) Handles cmdExport.Click
        Call ExportDataToExcel()
    End Sub


    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Call PopulateEquipmentGrid()
        Call PopulateServiceStatusGrid()
    End Sub

    Private Sub cmdErrorLog_Click(sender As Object, e As EventArgs) Handles cmdErrorLog.Click
        ' Covers both the placeholder (0) and no selection (-1).
        If cmbErrorLog.SelectedIndex <= 0 Then
            MsgBox("Please select error log file", vbInformation)
            Exit Sub
        End If

        Try
            ' Stays Nothing until a file has been chosen in cmbErrorLog.
            If IsNothing(MyErrorLogDataSet) Then
                Exit Sub
            End If

            ' An unknown table name yields Nothing and a table without LogDateTime makes the sort
            ' throw; both end in the message box below.
            MyErrorLogDataSet.Tables(cmbTableName.Text.Trim).DefaultView.Sort = "LogDateTime ASC"
            ' Binding a DataTable makes the grid use its DefaultView, so the sort set above still
            ' applies.
            grdErrorLog.DataSource = MyErrorLogDataSet.Tables(cmbTableName.Text.Trim).DefaultView.Table
            ' Export is offered only once a table has been bound.
            cmdExport.Visible = True
        Catch ex As Exception
            MsgBox(ex.Message, vbInformation)
        End Try

    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub


    Private Sub cmbErrorLog_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbErrorLog.SelectedIndexChanged
        ' Fewer than two items means only the placeholder is present.
        If cmbErrorLog.Items.Count < 2 Then
            Exit Sub
        End If

        If cmbErrorLog.SelectedIndex <= 0 Then
            Exit Sub
        End If

        Try
            ' A fresh DataSet replaces the previous one; ReadXml infers its tables from the file's
            ' structure.
            MyErrorLogDataSet = New DataSet
            MyErrorLogDataSet.ReadXml(Application.StartupPath & "\PdfReport\" & cmbErrorLog.Text)

            If IsNothing(MyErrorLogDataSet) Then
                Exit Sub
            End If

            cmbTableName.Items.Clear()

            For Each table In MyErrorLogDataSet.Tables
                Try
                    ' A DataTable's ToString gives its TableName, which cmdErrorLog_Click and
                    ' ExportDataToExcel later use to look the table up.
                    cmbTableName.Items.Add(table.ToString)
                Catch
                End Try
            Next

            If cmbTableName.Items.Count > 0 Then
                cmbTableName.SelectedIndex = 0
            End If

        Catch ex As Exception
            MsgBox(ex.Message, vbInformation)
        End Try

    End Sub

    Private Sub grdErrorLog_DoubleClick(sender As Object, e As EventArgs) Handles grdErrorLog.DoubleClick
        If grdErrorLog.CurrentRow Is Nothing OrElse grdErrorLog.CurrentRow.Index < 0 Then
            Exit Sub
        End If

        Dim strConnectionString As String = String.Empty
        Dim strQuery As String = String.Empty
        Dim ex As Exception = Nothing
        Dim XML_Data_Table As DataTable
        Dim PROFICYNEW As AldeBex_Class.clsPROFICY_HISTORIAN

        Dim sConnection As Proficy.Historian.ClientAccess.API.ServerConnection
        Dim BackgroundWorker1 As New BackgroundWorker

        Try
            MyDataTable = Nothing
            ' Appending "" adds nothing; a row with an empty Query has nothing to replay, so the
            ' handler does nothing.
            If grdErrorLog.Rows(grdErrorLog.CurrentRow.Index).Cells("Query").Value.ToString & "" <> String.Empty Then
                ' The decrypted connection string picks the source: "Initial Catalog=" goes to SQL
                ' Server, "Config_DB" to SQLite, and anything else only to the historian when
                ' Source contains "OPC". A string holding both markers takes the SQL Server branch
                ' because it is tested first.
                If AldeBex_Class.clsCryptography.Decrypt(grdErrorLog.Rows(grdErrorLog.CurrentRow.Index).Cells("ConnectionString").Value.ToString).Contains("Initial Catalog=") Then
                    strConnectionString = AldeBex_Class.clsCryptography.Decrypt(grdErrorLog.Rows(grdErrorLog.CurrentRow.Index).Cells("ConnectionString").Value.ToString)
                    strQuery = AldeBex_Class.clsCryptography.Decrypt(grdErrorLog.Rows(grdErrorLog.CurrentRow.Index).Cells("Query").Value.ToString)
                    MyDataTable = AldeBex_Class.modSQL.GetSQLDataTable(strQuery, strConnectionString, False, ex)
                ElseIf AldeBex_Class.clsCryptography.Decrypt(grdErrorLog.Rows(grdErrorLog.CurrentRow.Index).Cells("ConnectionString").Value.ToString).Contains("Config_DB") Then
                    strConnectionString = AldeBex_Class.clsCryptography.Decrypt(grdErrorLog.Rows(grdErrorLog.CurrentRow.Index).Cells("ConnectionString").Value.ToString)
                    strQuery = AldeBex_Class.clsCryptography.Decrypt(grdErrorLog.Rows(grdErrorLog.CurrentRow.Index).Cells("Query").Value.ToString)
                    MyDataTable = AldeBex_Class.modSQLite.GetSQLiteDataTable(strQuery, strConnectionString, False, ex)
                Else
                    ' If Source lacks "OPC", MyDataTable and ex both stay Nothing and no message
                    ' is shown.
                    If grdErrorLog.Rows(grdErrorLog.CurrentRow.Index).Cells("Source").Value.ToString.Contains("OPC") Then
                        PROFICYNEW = New AldeBex_Class.clsPROFICY_HISTORIAN
                        strConnectionString = AldeBex_Class.clsCryptography.Decrypt(grdErrorLog.Rows(grdErrorLog.CurrentRow.Index).Cells("ConnectionString").Value.ToString)
                        ' The decrypted Query is XML whose first table is the tag list passed to
                        ' ReadTagValue.
                        XML_Data_Table = XMLToDataTable(AldeBex_Class.clsCryptography.Decrypt(grdErrorLog.Rows(grdErrorLog.CurrentRow.Index).Cells("Query").Value.ToString))
                        If Not XML_Data_Table Is Nothing AndAlso XML_Data_Table.Rows.Count > 0 Then
                            sConnection = PROFICYNEW.ConnectPROFICY_HISTORIANServer(strConnectionString, True)
                            ' Value holds three pipe-separated fields: a start time, an end time
                            ' and a number converted with CLng. For "a|b|60" the call gets start
                            ' a, end b and 60. With fewer than three fields, the index access
                            ' throws and the outer handler shows the error.
                            MyDataTable = PROFICYNEW.ReadTagValue(XML_Data_Table, TranslateDateTime(grdErrorLog.Rows(grdErrorLog.CurrentRow.Index).Cells("Value").Value.ToString.Split("|"c)(0)), TranslateDateTime(grdErrorLog.Rows(grdErrorLog.CurrentRow.Index).Cells("Value").Value.ToString.Split("|"c)(1)), CLng(grdErrorLog.Rows(grdErrorLog.CurrentRow.Index).Cells("Value").Value.ToString.Split("|"c)(2)), sConnection, BackgroundWorker1, String.Empty, False, ex)
                        End If
                    End If
                End If

                ' Results are shown only when no error was reported and rows came back; index 1 is
                ' the tab holding grdResult.
                If ex Is Nothing AndAlso Not MyDataTable Is Nothing AndAlso MyDataTable.Rows.Count > 0 Then
                    grdResult.DataSource = MyDataTable
                    tbMain.SelectedIndex = 1
                Else

                    If Not ex Is Nothing Then
                        MsgBox(ex.Message)
                    ElseIf Not MyDataTable Is Nothing AndAlso MyDataTable.Rows.Count = 0 Then
                        MsgBox("NO RECORDS FOUND!")
                    End If
                End If
            End If
        Catch ex1 As Exception
            MsgBox(ex1.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the first table parsed from the XML text, or Nothing when parsing fails or yields no
    ''' tables; in both cases the error is shown in a message box.
    ''' </summary>
    Private Function XMLToDataTable(XML As String) As DataTable

        Dim table As DataTable = Nothing
        Dim ds As New DataSet
        Try
            ds.ReadXml(New IO.StringReader(XML))
            table = ds.Tables(0)
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            If Not ds Is Nothing Then
                ' Releasing the DataSet reference does not affect the table reference that is
                ' returned.
                ds = Nothing
            End If
        End Try

        Return table

    End Function

    Private Sub ExportDataToExcel()
        Dim objWb As XLWorkbook = Nothing
        Try
            objWb = New XLWorkbook
            Dim objWs As IXLWorksheet
            Dim objIxl As IXLRow
            Dim strFileName As String
            Dim strDated As DateTime
            Dim drNewRow As DataRow = Nothing
            Dim MyDataTableColumn As DataTable = New DataTable
            Dim MyDataTableRow As DataTable = New DataTable
            Dim RALVIDEXDataSet As DataSet = New DataSet

            ' The file is read again rather than using MyErrorLogDataSet, so the export reflects
            ' the file on disk, not the grid.
            RALVIDEXDataSet.ReadXml(Application.StartupPath & "\PdfReport\" & cmbErrorLog.Text)

            If IsNothing(RALVIDEXDataSet) Then
                Exit Sub
            End If

            ' A table name not in the file gives Nothing here, and the resulting exception
            ' surfaces as an export error.
            MyDataTableRow = RALVIDEXDataSet.Tables(cmbTableName.Text.Trim).Copy
            ' Builds a one-row, all-string table whose single row holds the column names, used as
            ' a header line above the data.
            For z As Integer = 0 To MyDataTableRow.Columns.Count - 1
                MyDataTableColumn.Columns.Add(MyDataTableRow.Columns(z).ColumnName.ToString, GetType(System.String))
            Next

            MyDataTableColumn.AcceptChanges()
            drNewRow = MyDataTableColumn.NewRow
            For i As Integer = 0 To MyDataTableRow.Columns.Count - 1
                drNewRow(MyDataTableRow.Columns(i).ColumnName) = MyDataTableRow.Columns(i).ColumnName.ToString
            Next

            MyDataTableColumn.Rows.Add(drNewRow)
            MyDataTableColumn.AcceptChanges()

            ' New page Header
            objWs = objWb.Worksheets.Add(MyDataTableRow.TableName.ToString)
            objWs.FirstRow().FirstCell.InsertData(MyDataTableColumn)
            ' After the one header row, LastRowUsed is row 1, so the log rows start on row 2.
            objIxl = objWs.Row(objWs.LastRowUsed().RowNumber() + 1)
            objIxl.FirstCell.InsertData(MyDataTableRow)

            objWb.ColumnWidth = 100

            Try
                strFileName = "SystemDiagnosis"
                ' The name takes day, month, year, hour, minute and second in that order, each
                ' passed through MakeString with widths 2, 2, 4, 2, 2, 2. If conversion fails, the
                ' plain name below is used.
                strDated = Convert.ToDateTime(TranslateDateTime(System.DateTime.Now))
                strFileName = strFileName & "_" & AldeBex_Class.modGeneralFunctions.MakeString(strDated.Day.ToString, 2) & AldeBex_Class.modGeneralFunctions.MakeString(strDated.Month.ToString, 2) & AldeBex_Class.modGeneralFunctions.MakeString(strDated.Year.ToString, 4) & "_" & AldeBex_Class.modGeneralFunctions.MakeString(strDated.Hour.ToString, 2) & AldeBex_Class.modGeneralFunctions.MakeString(strDated.Minute.ToString, 2) & AldeBex_Class.modGeneralFunctions.MakeString(strDated.Second.ToString, 2)
                strFileName = strFileName & ".xlsx"
            Catch ex As Exception
                strFileName = "SystemDiagnosis.xlsx"
            End Try

            Using objSvDlg As New SaveFileDialog()
                objSvDlg.FileName = strFileName
                ' Cancelling the dialog discards the workbook without saving.
                If objSvDlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    objWb.SaveAs(objSvDlg.FileName)
                    System.Windows.Forms.MessageBox.Show("File Saved at " & objSvDlg.FileName)
                End If
            End Using

        Catch ex As Exception
            MsgBox("Export Error: " & ex.Message, MsgBoxStyle.Information, Application.ProductName)
            Exit Sub
        Finally
            ' Runs on every path, including the early exits above, so the workbook is always
            ' disposed.
            If objWb IsNot Nothing Then
                objWb.Dispose()
            End If
        End Try
    End Sub

#End Region

End Class
