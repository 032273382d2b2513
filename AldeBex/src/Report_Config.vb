' Declares the designer-generated part of a Windows Forms form: a Dispose override that releases
' the designer component container, a flow layout panel and three buttons, and many fields for
' query text, data sets and tables, layout and user-control references, and mouse-selection state.
' Within this part, only the constructor and Dispose run any code, and neither reads or writes
' these fields.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Report_Config
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally ensures the base form is disposed even if disposing the container throws.
        Try
            ' The container is released only on an explicit Dispose; it is checked for Nothing
            ' because no component may have been added to it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers bound with Handles clauses attach to these controls.
    ''' </summary>
    Friend WithEvents flpPHR As FlowLayoutPanel
    Friend WithEvents cmdPivotDate As Button
    Friend WithEvents cmdEventTable As Button
    Friend WithEvents cmdDynamicTable As Button

#Region "Instances"

    Dim strQuery As String
    Dim MyDataSet As DataSet

    Dim blnFormLoad As Boolean
    Dim strSummaryTableRows As String
    Dim PivotDateCols As String

    Dim strSummaryTableHeaderRows As String
    Dim intTableSrNo As Integer
    ''' <summary>
    ''' All three integers are declared in one statement and start at zero.
    ''' </summary>
    Dim index1, index2, index3 As Integer

    Dim MyTableDataTable As DataTable
    Dim MyCellDataTable As DataTable
    Dim MyControlDataTable As DataTable

    Dim frmWait As UserControl

    Dim MyGridDatabase As DataSet
    Dim MyTempDataTable As DataTable
    Dim MyTempDetailsDataTable As DataTable
    ''' <summary>
    ''' strValueId starts as an empty string while strReportQuery starts as Nothing, so any check on
    ''' them must handle both cases.
    ''' </summary>
    Dim strValueId As String = String.Empty
    Dim strMouseHoverControl As String

    Public MyDataTable As DataTable
    Public myReportDatatable As DataTable
    Public strTextAlign As String
    ''' <summary>
    ''' Declared as Long despite its str prefix.
    ''' </summary>
    Public strTempGridIndex As Long

    Public strReportQuery As String = Nothing

    Public strTempString As String
    Public strTempString1 As String
    Public strTempStringArray() As String

    Public strTableType As String
    Dim strUnitId As String
    Dim strTagConfigId As String
    Dim bolDesignMode As Boolean

    Dim lngRecordId As Long = 7

    Dim intTempRecordId As Long
    Dim strTempMenuString As String

    Dim cellPos As Point
    Dim selectedCell() As Point
    Dim lblLabel As Label
    Dim objFlp As FlowLayoutPanel

    Dim control As Control
    Dim CellId As Long
    Dim ControlId As Long

    Dim MyApplicationSetupDataTabl As DataTable
    Dim intcolumn As Integer
    Dim introw As Integer
    Dim objFlowLayoutPanel As FlowLayoutPanel

    Dim mouseDownLocation As Point

    Dim ObjToolStripMenuItem As ToolStripMenuItem
    Dim objCopySection As CopySection
    Dim objPropertiesClass As TableCellControlProperties = Nothing

    Dim tblLayout As TableLayoutPanel

    Dim objTagConfig As ucTagConfig
    Dim objGraph As uc_Graph
    Dim objReports As uc_Reports
    Dim objWhereClause As uc_WhereClause
    Dim objReportSection As ucReportSection
    Dim objMoveRowCol As ucMoveRowCol
    Dim objWebBrowser As WebBrowser

    Dim strControlName As String
    Dim strTableIds As String
    Dim strTemp() As String
    Dim fromIndex As Integer
    Dim MyTagDatatable, MyDisplayDataTable As DataTable
    Dim MyDataRow As DataRow

    Dim strCellIds As String
    Dim strControlIds As String

    ''Rubber band stuff
    Dim selectionStart As Point
    ''' <summary>
    ''' These fields hold the drag-selection state, and they start as Point.Empty, an empty
    ''' Rectangle and False.
    ''' </summary>
    Dim selectionEnd As Point
    Dim selection As Rectangle
    Dim blnmouseDown As Boolean

#End Region

    ''' <summary>
    ''' InitializeComponent runs first so the designer controls exist before any other code uses
    ''' them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
