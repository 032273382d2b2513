Imports System.IO
Imports System.ComponentModel
Imports System.Configuration.ConfigurationManager

Imports System.Drawing
Imports System.Drawing.Text
Imports System.DirectoryServices
Imports System.DirectoryServices.AccountManagement
Imports System.Security.Principal
Imports System.Threading
Imports System.Runtime.InteropServices
Imports Microsoft.Win32.TaskScheduler
Imports ZalnoLix
Imports AldeBex_Functions.modGeneralFunctions

Partial Public Class Report_Builder
    Inherits System.Windows.Forms.Form

#Region "Common Variable"

    Dim strReportType As String = String.Empty

    Dim cvt = New System.Drawing.FontConverter()

    Dim blnButtonStatus As Boolean = True
    Private blnCustomLogInterval As Object = False
    Private BatchIndex As Integer = 0

#End Region

    ''' <summary>
    ''' When this handler runs, it ends the whole application through Application.Exit, not just
    ''' this form.
    ''' </summary>
    Private Sub BatchSelection_FormClosing(sender As Object, e As FormClosingEventArgs)
        Application.Exit()
    End Sub

    Public Sub New()
        MyBase.New()

        ' The window options come from the first ApplicationSetup row and are set before
        ' InitializeComponent. They read that row before the designer builds the controls.
        ApplicationSetup_DT = modSQLite.GetSQLiteDataTable("Select * from ApplicationSetup", strConfigDBName, True, Nothing)
        If ApplicationSetup_DT IsNot Nothing Then
            ' Appending "" turns a DBNull into an empty string. Any AllowResize value other than
            ' "N", including a null, leaves the control box shown.
            If ApplicationSetup_DT.Rows(0).Item("AllowResize") & "" = "N" Then
                Me.ControlBox = False
            Else
                Me.ControlBox = True
            End If
            ' Only "Y" maximizes the window. Any other FullScreenApperance value, including a
            ' null, gives a normal window.
            If ApplicationSetup_DT.Rows(0).Item("FullScreenApperance") & "" = "Y" Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Me.WindowState = FormWindowState.Normal
            End If

        End If
        Me.StartPosition = FormStartPosition.CenterScreen

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Works only on a "TD" control with a non-empty option string, and uses the combo box already
    ''' placed in objControls(0). For cmbLI, the values "M" and "S" fix the interval unit rather
    ''' than fill options. Any other string is split on "@" into the list items.
    ''' </summary>
    Private Sub ControlDropDownValue(strControlDropDwonValue As String, strControlType As String)
        ' If(…, "") treats Nothing as empty, so a missing option string is skipped rather than
        ' compared.
        If If(strControlDropDwonValue, "") <> String.Empty And strControlType = "TD" Then
            cmbComboBox = DirectCast(objControls(0), ComboBox)
            cmbComboBox.Visible = True
            If cmbComboBox.Name = "cmbLI" And strControlDropDwonValue = "M" Then
                pnlMinSec.Visible = False
                ' The minutes/seconds choice is hidden, so cmbLI moves into that panel's place and
                ' its label follows 5 pixels to the right.
                cmbLI.Left = pnlMinSec.Left
                lblMinSec.Left = cmbLI.Right + 5
                optMins.Checked = True
                ' The handler is called directly because setting Checked on an option that is
                ' already checked raises no CheckedChanged event.
                optMins_CheckedChanged(optMins, Nothing)
            ElseIf cmbComboBox.Name = "cmbLI" And strControlDropDwonValue = "S" Then
                pnlMinSec.Visible = False
                cmbLI.Left = pnlMinSec.Left
                lblMinSec.Left = cmbLI.Right + 5
                optSec.Checked = True
                optMins_CheckedChanged(optSec, Nothing)
            Else
                cmbComboBox.Items.Clear()
                ' For example, "1@5@15" gives the three items "1", "5" and "15". A string without
                ' "@" gives a single item.
                strStringArray = strControlDropDwonValue.ToString.Split("@"c)
                For intRowIndex = 0 To strStringArray.Length - 1
                    cmbComboBox.Items.Add(strStringArray(intRowIndex))
                Next
                ' blnCustomLogInterval is True only when cmbLI receives more than one choice. It
                ' is False when cmbLI gets a single item.
                If cmbComboBox.Name = "cmbLI" And strStringArray.Length > 1 Then
                    blnCustomLogInterval = True
                ElseIf cmbComboBox.Name = "cmbLI" Then
                    blnCustomLogInterval = False
                End If
            End If
            ' The first option becomes the default selection.
            If cmbComboBox.Items.Count > 0 Then cmbComboBox.SelectedIndex = 0
        End If
    End Sub


    ''' <summary>
    ''' Applies the stored option string as the picker's custom format for "DT" and "DTT" controls.
    ''' An invalid format is reported in a message box instead of stopping the caller.
    ''' </summary>
    Private Sub ControlDatePicker(strControlType As String, strControlDropDwonValue As String)
        If strControlType = "DT" Or strControlType = "DTT" Then
            If strControlDropDwonValue <> String.Empty Then
                dtpDatePicker = DirectCast(objControls(0), DateTimePicker)
                Try
                    dtpDatePicker.CustomFormat = strControlDropDwonValue
                    ' A format with no day part moves the value to the first day of its month. For
                    ' example, with "MMM yyyy" a value of the 17th becomes the 1st of that month.
                    If Not strControlDropDwonValue.Contains("dd") AndAlso Not strControlDropDwonValue.Contains("DD") Then dtpDatePicker.Value = New DateTime(dtpDatePicker.Value.Year, dtpDatePicker.Value.Month, 1)
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Information)
                End Try
            End If
        End If
    End Sub


    Private Sub ControlTextBox(strControlType As String)
        If strControlType = "TT" Or strControlType = "TN" Then
            ' For a batch number shown as a text box, strControlCode "BHN" hides the batch search
            ' button.
            If strControlCode = "BHN" Then cmdSearchBatch.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Resets the selection area: hides every panel in tblControls except pnlButton, clears the
    ''' combo lists and date/time values, and shows pnlNoSelection over the area.
    ''' </summary>
    Private Sub SetDefaultControls()
        tblControls.Visible = False
        For Each objControl As Control In tblControls.Controls
            pnlTableControlPanel = DirectCast(objControl, Panel)
            If pnlTableControlPanel IsNot Nothing Then
                If pnlTableControlPanel.Name = "pnlButton" Then Continue For
                pnlTableControlPanel.Visible = False
                intRowIndex = tblControls.GetRow(pnlTableControlPanel)
                ' A percent row with height 0 collapses to nothing, so the hidden panel's row
                ' takes no space.
                tblControls.RowStyles.Item(intRowIndex).SizeType = SizeType.Percent
                tblControls.RowStyles.Item(intRowIndex).Height = 0
            End If
        Next
        optMins.Checked = True
        txtBS.Text = String.Empty
        If cmbTBLT.Items.Count > 0 Then cmbTBLT.Items.Clear()
        dtpST.Text = "00:00:00 00:00"
        dtpET.Text = "00:00:00 00:00"

        ' Going through ToString and CDate drops the fractional seconds, so the pickers hold
        ' whole-second values.
        dtpSD.Value = CDate(System.DateTime.Now.ToString)
        dtpED.Value = CDate(System.DateTime.Now.ToString)
        If cmbSH.Items.Count > 0 Then cmbSH.Items.Clear()
        If cmbBHN.Items.Count > 0 Then cmbBHN.Items.Clear()
        If cmbTAGS.Items.Count > 0 Then cmbTAGS.Items.Clear()
        If cmbRN.Items.Count > 0 Then cmbRN.Items.Clear()
        If cmbPR.Items.Count > 0 Then cmbPR.Items.Clear()
        If cmbSU.Items.Count > 0 Then cmbSU.Items.Clear()
        If cmbU.Items.Count > 0 Then cmbU.Items.Clear()
        If cmbLN.Items.Count > 0 Then cmbLN.Items.Clear()

        pnlNoSelection.Visible = True
        pnlNoSelection.BringToFront()
        pnlNoSelection.Dock = DockStyle.Fill
    End Sub

    ''' <summary>
    ''' Sets the login name from the command-line arguments. Each argument is logged, and the last
    ''' one wins because the loop overwrites the name. With no arguments it falls back to
    ''' GetCurrentUserName.
    ''' </summary>
    Private Sub Report_Builder_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Me.Text = strApplicationName
            frmWait = AddPleaseWaitControl(Me)
            modFunctions.strLoginName = String.Empty
            Try
                For Each objArgs As String In My.Application.CommandLineArgs
                    modFunctions.strLoginName = objArgs.ToString
                    WriteErrorLogFile("UserName:-" & objArgs.ToString)
                    WriteErrorLogFileXml("Report Data", "SCADA", "Current User", String.Empty, String.Empty, objArgs.ToString, String.Empty)
                Next
            Catch ex As Exception
                WriteErrorLogFileXml("Report Data", "SCADA", "Current User", String.Empty, String.Empty, modFunctions.strLoginName, ex.Message)
            End Try
            ' The empty-name check runs after the argument loop, so a name passed on the command
            ' line always takes precedence over the Windows user.
            If modFunctions.strLoginName = String.Empty Then
                Try
                    modFunctions.strLoginName = GetCurrentUserName()
                    lblCurrentUser.Text = "Current User:-" & GetCurrentUserName()
                Catch ex As Exception
                    lblCurrentUser.Text = "Current User:-"
                End Try
            End If
            ' This final assignment replaces any label text set in the fallback block above, so
            ' the label always shows strLoginName, even when it is empty.
            lblCurrentUser.Text = "Current User:-" & modFunctions.strLoginName
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Does the setup that follows Load. It disables its own timer first, so it runs only once. It
    ''' uses frmWait, which Load creates.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Try
            Timer1.Enabled = False
            DisplayPleaseWaitControl(frmWait, True)
            ' Both range pickers start at the current minute with the seconds zeroed, e.g.
            ' 14:37:52 becomes 14:37:00.
            dtpFD.Value = CDate(Now.ToString("yyyy-MM-dd HH:mm") & ": 00")
            dtpTD.Value = CDate(Now.ToString("yyyy-MM-dd HH:mm") & ": 00")
            lblCompanyName.Text = ApplicationSetup_DT.Rows(0).Item("CompanyName")
            ' License code "NL" adds the demo marker to the company name.
            If strApplicationLicense = "NL" Then lblCompanyName.Text = lblCompanyName.Text & " (DEMO APPLICATION)"
            ' The ESignature flag is stored encrypted. Only a decrypted "Y" adds the e-signature
            ' log control and reads the signature level.
            strESignature = clsCryptography.Decrypt(ApplicationSetup_DT.Rows(0).Item("ESignature").ToString)
            If strESignature = "Y" Then
                frmESignature_Log = AddESignatureLogControl(Me)
                intESignatureLevel = CInt(ApplicationSetup_DT.Rows(0).Item("ESignatureLevel"))
            End If

            frmSolbebex_Log_Interval_RMG = AddQuadano_LogCOntrol(Me)
            frmTagSelection = AddTag_SelectionControl(Me)
            AddHandler frmTagSelection.CloseClick, AddressOf TagUserControl_CloseClick
            intBrandId = CInt(ApplicationSetup_DT.Rows(0).Item("BrandId"))
            PopulateReportType()
            pnlLogo.BackColor = Color.FromName(ApplicationSetup_DT.Rows(0).Item("LogoSectionColor"))
            pnlTitle.BackColor = Color.FromName(ApplicationSetup_DT.Rows(0).Item("ReportTypeColor"))
            pnlReportTypeTitle.BackColor = pnlTitle.BackColor
            Me.BackColor = Color.FromName(ApplicationSetup_DT.Rows(0).Item("ControlSectionColor"))
            ' CompanyFontDetails holds "font|color". The first part is converted to a Font and the
            ' second is a color name.
            strFontColor = ApplicationSetup_DT.Rows(0).Item("CompanyFontDetails").ToString.Split("|"c)
            lblCompanyName.Font = TryCast(cvt.ConvertFromString(strFontColor(0)), Font)
            lblCompanyName.ForeColor = Color.FromName(strFontColor(1))
            ' Reports_Modules must be loaded before the SetButtonSettings calls below, because
            ' each button's caption is looked up in this table.
            strQuery = "SELECT * FROM Reports_Modules"
            MyReportModuleDataTable = modSQLite.GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)

            SetButtonSettings(cmdAlarmReport, ApplicationSetup_DT.Rows(0).Item("ReportTypeFontDetails"))
            lblReportTypeTitle.ForeColor = cmdAlarmReport.ForeColor
            lblReportTypeTitle.Font = New Font(lblReportTypeTitle.Font.FontFamily, 16)

            SetButtonSettings(cmdAuditReport, ApplicationSetup_DT.Rows(0).Item("ReportTypeFontDetails"))
            SetButtonSettings(cmdDataLogReport, ApplicationSetup_DT.Rows(0).Item("ReportTypeFontDetails"))
            SetButtonSettings(cmdBatchReport, ApplicationSetup_DT.Rows(0).Item("ReportTypeFontDetails"))
            SetButtonSettings(cmdShiftReport, ApplicationSetup_DT.Rows(0).Item("ReportTypeFontDetails"))
            SetButtonSettings(cmdMKT, ApplicationSetup_DT.Rows(0).Item("ReportTypeFontDetails"))
            SetButtonSettings(cmdESignatureLog, ApplicationSetup_DT.Rows(0).Item("ReportTypeFontDetails"))
            SetButtonSettings(cmdLevel2, ApplicationSetup_DT.Rows(0).Item("ReportTypeFontDetails"))
            SetButtonSettings(cmdLevel3, ApplicationSetup_DT.Rows(0).Item("ReportTypeFontDetails"))
            SetButtonSettings(cmdSystemLog, ApplicationSetup_DT.Rows(0).Item("ReportTypeFontDetails"))
            SetButtonSettings(cmdClose, ApplicationSetup_DT.Rows(0).Item("ReportTypeFontDetails"))
            DisplayLogo()
            ' SetDefaultControls runs after the styling, so the form opens with every input panel
            ' hidden and the no-selection panel shown.
            SetDefaultControls()
            ' tmrFocus moves focus to dtpFD on a later tick, after this setup finishes.
            tmrFocus.Enabled = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        Finally
            ' The wait control is hidden on both success and failure.
            DisplayPleaseWaitControl(frmWait, False)
        End Try
        ' With AllowResize "N", the form stays above other windows. tmrFocus_Tick applies this
        ' again.
        If ApplicationSetup_DT IsNot Nothing AndAlso ApplicationSetup_DT.Rows(0).Item("AllowResize") & "" = "N" Then
            Me.TopMost = True
        End If
    End Sub
    Private Sub tmrFocus_Tick(sender As Object, e As EventArgs) Handles tmrFocus.Tick
        tmrFocus.Enabled = False
        If ApplicationSetup_DT.Rows(0).Item("AllowResize") & "" = "N" Then
            Me.TopMost = True
        End If
        dtpFD.Focus()
    End Sub

    ''' <summary>
    ''' Sets a report button's caption from the Reports_Modules row whose ReportType equals the
    ''' button's Tag. If no row matches, CopyToDataTable throws and the caption set in the designer
    ''' is kept. The style string is "font|ForeColor|BackColor", split into three parts.
    ''' </summary>
    Private Sub SetButtonSettings(cmbButton As Button, strFontDetails As String)

        Try
            ' The Tag is placed inside quotes in the filter, so it is matched as text.
            MyTempDataTable = MyReportModuleDataTable.Select("ReportType='" & cmbButton.Tag & "'").CopyToDataTable
            cmbButton.Text = MyTempDataTable.Rows(0).Item("ModuleName")
            ToolTip1.SetToolTip(cmbButton, MyTempDataTable.Rows(0).Item("ModuleName").ToString.ToUpper)
        Catch ex As Exception

        End Try
        strFontColor = strFontDetails.Split("|"c)
        cmbButton.Font = TryCast(cvt.ConvertFromString(strFontColor(0)), Font)
        cmbButton.ForeColor = Color.FromName(strFontColor(1))
        cmbButton.BackColor = Color.FromName(strFontColor(2))

    End Sub

    ''' <summary>
    ''' Each click on the label switches dtpFD between the up-down spinner and the calendar
    ''' drop-down.
    ''' </summary>
    Private Sub lblFD_Click(sender As Object, e As EventArgs) Handles lblFD.Click
        If dtpFD.ShowUpDown = False Then
            dtpFD.ShowUpDown = True
        Else
            dtpFD.ShowUpDown = False
        End If
    End Sub

    ''' <summary>
    ''' Shows optional logo files from the Logo folder under the startup path. Each side is set only
    ''' when its file exists. A load error is reported in a message box and leaves the other
    ''' settings in place.
    ''' </summary>
    Private Sub DisplayLogo()
        Try
            Dim imgLogo As Image = Nothing
            If File.Exists(Application.StartupPath & "\Logo\Logo_R.jpg") Then
                picRightLogo.ImageLocation = (Application.StartupPath & "\Logo\Logo_R.jpg").Replace("\", IO.Path.DirectorySeparatorChar)
                imgLogo = Image.FromFile((Application.StartupPath & "\Logo\Logo_R.jpg").Replace("\", IO.Path.DirectorySeparatorChar))
                picRightLogo.BackgroundImage = imgLogo
                picRightLogo.BackgroundImageLayout = ImageLayout.Stretch
                picRightLogo.SizeMode = PictureBoxSizeMode.StretchImage
            End If
            If File.Exists(Application.StartupPath & "\Logo\Logo_L.jpg") Then
                imgLogo = Image.FromFile((Application.StartupPath & "\Logo\Logo_L.jpg").Replace("\", IO.Path.DirectorySeparatorChar))
                picLeftLogo.BackgroundImage = imgLogo
                picLeftLogo.BackgroundImageLayout = ImageLayout.Stretch
                picLeftLogo.SizeMode = PictureBoxSizeMode.StretchImage
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "DISPLAY LOGO")
        End Try
    End Sub

End Class
