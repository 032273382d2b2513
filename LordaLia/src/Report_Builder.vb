' Declares the controls and form-level working state of a Windows Forms report builder screen, as
' a designer-generated partial class. The controls are Friend WithEvents fields, so handler
' methods in the class can bind to them through Handles clauses. The query strings, data tables
' and helper objects are private fields shared by every method of the form. None of these fields
' holds a value until code in the class assigns it.
Imports ZalnoLix
Imports AldeBex_Functions
Imports System.DirectoryServices.AccountManagement
Imports System.DirectoryServices
Imports System.ComponentModel
Imports System.Threading
Imports System.Data.OleDb
Imports System.Runtime.CompilerServices


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Report_Builder
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents means that assigning a new control to one of these fields detaches Handles-clause
    ''' handlers from the old instance and attaches them to the new one, while Friend exposes the
    ''' fields to the rest of the assembly.
    ''' </summary>
    Friend WithEvents pnlLogo As System.Windows.Forms.Panel
    Friend WithEvents picRightLogo As System.Windows.Forms.PictureBox
    Friend WithEvents tblHeader As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents picLeftLogo As System.Windows.Forms.PictureBox
    Friend WithEvents lblCompanyName As System.Windows.Forms.Label
    Friend WithEvents cmbAF2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbAF1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbAF3 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Each of the AF4 and AF5 panels groups a label, a combo box and a text box, whereas AF1 to
    ''' AF3 are bare combo boxes with no panel of their own.
    ''' </summary>
    Friend WithEvents pnlAF5 As System.Windows.Forms.Panel
    Friend WithEvents lblAF5 As System.Windows.Forms.Label
    Friend WithEvents cmbAF5 As System.Windows.Forms.ComboBox
    Friend WithEvents txtAF5 As System.Windows.Forms.TextBox
    Friend WithEvents pnlAF4 As System.Windows.Forms.Panel
    Friend WithEvents lblAF4 As System.Windows.Forms.Label
    Friend WithEvents cmbAF4 As System.Windows.Forms.ComboBox
    Friend WithEvents txtAF4 As System.Windows.Forms.TextBox
    Friend WithEvents txtBHN As System.Windows.Forms.TextBox
    Friend WithEvents lblCurrentUser As System.Windows.Forms.Label
    Friend WithEvents tblReportType As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmdSystemLog As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdMKT As System.Windows.Forms.Button
    Friend WithEvents cmdLevel3 As System.Windows.Forms.Button
    Friend WithEvents cmdLevel2 As System.Windows.Forms.Button
    Friend WithEvents cmdESignatureLog As System.Windows.Forms.Button
    Friend WithEvents cmdShiftReport As System.Windows.Forms.Button
    Friend WithEvents cmdDataLogReport As System.Windows.Forms.Button
    Friend WithEvents cmdBatchReport As System.Windows.Forms.Button
    Friend WithEvents cmdAlarmReport As System.Windows.Forms.Button
    Friend WithEvents cmdAuditReport As System.Windows.Forms.Button
    Friend WithEvents pnlTAGS As System.Windows.Forms.Panel
    Friend WithEvents txtTAGS As System.Windows.Forms.TextBox
    Friend WithEvents cmbTAGS As EvteVia_CheckedComboBox.CheckedComboBox
    Friend WithEvents lblTAGS As System.Windows.Forms.Label
    Friend WithEvents pnlLN As System.Windows.Forms.Panel
    Friend WithEvents cmdSearchLotNo As System.Windows.Forms.Button
    Friend WithEvents lblLN As System.Windows.Forms.Label
    Friend WithEvents cmbLN As System.Windows.Forms.ComboBox
    Friend WithEvents txtLN As System.Windows.Forms.TextBox
    Friend WithEvents dtpED As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpSD As System.Windows.Forms.DateTimePicker
    Friend WithEvents cmdBatchDateChange As System.Windows.Forms.Button
    Friend WithEvents cmdRMGInterval As System.Windows.Forms.Button
    Friend WithEvents btnSelectTag As System.Windows.Forms.Button
    Friend WithEvents lbltxtTagCount As System.Windows.Forms.Label

    ''' <summary>
    ''' Typed as the base UserControl, so only UserControl members can be used on frmWait without a
    ''' cast.
    ''' </summary>
    Dim frmWait As UserControl
    Dim frmESignature_Log As ucESignature_Log
    Dim frmTagSelection As ucTagSelection
    Dim frmSolbebex_Log_Interval_RMG As Solbebex_Log_Interval_RMG
    Dim objReportViewer As Report_Viewer
    Dim myCustomParamRow As DataRow

    ''' <summary>
    ''' Being form-level, each query string keeps its value between calls, and whichever method
    ''' assigns it last decides what later code reads.
    ''' </summary>
    Dim strQuery As String
    Dim strUnitQuery As String 'Get distinct units
    Dim strGraphUnitQuery As String
    Dim strGraphQuery As String 'Set the query for Graph

    Dim strControlCode As String
    Dim strControlVisible As String
    Dim strString As String
    Dim strTempString As String
    Dim strTempArray() As String

    Dim strTempString1 As String
    Dim strESignature As String
    ''' <summary>
    ''' Int64 and Long are the same 64-bit type in Visual Basic, and Int32 equals Integer, so these
    ''' fields use only two integer widths.
    ''' </summary>
    Dim lngESignatureLogId As Int64
    Dim intESignatureLevel As Int32
    Dim intRowIndex As Integer
    Dim lngDiffCount As Long
    ''' <summary>
    ''' Arrays declared without bounds stay Nothing until they are assigned or ReDim'd, so reading
    ''' an element before that throws.
    ''' </summary>
    Dim strFontColor() As String
    Dim item As CCBoxItem
    Dim strWhereFilterArray() As String  'Used to add additional filters

    'Variables to be used for filters
    Dim dr As DataRow
    Dim OutEx As Exception

    ''' <summary>
    ''' These DataTables are Nothing until filled, so a method that reads one before another method
    ''' has set it up gets a NullReferenceException.
    ''' </summary>
    Dim MyApplicationSetupDataTable As DataTable
    Dim MyDataTable As DataTable
    Dim MyTagDataTable As DataTable
    Dim MyBatchDataTable As DataTable
    Dim MyReportModuleDataTable As DataTable
    Dim MyTempDataTable As DataTable
    Dim MyTempDataTable1 As DataTable
    Dim MyTempDataTable2 As DataTable
    Dim MyTempDataTable3 As DataTable
    Dim MyReportScreenDataTable As DataTable
    Dim MySourceTypeDataTable As DataTable
    Dim MyDataRow() As DataRow
    Dim MyLotDataTable As DataTable

    Dim strUnitid As String

    ''' <summary>
    ''' Class-level Dim makes these Private, and because they are not WithEvents, events of controls
    ''' assigned to them need AddHandler rather than Handles.
    ''' </summary>
    Dim pnlTableControlPanel As System.Windows.Forms.Panel
    Dim objControls() As System.Windows.Forms.Control
    Dim lblLabel As System.Windows.Forms.Label
    Dim cmbComboBox As System.Windows.Forms.ComboBox
    Dim strStringArray() As String
    Dim txtTextBox As System.Windows.Forms.Control
    Dim objComBoBox As System.Windows.Forms.ComboBox
    Dim dtpDatePicker As System.Windows.Forms.DateTimePicker

    Dim clsHDA As clsOPCHDA

    ''' <summary>
    ''' The field shares its type's name, so inside this class the bare name clsPROFICY_HISTORIAN
    ''' binds to the field, not the type.
    ''' </summary>
    Dim clsPROFICY_HISTORIAN As clsPROFICY_HISTORIAN
End Class
