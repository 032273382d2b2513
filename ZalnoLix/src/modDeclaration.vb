' Holds the application's global state as shared module fields: data and cache folder paths,
' historian brand codes, plugin source names, licensing counters, version text, report data tables
' and progress status.
Imports System.Data.OleDb

Public Module modDeclaration

    'Paths
    Public strDBPassword As String = String.Empty
    Private strClientFolder As String = "\Data\"
    Public strConfigDBName As String = "Config_DB.db"
    ''' <summary>
    ''' Built from the executable's folder when the module initializes and ends in a backslash, so a
    ''' file name can be appended directly, as in strDBPath &amp; strConfigDBName.
    ''' </summary>
    Public strDBPath As String = Application.StartupPath & "\Data\"
    Public strCachePath As String = Application.StartupPath & "\Cache\"
    Public pdfPath As String

    'Historian Plugin Types
    Public intBrandId As Integer
    ''' <summary>
    ''' Brand codes are not numbered in declaration order: WinCC is 1, Velledex 2, RockWell 3 and
    ''' Kahan Controls 4.
    ''' </summary>
    Public Const intWinCC As Integer = 1
    Public Const intRockWell As Integer = 3
    Public Const intVelledex As Integer = 2
    Public Const intKahanControls As Integer = 4

    'Plugin Variables
    Public strBatchSource As String
    Public strDataLogSource As String
    Public strAlarmSource As String
    Public strAuditSource As String
    Public strMTKSource As String
    Public strShiftSource As String
    Public strCSVDBNamePrefix As String = "iRAS_CSV_"

    Public strProductCode As String
    Public strCompanyName As String
    Public strStartupPath As String
    Public strSQlConnectionString As String
    Public strSQlError As String
    Public strAccessRights As String
    Public strAuditTrailhdnType As String
    Public strAlarmAuditType As String
    Public strRecordUpdate As String = "Record Updated"
    Public strRecordInsert As String = "Record Inserted"
    Public strRecordDelete As String = "Record Deleted"

    'Licensing
    Public strApplicationLicense As String = "NL"
    Public intApplicationModuleKey As Integer
    Public intApplicationTimeLeft As Integer = 0
    Public intLicenseTagCount As Integer
    Public intConfiguredTagCount As Integer
    Public strLicenseUpgradeMsg As String = "REPORTS CONSUMED TAGS COUNT HAS BEEN EXCEEDED LICENSE TAGS." & vbNewLine & "PLEASE UPGRADE YOUR LICENSE."

    'Version
    Private assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
    ''' <summary>
    ''' Module field initializers run in declaration order, so assembly must come before fvi, and
    ''' fvi before version and strApplicationName.
    ''' </summary>
    Private fvi As FileVersionInfo = FileVersionInfo.GetVersionInfo(assembly.Location)
    Private version As String = fvi.FileVersion
    Public strApplicationName As String = My.Application.Info.AssemblyName.ToString.ToUpper & " " & fvi.FileVersion

    ''' <summary>
    ''' One DataSet is created when the module initializes and shared by all callers.
    ''' </summary>
    Public MySourceDataSet As DataSet = New DataSet() ' Report data

    Public intESignatureUserLevel As Integer = 1
    ''' <summary>
    ''' With no As clause, the constant's type is inferred as String from the literal.
    ''' </summary>
    Public Const strCSVTableName = "CSV_Data" 'fixed name for all csv database table to avoid difference within database types

    Public intLogInterval As Integer 'user define data log interval from UI
    'Progress status
    Public lngProgress As Long
    Public strProgress As String
    Public strProgressSection As String
    Public Reports_DT As DataTable
    Public Reports_Tables_DT As DataTable
    Public Reports_Tables_Cells_DT As DataTable
    Public Reports_Tables_Cells_Controls_DT As DataTable
    Public Reports_Tables_Cells_Controls_Tags_DT As DataTable
    Public Reports_Tables_Cells_Controls_Graph_DT As DataTable
    Public Reports_Tag_DataTable As DataTable
    Public Reports_ESignature_Log As DataTable
    Public ApplicationSetup_DT As DataTable
    Public IndentationLeft As Single
    Public IndentationRight As Single

End Module
