' Holds the controls and state of a graph user control that edits settings for extra Y axes in two
' parallel sets, Y_P and Y_S. Each set has a title panel with a text box per numbered axis and a
' limit panel with a GroupBox of lower and upper limit text boxes per axis, each panel paired with
' open and close buttons. WithEvents lets Handles clauses bind to these controls' events, and four
' DataTables mirror the four panels.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class uc_Graph
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmdAxis_Y_P_Multiple_Limit As Button
    Friend WithEvents cmdClose_Y_P_Multiple_Title As Button
    Friend WithEvents txtAxis_Y_P_5_Title As TextBox
    Friend WithEvents Label42 As Label
    Friend WithEvents txtAxis_Y_P_4_Title As TextBox
    Friend WithEvents Label41 As Label
    Friend WithEvents txtAxis_Y_P_3_Title As TextBox
    Friend WithEvents Label39 As Label
    Friend WithEvents pnlAxis_Y_P_Multiple_Limit As Panel
    ''' <summary>
    ''' Each GroupBox groups one axis's upper and lower limit text boxes with two labels; the group
    ''' numbers do not follow the axis numbers.
    ''' </summary>
    Friend WithEvents GroupBox10 As GroupBox
    Friend WithEvents txtAxis_Y_P_5_Upper_Limt As TextBox
    Friend WithEvents txtAxis_Y_P_5_Lower_Limt As TextBox
    Friend WithEvents Label49 As Label
    Friend WithEvents Label50 As Label
    Friend WithEvents GroupBox9 As GroupBox
    Friend WithEvents txtAxis_Y_P_4_Upper_Limt As TextBox
    Friend WithEvents txtAxis_Y_P_4_Lower_Limt As TextBox
    Friend WithEvents Label45 As Label
    Friend WithEvents Label48 As Label
    Friend WithEvents GroupBox8 As GroupBox
    Friend WithEvents txtAxis_Y_P_3_Upper_Limt As TextBox
    Friend WithEvents txtAxis_Y_P_3_Lower_Limt As TextBox
    Friend WithEvents Label43 As Label
    Friend WithEvents Label44 As Label
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents txtAxis_Y_P_2_Upper_Limt As TextBox
    Friend WithEvents txtAxis_Y_P_2_Lower_Limt As TextBox
    Friend WithEvents Label46 As Label
    Friend WithEvents Label47 As Label
    Friend WithEvents cmdClose_Y_P_Multiple_Limit As Button
    ''' <summary>
    ''' The Y_S title panel covers axes 2 to 5, while the Y_P title text boxes declared above cover
    ''' 3 to 5.
    ''' </summary>
    Friend WithEvents pnlAxis_Y_S_Multiple_Title As Panel
    Friend WithEvents txtAxis_Y_S_5_Title As TextBox
    Friend WithEvents Label51 As Label
    Friend WithEvents txtAxis_Y_S_4_Title As TextBox
    Friend WithEvents Label52 As Label
    Friend WithEvents txtAxis_Y_S_3_Title As TextBox
    Friend WithEvents Label53 As Label
    Friend WithEvents cmdClose_Y_S_Multiple_Title As Button
    Friend WithEvents txtAxis_Y_S_2_Title As TextBox
    Friend WithEvents Label54 As Label
    Friend WithEvents cmdAxis_Y_S_Multiple_Limit As Button
    Friend WithEvents cmdAxis_Y_S_Multiple_Title As Button
    Friend WithEvents pnlAxis_Y_S_Multiple_Limit As Panel
    Friend WithEvents GroupBox11 As GroupBox
    Friend WithEvents txtAxis_Y_S_5_Upper_Limt As TextBox
    Friend WithEvents txtAxis_Y_S_5_Lower_Limt As TextBox
    Friend WithEvents Label55 As Label
    Friend WithEvents Label56 As Label
    Friend WithEvents GroupBox12 As GroupBox
    Friend WithEvents txtAxis_Y_S_4_Upper_Limt As TextBox
    Friend WithEvents txtAxis_Y_S_4_Lower_Limt As TextBox
    Friend WithEvents Label57 As Label
    Friend WithEvents Label58 As Label
    Friend WithEvents GroupBox13 As GroupBox
    Friend WithEvents txtAxis_Y_S_3_Upper_Limt As TextBox
    Friend WithEvents txtAxis_Y_S_3_Lower_Limt As TextBox
    Friend WithEvents Label59 As Label
    Friend WithEvents Label60 As Label
    Friend WithEvents GroupBox14 As GroupBox
    Friend WithEvents txtAxis_Y_S_2_Upper_Limt As TextBox
    Friend WithEvents txtAxis_Y_S_2_Lower_Limt As TextBox
    Friend WithEvents Label61 As Label
    Friend WithEvents Label62 As Label
    Friend WithEvents cmdClose_Y_S_Multiple_Limit As Button

    ''' <summary>
    ''' Declared without WithEvents, so Handles clauses cannot bind to this toolbar's events;
    ''' AddHandler would be needed.
    ''' </summary>
    Friend frmtoolBar As ucToolBar

    'Variable Define
    Public lngRecordId As Long
    ''' <summary>
    ''' Public fields like these can be set by any code holding the control; Long and Integer fields
    ''' read 0 until assigned.
    ''' </summary>
    Public lngControlTagId As Long
    Public lngControlId As Long
    Public strTagGroup As String
    Public intControlType As Integer
    ''' <summary>
    ''' Class-level Dim is Private, so only this class sees the query text; it is Nothing until
    ''' assigned.
    ''' </summary>
    Dim strQuery As String

    ''' <summary>
    ''' Starts False, as every Boolean field does.
    ''' </summary>
    Dim blnControlLoad As Boolean

    ''' <summary>
    ''' Like the other table and dataset fields, it is Nothing until an instance is assigned.
    ''' </summary>
    Dim MyDataTable As System.Data.DataTable

    Public strReportType As String

    Dim dsGraphTags As DataSet
    Dim dtGraphTags As DataTable

    Dim MyReportDataTable As DataTable

    ''' <summary>
    ''' Maps String keys to String values and stays Nothing until created with New.
    ''' </summary>
    Dim dictionary As Dictionary(Of String, String)

    ''' <summary>
    ''' One table per panel: Y_P titles, Y_P limits, Y_S titles, Y_S limits.
    ''' </summary>
    Dim dtY_P_Multiple_Title As DataTable
    Dim dtY_P_Multiple_Limit As DataTable
    Dim dtY_S_Multiple_Title As DataTable
    Dim dtY_S_Multiple_Limit As DataTable

    ''' <summary>
    ''' As an enum field it starts at DialogResult.None (value 0) until a dialog result is stored
    ''' in it.
    ''' </summary>
    Dim objFontDialogResult As DialogResult
    ''' <summary>
    ''' Nothing until a FontDialog is created.
    ''' </summary>
    Dim objFontDialog As FontDialog
End Class
