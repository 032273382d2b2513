Imports System.ComponentModel
Imports NPOI
Imports System.Data.SqlClient
Imports System.IO
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Threading
Imports System.Data.OleDb
Imports System.Data.Common

Imports NPOI.SS.UserModel
Imports NPOI.XSSF.UserModel
Imports NPOI.SS.Util

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Tag_Import
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' NPOI workbook and row state is held at form level so helper methods can share it;
    ''' XSSFWorkbook reads and writes only the .xlsx format.
    ''' </summary>
    Dim xssfworkBook As XSSFWorkbook
    Dim headerRow As IRow
    Dim sheet As ISheet
    Dim row As IRow
    Dim RowHeader As IRow
    Dim dataRow As DataRow

    Dim rows As System.Collections.IEnumerator
    Dim strSourceId As String

    Dim intRowNum As Integer
    Dim strSheetId As String
    Dim intProductRow As Integer
    Dim intProductLoopCount As Integer
    Dim intDataFilterRowNo As Integer
    Dim strSheetName As String

    ''' <summary>
    ''' The dialog is created at field initialization and never added to the components container,
    ''' so the components.Dispose call in Dispose does not release it.
    ''' </summary>
    Dim FolderBrowserDialog1 As New FolderBrowserDialog
    Dim dldir As String
    Dim uldir As String
    Dim FileName As String = String.Empty
    ''' <summary>
    ''' The entries carry no leading dot, unlike the value Path.GetExtension returns, so any
    ''' comparison against that value must allow for the dot.
    ''' </summary>
    Private validFileExtensions() As String = {"mp3", "wav", "wma"}

    Private strQuery As String = String.Empty
    Private strQuery1 As String = String.Empty
    Private strUnitIds As String
    Private strProductIds As String
    Private strActionType As String
    Private strSource_Report_Id As String

    Private strAction As String
    Private strExcelFilePath As String
    Private strExcelImportError As String

    Private MyExcelDataTable As DataTable

    ''' <summary>
    ''' Despite the name, the declared type is a DataSet, so its tables are reached through its
    ''' Tables collection rather than Rows.
    ''' </summary>
    Private MyDataTable As DataSet
    Private MyDisplayDataSet As DataSet
    Private MyErrorDataTable As DataTable
    Private myAlarmCondDataTable As DataTable
    Private MyDisplayDataTable As DataTable
    Private MyTagDataTable As DataTable
    Private MyTagConfigurationDataTable As DataTable
    Private MyReportControlTag As DataTable
    Private MyControls_Tags_Graph As DataTable
    Private MyTempDataTable As DataTable
    Private MyUnitDataTable As DataTable
    Private MyReportTagDataTable As DataTable
    Private MyReportTableHeaderDataTable As DataTable


    Private MyProductDataTable As DataTable
    Private MyFilteredProductDataTable As DataTable
    Private MyTempDataTable1 As DataTable
    Private MyTempDataTable2 As DataTable
    Private lngTagConfigId As Long
    Private lngTableId As Long
    Private intColNo As Integer
    Private lngHeaderControlId As Long
    Private lngHeaderControlTagId As Long
    Private lngControlId As Long
    Private lngControlTagId As Long
    Private lngGraphTagId As Long
    ''' <summary>
    ''' Array fields stay Nothing until assigned, so reading Length or indexing them before that
    ''' throws NullReferenceException.
    ''' </summary>
    Private strFormulaArray() As String

    Private strTempString As String
    Private strTempStringArray() As String
    Private strTempStringArray1() As String
    Private strColumName() As String
    ''' <summary>
    ''' The element type is Integer, so widths are whole numbers whatever the prefix suggests.
    ''' </summary>
    Private strColumnWidth() As Integer
    Private intTagId As Integer
    Private intConSrNo As Integer
    Dim errorMsg As String = String.Empty

    ''' <summary>
    ''' Declared Friend, so other code in the same assembly can reach this instance through the
    ''' form.
    ''' </summary>
    Friend frmWait As ucWait
    Private strSourceFilePath As String
    Private strDestinationFilePath As String
    Private strSourceFileName As String
    Private strDestiantioFileName As String

    Private objNPOI_Excel As AldeBex_Class.clsNPOI_Excel
    Private blnActionChangeEvent As Boolean
    Private strSourceType As String
    Private MyDataRow As DataRow
    Dim strReportType As String
    Dim strTableType As String
    Dim intSummaryTableRows As Integer
    Dim strSummarySectionDisplay As String

    ''' <summary>
    ''' VB runs field initializers, such as FolderBrowserDialog1 and validFileExtensions, before
    ''' this body, so they already exist when InitializeComponent builds the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base Form is always disposed, even if disposing the component
        ' container throws.
        Try
            ' Only release managed components when called from Dispose(), not from the finalizer,
            ' where other managed objects may already be collected.
            If disposing AndAlso components IsNot Nothing Then
                ' The container holds only Timer1 and ToolTip1, the two components built with
                ' Me.components; disposing it stops the timer so no Tick arrives after the form is
                ' gone.
                components.Dispose()
            End If
        Finally
            ' The base Form disposes every control in its Controls collection, GroupBox1 and
            ' pnlError, and through them their nested controls.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Tag_Import))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.cmbSource = New System.Windows.Forms.ComboBox()
        Me.txtExcelFilePath = New System.Windows.Forms.TextBox()
        Me.cmdProcessFile = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlError = New System.Windows.Forms.Panel()
        Me.grdErrorGrid = New System.Windows.Forms.DataGridView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblProgress = New System.Windows.Forms.Label()
        Me.lblSource = New System.Windows.Forms.Label()
        Me.cmdSelectPath = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbActionType = New System.Windows.Forms.ComboBox()
        Me.cmbAction = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.pnlError.SuspendLayout()
        CType(Me.grdErrorGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbSource
        '
        Me.cmbSource.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbSource.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.cmbSource.FormattingEnabled = True
        Me.cmbSource.Location = New System.Drawing.Point(146, 69)
        Me.cmbSource.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbSource.Name = "cmbSource"
        Me.cmbSource.Size = New System.Drawing.Size(667, 28)
        Me.cmbSource.TabIndex = 91
        '
        'txtExcelFilePath
        '
        Me.txtExcelFilePath.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExcelFilePath.Location = New System.Drawing.Point(146, 111)
        Me.txtExcelFilePath.Margin = New System.Windows.Forms.Padding(4)
        Me.txtExcelFilePath.Multiline = True
        Me.txtExcelFilePath.Name = "txtExcelFilePath"
        Me.txtExcelFilePath.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtExcelFilePath.Size = New System.Drawing.Size(667, 68)
        Me.txtExcelFilePath.TabIndex = 87
        '
        'cmdProcessFile
        '
        Me.cmdProcessFile.AutoSize = True
        Me.cmdProcessFile.BackColor = System.Drawing.Color.Transparent
        Me.cmdProcessFile.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdProcessFile.FlatAppearance.BorderSize = 0
        Me.cmdProcessFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdProcessFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdProcessFile.ForeColor = System.Drawing.Color.Black
        Me.cmdProcessFile.Image = CType(resources.GetObject("cmdProcessFile.Image"), System.Drawing.Image)
        Me.cmdProcessFile.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdProcessFile.Location = New System.Drawing.Point(332, 193)
        Me.cmdProcessFile.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdProcessFile.Name = "cmdProcessFile"
        Me.cmdProcessFile.Size = New System.Drawing.Size(178, 41)
        Me.cmdProcessFile.TabIndex = 2
        Me.cmdProcessFile.Text = " Process File"
        Me.cmdProcessFile.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdProcessFile.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(60, 111)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(75, 20)
        Me.Label6.TabIndex = 80
        Me.Label6.Text = "File Path"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Timer1
        '
        Me.Timer1.Interval = 2000
        '
        'pnlError
        '
        Me.pnlError.Controls.Add(Me.grdErrorGrid)
        Me.pnlError.Location = New System.Drawing.Point(12, 272)
        Me.pnlError.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlError.Name = "pnlError"
        Me.pnlError.Size = New System.Drawing.Size(1410, 450)
        Me.pnlError.TabIndex = 89
        '
        'grdErrorGrid
        '
        Me.grdErrorGrid.AllowUserToAddRows = False
        Me.grdErrorGrid.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdErrorGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.grdErrorGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdErrorGrid.Location = New System.Drawing.Point(4, 4)
        Me.grdErrorGrid.Margin = New System.Windows.Forms.Padding(4)
        Me.grdErrorGrid.Name = "grdErrorGrid"
        Me.grdErrorGrid.ReadOnly = True
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdErrorGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdErrorGrid.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdErrorGrid.Size = New System.Drawing.Size(1387, 442)
        Me.grdErrorGrid.TabIndex = 90
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblProgress)
        Me.GroupBox1.Controls.Add(Me.lblSource)
        Me.GroupBox1.Controls.Add(Me.cmdSelectPath)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.cmbActionType)
        Me.GroupBox1.Controls.Add(Me.cmbSource)
        Me.GroupBox1.Controls.Add(Me.cmbAction)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cmdProcessFile)
        Me.GroupBox1.Controls.Add(Me.txtExcelFilePath)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1170, 243)
        Me.GroupBox1.TabIndex = 92
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Tag Data Import && Export"
        '
        'lblProgress
        '
        Me.lblProgress.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgress.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblProgress.Location = New System.Drawing.Point(535, 191)
        Me.lblProgress.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(578, 43)
        Me.lblProgress.TabIndex = 225
        Me.lblProgress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSource
        '
        Me.lblSource.AutoSize = True
        Me.lblSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSource.Location = New System.Drawing.Point(73, 73)
        Me.lblSource.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSource.Name = "lblSource"
        Me.lblSource.Size = New System.Drawing.Size(62, 20)
        Me.lblSource.TabIndex = 101
        Me.lblSource.Text = "Source"
        '
        'cmdSelectPath
        '
        Me.cmdSelectPath.AutoSize = True
        Me.cmdSelectPath.BackColor = System.Drawing.Color.Transparent
        Me.cmdSelectPath.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSelectPath.FlatAppearance.BorderSize = 0
        Me.cmdSelectPath.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSelectPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelectPath.ForeColor = System.Drawing.Color.Black
        Me.cmdSelectPath.Image = CType(resources.GetObject("cmdSelectPath.Image"), System.Drawing.Image)
        Me.cmdSelectPath.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSelectPath.Location = New System.Drawing.Point(146, 193)
        Me.cmdSelectPath.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdSelectPath.Name = "cmdSelectPath"
        Me.cmdSelectPath.Size = New System.Drawing.Size(178, 41)
        Me.cmdSelectPath.TabIndex = 99
        Me.cmdSelectPath.Text = "Select Path"
        Me.cmdSelectPath.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdSelectPath.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(422, 31)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(97, 20)
        Me.Label3.TabIndex = 98
        Me.Label3.Text = "Action Type"
        '
        'cmbActionType
        '
        Me.cmbActionType.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbActionType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbActionType.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.cmbActionType.FormattingEnabled = True
        Me.cmbActionType.Items.AddRange(New Object() {"Seelct Action", "Import Data", "Export Data"})
        Me.cmbActionType.Location = New System.Drawing.Point(538, 27)
        Me.cmbActionType.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbActionType.Name = "cmbActionType"
        Me.cmbActionType.Size = New System.Drawing.Size(278, 28)
        Me.cmbActionType.TabIndex = 97
        '
        'cmbAction
        '
        Me.cmbAction.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbAction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAction.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.cmbAction.FormattingEnabled = True
        Me.cmbAction.Items.AddRange(New Object() {"Export Data", "Import Data"})
        Me.cmbAction.Location = New System.Drawing.Point(146, 27)
        Me.cmbAction.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbAction.Name = "cmbAction"
        Me.cmbAction.Size = New System.Drawing.Size(265, 28)
        Me.cmbAction.TabIndex = 96
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(79, 31)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 20)
        Me.Label2.TabIndex = 95
        Me.Label2.Text = "Action"
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerReportsProgress = True
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        '
        'Tag_Import
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1449, 733)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.pnlError)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Tag_Import"
        Me.Text = "IMPORT EXCEL FILE"
        Me.pnlError.ResumeLayout(False)
        CType(Me.grdErrorGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    ''' <summary>
    ''' WithEvents lets handler methods attach to Click with a Handles clause instead of AddHandler.
    ''' </summary>
    Friend WithEvents cmdProcessFile As Button
    Friend WithEvents Label6 As Label
    ''' <summary>
    ''' FileName starts as "OpenFileDialog1", so the dialog shows that text in its name box unless
    ''' FileName is cleared before ShowDialog.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    ''' <summary>
    ''' Multiline is on with a vertical scroll bar, so Text can hold line breaks a user types or
    ''' pastes.
    ''' </summary>
    Friend WithEvents txtExcelFilePath As TextBox
    ''' <summary>
    ''' Disabled by default, it must be started explicitly, and it ticks every 2000 ms on the UI
    ''' thread.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents pnlError As Panel
    ''' <summary>
    ''' The grid is read-only and blocks adding or deleting rows, so its contents change only
    ''' through code, for example by setting DataSource.
    ''' </summary>
    Friend WithEvents grdErrorGrid As DataGridView
    ''' <summary>
    ''' DropDownList style limits the user to listed items, and the designer adds none, so the list
    ''' starts empty.
    ''' </summary>
    Friend WithEvents cmbSource As ComboBox
    Friend WithEvents GroupBox1 As GroupBox
    ''' <summary>
    ''' Index 0 is a prompt entry, so actual choices start at index 1.
    ''' </summary>
    Friend WithEvents cmbActionType As ComboBox
    ''' <summary>
    ''' No prompt entry here; index 0 is "Export Data" and index 1 is "Import Data".
    ''' </summary>
    Friend WithEvents cmbAction As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents cmdSelectPath As Button
    Friend WithEvents lblSource As Label
    ''' <summary>
    ''' Progress reporting and cancellation are enabled; DoWork runs off the UI thread, so controls
    ''' such as lblProgress must be updated from ProgressChanged or RunWorkerCompleted.
    ''' </summary>
    Friend WithEvents BackgroundWorker1 As BackgroundWorker
    ''' <summary>
    ''' No design-time text is set, so the label is blank until code writes to it.
    ''' </summary>
    Friend WithEvents lblProgress As Label
End Class
